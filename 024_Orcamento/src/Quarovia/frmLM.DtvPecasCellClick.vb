' Handles user interaction in the frmLM form: the parts grid (DtvPecas), the modules grid
' (DtvModulos), the two sheet grids, and several controls that rerun material assignment. Clicking
' a material cell opens a FrmBusca picker and writes the chosen name and its thumbnail into paired
' columns. The click also redraws the preview in column 6 and, if anything changed, sends the
' whole row to SetMatHandle and copies NewHandle back into column 5. The shared flag flagChkRotar
' is lowered while the click and key handlers run, so ChkRotar_CheckedChanged ignores checkbox
' changes they cause and reacts only to user toggles. Module description edits go both to the
' matching AutoCAD group in the drawing database and to the in-memory ListaModulos entry, and two
' text boxes filter the sheet grids by text and by the thickness of a selected row.
Imports System
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices.Group
Imports System.Drawing
Imports System.IO

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns come in image/name pairs: 7/8 for the sheet material, 9/10 and 11/12 for the two
    ''' coatings, and 13/14, 15/16, 17/18 and 19/20 for the four tapes. Clicking a name column picks
    ''' a new value, a click on column 22 sets one tape on all four tape pairs, and a click on
    ''' column 23 resets whichever pairs the rd* radio buttons select.
    ''' </summary>
    Private Sub DtvPecas_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DtvPecas.CellClick
        ' Lowered before ChkRotar is set from column 24 below, so ChkRotar_CheckedChanged skips
        ' its SetMatHandle call for that programmatic change; it is raised again at the end of the
        ' handler.
        flagChkRotar = False

        ' Header clicks have a negative row or column index and are ignored entirely, including
        ' the preview refresh further down.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            'Chamar form de outras peças, apenas quando a linha muda
            GetOutrosPeca()
            ' Handle of the piece taken from column 5. After SetMatHandle runs, column 5 is
            ' overwritten with whatever NewHandle holds at that point.
            NewHandle = DtvPecas.Item(5, e.RowIndex).Value

            ' GetSelection receives the row's handle on every cell click, even when no material
            ' ends up changing.
            GetSelection(DtvPecas.Item(5, e.RowIndex).Value)

            ' Set by any branch that changes a material; only then is the row sent to SetMatHandle
            ' at the end.
            Dim flagUpdateMat As Boolean = False

            ' Column 24 holds 1 for a rotated piece, and any other value unchecks ChkRotar.
            ' Because flagChkRotar is False here, this change does not trigger SetMatHandle.
            If DtvPecas.Item(24, e.RowIndex).Value = 1 Then ChkRotar.Checked = True Else ChkRotar.Checked = False

            'Escolha de materiais
            If e.ColumnIndex = 8 And e.RowIndex >= 0 Then
                ' Sheet material: FrmBusca opens modally with Tipo "Chapas". On OK its Material
                ' goes to column 8, and GetValor looks up the image path with index 11; the
                ' coating branches use 10 and the tape branches use 9.
                Dim f As New FrmBusca
                f.Tipo = "Chapas"
                f.modo = 1
                f.ShowDialog()
                If f.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(8, e.RowIndex).Value = f.Material
                    Dim path As String = GetValor("Chapas", DtvPecas.Item(8, e.RowIndex).Value, 11)
                    Dim oldImage As Image = TryCast(DtvPecas.Item(7, e.RowIndex).Value, Image)
                    ' A missing file falls back to the embedded placeholder My.Resources.image. An
                    ' existing file is copied through CarregarImagem, so the grid does not keep
                    ' the file open.
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(7, e.RowIndex).Value = bitmapImage
                    ' The previous thumbnail is disposed only after the cell already points at the
                    ' new bitmap, so the cell is not left referring to a disposed image.
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                    ' UpdateCellValue repaints both cells of the pair right away instead of
                    ' waiting for the grid to refresh on its own.
                    DtvPecas.UpdateCellValue(7, e.RowIndex)
                    DtvPecas.UpdateCellValue(8, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 10 And e.RowIndex >= 0 Then
                ' Outer coating: same flow as the sheet branch, with Tipo "Revestimento" and
                ' GetValor index 10, filling the 9/10 pair that rdrevext targets in the reset
                ' branch.
                Dim f2 As New FrmBusca
                f2.Tipo = "Revestimento"
                f2.modo = 1
                f2.ShowDialog()
                If f2.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(10, e.RowIndex).Value = f2.Material
                    Dim path As String = GetValor("Revestimento", DtvPecas.Item(10, e.RowIndex).Value, 10)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(9, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(9, e.RowIndex)
                    DtvPecas.UpdateCellValue(10, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 12 And e.RowIndex >= 0 Then
                ' Inner coating: identical to the outer coating branch but for the 11/12 pair,
                ' which rdrevint targets in the reset branch.
                Dim f3 As New FrmBusca
                f3.Tipo = "Revestimento"
                f3.modo = 1
                f3.ShowDialog()
                If f3.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(12, e.RowIndex).Value = f3.Material
                    Dim path As String = GetValor("Revestimento", DtvPecas.Item(12, e.RowIndex).Value, 10)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(11, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(11, e.RowIndex)
                    DtvPecas.UpdateCellValue(12, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 14 And e.RowIndex >= 0 Then
                ' The tape branches for columns 14, 16, 18 and 20 share this shape: Tipo "Fitas",
                ' GetValor index 9, and the thumbnail placed one column to the left. For example,
                ' a click on column 18 writes the name to 18 and the image to 17.
                Dim f4 As New FrmBusca
                f4.Tipo = "Fitas"
                f4.modo = 1
                f4.ShowDialog()
                If f4.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(14, e.RowIndex).Value = f4.Material
                    Dim path As String = GetValor("Fitas", DtvPecas.Item(14, e.RowIndex).Value, 9)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(13, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(13, e.RowIndex)
                    DtvPecas.UpdateCellValue(14, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 16 And e.RowIndex >= 0 Then
                Dim f5 As New FrmBusca
                f5.Tipo = "Fitas"
                f5.modo = 1
                f5.ShowDialog()
                If f5.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(16, e.RowIndex).Value = f5.Material
                    Dim path As String = GetValor("Fitas", DtvPecas.Item(16, e.RowIndex).Value, 9)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(15, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(15, e.RowIndex)
                    DtvPecas.UpdateCellValue(16, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 18 And e.RowIndex >= 0 Then
                Dim f6 As New FrmBusca
                f6.Tipo = "Fitas"
                f6.modo = 1
                f6.ShowDialog()
                If f6.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(18, e.RowIndex).Value = f6.Material
                    Dim path As String = GetValor("Fitas", DtvPecas.Item(18, e.RowIndex).Value, 9)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(17, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(17, e.RowIndex)
                    DtvPecas.UpdateCellValue(18, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            If e.ColumnIndex = 20 And e.RowIndex >= 0 Then
                ' Last tape pair, 19/20; its name column is the fourth argument of GetPreview
                ' below.
                Dim f7 As New FrmBusca
                f7.Tipo = "Fitas"
                f7.modo = 1
                f7.ShowDialog()
                If f7.DialogResult = DialogResult.OK Then
                    DtvPecas.Item(20, e.RowIndex).Value = f7.Material
                    Dim path As String = GetValor("Fitas", DtvPecas.Item(20, e.RowIndex).Value, 9)
                    Dim bitmapImage As Bitmap = If(File.Exists(path), CarregarImagem(path), My.Resources.image)
                    DtvPecas.Item(19, e.RowIndex).Value = bitmapImage
                    DtvPecas.UpdateCellValue(19, e.RowIndex)
                    DtvPecas.UpdateCellValue(20, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            ' Reset: each checked rd* radio button is handled independently, and each gets the
            ' same image and the same path value written into its image/name pair.
            If e.ColumnIndex = 23 And e.RowIndex >= 0 Then
                Dim path As String = ""
                ' Created once and assigned to every reset image cell, so all reset pairs share
                ' one Bitmap instance.
                Dim bitmapImage As Bitmap = If(File.Exists(path), Bitmap.FromFile(path), My.Resources.image)
                If rdrevext.Checked = True Then
                    DtvPecas.Item(9, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(10, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(9, e.RowIndex)
                    DtvPecas.UpdateCellValue(10, e.RowIndex)
                    flagUpdateMat = True
                End If
                If rdrevint.Checked = True Then
                    DtvPecas.Item(11, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(12, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(11, e.RowIndex)
                    DtvPecas.UpdateCellValue(12, e.RowIndex)
                    flagUpdateMat = True
                End If

                If rdfitaci.Checked = True Then
                    DtvPecas.Item(13, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(14, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(13, e.RowIndex)
                    DtvPecas.UpdateCellValue(14, e.RowIndex)
                    flagUpdateMat = True
                End If
                If rdfitaba.Checked = True Then
                    DtvPecas.Item(15, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(16, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(15, e.RowIndex)
                    DtvPecas.UpdateCellValue(16, e.RowIndex)
                    flagUpdateMat = True
                End If
                If rdfitesq.Checked = True Then
                    DtvPecas.Item(17, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(18, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(17, e.RowIndex)
                    DtvPecas.UpdateCellValue(18, e.RowIndex)
                    flagUpdateMat = True
                End If
                If rdfitdir.Checked = True Then
                    DtvPecas.Item(19, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(20, e.RowIndex).Value = path
                    DtvPecas.UpdateCellValue(19, e.RowIndex)
                    DtvPecas.UpdateCellValue(20, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If

            ' Applies a single FrmBusca pick to all four tape pairs, 13/14 through 19/20. nomeMat
            ' and pathFita are only used inside the OK branch.
            If e.ColumnIndex = 22 And e.RowIndex >= 0 Then
                Dim f8 As New FrmBusca
                Dim nomeMat As String = ""
                Dim pathFita As String = Nothing
                f8.Tipo = "Fitas"
                f8.modo = 1
                f8.ShowDialog()
                If f8.DialogResult = DialogResult.OK Then
                    nomeMat = f8.Material
                    pathFita = GetValor("Fitas", f8.Material, 9)
                    Dim bitmapImage As Bitmap = If(File.Exists(pathFita), CarregarImagem(pathFita), My.Resources.image)
                    ' The same bitmap object is placed in all four tape image cells.
                    DtvPecas.Item(13, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(14, e.RowIndex).Value = nomeMat
                    DtvPecas.UpdateCellValue(13, e.RowIndex)
                    DtvPecas.UpdateCellValue(14, e.RowIndex)
                    flagUpdateMat = True

                    DtvPecas.Item(15, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(16, e.RowIndex).Value = nomeMat
                    DtvPecas.UpdateCellValue(15, e.RowIndex)
                    DtvPecas.UpdateCellValue(16, e.RowIndex)
                    flagUpdateMat = True

                    DtvPecas.Item(17, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(18, e.RowIndex).Value = nomeMat
                    DtvPecas.UpdateCellValue(17, e.RowIndex)
                    DtvPecas.UpdateCellValue(18, e.RowIndex)
                    flagUpdateMat = True

                    DtvPecas.Item(19, e.RowIndex).Value = bitmapImage
                    DtvPecas.Item(20, e.RowIndex).Value = nomeMat
                    DtvPecas.UpdateCellValue(19, e.RowIndex)
                    DtvPecas.UpdateCellValue(20, e.RowIndex)
                    flagUpdateMat = True
                End If
            End If
            Dim bmp As Bitmap
            ' GetPreview receives the four tape names from columns 14, 16, 18 and 20, and its
            ' bitmap goes to column 6. This runs on every non-header click, whether or not a
            ' picker was confirmed.
            bmp = GetPreview(DtvPecas.Item(14, e.RowIndex).Value, DtvPecas.Item(16, e.RowIndex).Value, DtvPecas.Item(18, e.RowIndex).Value, DtvPecas.Item(20, e.RowIndex).Value)
            DtvPecas.Item(6, e.RowIndex).Value = bmp

            If flagUpdateMat = True Then
                ' The argument list is the current module's code and description from DtvModulos,
                ' plus the piece's handle, columns 0 and 1, all seven material names, and columns
                ' 21 and 25. The rotation flag is computed as column 24 = 1.
                SetMatHandle(DtvPecas.Item(5, e.RowIndex).Value, DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value, DtvPecas.Item(0, e.RowIndex).Value, DtvPecas.Item(1, e.RowIndex).Value, DtvModulos.Item(1, DtvModulos.CurrentRow.Index).Value,
                             DtvPecas.Item(8, e.RowIndex).Value, DtvPecas.Item(10, e.RowIndex).Value, DtvPecas.Item(12, e.RowIndex).Value, DtvPecas.Item(14, e.RowIndex).Value,
                             DtvPecas.Item(16, e.RowIndex).Value, DtvPecas.Item(18, e.RowIndex).Value, DtvPecas.Item(20, e.RowIndex).Value, DtvPecas.Item(21, e.RowIndex).Value,
                             DtvPecas.Item(25, e.RowIndex).Value, DtvPecas.Item(24, e.RowIndex).Value = 1, False)
                ' Keeps column 5 equal to NewHandle after the update, and repaints the cell so the
                ' grid shows it.
                DtvPecas.Item(5, e.RowIndex).Value = NewHandle
                DtvPecas.UpdateCellValue(5, e.RowIndex)
            End If
        End If
        ' Restored at the end so later user clicks on ChkRotar are processed again.
        flagChkRotar = True
    End Sub


    ''' <summary>
    ''' Image.FromFile keeps the file locked while the Image lives. Copying it into a new Bitmap and
    ''' disposing the original inside Using releases the file, so image files shown in the grid can
    ''' still be replaced on disk.
    ''' </summary>
    Private Shared Function CarregarImagem(ByVal caminho As String) As Bitmap
        Using img As Image = Image.FromFile(caminho)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>
    ''' Only edits in column 1 of a piece row are saved. It sends the same argument list as the
    ''' click handler to SetMatHandle, but does not copy NewHandle back into column 5.
    ''' </summary>
    Private Sub DtvPecas_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DtvPecas.CellEndEdit
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            SetMatHandle(DtvPecas.Item(5, e.RowIndex).Value, DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value, DtvPecas.Item(0, e.RowIndex).Value, DtvPecas.Item(1, e.RowIndex).Value, DtvModulos.Item(1, DtvModulos.CurrentRow.Index).Value,
                            DtvPecas.Item(8, e.RowIndex).Value, DtvPecas.Item(10, e.RowIndex).Value, DtvPecas.Item(12, e.RowIndex).Value, DtvPecas.Item(14, e.RowIndex).Value,
                            DtvPecas.Item(16, e.RowIndex).Value, DtvPecas.Item(18, e.RowIndex).Value, DtvPecas.Item(20, e.RowIndex).Value, DtvPecas.Item(21, e.RowIndex).Value,
                            DtvPecas.Item(25, e.RowIndex).Value, DtvPecas.Item(24, e.RowIndex).Value = 1, False)
        End If
    End Sub

    ''' <summary>
    ''' Column 0 of a module row is the key into both the drawing's group dictionary and
    ''' ListaModulos, and column 1 holds the text written as the description.
    ''' </summary>
    Private Sub DtvModulos_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DtvModulos.CellEndEdit
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then

            'Mostrar desenho do Modulo corrente
            Using t As Transaction = db.TransactionManager.StartTransaction()
                Dim grupo As Group = Nothing
                ' The dictionary is opened for write in this transaction; the group itself is
                ' opened for read and upgraded just before its Description changes.
                Dim grpDict As DBDictionary = t.GetObject(db.GroupDictionaryId, OpenMode.ForWrite)
                Try
                    ' Any AutoCAD exception in this block is caught and its message shown. It skips the
                    ' remaining steps, including the ListaModulos update, and the transaction is
                    ' still committed.
                    grupo = t.GetObject(grpDict.Item(DtvModulos.Item(0, e.RowIndex).Value), OpenMode.ForRead)
                    If Not IsDBNull(grupo) Then
                        grupo.UpgradeOpen()
                        grupo.Description = DtvModulos.Item(1, e.RowIndex).Value
                    End If
                    ' Keeps ListaModulos in step with the drawing. If no entry has this Codigo,
                    ' only the group changes.
                    Dim mod_find As Modulos = ListaModulos.Find(Function(p) p.Codigo = DtvModulos.Item(0, e.RowIndex).Value)
                    If Not IsNothing(mod_find) Then
                        mod_find.Descricao = DtvModulos.Item(1, e.RowIndex).Value
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    MessageBox.Show(ex.Message)
                End Try
                t.Commit()
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Wired to KeyUp, so after Up (38), Down (40) or Enter (13) the grid has already moved
    ''' CurrentRow. The handler then refreshes the other-pieces form and selects the handle of the
    ''' new current row, with flagChkRotar lowered around the work.
    ''' </summary>
    Private Sub DtvPecas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtvPecas.KeyUp
        flagChkRotar = False
        If e.KeyValue = 38 Or e.KeyValue = 40 Or e.KeyValue = 13 Then
            'Chamar form de outras peças, apenas quando a linha muda
            GetOutrosPeca()
            GetSelection(DtvPecas.Item(5, DtvPecas.CurrentRow.Index).Value)
        End If
        flagChkRotar = True
    End Sub

    ''' <summary>
    ''' Filters DtvChapasEst by the text of TextBox1 and by the thickness of the row selected in
    ''' DtvEstrutura.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim Filtro As Integer
        Dim eTestar As Double
        Dim i, j As Integer
        Dim filter, palavra As String
        Dim style As DataGridViewImageCell
        Dim novaLinha As DataGridViewRow
        Dim Thickness, ThicknessFilter As Double

        i = DtvChapasEst.Rows.Count - 1
        ' determinar que esteja filtrando...  
        Filtro = DtvEstrutura.CurrentRow.Index
        ThicknessFilter = DtvEstrutura.Item(0, Filtro).Value
        ' The selected thickness is scaled by 10 before comparison with column 5 of the sheet
        ' grid. For example, 1.8 becomes 18, and only rows whose column 5 rounds to 18.00 can be
        ' shown.
        ThicknessFilter = ThicknessFilter * 10
        j = i
        filter = Nothing
        palavra = Nothing
        style = New DataGridViewImageCell()
        If TextBox1.Text <> "" Then
            ' When there is text, every row is hidden first, counting down from the last one, and
            ' then the matching rows are shown again.
            For j = i To 0 Step -1
                DtvChapasEst.Rows(j).Visible = False
            Next
            i = 0
            j = 0
            While j <> DtvChapasEst.Rows.Count
                For i = 0 To DtvChapasEst.ColumnCount - 1
                    If IsDBNull(DtvChapasEst.Item(i, j).Value) = False Then
                        ' Image cells are skipped by comparing each cell's edit type with that of
                        ' a fresh DataGridViewImageCell; DBNull cells are skipped just above.
                        If DtvChapasEst.Rows(j).Cells(i).EditType <> style.EditType Then
                            Thickness = DtvChapasEst.Item(5, j).Value
                            ' Both the cell text and the search text are trimmed and lowercased,
                            ' so the match is a case-insensitive substring test: for example,
                            ' "MDF" finds "mdf branco".
                            filter = LCase(LTrim(RTrim(DtvChapasEst.Item(i, j).Value)))
                            palavra = LCase(LTrim(RTrim(TextBox1.Text)))
                            If filter.Contains(palavra) And Math.Round(Thickness, 2) = Math.Round(ThicknessFilter, 2) Then
                                DtvChapasEst.Rows(j).Visible = True
                                ' One matching column is enough to show the row, so the rest of
                                ' that row's columns are not checked.
                                Exit For
                            End If
                        End If
                    End If
                Next i
                i = 0
                j = j + 1
            End While
        Else
            ' With empty text, rows whose thickness matches are made visible; this branch does not
            ' hide any row.
            For Each novaLinha In DtvChapasEst.Rows
                eTestar = novaLinha.Cells(5).Value
                'Ocultar se text1 for nulo, se não, mostrar apenas resultados filtrados
                If Math.Round(eTestar, 2) = Math.Round(ThicknessFilter, 2) Then
                    DtvChapasEst.Rows(novaLinha.Index).Visible = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1_TextChanged, applied to DtvChapasFre with the thickness taken from
    ''' the selected row of DtvFrentes.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Dim Filtro As Integer
        Dim eTestar As Double
        Dim i, j As Integer
        Dim filter, palavra As String
        Dim style As DataGridViewImageCell
        Dim novaLinha As DataGridViewRow
        Dim Thickness, ThicknessFilter As Double

        i = DtvChapasFre.Rows.Count - 1
        ' determinar que esteja filtrando...  
        Filtro = DtvFrentes.CurrentRow.Index
        ThicknessFilter = DtvFrentes.Item(0, Filtro).Value
        ThicknessFilter = ThicknessFilter * 10
        j = i
        filter = Nothing
        palavra = Nothing
        style = New DataGridViewImageCell()
        If TextBox2.Text <> "" Then
            For j = i To 0 Step -1
                DtvChapasFre.Rows(j).Visible = False
            Next
            i = 0
            j = 0
            While j <> DtvChapasFre.Rows.Count
                For i = 0 To DtvChapasFre.ColumnCount - 1
                    If IsDBNull(DtvChapasFre.Item(i, j).Value) = False Then
                        If DtvChapasFre.Rows(j).Cells(i).EditType <> style.EditType Then
                            Thickness = DtvChapasFre.Item(5, j).Value
                            filter = LCase(LTrim(RTrim(DtvChapasFre.Item(i, j).Value)))
                            palavra = LCase(LTrim(RTrim(TextBox2.Text)))
                            If filter.ToString().Contains(palavra) And Math.Round(Thickness, 2) = Math.Round(ThicknessFilter, 2) Then
                                DtvChapasFre.Rows(j).Visible = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                i = 0
                j = j + 1
            End While
        Else
            For Each novaLinha In DtvChapasFre.Rows
                eTestar = novaLinha.Cells(5).Value
                'Ocultar se text2 for nulo, se não, mostrar apenas resultados filtrados
                If Math.Round(eTestar, 2) = Math.Round(ThicknessFilter, 2) Then
                    DtvChapasFre.Rows(novaLinha.Index).Visible = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Acts only when flagChkRotar is True, which the click and key handlers clear while they set
    ''' the box themselves. A user toggle sends the current piece row to SetMatHandle with the new
    ''' rotation and stores 1 or 0 in column 24, the value the click handler reads back.
    ''' </summary>
    Private Sub ChkRotar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRotar.CheckedChanged
        If flagChkRotar = True Then
            Dim ln As Integer
            ln = DtvPecas.CurrentRow.Index
            If ChkRotar.Checked = True Then

                SetMatHandle(DtvPecas.Item(5, ln).Value, DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value, DtvPecas.Item(0, ln).Value, DtvPecas.Item(1, ln).Value, DtvModulos.Item(1, DtvModulos.CurrentRow.Index).Value,
                             DtvPecas.Item(8, ln).Value, DtvPecas.Item(10, ln).Value, DtvPecas.Item(12, ln).Value, DtvPecas.Item(14, ln).Value,
                             DtvPecas.Item(16, ln).Value, DtvPecas.Item(18, ln).Value, DtvPecas.Item(20, ln).Value, DtvPecas.Item(21, ln).Value,
                             DtvPecas.Item(25, ln).Value, True, False) 'CHKROTAR.Checked=true
                DtvPecas.Item(24, ln).Value = 1
            Else
                SetMatHandle(DtvPecas.Item(5, ln).Value, DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value, DtvPecas.Item(0, ln).Value, DtvPecas.Item(1, ln).Value, DtvModulos.Item(1, DtvModulos.CurrentRow.Index).Value,
                              DtvPecas.Item(8, ln).Value, DtvPecas.Item(10, ln).Value, DtvPecas.Item(12, ln).Value, DtvPecas.Item(14, ln).Value,
                              DtvPecas.Item(16, ln).Value, DtvPecas.Item(18, ln).Value, DtvPecas.Item(20, ln).Value, DtvPecas.Item(21, ln).Value,
                              DtvPecas.Item(25, ln).Value, False, False) 'CHKROTAR.Checked=false
                DtvPecas.Item(24, ln).Value = 0
            End If
        End If
    End Sub

    Private Sub chkPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreview.CheckedChanged
        If chkPreview.Checked Then
            ' Fades the form from full opacity down to 0.3 in steps of 0.1 while the preview is
            ' on, and back up when it is off. Update and DoEvents make each step paint before the
            ' next one.
            For a = 1 To 0.3 Step -0.1
                Me.Opacity = a
                Me.Update()
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Next
        Else
            For a = 0.3 To 1 Step 0.1
                Me.Opacity = a
                Me.Update()
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows FrmLoading modally with mo set to 1, then replaces this form: it is hidden, a new
    ''' frmLM is created and has AddListas(False) called on it, and this instance is disposed.
    ''' </summary>
    Private Sub btnUpdate2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate2.Click
        Dim f As New FrmLoading
        f.LbCarregando.Text = "Restaurando informações..."
        f.mo = 1
        f.ShowDialog()
        f.Dispose()
        Me.Hide()
        Dim f2 As New frmLM
        f2.AddListas(False)
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' This handler and the four below it all call SetMatEstruturas, so a change to any of these
    ''' five controls runs the same routine.
    ''' </summary>
    Private Sub cbrevex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbrevex.SelectedIndexChanged
        SetMatEstruturas()
    End Sub

    Private Sub cbrevin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbrevin.SelectedIndexChanged
        SetMatEstruturas()
    End Sub

    Private Sub Cbfitas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbfitas.SelectedIndexChanged
        SetMatEstruturas()
    End Sub

    Private Sub ChkBordas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBordas.CheckedChanged
        SetMatEstruturas()
    End Sub

    Private Sub CbBordaFrontal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbBordaFrontal.SelectedIndexChanged
        SetMatEstruturas()
    End Sub

End Class
End Namespace
