' Prints the report on the form's current tab. It first shows a preview window and then, if the
' user confirms, prints on a printer chosen in the print dialog. The click handler picks the grid
' and the page handler from the form's tab index. Each page handler draws one page per call and
' keeps its place in the form-level fields LinhaAtual, paginaatual and soma. Preview and printing
' each run the same handler from the first page, so those fields are reset after the preview and
' again after printing. The summary handler draws a logo and title, page-one order details, a
' contact footer, the item rows and finally the grand total.
Imports System.IO

Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every tab case follows the same sequence: refuse an empty grid, build a PrintDocument wired
    ''' to that tab's page handler and show it in the FrmPrint preview. It then resets the paging
    ''' state and prints only when the preview closes with OK and the print dialog also returns OK.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click


        ' tab selects the grid and page handler: 0 DtvResumo, 1 DtvMod, 2 DtvChapas, 3 DtvFitas, 4
        ' DtvRevestimentos, 5 DtvAcessorios; any other value does nothing.
        Select Case tab
            Case 0
                ' With no rows there is nothing to lay out, so the user is warned and no preview
                ' is opened.
                If DtvResumo.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdResumo_PrintPage
                ' The preview control renders the document when the dialog is shown, running
                ' pdResumo_PrintPage for every page and leaving LinhaAtual, paginaatual and soma
                ' at their end-of-document values.
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                ' Reset after the preview so the real print starts at the first row on page 1 with
                ' the total not yet drawn; without it the printer would get one page holding only
                ' the header and footer.
                LinhaAtual = 0
                paginaatual = 1
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    ' The dialog edits the printer settings of pd itself, so the printer and
                    ' copies chosen there apply to the Print call below.
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                prev.Dispose()
                pd.Dispose()
                ' Reset again so a later click, on any tab, starts from page 1 and row 0.
                LinhaAtual = 0
                paginaatual = 1
                soma = False
            Case 1
                If DtvMod.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                Dim msg As DialogResult
                ' Yes sets tipoPrint to 0 (all module components) and No sets 1 (only cut pieces),
                ' as the message text describes.
                msg = MsgBox("Imprimir todos os componentes dos módulos? " & vbNewLine & vbNewLine & "Sim - Será impresso todos os componentes dos módulos " & vbNewLine & "Não - Será impresso apenas as peças para corte", MsgBoxStyle.YesNo)
                If msg = MsgBoxResult.Yes Then
                    tipoPrint = 0
                Else
                    tipoPrint = 1
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdModulos_PrintPage
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                LinhaAtual = 0
                paginaatual = 1
                ' The modules report keeps two more position fields, LinhaModAtual and LinhaVetor,
                ' which are reset together with the shared ones after the preview and after
                ' printing.
                LinhaModAtual = 0
                LinhaVetor = 0
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                LinhaAtual = 0
                paginaatual = 1
                LinhaModAtual = 0
                LinhaVetor = 0
                soma = False

            ' Cases 2 to 5 repeat the case 0 sequence, each with its own grid and page handler.
            Case 2
                If DtvChapas.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdChapas_PrintPage
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                LinhaAtual = 0
                paginaatual = 1
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                LinhaAtual = 0
                paginaatual = 1
                soma = False
            Case 3
                If DtvFitas.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdFitas_PrintPage
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                LinhaAtual = 0
                paginaatual = 1
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                LinhaAtual = 0
                paginaatual = 1
                soma = False
            Case 4
                If DtvRevestimentos.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdRevest_PrintPage
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                LinhaAtual = 0
                paginaatual = 1
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                LinhaAtual = 0
                paginaatual = 1
                soma = False
            Case 5
                If DtvAcessorios.Rows.Count <= 0 Then
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim prev As New FrmPrint
                Dim pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf pdAcess_PrintPage
                prev.PrintPreviewControl1.Document = pd
                pd.DocumentName = lbRelatório.Text
                prev.ShowDialog()
                LinhaAtual = 0
                paginaatual = 1
                soma = False
                If prev.DialogResult = DialogResult.OK Then
                    PrintDialog1.Document = pd
                    If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pd.DocumentName = lbRelatório.Text
                        pd.PrintController = PrintDialog1.Document.PrintController
                        pd.Print()
                    End If
                End If

                LinhaAtual = 0
                paginaatual = 1
                soma = False

        End Select


    End Sub

    ''' <summary>
    ''' Draws one page of DtvResumo per call, continuing from the form-level LinhaAtual and setting
    ''' e.HasMorePages when the page fills; the printing system keeps calling it while HasMorePages
    ''' is True.
    ''' </summary>
    Public Sub pdResumo_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Try



            Dim cidade As String = GetConfig("municipio")
            Dim logo As String = Nothing
            Dim razao As String = Nothing
            Dim endereco As String = Nothing
            Dim cep As String = Nothing
            Dim telefone As String = Nothing
            Dim email As String = Nothing
            Dim empresatxt As String = Nothing
            Dim dadosArr() As String
            Dim cabecalho As String = Nothing
            Dim nrolinhas As Integer = DtvResumo.Rows.Count
            ' Only the first line of the company file is read, and only to decide which branch
            ' below runs.
            If File.Exists(arqempresa) Then
                Dim r As New StreamReader(arqempresa)
                empresatxt = r.ReadLine
                r.Close()
            End If
            ' A missing file leaves empresatxt as Nothing, which Trim turns into an empty string,
            ' so the configuration branch runs. When the line has text, only cabecalho is loaded,
            ' and logo, razao, endereco, cep, telefone and email stay Nothing.
            If Trim(empresatxt) <> "" Then
                dadosArr = empresatxt.Split(";")
                If dadosArr.Count > 1 Then
                End If
                cabecalho = GetConfig("cabecalho")
            Else

                logo = GetConfig("logo")
                razao = GetConfig("nome")
                endereco = GetConfig("endereco")
                cep = GetConfig("cep")
                telefone = GetConfig("telefone1")
                email = GetConfig("e-mail")
                cabecalho = GetConfig("cabecalho")
                cidade = GetConfig("municipio")
            End If
            Dim alturani As Single = 0
            Dim alturaF As Single = 0
            Dim canhotoesq As Single = e.MarginBounds.Left - 80
            Dim canhototop As Single = e.MarginBounds.Top + 100
            Dim canhotodir As Single = e.MarginBounds.Right - 80
            Dim canhotobaixo As Single = e.MarginBounds.Bottom

            Dim myPen As Pen = New Pen(Drawing.Color.Black, 1)
            Dim fontcabecalho As New Font("Arial Narrow", 8, FontStyle.Bold)
            Dim fontempresa As New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim fontsub As New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim fonteIt As New Font("Calibri", 8)
            Dim font As New Font("Arial Narrow", 8)
            Dim x As Integer = 0
            ' y is the running vertical position in page units (hundredths of an inch), and margem
            ' is the left edge shared by every column.
            Dim y As Integer = 10
            Dim margem As Integer = 20

            ' File.Exists is false for Nothing or a missing path, so no logo is drawn then;
            ' otherwise the image is stretched into a 250 by 60 box at the top left.
            If File.Exists(logo) Then
                Dim rectangle As New Rectangle(margem, y, 250, 60)
                Dim point As New Point(margem, y)
                Using img As Image = Image.FromFile(logo)
                    e.Graphics.DrawImage(img, rectangle)
                End Using
            End If

            ' City and today's date written out, with the month name from MonthName in the current
            ' culture, placed 650 units from the left.
            e.Graphics.DrawString(cidade & ", " & DateTime.Now.Day.ToString & " de " & MonthName(DateTime.Now.Month, False) & " de  " & DateTime.Now.Year.ToString, font, Brushes.Black, margem + 630, 50, New StringFormat())

            Dim msg_print As New StringFormat
            msg_print.Alignment = StringAlignment.Center
            msg_print.LineAlignment = StringAlignment.Center
            Dim rect3 As Rectangle
            ' A 300-wide box centred on half the page width and shifted right by margem holds the
            ' title; on a page 850 wide it spans 295 to 595.
            rect3 = New Rectangle(margem + (e.PageBounds.Width / 2) - 150, y, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fontempresa, Brushes.Black, rect3, msg_print)

            y += 10
            ' Order details appear only on page 1 and push the row area down: from y = 20 they
            ' place Pedido at 100, Data at 117, Usuário at 134 when a user is shown, and Projeto
            ' at 151 (or 134 without a user).
            If paginaatual = 1 Then
                y += 80

                e.Graphics.DrawString("Pedido: ", fontcabecalho, Brushes.Black, margem, y, New StringFormat())
                e.Graphics.DrawString(TxtPedido.Text, font, Brushes.Black, margem + 100, y, New StringFormat())

                y += 17
                e.Graphics.DrawString("Data: ", fontcabecalho, Brushes.Black, margem, y, New StringFormat())
                e.Graphics.DrawString(LbData.Text, font, Brushes.Black, margem + 100, y, New StringFormat())

                If LbVendedor.Text <> Nothing Then
                    y += 17
                    e.Graphics.DrawString("Usuário: ", fontcabecalho, Brushes.Black, margem, y, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, font, Brushes.Black, margem + 100, y, New StringFormat())
                End If

                y += 17
                e.Graphics.DrawString("Projeto: ", fontcabecalho, Brushes.Black, margem, y, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, font, Brushes.Black, margem + 100, y, New StringFormat())
            End If

            canhotobaixo += 30
            Dim cab1 As String = Nothing
            Dim larg As Integer = 0

            e.Graphics.DrawLine(myPen, margem, canhotobaixo, margem + 780, canhotobaixo)
            cab1 = razao
            ' Text width is estimated at 5 units per character to centre the line; a 20-character
            ' name gives larg 100 and, on an 850-wide page, starts at 375.
            larg = Len(cab1) * 5
            e.Graphics.DrawString(razao, fonteIt, Brushes.Black,
                           e.PageBounds.Width / 2 - larg / 2, canhotobaixo, New StringFormat())
            canhotobaixo += 17
            cab1 = endereco & " - " & cep
            larg = cab1.Length * 5
            e.Graphics.DrawString(endereco & " - " & cep, fonteIt, Brushes.Black, e.PageBounds.Width / 2 - larg / 2, canhotobaixo, New StringFormat())
            canhotobaixo += 17
            cab1 = telefone & " - " & email
            larg = cab1.Length * 5
            e.Graphics.DrawString(telefone & " - " & email, fonteIt, Brushes.Black, e.PageBounds.Width / 2 - larg / 2, canhotobaixo, New StringFormat())
            ' The page number comes from paginaatual, which is raised before each page break.
            e.Graphics.DrawString("Pagina : " & CStr(paginaatual), fonteIt, Brushes.Black, margem + 700, canhotobaixo, New StringFormat())

            Dim drawFormat As New StringFormat
            drawFormat.Alignment = StringAlignment.Near
            drawFormat.LineAlignment = StringAlignment.Center

            Dim imagem As Image = Nothing
            ' contador counts the rows drawn on this page, and novaRelLin records whether this
            ' page's column header is already drawn.
            Dim contador As Integer = 1
            Dim cab2 As String = Nothing
            Dim novaRelLin As Boolean = False

            ' The first pass through the loop only draws the column header; each later pass draws
            ' one row and advances LinhaAtual.
            While LinhaAtual < DtvResumo.Rows.Count

                If novaRelLin = False Then
                    novaRelLin = True

                    ' alturaF is local and starts at 0 on every call, so a continuation page
                    ' (LinhaAtual above 1) puts the header at 105, while page 1 places it 35 below
                    ' the order details; y = 151 puts the header at 186.
                    If LinhaAtual > 1 Then
                        alturaF = alturaF + 105
                    Else
                        alturaF = y + 35
                    End If
                    contador = 1
                    y = alturaF


                    e.Graphics.DrawString("Item", fontcabecalho, Brushes.Black, margem, y, New StringFormat())
                    e.Graphics.DrawString("Código", fontcabecalho, Brushes.Black, margem + 50, y, New StringFormat())
                    e.Graphics.DrawString("Descrição", fontcabecalho, Brushes.Black, margem + 150, y, New StringFormat())
                    e.Graphics.DrawString("Qtde", fontcabecalho, Brushes.Black, margem + 480, y, New StringFormat())
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Vl. Unitário", fontcabecalho, Brushes.Black, margem + 570, y, New StringFormat())
                    End If
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Vl. Total", fontcabecalho, Brushes.Black, margem + 700, y, New StringFormat())
                    End If
                    y += 20
                    e.Graphics.DrawLine(myPen, margem, y, margem + 780, y)
                    y += 3
                    y += 17
                    e.Graphics.DrawLine(myPen, margem, y, margem + 780, y)
                    ' alturaF now holds the top of the first row, 43 below the header: 229 for a
                    ' header at 186 and 148 for one at 105.
                    alturaF = y + 3
                Else

                    ' Rows after the first are 35 apart, and the first row stays where the header
                    ' left alturaF; the y change in the other branch is not used for drawing.
                    If contador > 1 Then
                        alturaF = alturaF + 35
                    Else
                        y += 25
                    End If

                    Dim rect As New Rectangle(margem, alturaF, 50, 25)
                    ' The row number is LinhaAtual + 1, so numbering carries on across pages.
                    e.Graphics.DrawString(CStr(LinhaAtual + 1), font, Brushes.Black, rect, drawFormat)
                    Dim rect2 As New Rectangle(margem + 50, alturaF, 80, 25)
                    ' Grid columns 0 to 4 are drawn as code, description, quantity, unit value and
                    ' total value; both value columns get an R$ prefix and are hidden when
                    ' ocultarrel is not 0.
                    e.Graphics.DrawString(DtvResumo.Item(0, LinhaAtual).Value, font, Brushes.Black, rect2, drawFormat)
                    Dim rectDesc As New Rectangle(margem + 150, alturaF, 380, 25)
                    e.Graphics.DrawString(DtvResumo.Item(1, LinhaAtual).Value, font, Brushes.Black, rectDesc, drawFormat)
                    Dim rect4 As New Rectangle(margem + 480, alturaF, 150, 25)
                    e.Graphics.DrawString(DtvResumo.Item(2, LinhaAtual).Value, font, Brushes.Black, rect4, drawFormat)
                    Dim rect5 As New Rectangle(margem + 570, alturaF, 150, 25)
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("R$ " & DtvResumo.Item(3, LinhaAtual).Value, font, Brushes.Black, rect5, drawFormat)
                    End If
                    Dim rect6 As New Rectangle(margem + 700, alturaF, 150, 25)
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("R$ " & DtvResumo.Item(4, LinhaAtual).Value, font, Brushes.Black, rect6, drawFormat)
                    End If

                    contador += 1
                    LinhaAtual += 1
                    ' The break test runs after the row is drawn and LinhaAtual has advanced, so
                    ' the next call resumes at the following row. On an 1100-high page it fires
                    ' once alturaF exceeds 980: rows at 229, 264 and onward reach 999 on the 23rd
                    ' row.
                    If alturaF + 120 > e.PageBounds.Height Then
                        paginaatual = paginaatual + 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If

                End If

            End While

            ' The loop ends only when LinhaAtual reaches the row count, so this block runs on the
            ' page where the rows finish. soma keeps the total from being drawn twice in one pass,
            ' and the click handler clears it between the preview and the print.
            If LinhaAtual = nrolinhas Then
                alturaF = alturaF + 35
                If soma = False Then
                    e.Graphics.DrawLine(myPen, margem, alturaF, margem + 780, alturaF)
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Total: ", fontcabecalho, Brushes.Black, margem + 610, alturaF + 3, New StringFormat())
                    End If

                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("" & lbValorResumo.Text, fontcabecalho, Brushes.Black, margem + 700, alturaF + 3, New StringFormat())
                    End If
                    soma = True
                End If
                ' A closing rule is drawn 25 below the total line, whether or not the total text
                ' was drawn.
                alturaF += 25
                e.Graphics.DrawLine(myPen, margem, alturaF, margem + 780, alturaF)
                alturaF += 30
            End If


        Catch ex As Exception
            ' On any error the message and stack trace are shown, and HasMorePages stays False, so
            ' the document ends at this page.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)

        End Try
    End Sub

End Class
