' Assigns materials, texture mapping and rewritten XData to the faces inside a placed block, and
' renames an entity's layer to carry a thickness or door-code suffix. SetXdataPeca reads the face
' role from each Face's XData, picks a material from the shared globals Fex, Fin, Ch and F1 to F4,
' and scales texture coordinates by pWidth and pHeight. UpdateEntityLayer rebuilds ENTIDADE's
' layer name from the "$"-separated idlayer and creates the layer when it is absent. Both methods
' rely on MAIN_TRANS being an open transaction on db, and on the globals being set before the
' call.
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices.Core

Namespace Relatorios
Partial Module Globals

    ''' <summary>
    ''' Walks the block definition one nesting level deep, handling Faces placed directly in it and
    ''' Faces inside block references within it. Any exception is caught and discarded, so a failure
    ''' on one entity silently leaves it and every later entity unchanged.
    ''' </summary>
    Public Sub SetXdataPeca(ByRef blk As BlockReference)
        Try
            Dim pv As New Vector3d(1 / pWidth, 1 / pHeight, 1)
            Dim an As Double = 0
            ' r is a local copy of the rotation flag that only steers the texture matrix; the "H"
            ' material suffix further down still reads rota itself.
            Dim r As Integer = rota

            ' And binds tighter than Or, so any name containing "base" flips r, while "topo" flips
            ' it only when Al equals EncEsp(La, Pr, Al). Or and And do not short-circuit, so
            ' EncEsp is called on every pass.
            If LCase(blk.Name).Contains("base") Or LCase(blk.Name).Contains("topo") And Al = EncEsp(La, Pr, Al) Then
                If rota = 1 Then
                    r = 0
                Else
                    r = 1
                End If
            End If

            ' With r = 1 the matrix swaps the axes, so u = y/pWidth and v = x/pHeight. Otherwise
            ' it scales x by 1/pWidth and both y and z by 1/pHeight. Example with pWidth = 2000
            ' and pHeight = 1000: the point (500, 300) maps to (0.25, 0.3) unrotated and to (0.15,
            ' 0.5) rotated.
            Dim p11 As Double = If(r = 1, 0, 1 / pWidth)
            Dim p12 As Double = If(r = 1, 0, 1 / pHeight)
            Dim p21 As Double = If(r = 1, 1 / pWidth, 0)
            Dim p22 As Double = If(r = 1, 1 / pHeight, 0)
            Dim p31 As Double = If(r = 1, 1, p12)

            ' Matrix3d takes its 16 values row by row, so the first row produces the u coordinate
            ' and the second row the v coordinate.
            Dim mtx As New Matrix3d({p11, p21, 0, 0,
                                     p22, p12, 0, 0,
                                     0, 0, p31, 0,
                                     0, 0, 0, 1})

            ' Box projection, tiled in both directions with no automatic transform, so one
            ' material tile spans pWidth by pHeight drawing units.
            Dim map As Mapper = New Mapper(Projection.Box, Tiling.Tile, Tiling.Tile, AutoTransform.None, mtx)
            ' The definition and its entities are opened for write through MAIN_TRANS, so the
            ' changes persist only if that transaction commits.
            Dim blkrec As BlockTableRecord = blk.BlockTableRecord.GetObject(OpenMode.ForWrite)
            For Each objid As ObjectId In blkrec
                Dim ent As Entity = MAIN_TRANS.GetObject(objid, OpenMode.ForWrite)
                ' Only the first level of nested references is searched; a block nested any deeper
                ' is neither opened nor changed.
                If TypeOf ent Is BlockReference Then
                    Dim cavb As BlockReference = ent
                    Dim bd As BlockTableRecord = cavb.BlockTableRecord.GetObject(OpenMode.ForWrite)
                    For Each id As ObjectId In bd
                        Dim e As Entity = MAIN_TRANS.GetObject(id, OpenMode.ForWrite)
                        If TypeOf e Is Face Then
                            Dim render As Face = e
                            ' rb starts empty, so a face whose XData has no usable content still
                            ' has its XData replaced with an empty buffer at the end.
                            Dim xdata As ResultBuffer = render.XData
                            Dim rb As New ResultBuffer
                            Dim id1 As String = Nothing
                            contlista = Nothing
                            If Not IsNothing(xdata) Then
                                Dim xdataString As String = Nothing
                                Dim ssub As String = Nothing
                                ' The role string is whatever follows the first matching marker in
                                ' the buffer's text, up to the next ")". The markers are tried in
                                ' the order XDOMUSF, XDOMUSF2, then XDOMUS. If no ")" follows,
                                ' Substring throws and the Catch ends the whole walk.
                                If xdata.ToString.Contains(XDOMUSF) Then
                                    xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUSF) + XDOMUSF.Length)
                                    ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                                ElseIf xdata.ToString.Contains(XDOMUSF2) Then
                                    xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUSF2) + XDOMUSF2.Length)
                                    ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                                Else
                                    xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                    ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                                End If
                                ' In Visual Basic, comparing a string with Nothing treats Nothing
                                ' as "", so an empty role string also skips material assignment.
                                If ssub <> Nothing Then
                                    ' contlista is shared module state and keeps the tokens of the
                                    ' last face processed after this method returns. Only token 0,
                                    ' the face role, is read here.
                                    contlista = Split(ssub, ";")
                                    id1 = contlista(0)
                                    ' The new XData keeps only the role and the block's layer
                                    ' under the DOMUS application name, so any other tokens from
                                    ' the old XData are dropped.
                                    rb = New ResultBuffer(
                                        New TypedValue(1001, "DOMUS"),
                                        New TypedValue(1000, id1 & ";" & blk.Layer)
                                    )
                                    ' Roles other than fex, fin and f1 to f4 keep their current
                                    ' material, but their XData is still rewritten.
                                    Select Case contlista(0)
                                        Case "fex"
                                            If Fex <> "" Then
                                                ' Fex falls back to Ch when it is empty; line feeds
                                                ' and outer spaces are stripped, and "H" is appended
                                                ' when rota is 1. If both are empty the material is
                                                ' left as it was, but the mapper is still applied.
                                                render.Material = Trim(Fex.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                            ElseIf Ch <> "" Then
                                                render.Material = Trim(Ch.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                            End If
                                            ''DO A LINHA ABAIXO PARA QUE NAO GRAVE O MATERIAL DA FOLHA E PERDA NO CORTE DENTRO DO BLOCO
                                            render.MaterialMapper = map
                                        ' Inner face: same rule as fex, using Fin with Ch as the
                                        ' fallback.
                                        Case "fin"
                                            If Fin <> "" Then
                                                render.Material = Trim(Fin.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                            ElseIf Ch <> "" Then
                                                render.Material = Trim(Ch.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                            End If
                                            render.MaterialMapper = map
                                        Case "f1"
                                            ' With RevBordas = 1 and an exterior material set,
                                            ' every edge face takes Fex exactly as stored, without
                                            ' trimming or the "H" suffix. Otherwise the edge keeps
                                            ' its material unless its own F value is non-empty.
                                            If (Fex <> "" And RevBordas = 1) Then
                                                render.Material = Fex
                                            Else
                                                If F1 <> "" Then render.Material = F1
                                            End If
                                        Case "f2"
                                            If (Fex <> "" And RevBordas = 1) Then
                                                render.Material = Fex
                                            Else
                                                If F2 <> "" Then render.Material = F2
                                            End If

                                        Case "f3"
                                            If (Fex <> "" And RevBordas = 1) Then
                                                render.Material = Fex
                                            Else
                                                If F3 <> "" Then render.Material = F3
                                            End If
                                        Case "f4"
                                            If (Fex <> "" And RevBordas = 1) Then
                                                render.Material = Fex
                                            Else
                                                If F4 <> "" Then render.Material = F4
                                            End If
                                    End Select
                                End If
                                ' Rewritten for every face that had XData, whether or not a role
                                ' was found.
                                render.XData = rb
                            End If
                        End If
                    Next
                ElseIf TypeOf ent Is Face Then
                    Dim render As Face = ent
                    Dim xdata As ResultBuffer = render.XData
                    Dim rb As New ResultBuffer
                    Dim id1 As String = Nothing
                    contlista = Nothing
                    If Not IsNothing(xdata) Then
                        Dim xdataString As String = Nothing
                        Dim ssub As String = Nothing
                        If xdata.ToString.Contains(XDOMUSF) Then
                            xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUSF) + XDOMUSF.Length)
                            ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                        ElseIf xdata.ToString.Contains(XDOMUSF2) Then
                            xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUSF2) + XDOMUSF2.Length)
                            ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                        Else
                            xdataString = xdata.ToString.Substring(xdata.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                            ssub = xdataString.Substring(0, xdataString.IndexOf(")"))
                        End If
                        If ssub <> Nothing Then
                            contlista = Split(ssub, ";")
                            id1 = contlista(0)
                            rb = New ResultBuffer(
                                New TypedValue(1001, "DOMUS"),
                                New TypedValue(1000, id1 & ";" & blk.Layer)
                            )
                            Select Case contlista(0)
                                Case "fex"
                                    If Fex <> "" Then
                                        render.Material = Trim(Fex.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                    ElseIf Ch <> "" Then
                                        render.Material = Trim(Ch.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                    End If
                                    ''DO A LINHA ABAIXO PARA QUE NAO GRAVE O MATERIAL DA FOLHA E PERDA NO CORTE DENTRO DO BLOCO
                                    render.MaterialMapper = map
                                Case "fin"
                                    If Fin <> "" Then
                                        render.Material = Trim(Fin.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                    ElseIf Ch <> "" Then
                                        render.Material = Trim(Ch.Replace(vbLf, "")) + If(rota = 1, "H", "")
                                    End If
                                    render.MaterialMapper = map
                                Case "f1"
                                    If (Fex <> "" And RevBordas = 1) Then
                                        render.Material = Fex
                                    Else
                                        If F1 <> "" Then render.Material = F1
                                    End If
                                Case "f2"
                                    If (Fex <> "" And RevBordas = 1) Then
                                        render.Material = Fex
                                    Else
                                        If F2 <> "" Then render.Material = F2
                                    End If

                                Case "f3"
                                    If (Fex <> "" And RevBordas = 1) Then
                                        render.Material = Fex
                                    Else
                                        If F3 <> "" Then render.Material = F3
                                    End If
                                Case "f4"
                                    If (Fex <> "" And RevBordas = 1) Then
                                        render.Material = Fex
                                    Else
                                        If F4 <> "" Then render.Material = F4
                                    End If
                            End Select
                        End If
                        ' Replaces the face's XData with the reduced buffer, or with the empty one
                        ' when no role was read.
                        render.XData = rb
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works on the shared ENTIDADE, idlayer, db and MAIN_TRANS. The suffix is CPorta when
    ''' flagPorta is set, or else Esp rounded to one decimal. Doubles are converted with the current
    ''' culture, so 18.46 becomes "18.5" or "18,5".
    ''' </summary>
    Public Sub UpdateEntityLayer()
        ' contlayer is shared state: index 0 is the base name, index 1 the current suffix and
        ' index 2 an optional tail. Any parts after index 2 are not carried into the new name.
        contlayer = idlayer.Split("$")
        If flagPorta Then
            'Atualiza o nome da layer com a espessura do material
            If contlayer.Count > 1 Then
                ' Renames only when the suffix differs and flagMat is 0; otherwise the layer stays
                ' as it is.
                If contlayer(1).ToString <> CPorta And flagMat = 0 Then
                    Dim layerTable2 As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)
                    ' Example: idlayer "LATERAL$15$X" with CPorta "P2" targets "LATERAL$P2$X". An
                    ' existing layer of that name is reused instead of being created again.
                    If layerTable2.Has(contlayer(0) & "$" & CPorta & If(contlayer.Count > 2, "$" & contlayer(2), "")) Then
                        ENTIDADE.Layer = contlayer(0) & "$" & CPorta & If(contlayer.Count > 2, "$" & contlayer(2), "")
                    Else
                        ' A new layer copies ENTIDADE's colour and is registered with MAIN_TRANS,
                        ' so it is committed or discarded together with the entity change.
                        Dim newLayerTableRecord As New LayerTableRecord()
                        layerTable2.UpgradeOpen()
                        newLayerTableRecord.Name = contlayer(0) & "$" & CPorta & If(contlayer.Count > 2, "$" & contlayer(2), "")
                        newLayerTableRecord.Color = ENTIDADE.Color
                        Dim RetID As ObjectId = layerTable2.Add(newLayerTableRecord)
                        MAIN_TRANS.AddNewlyCreatedDBObject(newLayerTableRecord, True)
                        ENTIDADE.Layer = newLayerTableRecord.Name
                    End If
                End If
            Else
                ' When idlayer has no "$" part, the suffix is appended. The existence check uses
                ' ENTIDADE.Layer, while the created name uses contlayer(0), so the two agree only
                ' when idlayer matches the entity's current layer.
                Dim layerTable2 As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)
                If layerTable2.Has(ENTIDADE.Layer & "$" & CPorta) Then
                    ENTIDADE.Layer = ENTIDADE.Layer & "$" & CPorta
                Else
                    Dim newLayerTableRecord As New LayerTableRecord()
                    layerTable2.UpgradeOpen()
                    newLayerTableRecord.Name = contlayer(0) & "$" & CPorta
                    newLayerTableRecord.Color = ENTIDADE.Color
                    Dim RetID As ObjectId = layerTable2.Add(newLayerTableRecord)
                    MAIN_TRANS.AddNewlyCreatedDBObject(newLayerTableRecord, True)
                    ENTIDADE.Layer = newLayerTableRecord.Name
                End If
            End If
        Else
            'Atualiza o nome da layer com a espessura do material
            If contlayer.Count > 1 Then
                ' Thickness branch. Example: idlayer "LATERAL$15" with Esp = 18.04 gives the
                ' rounded suffix 18, which differs from "15", so the target is "LATERAL$18".
                If contlayer(1).ToString <> CStr(Math.Round(Esp, 1)) And flagMat = 0 Then
                    Dim layerTable2 As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)
                    If layerTable2.Has(contlayer(0) & "$" & Math.Round(Esp, 1) & If(contlayer.Count > 2, "$" & contlayer(2), "")) Then
                        ENTIDADE.Layer = contlayer(0) & "$" & Math.Round(Esp, 1) & If(contlayer.Count > 2, "$" & contlayer(2), "")
                    Else
                        Dim newLayerTableRecord As New LayerTableRecord()
                        layerTable2.UpgradeOpen()
                        newLayerTableRecord.Name = contlayer(0) & "$" & Math.Round(Esp, 1) & If(contlayer.Count > 2, "$" & contlayer(2), "")
                        newLayerTableRecord.Color = ENTIDADE.Color
                        Dim RetID As ObjectId = layerTable2.Add(newLayerTableRecord)
                        MAIN_TRANS.AddNewlyCreatedDBObject(newLayerTableRecord, True)
                        ENTIDADE.Layer = newLayerTableRecord.Name
                    End If
                End If
            Else
                Dim layerTable2 As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)
                ' As in the door branch, a suffix-less layer gets "$" plus the rounded thickness,
                ' reusing that layer if it already exists.
                If layerTable2.Has(ENTIDADE.Layer & "$" & Math.Round(Esp, 1)) Then
                    ENTIDADE.Layer = ENTIDADE.Layer & "$" & Math.Round(Esp, 1)
                Else
                    Dim newLayerTableRecord As New LayerTableRecord()
                    layerTable2.UpgradeOpen()
                    ' Created from contlayer(0) and given ENTIDADE's colour, then added to the
                    ' layer table and the transaction before the entity is moved onto it.
                    newLayerTableRecord.Name = contlayer(0) & "$" & Math.Round(Esp, 1)
                    newLayerTableRecord.Color = ENTIDADE.Color
                    Dim RetID As ObjectId = layerTable2.Add(newLayerTableRecord)
                    MAIN_TRANS.AddNewlyCreatedDBObject(newLayerTableRecord, True)
                    ENTIDADE.Layer = newLayerTableRecord.Name
                End If
            End If
        End If
    End Sub

End Module
End Namespace
