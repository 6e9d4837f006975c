' Edits the edge tapes (fitas), the "outros" grid rows and the board materials of a piece inside
' this form, and draws a tape preview. ListaFitas is the shared state. PreencherFitas rebuilds
' CbFitas from it in list order, GetFitaCount turns a tape code into its position in that list,
' and FitasPeca uses that position to colour each edge line. The add and delete tape buttons
' change ListaFitas and then refresh the combo box. The delete button also clears the FitaSup,
' FitaInf, FitaEsq and FitaDir fields and redraws Panel1. In DtvOutros, the text in column 4
' decides whether columns 7, 9 and 10 can be edited.
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports System.Windows.Forms

Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Draws one 2-pixel line for each edge whose code is given: b1 on the top, b2 on the bottom,
    ''' b3 on the left and b4 on the right, each inset 2 pixels from the rectangle. VB compares a
    ''' string with Nothing as if it were "", so an empty code also skips its edge. For px=10,
    ''' py=20, width=100 and height=50, the b1 line runs from (12,22) to (108,22) and the b4 line
    ''' from (108,22) to (108,68). The Single coordinates are rounded to Integer by VB when each
    ''' Point is built.
    ''' </summary>
    Private Sub FitasPeca(px As Single, py As Single, width As Single, height As Single, b1 As String, b2 As String, b3 As String, b4 As String, ByRef g As Graphics)
        _pt = New Point(px, py)

        Dim w As Integer = width
        Dim h As Integer = height

        Dim p As New Pen(Brushes.Red, 2)
        Dim pt1, pt2 As Point

        If Not b1 = Nothing Then

            Dim a1 As Integer = GetFitaCount(b1)
            ' Keeps the pen in use before this edge so it can be disposed once a new pen replaces
            ' it. If the index is above 15, no branch matches, the previous pen and its colour are
            ' kept, and nothing is disposed.
            Dim pAnt = p

            ' The colour follows the code's position in ListaFitas: 0 is red, 1 is blue, and so on
            ' up to 15, which is maroon. An unknown code gets index 0, so it shares red with the
            ' first tape.
            If a1 = 0 Then
                p = New Pen(Brushes.Red, 2)
            ElseIf a1 = 1 Then
                p = New Pen(Brushes.Blue, 2)
            ElseIf a1 = 2 Then
                p = New Pen(Brushes.Green, 2)
            ElseIf a1 = 3 Then
                p = New Pen(Brushes.Yellow, 2)
            ElseIf a1 = 4 Then
                p = New Pen(Brushes.Orange, 2)
            ElseIf a1 = 5 Then
                p = New Pen(Brushes.SkyBlue, 2)
            ElseIf a1 = 6 Then
                p = New Pen(Brushes.Magenta, 2)
            ElseIf a1 = 7 Then
                p = New Pen(Brushes.Brown, 2)
            ElseIf a1 = 8 Then
                p = New Pen(Brushes.Salmon, 2)
            ElseIf a1 = 9 Then
                p = New Pen(Brushes.Olive, 2)
            ElseIf a1 = 10 Then
                p = New Pen(Brushes.MidnightBlue, 2)
            ElseIf a1 = 11 Then
                p = New Pen(Brushes.Lime, 2)
            ElseIf a1 = 12 Then
                p = New Pen(Brushes.Gold, 2)
            ElseIf a1 = 13 Then
                p = New Pen(Brushes.CadetBlue, 2)
            ElseIf a1 = 14 Then
                p = New Pen(Brushes.DarkRed, 2)
            ElseIf a1 = 15 Then
                p = New Pen(Brushes.Maroon, 2)
            End If
            If pAnt IsNot p Then pAnt.Dispose()

            ' Top edge: both ends sit at py+2, from px+2 to px+width-2.
            pt1 = New Point(px + 2, py + 2)
            pt2 = New Point(px - 2 + width, py + 2)
            g.DrawLine(p, pt1, pt2)
        End If

        If Not b2 = Nothing Then

            Dim a2 As Integer = GetFitaCount(b2)
            Dim pAnt = p

            If a2 = 0 Then
                p = New Pen(Brushes.Red, 2)
            ElseIf a2 = 1 Then
                p = New Pen(Brushes.Blue, 2)
            ElseIf a2 = 2 Then
                p = New Pen(Brushes.Green, 2)
            ElseIf a2 = 3 Then
                p = New Pen(Brushes.Yellow, 2)

            ElseIf a2 = 4 Then
                p = New Pen(Brushes.Orange, 2)
            ElseIf a2 = 5 Then
                p = New Pen(Brushes.SkyBlue, 2)
            ElseIf a2 = 6 Then
                p = New Pen(Brushes.Magenta, 2)
            ElseIf a2 = 7 Then
                p = New Pen(Brushes.Brown, 2)
            ElseIf a2 = 8 Then
                p = New Pen(Brushes.Salmon, 2)
            ElseIf a2 = 9 Then
                p = New Pen(Brushes.Olive, 2)
            ElseIf a2 = 10 Then
                p = New Pen(Brushes.MidnightBlue, 2)
            ElseIf a2 = 11 Then
                p = New Pen(Brushes.Lime, 2)
            ElseIf a2 = 12 Then
                p = New Pen(Brushes.Gold, 2)
            ElseIf a2 = 13 Then
                p = New Pen(Brushes.CadetBlue, 2)
            ElseIf a2 = 14 Then
                p = New Pen(Brushes.DarkRed, 2)
            ElseIf a2 = 15 Then
                p = New Pen(Brushes.Maroon, 2)

            End If
            If pAnt IsNot p Then pAnt.Dispose()

            ' Bottom edge at py+height-2, same horizontal span as the top edge.
            pt1 = New Point(px + 2, py - 2 + height)
            pt2 = New Point(px - 2 + width, py - 2 + height)
            g.DrawLine(p, pt1, pt2)
        End If

        If Not b3 = Nothing Then
            Dim a3 As Integer = GetFitaCount(b3)
            Dim pAnt = p

            If a3 = 0 Then
                p = New Pen(Brushes.Red, 2)
            ElseIf a3 = 1 Then
                p = New Pen(Brushes.Blue, 2)
            ElseIf a3 = 2 Then
                p = New Pen(Brushes.Green, 2)
            ElseIf a3 = 3 Then
                p = New Pen(Brushes.Yellow, 2)
            ElseIf a3 = 4 Then
                p = New Pen(Brushes.Orange, 2)
            ElseIf a3 = 5 Then
                p = New Pen(Brushes.SkyBlue, 2)
            ElseIf a3 = 6 Then
                p = New Pen(Brushes.Magenta, 2)
            ElseIf a3 = 7 Then
                p = New Pen(Brushes.Brown, 2)
            ElseIf a3 = 8 Then
                p = New Pen(Brushes.Salmon, 2)
            ElseIf a3 = 9 Then
                p = New Pen(Brushes.Olive, 2)
            ElseIf a3 = 10 Then
                p = New Pen(Brushes.MidnightBlue, 2)
            ElseIf a3 = 11 Then
                p = New Pen(Brushes.Lime, 2)
            ElseIf a3 = 12 Then
                p = New Pen(Brushes.Gold, 2)
            ElseIf a3 = 13 Then
                p = New Pen(Brushes.CadetBlue, 2)
            ElseIf a3 = 14 Then
                p = New Pen(Brushes.DarkRed, 2)
            ElseIf a3 = 15 Then
                p = New Pen(Brushes.Maroon, 2)
            End If
            If pAnt IsNot p Then pAnt.Dispose()

            ' Left edge at px+2, from py+2 down to py+height-2.
            pt1 = New Point(px + 2, py + 2)
            pt2 = New Point(px + 2, py - 2 + height)
            g.DrawLine(p, pt1, pt2)
        End If

        If Not b4 = Nothing Then
            Dim a4 As Integer = GetFitaCount(b4)
            Dim pAnt = p
            If a4 = 0 Then
                p = New Pen(Brushes.Red, 2)
            ElseIf a4 = 1 Then
                p = New Pen(Brushes.Blue, 2)
            ElseIf a4 = 2 Then
                p = New Pen(Brushes.Green, 2)
            ElseIf a4 = 3 Then
                p = New Pen(Brushes.Yellow, 2)
            ElseIf a4 = 4 Then
                p = New Pen(Brushes.Orange, 2)
            ElseIf a4 = 5 Then
                p = New Pen(Brushes.SkyBlue, 2)
            ElseIf a4 = 6 Then
                p = New Pen(Brushes.Magenta, 2)
            ElseIf a4 = 7 Then
                p = New Pen(Brushes.Brown, 2)
            ElseIf a4 = 8 Then
                p = New Pen(Brushes.Salmon, 2)
            ElseIf a4 = 9 Then
                p = New Pen(Brushes.Olive, 2)
            ElseIf a4 = 10 Then
                p = New Pen(Brushes.MidnightBlue, 2)
            ElseIf a4 = 11 Then
                p = New Pen(Brushes.Lime, 2)
            ElseIf a4 = 12 Then
                p = New Pen(Brushes.Gold, 2)
            ElseIf a4 = 13 Then
                p = New Pen(Brushes.CadetBlue, 2)
            ElseIf a4 = 14 Then
                p = New Pen(Brushes.DarkRed, 2)
            ElseIf a4 = 15 Then
                p = New Pen(Brushes.Maroon, 2)
            End If
            If pAnt IsNot p Then pAnt.Dispose()

            ' Right edge at px+width-2, same vertical span as the left edge.
            pt1 = New Point(px - 2 + width, py + 2)
            pt2 = New Point(px - 2 + width, py - 2 + height)
            g.DrawLine(p, pt1, pt2)
        End If

        ' Disposes whichever pen is current: the initial red pen if no edge was drawn, otherwise
        ' the last pen created.
        p.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the position of the first ListaFitas entry whose Codigo equals cod, or 0 when there
    ''' is none. A missing code is therefore indistinguishable from the first entry, and with
    ''' duplicate codes only the first one counts.
    ''' </summary>
    Private Function GetFitaCount(ByVal cod As String) As Integer
        Dim num As Integer = 0
        Dim index As Integer = ListaFitas.FindIndex(Function(y As Fitas)
                                                        Return y.Codigo = cod
                                                    End Function)
        If index <> -1 Then
            num = index
        Else
            num = num
        End If
        Return num
    End Function

    ''' <summary>
    ''' Rebuilds CbFitas in the same order as ListaFitas, so combo index and list index match. Each
    ''' item is " |" followed by the code, for example " |F01". Splitting that on "|" gives {" ",
    ''' "F01"}, which is how btnDeleteFita and Bcur read the code back as element 1. The first item
    ''' is selected whenever the list is not empty.
    ''' </summary>
    Private Sub PreencherFitas()
        CbFitas.Items.Clear()
        For i As Integer = 0 To ListaFitas.Count - 1
            CbFitas.Items.Add(" |" & ListaFitas.Item(i).Codigo)
        Next
        If CbFitas.Items.Count > 0 Then
            CbFitas.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Appends a row with default values and "NENHUM" in column 4, so the check below makes columns
    ''' 7, 9 and 10 of the new row read-only and dark grey.
    ''' </summary>
    Private Sub btnAddOutros_Click(sender As Object, e As EventArgs) Handles btnAddOutros.Click
        DtvOutros.Rows.Add("", "", 0, 0, "NENHUM", 0, 0, 0, 0, 0, 0)

        Dim Rindex As Integer = DtvOutros.Rows.Count - 1

        ' Rule shared with DtvOutros_CellEndEdit: columns 7, 9 and 10 can be edited only when
        ' column 4 holds FACE X, FACE Y, FACE X ESPELHADA or FACE Y ESPELHADA. Locked cells are
        ' painted DarkGray and unlocked ones WhiteSmoke, including the selection colour, so the
        ' look does not change when selected. Both copies must change together.
        If Not DtvOutros.Item(4, Rindex).Value = "FACE X" And Not DtvOutros.Item(4, Rindex).Value = "FACE Y" And Not DtvOutros.Item(4, Rindex).Value = "FACE X ESPELHADA" And Not DtvOutros.Item(4, Rindex).Value = "FACE Y ESPELHADA" Then
            DtvOutros.Item(7, Rindex).ReadOnly = True
            DtvOutros.Item(9, Rindex).ReadOnly = True
            DtvOutros.Item(10, Rindex).ReadOnly = True

            DtvOutros.Item(7, Rindex).Style.BackColor = Color.DarkGray
            DtvOutros.Item(9, Rindex).Style.BackColor = Color.DarkGray
            DtvOutros.Item(10, Rindex).Style.BackColor = Color.DarkGray

            DtvOutros.Item(7, Rindex).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(9, Rindex).Style.SelectionBackColor = Color.DarkGray
            DtvOutros.Item(10, Rindex).Style.SelectionBackColor = Color.DarkGray
        Else

            DtvOutros.Item(7, Rindex).ReadOnly = False
            DtvOutros.Item(9, Rindex).ReadOnly = False
            DtvOutros.Item(10, Rindex).ReadOnly = False

            DtvOutros.Item(7, Rindex).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(9, Rindex).Style.BackColor = Color.WhiteSmoke
            DtvOutros.Item(10, Rindex).Style.BackColor = Color.WhiteSmoke

            DtvOutros.Item(7, Rindex).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(9, Rindex).Style.SelectionBackColor = Color.WhiteSmoke
            DtvOutros.Item(10, Rindex).Style.SelectionBackColor = Color.WhiteSmoke
        End If


    End Sub

    ''' <summary>
    ''' Removes the grid's current row and does nothing when there is no current row.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnDelOutros.Click
        If DtvOutros.CurrentRow Is Nothing Then Exit Sub
        Dim i As Integer = DtvOutros.CurrentRow.Index
        DtvOutros.Rows.RemoveAt(i)
    End Sub

    ''' <summary>
    ''' Reads every row of the named table over conexão into a DataSet. It then binds that table to
    ''' each of dtv, cbx and ltx that is not Nothing; any of them may be passed as Nothing.
    ''' </summary>
    Sub PreencherListas(ByVal nometabela As String, ByVal dtv As DataGridView, ByVal cbx As ComboBox, ByVal ltx As ListBox)

        Try
            ' The table name is joined straight into the SQL text, so only letters, digits,
            ' underscore, dots and square brackets are accepted. Any other name, or Nothing,
            ' returns without loading anything.
            If nometabela Is Nothing OrElse Not Regex.IsMatch(nometabela, "^[\w\.\[\]]+$") Then Exit Sub
            Dim s As String = Nothing
            s = "SELECT * FROM " & nometabela & ""
            Dim executar As New SqlCommand(s, conexão)
            Dim dataSdapt As New SqlDataAdapter(executar)
            Dim dataS As New DataSet
            dataSdapt.Fill(dataS, nometabela)

            System.Windows.Forms.Application.DoEvents()

            If Not IsNothing(dtv) Then
                dtv.DataSource = dataS.Tables(nometabela)
                ' The grid binding needs at least three columns, because columns 1 and 2 are given
                ' fixed widths.
                dtv.Columns(1).Width = 70
                dtv.Columns(2).Width = 230

            End If

            If Not IsNothing(cbx) Then
                cbx.DataSource = dataS.Tables(nometabela)
                ' Lists show column 1 as text and use column 0 as the value, so the table's first
                ' column is the key.
                cbx.DisplayMember = dataS.Tables(nometabela).Columns(1).ColumnName
                cbx.ValueMember = dataS.Tables(nometabela).Columns(0).ColumnName
            End If

            If Not IsNothing(ltx) Then
                ltx.DataSource = dataS.Tables(nometabela)
                ltx.DisplayMember = dataS.Tables(nometabela).Columns(1).ColumnName
                ltx.ValueMember = dataS.Tables(nometabela).Columns(0).ColumnName
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here; SQL or binding errors go up to the
            ' caller.
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An empty handler for DataError stops DataGridView from showing its default error dialog for
    ''' bad cell values in DtvOutros.
    ''' </summary>
    Private Sub DtvOutros_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DtvOutros.DataError

    End Sub

    ''' <summary>
    ''' Custom paint for column 0 of data rows, used only when search.png exists under Globals.xres;
    ''' otherwise the grid paints the cell normally. It paints everything except the content, then
    ''' draws the icon and the text itself. For a cell at (0,0) that is 150×24, the icon goes at
    ''' (127,4) with size 20×16 and the text box at (4,4) with size 140×16.
    ''' </summary>
    Private Sub DtvOutros_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DtvOutros.CellPainting
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 0 Then

                e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.Focus Or DataGridViewPaintParts.SelectionBackground)

                If System.IO.File.Exists(Globals.xres & "search.png") = True Then

                    ' The bitmap and font are created on every paint of the cell and disposed
                    ' below once drawing ends.
                    Dim imagem As New Bitmap(Globals.xres & "search.png")
                    Dim fonte As New Font("Arial", 11)
                    '----------------------------   definir a imagem
                    Dim ir As New Rectangle(Point.Empty, e.CellBounds.Size)
                    ir.Location = New Point(e.CellBounds.Location.X + e.CellBounds.Width - 23, (e.CellBounds.Location.Y + 4))
                    ir.Size = New Size(20, e.CellBounds.Size.Height - 8)
                    e.Graphics.DrawImage(imagem, ir)
                    '----------------------------   definir o texto
                    Dim tr As New Rectangle(Point.Empty, e.CellBounds.Size)
                    tr.Location = New Point(e.CellBounds.Location.X + 4, (e.CellBounds.Location.Y + 4))
                    tr.Size = New Size(e.CellBounds.Size.Width - 10, e.CellBounds.Size.Height - 8)

                    ' Any paint of this column sets flagOutPreview; it is never reset here.
                    If flagOutPreview = False Then
                        flagOutPreview = True
                    End If

                    ' Line feeds are removed so multi-line values draw on one line. An empty cell
                    ' shows "Procurar..." instead.
                    If e.Value <> Nothing Then
                        Dim textorepar As String = e.Value.ToString
                        Dim texto As String = textorepar.Replace(Chr(10), "")
                        e.Graphics.DrawString(texto, fonte, Brushes.Black, tr)
                    Else
                        Dim texto As String = "Procurar..."
                        e.Graphics.DrawString(texto, fonte, Brushes.Black, tr)
                    End If

                    imagem.Dispose()
                    fonte.Dispose()

                    ' Handled stops the grid from painting the content again over the custom
                    ' drawing.
                    e.Handled = True

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the code from the selected combo item by splitting on "|" and removes the matching
    ''' entry from ListaFitas. Any edge field holding that code is cleared, so the preview no longer
    ''' refers to it. Because FitasPeca colours by list position, the tapes after the removed one
    ''' move up one place and change colour; for example, with A, B and C, removing A turns B from
    ''' blue to red.
    ''' </summary>
    Private Sub btnDeleteFita_Click(sender As Object, e As EventArgs) Handles btnDeleteFita.Click
        If CbFitas.Items.Count > 0 Then
            Dim str() As String = Nothing
            Dim cc As String = CbFitas.SelectedItem.ToString.Replace(Chr(10), "")
            str = cc.Split("|")
            If str.Count > 1 Then

                str = cc.Split("|")
                Dim val As Integer = ListaFitas.FindIndex(Function(x As Fitas)
                                                              Return x.Codigo = str(1)
                                                          End Function)
                ListaFitas.RemoveAt(val)

                If FitaSup = str(1) Then
                    FitaSup = Nothing
                End If
                If FitaInf = str(1) Then
                    FitaInf = Nothing
                End If
                If FitaEsq = str(1) Then
                    FitaEsq = Nothing
                End If
                If FitaDir = str(1) Then
                    FitaDir = Nothing
                End If

                PreencherFitas()
            End If

            ' After the rebuild, the first tape becomes Bcur, or Bcur becomes Nothing when no
            ' tapes are left, and then the 280×210 preview on Panel1 is redrawn.
            If CbFitas.Items.Count > 0 Then
                CbFitas.SelectedIndex = 0
                Dim y() As String = CbFitas.SelectedItem.ToString.Split("|")
                Bcur = y(1)
            Else
                Bcur = Nothing
            End If

            PreviewPeca(Panel1, 280, 210, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)
        End If

    End Sub

    ''' <summary>
    ''' Opens FrmPesquisa filtered with TipoMat {3, 0}. On OK, it adds the chosen code as a new
    ''' Fitas entry, with m12 from the GetMaterial call as its Descicao. Codes are not checked for
    ''' duplicates.
    ''' </summary>
    Private Sub btnAddFita_Click(sender As Object, e As EventArgs) Handles btnAddFita.Click
        Dim frm As New FrmPesquisa
        frm.TipoMat = New Integer() {3, 0}
        frm.ShowDialog()
        If frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim cod As String = Trim(frm.MatSelect)
            Dim m11, m12 As String
            m11 = Nothing
            m12 = Nothing
            Dim test1 As String = ""
            Dim test2 As String = ""
            Dim test3 As String = ""
            Dim ncod As String = cod
            Dim mat As Fitas

            GetMaterial(ncod, m12, m11, 0, 0, 0, 0, 0, 0, 0, 3, 0, test1, test2, test3, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)

            mat = New Fitas
            mat.Codigo = cod
            mat.Descicao = m12
            ListaFitas.Add(mat)
            PreencherFitas()

            ' PreencherFitas keeps the list order, so the last combo item is the tape just added,
            ' and it becomes the selection.
            If CbFitas.Items.Count > 0 Then
                CbFitas.SelectedIndex = CbFitas.Items.Count - 1
            End If
        End If


    End Sub


    ''' <summary>
    ''' Only the board button resets flagMatPreview before MatSelecionar; the two coating buttons
    ''' leave it as it is.
    ''' </summary>
    Private Sub btnPlaca_Click(sender As Object, e As EventArgs) Handles btnPlaca.Click
        flagMatPreview = False
        MatSelecionar(btnPlaca)
    End Sub

    Private Sub btnRevExt_Click(sender As Object, e As EventArgs) Handles btnRevExt.Click
        MatSelecionar(btnRevExt)
    End Sub

    Private Sub btnRevInt_Click(sender As Object, e As EventArgs) Handles btnRevInt.Click
        MatSelecionar(btnRevInt)
    End Sub


    ''' <summary>
    ''' After confirmation, clears the button's Tag, redraws the button with DrawMaterial and then
    ''' clears Chapa. The two handlers below follow the same order for the outer and inner coatings.
    ''' </summary>
    Private Sub btnDelChapa_Click(sender As Object, e As EventArgs) Handles btnDelChapa.Click
        If MsgBox("Exluir o material?", MsgBoxStyle.YesNo) = vbYes Then
            btnPlaca.Tag = Nothing
            DrawMaterial(btnPlaca)
            Chapa = Nothing
        End If
    End Sub

    Private Sub btnDelRevex_Click(sender As Object, e As EventArgs) Handles btnDelRevex.Click
        If MsgBox("Exluir o material?", MsgBoxStyle.YesNo) = vbYes Then
            btnRevExt.Tag = Nothing
            DrawMaterial(btnRevExt)
            RevestimentoExt = Nothing
        End If
    End Sub

    Private Sub btnDelRevin_Click(sender As Object, e As EventArgs) Handles btnDelRevin.Click
        If MsgBox("Exluir o material?", MsgBoxStyle.YesNo) = vbYes Then
            btnRevInt.Tag = Nothing
            DrawMaterial(btnRevInt)
            RevestimentoInt = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Entering any cell refreshes the 216×190 drilling preview on GrPreview and sets flagOutros.
    ''' </summary>
    Private Sub DtvOutros_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOutros.CellEnter

        System.Windows.Forms.Application.DoEvents()
        GrPreview.Invalidate()
        PreviewFura(GrPreview, 216, 190, Brushes.White)
        flagOutros = True
    End Sub

    ''' <summary>
    ''' Also refreshes the preview after an edit, then reapplies the column 4 rule to the edited
    ''' row, since its value in column 4 may have changed.
    ''' </summary>
    Private Sub DtvOutros_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOutros.CellEndEdit

        System.Windows.Forms.Application.DoEvents()
        GrPreview.Invalidate()
        PreviewFura(GrPreview, 216, 190, Brushes.White)
        flagOutros = True

        If Not DtvOutros.Item(4, e.RowIndex).Value = "FACE X" And Not DtvOutros.Item(4, e.RowIndex).Value = "FACE Y" And Not DtvOutros.Item(4, e.RowIndex).Value = "FACE X ESPELHADA" And Not DtvOutros.Item(4, e.RowIndex).Value = "FACE Y ESPELHADA" Then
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
End Namespace
