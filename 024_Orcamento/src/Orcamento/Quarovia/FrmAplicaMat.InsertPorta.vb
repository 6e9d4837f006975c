' Builds a door in place of an existing front block reference, using DWG files that are read into
' side databases and inserted into dwgdb as block definitions. Everything runs in one transaction
' of its own. The frentee template from mpath becomes a per-door definition, and a panel from
' dirfile is nested in it and sized. An edge band and a type 8 handle are swept as solids into
' that same definition, while a type 9 handle is placed in model space and added to grp. Sizes
' arrive as numeric text, the sign of atlarg picks the mirroring, and measuring a type 9 handle
' overwrites PuxLarg, PuxAlto and PuxEspe, which the sizing math of later calls reads. The new
' outer reference gets attributes and xdata and is returned, or Nothing when the frentee or panel
' file is missing.
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Erases the front reference block, so block must already be open for write, and builds the
    ''' door at (ptX, ptY, ptZ), turned by Rot and on layer lay. atlarg, atalt and atprof are
    ''' strings that the code compares and computes with as numbers, so they must hold numeric text;
    ''' they are also written into the attributes. pospux (1 to 4) picks the edge that a band leaves
    ''' free and along which a type 8 handle is swept. tipopux 8 or 9 picks how the handle is made,
    ''' and tipopta 1 asks for an edge band. chapa, borda and pux name both layers and materials.
    ''' </summary>
    Private Function InsertPorta(ByVal dwgdb As Database, ByVal tr As Transaction, ByVal bt As BlockTable, ByVal mspace As BlockTableRecord, ByVal ptX As Double, ByVal ptY As Double, ByVal ptZ As Double, ByVal Larg As Double, ByVal Prof As Double, ByVal Espe As Double, ByVal Rot As Double, ByVal dirfile As String, ByVal nome As String,
                               ByVal lay As String, ByVal block As BlockReference, ByVal atnome As String, ByVal atlarg As String, ByVal atalt As String, ByVal atprof As String, ByVal atcod As String,
                               ByVal pux As String, ByVal tipopux As Integer, ByVal pospux As Integer, ByVal tipopta As Integer, ByVal chapa As String, ByVal borda As String, ByVal trav As String) As BlockReference
        ' Used only as the outer reference's insertion point; the handle offsets further down
        ' start from ptX, ptY and ptZ directly.
        Dim pointPorta As New Point3d(ptX, ptY, ptZ)
        Dim blkpux As ObjectId
        Dim blkfrente As ObjectId
        Dim blkportainf As ObjectId
        Dim blkportasup As ObjectId
        Dim entidade As Entity
        Dim blkante As BlockReference
        Dim metodo As ObjectId
        Dim oid As ObjectId
        Dim polyborda As Entity

        ' Stays Nothing unless the run reaches the assignment just before Commit, so a caller gets
        ' Nothing from a caught error that happens earlier as well as from the early Returns.
        Dim blkref As BlockReference = Nothing

        Try

            ' A transaction of its own on dwgdb. Everything below is built through tran and is
            ' kept only by the Commit at the end, which none of the Return Nothing exits reaches.
            Using tran As Transaction = dwgdb.TransactionManager.StartTransaction
                ' A side database created with no default drawing and no document, used only to
                ' hold the frentee template file until Insert copies it into dwgdb as a block
                ' definition.
                Using dwgbloco As New Database(False, True)
                    ' The sizes and the replaced front's handle are joined before the layer:
                    ' nome "porta", 600, 700, 18, handle "2A0" and layer "L1" give
                    ' "porta60070018_2A0$L1".
                    Dim blockdwg As String = nome & atlarg & atalt & atprof & "_" & block.Handle.ToString & "$" & lay
                    ' Panels, bands, handle solids and face materials are this door's own and go
                    ' into the definitions below, so each door gets definitions of its own, named
                    ' after the front it replaces.
                    Dim blockdwga As String = "frentee" & atlarg & atalt & atprof & "_" & block.Handle.ToString & "$" & lay
                    ' The panel's name when nome is "frente", and also the name the entity loop
                    ' looks for to pick the one nested reference it sizes with band and handle.
                    ' With handle "2A0" and layer "L1" this is "frente_2A0$L1".
                    Dim nomeant As String = nome & "_" & block.Handle.ToString & "$" & lay
                    Dim attr As AttributeReference
                    Dim attrdef As AttributeDefinition

                    ' Both branches do the same thing. The template must exist as frentee.dwg
                    ' under mpath, and the path is joined with no separator, so mpath has to end
                    ' with one. Only when the file exists is the old front erased and the file
                    ' read and inserted under blockdwga; blkfrente then feeds the outer reference.
                    ' A missing file returns Nothing before anything is erased.
                    If Not bt.Has(blockdwga) Then
                        If File.Exists(mpath & LCase("frentee") & ".dwg") Then
                            block.Erase()
                            ' The fourth argument of ReadDwgFile is the file's password, which
                            ' only matters for an encrypted drawing; the block name comes from the
                            ' Insert call that follows.
                            dwgbloco.ReadDwgFile(mpath & LCase("frentee") & ".dwg", FileShare.Read, True, blockdwga)
                            ' Copies the side database's model space into dwgdb as a block
                            ' definition named blockdwga. True asks Insert to leave the side
                            ' database as it was.
                            blkfrente = dwgdb.Insert(blockdwga, dwgbloco, True)
                        Else
                            Return Nothing ' Arquivo não existe
                        End If
                    Else
                        If File.Exists(mpath & LCase("frentee") & ".dwg") Then
                            block.Erase()
                            dwgbloco.ReadDwgFile(mpath & LCase("frentee") & ".dwg", FileShare.Read, True, blockdwga)
                            blkfrente = dwgdb.Insert(blockdwga, dwgbloco, True)
                        Else
                            Return Nothing  ' Arquivo não existe
                        End If
                    End If


                    ' The outer reference holds the insertion point, Rot and layer lay. It
                    ' receives the attribute references and xdata below and is what the method
                    ' returns.
                    Dim blkrefante As New BlockReference(pointPorta, blkfrente)
                    ' atlarg is text compared as a number. A negative width keeps X scale 1 and
                    ' any other width gives -1, which mirrors the whole door: "-600" gives 1,
                    ' while "600" and "0" give -1.
                    blkrefante.ScaleFactors = New Scale3d(If(atlarg < 0, 1, -1), 1, 1)
                    blkrefante.Rotation = Rot
                    blkrefante.Layer = lay
                    mspace.AppendEntity(blkrefante)
                    tran.AddNewlyCreatedDBObject(blkrefante, True)

                    ' The material dictionary, looked up by chapa, borda or pux each time a layer
                    ' is created below, so that the new layer carries that material.
                    Dim matdic As DBDictionary = CType(tran.GetObject(dwgdb.MaterialDictionaryId, OpenMode.ForWrite), DBDictionary)
                    Dim bt1 As BlockTable = CType(tran.GetObject(dwgdb.BlockTableId, OpenMode.ForRead), BlockTable)

                    ' This is the frentee definition itself, opened for write. Everything appended
                    ' to blkrefporta below becomes part of this door's definition, so it shows in
                    ' every reference to this name.
                    Dim blkrefporta As BlockTableRecord = CType(tran.GetObject(blkrefante.BlockTableRecord, OpenMode.ForWrite), BlockTableRecord)
                    ' Only nome "frente" nests its panel under nomeant (frente_<handle>$lay). Any
                    ' other name nests blockdwg, whose name carries the sizes.
                    If nome <> "frente" Then
                        ' A second side database, used for the panel drawing at dirfile.
                        Using dwgbloco2 As New Database(False, True)
                            ' As with the template, both branches read dirfile and insert it under
                            ' blockdwg. If the panel file is missing, the method returns Nothing,
                            ' and by then the old front has already been erased.
                            If Not bt.Has(blockdwg) Then
                                If File.Exists(dirfile) Then
                                    dwgbloco2.ReadDwgFile(dirfile, FileShare.Read, True, blockdwg)
                                    blkportainf = dwgdb.Insert(blockdwg, dwgbloco2, True)
                                Else
                                    Return Nothing ' Arquivo não existe
                                End If
                            Else
                                If File.Exists(dirfile) Then
                                    dwgbloco2.ReadDwgFile(dirfile, FileShare.Read, True, blockdwg)
                                    blkportainf = dwgdb.Insert(blockdwg, dwgbloco2, True)
                                Else
                                    Return Nothing  ' Arquivo não existe
                                End If
                            End If

                        End Using
                        ' Both If branches give -1, so the nested panel is always mirrored in X
                        ' inside the definition, whatever the sign of atlarg. It sits at the
                        ' definition origin unrotated; the outer reference carries Rot.
                        Dim blkrefportainf As New BlockReference(New Point3d(0, 0, 0), blkportainf)
                        blkrefportainf.ScaleFactors = New Scale3d(If(atlarg < 0, -1, -1), 1, 1)
                        blkrefportainf.Rotation = 0
                        blkrefportainf.Layer = "0"
                        ' SetDatabaseDefaults runs after the Layer assignment and sets the layer
                        ' among the entity's other defaults, so the layer the nested reference
                        ' ends with comes from it. The sizing step below sets "0" again, but only
                        ' on the nomeant panel.
                        blkrefportainf.SetDatabaseDefaults()
                        ' Appending to blkrefporta puts the panel inside the door's definition
                        ' rather than in model space, so it moves, turns and mirrors with the
                        ' outer reference.
                        blkrefporta.AppendEntity(blkrefportainf)
                        tran.AddNewlyCreatedDBObject(blkrefportainf, True)
                    Else
                        ' A third side database, which reads dirfile under nomeant when nome is
                        ' "frente"; a missing file here also returns Nothing after the front was
                        ' erased.
                        Using dwgbloco3 As New Database(False, True)

                            If Not bt.Has(nomeant) Then
                                If File.Exists(dirfile) Then
                                    dwgbloco3.ReadDwgFile(dirfile, FileShare.Read, True, nomeant)
                                    blkportasup = dwgdb.Insert(nomeant, dwgbloco3, True)
                                Else
                                    Return Nothing ' Arquivo não existe
                                End If
                            Else
                                If File.Exists(dirfile) Then
                                    dwgbloco3.ReadDwgFile(dirfile, FileShare.Read, True, nomeant)
                                    blkportasup = dwgdb.Insert(nomeant, dwgbloco3, True)
                                Else
                                    Return Nothing  ' Arquivo não existe
                                End If
                            End If
                        End Using
                        ' Both If branches give -1, so this panel is also always mirrored in X,
                        ' placed at the definition origin unrotated; the outer reference carries Rot.
                        Dim blkrefporassup As New BlockReference(New Point3d(0, 0, 0), blkportasup)
                        blkrefporassup.ScaleFactors = New Scale3d(If(atlarg < 0, -1, -1), 1, 1)
                        blkrefporassup.Rotation = 0
                        blkrefporassup.Layer = "0"
                        blkrefporassup.SetDatabaseDefaults()

                        blkrefporta.AppendEntity(blkrefporassup)
                        tran.AddNewlyCreatedDBObject(blkrefporassup, True)
                    End If
                    ' The text of atcod before its last ';', matched against the placement codes
                    ' when a type 9 handle is positioned: "gaveta;12" gives "gaveta". If atcod has
                    ' no ';', LastIndexOf returns -1 and Substring throws an
                    ' ArgumentOutOfRangeException, which the Catch below, taking only AutoCAD
                    ' runtime exceptions, passes on to the caller.
                    Dim atcodx As String = atcod.Substring(0, atcod.LastIndexOf(";"))

                    ' Walks the door's definition. Attribute definitions become attribute
                    ' references on the outer reference. A nested reference named nomeant is sized
                    ' with band and handle, and any other nested reference is stretched from its
                    ' bounds. What this loop appends to the definition are paths, profiles and
                    ' solids, none of the two handled types, so if the walk reaches them they fall
                    ' through untouched.
                    For Each oid In blkrefporta
                        entidade = CType(tran.GetObject(oid, OpenMode.ForWrite), Entity)
                        If TypeOf entidade Is AttributeDefinition Then
                            ' Each attribute definition found gets exactly one reference. It is
                            ' placed with the outer reference's BlockTransform, so it lands where
                            ' the definition puts it, including Rot and the X mirroring.
                            attr = New AttributeReference()
                            attrdef = CType(entidade, AttributeDefinition)
                            attr.SetAttributeFromBlock(attrdef, blkrefante.BlockTransform)
                            ' Tags match only when written in all upper case or all lower case.
                            ' Any other tag, such as "Nome", keeps the text copied from the
                            ' definition by SetAttributeFromBlock.
                            If attrdef.Tag = "NOME" Or attrdef.Tag = "nome" Then
                                attr.TextString = atnome
                            ElseIf attr.Tag = "CODIGO" Or attrdef.Tag = "codigo" Then
                                ' atcod is written whole, including its part after the ';', unlike
                                ' atcodx.
                                attr.TextString = atcod
                            ElseIf attrdef.Tag = "LARGURA" Or attrdef.Tag = "largura" Then
                                attr.TextString = atlarg
                            ElseIf attrdef.Tag = "ALTURA" Or attrdef.Tag = "altura" Then
                                attr.TextString = atalt
                            ElseIf attrdef.Tag = "PROFUNDIDADE" Or attrdef.Tag = "profundidade" Then
                                attr.TextString = atprof
                            End If
                            ' Appending to the outer reference's own collection ties the attribute
                            ' value to this door only; the definition keeps its attribute
                            ' definitions unchanged.
                            blkrefante.AttributeCollection.AppendAttribute(attr)
                            tran.AddNewlyCreatedDBObject(attr, True)
                        ElseIf TypeOf entidade Is BlockReference Then

                            blkante = CType(entidade, BlockReference)
                            Dim ponto1, ponto2, ponto3, ponto4, ponto5 As Point3d
                            Dim pline2 As Polyline3d
                            Dim pointes As Point3dCollection
                            ' Only a reference named exactly nomeant is sized here. With nome
                            ' "frente" that is the panel nested above. The blockdwg panel nested
                            ' for any other name goes to the bounds rescale at the end of this
                            ' loop.
                            If blkante.Name = nomeant Then
                                blkante.UpgradeOpen()
                                ' Saved before the band or size branches move the panel. The
                                ' no-band sizing puts the panel back at these coordinates, and the
                                ' handle paths start from them. For the panel nested above at the
                                ' definition origin, all three are zero.
                                Dim x1 As Double = blkante.Position.X
                                Dim y1 As Double = blkante.Position.Y
                                Dim z1 As Double = blkante.Position.Z
                                ' Opened for write so that layers "0", borda and pux can be added
                                ' on demand further down. Each layer added this way gets color
                                ' index 0, which is ByBlock, and a material looked up in matdic.
                                Dim lt As LayerTable = CType(tran.GetObject(dwgdb.LayerTableId, OpenMode.ForWrite), LayerTable)
                                ' The nomeant panel goes on layer "0". The chapa material is
                                ' attached only when that layer has to be created here, so a
                                ' drawing that already has layer "0" keeps that layer's own
                                ' material.
                                If lt.Has("0") Then
                                    blkante.Layer = "0"
                                Else
                                    Dim acLyrTblRec As New LayerTableRecord
                                    lt.UpgradeOpen()
                                    With acLyrTblRec
                                        .Name = "0"
                                        .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                    End With
                                    lt.Add(acLyrTblRec)
                                    tran.AddNewlyCreatedDBObject(acLyrTblRec, True)
                                    blkante.Layer = acLyrTblRec.Name
                                    acLyrTblRec.MaterialId = matdic(chapa)
                                End If

                                ' The band is built only when tipopta is 1 and the dwgBorda file
                                ' exists. Otherwise the ElseIf chain further down sizes the panel
                                ' without a band.
                                If tipopta = 1 And IO.File.Exists(dwgBorda) Then
                                    Using dwgbloco5 As New Database(False, True)
                                        ' The block name comes from the file path: the text after
                                        ' the last '\' up to the last '.'. For "...\perfil.dwg",
                                        ' _Obj is "\perfil.dwg" (11 characters, '.' at index 7),
                                        ' and Substring(1, 11 - 4 - 1) = Substring(1, 6) gives
                                        ' "perfil".
                                        Dim _Obj As String = dwgBorda.Substring(dwgBorda.LastIndexOf("\"), dwgBorda.Length - dwgBorda.LastIndexOf("\"))
                                        Dim blokselec As String = _Obj.Substring(1, _Obj.Length - (_Obj.Length - _Obj.LastIndexOf(".")) - 1)
                                        ' Unlike the template and panel stages, an existing
                                        ' definition with this name is reused as it is and the
                                        ' file is not read again. If the file is gone, Exit For
                                        ' leaves the whole entity walk, which skips the sizing and
                                        ' the handle stage for this door.
                                        If Not bt.Has(blokselec) Then
                                            If File.Exists(dwgBorda) Then
                                                dwgbloco5.ReadDwgFile(dwgBorda, FileShare.Read, True, blokselec)
                                                blkportasup = dwgdb.Insert(blokselec, dwgbloco5, True)
                                            Else
                                                Exit For  ' Arquivo não existe
                                            End If
                                        Else
                                            ' blkportasup now holds the band definition. The panel
                                            ' reference was already built from its earlier value,
                                            ' so reassigning it does not affect the panel.
                                            blkportasup = bt.Item(blokselec)
                                        End If

                                    End Using

                                    ' The first Polyline in the band definition is the profile,
                                    ' because each pospux branch from 1 to 4 ends in Exit For
                                    ' after using it. For any other pospux, each polyline is
                                    ' cloned but nothing is built, and the panel keeps the scale
                                    ' it was nested with.
                                    Dim btr As BlockTableRecord = CType(blkportasup.GetObject(OpenMode.ForRead), BlockTableRecord)

                                    For Each metodo In btr
                                        polyborda = CType(tran.GetObject(metodo, OpenMode.ForRead), Entity)
                                        If TypeOf polyborda Is Polyline Then
                                            Using polyborda

                                                ' A clone is used so the band definition's own
                                                ' polyline stays unchanged; the clone is shrunk,
                                                ' appended, swept and then erased.
                                                Dim polyx As Polyline = CType(polyborda.Clone(), Polyline)

                                                ' pospux 1: the band path runs down the left side,
                                                ' along the bottom and up the right side, and its
                                                ' top stops PuxEspe - xaa below the full height.
                                                If pospux = 1 Then

                                                    ' xff counts as 1 whether it holds the number or the
                                                    ' text. When tipopux is also 8, the four-point path
                                                    ' stays open along the top, where the profile handle
                                                    ' is swept later; otherwise the five-point path
                                                    ' closes the loop.
                                                    If (xff = (If(IsNumeric(xff), 1, "1")) And tipopux = 8) Then
                                                        If atlarg < 0 Then
                                                            ' Worked case with the panel at the origin, atlarg
                                                            ' 600, atalt 700 and PuxEspe - xaa = 20: the points
                                                            ' are (0,0,680), (0,0,0), (600,0,0) and (600,0,680).
                                                            ' For atlarg -600, Position.X - atlarg also reaches
                                                            ' 600, so the path always runs toward +X by the
                                                            ' width's size.
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        ' The scale factors are the panel sizes themselves,
                                                        ' so they produce those sizes for a panel whose own
                                                        ' geometry spans one unit per axis. With BordaEspe -
                                                        ' aa = 2 and the case above, X is -600 + 4 = -596
                                                        ' (also for atlarg -600), Y is atprof, and Z is 700
                                                        ' - 2 - 20 = 678: one band thickness off the bottom
                                                        ' and the handle allowance off the top.
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2), -atlarg + ((BordaEspe - aa) * 2)), atprof, atalt - (BordaEspe - aa) - (PuxEspe - xaa))
                                                        ' Moves the panel in by one band thickness on X and
                                                        ' on Z. Y is set to 0 here and changed again by the
                                                        ' displacement after the sweep.
                                                        blkante.Position = New Point3d(blkante.Position.X + (BordaEspe - aa), 0, blkante.Position.Z + (BordaEspe - aa))

                                                    Else
                                                        ' Five points that end where they started take the
                                                        ' path round all four sides, with the top still at
                                                        ' atalt - (PuxEspe - xaa).
                                                        If atlarg < 0 Then
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt - (PuxEspe - xaa))
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pointes.Add(ponto5)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        ' Here two band thicknesses come off the height: 700
                                                        ' - 4 - 20 = 676 in the worked case.
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2), -atlarg + ((BordaEspe - aa) * 2)), atprof, atalt - ((BordaEspe - aa) * 2) - (PuxEspe - xaa))
                                                        blkante.Position = New Point3d(blkante.Position.X + (BordaEspe - aa), 0, blkante.Position.Z + (BordaEspe - aa))

                                                    End If

                                                    ' The path stays in the definition after the sweep;
                                                    ' only the profile clone is erased at the end.
                                                    pline2.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(pline2)
                                                    tran.AddNewlyCreatedDBObject(pline2, True)
                                                    pline2.Draw()
                                                    ' The profile is shrunk to a tenth about the
                                                    ' definition origin before it is appended. Its
                                                    ' extents are read after this, so the sweep base
                                                    ' point matches the shrunk profile.
                                                    polyx.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                    polyx.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(polyx)
                                                    tran.AddNewlyCreatedDBObject(polyx, True)
                                                    polyx.Draw()
                                                    Dim extentsp As Extents3d = polyx.GeometricExtents
                                                    ' Aligns the profile to the path at its start and
                                                    ' banks it through the turns; the profile's minimum
                                                    ' corner is the point that follows the path.
                                                    Dim swc As New SweepOptionsBuilder()
                                                    With swc
                                                        .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                        .AlignStart = True
                                                        .Bank = True
                                                        .BasePoint = extentsp.MinPoint
                                                    End With
                                                    Dim solidSweep3dFinal As New Solid3d
                                                    solidSweep3dFinal.SetDatabaseDefaults()
                                                    ' Builds the band solid from the shrunk profile
                                                    ' along pline2. An AutoCAD error here lands in the
                                                    ' Catch below, and the transaction is then never
                                                    ' committed.
                                                    solidSweep3dFinal.CreateSweptSolid(polyx, pline2, swc.ToSweepOptions())
                                                    Dim txmx As Entity = solidSweep3dFinal
                                                    ' The solid moves back by BordaAlto on Y, and the
                                                    ' panel by BordaAlto - atprof - bb. With BordaAlto
                                                    ' 22, atprof 18 and bb 0, the panel ends at Y -4,
                                                    ' because its Y was set to 0 just before.
                                                    txmx.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto, 0)))
                                                    blkante.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto + atprof + bb, 0)))
                                                    ' The band solid goes on layer borda, which is
                                                    ' created with the borda material if it does not
                                                    ' exist.
                                                    If lt.Has(borda) Then
                                                        txmx.Layer = borda
                                                    Else
                                                        Dim acLyrTblRec2 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec2
                                                            .Name = borda
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                        End With
                                                        lt.Add(acLyrTblRec2)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec2, True)
                                                        txmx.Layer = acLyrTblRec2.Name
                                                        acLyrTblRec2.MaterialId = matdic(borda)
                                                    End If
                                                    blkrefporta.AppendEntity(txmx)
                                                    tran.AddNewlyCreatedDBObject(txmx, True)
                                                    ' Erasing the appended profile clone removes it from
                                                    ' the definition and leaves the path, the solid and
                                                    ' the panel.
                                                    polyx.Erase()
                                                    ' Stops after the first polyline of the band
                                                    ' definition.
                                                    Exit For

                                                ElseIf pospux = 2 Then

                                                    ' pospux 2 is the reverse of pospux 1: the handle
                                                    ' allowance sits at the bottom, so the path starts
                                                    ' PuxEspe - xaa above the base.
                                                    If (xff = (If(IsNumeric(xff), 1, "1")) And tipopux = 8) Then
                                                        If atlarg < 0 Then
                                                            ' Worked case with the panel at the origin, width
                                                            ' 600, height 700 and allowance 20: the points are
                                                            ' (600,0,20), (600,0,700), (0,0,700) and (0,0,20),
                                                            ' leaving the bottom open for the handle.
                                                            ponto1 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto3 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto4 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto2 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto3 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto4 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2), -atlarg + ((BordaEspe - aa) * 2)), atprof, atalt - (BordaEspe - aa) - (PuxEspe - xaa))
                                                        ' The panel rises by the handle allowance rather
                                                        ' than by a band thickness, because the four-point
                                                        ' path puts no band along the bottom.
                                                        blkante.Position = New Point3d(blkante.Position.X + (BordaEspe - aa), 0, blkante.Position.Z + (PuxEspe - xaa))

                                                    Else
                                                        ' Five points go from the top left down to the
                                                        ' allowance, across, up the right side and back
                                                        ' along the top, so the band runs round all four
                                                        ' sides above the allowance.
                                                        If atlarg < 0 Then
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pointes.Add(ponto5)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2), -atlarg + ((BordaEspe - aa) * 2)), atprof, atalt - ((BordaEspe - aa) * 2) - (PuxEspe - xaa))
                                                        ' Rises by one band thickness plus the handle
                                                        ' allowance, which is 2 + 20 = 22 with the numbers
                                                        ' above.
                                                        blkante.Position = New Point3d(blkante.Position.X + (BordaEspe - aa), 0, blkante.Position.Z + (BordaEspe - aa) + (PuxEspe - xaa))

                                                    End If

                                                    pline2.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(pline2)
                                                    tran.AddNewlyCreatedDBObject(pline2, True)
                                                    pline2.Draw()
                                                    polyx.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                    polyx.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(polyx)
                                                    tran.AddNewlyCreatedDBObject(polyx, True)
                                                    polyx.Draw()
                                                    Dim extentsp As Extents3d = polyx.GeometricExtents
                                                    ' A vertical axis through the saved panel position.
                                                    ' The profile is mirrored about it after its extents
                                                    ' were read, so the sweep base point is the minimum
                                                    ' corner from before the mirror.
                                                    Dim eixo As New Line3d(New Point3d(x1, y1, z1), New Point3d(x1, y1, z1 + 1))
                                                    polyx.TransformBy(Matrix3d.Mirroring(eixo))

                                                    Dim swc As New SweepOptionsBuilder()
                                                    With swc
                                                        .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                        .AlignStart = True
                                                        .Bank = True
                                                        .BasePoint = extentsp.MinPoint
                                                    End With
                                                    Dim solidSweep3dFinal As New Solid3d
                                                    solidSweep3dFinal.SetDatabaseDefaults()
                                                    solidSweep3dFinal.CreateSweptSolid(polyx, pline2, swc.ToSweepOptions())
                                                    Dim txmx As Entity = solidSweep3dFinal
                                                    ' Mirroring about a line is a half turn about that
                                                    ' line, so with x1 = y1 = 0 a point (x, y, z) goes
                                                    ' to (-x, -y, z). The shift of -atlarg on X
                                                    ' therefore becomes +atlarg after the mirror, and
                                                    ' -BordaAlto on Y becomes +BordaAlto.
                                                    txmx.TransformBy(Matrix3d.Displacement(New Vector3d(-atlarg, -BordaAlto, 0)))
                                                    Dim eixo2 As New Line3d(New Point3d(x1, y1, z1), New Point3d(x1, y1, z1 + 1))
                                                    txmx.TransformBy(Matrix3d.Mirroring(eixo2))
                                                    blkante.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto + atprof + bb, 0)))
                                                    If lt.Has(borda) Then
                                                        txmx.Layer = borda
                                                    Else
                                                        Dim acLyrTblRec2 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec2
                                                            .Name = borda
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                        End With
                                                        lt.Add(acLyrTblRec2)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec2, True)
                                                        txmx.Layer = acLyrTblRec2.Name
                                                        acLyrTblRec2.MaterialId = matdic(borda)
                                                    End If

                                                    blkrefporta.AppendEntity(txmx)
                                                    tran.AddNewlyCreatedDBObject(txmx, True)
                                                    polyx.Erase()
                                                    Exit For

                                                ElseIf pospux = 4 Then
                                                    ' pospux 4 leaves the right side free: the
                                                    ' four-point path runs along the top, the left side
                                                    ' and the bottom, and stops PuxEspe - xaa short of
                                                    ' the full width.
                                                    If (xff = (If(IsNumeric(xff), 1, "1")) And tipopux = 8) Then
                                                        If atlarg < 0 Then
                                                            ' Worked case with the panel at the origin, width
                                                            ' 600, height 700 and allowance 20: the points are
                                                            ' (580,0,700), (0,0,700), (0,0,0) and (580,0,0).
                                                            ponto1 = New Point3d(blkante.Position.X - atlarg - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto3 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z)
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X + atlarg - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto3 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z)
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z)
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        ' One band thickness and the allowance come off the
                                                        ' width, and two band thicknesses off the height: X
                                                        ' is -600 + 2 + 20 = -578 and Z is 700 - 4 = 696.
                                                        ' Only a negative width moves the panel by a band
                                                        ' thickness on X.
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 1) + (PuxEspe - xaa), -atlarg + ((BordaEspe - aa) * 1) + (PuxEspe - xaa)), atprof, atalt - ((BordaEspe - aa) * 2))
                                                        blkante.Position = New Point3d(If(atlarg < 0, blkante.Position.X + (BordaEspe - aa), blkante.Position.X), 0, blkante.Position.Z + (BordaEspe - aa))
                                                    Else
                                                        ' Without a type 8 handle, the path is the same
                                                        ' five-point loop as for pospux 2, with its bottom
                                                        ' at the allowance.
                                                        If atlarg < 0 Then
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pointes.Add(ponto5)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        ' Here two band thicknesses and the allowance come
                                                        ' off the width, -600 + 4 + 20 = -576, while the
                                                        ' height loses two band thicknesses.
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa), -atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa)), atprof, atalt - ((BordaEspe - aa) * 2))
                                                        blkante.Position = New Point3d(If(atlarg < 0, blkante.Position.X + (BordaEspe - aa), blkante.Position.X), 0, blkante.Position.Z + (BordaEspe - aa))
                                                    End If


                                                    pline2.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(pline2)
                                                    tran.AddNewlyCreatedDBObject(pline2, True)
                                                    pline2.Draw()
                                                    polyx.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                    polyx.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(polyx)
                                                    tran.AddNewlyCreatedDBObject(polyx, True)
                                                    polyx.Draw()
                                                    Dim extentsp As Extents3d = polyx.GeometricExtents
                                                    Dim swc As New SweepOptionsBuilder()
                                                    With swc
                                                        .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                        .AlignStart = True
                                                        .Bank = True
                                                        .BasePoint = extentsp.MinPoint
                                                    End With
                                                    Dim solidSweep3dFinal As New Solid3d
                                                    solidSweep3dFinal.SetDatabaseDefaults()
                                                    solidSweep3dFinal.CreateSweptSolid(polyx, pline2, swc.ToSweepOptions())
                                                    Dim txmx As Entity = solidSweep3dFinal
                                                    txmx.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto, 0)))
                                                    blkante.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto + atprof + bb, 0)))
                                                    If lt.Has(borda) Then
                                                        txmx.Layer = borda
                                                    Else
                                                        Dim acLyrTblRec2 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec2
                                                            .Name = borda
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                        End With
                                                        lt.Add(acLyrTblRec2)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec2, True)
                                                        txmx.Layer = acLyrTblRec2.Name
                                                        acLyrTblRec2.MaterialId = matdic(borda)
                                                    End If

                                                    blkrefporta.AppendEntity(txmx)
                                                    tran.AddNewlyCreatedDBObject(txmx, True)
                                                    polyx.Erase()
                                                    Exit For

                                                ElseIf pospux = 3 Then
                                                    ' pospux 3 leaves the left side free: the path
                                                    ' starts PuxEspe - xaa to the left of the panel
                                                    ' position and runs along the bottom, up the right
                                                    ' side and back along the top.
                                                    If (xff = (If(IsNumeric(xff), 1, "1")) And tipopux = 8) Then
                                                        If atlarg < 0 Then
                                                            ' Worked case with the panel at the origin, width
                                                            ' 600, height 700 and allowance 20: the points are
                                                            ' (-20,0,0), (600,0,0), (600,0,700) and (-20,0,700).
                                                            ponto1 = New Point3d(blkante.Position.X - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z)
                                                            ponto2 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto4 = New Point3d(blkante.Position.X - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z + atalt)
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z)
                                                            ponto2 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z)
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto4 = New Point3d(blkante.Position.X - (PuxEspe - xaa), blkante.Position.Y, blkante.Position.Z + atalt)
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        ' The width loses two band thicknesses plus the
                                                        ' allowance, and the height loses one band thickness
                                                        ' plus the allowance: X is -576 and Z is 678 with
                                                        ' the numbers above.
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa), -atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa)), atprof, atalt - (BordaEspe - aa) - (PuxEspe - xaa))
                                                        ' X moves by BordaEspe - aa plus the allowance for a
                                                        ' negative width and by BordaEspe - aa minus the
                                                        ' allowance otherwise (2 - 20 = -18 for width 600);
                                                        ' Z rises by the allowance.
                                                        blkante.Position = New Point3d(If(atlarg < 0, blkante.Position.X + (BordaEspe - aa) + (PuxEspe - xaa), blkante.Position.X + (BordaEspe - aa) - (PuxEspe - xaa)), 0, blkante.Position.Z + (PuxEspe - xaa))

                                                    Else

                                                        ' The five-point case uses the same loop as pospux 2
                                                        ' and 4, but keeps the same scale and position as
                                                        ' the four-point case above.
                                                        If atlarg < 0 Then
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X - atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        Else
                                                            ponto1 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto2 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto3 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + (PuxEspe - xaa))
                                                            ponto4 = New Point3d(blkante.Position.X + atlarg, blkante.Position.Y, blkante.Position.Z + atalt)
                                                            ponto5 = New Point3d(blkante.Position.X, blkante.Position.Y, blkante.Position.Z + atalt)
                                                        End If
                                                        pointes = New Point3dCollection()
                                                        pointes.Add(ponto1)
                                                        pointes.Add(ponto2)
                                                        pointes.Add(ponto3)
                                                        pointes.Add(ponto4)
                                                        pointes.Add(ponto5)
                                                        pline2 = New Polyline3d(Poly3dType.SimplePoly, pointes, False)
                                                        blkante.ScaleFactors = New Scale3d(If(atlarg < 0, atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa), -atlarg + ((BordaEspe - aa) * 2) + (PuxEspe - xaa)), atprof, atalt - (BordaEspe - aa) - (PuxEspe - xaa))
                                                        blkante.Position = New Point3d(If(atlarg < 0, blkante.Position.X + (BordaEspe - aa) + (PuxEspe - xaa), blkante.Position.X + (BordaEspe - aa) - (PuxEspe - xaa)), 0, blkante.Position.Z + (PuxEspe - xaa))
                                                    End If

                                                    pline2.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(pline2)
                                                    tran.AddNewlyCreatedDBObject(pline2, True)
                                                    pline2.Draw()
                                                    polyx.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                    polyx.SetDatabaseDefaults()
                                                    blkrefporta.AppendEntity(polyx)
                                                    tran.AddNewlyCreatedDBObject(polyx, True)
                                                    polyx.Draw()
                                                    Dim extentsp As Extents3d = polyx.GeometricExtents

                                                    Dim swc As New SweepOptionsBuilder()
                                                    With swc
                                                        .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                        .AlignStart = True
                                                        .Bank = True
                                                        .BasePoint = extentsp.MinPoint
                                                    End With
                                                    Dim solidSweep3dFinal As New Solid3d
                                                    solidSweep3dFinal.SetDatabaseDefaults()
                                                    solidSweep3dFinal.CreateSweptSolid(polyx, pline2, swc.ToSweepOptions())
                                                    Dim txmx As Entity = solidSweep3dFinal
                                                    txmx.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto, 0)))
                                                    blkante.TransformBy(Matrix3d.Displacement(New Vector3d(0, -BordaAlto + atprof + bb, 0)))
                                                    If lt.Has(borda) Then
                                                        txmx.Layer = borda
                                                    Else
                                                        Dim acLyrTblRec2 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec2
                                                            .Name = borda
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                        End With
                                                        lt.Add(acLyrTblRec2)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec2, True)
                                                        txmx.Layer = acLyrTblRec2.Name
                                                        acLyrTblRec2.MaterialId = matdic(borda)
                                                    End If

                                                    blkrefporta.AppendEntity(txmx)
                                                    tran.AddNewlyCreatedDBObject(txmx, True)
                                                    polyx.Erase()
                                                    Exit For
                                                End If
                                            End Using
                                        End If
                                    Next
                                ElseIf pospux = 1 And tipopux = 8 Then
                                    ' Without a band, the panel is sized straight from the door
                                    ' sizes, with the handle allowance PuxEspe - xaa taken off the
                                    ' edge a type 8 handle uses. With width 600, height 700, depth
                                    ' 18 and allowance 20, pospux 1 gives scale (-600, 18, 680) at
                                    ' the saved position.
                                    blkante.ScaleFactors = New Scale3d(If((atlarg) < 0, (atlarg), (-atlarg)), (atprof), (atalt - ((PuxEspe - xaa))))
                                    blkante.Position = New Point3d(x1, y1, z1)
                                ElseIf pospux = 2 And tipopux = 8 Then
                                    blkante.ScaleFactors = New Scale3d(If((atlarg) < 0, (atlarg), (-atlarg)), (atprof), (atalt - ((PuxEspe - xaa))))
                                    ' Bottom handle: the scale is the same, and the panel is
                                    ' raised by the allowance so the gap sits at its base.
                                    blkante.Position = New Point3d(x1, y1, z1 + (PuxEspe - xaa))
                                ElseIf pospux = 3 And tipopux = 8 Then
                                    ' Twice the allowance comes off the width, -600 + 40 = -560.
                                    ' Only a negative width shifts the panel by the allowance on
                                    ' X.
                                    blkante.ScaleFactors = New Scale3d(If((atlarg) < 0, (atlarg + ((PuxEspe - xaa) * 2)), (-atlarg + ((PuxEspe - xaa) * 2))), (atprof), (atalt))
                                    blkante.Position = New Point3d(If((atlarg) < 0, x1 + (PuxEspe - xaa), x1), y1, z1)
                                ElseIf pospux = 4 And tipopux = 8 Then
                                    ' One allowance comes off the width, giving -580; both If
                                    ' branches give x1.
                                    blkante.ScaleFactors = New Scale3d(If((atlarg) < 0, (atlarg) + (PuxEspe - xaa), (-atlarg) + (PuxEspe - xaa)), (atprof), (atalt))
                                    blkante.Position = New Point3d(If((atlarg) < 0, x1, x1), y1, z1)
                                Else
                                    ' Any other pospux or tipopux gives the full door size at the
                                    ' saved position: (-600, 18, 700) for the numbers above.
                                    blkante.ScaleFactors = New Scale3d(If((atlarg) < 0, (atlarg), (-atlarg)), (atprof), (atalt))
                                    blkante.Position = New Point3d(x1, y1, z1)
                                End If

                                ' The handle stage runs only when the dwgPux file exists, for any
                                ' tipopux. A type other than 8 or 9 reads the file but builds
                                ' nothing.
                                If File.Exists(dwgPux) Then
                                    Using dwgbloco6 As New Database(False, True)
                                        ' Same name derivation as for the band file: the text
                                        ' between the last '\' and the last '.'.
                                        Dim blokpux As String = dwgPux.Substring(dwgPux.LastIndexOf("\"), dwgPux.Length - dwgPux.LastIndexOf("\"))
                                        blokpux = blokpux.Substring(1, blokpux.Length - (blokpux.Length - blokpux.LastIndexOf(".")) - 1)
                                        If Not bt.Has(blokpux) Then
                                            If File.Exists(dwgPux) Then
                                                dwgbloco6.ReadDwgFile(dwgPux, FileShare.Read, True, blokpux)
                                                ' Type 8 keeps the file's own name, and any other
                                                ' type is inserted as "puxadorm". The Has test looks
                                                ' for blokpux, so for those types it never finds the
                                                ' definition, and the file is read again on each
                                                ' call.
                                                If tipopux = 8 Then
                                                    blkpux = dwgdb.Insert(blokpux, dwgbloco6, True)
                                                Else
                                                    blkpux = dwgdb.Insert("puxadorm", dwgbloco6, True)
                                                End If
                                            Else
                                                ' Exit For leaves the entity walk, as it does for
                                                ' the band file.
                                                Exit For  ' Arquivo não existe
                                            End If
                                        ElseIf Not IsNothing(bt(blokpux)) Then
                                            ' A handle already defined under blokpux is reused
                                            ' without reading the file.
                                            blkpux = bt(blokpux)
                                        End If
                                    End Using

                                    ' Starting point for the type 9 handle: the door's insertion
                                    ' point with Y set back by the depth. X and Z are adjusted
                                    ' below according to atcodx.
                                    Dim puxX As Double = ptX
                                    Dim puxY As Double = ptY - atprof
                                    Dim puxZ As Double = ptZ
                                    ' A reference built only to measure the handle. It is never
                                    ' appended, so it adds nothing to the drawing.
                                    Dim blkrefpux As New BlockReference(New Point3d(If(atlarg < 0, puxX, puxX), ptY, puxZ), blkpux)
                                    blkrefpux.ScaleFactors = New Scale3d(If(atlarg < 0, 1, 1), 1, 1)
                                    ' Only type 9 measures the handle. PuxLarg, PuxAlto and
                                    ' PuxEspe are members of the form, so this measurement is what
                                    ' the allowance PuxEspe - xaa in the sizing and band math uses
                                    ' on the next call.
                                    If blkrefpux.Bounds.HasValue And tipopux = 9 Then
                                        Me.PuxLarg = blkrefpux.Bounds.Value.MaxPoint.X - blkrefpux.Bounds.Value.MinPoint.X
                                        Me.PuxAlto = blkrefpux.Bounds.Value.MaxPoint.Y - blkrefpux.Bounds.Value.MinPoint.Y
                                        Me.PuxEspe = blkrefpux.Bounds.Value.MaxPoint.Z - blkrefpux.Bounds.Value.MinPoint.Z
                                        ' Offsets are applied along world X and Z from the door's
                                        ' insertion point, before Rot; the handle reference is
                                        ' then turned by Rot about its own point. An atcodx that
                                        ' is not listed leaves puxX = ptX and puxZ = ptZ.
                                        Select Case atcodx
                                            Case "gaveta"
                                                ' Centered across the width and near the top. ptX
                                                ' 1000 and atlarg 600 give puxX 700; atalt 700,
                                                ' posInfV 80 and PuxAlto 40 give puxZ = ptZ + 600.
                                                puxX -= atlarg / 2
                                                puxZ = puxZ + (atalt - posInfV - PuxAlto / 2)
                                            Case "ptbasc", "ptbasc_id", "ptbasc_ie"
                                                puxX -= atlarg / 2
                                                puxZ = puxZ + (atalt - posInfV - PuxAlto / 2)
                                            Case "ptbasc_sd", "ptbasc_se"
                                                puxX -= atlarg / 2
                                                ' Measured up from the base instead of down from the
                                                ' top: posSupV 80 and PuxAlto 40 give puxZ = ptZ +
                                                ' 100.
                                                puxZ = puxZ + (posSupV + PuxAlto / 2)
                                            Case "ptabrir_ie"
                                                ' Codes ending in e subtract the horizontal offset
                                                ' and half the handle width from ptX - atlarg, and
                                                ' codes ending in d add them. ptX 1000, atlarg 600,
                                                ' posInfH 50 and PuxLarg 100 give 300 for _ie and
                                                ' 500 for _id.
                                                puxX = ptX - atlarg - posInfH - PuxLarg / 2
                                                puxZ = puxZ + (atalt - posInfV - PuxAlto / 2)
                                            Case "ptabrir_id"
                                                puxX = ptX - atlarg + posInfH + PuxLarg / 2
                                                puxZ = puxZ + (atalt - posInfV - PuxAlto / 2)
                                            Case "ptabrir_te"
                                                ' _te and _td follow the same pattern with posTotH
                                                ' and posTotV.
                                                puxX = ptX - atlarg - posTotH - PuxLarg / 2
                                                puxZ = puxZ + (atalt - posTotV - PuxAlto / 2)
                                            Case "ptabrir_td"
                                                puxX = ptX - atlarg + posTotH + PuxLarg / 2
                                                puxZ = puxZ + (atalt - posTotV - PuxAlto / 2)
                                            Case "ptabrir_se"
                                                ' _se and _sd combine posSupH across the width with
                                                ' posSupV measured up from the base.
                                                puxX = ptX - atlarg - posSupH - PuxLarg / 2
                                                puxZ = puxZ + (posSupV + PuxAlto / 2)
                                            Case "ptabrir_sd"
                                                puxX = ptX - atlarg + posSupH + PuxLarg / 2
                                                puxZ = puxZ + (posSupV + PuxAlto / 2)
                                        End Select
                                    End If

                                    ' Type 8 sweeps the handle profile into the door's definition
                                    ' along the edge pospux names; type 9 places the handle block
                                    ' in model space; any other type adds nothing.
                                    Select Case tipopux
                                        Case 8
                                            ' The first Polyline in the handle definition is its
                                            ' profile. The Exit For after the pospux blocks stops
                                            ' the loop there, whichever pospux was given.
                                            Dim btrpux As BlockTableRecord = CType(blkpux.GetObject(OpenMode.ForRead), BlockTableRecord)
                                            For Each idpux As ObjectId In btrpux
                                                Dim entpux As Entity = CType(tran.GetObject(idpux, OpenMode.ForRead), Entity)
                                                If TypeOf entpux Is Polyline Then
                                                    Using entpux
                                                        Dim polypux As Polyline = CType(entpux.Clone(), Polyline)
                                                        ' pospux 1: a straight path along the top edge at z1
                                                        ' + atalt, running from x1 to x1 plus the width's
                                                        ' size (600 for either "600" or "-600").
                                                        If pospux = 1 Then
                                                            If atlarg < 0 Then
                                                                ponto1 = New Point3d(x1, y1, z1 + atalt)
                                                                ponto2 = New Point3d(x1 - atlarg, y1, z1 + atalt)
                                                            Else
                                                                ponto1 = New Point3d(x1, y1, z1 + atalt)
                                                                ponto2 = New Point3d(x1 + atlarg, y1, z1 + atalt)
                                                            End If
                                                            Dim pointespux As New Point3dCollection()
                                                            pointespux.Add(ponto1)
                                                            pointespux.Add(ponto2)
                                                            pline2 = New Polyline3d(Poly3dType.SimplePoly, pointespux, False)
                                                            pline2.SetDatabaseDefaults()
                                                            blkrefporta.AppendEntity(pline2)
                                                            tran.AddNewlyCreatedDBObject(pline2, True)
                                                            pline2.Draw()
                                                            polypux.SetDatabaseDefaults()
                                                            ' The profile is shrunk to a tenth about the origin,
                                                            ' as for the band, and its extents give the sweep
                                                            ' base point.
                                                            polypux.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                            blkrefporta.AppendEntity(polypux)
                                                            tran.AddNewlyCreatedDBObject(polypux, True)
                                                            polypux.Draw()
                                                            Dim extpux As Extents3d = polypux.GeometricExtents
                                                            Dim swcpux As New SweepOptionsBuilder()
                                                            With swcpux
                                                                .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                                .AlignStart = True
                                                                .Bank = True
                                                                .BasePoint = extpux.MinPoint
                                                            End With
                                                            Dim solidpux As New Solid3d
                                                            solidpux.SetDatabaseDefaults()
                                                            solidpux.CreateSweptSolid(polypux, pline2, swcpux.ToSweepOptions())
                                                            Dim entsolid As Entity = solidpux
                                                            ' The solid is turned -1.5708 radians, close to a
                                                            ' quarter turn, about the outer reference's ECS X
                                                            ' axis through the path start, and then moved back
                                                            ' by PuxAlto on Y. For type 8, PuxAlto is not
                                                            ' measured in this call, so it holds the member's
                                                            ' last value.
                                                            Dim cspux As CoordinateSystem3d = blkrefante.Ecs.CoordinateSystem3d
                                                            entsolid.TransformBy(Matrix3d.Rotation(-1.5708, cspux.Xaxis, ponto1))
                                                            entsolid.TransformBy(Matrix3d.Displacement(New Vector3d(0, -PuxAlto, 0)))
                                                            ' The handle solid goes on layer pux, which is
                                                            ' created with the pux material if it does not
                                                            ' exist.
                                                            If lt.Has(pux) Then
                                                                entsolid.Layer = pux
                                                            Else
                                                                Dim acLyrTblRec3 As New LayerTableRecord
                                                                lt.UpgradeOpen()
                                                                With acLyrTblRec3
                                                                    .Name = pux
                                                                    .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                                End With
                                                                lt.Add(acLyrTblRec3)
                                                                tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                                entsolid.Layer = acLyrTblRec3.Name
                                                                acLyrTblRec3.MaterialId = matdic(pux)
                                                            End If
                                                            blkrefporta.AppendEntity(entsolid)
                                                            tran.AddNewlyCreatedDBObject(entsolid, True)
                                                            polypux.Erase()
                                                        End If
                                                        ' pospux 2: the path runs along the bottom at Z 0,
                                                        ' with the same width as for pospux 1.
                                                        If pospux = 2 Then
                                                            Dim cspux As CoordinateSystem3d = blkrefante.Ecs.CoordinateSystem3d
                                                            If atlarg < 0 Then
                                                                ponto1 = New Point3d(x1, y1, 0)
                                                                ponto2 = New Point3d(x1 - atlarg, y1, 0)
                                                            Else
                                                                ponto1 = New Point3d(x1, y1, 0)
                                                                ponto2 = New Point3d(x1 + atlarg, y1, 0)
                                                            End If
                                                            Dim pointespux As New Point3dCollection()
                                                            pointespux.Add(ponto1)
                                                            pointespux.Add(ponto2)
                                                            pline2 = New Polyline3d(Poly3dType.SimplePoly, pointespux, False)
                                                            pline2.SetDatabaseDefaults()
                                                            blkrefporta.AppendEntity(pline2)
                                                            tran.AddNewlyCreatedDBObject(pline2, True)
                                                            pline2.Draw()
                                                            polypux.SetDatabaseDefaults()
                                                            polypux.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                            blkrefporta.AppendEntity(polypux)
                                                            tran.AddNewlyCreatedDBObject(polypux, True)
                                                            polypux.Draw()
                                                            Dim extpux As Extents3d = polypux.GeometricExtents
                                                            Dim swcpux As New SweepOptionsBuilder()
                                                            With swcpux
                                                                .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                                .AlignStart = True
                                                                .Bank = True
                                                                .BasePoint = extpux.MinPoint
                                                            End With
                                                            Dim solidpux As New Solid3d
                                                            solidpux.SetDatabaseDefaults()
                                                            solidpux.CreateSweptSolid(polypux, pline2, swcpux.ToSweepOptions())
                                                            Dim entsolid As Entity = solidpux
                                                            entsolid.TransformBy(Matrix3d.Rotation(-1.5708, cspux.Xaxis, ponto1))
                                                            entsolid.TransformBy(Matrix3d.Displacement(New Vector3d(0, -PuxAlto, 0)))
                                                            ' Taking mirroring about a line as a half turn, the
                                                            ' two mirrors together send (x, y, z) to (-x, y,
                                                            ' -z). The path's span of 0..600 on X becomes
                                                            ' -600..0, and the shift by the width's size moves
                                                            ' it back to 0..600.
                                                            Dim li As New Line3d(New Point3d(0, 0, 0), New Point3d(1, 0, 0))
                                                            entsolid.TransformBy(Matrix3d.Mirroring(li))
                                                            Dim li2 As New Line3d(New Point3d(0, 0, 0), New Point3d(0, 0, 1))
                                                            entsolid.TransformBy(Matrix3d.Mirroring(li2))
                                                            If atlarg < 0 Then
                                                                entsolid.TransformBy(Matrix3d.Displacement(New Vector3d(-atlarg, 0, 0)))
                                                            Else
                                                                entsolid.TransformBy(Matrix3d.Displacement(New Vector3d(atlarg, 0, 0)))
                                                            End If
                                                            If lt.Has(pux) Then
                                                                entsolid.Layer = pux
                                                            Else
                                                                Dim acLyrTblRec3 As New LayerTableRecord
                                                                lt.UpgradeOpen()
                                                                With acLyrTblRec3
                                                                    .Name = pux
                                                                    .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                                End With
                                                                lt.Add(acLyrTblRec3)
                                                                tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                                entsolid.Layer = acLyrTblRec3.Name
                                                                acLyrTblRec3.MaterialId = matdic(pux)
                                                            End If
                                                            blkrefporta.AppendEntity(entsolid)
                                                            tran.AddNewlyCreatedDBObject(entsolid, True)
                                                            polypux.Erase()
                                                        End If
                                                        ' pospux 3: a vertical path from Z 0 to atalt. A
                                                        ' positive width puts it at x1 - atlarg (-600 for
                                                        ' "600"); a zero or negative width puts it at x1.
                                                        If pospux = 3 Then
                                                            If atlarg > 0 Then
                                                                ponto1 = New Point3d(x1 - atlarg, y1, 0)
                                                                ponto2 = New Point3d(x1 - atlarg, y1, atalt)
                                                            Else
                                                                ponto1 = New Point3d(x1, y1, 0)
                                                                ponto2 = New Point3d(x1, y1, atalt)
                                                            End If
                                                            Dim pointespux As New Point3dCollection()
                                                            pointespux.Add(ponto1)
                                                            pointespux.Add(ponto2)
                                                            pline2 = New Polyline3d(Poly3dType.SimplePoly, pointespux, False)
                                                            pline2.SetDatabaseDefaults()
                                                            blkrefporta.AppendEntity(pline2)
                                                            tran.AddNewlyCreatedDBObject(pline2, True)
                                                            pline2.Draw()
                                                            polypux.SetDatabaseDefaults()
                                                            polypux.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                            blkrefporta.AppendEntity(polypux)
                                                            tran.AddNewlyCreatedDBObject(polypux, True)
                                                            polypux.Draw()
                                                            Dim extpux As Extents3d = polypux.GeometricExtents
                                                            Dim cspux As CoordinateSystem3d = blkrefante.Ecs.CoordinateSystem3d
                                                            ' For a negative width only, the profile is mirrored
                                                            ' about the Z-axis line through the origin before
                                                            ' the sweep, after its extents were read.
                                                            Dim li As New Line3d(New Point3d(0, 0, 0), New Point3d(0, 0, 1))
                                                            If atlarg < 0 Then
                                                                polypux.TransformBy(Matrix3d.Mirroring(li))
                                                            End If
                                                            Dim swcpux As New SweepOptionsBuilder()
                                                            With swcpux
                                                                .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                                .AlignStart = True
                                                                .Bank = True
                                                                .BasePoint = extpux.MinPoint
                                                            End With
                                                            Dim solidpux As New Solid3d
                                                            solidpux.SetDatabaseDefaults()
                                                            solidpux.CreateSweptSolid(polypux, pline2, swcpux.ToSweepOptions())
                                                            Dim entsolid As Entity = solidpux
                                                            ' Only the quarter turn about the ECS X axis is
                                                            ' applied here; unlike the other edges, there is no
                                                            ' PuxAlto shift on Y.
                                                            entsolid.TransformBy(Matrix3d.Rotation(-1.5708, cspux.Xaxis, ponto1))
                                                            If lt.Has(pux) Then
                                                                entsolid.Layer = pux
                                                            Else
                                                                Dim acLyrTblRec3 As New LayerTableRecord
                                                                lt.UpgradeOpen()
                                                                With acLyrTblRec3
                                                                    .Name = pux
                                                                    .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                                End With
                                                                lt.Add(acLyrTblRec3)
                                                                tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                                entsolid.Layer = acLyrTblRec3.Name
                                                                acLyrTblRec3.MaterialId = matdic(pux)
                                                            End If
                                                            blkrefporta.AppendEntity(entsolid)
                                                            tran.AddNewlyCreatedDBObject(entsolid, True)
                                                            polypux.Erase()
                                                        End If
                                                        ' pospux 4: a vertical path from Z 0 to atalt at x1
                                                        ' plus the width's size.
                                                        If pospux = 4 Then
                                                            If atlarg < 0 Then
                                                                ponto1 = New Point3d(x1 - atlarg, y1, 0)
                                                                ponto2 = New Point3d(x1 - atlarg, y1, atalt)
                                                            Else
                                                                ponto1 = New Point3d(x1 + atlarg, y1, 0)
                                                                ponto2 = New Point3d(x1 + atlarg, y1, atalt)
                                                            End If
                                                            Dim pointespux As New Point3dCollection()
                                                            pointespux.Add(ponto1)
                                                            pointespux.Add(ponto2)
                                                            pline2 = New Polyline3d(Poly3dType.SimplePoly, pointespux, False)
                                                            pline2.SetDatabaseDefaults()
                                                            blkrefporta.AppendEntity(pline2)
                                                            tran.AddNewlyCreatedDBObject(pline2, True)
                                                            pline2.Draw()
                                                            polypux.SetDatabaseDefaults()
                                                            polypux.TransformBy(Matrix3d.Scaling(0.1, New Point3d(0, 0, 0)))
                                                            blkrefporta.AppendEntity(polypux)
                                                            tran.AddNewlyCreatedDBObject(polypux, True)
                                                            polypux.Draw()
                                                            Dim extpux As Extents3d = polypux.GeometricExtents
                                                            ' Mirroring through a point sends the profile
                                                            ' through its own minimum corner, which stays fixed
                                                            ' and remains the sweep base point.
                                                            polypux.TransformBy(Matrix3d.Mirroring(extpux.MinPoint))
                                                            Dim swcpux As New SweepOptionsBuilder()
                                                            With swcpux
                                                                .Align = SweepOptionsAlignOption.AlignSweepEntityToPath
                                                                .AlignStart = True
                                                                .Bank = True
                                                                .BasePoint = extpux.MinPoint
                                                            End With
                                                            Dim li As New Line3d(New Point3d(0, 0, 0), New Point3d(1, 0, 0))
                                                            Dim solidpux As New Solid3d
                                                            solidpux.SetDatabaseDefaults()
                                                            solidpux.CreateSweptSolid(polypux, pline2, swcpux.ToSweepOptions())
                                                            Dim entsolid As Entity = solidpux
                                                            ' The half turn about the X-axis line sends heights
                                                            ' 0..atalt to 0..-atalt and also flips Y, so the
                                                            ' displacement adds atalt back on Z along with the
                                                            ' PuxAlto shift on Y.
                                                            entsolid.TransformBy(Matrix3d.Mirroring(li))
                                                            entsolid.TransformBy(Matrix3d.Displacement(New Vector3d(0, -PuxAlto, atalt)))
                                                            If lt.Has(pux) Then
                                                                entsolid.Layer = pux
                                                            Else
                                                                Dim acLyrTblRec3 As New LayerTableRecord
                                                                lt.UpgradeOpen()
                                                                With acLyrTblRec3
                                                                    .Name = pux
                                                                    .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 0)
                                                                End With
                                                                lt.Add(acLyrTblRec3)
                                                                tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                                entsolid.Layer = acLyrTblRec3.Name
                                                                acLyrTblRec3.MaterialId = matdic(pux)
                                                            End If
                                                            blkrefporta.AppendEntity(entsolid)
                                                            tran.AddNewlyCreatedDBObject(entsolid, True)
                                                            polypux.Erase()
                                                        End If
                                                        ' Stops after the first polyline, whichever pospux
                                                        ' branch ran, including when none did.
                                                        Exit For
                                                    End Using
                                                End If
                                            Next
                                        Case 9
                                            If Not IsNothing(blkpux) Then
                                                Dim blkrefpuxins As BlockReference
                                                ' Each pospux from 1 to 4 runs the same steps: a
                                                ' handle reference at (puxX, puxY, puxZ), turned by
                                                ' Rot, on layer pux, appended to model space rather
                                                ' than to the door's definition. Any other pospux
                                                ' places no handle. A pux layer created here gets
                                                ' color index 100 and the pux material.
                                                If pospux = 1 Then
                                                    blkrefpuxins = New BlockReference(New Point3d(If(atlarg < 0, puxX, puxX), puxY, puxZ), blkpux)
                                                    blkrefpuxins.ScaleFactors = New Scale3d(If(atlarg < 0, 1, 1), 1, 1)
                                                    blkrefpuxins.Rotation = Rot
                                                    If lt.Has(pux) Then
                                                        blkrefpuxins.Layer = pux
                                                    Else
                                                        Dim acLyrTblRec3 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec3
                                                            .Name = pux
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 100)
                                                        End With
                                                        lt.Add(acLyrTblRec3)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                        blkrefpuxins.Layer = acLyrTblRec3.Name
                                                        acLyrTblRec3.MaterialId = matdic(pux)
                                                    End If
                                                    mspace.AppendEntity(blkrefpuxins)
                                                    tran.AddNewlyCreatedDBObject(blkrefpuxins, True)
                                                    ' Inserted at index 0, so the latest handle comes
                                                    ' first in grp. The handle is linked to the door
                                                    ' only through this group, not through the block.
                                                    grp.InsertAt(0, blkrefpuxins.ObjectId)
                                                End If
                                                If pospux = 2 Then
                                                    blkrefpuxins = New BlockReference(New Point3d(If(atlarg < 0, puxX, puxX), puxY, puxZ), blkpux)
                                                    blkrefpuxins.ScaleFactors = New Scale3d(If(atlarg < 0, 1, 1), 1, 1)
                                                    blkrefpuxins.Rotation = Rot
                                                    If lt.Has(pux) Then
                                                        blkrefpuxins.Layer = pux
                                                    Else
                                                        Dim acLyrTblRec3 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec3
                                                            .Name = pux
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 100)
                                                        End With
                                                        lt.Add(acLyrTblRec3)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                        blkrefpuxins.Layer = acLyrTblRec3.Name
                                                        acLyrTblRec3.MaterialId = matdic(pux)
                                                    End If
                                                    mspace.AppendEntity(blkrefpuxins)
                                                    tran.AddNewlyCreatedDBObject(blkrefpuxins, True)
                                                    grp.InsertAt(0, blkrefpuxins.ObjectId)
                                                End If
                                                If pospux = 3 Then
                                                    blkrefpuxins = New BlockReference(New Point3d(If(atlarg < 0, puxX, puxX), puxY, puxZ), blkpux)
                                                    blkrefpuxins.ScaleFactors = New Scale3d(If(atlarg < 0, 1, 1), 1, 1)
                                                    blkrefpuxins.Rotation = Rot
                                                    If lt.Has(pux) Then
                                                        blkrefpuxins.Layer = pux
                                                    Else
                                                        Dim acLyrTblRec3 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec3
                                                            .Name = pux
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 100)
                                                        End With
                                                        lt.Add(acLyrTblRec3)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                        blkrefpuxins.Layer = acLyrTblRec3.Name
                                                        acLyrTblRec3.MaterialId = matdic(pux)
                                                    End If
                                                    mspace.AppendEntity(blkrefpuxins)
                                                    tran.AddNewlyCreatedDBObject(blkrefpuxins, True)
                                                    grp.InsertAt(0, blkrefpuxins.ObjectId)
                                                End If
                                                If pospux = 4 Then
                                                    blkrefpuxins = New BlockReference(New Point3d(If(atlarg < 0, puxX, puxX), puxY, puxZ), blkpux)
                                                    blkrefpuxins.ScaleFactors = New Scale3d(If(atlarg < 0, 1, 1), 1, 1)
                                                    blkrefpuxins.Rotation = Rot
                                                    If lt.Has(pux) Then
                                                        blkrefpuxins.Layer = pux
                                                    Else
                                                        Dim acLyrTblRec3 As New LayerTableRecord
                                                        lt.UpgradeOpen()
                                                        With acLyrTblRec3
                                                            .Name = pux
                                                            .Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 100)
                                                        End With
                                                        lt.Add(acLyrTblRec3)
                                                        tran.AddNewlyCreatedDBObject(acLyrTblRec3, True)
                                                        blkrefpuxins.Layer = acLyrTblRec3.Name
                                                        acLyrTblRec3.MaterialId = matdic(pux)
                                                    End If
                                                    mspace.AppendEntity(blkrefpuxins)
                                                    tran.AddNewlyCreatedDBObject(blkrefpuxins, True)
                                                    grp.InsertAt(0, blkrefpuxins.ObjectId)
                                                End If
                                            End If
                                    End Select
                                End If

                            Else
                                ' Any other nested reference is stretched to the door sizes from
                                ' its current bounds in the definition. When Bounds has no value,
                                ' the reference is left as it is.
                                If blkante.Bounds.HasValue Then
                                    Dim pt1 = blkante.Bounds.Value.MaxPoint.X - blkante.Bounds.Value.MinPoint.X
                                    Dim pt2 = blkante.Bounds.Value.MaxPoint.Z - blkante.Bounds.Value.MinPoint.Z
                                    Dim pt3 = blkante.Bounds.Value.MaxPoint.Y - blkante.Bounds.Value.MinPoint.Y
                                    ' The ratio of the missing size to the current size: atlarg
                                    ' 600 against bounds 500 wide gives (-600 + 500) / 500 = -0.2,
                                    ' and "-600" gives the same. The *100 and /100 cancel out.
                                    Dim divhor As Double = (If(atlarg < 0, atlarg + pt1, -atlarg + pt1)) * 100 / (If(pt1 < 0, pt1, pt1)) / 100
                                    ' Height 700 against bounds 560 gives (700 - 560) / 560 =
                                    ' 0.25. A zero extent makes the Double division infinite or
                                    ' NaN.
                                    Dim divver As Double = ((atalt - pt2) * 100 / (pt2) / 100)
                                    Dim divprof As Double = ((atprof - pt3) * 100 / (pt3) / 100)
                                    ' The ratio is added to the current factor, which reaches the
                                    ' target size only when that factor has size 1. X goes from -1
                                    ' to -1.2, turning 500 into 600, and Z from 1 to 1.25, turning
                                    ' 560 into 700; a factor of 2 would become 2.25 instead.
                                    blkante.ScaleFactors = New Scale3d(blkante.ScaleFactors.X + divhor, blkante.ScaleFactors.Y + divprof, blkante.ScaleFactors.Z + divver)
                                End If
                            End If
                        End If
                    Next

                    ' The application name is registered first, because the xdata group code 1001
                    ' has to name an application known to the drawing.
                    AddRegAppTableRecord("tipoaju")
                    Dim rbXdata2 As New ResultBuffer(New TypedValue(1001, "tipoaju"), New TypedValue(1000, XdataAju))
                    ' Each buffer holds one application name (code 1001) and one string (code
                    ' 1000). Setting XData replaces only the data of the applications in that
                    ' buffer, so the assignments that follow add their own sets rather than
                    ' dropping this one.
                    blkrefante.XData = rbXdata2

                    AddRegAppTableRecord("DOMUS_ORCA_NOME")
                    Dim rbXdata1 As New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"), New TypedValue(1000, XdataString))
                    blkrefante.XData = rbXdata1

                    ' FERRAGENS and CORR data are written only when flagFerr and flagCorr are set,
                    ' using the strings in XdataFerr and XdataCorr.
                    If flagFerr Then
                        AddRegAppTableRecord("FERRAGENS")
                        Dim rbXdata3 As New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, XdataFerr))
                        blkrefante.XData = rbXdata3
                    End If
                    If flagCorr Then
                        AddRegAppTableRecord("CORR")
                        Dim rbXdata4 As New ResultBuffer(New TypedValue(1001, "CORR"), New TypedValue(1000, XdataCorr))
                        blkrefante.XData = rbXdata4
                    End If

                    ' Assigned just before Commit, so the caller receives the new outer reference
                    ' in place of the erased front.
                    blkref = blkrefante
                    tran.Commit()
                End Using
            End Using
        Catch err As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here, and they are shown with their stack
            ' trace; exceptions of any other type reach the caller.
            MsgBox("Erro ao tentar inserir bloco: " & err.Message & vbCrLf & err.StackTrace, MsgBoxStyle.Critical)
        End Try
        ' Either the door's outer reference or Nothing, for a missing file or a caught error
        ' raised before the assignment above.
        Return blkref
    End Function

End Class
End Namespace
