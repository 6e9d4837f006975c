' Manages the fita list of the material editor form and the previews that depend on it. ListaFitas
' is the shared store, CbFitas mirrors it as " |code" strings, and Bcur holds the code currently
' selected. FitasPeca draws each assigned side code (FitaSup, FitaInf, FitaEsq, FitaDir) as a
' coloured line, and the colour comes from the code's position in ListaFitas, so adding or
' removing entries recolours the others. After any change to ListaFitas, PreencherFitas rebuilds
' the combo, and the piece preview is redrawn through PreviewPeca. The DtvOutros handlers add and
' delete rows, lock columns 7, 9 and 10 unless column 4 names a face, and paint column 0 as a
' search cell.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Redraws the piece preview at a fixed 280 by 210 size with the four side codes; both sizes
    ''' are positive constants, so the guard passes on every paint.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim PLargura = 280
        Dim PCompr = 210

        If CInt(PLargura) > 0 And CInt(PCompr) > 0 Then
            PreviewPeca(Panel1, PLargura, PCompr, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)
        End If

    End Sub

    Private Sub CbFitas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbFitas.SelectedIndexChanged
        If CbFitas.Items.Count > 0 Then
            ' Items have the form " |code", so splitting on "|" yields a blank first part and the
            ' code at index 1; e.g. " |ABC" gives Bcur = "ABC".
            Dim sData = CbFitas.SelectedItem.ToString.Split("|")
            Bcur = sData(1)

            ' Looks the code up in ListaFitas to show its description; if no entry matches, the
            ' text box keeps its previous text.
            Dim fita = ListaFitas.Find(Function(c) c.Codigo = Bcur)
            If Not IsNothing(fita) Then
                txtFitaSel.Text = fita.Descicao
            End If

        Else
            ' An empty combo clears the current code and shows a placeholder.
            Bcur = Nothing
            txtFitaSel.Text = "..."
        End If
    End Sub

    ''' <summary>
    ''' Draws up to four 2-pixel lines inset 2 pixels inside the rectangle at (px, py): b1 along the
    ''' top, b2 along the bottom, b3 down the left and b4 down the right. A side is skipped when its
    ''' code is Nothing or empty, since VB treats a Nothing string as equal to an empty one. (px,
    ''' py) is also stored in the shared _pt field.
    ''' </summary>
    Private Sub FitasPeca(ByVal px As Single, py As Single, width As Single, height As Single, b1 As String, b2 As String, b3 As String, b4 As String, ByRef g As Graphics)

        _pt = New Point(px, py)
        Dim w = CInt(width)
        Dim h = CInt(height)

        ' Starting pen; it is disposed either when a side replaces it or at the end of the method.
        Dim p As New Pen(Brushes.Red, 2)

        If b1 <> Nothing Then
            Dim pAnt = p
            ' The colour is picked by the code's index in ListaFitas from 16 fixed colours for
            ' indices 0 to 15; e.g. the entry at index 2 draws green. An index above 15 matches no
            ' case, so the pen from the previous side, or the starting red, is reused.
            Select Case GetFitaCount(b1)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            ' Disposes the old pen only when a new one was made, so a reused pen stays valid for
            ' the draw below.
            If pAnt IsNot p Then pAnt.Dispose()

            ' Top edge, 2 px below py and 2 px in from each corner; with px = 10 and width = 100
            ' the line runs from x = 12 to x = 108.
            Dim p1 As New Point(px + 2, py + 2)
            Dim p2 As New Point(px - 2 + width, py + 2)

            g.DrawLine(p, p1, p2)

        End If

        If b2 <> Nothing Then
            Dim pAnt = p
            Select Case GetFitaCount(b2)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If pAnt IsNot p Then pAnt.Dispose()

            ' Bottom edge, 2 px above py + height.
            Dim p1 As New Point(px + 2, py - 2 + height)
            Dim p2 As New Point(px - 2 + width, py - 2 + height)

            g.DrawLine(p, p1, p2)

        End If

        If b3 <> Nothing Then
            Dim pAnt = p
            Select Case GetFitaCount(b3)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If pAnt IsNot p Then pAnt.Dispose()

            ' Left edge, running down 2 px inside the left side.
            Dim p1 As New Point(px + 2, py + 2)
            Dim p2 As New Point(px + 2, py - 2 + height)

            g.DrawLine(p, p1, p2)

        End If

        If b4 <> Nothing Then
            Dim pAnt = p
            Select Case GetFitaCount(b4)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If pAnt IsNot p Then pAnt.Dispose()

            ' Right edge, 2 px inside px + width.
            Dim p1 As New Point(px - 2 + width, py + 2)
            Dim p2 As New Point(px - 2 + width, py - 2 + height)

            g.DrawLine(p, p1, p2)

        End If

        ' Disposes the last pen in use; earlier ones were disposed as they were replaced.
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the zero-based position of the code in ListaFitas, or 0 when it is absent, so an
    ''' unknown code gets the same colour as the first entry. With duplicate codes the first match
    ''' wins.
    ''' </summary>
    Private Function GetFitaCount(cod As String) As Integer

        Dim result As Integer = 0

        Dim n = ListaFitas.FindIndex(Function(c) c.Codigo = cod)

        If n >= 0 Then
            result = n
        Else
            result = result
        End If

        Return result

    End Function

    Private Sub PreencherFitas()

        ' Rebuilds the combo from ListaFitas in list order, so the combo index and the list index
        ' match, and each item carries the code after the "|" that the other handlers split on.
        CbFitas.Items.Clear()

        For i = 0 To ListaFitas.Count - 1 Step 1
            CbFitas.Items.Add(" |" & ListaFitas(i).Codigo)
        Next

        If CbFitas.Items.Count > 0 Then
            ' Clearing leaves no selection, so setting index 0 raises SelectedIndexChanged, which
            ' refreshes Bcur and the description for the first entry.
            CbFitas.SelectedIndex = 0
        End If

    End Sub


    Private Sub btnAddOutros_Click(sender As Object, e As EventArgs) Handles btnAddOutros.Click

        ' The new row has blank text, zeros and "NENHUM" in column 4.
        DtvOutros.Rows.Add("", "", 0, 0, "NENHUM", 0, 0, 0, 0, 0, 0)

        Dim NumLinhas = DtvOutros.Rows.Count - 1

        ' Columns 7, 9 and 10 are editable only when column 4 holds one of the four face values;
        ' otherwise they are locked and greyed, selection colour included, so a selected locked
        ' cell still looks disabled. With the default "NENHUM", the cells of the row checked here
        ' start locked.
        If DtvOutros(4, NumLinhas).Value <> "FACE X" And DtvOutros(4, NumLinhas).Value <> "FACE Y" And DtvOutros(4, NumLinhas).Value <> "FACE X ESPELHADA" And DtvOutros(4, NumLinhas).Value <> "FACE Y ESPELHADA" Then
            DtvOutros.Item(7, NumLinhas).ReadOnly = True
            DtvOutros.Item(9, NumLinhas).ReadOnly = True
            DtvOutros.Item(10, NumLinhas).ReadOnly = True

            DtvOutros.Item(7, NumLinhas).Style.BackColor = Color.DarkGray
            DtvOutros.Item(9, NumLinhas).Style.BackColor = Color.DarkGray
            DtvOutros.Item(10, NumLinhas).Style.BackColor = Color.DarkGray

            DtvOutros.Item(7, NumLinhas).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(9, NumLinhas).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(10, NumLinhas).Style.SelectionBackColor = Color.DarkGray

        Else
            DtvOutros.Item(7, NumLinhas).ReadOnly = False
            DtvOutros.Item(9, NumLinhas).ReadOnly = False
            DtvOutros.Item(10, NumLinhas).ReadOnly = False

            DtvOutros.Item(7, NumLinhas).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(9, NumLinhas).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(10, NumLinhas).Style.BackColor = Color.WhiteSmoke

            DtvOutros.Item(7, NumLinhas).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(9, NumLinhas).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(10, NumLinhas).Style.SelectionBackColor = Color.WhiteSmoke

        End If


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnDelOutros.Click
        ' Removes the row holding the current cell, and does nothing when no cell is current.
        If DtvOutros.CurrentRow Is Nothing Then Exit Sub
        Dim index = DtvOutros.CurrentRow.Index
        DtvOutros.Rows.RemoveAt(index)
    End Sub

    Public Sub PreencherListas(nometabela As String, dtv As DataGridView, cbx As ComboBox, ltx As ListBox)

        Dim dset As DataSet
        Dim sql As String
        Dim cmd As SqlCommand
        Dim adptador As SqlDataAdapter

        Try
            ' Reads the whole named table; the same name labels the DataTable inside the DataSet,
            ' which the bindings below look up.
            sql = "SELECT * FROM " & nometabela & ""
            cmd = New SqlCommand(sql, conexão)

            adptador = New SqlDataAdapter(cmd)
            dset = New DataSet

            adptador.Fill(dset, nometabela)
            ' Lets the form process pending messages after the fill.
            System.Windows.Forms.Application.DoEvents()

            ' Each control is optional and skipped when Nothing; the grid sizing expects at least
            ' three columns.
            If Not IsNothing(dtv) Then
                dtv.DataSource = dset.Tables(nometabela)
                dtv.Columns(1).Width = 70
                dtv.Columns(2).Width = 230
            End If

            If Not IsNothing(cbx) Then
                ' Combo and list show the second column and return the first as the value; both
                ' are bound to the same DataTable, so on one form they share a currency manager
                ' and selecting in one moves the other.
                cbx.DataSource = dset.Tables(nometabela)
                cbx.DisplayMember = dset.Tables(nometabela).Columns(1).ColumnName
                cbx.ValueMember = dset.Tables(nometabela).Columns(0).ColumnName
            End If

            If Not IsNothing(ltx) Then
                ltx.DataSource = dset.Tables(nometabela)
                ltx.DisplayMember = dset.Tables(nometabela).Columns(1).ColumnName
                ltx.ValueMember = dset.Tables(nometabela).Columns(0).ColumnName
            End If


        Catch ex As System.Exception
            ' Any connection or query failure is shown with the full exception text, and the
            ' method returns without rethrowing.
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Having a handler at all keeps the grid from showing its default error dialog for bad cell
    ''' values; the body does nothing with the error.
    ''' </summary>
    Private Sub DtvOutros_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvOutros.DataError
        Dim v = IsNothing(e)
    End Sub

    Private Sub DtvOutros_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DtvOutros.CellPainting

        ' Only data cells of column 0 are custom drawn; the header row has index -1.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 0 Then
                ' Paints background, borders and selection but not the text, which is drawn below.
                e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)

                ' Without the icon file Handled stays false, so the grid paints the cell normally.
                If File.Exists(xres & "search.png") Then

                    Dim Img As New Bitmap(String.Concat(xres, "search.png"))
                    Dim f = New System.Drawing.Font("Arial", 11)

                    Dim imgSize As New Rectangle(Point.Empty, e.CellBounds.Size)
                    ' The icon sits 23 px from the right edge, 20 px wide and inset 4 px top and
                    ' bottom; for a 100 by 22 cell at (10, 30) it covers (87, 34) with size 20 by
                    ' 14.
                    imgSize.Location = New Point(e.CellBounds.Location.X + e.CellBounds.Width - 23, e.CellBounds.Location.Y + 4)
                    imgSize.Size = New Size(20, e.CellBounds.Size.Height - 8)

                    e.Graphics.DrawImage(Img, imgSize)

                    Dim txtSize As New Rectangle(Point.Empty, e.CellBounds.Size)
                    txtSize.Location = New Point(e.CellBounds.Location.X + 4, e.CellBounds.Location.Y + 4)
                    txtSize.Size = New Size(e.CellBounds.Size.Width - 10, e.CellBounds.Size.Height - 8)

                    ' Empty cells show the "Procurar..." prompt instead of a value.
                    If e.Value <> Nothing Then
                        e.Graphics.DrawString(e.Value, f, Brushes.Black, txtSize)
                    Else
                        Dim s = "Procurar..."
                        e.Graphics.DrawString(s, f, Brushes.Black, txtSize)
                    End If

                    ' The bitmap and font are loaded and freed on every paint of the cell.
                    Img.Dispose()
                    f.Dispose()

                    ' Tells the grid the cell is fully painted so it does not draw over it.
                    e.Handled = True

                End If

            End If
        End If

    End Sub

    Private Sub btnDeleteFita_Click(sender As Object, e As EventArgs) Handles btnDeleteFita.Click

        If CbFitas.Items.Count > 0 Then

            Dim QtdStr() As String = Nothing
            ' Line feeds are stripped before splitting the " |code" item, and removal runs only
            ' when a code part is present.
            Dim cod = CbFitas.SelectedItem.ToString.Replace(vbLf, "")
            QtdStr = cod.Split("|")
            If QtdStr.Count > 1 Then
                QtdStr = cod.Split("|")
                ' Removes the first entry with this code; the entries after it move down one
                ' index, so their preview colours change.
                Dim n = ListaFitas.FindIndex(Function(c) c.Codigo = QtdStr(1))
                ListaFitas.RemoveAt(n)

                ' Any side still using the removed code is cleared so the preview stops drawing
                ' it.
                If FitaSup = QtdStr(1) Then
                    FitaSup = Nothing
                End If

                If FitaInf = QtdStr(1) Then
                    FitaInf = Nothing
                End If

                If FitaEsq = QtdStr(1) Then
                    FitaEsq = Nothing
                End If

                If FitaDir = QtdStr(1) Then
                    FitaDir = Nothing
                End If

                PreencherFitas()

            End If

            Dim sData() As String

            ' Setting SelectedIndex to the index it already holds raises no change event, so Bcur
            ' is set here directly; an empty list clears it.
            If CbFitas.Items.Count > 0 Then
                CbFitas.SelectedIndex = 0
                sData = CbFitas.SelectedItem.ToString.Split("|")
                Bcur = sData(1)
            Else
                Bcur = Nothing
            End If

            Dim PLargura = 280
            Dim PCompr = 210

            ' Redraws the preview at the same fixed 280 by 210 size that Panel1_Paint uses.
            PreviewPeca(Panel1, PLargura, PCompr, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)

        End If

    End Sub

    Private Sub btnAddFita_Click(sender As Object, e As EventArgs) Handles btnAddFita.Click

        Dim FrmPesquisa As New FrmPesquisa
        ' New Integer(1) {} makes two elements, since 1 is the upper bound; only the first is set,
        ' and the second stays 0.
        FrmPesquisa.TipoMat = New Integer(1) {}
        FrmPesquisa.TipoMat(0) = 3
        FrmPesquisa.ShowDialog()

        If FrmPesquisa.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim strResult As String = Trim(FrmPesquisa.MatSelect)

            'Carrega os dados do material e preenche o registro
            Dim sql As String = Nothing
            Dim descricao As String = Nothing
            Dim preco As Double = 0
            Dim comp As Double = 0
            Dim larg As Double = 0
            Dim tipo As Integer = 0

            ' Looks up the material by code; only the description is stored with the new entry,
            ' and the other values are not used here.
            Call GetMaterial(strResult, descricao, sql, preco, comp, larg, tipo)
            Dim selFita As New Fitas With {.Codigo = strResult, .Descicao = descricao}
            ' Codes are not checked for duplicates, so the same code can be added twice, and
            ' lookups by code then find the first.
            ListaFitas.Add(selFita)

            PreencherFitas()
            ' Selects the new entry, which is last in the combo, and raises SelectedIndexChanged
            ' to set Bcur and show its description.
            If CbFitas.Items.Count > 0 Then
                CbFitas.SelectedIndex = CbFitas.Items.Count - 1
            End If

        End If


    End Sub

    ''' <summary>
    ''' The three slot buttons share MatSelecionar, each passing itself.
    ''' </summary>
    Private Sub btnPlaca_Click(sender As Object, e As EventArgs) Handles btnPlaca.Click
        MatSelecionar(btnPlaca)
    End Sub

    Private Sub btnRevExt_Click(sender As Object, e As EventArgs) Handles btnRevExt.Click
        MatSelecionar(btnRevExt)
    End Sub

    Private Sub btnRevInt_Click(sender As Object, e As EventArgs) Handles btnRevInt.Click
        MatSelecionar(btnRevInt)
    End Sub


    Private Sub btnDelChapa_Click(sender As Object, e As EventArgs) Handles btnDelChapa.Click
        ' After confirmation the button's Tag is cleared before DrawMaterial is called with it,
        ' then the Chapa field is cleared.
        Dim result As MsgBoxResult = MsgBox("Exluir o material?", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            btnPlaca.Tag = Nothing
            DrawMaterial(btnPlaca)
            Chapa = Nothing
        End If
    End Sub

    Private Sub btnDelRevex_Click(sender As Object, e As EventArgs) Handles btnDelRevex.Click
        ' Same confirm-and-clear order, for RevestimentoExt.
        Dim result As MsgBoxResult = MsgBox("Exluir o material?", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            btnRevExt.Tag = Nothing
            DrawMaterial(btnRevExt)
            RevestimentoExt = Nothing
        End If
    End Sub

    Private Sub btnDelRevin_Click(sender As Object, e As EventArgs) Handles btnDelRevin.Click
        ' Same confirm-and-clear order, for RevestimentoInt.
        Dim result As MsgBoxResult = MsgBox("Exluir o material?", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            btnRevInt.Tag = Nothing
            DrawMaterial(btnRevInt)
            RevestimentoInt = Nothing
        End If
    End Sub

    Private Sub DtvOutros_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOutros.CellEnter
        ' Entering any cell invalidates GrPreview and redraws it through PreviewFura at 320 by
        ' 250.
        GrPreview.Invalidate()
        PreviewFura(GrPreview, 320, 250, Brushes.White)
    End Sub

    'Desativar campos necessários
    Private Sub DtvOutros_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOutros.CellEndEdit

        ' Redraws the preview with the edited values before the row's lock state is updated.
        GrPreview.Invalidate()
        PreviewFura(GrPreview, 320, 250, Brushes.White)

        ' Same rule as btnAddOutros_Click, applied to the edited row: the four face values unlock
        ' columns 7, 9 and 10, and any other value locks and greys them again.
        If DtvOutros(4, e.RowIndex).Value <> "FACE X" And DtvOutros(4, e.RowIndex).Value <> "FACE Y" And DtvOutros(4, e.RowIndex).Value <> "FACE X ESPELHADA" And DtvOutros(4, e.RowIndex).Value <> "FACE Y ESPELHADA" Then
            DtvOutros.Item(7, e.RowIndex).ReadOnly = True
            DtvOutros.Item(9, e.RowIndex).ReadOnly = True
            DtvOutros.Item(10, e.RowIndex).ReadOnly = True

            DtvOutros.Item(7, e.RowIndex).Style.BackColor = Color.DarkGray
            DtvOutros.Item(9, e.RowIndex).Style.BackColor = Color.DarkGray
            DtvOutros.Item(10, e.RowIndex).Style.BackColor = Color.DarkGray

            DtvOutros.Item(7, e.RowIndex).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(9, e.RowIndex).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(10, e.RowIndex).Style.SelectionBackColor = Color.DarkGray

        Else
            DtvOutros.Item(7, e.RowIndex).ReadOnly = False
            DtvOutros.Item(9, e.RowIndex).ReadOnly = False
            DtvOutros.Item(10, e.RowIndex).ReadOnly = False

            DtvOutros.Item(7, e.RowIndex).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(9, e.RowIndex).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(10, e.RowIndex).Style.BackColor = Color.WhiteSmoke

            DtvOutros.Item(7, e.RowIndex).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(9, e.RowIndex).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(10, e.RowIndex).Style.SelectionBackColor = Color.WhiteSmoke

        End If

    End Sub


End Class
