' Moves one drawing entity, found by its handle in the current space, onto a material layer. For
' block components it may also replace the block with one inserted from a material drawing file,
' and it then hands the result to AplicaMatUpdateHandle. All work happens inside one document lock
' and one transaction that is committed at the end, so the layer change, any inserted block and
' the face XData edits are saved together. After a replacement the new handle is kept in the class
' field NewHandle and copied into the module's piece list in mGlobal.ListaModulos and into column
' 5 of DtvPecas. Faces inside the block definition then get their DOMUS XData rewritten to point
' at the entity's new layer.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acSysVar = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports System.Security
Imports System.Security.AccessControl
Imports Autodesk.AutoCAD.GraphicsSystem

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ch, fex, fin and f1 to f4 are trimmed before use, and rota adds an "H" suffix to the target
    ''' layer name.
    ''' </summary>
    Private Sub SetMatHandle(ByVal handle As String, ByVal Modulo As String, ByVal CodPeca As String, ByVal descriPeca As String, ByVal Tabela As String, ByVal Ch As String, ByVal fex As String, ByVal fin As String, ByVal f1 As String, ByVal f2 As String, ByVal f3 As String, ByVal f4 As String, ByVal outros As Integer, ByVal RevBordas As Integer, Optional ByVal rota As Boolean = False, Optional ByVal CreateLayer As Boolean = False)

        Dim CodModulo As String = Modulo

        Dim acCurEd = acSysVar.DocumentManager.MdiActiveDocument.Editor
        Dim acCurDb = acSysVar.DocumentManager.MdiActiveDocument.Database

        Dim layer() As String = Nothing

        ' The lock is taken before the transaction so the database can be written from the form,
        ' and the transaction is nested inside it so it ends before the lock is released.
        Using acSysVar.DocumentManager.MdiActiveDocument.LockDocument()
        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction

            Dim blkRec As BlockTableRecord
            Dim acBlkTbl As BlockTable
            Dim acGroupDic As DBDictionary

            ' The current space is both where the entity is searched and the owner passed to
            ' InsertFile for any replacement block.
            blkRec = acTrans.GetObject(acCurDb.CurrentSpaceId, OpenMode.ForWrite)

            acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId,
                                    OpenMode.ForWrite, False)

            acGroupDic = acTrans.GetObject(acCurDb.GroupDictionaryId,
                                    OpenMode.ForWrite)

            ' Linear scan of the current space; the loop stops at the first entity whose handle
            ' matches.
            For Each acObjId As ObjectId In blkRec

                Dim acEnt As Entity

                acEnt = acTrans.GetObject(acObjId, OpenMode.ForWrite)

                ' The handle argument must match Handle.ToString exactly, because the string
                ' comparison is case-sensitive.
                If acEnt.Handle.ToString = handle Then

                    ' Only the part before the first "$" is kept as the prefix; a layer name
                    ' without "$" is kept whole.
                    layer = acEnt.Layer.Split("$")

                    Dim SelectedEntity As Entity = acEnt

                    Dim LayerTbl As LayerTable
                    LayerTbl = acTrans.GetObject(acCurDb.LayerTableId, OpenMode.ForWrite)

                    ' The target layer is the prefix, "$", the trimmed Ch and "H" when rota is
                    ' True. For example, layer "MOD01$MDF15" with Ch " BP18 " and rota True gives
                    ' "MOD01$BP18H".
                    If LayerTbl.Has(layer(0) & "$" & Trim(Ch) & If(rota = True, "H", "")) = False Then

                        Dim LayerTblRec = New LayerTableRecord
                        LayerTbl.UpgradeOpen()
                        LayerTblRec.Name = layer(0) & "$" & Trim(Ch) & If(rota = True, "H", "")
                        ' The new layer copies the entity's colour, so the entity keeps its
                        ' appearance after the move.
                        LayerTblRec.Color = acEnt.Color
                        Dim layerId As ObjectId = LayerTbl.Add(LayerTblRec)
                        acTrans.AddNewlyCreatedDBObject(LayerTblRec, True)
                        SelectedEntity.Layer = LayerTblRec.Name

                    Else
                        SelectedEntity.Layer = layer(0) & "$" & Trim(Ch) & If(rota = True, "H", "")
                    End If

                    ' Entities that are not block references only get the layer change and then go
                    ' to AplicaMatUpdateHandle.
                    If TypeOf acEnt Is BlockReference Then
                        Dim blkobj As BlockReference = acEnt

                        Dim atts As AttributeCollection = blkobj.AttributeCollection

                        Dim nome As String = blkobj.Name

                        ' The block name is split on "$"; for example, "topo$MOD01$BP18H" gives
                        ' ComponentCount 3.
                        Dim layersplit() As String = nome.Split("$")
                        Dim ComponentCount As Integer = layersplit.Count

                        Dim ComponenteTopo As String = Nothing
                        Dim SubMod As String = Nothing

                        Dim dwgFile As String = Nothing

                        Dim OldHandle As String = acEnt.Handle.ToString

                        Dim Width = String.Empty
                        Dim Height = String.Empty
                        Dim Depth = String.Empty
                        Dim Rotacao = String.Empty
                        Dim YW As Single = 0
                        Dim XD As Single = 0
                        Dim ZH As Single = 0
                        Dim WX As Single = 0
                        Dim DY As Single = 0
                        Dim codPecaNew As String = Nothing
                        Dim Desc As String = Nothing
                        Dim np As Boolean = False

                        ' np marks blocks whose name starts with "np" in any case or contains
                        ' "gaveta". These keep their block and only have their layer and material
                        ' updated.
                        If LCase(nome.Substring(0, 2)) = "np" Or LCase(nome).Contains("gaveta") Then np = True

                        ' Tags are matched only in all-upper or all-lower case. A missing tag
                        ' leaves its value empty, which later prevents the replacement.
                        For Each attId As ObjectId In atts

                            Dim att As AttributeReference =
                                                acTrans.GetObject(attId,
                                                                  OpenMode.ForWrite)


                            If att.Tag = "LARGURA" Or att.Tag = "largura" Then
                                Width = att.TextString
                            End If

                            If att.Tag = "ALTURA" Or att.Tag = "altura" Then
                                Height = att.TextString
                            End If

                            If att.Tag = "PROFUNDIDADE" Or att.Tag = "profundidade" Then
                                Depth = att.TextString
                            End If

                        Next

                        Dim cx, cy, cz As Double
                        Dim rawa, rotao, azaa As Double

                        ' Position, scale factors and rotation are captured only when the block
                        ' has bounds. Without bounds, Rotacao stays empty and the replacement is
                        ' skipped further down.
                        Dim bbox As Extents3d? = blkobj.Bounds
                        If bbox.HasValue Then

                            cx = blkobj.Position.X
                            cy = blkobj.Position.Y
                            cz = blkobj.Position.Z
                            rawa = blkobj.ScaleFactors.X
                            rotao = blkobj.ScaleFactors.Y
                            azaa = blkobj.ScaleFactors.Z

                            ' With bounds present, AplicaMatUpdateHandle always receives "0" for
                            ' outros, whatever the caller passed.
                            outros = 0

                            ' The rotation is stored here as text and converted back with CDbl
                            ' when InsertFile is called.
                            Rotacao = blkobj.Rotation

                        End If

                        Dim acGrupo As Group = Nothing

                        Dim grp As Boolean = False

                        ' Module codes of two characters or fewer never look up a group. Any
                        ' failure in the dictionary lookup is caught and leaves grp False.
                        If CodModulo.Length > 2 Then

                            Try

                                acGrupo = acTrans.GetObject(acGroupDic(CodModulo), OpenMode.ForWrite)
                                grp = True
                            Catch ex As Exception

                                grp = False
                            End Try

                        Else
                            grp = False
                        End If

                        ' The np flag and the fixed name and piece-code lists below all skip the
                        ' replacement. Those entities still reach AplicaMatUpdateHandle with only
                        ' their layer changed.
                        If np = True Then GoTo npIgnore

                        ' These block names are compared exactly, including case.
                        If blkobj.Name = "caj5" Or blkobj.Name = "gv" _
                        Or blkobj.Name = "gvi" Or blkobj.Name = "gviacrilico" _
                        Or blkobj.Name = "gviacrilicogav" Or blkobj.Name = "gvicomum" _
                        Or blkobj.Name = "gvicomum2" Or blkobj.Name = "gvicomum2gav" _
                        Or blkobj.Name = "gvicomumgav" Or blkobj.Name = "gvii" _
                        Or blkobj.Name = "gviretapux" Or blkobj.Name = "gviretapuxgav" _
                        Or blkobj.Name = "gviretavidro" Or blkobj.Name = "gviretavidrogav" _
                        Or blkobj.Name = "gvividro" Or blkobj.Name = "sapin" Then GoTo npIgnore

                        ' Here some block names are compared lower-cased, while "basepis", "box"
                        ' and the CodPeca values are compared exactly.
                        If blkobj.Name = "basepis" Or blkobj.Name = "box" Or LCase(blkobj.Name) = "latgvid" Or LCase(blkobj.Name) = "baseprat" Or LCase(blkobj.Name) = "latgvie" Or LCase(blkobj.Name) = "trasgvi" _
                        Or LCase(blkobj.Name) = "cfgvi" Or LCase(blkobj.Name) = "fdgvi" Or LCase(blkobj.Name) = "espelho" Or CodPeca = "tamburato" Or CodPeca = "sarrafo" Or CodPeca = "ESPELHO" Or CodPeca = "espelho" Or LCase(blkobj.Name) = "rede" Then GoTo npIgnore

                        If LCase(blkobj.Name.Substring(0, 2)) = "np" Then GoTo npIgnore

                        ' Names with at least one "$" carry a submodule. SubMod rebuilds the
                        ' second and third segments, so "topo$MOD01$BP18H" gives ComponenteTopo
                        ' "topo" and SubMod "MOD01$BP18H"; any segments after the third are
                        ' ignored.
                        If ComponentCount > 1 Then

                            ComponenteTopo = layersplit(0)
                            SubMod = layersplit(1) & If(ComponentCount > 2, "$" & layersplit(2), "")

                            ' acEnt.Layer already holds the new layer, so a block whose name
                            ' already ends in that submodule is left alone. In the example, layer
                            ' "MOD01$BP18H" equals SubMod and nothing is inserted.
                            If LCase(acEnt.Layer) <> LCase(SubMod) Then

                                ' For "topo" (exact lower case), "topov.dwg" is used when the Z
                                ' scale differs from what EncEsp returns for the three scale
                                ' factors. Otherwise the file is the lower-cased component name
                                ' plus ".dwg" under mGlobal.mpath and "dwgs-mat\".
                                If ComponenteTopo = "topo" And blkobj.ScaleFactors.Z <> EncEsp(blkobj.ScaleFactors.X, blkobj.ScaleFactors.Y, blkobj.ScaleFactors.Z) Then


                                    dwgFile = mGlobal.mpath & "dwgs-mat" & "\" & LCase(ComponenteTopo) & "v" & ".dwg"

                                Else
                                    dwgFile = mGlobal.mpath & "dwgs-mat" & "\" & LCase(ComponenteTopo) & ".dwg"
                                End If

                                ' A missing file shows the alert and leaves the entity loop, which
                                ' skips AplicaMatUpdateHandle. The layer change made above is
                                ' still committed.
                                If System.IO.File.Exists(dwgFile) = False Then
                                    MsgBox("O componente: " & vbNewLine & dwgFile & " não foi encontrado!" & vbNewLine & "Algumas peças não puderam ser atualizadas", vbCritical, "Alerta")
                                    Exit For
                                End If

                                If np = True Then GoTo npIgnore
                                ' All three dimensions and the rotation must be present, since
                                ' CDbl below would fail on empty text.
                                If Width = "" Or Height = "" Or Depth = "" Or Rotacao = "" Then GoTo npIgnore

                                ' InsertFile receives the old reference, its position, scale and
                                ' rotation, the layer just assigned and the dimension attributes.
                                ' The BlockReference it returns replaces blkobj for the rest of
                                ' the method.
                                Dim NewItem As BlockReference = InsertFile(acCurDb, acTrans, acBlkTbl, blkRec, cx, cy, cz, rawa, rotao, azaa, CDbl(Rotacao), dwgFile, ComponenteTopo,
                                                            acEnt.Layer, blkobj, CodModulo, CDbl(Width), CDbl(Height), CDbl(Depth), CodPeca, Tabela)

                                blkobj = NewItem

                                Dim ObjId As ObjectId = blkobj.ObjectId

                                SelectedEntity = blkobj

                                ' NewHandle is a class field, not a local; the module list update
                                ' below reads it.
                                NewHandle = blkobj.Handle.ToString

                                ' The new block goes to index 0 of the module's group. Module
                                ' "XXX" or a missing group leaves group membership unchanged.
                                If CodModulo <> "XXX" And grp Then acGrupo.InsertAt(0, ObjId)

                                If IsNothing(blkobj) Then GoTo npIgnore

                            End If

                        Else
                            'sem subcomponentes

                            ComponenteTopo = layersplit(0)

                            ' Same file choice and insertion as the branch above, but without the
                            ' submodule layer comparison. A single-segment block name is therefore
                            ' replaced whenever its file and attributes are present.
                            If ComponenteTopo = "topo" And blkobj.ScaleFactors.Z <> EncEsp(blkobj.ScaleFactors.X, blkobj.ScaleFactors.Y, blkobj.ScaleFactors.Z) Then


                                dwgFile = mGlobal.mpath & "dwgs-mat" & "\" & LCase(ComponenteTopo) & "v" & ".dwg"

                            Else
                                dwgFile = mGlobal.mpath & "dwgs-mat" & "\" & LCase(ComponenteTopo) & ".dwg"
                            End If

                            If System.IO.File.Exists(dwgFile) = False Then
                                MsgBox("O componente: " & vbNewLine & dwgFile & " não foi encontrado!" & vbNewLine & "Algumas peças não puderam ser atualizadas", vbCritical, "Alerta")
                                Exit For
                            End If

                            If np = True Then GoTo npIgnore
                            If Width = "" Or Height = "" Or Depth = "" Or Rotacao = "" Then GoTo npIgnore

                            Dim NewItem As BlockReference = InsertFile(acCurDb, acTrans, acBlkTbl, blkRec, cx, cy, cz, rawa, rotao, azaa, CDbl(Rotacao), dwgFile, ComponenteTopo,
                                                            acEnt.Layer, blkobj, CodModulo, CDbl(Width), CDbl(Height), CDbl(Depth), CodPeca, Tabela)

                            blkobj = NewItem

                            Dim ObjId As ObjectId = blkobj.ObjectId

                            SelectedEntity = blkobj

                            NewHandle = blkobj.Handle.ToString

                            If CodModulo <> "XXX" And grp Then acGrupo.InsertAt(0, ObjId)


                        End If

                        ' Keeps the in-memory module list in step with the drawing: the piece
                        ' recorded under OldHandle is given NewHandle.
                        Dim cons As Modulos = mGlobal.ListaModulos.Find(Function(c) c.Modulo = CodModulo)

                        If Not IsNothing(cons) Then

                            Dim consulta As Pecas = cons.Pecas.Find(Function(b) b.Handle = OldHandle)

                            If Not IsNothing(consulta) Then

                                consulta.Handle = NewHandle

                                ' Only the first grid row whose column 5 holds the old handle is
                                ' rewritten.
                                For i As Integer = 0 To DtvPecas.Rows.Count - 1
                                    If DtvPecas.Item(5, i).Value = OldHandle Then
                                        DtvPecas.Item(5, i).Value = NewHandle
                                        Exit For
                                    End If
                                Next

                            End If

                        End If

                        ' After a replacement, blkobj is the new reference, so the new block's
                        ' definition is scanned; otherwise the original definition is scanned.
                        Dim idBR As ObjectId = blkobj.BlockTableRecord

                        Dim btr As BlockTableRecord _
                                = idBR.GetObject(OpenMode.ForWrite)

                        ' The form is disabled while DoEvents runs inside the loops, so the user
                        ' cannot start other actions mid-transaction. Finally restores the
                        ' previous state even if an entity fails.
                        Dim wasEnabled As Boolean = Me.Enabled
                        Me.Enabled = False
                        Try
                        ' Only one level of nesting is walked: faces directly in the definition,
                        ' and faces inside block references placed in it.
                        For Each objId As ObjectId In btr

                            Dim ent As Entity =
                                acTrans.GetObject(objId,
                                                  OpenMode.ForWrite)

                            If TypeOf ent Is BlockReference Then
                                Dim obj As BlockReference = ent
                                ' idBR is reused to open the nested block's definition.
                                idBR = obj.BlockTableRecord

                                Dim br As BlockTableRecord = idBR.GetObject(OpenMode.ForWrite)

                                For Each ID As ObjectId In br

                                    Dim enti As Entity = acTrans.GetObject(ID,
                                                  OpenMode.ForWrite)

                                    ' Nested faces get the same XData rewrite as faces placed
                                    ' directly in the definition.
                                    If TypeOf enti Is Face Then
                                        Dim face = TryCast(enti, Face)

                                        Dim resbuf As New ResultBuffer
                                        Dim xData = face.XData
                                        Dim cont As String = Nothing
                                        Dim oldcont As String = Nothing

                                        contlista = Nothing
                                        If Not IsNothing(xData) Then

                                            Dim r As String = ""
                                            Dim er As String = ""

                                            ' Markers are searched in the text form of the XData,
                                            ' and each one found overwrites er, so the last of
                                            ' fex, fin, f1, f2, f3, f4 present wins. er runs from
                                            ' that marker up to the first ")" after it.
                                            If xData.ToString.Contains("fex") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("fex"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If
                                            If xData.ToString.Contains("fin") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("fin"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If
                                            If xData.ToString.Contains("f1") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("f1"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If
                                            If xData.ToString.Contains("f2") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("f2"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If
                                            If xData.ToString.Contains("f3") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("f3"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If
                                            If xData.ToString.Contains("f4") Then
                                                r = xData.ToString.Substring(xData.ToString.IndexOf("f4"))
                                                er = r.Substring(0, r.IndexOf(")"))
                                            End If

                                            ' If no marker is found, er stays empty and the face
                                            ' is left untouched.
                                            If er <> "" Then

                                                contlista = er.Split(";")

                                                ' For example, er "fex;MOD01$MDF15" gives oldcont
                                                ' "fex", and cont becomes "fex;MOD01$BP18H",
                                                ' pointing the face at the entity's new layer.
                                                oldcont = contlista(0)
                                                cont = oldcont & ";" & SelectedEntity.Layer

                                                ' The value is written under the DOMUS application
                                                ' name as a single ASCII string holding the marker
                                                ' and the layer.
                                                resbuf = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "DOMUS"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), cont))
                                                face.XData = resbuf
                                            End If

                                        End If

                                    End If

                                    ' Pumps the message loop for each entity so the window keeps
                                    ' repainting during long scans.
                                    Application.DoEvents()

                                Next

                            ElseIf TypeOf ent Is Face Then
                                ' Same rewrite as for nested faces, applied to faces placed
                                ' directly in the definition.
                                Dim face = TryCast(ent, Face)

                                Dim resbuf As New ResultBuffer
                                Dim xData = face.XData
                                Dim cont As String = Nothing
                                Dim oldcont As String = Nothing

                                contlista = Nothing
                                If Not IsNothing(xData) Then

                                    Dim r As String = ""
                                    Dim er As String = ""

                                    ' As above, the last marker found decides which text is kept.
                                    If xData.ToString.Contains("fex") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("fex"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If
                                    If xData.ToString.Contains("fin") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("fin"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If
                                    If xData.ToString.Contains("f1") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("f1"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If
                                    If xData.ToString.Contains("f2") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("f2"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If
                                    If xData.ToString.Contains("f3") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("f3"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If
                                    If xData.ToString.Contains("f4") Then
                                        r = xData.ToString.Substring(xData.ToString.IndexOf("f4"))
                                        er = r.Substring(0, r.IndexOf(")"))
                                    End If

                                    ' An empty er means none of the markers was present.
                                    If er <> "" Then

                                        contlista = er.Split(";")

                                        oldcont = contlista(0)
                                        cont = oldcont & ";" & SelectedEntity.Layer

                                        resbuf = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "DOMUS"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), cont))
                                        face.XData = resbuf
                                    End If

                                End If

                            End If

                            ' Pumps the message loop after each entity of the outer definition.
                            Application.DoEvents()

                        Next
                        Finally
                            ' Restores whatever enabled state the form had before the scan.
                            Me.Enabled = wasEnabled
                        End Try

' Skipped pieces land here with their block unchanged and only the layer moved.
npIgnore:
                    End If
                    ' Runs for every matched entity except those that hit a missing drawing file.
                    ' SelectedEntity is the new block after a replacement, otherwise the original
                    ' entity.
                    AplicaMatUpdateHandle(CodModulo, CodPeca, descriPeca, Tabela, Trim(Ch), Trim(f1), Trim(f2), Trim(f3), Trim(f4), Trim(fin), Trim(fex), CStr(outros), RevBordas, acCurDb, acTrans, SelectedEntity, rota)
                    ' Only the first matching handle is handled; the rest of the space is not
                    ' scanned.
                    Exit For
                End If

            Next

            ' The commit also runs when no entity matched, in which case nothing was changed.
            acTrans.Commit()

        End Using
        End Using

    End Sub

End Class
End Namespace
