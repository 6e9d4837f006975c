' Applies materials and texture mapping to the Face entities of a block reference, and moves the
' current entity onto a layer derived from a base layer name. SetXdataPeca opens the block's
' definition, and the definition of any block nested one level inside it. It reads a token from
' each Face's XData, picks a material from module-level values (Fex, Fin, Ch, F1 to F4) and a box
' mapper scaled by pWidth and pHeight, then rewrites the XData. UpdateEntityLayer splits idlayer
' on "$" and puts ENTIDADE on a layer suffixed with CPorta or the rounded Esp, creating that layer
' if it is missing. Both rely on shared module state and on MAIN_TRANS being an open transaction
' on db.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk

Imports System
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports System.Security.Permissions
Imports System.Timers
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.GraphicsSystem
Imports System.IO.Path
Imports System.Drawing

Namespace Orcamento.Quarovia
Partial Module Globals

#Region "XData"

#End Region

    'FLAG MATERIAL --> 1 = EXISTE MATERIAL

    Public Sub SetXdataPeca(ByRef blk As BlockReference)
        ' Any exception, such as a marker with no ")" after it, lands in the empty Catch below.
        ' That ends the whole sub silently, so faces not yet visited keep their old material and
        ' XData.
        Try
            ' The texture scale is the reciprocal of the piece size, so one tile spans the piece:
            ' pWidth 600 gives fx of about 0.00167. A zero pWidth or pHeight gives Infinity in
            ' Double division, not an exception.
            Dim fxVal As Double = (1 / pWidth)
            Dim fyVal As Double = (1 / pHeight)
            Dim fzVal As Double = 1
            Dim factor As New Vector3d(fxVal, fyVal, fzVal)

            'DIRECAO MAPEAMENTO
            Dim rota1 As Integer = rota
            ' And binds tighter than Or, so any name containing "base" flips the direction on its
            ' own, while "topo" flips it only when Al equals EncEsp(La, Pr, Al). Neither operator
            ' short-circuits, so EncEsp is always evaluated. Only the local rota1 is flipped; the
            ' "H" suffix on material names below still follows rota.
            If LCase(blk.Name).Contains("base") Or LCase(blk.Name).Contains("topo") And Al = EncEsp(La, Pr, Al) Then
                If rota = 1 Then
                    rota1 = 0
                Else
                    rota1 = 1
                End If
            End If

            ' These five values fill the matrix below. i05 reuses i01, so the Z scale is fy when
            ' rota1 is 0 and 1 when rota1 is 1.
            Dim i00 As Double = If(rota1 = 1, 0, fxVal)
            Dim i01 As Double = If(rota1 = 1, 0, fyVal)
            Dim i02 As Double = If(rota1 = 1, fxVal, 0)
            Dim i03 As Double = If(rota1 = 1, fyVal, 0)
            Dim i05 As Double = If(rota1 = 1, fzVal, i01)

            ' With rota1 = 0 this is diag(fx, fy, fy, 1). With rota1 = 1 the rows are (0,fx,0,0),
            ' (fy,0,0,0), (0,0,1,0), (0,0,0,1), which exchanges the X and Y scales.
            Dim matx As New Matrix3d({i00, i02, 0, 0, i03, i01, 0, 0, 0, 0, i05, 0, 0, 0, 0, 1})

            ' A single box-projection mapper, tiled in both directions and with no automatic
            ' transform, is shared by every "fex" and "fin" face this call touches. Edge faces f1
            ' to f4 never receive it.
            Dim mprop As New Mapper(Projection.Box, Tiling.Tile, Tiling.Tile, AutoTransform.None, matx)

            ' Opening the definition for write edits the block definition itself, so every
            ' reference to this block shows the new materials, not just blk.
            Dim bt As BlockTableRecord = CType(blk.BlockTableRecord.GetObject(OpenMode.ForWrite), BlockTableRecord)

            ' Only direct children of the definition are processed, plus the children of block
            ' references one level down. Deeper nesting and entity types other than Face and
            ' BlockReference are skipped.
            For Each btrId As ObjectId In bt

                Dim ent As Entity = MAIN_TRANS.GetObject(btrId, OpenMode.ForWrite)

                If TypeOf ent Is BlockReference Then

                    ' The nested definition is also opened for write, so a sub-block shared with
                    ' other blocks is changed everywhere it is used.
                    Dim BTR As BlockTableRecord = CType(CType(ent, BlockReference).BlockTableRecord.GetObject(OpenMode.ForWrite), BlockTableRecord)
                    For Each entid As ObjectId In BTR

                        Dim ent1 As Entity = MAIN_TRANS.GetObject(entid, OpenMode.ForWrite)

                        If TypeOf ent1 Is Face Then
                            'sub bloco
                            Dim oFace As Face = CType(ent1, Face)
                            'face
                            Dim xDataObj As Object = oFace.XData
                            ' Starts as an empty buffer; if no token is parsed, this empty buffer
                            ' is still written back at the end.
                            Dim xDataBuf As Object = New ResultBuffer()

                            Dim contlayer As String = Nothing
                            ' contlista is module-level state, so after this sub returns it holds
                            ' the split token list of the last face that had one.
                            contlista = Nothing
                            If IsNothing(xDataObj) = False Then
                                Dim FirstListIndex As String = Nothing
                                Dim SecListIndex As String = Nothing
                                ' Markers are tried in a fixed order: XDOMUSF first, then
                                ' XDOMUSF2, and XDOMUS only as the fallback. The text taken is
                                ' everything after the marker up to the first ")". Reordering the
                                ' checks changes which marker wins when the XData text contains
                                ' more than one.
                                If xDataObj.ToString.Contains(XDOMUSF) Then
                                    'LISTA DE MATERIAIS
                                    FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUSF) + XDOMUSF.Length)
                                    SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                                ElseIf xDataObj.ToString.Contains(XDOMUSF2) Then
                                    'LISTA DE MATERIAIS
                                    FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUSF2) + XDOMUSF2.Length)
                                    SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                                Else
                                    'LISTA DE MATERIAIS
                                    FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                    ' If XDOMUS is absent too, IndexOf returns -1, so the
                                    ' substring starts XDOMUS.Length - 1 characters in rather than
                                    ' failing here.
                                    SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                                End If

                                ' Comparing a String with Nothing treats Nothing as "", so an
                                ' empty token list between the marker and ")" also skips the
                                ' material step.
                                If SecListIndex <> Nothing Then
                                    contlista = Split(SecListIndex, ";")
                                    contlayer = contlista(0)
                                    ' The XData is replaced, not appended: only the first token
                                    ' and the outer block's layer survive. For example, token
                                    ' "fex;x" on a block on layer "Base$18" becomes "fex;Base$18".
                                    ' The local contlayer here is a plain String that shadows the
                                    ' module-level contlayer array used by UpdateEntityLayer.
                                    xDataBuf = New ResultBuffer({New TypedValue(1001, "DOMUS"),
                                                               New TypedValue(1000, contlayer & ";" & blk.Layer)})


                                    ' Tokens other than the six listed leave the face's material
                                    ' and mapper unchanged, though the XData is still rewritten.
                                    Select Case contlista(0)
                                        Case "fex"
                                            If Fex <> "" Then
                                                ' Line feeds are removed and the name trimmed, then
                                                ' "H" is appended when rota is 1. For example, Fex
                                                ' "Oak" followed by a line feed, with rota 1, gives
                                                ' "OakH". Ch is the fallback when Fex is empty; if
                                                ' both are empty the material is left as it was.
                                                oFace.Material = (Trim(Fex.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                            Else
                                                If Ch <> "" Then
                                                    oFace.Material = (Trim(Ch.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                                End If
                                            End If
                                            oFace.MaterialMapper = mprop
                                        Case "fin"
                                            If Fin <> "" Then
                                                oFace.Material = (Trim(Fin.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                            Else
                                                If Ch <> "" Then
                                                    oFace.Material = (Trim(Ch.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                                End If
                                            End If
                                            oFace.MaterialMapper = mprop
                                        Case "f1"
                                            ' For edge faces, RevBordas = 1 makes Fex override the
                                            ' edge's own value. Fex is used raw here, with no trim
                                            ' and no "H" suffix.
                                            If Fex <> "" And RevBordas = 1 Then
                                                oFace.Material = Fex
                                            Else
                                                If F1 <> "" Then
                                                    oFace.Material = F1
                                                End If
                                            End If
                                        Case "f2"
                                            If Fex <> "" And RevBordas = 1 Then
                                                oFace.Material = Fex
                                            Else
                                                If F2 <> "" Then
                                                    oFace.Material = F2
                                                End If
                                            End If
                                        Case "f3"
                                            If Fex <> "" And RevBordas = 1 Then
                                                oFace.Material = Fex
                                            Else
                                                If F3 <> "" Then
                                                    oFace.Material = F3
                                                End If
                                            End If
                                        Case "f4"
                                            If Fex <> "" And RevBordas = 1 Then
                                                oFace.Material = Fex
                                            Else
                                                If F4 <> "" Then
                                                    oFace.Material = F4
                                                End If
                                            End If
                                    End Select
                                End If
                                ' Written even when parsing found nothing, in which case the face
                                ' gets the empty buffer created above.
                                oFace.XData = CType(xDataBuf, ResultBuffer)
                            End If

                        End If
                    Next

                ElseIf TypeOf ent Is Face Then
                    'face
                    Dim oFace As Face = CType(ent, Face)
                    'face
                    Dim xDataObj As Object = oFace.XData
                    ' Same parsing and material rules as the nested-block branch above. A change
                    ' to either copy must be made in both, or direct and nested faces will
                    ' diverge.
                    Dim xDataBuf As Object = New ResultBuffer()

                    Dim contlayer As String = Nothing
                    contlista = Nothing
                    If IsNothing(xDataObj) = False Then
                        Dim FirstListIndex As String = Nothing
                        Dim SecListIndex As String = Nothing
                        If xDataObj.ToString.Contains(XDOMUSF) Then
                            'LISTA DE MATERIAIS
                            FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUSF) + XDOMUSF.Length)
                            SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                        ElseIf xDataObj.ToString.Contains(XDOMUSF2) Then
                            'LISTA DE MATERIAIS
                            FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUSF2) + XDOMUSF2.Length)
                            SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                        Else
                            'LISTA DE MATERIAIS
                            FirstListIndex = xDataObj.ToString.Substring(xDataObj.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                            SecListIndex = FirstListIndex.Substring(0, FirstListIndex.IndexOf(")"))
                        End If

                        If SecListIndex <> Nothing Then
                            contlista = Split(SecListIndex, ";")
                            contlayer = contlista(0)
                            xDataBuf = New ResultBuffer({New TypedValue(1001, "DOMUS"),
                                                       New TypedValue(1000, contlayer & ";" & blk.Layer)})


                            ' Token choice here matches the nested branch: "fex" and "fin" get a
                            ' material and the shared mapper, and "f1" to "f4" get only a
                            ' material.
                            Select Case contlista(0)
                                Case "fex"
                                    If Fex <> "" Then
                                        oFace.Material = (Trim(Fex.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                    Else
                                        If Ch <> "" Then
                                            oFace.Material = (Trim(Ch.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                        End If
                                    End If
                                    oFace.MaterialMapper = mprop
                                Case "fin"
                                    If Fin <> "" Then
                                        oFace.Material = (Trim(Fin.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                    Else
                                        If Ch <> "" Then
                                            oFace.Material = (Trim(Ch.Replace(vbLf, "")) & (If(rota = 1, "H", "")))
                                        End If
                                    End If
                                    oFace.MaterialMapper = mprop
                                Case "f1"
                                    If Fex <> "" And RevBordas = 1 Then
                                        oFace.Material = Fex
                                    Else
                                        If F1 <> "" Then
                                            oFace.Material = F1
                                        End If
                                    End If
                                Case "f2"
                                    If Fex <> "" And RevBordas = 1 Then
                                        oFace.Material = Fex
                                    Else
                                        If F2 <> "" Then
                                            oFace.Material = F2
                                        End If
                                    End If
                                Case "f3"
                                    If Fex <> "" And RevBordas = 1 Then
                                        oFace.Material = Fex
                                    Else
                                        If F3 <> "" Then
                                            oFace.Material = F3
                                        End If
                                    End If
                                Case "f4"
                                    If Fex <> "" And RevBordas = 1 Then
                                        oFace.Material = Fex
                                    Else
                                        If F4 <> "" Then
                                            oFace.Material = F4
                                        End If
                                    End If
                            End Select
                        End If
                        ' Written even when no token was parsed, replacing the face's XData with
                        ' the empty buffer.
                        oFace.XData = CType(xDataBuf, ResultBuffer)
                    End If

                End If
            Next

        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads idlayer, flagPorta, flagMat, CPorta and Esp, and writes ENTIDADE.Layer, all
    ''' module-level. The caller must set them beforehand and keep MAIN_TRANS open, because new
    ''' layers are added through it. flagTab only matters when the name already carries the right
    ''' suffix or flagMat is not 0.
    ''' </summary>
    Public Sub UpdateEntityLayer(ByVal flagTab As Integer)
        ' idlayer is split into a base name, a suffix and an optional third part. For example,
        ' "Base$15$X" gives "Base", "15" and "X"; a name without "$" gives a single element.
        contlayer = idlayer.Split("$"c)

        'flags
        'flagPorta = 1 --> entidade porta
        'flagMat = 1 --> existe material


        'RENOMEIA LAYER COM BASE NA ESPESSURA
        If flagPorta = True Then
            'BLOCO PORTA
            'PROCURA SUFIXO TAB NOS LAYERS
            If contlayer.Count > 1 Then

                ' The door branch keeps the third part when present: "Base$15$X" with flagMat 0
                ' becomes "Base$" & CPorta & "$X". Parts beyond the third are dropped.
                If contlayer(1).ToString <> CPorta And flagMat = 0 Then
                    Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                    ' The layer is reused if it exists; otherwise a record is created with the
                    ' entity's colour. AddNewlyCreatedDBObject makes the transaction own the new
                    ' record, so it is committed or aborted with MAIN_TRANS.
                    If ltblF.Has(contlayer(0) & "$" & CPorta & (If(contlayer.Count > 2, "$" & contlayer(2), ""))) Then
                        'existe layer criado
                        ENTIDADE.Layer = (contlayer(0) & "$" & CPorta & (If(contlayer.Count > 2, "$" & contlayer(2), "")))
                    Else
                        'cria novo layer
                        Dim ltr2 As New LayerTableRecord()
                        ltblF.UpgradeOpen()
                        ltr2.Name = (contlayer(0) & "$" & CPorta & (If(contlayer.Count > 2, "$" & contlayer(2), "")))
                        ltr2.Color = ENTIDADE.Color
                        ltblF.Add(ltr2)
                        MAIN_TRANS.AddNewlyCreatedDBObject(ltr2, True)
                        ENTIDADE.Layer = ltr2.Name
                    End If
                Else
                    'tabs&materiais
                    If flagTab = 1 Then
                        Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                        If ltblF.Has(contlayer(0) & "$" & CPorta) Then
                            'existe layer criado
                            ENTIDADE.Layer = (contlayer(0) & "$" & CPorta)
                        Else
                            'cria novo layer
                            Dim ltr3 As New LayerTableRecord()
                            ltblF.UpgradeOpen()
                            ltr3.Name = contlayer(0) & "$" & CPorta
                            ltr3.Color = ENTIDADE.Color
                            ltblF.Add(ltr3)
                            MAIN_TRANS.AddNewlyCreatedDBObject(ltr3, True)
                            ENTIDADE.Layer = ltr3.Name
                        End If
                    End If
                End If

            Else
                Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                ' The existence check builds the name from ENTIDADE.Layer, but the created layer
                ' uses contlayer(0), which is the whole of idlayer since it had no "$". The two
                ' names match only when the entity is on idlayer.
                If ltblF.Has(ENTIDADE.Layer & "$" & CPorta) Then
                    'existe layer criado
                    ENTIDADE.Layer = (ENTIDADE.Layer & "$" & CPorta)
                Else
                    'cria novo layer
                    Dim ltr As New LayerTableRecord()
                    ltblF.UpgradeOpen()
                    ltr.Name = contlayer(0) & "$" & CPorta
                    ltr.Color = ENTIDADE.Color
                    ltblF.Add(ltr)
                    MAIN_TRANS.AddNewlyCreatedDBObject(ltr, True)
                    ENTIDADE.Layer = ltr.Name
                End If
            End If
        Else
            'NAO PORTA
            If contlayer.Count > 1 Then
                ' The suffix is compared as text against the thickness rounded to one decimal, so
                ' CStr(Math.Round(18.0, 1)) is "18", not "18.0". CStr and the & concatenation
                ' below both use the current culture's decimal separator, so the comparison and
                ' the built names stay consistent.
                If contlayer(1).ToString <> CStr(Math.Round(Esp, 1)) And flagMat = 0 Then
                    Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                    ' Unlike the door branch, any third part of idlayer is dropped. With idlayer
                    ' "Base$15$X", Esp 18.04 and flagMat 0, "18" differs from "15", so the target
                    ' is "Base$18".
                    If ltblF.Has(contlayer(0) & "$" & Math.Round(Esp, 1)) Then
                        'existe layer criado
                        ENTIDADE.Layer = (contlayer(0) & "$" & Math.Round(Esp, 1))
                    Else
                        'cria novo layer
                        Dim ltr2 As New LayerTableRecord()

                        ltblF.UpgradeOpen()

                        ltr2.Name = contlayer(0) & "$" & Math.Round(Esp, 1)
                        ltr2.Color = ENTIDADE.Color
                        ltblF.Add(ltr2)
                        MAIN_TRANS.AddNewlyCreatedDBObject(ltr2, True)
                        ENTIDADE.Layer = ltr2.Name
                    End If
                Else
                    'tabs&materiais
                    If flagTab = 1 Then
                        ' Same target name as above, but applied only when flagTab is 1. It covers
                        ' names whose suffix already matches the thickness, or that have a
                        ' material flag set.
                        Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                        If ltblF.Has(contlayer(0) & "$" & Math.Round(Esp, 1)) Then
                            'existe layer criado
                            ENTIDADE.Layer = contlayer(0) & "$" & Math.Round(Esp, 1)
                        Else
                            'cria novo layer
                            Dim ltr3 As New LayerTableRecord()

                            ltblF.UpgradeOpen()
                            ltr3.Name = contlayer(0) & "$" & Math.Round(Esp, 1)
                            ltr3.Color = ENTIDADE.Color
                            ltblF.Add(ltr3)
                            MAIN_TRANS.AddNewlyCreatedDBObject(ltr3, True)
                            ENTIDADE.Layer = ltr3.Name
                        End If
                    End If
                End If
            Else
                'cria novo layer
                Dim ltblF As LayerTable = CType(MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                ' Here Esp is rounded as in the branches above, so 18.04 gives "Base$18".
                If ltblF.Has(ENTIDADE.Layer & "$" & Math.Round(Esp, 1)) Then
                    'existe layer criado
                    ENTIDADE.Layer = (ENTIDADE.Layer & "$" & Math.Round(Esp, 1))
                Else
                    'cria novo layer
                    Dim ltr As New LayerTableRecord()
                    ' As in the door case, the check used ENTIDADE.Layer but the new record is
                    ' named from contlayer(0). These agree only when the entity sits on the layer
                    ' named by idlayer.
                    ltblF.UpgradeOpen()
                    ltr.Name = contlayer(0) & "$" & Math.Round(Esp, 1)
                    ltr.Color = ENTIDADE.Color
                    ltblF.Add(ltr)
                    MAIN_TRANS.AddNewlyCreatedDBObject(ltr, True)
                    ENTIDADE.Layer = ltr.Name
                End If
            End If

        End If
    End Sub

End Module
End Namespace
