' Applies catalogue materials to a selected drawing entity and stores the piece data on it as
' XData. SetMatHandleSelection moves the entity to a layer named after its prefix and code, fills
' form fields from block attributes and scale, and may replace the block through InsertBlk. It
' then hands ENTIDADE to AplicaMatUpdateHandle, which creates the materials, sets the layer
' material and writes the XData. Both work inside the caller's open transaction and read shared
' form state such as ListaMateriais, MATDICTIONARY, Tabela and tipopta. The rest paints grid icons
' and material buttons and fades the form for preview.
Imports System.Data.OleDb
Imports System.IO
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Windows.Forms
Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each non-empty code on Ptemp is looked up in ListaMateriais and passed to CriaMat; codes
    ''' with no catalogue entry are skipped silently. Layer records are opened for write, so the
    ''' caller's transaction must be open. Any exception is shown in a message box and swallowed, so
    ''' changes made before the failure stay in the transaction for the caller to commit or abort.
    ''' </summary>
    Private Sub AplicaMatUpdateHandle(ByVal Modulo As String, ByVal Ptemp As Pecas, ByRef db As Database, ByRef trans As Autodesk.AutoCAD.DatabaseServices.Transaction, ByRef ent As Entity, Optional rota As Boolean = False)
        Try
            ' In VB a String compared with Nothing is treated as an empty string, so both Nothing
            ' and "" skip this block.
            If Ptemp.Ch <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.Ch)
                If Not IsNothing(m) Then
                    ' The name gets an "H" suffix when rota is set, e.g. code "X1" becomes "X1H",
                    ' so rotated and unrotated versions are separate materials.
                    CriaMat(m.Codigo & If(rota, "H", ""), m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, rota)
                    ' Open the Layer table for read
                    Dim acLyrTbl As LayerTable
                    acLyrTbl = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                    If acLyrTbl.Has(ent.Layer) Then
                        acLyrTbl.UpgradeOpen()
                        Dim acLyrTblRec As LayerTableRecord = trans.GetObject(acLyrTbl(ent.Layer), OpenMode.ForWrite)
                        ' The MATDICTIONARY key is built the same way as the CriaMat name above;
                        ' the two must stay in step or the lookup misses.
                        acLyrTblRec.MaterialId = MATDICTIONARY(m.Codigo & If(rota, "H", ""))
                    End If
                End If
            End If
            If Ptemp.Rex <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.Rex)
                If Not IsNothing(m) Then
                    CriaMat(m.Codigo & If(rota, "H", ""), m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, rota)
                End If
            End If
            If Ptemp.Rin <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.Rin)
                If Not IsNothing(m) Then
                    CriaMat(m.Codigo & If(rota, "H", ""), m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, rota)
                End If
            End If
            If Ptemp.F1 <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.F1)
                If Not IsNothing(m) Then
                    ' F1 to F4 are always created under the plain code with rota False, whatever
                    ' the rota argument is.
                    CriaMat(m.Codigo, m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, False)
                End If
            End If
            If Ptemp.F2 <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.F2)
                If Not IsNothing(m) Then
                    CriaMat(m.Codigo, m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, False)
                End If
            End If
            If Ptemp.F3 <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.F3)
                If Not IsNothing(m) Then
                    CriaMat(m.Codigo, m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, False)
                End If
            End If
            If Ptemp.F4 <> Nothing Then
                Dim m = ListaMateriais.Find(Function(x) x.Codigo = Ptemp.F4)
                If Not IsNothing(m) Then
                    CriaMat(m.Codigo, m.Textura, m.Cor, m.Glossness, m.Reflectivity, m.Transparecy, False)
                End If
            End If
            ' Only solids and block references get XData; other entity types just get their
            ' materials created.
            If TypeOf (ent) Is Solid3d Then
                ' A fixed, semicolon-separated field order that readers split by position. Modulo
                ' is the second field, rota is written as 1 or 0, and a constant 1 follows it.
                ' Base, Altura and Esp are formatted to two decimals (600 becomes "600.00"), with
                ' the decimal separator taken from the current culture.
                Dim dadosapoio As String = Ptemp.Codigo & ";" & Modulo & ";" & Ptemp.Ch & ";" & Ptemp.Rex & ";" & Ptemp.Rin & ";" & Ptemp.F1 & ";" & Ptemp.F2 & ";" & Ptemp.F3 & ";" & Ptemp.F4 & ";" & Ptemp.Outros & ";" & Tabela & ";" & If(rota, 1, 0) & ";" & 1 & ";" & Ptemp.RevBordas & ";" & Ptemp.Descricao & ";" & Ptemp.Borda2 & ";" & Ptemp.Base.ToString("0.00") & ";" & Ptemp.Altura.ToString("0.00") & ";" & Ptemp.Esp.ToString("0.00")
                ' Group code 1001 names the application and 1000 carries the string. AutoCAD
                ' requires that application name to be registered in the RegAppTable before the
                ' assignment succeeds.
                Dim resbufnome As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "DOMUS"), New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, dadosapoio))
                ent.XData = resbufnome
            ElseIf TypeOf (ent) Is BlockReference Then
                Dim brkname As String = CType(ent, BlockReference).Name
                Dim handsl As String = CType(ent, BlockReference).Handle.ToString()
                ' The three excluded block names get no layer material and no XData at all.
                If brkname <> "rede" And brkname <> "trilhoinf" And brkname <> "trilhosup" Then
                    ' Fex, Fin and F1 to F4 take the piece's coverings and edges as edited, for the
                    ' layer below and the faces SetXdataPeca paints.
                    Fex = Ptemp.Rex
                    Fin = Ptemp.Rin
                    F1 = Ptemp.F1
                    F2 = Ptemp.F2
                    F3 = Ptemp.F3
                    F4 = Ptemp.F4
                    ' A block name shorter than two characters makes Substring throw, and the
                    ' Catch below reports it.
                    If LCase(brkname.Substring(0, 2)) = "np" Then
                        ' The layer material only changes how the entity looks when its own
                        ' material is "ByLayer", so other entities keep their layer untouched.
                        If Fex <> Nothing AndAlso ENTIDADE.Material = "ByLayer" Then
                            Dim acLyrTbl As LayerTable
                            acLyrTbl = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                            If acLyrTbl.Has(ent.Layer) Then
                                acLyrTbl.UpgradeOpen()
                                Dim acLyrTblRec As LayerTableRecord = trans.GetObject(acLyrTbl(ent.Layer), OpenMode.ForWrite)
                                ' MATDICTIONARY is looked up with the same code-plus-"H" key that
                                ' CriaMat was given for Rex.
                                If Not IsDBNull(MATDICTIONARY(Fex & If(rota, "H", ""))) Then
                                    acLyrTblRec.MaterialId = MATDICTIONARY(Fex & If(rota, "H", ""))
                                End If
                            End If
                        End If
                    End If
                    ' The block layout differs from the solid one. It has no Modulo and no
                    ' dimensions, and adds Travessa, Puxador, PosPuxador, QtTravessas and tipopta
                    ' at the end, so the two must be parsed separately.
                    Dim dadosapoio As String = Ptemp.Codigo & ";" & Ptemp.Ch & ";" & Ptemp.Rex & ";" & Ptemp.Rin & ";" & Ptemp.F1 & ";" & Ptemp.F2 & ";" & Ptemp.F3 & ";" & Ptemp.F4 & ";" & Ptemp.Outros & ";" & Tabela & ";" & If(rota, 1, 0) & ";" & 1 & ";" & Ptemp.RevBordas & ";" & Ptemp.Descricao & ";" & Ptemp.Borda2 & ";" & Ptemp.Travessa & ";" & Ptemp.Puxador & ";" & Ptemp.PosPuxador & ";" & Ptemp.QtTravessas & ";" & tipopta
                    Dim resbufnome As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "DOMUS_ORCA_NOME"), New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, dadosapoio))
                    CType(ent, BlockReference).XData = resbufnome
                    ' Runs after the XData is set and uses the Fex/Fin/F1 to F4 values assigned
                    ' above.
                    SetXdataPeca(CType(ent, BlockReference))
                End If
            End If
        Catch ex As System.Exception
            ' Style 48 shows the exclamation icon; the stack trace is included in the text.
            MsgBox(ex.Message & "Em..." & vbCr & ex.StackTrace, 48)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the entity on a layer derived from its current one and reads block data into form
    ''' fields. The entity is then passed to AplicaMatUpdateHandle as ENTIDADE. Exceptions raised
    ''' here are not caught, apart from the group lookup.
    ''' </summary>
    Private Sub SetMatHandleSelection(ByVal Modulo As String, ByVal pTemp As Pecas, ByRef trans As Autodesk.AutoCAD.DatabaseServices.Transaction, ByVal db As Database, ByRef ent As Entity, Optional rota As Boolean = False)
        Dim impexp As Boolean = True
        Dim acTrans = trans
        Dim acCurEd As Editor
        Dim acCurDb = db

        Dim grDic As DBDictionary = acTrans.GetObject(acCurDb.GroupDictionaryId, OpenMode.ForRead)
        ' Split always yields at least one element, so a layer without "$" uses its whole name as
        ' prefix. For example, "MOD1$OLD" or "MOD1" with Ch " X " and rota True both give
        ' "MOD1$XH".
        contlayer = ent.Layer.Split("$")
        If contlayer.Count > 1 Then
            Dim acLyrTbl As LayerTable
            acLyrTbl = trans.GetObject(acCurDb.LayerTableId, OpenMode.ForRead)
            ' A missing target layer is created with the entity's colour, so moving the entity
            ' does not change its colour.
            If acLyrTbl.Has(contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")) = False Then
                Dim acLyrTblRec As LayerTableRecord
                acLyrTblRec = New LayerTableRecord
                acLyrTbl.UpgradeOpen()
                acLyrTblRec.Name = contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")
                acLyrTblRec.Color = ent.Color
                acLyrTbl.Add(acLyrTblRec)
                ' Registering the new record with the transaction makes it part of the commit and
                ' discards it on abort.
                trans.AddNewlyCreatedDBObject(acLyrTblRec, True)
                ent.Layer = acLyrTblRec.Name
            Else
                ent.Layer = contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")
            End If
        Else
            Dim acLyrTbl As LayerTable
            acLyrTbl = trans.GetObject(acCurDb.LayerTableId, OpenMode.ForRead)
            ' Same layer handling as the "$" case; the two branches compute identical names.
            If acLyrTbl.Has(contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")) = False Then
                Dim acLyrTblRec As LayerTableRecord
                acLyrTblRec = New LayerTableRecord
                acLyrTbl.UpgradeOpen()
                acLyrTblRec.Name = contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")
                acLyrTblRec.Color = ent.Color
                acLyrTbl.Add(acLyrTblRec)
                trans.AddNewlyCreatedDBObject(acLyrTblRec, True)
                ent.Layer = acLyrTblRec.Name
            Else
                ent.Layer = contlayer(0) & "$" & Trim(Ch) & If(rota, "H", "")
            End If
        End If
        ' Its result is only checked later as a non-empty gate for the group lookup.
        Dim ptext As String = FindGroup(ent, db, grDescri, pGroup)
        If TypeOf (ent) Is BlockReference Then
            blkref = ent
            Dim atrcol = blkref.AttributeCollection
            bName = blkref.Name
            ' Names starting with "np" or containing "gaveta" or "frente" set flagPorta, which
            ' later skips InsertBlk. This line only ever sets it to True.
            If LCase(bName.Substring(0, 2)) = "np" Or LCase(bName).Contains("gaveta") Or LCase(bName).Contains("frente") Then
                flagPorta = True
            End If
            ' loop through the constants in the block
            For Each attid In atrcol
                Dim acAttrRef As AttributeReference
                acAttrRef = trans.GetObject(attid, OpenMode.ForRead)
                ' Tags match only in all upper or all lower case; a mixed-case tag such as
                ' "Largura" is ignored.
                If acAttrRef.Tag = "LARGURA" Or acAttrRef.Tag = "largura" Then
                    La = acAttrRef.TextString
                End If
                If acAttrRef.Tag = "ALTURA" Or acAttrRef.Tag = "altura" Then
                    Al = acAttrRef.TextString
                End If
                If acAttrRef.Tag = "PROFUNDIDADE" Or acAttrRef.Tag = "profundidade" Then
                    Pr = acAttrRef.TextString
                End If
            Next
            ' Blocks without bounds leave Largura, Profundidade, Espessura and Rt as they were.
            ' Otherwise the three come from the X, Y and Z scale factors.
            If blkref.Bounds Is Nothing Then
            Else
                Dim pntIns As Point3d = blkref.Position
                Dim inx As Double = pntIns.X
                Dim iny As Double = pntIns.Y
                Dim inz As Double = pntIns.Z
                Dim i As Integer
                Largura = blkref.ScaleFactors.X
                Profundidade = blkref.ScaleFactors.Y
                Espessura = blkref.ScaleFactors.Z
                outros = 0
                Rt = blkref.Rotation
            End If
            ' grDic.Item throws when Modulo is not a group name. That exception is turned into
            ' flagGroup False instead of aborting.
            If Modulo.Length > 2 And ptext <> "" Then
                Try
                    grp = trans.GetObject(grDic.Item(Modulo), OpenMode.ForRead)
                    flagGroup = True
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    flagGroup = False
                End Try
            Else
                flagGroup = False
            End If
            ' When flagPorta is set, none of the checks below run, so ENTIDADE keeps the value it
            ' had before this call.
            If flagPorta Then
            Else
                ' These block names are kept as they are and not passed to InsertBlk.
                If blkref.Name = "caj5" Or blkref.Name = "gv" Or blkref.Name = "gvi" Or blkref.Name = "gviacrilico" Or blkref.Name = "gviacrilicogav" Or
            blkref.Name = "gvicomum" Or blkref.Name = "gvicomum2" Or blkref.Name = "gvicomum2gav" Or blkref.Name = "gvicomumgav" Or blkref.Name = "gvii" Or
            blkref.Name = "gviretapux" Or blkref.Name = "gviretapuxgav" Or blkref.Name = "gviretavidro" Or blkref.Name = "gviretavidrogav" Or blkref.Name = "gvividro" Or blkref.Name = "sapin" Then
                Else
                    ' These names, or the sarrafo/espelho piece codes in CodPeca, are also
                    ' excluded from reinsertion.
                    If blkref.Name = "basepis" Or blkref.Name = "box" Or LCase(blkref.Name) = "latgvid" Or LCase(blkref.Name) = "latgvie" Or LCase(blkref.Name) = "trasgvi" Or
                LCase(blkref.Name) = "cfgvi" Or LCase(blkref.Name) = "fdgvi" Or LCase(blkref.Name) = "espelho" Or
                CodPeca = "sarrafo" Or CodPeca = "ESPELHO" Or CodPeca = "espelho" Or LCase(blkref.Name) = "rede" Then
                    Else
                        ' Other blocks not starting with "np" go through InsertBlk. If it returns
                        ' False, the sub exits before any material or XData is applied.
                        If LCase(blkref.Name.Substring(0, 2)) <> "np" Then
                            If Not InsertBlk() Then
                                Exit Sub
                            End If
                            ENTIDADE = blkref
                        End If
                    End If
                End If
            End If
        End If
        ' ENTIDADE is passed rather than ent, so the target is whatever was last assigned to that
        ' field.
        AplicaMatUpdateHandle(Modulo, pTemp, db, trans, ENTIDADE, rota)
    End Sub
    Private Sub DtvPecas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DtvPecas.CellEndEdit
    End Sub
    ''' <summary>
    ''' Columns 20 and 21 draw an edit and a refresh icon over the cell background. The icon is
    ''' inset 4 pixels on each side, so a 100x24 cell shows a 92x16 image at (x+4, y+4).
    ''' </summary>
    Private Sub DtvPecas_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DtvPecas.CellPainting
        If e.RowIndex > -1 AndAlso e.ColumnIndex = 20 Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            ' xres is joined straight to the file name, so it must end with a directory separator.
            ' If the file is missing, Handled stays False and the grid paints the cell normally.
            If File.Exists(xres & "edit.png") Then
                Dim img As New Drawing.Bitmap(xres & "edit.png")
                Dim rect As New Drawing.Rectangle(Drawing.Point.Empty, e.CellBounds.Size)
                rect.Location = New Drawing.Point(e.CellBounds.Location.X + 4, e.CellBounds.Location.Y + 4)
                rect.Size = New Drawing.Size(e.CellBounds.Size.Width - 8, e.CellBounds.Size.Height - 8)
                e.Graphics.DrawImage(img, rect)
                e.Handled = True
            End If
        End If
        If e.RowIndex > -1 AndAlso e.ColumnIndex = 21 Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            If File.Exists(xres & "refresh_mini.png") Then
                Dim img As New Drawing.Bitmap(xres & "refresh_mini.png")
                Dim rect As New Drawing.Rectangle(Drawing.Point.Empty, e.CellBounds.Size)
                rect.Location = New Drawing.Point(e.CellBounds.Location.X + 4, e.CellBounds.Location.Y + 4)
                rect.Size = New Drawing.Size(e.CellBounds.Size.Width - 8, e.CellBounds.Size.Height - 8)
                e.Graphics.DrawImage(img, rect)
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub DtvPecas_KeyDown(sender As Object, e As KeyEventArgs) Handles DtvPecas.KeyDown
        If e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
        End If
    End Sub
    ''' <summary>
    ''' Builds a view from the X and Y of the two points, ignoring Z. For min (0,0) and max (100,50)
    ''' this gives width 100, height 50 and centre (50,25).
    ''' </summary>
    Private Shared Sub ZoomWin(ed As Editor, min As Autodesk.AutoCAD.Geometry.Point3d, max As Autodesk.AutoCAD.Geometry.Point3d)
        Dim minPt As Point2d = New Point2d(min.X, min.Y)
        Dim maxPt As Point2d = New Point2d(max.X, max.Y)
        Dim view As ViewTableRecord = New ViewTableRecord
        view.Height = (maxPt.Y - minPt.Y)
        view.Width = (maxPt.X - minPt.X)
        view.CenterPoint = New Point2d((minPt.X + maxPt.X) / 2, (minPt.Y + maxPt.Y) / 2)
        ed.SetCurrentView(view)
    End Sub
    ''' <summary>
    ''' Turning preview on fades the form from opaque to about 30% in steps of 0.1, and turning it
    ''' off reverses the fade. DoEvents lets the form and drawing repaint between steps.
    ''' </summary>
    Private Sub chkPreview_CheckedChanged(sender As Object, e As EventArgs) Handles chkPreview.CheckedChanged
        If chkPreview.Checked Then
            For d As Double = 1.0 To 0.3 Step -0.1
                Me.Opacity = d
                Me.Update()
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Next
        Else
            For d As Double = 0.3 To 1.0 Step 0.1
                Me.Opacity = d
                Me.Update()
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each material button repaints itself through DrawMaterial, passing itself as the target.
    ''' </summary>
    Private Sub btnPlaca_Paint(sender As Object, e As PaintEventArgs) Handles btnPlaca.Paint
        DrawMaterial(btnPlaca)
    End Sub
    Private Sub btnRevExt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevExt.Paint
        DrawMaterial(btnRevExt)
    End Sub
    Private Sub btnRevInt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevInt.Paint
        DrawMaterial(btnRevInt)
    End Sub
    Private Sub btnBorda_Paint(sender As Object, e As PaintEventArgs) Handles btnBorda.Paint
        DrawMaterial(btnBorda)
    End Sub
End Class
End Namespace
