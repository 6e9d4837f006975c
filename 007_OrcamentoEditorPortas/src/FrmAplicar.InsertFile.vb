Imports System.IO
Imports System.Math
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class FrmAplicar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the front block by the drawing dirfile, inserted as block "nome$layer$WxH" (as 024's
    ''' InsertFile): same placement and layer, attributes NOME = atnome, CODIGO = atcod, LARGURA,
    ''' ALTURA, PROFUNDIDADE (tags the drawing lacks are taken from the old block), and the old
    ''' block's XData. The old block is erased. The rails (trav: the material's drawing, as many as
    ''' the last field of XdataString, at least one) go into the new block across its width. The
    ''' handle (pux: drawing dwgPux) goes to model space as block "puxador" + the code's side (ie,
    ''' id, se, sd, te, td, else m), on the front's face at posicao (1 top, 2 bottom, 3 middle, 4
    ''' side), offset by the table's distances, on the front's layer and in the module's group;
    ''' handles lying on the old front are erased first. Returns the new block, or Nothing when the
    ''' insertion failed.
    ''' </summary>
    Private Function InsertFile(dirfile As String, nome As String, ByRef block As BlockReference, atnome As String, atlarg As String, atalt As String, atprof As String, atcod As String,
                                pux As String, tipopux As Integer, posicao As Integer, tipopta As String, chapa As String, borda As String, trav As String) As BlockReference
        ' The caller must already have a transaction open. Every object created or erased here
        ' joins it, so nothing is saved until the caller commits.
        Dim tr As Transaction = db.TransactionManager.TopTransaction
        Try
            Dim id As ObjectId
            ' The name holds the layer and the size rounded to two decimals, so each size on each
            ' layer gets its own definition. Example: nome "porta", layer "L1", 399.996 by 700
            ' gives "porta$L1$400x700".
            Dim nomeBloco As String = nome & "$" & block.Layer & "$" & Round(pWidth, 2) & "x" & Round(pHeight, 2)
            Using dbTemp As New Database(False, True)
                dbTemp.ReadDwgFile(dirfile, FileShare.Read, True, "")
                id = db.Insert(nomeBloco, dbTemp, True)
            End Using

            ' Copying BlockTransform carries the old front's position, rotation, scale and normal,
            ' so the new front sits exactly where the old one did.
            Dim bref As New BlockReference(block.Position, id)
            bref.BlockTransform = block.BlockTransform
            bref.Layer = block.Layer
            MODEL_SPACE.AppendEntity(bref)
            tr.AddNewlyCreatedDBObject(bref, True)

            ' The definition is opened for write because rail references are appended to it
            ' further down.
            Dim btr As BlockTableRecord = tr.GetObject(id, OpenMode.ForWrite)
            Dim tags As New List(Of String)
            For Each objId As ObjectId In btr
                Dim ent As Entity = tr.GetObject(objId, OpenMode.ForRead)
                If TypeOf ent Is AttributeDefinition Then
                    Dim attRef As New AttributeReference()
                    attRef.SetAttributeFromBlock(CType(ent, AttributeDefinition), bref.BlockTransform)
                    bref.AttributeCollection.AppendAttribute(attRef)
                    tr.AddNewlyCreatedDBObject(attRef, True)
                    ' Tags are stored uppercased so the comparisons below ignore case.
                    tags.Add(UCase(attRef.Tag))
                End If
            Next
            For Each attId As ObjectId In block.AttributeCollection
                Dim velho As AttributeReference = tr.GetObject(attId, OpenMode.ForRead)
                ' An old attribute is copied only when the new drawing has no definition with that
                ' tag. This keeps extra data from the old front without making duplicates.
                If Not tags.Contains(UCase(velho.Tag)) Then
                    Dim attRef As New AttributeReference()
                    attRef.Tag = velho.Tag
                    attRef.TextString = velho.TextString
                    attRef.Position = velho.Position
                    attRef.Height = velho.Height
                    attRef.Layer = bref.Layer
                    bref.AttributeCollection.AppendAttribute(attRef)
                    tr.AddNewlyCreatedDBObject(attRef, True)
                End If
            Next
            ' Only the five known tags are overwritten. Any other attribute keeps its definition
            ' default or the text copied from the old block.
            For Each attId As ObjectId In bref.AttributeCollection
                Dim attRef As AttributeReference = tr.GetObject(attId, OpenMode.ForWrite)
                Select Case UCase(attRef.Tag)
                    Case "NOME" : attRef.TextString = atnome
                    Case "CODIGO" : attRef.TextString = atcod
                    Case "LARGURA" : attRef.TextString = atlarg
                    Case "ALTURA" : attRef.TextString = atalt
                    Case "PROFUNDIDADE" : attRef.TextString = atprof
                End Select
            Next
            If Not IsNothing(block.XData) Then bref.XData = block.XData

            ' The door's box in its own coordinates, and the size of one drawing unit there.
            Dim ext As Extents3d
            ' A temporary reference at the origin, never added to the database, measures the
            ' definition in its own coordinates, unaffected by the placement of bref.
            Using ref0 As New BlockReference(Point3d.Origin, id)
                ext = ref0.GeometricExtents
            End Using
            ' A zero scale is treated as 1 so the offset divisions below cannot divide by zero.
            ' Abs keeps a mirrored front's offsets pointing inward. Example: an X scale of 0.5
            ' turns offH 50 into 100 block units, which is 50 in the drawing.
            Dim sx As Double = If(bref.ScaleFactors.X = 0, 1, Abs(bref.ScaleFactors.X))
            Dim sz As Double = If(bref.ScaleFactors.Z = 0, 1, Abs(bref.ScaleFactors.Z))

            ' Rails
            Dim matTrav As Materiais = If(trav = "", Nothing, ListaMateriais.Find(Function(m) m.Codigo = trav))
            ' Rails are added only when a code is given, the material is listed, its drawing name
            ' is neither blank nor "0", and the file exists under filetex.
            If Not IsNothing(matTrav) AndAlso Trim(matTrav.Dwg) <> "" AndAlso Trim(matTrav.Dwg) <> "0" AndAlso File.Exists(filetex & Trim(matTrav.Dwg)) Then
                ' The count comes from the text after the last ";". A non-numeric or zero value
                ' gives Val 0, which Max raises to 1.
                Dim qt As Integer = Max(1, CInt(Val(XdataString.Substring(XdataString.LastIndexOf(";") + 1))))
                Dim idTrav As ObjectId
                Using dbTrav As New Database(False, True)
                    dbTrav.ReadDwgFile(filetex & Trim(matTrav.Dwg), FileShare.Read, True, "")
                    idTrav = db.Insert("travessa$" & trav, dbTrav, True)
                End Using
                Dim extT As Extents3d
                Using ref0 As New BlockReference(Point3d.Origin, idTrav)
                    extT = ref0.GeometricExtents
                End Using
                Dim largT As Double = extT.MaxPoint.X - extT.MinPoint.X
                For k As Integer = 1 To qt
                    ' Rails are spaced evenly along Z, the door's height axis. Example: a height
                    ' of 700 with qt = 2 puts rails 233.3 and 466.7 above the bottom.
                    Dim z As Double = ext.MinPoint.Z + k * (ext.MaxPoint.Z - ext.MinPoint.Z) / (qt + 1)
                    Dim travRef As New BlockReference(New Point3d(ext.MinPoint.X - extT.MinPoint.X, ext.MinPoint.Y, z), idTrav)
                    ' The X scale stretches the rail to the door's width. Example: a 400-wide door
                    ' with an 800-wide rail gives 0.5.
                    If largT > 0 Then travRef.ScaleFactors = New Scale3d((ext.MaxPoint.X - ext.MinPoint.X) / largT, 1, 1)
                    btr.AppendEntity(travRef)
                    tr.AddNewlyCreatedDBObject(travRef, True)
                Next
            End If

            ' Handles lying on the old front go; the model's handle takes their place.
            Dim paraLocal As Matrix3d = block.BlockTransform.Inverse()
            Dim extV As Extents3d
            Using ref0 As New BlockReference(Point3d.Origin, block.BlockTableRecord)
                extV = ref0.GeometricExtents
            End Using
            For Each oid As ObjectId In MODEL_SPACE
                Dim ent As Entity = tr.GetObject(oid, OpenMode.ForRead)
                If TypeOf ent Is BlockReference AndAlso CType(ent, BlockReference).Name.StartsWith("puxador") Then
                    Dim p As Point3d = CType(ent, BlockReference).Position.TransformBy(paraLocal)
                    ' Only X and Z are tested, so a handle counts as lying on the old front at any
                    ' depth in front of or behind its face.
                    If p.X >= extV.MinPoint.X And p.X <= extV.MaxPoint.X And p.Z >= extV.MinPoint.Z And p.Z <= extV.MaxPoint.Z Then
                        ent.UpgradeOpen()
                        ent.Erase()
                    End If
                End If
            Next
            If pux <> "" AndAlso Not IsNothing(dwgPux) AndAlso File.Exists(dwgPux) Then
                ' The side is taken from the last two characters of the code's first field.
                ' "ptabrir_se" gives "se". "ptabrir" gives "ir", which is not in the list, so it
                ' becomes "m". Codes of two characters or fewer also end as "m".
                Dim cod As String = atcod.Split(";")(0)
                Dim ladoPux As String = If(cod.Length > 2, cod.Substring(cod.Length - 2), "")
                If Not {"ie", "id", "se", "sd", "te", "td"}.Contains(ladoPux) Then ladoPux = "m"
                Dim offH, offV As Double
                ' Any module type other than "sup" or "tot" uses the lower-unit distances.
                Select Case TipoModulo
                    Case "sup"
                        offH = posSupH : offV = posSupV
                    Case "tot"
                        offH = posTotH : offV = posTotV
                    Case Else
                        offH = posInfH : offV = posInfV
                End Select
                ' By default the handle sits at the centre of the face.
                Dim x As Double = (ext.MinPoint.X + ext.MaxPoint.X) / 2
                Dim zc As Double = (ext.MinPoint.Z + ext.MaxPoint.Z) / 2
                ' The horizontal offset applies only with posicao 4, and only for the listed
                ' codes. Any other code keeps the handle centred across the width.
                If posicao = 4 Then
                    Select Case cod
                        Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptexttot_td", "ptinttot_td", "ptextinf_id", "ptintinf_id", "ptextsup_sd", "ptintsup_sd"
                            x = ext.MaxPoint.X - offH / sx
                        Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptexttot_te", "ptinttot_te", "ptextinf_ie", "ptintinf_ie", "ptextsup_se", "ptintsup_se"
                            x = ext.MinPoint.X + offH / sx
                    End Select
                End If
                ' Traced: posicao 1 gives the top. For "inf", any posicao except 2 also gives the
                ' top. Posicao 2 gives the bottom, and so does "sup" unless posicao is 1. Example:
                ' "tot" with posicao 4 keeps zc at the centre.
                If posicao = 1 Or (posicao <> 2 And TipoModulo = "inf") Then
                    zc = ext.MaxPoint.Z - offV / sz
                ElseIf posicao = 2 Or TipoModulo = "sup" Then
                    zc = ext.MinPoint.Z + offV / sz
                End If

                Dim idPux As ObjectId
                Using dbPux As New Database(False, True)
                    dbPux.ReadDwgFile(dwgPux, FileShare.Read, True, "")
                    ' The name always starts with "puxador", so the erase loop above finds this
                    ' handle the next time the front is replaced.
                    idPux = db.Insert("puxador" & ladoPux, dbPux, True)
                End Using
                ' The point is built in the new block's coordinates, on the face at minimum Y,
                ' then moved into world space by bref's transform.
                Dim puxRef As New BlockReference(New Point3d(x, ext.MinPoint.Y, zc).TransformBy(bref.BlockTransform), idPux)
                puxRef.Rotation = bref.Rotation
                puxRef.Layer = bref.Layer
                Dim matDict As DBDictionary = tr.GetObject(db.MaterialDictionaryId, OpenMode.ForRead)
                ' The material is set only when a material with that name exists in the drawing.
                ' Otherwise the handle keeps its default.
                If matDict.Contains(pux) Then puxRef.Material = pux
                MODEL_SPACE.AppendEntity(puxRef)
                tr.AddNewlyCreatedDBObject(puxRef, True)
                If Modulo <> "XXX" AndAlso GRDICTIONARY.Contains(Modulo) Then
                    Dim grPux As Group = tr.GetObject(GRDICTIONARY.GetAt(Modulo), OpenMode.ForWrite)
                    ' Putting the handle into the module's group makes it select and move with the
                    ' module. "XXX" means there is no group.
                    grPux.InsertAt(0, puxRef.ObjectId)
                End If
            End If

            ' The old front is erased only after every step has succeeded. On an exception it
            ' stays, and Nothing is returned.
            block.UpgradeOpen()
            block.Erase()
            Return bref
        Catch ex As System.Exception
            ' The name and the three dimensions are shown to identify which front failed to
            ' insert.
            MsgBox("Erro ao tentar inserir bloco: " & ex.Message & vbCr & "Nome: " & atnome & vbCr & "Larg: " & atlarg & vbCr & "Alt: " & atalt & vbCr & "Prof: " & atprof, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

End Class
