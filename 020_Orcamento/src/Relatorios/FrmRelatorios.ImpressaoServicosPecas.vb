' Prints two paginated reports from grid data, one for services and one for parts, each drawn by a
' PrintPage handler that the printing framework calls once per page. Both handlers draw the same
' frame on every page: an optional logo, a date line, the report title, the order fields on the
' first page only, and a company footer below the bottom margin with the page number. Each then
' draws table rows starting at the form-level cursor LinhaAtual and advances it. When a row passes
' the height limit, it sets HasMorePages and returns, so the next call resumes at the following
' row. Both handlers read and change the same fields LinhaAtual, paginaatual, printpages and soma,
' so these must be set before each print job.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the services table from DtvServicos: a running item number, then grid
    ''' columns 1 to 4; column 0 is not printed. Each call starts at the current LinhaAtual, so a
    ''' call made with the cursor already at the end prints only the frame and, at most, the total
    ''' block.
    ''' </summary>
    Public Sub pdServicos_PrintPage(sender As Object, e As PrintPageEventArgs)

        ' Any exception shows its message and stack trace and leaves the handler; HasMorePages
        ' then keeps its default False for this page, so the print job stops there.
        Try
            Dim municipio As String = Globals.municipio
            Dim NumeroRegistros As Integer = DtvServicos.Rows.Count
            Dim str As String = Nothing
            Dim strArray As String() = Nothing
            Dim topmargin As Single = 0
            Dim yPos As Single = 0
            Dim xCASA As Single = e.MarginBounds.Left - 80
            Dim yCASA As Single = e.MarginBounds.Top + 100
            Dim xCASARIGTH As Single = e.MarginBounds.Right - 80
            Dim bottommargin As Single = e.MarginBounds.Bottom
            Dim Prt As Pen = New Pen(Color.Black, 1)
            Dim Font12Ft As Font = New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim fonttitulorelatorio As Font = New Font("Arial", 11, FontStyle.Bold)
            Dim FonteBold As Font = New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim FonteNormal As Font = New Font("Arial", 9)
            Dim FonteNormalPequena As Font = New Font("Arial Narrow", 9)

            Dim Count As Integer = 0
            Dim RectPro As Rectangle


            Dim point_number As Point
            ' Ys is the running vertical position of the header block and Xs the fixed left edge;
            ' every column offset below is added to Xs, and the rules span Xs to Xs + 780.
            Dim Ys = 10
            Dim Xs = 20
            ' The logo is optional: with no file at the path in logo, nothing is drawn and the
            ' rest of the layout does not move. It is scaled into a 250 by 60 box at the top left,
            ' and the Using block releases the image after drawing.
            If IO.File.Exists(logo) Then
                RectPro = New Rectangle(Xs, Ys, 250, 60)
                point_number = New Point(Xs, Ys)

                Using logoImg As Image = Bitmap.FromFile(logo)
                    e.Graphics.DrawImage(logoImg, RectPro)
                End Using
            End If

            Dim stformatData = New StringFormat
            stformatData.Alignment = StringAlignment.Far
            ' Far alignment pushes the date text against the right end of this box, which spans X
            ' 320 to 800; MonthName gives the month name in the current culture.
            RectPro = New Rectangle(Xs + 300, 60, 480, 34)
            e.Graphics.DrawString(String.Concat(
                   municipio, ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & _
                     " de  " & Date.Now.Year.ToString), FonteNormalPequena, Brushes.Black, RectPro, stformatData)

            stformatData.Alignment = StringAlignment.Center
            stformatData.LineAlignment = StringAlignment.Center

            ' The title box is 300 wide and starts at 20 + half the page width - 150; on a page
            ' 850 wide it spans 295 to 595, so it is centred on 445 rather than on the page
            ' centre.
            RectPro = New Rectangle(Xs + (e.PageBounds.Width / 2 - 150), Ys, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fonttitulorelatorio, Brushes.Black, RectPro, stformatData)
            Ys += 10
            ' dados cliente principal
            If paginaatual = 1 Then
                ' Only page 1 carries the order fields. Ys goes from 20 to 100 here, and each
                ' further field adds 17, so with all four fields printed the last one sits at 151.
                Ys += 80
                If TxtPedido.Text <> "" Then
                    e.Graphics.DrawString("Pedido: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString(TxtPedido.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)
                    Ys += 17
                End If
                e.Graphics.DrawString("Data: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                e.Graphics.DrawString(LbData.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)
                ' In Visual Basic, comparing a string with Nothing treats an empty string as
                ' equal, so the Usuário line is skipped when the label has no text.
                If LbVendedor.Text <> Nothing Then
                    Ys += 17
                    e.Graphics.DrawString("Usuário: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString(LbVendedor.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)

                End If

                Ys += 17
                e.Graphics.DrawString("Projeto: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                e.Graphics.DrawString(lbProjeto.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)

            End If
            Dim stformat = New StringFormat
            stformat.Alignment = StringAlignment.Center
            ' The footer sits in the bottom margin, 30 below the margin rectangle. With a margin
            ' bottom of 1000, the rule is at 1030, the three centred lines are at 1030, 1047 and
            ' 1064, and the page number shares the last line at X 720.
            bottommargin += 30
            Dim tamanho As Size = New Size(600, 17)
            e.Graphics.DrawLine(Prt, Xs, bottommargin, Xs + 780, bottommargin)
            ' The footer box is 600 wide and starts at half the page width - 300, so its text is
            ' centred on the page itself.
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(nomeemp, FonteNormal, Brushes.Black, RectPro, stformat)
            bottommargin += 17
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(String.Concat(endemp, ", ", numero, " - ", municipio, " - ", uf), FonteNormal, Brushes.Black, RectPro, stformat)
            bottommargin += 17
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(String.Concat(telemp, " - ", emailemp), FonteNormal, Brushes.Black, RectPro, stformat)

            e.Graphics.DrawString("Pagina : " & paginaatual, FonteNormal, Brushes.Black, Xs + 700, bottommargin, New StringFormat)

            ' From here stformat is left-aligned and vertically centred, which places each cell's
            ' text in the middle of its 25-high box.
            stformat.Alignment = StringAlignment.Near
            stformat.LineAlignment = StringAlignment.Center
            'EXIBIÇÃO DOS CLIENTES DO ORÇAMENTO
            Dim imagemaux As Image = Nothing
            ' cont2 counts rows since the column header on this page. PassouCliente makes the
            ' first loop pass draw only the header, without consuming a row.
            Dim cont2 As Integer = 1
            Dim PassouCliente As Boolean = False
            Do While LinhaAtual < DtvServicos.Rows.Count
                If PassouCliente = False Then
                    PassouCliente = True
                    ' yPos starts at 0 in every call, so on a continuation page the header goes at
                    ' 105. On the first page it goes 35 below the last order field, for example at
                    ' 186 when Ys is 151. A page that resumes at LinhaAtual 1 takes the second
                    ' branch with Ys at 20 and puts the header at 55.
                    If LinhaAtual > 1 Then
                        yPos += 105
                    Else
                        yPos = Ys + 35
                    End If
                    cont2 = 1
                    Ys = CInt(yPos)
                    e.Graphics.DrawString("Item", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString("Descrição", Font12Ft, Brushes.Black, Xs + 50, Ys, New StringFormat)
                    e.Graphics.DrawString("Qtde", Font12Ft, Brushes.Black, Xs + 510, Ys, New StringFormat)
                    e.Graphics.DrawString("Vl. Unitário", Font12Ft, Brushes.Black, Xs + 600, Ys, New StringFormat)
                    e.Graphics.DrawString("Vl. Total", Font12Ft, Brushes.Black, Xs + 700, Ys, New StringFormat)
                    ' Two rules, at header + 20 and header + 40, frame a blank band; the first
                    ' data row then starts 3 below the second rule.
                    Ys += 20
                    e.Graphics.DrawLine(Prt, Xs, Ys, Xs + 780, Ys)
                    Ys += 20
                    e.Graphics.DrawLine(Prt, Xs, Ys, Xs + 780, Ys)
                    yPos = Ys + 3
                Else
                    ' The first row uses the yPos set after the header, and each later row is
                    ' placed 25 below the previous one.
                    If cont2 > 1 Then
                        yPos += 25
                    Else
                        Ys += 25
                    End If
                    Dim fora As Pen = New Pen(Brushes.Black, 1)
                    fora.DashStyle = DashStyle.Dot

                    ' The item number is LinhaAtual + 1, so numbering continues across pages
                    ' instead of restarting.
                    RectPro = New Rectangle(Xs, yPos, 50, 25)
                    e.Graphics.DrawString(LinhaAtual + 1, FonteNormalPequena, Brushes.Black, RectPro, stformat)

                    RectPro = New Rectangle(Xs + 50, yPos, 325, 25)
                    ' Cells are read by column index, then row index. Each value is converted
                    ' implicitly to String, and a value that can't be converted raises an
                    ' exception that the Catch below reports.
                    e.Graphics.DrawString(DtvServicos.Item(1, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    ' A dotted vertical mark 2 units left of each cell separates it from the
                    ' previous column; the item cell has none.
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 510, yPos, 85, 25)
                    e.Graphics.DrawString(DtvServicos.Item(2, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))


                    RectPro = New Rectangle(Xs + 600, yPos, 95, 25)
                    e.Graphics.DrawString("R$ " & DtvServicos.Item(3, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 700, yPos, 150, 25)
                    e.Graphics.DrawString("R$ " & DtvServicos.Item(4, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    cont2 += 1
                    ' LinhaAtual is advanced before the height test, so the row just drawn is
                    ' never repeated on the next page.
                    LinhaAtual += 1
                    ' The test runs after the row is drawn. On a page 1100 high, a row at 980
                    ' still lets the next one print at 1005; only then does 1005 + 120 exceed 1100
                    ' and end the page.
                    If yPos + 120 > e.PageBounds.Height Then ' quebrar página
                        paginaatual += 1
                        ' printpages records the page number now reached. HasMorePages makes the
                        ' framework call this handler again, and that call resumes at the updated
                        ' LinhaAtual.
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If
            Loop

            ' The total block is drawn only once the cursor has reached the row count. If the last
            ' row also ended a page, the next call skips the loop and draws this block with yPos
            ' starting from 0, so the total lands at 32.
            If LinhaAtual = NumeroRegistros Then 'última linha imprime total
                yPos += 32
                ' soma keeps the total from being drawn twice across calls. It must be False at
                ' the start of a job for the total to appear, and it stays True afterwards.
                If soma = False Then
                    e.Graphics.DrawLine(Prt, Xs, yPos, Xs + 780, yPos)
                    e.Graphics.DrawString("Total: ", Font12Ft, Brushes.Black, Xs + 610, yPos + 3, New StringFormat)
                    ' The total is the label text as shown on the form, not a sum computed from
                    ' grid column 4.
                    e.Graphics.DrawString(lbValorServicos.Text & "", Font12Ft, Brushes.Black, Xs + 700, yPos + 3, New StringFormat)
                    soma = True
                End If
                ' This closing rule is drawn whether or not the total was drawn in this call.
                yPos += 25
                e.Graphics.DrawLine(Prt, Xs, yPos, Xs + 780, yPos)
                yPos += 30
            End If

        Catch ex As Exception

            MsgBox(ex.Message() & ControlChars.CrLf & ex.StackTrace(), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page of the parts list from DtvListaPecas, using the same frame, cursor and
    ''' page-break rule as the services report. It prints columns 0 to 5 as text and column 6 as a
    ''' 25 by 25 picture, and ends with a count of grid rows instead of a value.
    ''' </summary>
    Public Sub pdPecas_PrintPage(sender As Object, e As PrintPageEventArgs)
        Try

            Dim municipio As String = Globals.municipio

            Dim NumeroRegistros As Integer = DtvListaPecas.Rows.Count
            Dim str As String = Nothing
            Dim strArray As String() = Nothing
            Dim topmargin As Single = 0
            Dim yPos As Single = 0
            Dim xCASA As Single = e.MarginBounds.Left - 80
            Dim yCASA As Single = e.MarginBounds.Top + 100
            Dim xCASARIGTH As Single = e.MarginBounds.Right - 80
            Dim bottommargin As Single = e.MarginBounds.Bottom
            Dim Prt As Pen = New Pen(Color.Black, 1)
            Dim Font12Ft As Font = New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim fonttitulorelatorio As Font = New Font("Arial", 12, FontStyle.Bold)
            Dim FonteBold As Font = New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim FonteNormal As Font = New Font("Arial", 9)
            Dim FonteNormalPequena As Font = New Font("Arial Narrow", 9)
            Dim Count As Integer = 0
            Dim RectPro As Rectangle
            Dim point_number As Point
            Dim Ys = 10
            Dim Xs = 20
            ' Same optional logo as the services page; a missing file leaves the box empty.
            If IO.File.Exists(logo) Then
                RectPro = New Rectangle(Xs, Ys, 250, 60)
                point_number = New Point(Xs, Ys)
                Using logoImg As Image = Bitmap.FromFile(logo)
                    e.Graphics.DrawImage(logoImg, RectPro)
                End Using
            End If

            Dim stformatData = New StringFormat
            stformatData.Alignment = StringAlignment.Far

            RectPro = New Rectangle(Xs + 300, 60, 480, 34)
            e.Graphics.DrawString(String.Concat(
                  municipio, ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & _
                    " de  " & Date.Now.Year.ToString), FonteNormalPequena, Brushes.Black, RectPro, stformatData)
            stformatData.Alignment = StringAlignment.Center
            stformatData.LineAlignment = StringAlignment.Center
            RectPro = New Rectangle(Xs + (e.PageBounds.Width / 2 - 150), Ys, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fonttitulorelatorio, Brushes.Black, RectPro, stformatData)
            Ys += 10
            ' dados cliente principal
            If paginaatual = 1 Then
                ' Same first-page block as the services report, ending at 151 when all four fields
                ' print.
                Ys += 80
                If TxtPedido.Text <> "" Then
                    e.Graphics.DrawString("Pedido: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString(TxtPedido.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)
                    Ys += 17
                End If
                e.Graphics.DrawString("Data: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                e.Graphics.DrawString(LbData.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)
                If LbVendedor.Text <> Nothing Then
                    Ys += 17
                    e.Graphics.DrawString("Usuário: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString(LbVendedor.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)

                End If

                Ys += 17
                e.Graphics.DrawString("Projeto: ", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                e.Graphics.DrawString(lbProjeto.Text, FonteNormalPequena, Brushes.Black, Xs + 100, Ys, New StringFormat)

            End If

            Dim stformat = New StringFormat
            stformat.Alignment = StringAlignment.Center
            bottommargin += 30
            ' This footer box is 450 wide, so it starts at half the page width - 225; on a page
            ' 850 wide it spans 200 to 650.
            Dim tamanho As Size = New Size(450, 17)

            e.Graphics.DrawLine(Prt, Xs, bottommargin, Xs + 780, bottommargin)
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(nomeemp, FonteNormal, Brushes.Black, RectPro, stformat)

            bottommargin += 17
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(String.Concat(endemp, ", ", numero, " - ", municipio, " - ", uf), FonteNormal, Brushes.Black, RectPro, stformat)
            bottommargin += 17
            RectPro = New Rectangle(New Point(e.PageBounds.Width / 2 - tamanho.Width / 2, bottommargin), tamanho)
            e.Graphics.DrawString(String.Concat(telemp, " - ", emailemp), FonteNormal, Brushes.Black, RectPro, stformat)

            e.Graphics.DrawString("Pagina : " & paginaatual, FonteNormal, Brushes.Black, Xs + 700, bottommargin, New StringFormat)

            stformat.Alignment = StringAlignment.Near
            stformat.LineAlignment = StringAlignment.Center
            'EXIBIÇÃO DOS CLIENTES DO ORÇAMENTO
            Dim imagemaux As Image = Nothing
            Dim cont2 As Integer = 1
            Dim Moduloatual As String = Nothing
            Dim PassouCliente As Boolean = False
            Do While LinhaAtual < DtvListaPecas.Rows.Count
                If PassouCliente = False Then
                    PassouCliente = True
                    ' Header placement follows the services report: 105 on continuation pages, 35
                    ' below the order fields on the first page, and 55 when a page resumes at
                    ' LinhaAtual 1.
                    If LinhaAtual > 1 Then
                        yPos += 105
                    Else
                        yPos = Ys + 35
                    End If
                    cont2 = 1
                    Ys = CInt(yPos)
                    e.Graphics.DrawString("Material", Font12Ft, Brushes.Black, Xs, Ys, New StringFormat)
                    e.Graphics.DrawString("Módulo", Font12Ft, Brushes.Black, Xs + 200, Ys, New StringFormat)
                    e.Graphics.DrawString("Nome Peça", Font12Ft, Brushes.Black, Xs + 350, Ys, New StringFormat)
                    e.Graphics.DrawString("Qtde", Font12Ft, Brushes.Black, Xs + 480, Ys, New StringFormat)
                    e.Graphics.DrawString("Base", Font12Ft, Brushes.Black, Xs + 520, Ys, New StringFormat)
                    e.Graphics.DrawString("Altura", Font12Ft, Brushes.Black, Xs + 620, Ys, New StringFormat)

                    Ys += 20
                    e.Graphics.DrawLine(Prt, Xs, Ys, Xs + 780, Ys)
                    Ys += 20
                    e.Graphics.DrawLine(Prt, Xs, Ys, Xs + 780, Ys)
                    yPos = Ys + 3
                Else
                    If cont2 > 1 Then
                        yPos += 25
                    Else
                        Ys += 25
                    End If
                    Dim fora As Pen = New Pen(Brushes.Black, 1)
                    fora.DashStyle = DashStyle.Dot

                    ' The text cells start at 0, 150, 350, 550, 590 and 660 from Xs, with widths
                    ' 150, 200, 200, 40, 80 and 80; the picture follows at 720.
                    RectPro = New Rectangle(Xs, yPos, 150, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(0, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)

                    RectPro = New Rectangle(Xs + 150, yPos, 200, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(1, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 350, yPos, 200, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(2, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 550, yPos, 40, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(3, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 590, yPos, 80, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(4, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 660, yPos, 80, 25)
                    e.Graphics.DrawString(DtvListaPecas.Item(5, LinhaAtual).Value, FonteNormalPequena, Brushes.Black, RectPro, stformat)
                    e.Graphics.DrawLine(fora, (New Point(RectPro.X - 2, RectPro.Y)), (New Point(RectPro.X - 2, RectPro.Y + RectPro.Height)))

                    RectPro = New Rectangle(Xs + 720, yPos, 25, 25)
                    ' The cell value is cast to Image. A cell holding anything else fails the
                    ' cast, and an empty cell makes DrawImage throw; either way the Catch below
                    ' ends the page.
                    imagemaux = DtvListaPecas.Item(6, LinhaAtual).Value
                    e.Graphics.DrawImage(imagemaux, RectPro)

                    cont2 += 1
                    LinhaAtual += 1
                    ' As in the services report, the break is tested only after the row and its
                    ' picture are drawn.
                    If yPos + 120 > e.PageBounds.Height Then ' quebrar página
                        paginaatual += 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If
            Loop

            ' Unlike the services report, no closing rule follows this total. The count shown is
            ' the grid's Rows.Count, the same value as NumeroRegistros.
            If LinhaAtual = NumeroRegistros Then 'última linha imprime total
                yPos += 35
                ' soma is the same field the services handler sets. When one report is printed
                ' after the other, it has to be reset in between, or this total is skipped.
                If soma = False Then
                    e.Graphics.DrawLine(Prt, Xs, yPos, Xs + 780, yPos)
                    e.Graphics.DrawString("Total: ", Font12Ft, Brushes.Black, Xs + 610, yPos + 3, New StringFormat)
                    e.Graphics.DrawString(DtvListaPecas.Rows.Count & " Peças", Font12Ft, Brushes.Black, Xs + 700, yPos + 3, New StringFormat)
                    soma = True
                End If
            End If

        Catch ex As Exception

            ' Errors here use a plain OK box instead of the critical style of the services
            ' handler, but they end the print job the same way.
            MsgBox(ex.Message() & ControlChars.CrLf & ex.StackTrace(), MsgBoxStyle.OkOnly)
        End Try
    End Sub


End Class
End Namespace
