' Renders two printed reports of the form through PrintPage handlers: a cost list taken from
' DtvCustos, and a per-module component list taken from DtvMod and ListaModulos. Each call draws
' one page: the logo, a dated city line, a centred title, the order/date/user/project block, a
' company footer with the page number, and then as many table rows as fit. Progress lives in
' form-level counters that persist between calls: LinhaAtual, paginaatual and soma for costs, and
' LinhaModAtual, LinhaVetor and LinhaAtual for modules. Setting e.HasMorePages asks the
' PrintDocument to call again. Neither handler resets these counters at its start, so they must
' hold their starting values when a job begins.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws one page of the cost table, resuming at row LinhaAtual of DtvCustos. The first loop
    ''' pass only draws the column headers; each later pass prints one row until the page fills or
    ''' the rows run out, and then the total is added.
    ''' </summary>
    Sub pdRel_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Try

            Dim municipio = Globals.municipio
            ' Captured once so the closing block can tell whether this page consumed the last row.
            Dim total_linhas As Integer = DtvCustos.Rows.Count

            Dim tb As Integer

            Dim _Str As String = Nothing 'Store a line
            Dim aStr() As String = Nothing 'Will hold Split string() array
            Dim LineCount As Single = 0 '= 60 'Used to count lines
            Dim x As Single = 0 ' Used to index Array
            Dim iChars As Integer 'Used to know how many characters can
            'Fit in one line


            'Startng left hand margin
            Dim left As Single = e.MarginBounds.Left - 80
            'Starting top margin
            Dim top As Single = e.MarginBounds.Top + 100
            'Starting right hand margin
            Dim right As Single = e.MarginBounds.Right - 80
            'starting Botton margin 'used to know if we are at the end of the page
            Dim bottom As Single = e.MarginBounds.Bottom

            Dim _P1 As New Pen(Color.Black, 1)
            Dim _Font As Font
            Dim F11 As New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim F1 As New Font("Arial", 12, FontStyle.Bold)
            Dim F2 As New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim F3 As New Font("Arial", 9)
            Dim F4 As New Font("Arial Narrow", 9)

            Dim pagina As Integer = 0
            Dim lista As List(Of Modulos)
            Dim Componentes As List(Of Componentes)

            Dim distY As Integer = 10
            Dim distX As Integer = 20
            ' The logo is optional, and a missing file leaves the top-left box empty. The image is
            ' disposed right after drawing, which releases the file that Image.FromFile keeps
            ' open.
            If System.IO.File.Exists(Globals.logo) Then
                Dim rec As New Rectangle(distX, distY, 250, 60)
                Dim p As New Point(distX, distY)
                Using logoImg As Image = Image.FromFile(Globals.logo)
                    e.Graphics.DrawImage(logoImg, rec)
                End Using
            End If


            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Far
            Dim recf As New Rectangle(distX + 300, 60, 480, 34)
            ' MonthName follows the current culture, so the month is spelled in the user's
            ' language. The text is right-aligned inside a 480-wide box starting at x 320.
            e.Graphics.DrawString(municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & " de  " & Date.Now.Year.ToString, F4, Brushes.Black, recf, sf)


            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            ' PageBounds.Width / 2 is a Double converted back to Integer; for an 850-wide page,
            ' the 300-wide title box starts at 20 + 425 - 150 = 295.
            recf = New Rectangle(distX + e.PageBounds.Width / 2 - 150, distY, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, F1, Brushes.Black, recf, sf)


            distY += 10

            'Se a pagina for a primeira 


            If paginaatual = 1 Then
                distY += 80
                If TxtPedido.Text <> "" Then
                    e.Graphics.DrawString("Pedido: ", F11, Brushes.Black, distX, distY, New StringFormat)
                    e.Graphics.DrawString(TxtPedido.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)
                    distY += 17
                End If


                e.Graphics.DrawString("Data: ", F11, Brushes.Black, distX, distY, New StringFormat)
                e.Graphics.DrawString(LbData.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)


                ' In VB a string compared with Nothing equals the empty string, so an empty seller
                ' label also skips the Usuário line and its 17-unit step.
                If LbVendedor.Text <> Nothing Then
                    distY += 17
                    e.Graphics.DrawString("Usuário: ", F11, Brushes.Black, distX, distY, New StringFormat)
                    e.Graphics.DrawString(LbVendedor.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)
                End If


                distY += 17
                e.Graphics.DrawString("Projeto: ", F11, Brushes.Black, distX, distY, New StringFormat)

                e.Graphics.DrawString(lbProjeto.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)

            End If


            sf = New StringFormat
            sf.Alignment = StringAlignment.Center

            ' The footer sits 30 units below the bottom margin. With 100-unit margins on an
            ' 1100-high page, its rule and text rows fall at 1030, 1047 and 1064, below the region
            ' the row loop fills.
            bottom += 30
            Dim tam1 As New Size(600, 17)
            e.Graphics.DrawLine(_P1, distX, bottom, distX + 780, bottom)
            ' Centres a 600-wide box: on an 850-wide page its left edge is 425 - 300 = 125.
            Dim rf As New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(nomeemp, F3, Brushes.Black, rf, sf)
            bottom += 17
            rf = New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(endemp & ", " & numero & " - " & municipio & " - " & uf, F3, Brushes.Black, rf, sf)
            bottom += 17
            rf = New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(telemp & " - " & emailemp, F3, Brushes.Black, rf, sf)
            ' The page number shares the third footer row, placed at x 720.
            e.Graphics.DrawString("Pagina : " & paginaatual, F3, Brushes.Black, distX + 700, bottom, New StringFormat)

            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center

            Dim imgzoom As Image = Nothing
            Dim rec2 As Integer = 1
            Dim codigo As String = Nothing
            ' Marks whether this call has drawn the column headers yet; it is local, so every page
            ' redraws them.
            Dim primeiro As Boolean = False

            While LinhaAtual < DtvCustos.Rows.Count
                If primeiro = False Then
                    primeiro = True
                    ' On a resumed page LinhaAtual is above 1 and LineCount, fresh at 0 on each
                    ' call, becomes 105. Otherwise the table starts 35 below the info block; for
                    ' example, distY 151 puts the headers at 186.
                    If LinhaAtual > 1 Then
                        LineCount += 105
                    Else
                        LineCount = distY + 35
                    End If

                    rec2 = 1
                    distY = LineCount
                    e.Graphics.DrawString("Item", F11, Brushes.Black, distX, distY, New StringFormat)
                    e.Graphics.DrawString("Desrição", F11, Brushes.Black, distX + 50, distY, New StringFormat)
                    e.Graphics.DrawString("Qtde", F11, Brushes.Black, distX + 560, distY, New StringFormat)

                    e.Graphics.DrawString("Valor", F11, Brushes.Black, distX + 700, distY, New StringFormat)


                    ' Two rules 20 apart frame the band under the headers: with headers at 186,
                    ' the rules fall at 206 and 226 and the first row starts at 229.
                    distY += 20
                    e.Graphics.DrawLine(_P1, distX, distY, distX + 780, distY)
                    distY += 20
                    e.Graphics.DrawLine(_P1, distX, distY, distX + 780, distY)
                    LineCount = distY + 3

                Else
                    ' The first row keeps LineCount where the header set it and only bumps distY.
                    ' Each later row moves 25 down, so in the example rows run at 229, 254, 279.
                    If rec2 > 1 Then
                        LineCount += 25
                    Else
                        distY = distY + 25
                    End If

                    Dim _P2 As New Pen(Brushes.Black, 1)
                    _P2.DashStyle = Drawing2D.DashStyle.Dot
                    recf = New Rectangle(distX, LineCount, 50, 25)
                    ' Columns 0, 2, 3 and 4 of the grid fill item, description, quantity and
                    ' value; column 1 is not printed.
                    e.Graphics.DrawString(DtvCustos(0, LinhaAtual).Value, F4, Brushes.Black, recf, sf)
                    recf = New Rectangle(distX + 50, LineCount, 320, 25)
                    e.Graphics.DrawString(DtvCustos(2, LinhaAtual).Value, F4, Brushes.Black, recf, sf)
                    ' A dotted rule at the left edge of each column after the first separates the
                    ' cells.
                    e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))
                    recf = New Rectangle(distX + 560, LineCount, 80, 25)
                    e.Graphics.DrawString(DtvCustos(3, LinhaAtual).Value, F4, Brushes.Black, recf, sf)
                    e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))

                    recf = New Rectangle(distX + 700, LineCount, 80, 25)
                    e.Graphics.DrawString("R$ " & DtvCustos(4, LinhaAtual).Value, F4, Brushes.Black, recf, sf)
                    e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))

                    rec2 += 1
                    LinhaAtual += 1 'Add another line to the line count, this way we will know when to stop printing

                    'If we reach the bottom margin of the page, stop printing
                    'e.HasMorePages will tell the printing module whether another PrintPage event should be fired

                    If LineCount + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        Globals.printpages = paginaatual

                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If
            End While

            ' Reached only when the loop ran out of rows. With no rows at all LineCount is still
            ' 0, so this block is drawn near the top of the page.
            If LinhaAtual = total_linhas Then
                LineCount += 35
                ' soma is a field that is set but not cleared here, so the total is drawn only
                ' while it is still False; it must be False when the job starts.
                If soma = False Then
                    e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                    e.Graphics.DrawString("Total: ", F11, Brushes.Black, distX + 610, LineCount + 3, New StringFormat)
                    e.Graphics.DrawString(lbValorTotalCustos.Text & "", F11, Brushes.Black, distX + 700, LineCount + 3, New StringFormat)


                    soma = True
                End If
                LineCount += 25
                ' HasMorePages is left at its default False, which ends the print job after this
                ' page.
                e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                LineCount += 30

            End If


        Catch ex As Exception
            ' Any exception is reported with its stack trace; no further page is requested, so
            ' printing stops.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Draws one page of the module report. For each DtvMod row from LinhaModAtual, it prints the
    ''' module code and description, the module's matching components in a table, and then the
    ''' module total. LinhaVetor and LinhaAtual let a module whose components overflow the page
    ''' continue on the next one.
    ''' </summary>
    Sub pdModulos_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Try

            Dim municipio = Globals.municipio
            Dim total_linhas As Integer = DtvMod.Rows.Count
            Dim id As Integer = 0
            Dim tb As Integer

            Dim _Str As String = Nothing 'Store a line
            Dim aStr() As String = Nothing 'Will hold Split string() array
            Dim LineCount As Single = 0 '= 60 'Used to count lines
            Dim x As Single = 0 ' Used to index Array
            Dim iChars As Integer 'Used to know how many characters can
            'Fit in one line


            'Startng left hand margin
            Dim left As Single = e.MarginBounds.Left - 80
            'Starting top margin
            Dim top As Single = e.MarginBounds.Top + 100
            'Starting right hand margin
            Dim right As Single = e.MarginBounds.Right - 80
            'starting Botton margin 'used to know if we are at the end of the page
            Dim bottom As Single = e.MarginBounds.Bottom

            ' The Using block disposes the pen and fonts on every exit, including the Exit Sub at
            ' a page break and the Catch path.
            Using _P1 As New Pen(Color.Black, 1),
                  F11 As New Font("Arial Narrow", 9, FontStyle.Bold),
                  F1 As New Font("Arial", 12, FontStyle.Bold),
                  F2 As New Font("Arial Narrow", 10, FontStyle.Bold),
                  F3 As New Font("Arial", 9),
                  F4 As New Font("Arial Narrow", 8)
            Dim _Font As Font

            Dim pagina As Integer = 0
            Dim lista As List(Of Modulos)
            Dim Componentes As List(Of Componentes)

            Dim distY As Integer = 10
            Dim distX As Integer = 20
            If System.IO.File.Exists(Globals.logo) Then
                Dim rec As New Rectangle(distX, distY, 250, 60)
                Dim p As New Point(distX, distY)
                Using logoImg As Image = Image.FromFile(Globals.logo)
                    e.Graphics.DrawImage(logoImg, rec)
                End Using
            End If

            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Far
            Dim recf As New Rectangle(distX + 300, 60, 480, 34)
            e.Graphics.DrawString(municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & " de  " & Date.Now.Year.ToString, F4, Brushes.Black, recf, sf)


            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            recf = New Rectangle(distX + e.PageBounds.Width / 2 - 150, distY, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, F1, Brushes.Black, recf, sf)

            ' Unlike the cost report, this report draws the order, date, user and project block on
            ' every page.
            distY += 10

            distY += 80
            If TxtPedido.Text <> "" Then
                e.Graphics.DrawString("Pedido: ", F11, Brushes.Black, distX, distY, New StringFormat)
                e.Graphics.DrawString(TxtPedido.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)
                distY += 17
            End If


            e.Graphics.DrawString("Data: ", F11, Brushes.Black, distX, distY, New StringFormat)
            e.Graphics.DrawString(LbData.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)


            If LbVendedor.Text <> Nothing Then
                distY += 17
                e.Graphics.DrawString("Usuário: ", F11, Brushes.Black, distX, distY, New StringFormat)
                e.Graphics.DrawString(LbVendedor.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)
            End If


            distY += 17
            e.Graphics.DrawString("Projeto: ", F11, Brushes.Black, distX, distY, New StringFormat)

            e.Graphics.DrawString(lbProjeto.Text, F4, Brushes.Black, distX + 100, distY, New StringFormat)

            ' LineCount is still 0 here, so this rule lands at the top edge of the page, and
            ' LineCount then becomes 17.
            e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)

            LineCount += 17

            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            bottom += 30
            Dim tam1 As New Size(600, 17)
            e.Graphics.DrawLine(_P1, distX, bottom, distX + 780, bottom)
            Dim rf As New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(nomeemp, F3, Brushes.Black, rf, sf)
            bottom += 17
            rf = New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(endemp & ", " & numero & " - " & municipio & " - " & uf, F3, Brushes.Black, rf, sf)
            bottom += 17
            rf = New Rectangle(New Point(e.PageBounds.Width / 2 - tam1.Width / 2, bottom), tam1)
            e.Graphics.DrawString(telemp & " - " & emailemp, F3, Brushes.Black, rf, sf)
            e.Graphics.DrawString("Pagina : " & paginaatual, F3, Brushes.Black, distX + 700, bottom, New StringFormat)



            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center

            Dim imgzoom As Image = Nothing
            Dim rec2 As Integer = 1
            Dim codigo As String = Nothing
            Dim primeiro As Boolean = False
            Dim pfinal As Boolean = False

            ' Resumed pages skip the lookup inside the loop, so this lookup supplies the module
            ' being continued. It indexes DtvMod before the loop's bounds check, so an empty grid,
            ' or LinhaModAtual past the last row, throws into the Catch.
            Dim modulo As Modulos = ListaModulos.Find(Function(M) M.Codigo = DtvMod(0, LinhaModAtual).Value)


            While LinhaModAtual < DtvMod.Rows.Count
                pfinal = False

                ' Both counters above 0 means the previous call broke the page inside this module:
                ' LinhaVetor holds the next component index and LinhaAtual the rows already
                ' printed. Only the column headers are redrawn, and primeiro is set so the For
                ' loop does not draw them again.
                If LinhaVetor > 0 And LinhaAtual > 0 Then

                    primeiro = True
                    distY += 25
                    e.Graphics.DrawLine(_P1, distX, distY, distX + 780, distY)
                    distY += 2
                    e.Graphics.DrawString("Código", F11, Brushes.Black, distX, distY, New StringFormat)
                    e.Graphics.DrawString("Descrição", F11, Brushes.Black, distX + 200, distY, New StringFormat)
                    e.Graphics.DrawString("Qtde", F11, Brushes.Black, distX + 420, distY, New StringFormat)
                    e.Graphics.DrawString("Dimensões", F11, Brushes.Black, distX + 480, distY, New StringFormat)
                    e.Graphics.DrawString("Nome Peça", F11, Brushes.Black, distX + 600, distY, New StringFormat)
                    e.Graphics.DrawString("...", F11, Brushes.Black, distX + 760, distY, New StringFormat)


                    distY += 20
                    e.Graphics.DrawLine(_P1, distX, distY, distX + 780, distY)
                    ' Backing up 25 places the first resumed row, at distY + 25, on the lower
                    ' header rule. With distY 134, the rules are at 159 and 181, distY becomes 156
                    ' and the row starts at 181.
                    distY -= 25
                Else

                    modulo = ListaModulos.Find(Function(M) M.Codigo = DtvMod(0, LinhaModAtual).Value)

                    Dim lcomp = modulo.ListaComponentes
                    ' Components are sorted by Tipo, and OrderBy keeps the original order for
                    ' equal Tipo values. The sorted list is stored back on the module, so the
                    ' index saved in LinhaVetor refers to the same order when a later page resumes
                    ' without re-sorting.
                    Dim olista = lcomp.OrderBy(Function(t) t.Tipo).ToList


                    modulo.ListaComponentes = olista
                    distY += 30



                    e.Graphics.DrawString("Código: ", F2, Brushes.Black, distX, distY, New StringFormat)
                    e.Graphics.DrawString(DtvMod(0, LinhaModAtual).Value, F4, Brushes.Black, distX + 100, distY, New StringFormat)
                    distY += 17

                    e.Graphics.DrawString("Descrição: ", F2, Brushes.Black, distX, distY, New StringFormat)

                    recf = New Rectangle(distX + 100, distY, 500, 35)
                    e.Graphics.DrawString(DtvMod(1, LinhaModAtual).Value, F4, Brushes.Black, recf, New StringFormat)
                    distY += 5
                    ' LinhaAtual counts the printed components of this module; zero here marks a
                    ' fresh start for the resume test.
                    LinhaAtual = 0
                End If
                ' Lets the UI thread handle queued messages between modules while the page is
                ' being built.
                Application.DoEvents()

                ' Starts at 0 for a new module, or at the saved LinhaVetor when resuming.
                For i As Integer = LinhaVetor To modulo.ListaComponentes.Count - 1

                    ' Only components whose CodModulo matches the current grid row are printed,
                    ' and tipoPrint 1 further limits them to Tipo 0. Skipped entries do not
                    ' advance LinhaAtual or rec2.
                    If modulo.ListaComponentes(i).CodModulo = DtvMod(0, LinhaModAtual).Value Then

                        If tipoPrint = 1 And modulo.ListaComponentes(i).Tipo <> 0 Then Continue For

                        ' The first printed component of a new module draws the table header 25
                        ' below the description: a rule at LineCount, labels 2 below it, and a
                        ' second rule 20 down.
                        If primeiro = False Then
                            primeiro = True
                            LineCount = distY + 25
                            rec2 = 1
                            distY = LineCount
                            e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                            e.Graphics.DrawString("Código", F11, Brushes.Black, distX, LineCount + 2, New StringFormat)
                            e.Graphics.DrawString("Descrição", F11, Brushes.Black, distX + 200, LineCount + 2, New StringFormat)
                            e.Graphics.DrawString("Qtde", F11, Brushes.Black, distX + 420, LineCount + 2, New StringFormat)
                            e.Graphics.DrawString("Dimensões", F11, Brushes.Black, distX + 480, LineCount + 2, New StringFormat)
                            e.Graphics.DrawString("Nome Peça", F11, Brushes.Black, distX + 600, LineCount + 2, New StringFormat)
                            e.Graphics.DrawString("...", F11, Brushes.Black, distX + 760, LineCount + 2, New StringFormat)
                            LineCount = LineCount + 20
                            e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                            ' This +17 does not reach the first row: rec2 is 1, so the step below
                            ' resets LineCount to distY + 25, which is 25 below the top header
                            ' rule.
                            LineCount = LineCount + 17
                        End If

                            If rec2 > 1 Then
                                LineCount += 25
                            Else
                                LineCount = distY + 25
                            End If

                            Dim _P2 As Pen = New Pen(Brushes.Black, 1)
                            _P2.DashStyle = Drawing2D.DashStyle.Dot
                            recf = New Rectangle(distX, LineCount, 200, 25)
                            ' CodMat2 replaces CodMat only when codigo2 is 1 and CodMat2 is not
                            ' empty.
                            Dim cod As String = If(codigo2 = 1 And modulo.ListaComponentes(i).CodMat2 <> "", modulo.ListaComponentes(i).CodMat2, modulo.ListaComponentes(i).CodMat)
                            e.Graphics.DrawString(cod, F4, Brushes.Black, recf, sf)

                            recf = New Rectangle(distX + 200, LineCount, 220, 25)
                            e.Graphics.DrawString(modulo.ListaComponentes(i).DescriMat, F4, Brushes.Black, recf, sf)
                            e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))


                            recf = New Rectangle(distX + 420, LineCount, 60, 25)
                            e.Graphics.DrawString(modulo.ListaComponentes(i).Quantidade.ToString("0.00"), F4, Brushes.Black, recf, sf)
                            e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))
                            recf = New Rectangle(distX + 480, LineCount, 110, 25)
                            e.Graphics.DrawString(modulo.ListaComponentes(i).Unidades, F4, Brushes.Black, recf, sf)
                            e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))
                            ' With prices hidden, the piece-name cell widens from 110 to 170,
                            ' covering the price column and reaching the image cell at x + 760.
                            recf = New Rectangle(distX + 590, LineCount, If(ocultarpreco = 0, 110, 170), 25)
                            e.Graphics.DrawString(modulo.ListaComponentes(i).DescriPeca, F4, Brushes.Black, recf, sf)
                            e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))
                            Dim result_cm As String()

                            Dim img As Bitmap


                            ' Fitas holds values separated by "|". When it splits into at least
                            ' four parts, the first four feed GetPreview; otherwise a resource
                            ' image fills the cell.
                            If modulo.ListaComponentes(i).Fitas <> "" Then
                                result_cm = modulo.ListaComponentes(i).Fitas.Split("|")
                                If result_cm.Count > 3 Then
                                    img = GetPreview(result_cm(0), result_cm(1), result_cm(2), result_cm(3))
                                Else
                                    img = My.Resources.back_color2
                                End If
                            Else
                                img = My.Resources.back_color2
                            End If

                            recf = New Rectangle(distX + 760, LineCount, 20, 25)
                            e.Graphics.DrawImage(img, recf)
                            ' The bitmap is disposed right after drawing, whichever source it came
                            ' from.
                            img.Dispose()
                            e.Graphics.DrawLine(_P2, New Point(recf.X - 2, recf.Y), New Point(recf.X - 2, recf.Y + recf.Height))
                            _P2.Dispose()
                            ' With prices shown, the value goes in a 60-wide cell at x + 700,
                            ' between the name cell and the image cell.
                            If ocultarpreco = 0 Then
                                recf = New Rectangle(distX + 700, LineCount, 60, 25)
                            End If
                            If ocultarpreco = 0 Then
                                e.Graphics.DrawString("R$ " & modulo.ListaComponentes(i).Valor.ToString("0.00"), F4, Brushes.Black, recf, sf)
                            End If

                            rec2 += 1
                            LinhaAtual += 1 'Add another line to the line count, this way we will know when to stop printing

                            'If we reach the bottom margin of the page, stop printing
                            'e.HasMorePages will tell the printing module whether another PrintPage event should be fired


                            If LineCount + 120 > e.PageBounds.Height Then
                                paginaatual += 1
                                Globals.printpages = paginaatual

                                e.HasMorePages = True
                                ' LinhaVetor keeps the index after i; the next PrintPage call
                                ' starts its For loop there.
                                LinhaVetor = i + 1
                                Exit Sub
                            End If
                    End If


                Next
                ' The module's components are done, so both resume counters are cleared, and the
                ' next module starts through the full header branch.
                LinhaVetor = 0
                LinhaAtual = 0
                ' If no component of the module was printed, the loop leaves LineCount unchanged.
                ' The total block then follows the previous module's end, or LineCount 17 on a
                ' fresh page, rather than the description.
                LineCount += 35
                e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                If ocultarpreco = 0 Then

                    e.Graphics.DrawString("Total: ", F11, Brushes.Black, distX + 610, LineCount + 3, New StringFormat)
                End If
                If ocultarpreco = 0 Then

                    ' The module total comes from column 3 of the grid row, not from summing the
                    ' printed components.
                    e.Graphics.DrawString("R$ " & DtvMod(3, LinhaModAtual).Value, F11, Brushes.Black, distX + 700, LineCount + 3, New StringFormat)
                End If
                LineCount += 25
                e.Graphics.DrawLine(_P1, distX, LineCount, distX + 780, LineCount)
                LineCount += 30

                LinhaModAtual += 1
                distY = LineCount - 35
                primeiro = False

                ' This between-modules break fires only when another module remains. After the
                ' last module, HasMorePages stays False and the job ends.
                If LineCount + 120 > e.PageBounds.Height And LinhaModAtual < total_linhas Then
                    paginaatual += 1
                    Globals.printpages = paginaatual

                    e.HasMorePages = True
                    pfinal = False
                    Exit While

                End If

            End While
            End Using

        Catch ex As Exception
            ' As in the cost report, the error is shown in a message box and no further page is
            ' requested.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

End Class
End Namespace
