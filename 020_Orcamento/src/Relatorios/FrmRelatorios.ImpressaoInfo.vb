' Draws the general project report and starts the form's print flows. pdInfo_PrintPage lays out a
' header, a footer with company data and a table of cost and margin rows. It keeps its progress in
' the form fields LinhaAtual, paginaatual and soma, which the print buttons reset before and after
' each preview and each real print. ToolBtnImprimir_Click picks one of several page handlers by
' the selected tab. The helper functions count, sum or copy module data from in-memory lists, or
' look up a module's table in a text file. The last two buttons open other dialogs only when a
' flag equals 1.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Math

Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders one page of the general report; the print system calls it again for each page while
    ''' HasMorePages is set. It reads paginaatual and soma to decide what to draw and changes both,
    ''' so callers must reset them between preview and printing. Any exception is shown in a message
    ''' box instead of ending the print.
    ''' </summary>
    Public Sub pdInfo_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim municipio As String = Globals.municipio
            Dim numRows As Integer = DtvResumo.Rows.Count
            Dim s As String = Nothing
            Dim words As String() = Nothing
            Dim width As Single = 0
            Dim height As Single = 0
            Dim left As Single = e.MarginBounds.Left - 80
            Dim top As Single = e.MarginBounds.Top + 100
            Dim right As Single = e.MarginBounds.Right - 80
            Dim bottom As Single = e.MarginBounds.Bottom

            Using linePen As New Pen(Drawing.Color.Black, 1),
                  gridPen As New Pen(Brushes.DarkGray, 1),
                  font1 As New System.Drawing.Font("Arial Narrow", 9, FontStyle.Bold),
                  font2 As New System.Drawing.Font("Arial", 12, FontStyle.Bold),
                  font3 As New System.Drawing.Font("Arial Narrow", 10, FontStyle.Bold),
                  font4 As New System.Drawing.Font("Arial", 9),
                  font5 As New System.Drawing.Font("Arial Narrow", 9)
            ' The dashed gray pen draws the thin separator under each table row; the solid black
            ' pen is for the header, footer and total lines.
            gridPen.DashStyle = Drawing2D.DashStyle.Dash
            Dim page As Integer = 0

            Dim ImageRectangle As Rectangle
            Dim ImagePoint As Point
            Dim posY As Integer = 10
            Dim posX As Integer = 20
            ' The logo is drawn only when the file at logo exists, otherwise that area stays
            ' blank. Using disposes the image, which releases the file that Image.FromFile keeps
            ' open.
            If File.Exists(logo) Then
                ImageRectangle = New Rectangle(posX, posY, 250, 60)
                ImagePoint = New Point(posX, posY)
                Using logoImg As Image = Image.FromFile(logo)
                    e.Graphics.DrawImage(logoImg, ImageRectangle)
                End Using
            End If

            ' sFmt2 is reused: first with Far alignment for the date line, then centered both ways
            ' for the title.
            Dim sFmt2 = New StringFormat()
            sFmt2.Alignment = StringAlignment.Far

            ' The date line is right-aligned in a 480-wide box starting 300 to the right of posX.
            ' It is built from the municipality, the current day, the month name from MonthName
            ' and the year, with two spaces before the year.
            ImageRectangle = New Rectangle(posX + 300, 60, 480, 34)
            e.Graphics.DrawString(municipio & ", " & DateTime.Now.Day.ToString & " de " & MonthName(DateTime.Now.Month) & " de  " & DateTime.Now.Year.ToString,
                            font5, Brushes.Black, ImageRectangle, sFmt2)

            sFmt2.Alignment = StringAlignment.Center
            sFmt2.LineAlignment = StringAlignment.Center
            ' The title box is 300 wide, so subtracting 150 centers it on half the page width plus
            ' posX; e.g. on an 850-wide page it starts at 20 + 425 - 150 = 295. The Double result
            ' is converted to Integer implicitly.
            ImageRectangle = New Rectangle(posX + (e.PageBounds.Width / 2) - 150, posY, 300, 30)
            e.Graphics.DrawString("Relatório Geral do Projeto", font2, Brushes.Black, ImageRectangle, sFmt2)

            'descricao do Projeto
            posY += 10

            ' Project details appear only on the first page. On later pages posY stays at 20 and
            ' the table header is placed 35 below that.
            If paginaatual = 1 Then
                posY = posY + 80

                ' The order line takes 17 units only when the order text is not empty, so the
                ' lines below move up when it is missing.
                If TxtPedido.Text <> "" Then
                    'imprime o numero do pedido
                    e.Graphics.DrawString("Pedido: ", font1, Brushes.Black, posX, posY, New StringFormat())
                    ' Values sit 100 to the right of their bold labels, and each printed detail
                    ' line adds 17 to posY.
                    e.Graphics.DrawString(TxtPedido.Text, font5, Brushes.Black, posX + 100, posY, New StringFormat())

                    posY = posY + 17
                End If

                'imprime a data do projeto
                e.Graphics.DrawString("Data: ", font1, Brushes.Black, posX, posY, New StringFormat())
                e.Graphics.DrawString(LbData.Text, font5, Brushes.Black, posX + 100, posY, New StringFormat())

                ' Comparing a String with Nothing in VB treats Nothing as an empty string, so this
                ' is true for any non-empty seller text.
                If LbVendedor.Text <> Nothing Then
                    'imprime o codigo do vendedor
                    posY = posY + 17
                    e.Graphics.DrawString("Usuário: ", font1, Brushes.Black, posX, posY, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, font5, Brushes.Black, posX + 100, posY, New StringFormat())
                End If

                'imprime o nome do projeto
                posY = posY + 17
                e.Graphics.DrawString("Projeto: ", font1, Brushes.Black, posX, posY, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, font5, Brushes.Black, posX + 100, posY, New StringFormat())

            End If

            Dim sFmt = New StringFormat()
            sFmt.Alignment = StringAlignment.Center


            ' The footer starts 30 below the bottom margin as three centered lines, each 17 high,
            ' in a 450-wide box: company name, address with municipality and state, then phone and
            ' email. The page number shares the third line at the right.
            bottom = bottom + 30
            Dim PageSize As New Size(450, 17)
            e.Graphics.DrawLine(linePen, posX, bottom, posX + 780, bottom)
            Dim TextRectangle As New Rectangle(New Point(CInt(e.PageBounds.Width / 2 - PageSize.Width / 2),
                                         CInt(bottom)), PageSize)
            e.Graphics.DrawString(nomeemp, font4, Brushes.Black, TextRectangle, sFmt)

            bottom = bottom + 17
            TextRectangle = New Rectangle(New Point(CInt(e.PageBounds.Width / 2 - PageSize.Width / 2),
                                        CInt(bottom)), PageSize)
            e.Graphics.DrawString(endemp & ", " & numero & " - " & Globals.municipio & " - " & uf, font4, Brushes.Black, TextRectangle, sFmt)
            bottom = bottom + 17
            TextRectangle = New Rectangle(New Point(CInt(e.PageBounds.Width / 2 - PageSize.Width / 2),
                                        CInt(bottom)), PageSize)
            e.Graphics.DrawString(telemp & " - " & emailemp, font4, Brushes.Black, TextRectangle, sFmt)
            e.Graphics.DrawString("Pagina : " & paginaatual, font4, Brushes.Black, posX + 700, bottom, New StringFormat())

            ' From here sFmt is reused for table cells, left-aligned and vertically centered in
            ' their 25-high boxes.
            sFmt.Alignment = StringAlignment.Near
            sFmt.LineAlignment = StringAlignment.Center


            Dim FrmImage As Image = Nothing
            Dim contador As Integer = 1
            Dim item As String = Nothing
            Dim primeira As Boolean = False
            Dim descri As String = Nothing
            Dim Unidade As String = Nothing
            Dim valor As String = Nothing

            ' LinhaAtual is set to 1 on every call, so each page builds the table starting from
            ' row 1.
            LinhaAtual = 1

            ' The first pass draws the column header without advancing LinhaAtual; each later pass
            ' draws one data row for the current LinhaAtual.
            While LinhaAtual <= 13
                Dim conta As Boolean = True
                If primeira = False Then
                    primeira = True
                    ' The header goes 35 below the project details. E.g. on page 1 with order,
                    ' seller and project lines, posY = 100 + 17 + 17 + 17 = 151, so the header is
                    ' at 186.
                    If LinhaAtual > 1 Then
                        height = height + 105
                    Else
                        height = posY + 35
                    End If

                    contador = 1
                    'cabeçalho
                    posY = CInt(height)
                    e.Graphics.DrawString("Item", font1, Brushes.Black, posX, posY, New StringFormat())
                    e.Graphics.DrawString("Descrição", font1, Brushes.Black, posX + 50, posY, New StringFormat())
                    e.Graphics.DrawString("Unidade", font1, Brushes.Black, posX + 570, posY, New StringFormat())
                    e.Graphics.DrawString("Vl. Total", font1, Brushes.Black, posX + 700, posY, New StringFormat())

                    ' Two solid lines frame the header band, one 20 below the labels and one 20
                    ' further down. The first data row starts 3 below the second line, at 229 in
                    ' the example above.
                    posY = posY + 20
                    e.Graphics.DrawLine(linePen, posX, posY, posX + 780, posY)
                    posY = posY + 3
                    posY = posY + 17
                    e.Graphics.DrawLine(linePen, posX, posY, posX + 780, posY)
                    height = posY + 3

                Else
                    ' The first data row uses the height left by the header, and each later row
                    ' moves 35 down. Continuing the example, rows start at 229, 264, 299, and row
                    ' 12 at 229 + 11 * 35 = 614.
                    If contador > 1 Then
                        height = height + 35
                    Else
                        posY = posY + 25
                    End If

                    ' vlrcliente is the client's net amount, the total minus the maximum discount.
                    ' vlrimposto adds commission, assembly, taxes, RT, extras and the materials
                    ' cost.
                    Dim vlrcliente As Single = ValorTotal - TotalDescontoMax
                    ' The materials cost comes from label text. After "R$ " is removed, VB's
                    ' implicit conversion parses it under the current culture, and text that does
                    ' not parse throws, ending in the Catch below.
                    Dim vlrimposto As Single = Totalcomissao + Totalmontagem + Totalimposto + Totalrt + Totaladicional + lbValorResumo.Text.Replace("R$ ", "")

                    ' Each LinhaAtual value picks the row's description, its unit column (a
                    ' percentage or "-") and its value. Rows 1 to 3 copy text already shown in the
                    ' form's labels, and rows 4 to 9 format stored totals with two decimals.
                    Select Case LinhaAtual
                        Case 1
                            descri = "Custo de Materiais"
                            Unidade = "-"
                            valor = lbValorResumo.Text
                        Case 2
                            descri = "Custo de Serviços"
                            Unidade = "-"
                            valor = lbValorServicos.Text
                        Case 3
                            descri = "Valor Total Bruto"
                            Unidade = "-"
                            valor = lbValorCApp.Text
                        Case 4
                            descri = "Valor total de comissão"
                            Unidade = comissao & " %"
                            valor = "R$ " & Totalcomissao.ToString("0.00")
                        Case 5
                            descri = "Valor total de montagem"
                            Unidade = montagem & " %"
                            valor = "R$ " & Totalmontagem.ToString("0.00")
                        Case 6
                            descri = "Valor total de impostos"
                            Unidade = imposto & " %"
                            valor = "R$ " & Totalimposto.ToString("0.00")
                        Case 7
                            descri = "Valor total de RT"
                            Unidade = rt & " %"
                            valor = "R$ " & Totalrt.ToString("0.00")
                        Case 8
                            descri = "Valor total de Adicionais"
                            Unidade = adicional & " %"
                            valor = "R$ " & Totaladicional.ToString("0.00")
                        Case 9
                            descri = "Valor do Desconto"
                            Unidade = PercDesconto & " %"
                            valor = "R$ " & TotalDescontoProjeto.ToString("0.00")
                        Case 10
                            descri = "Valor total Líquido"
                            Unidade = "-"
                            valor = "R$ " & (ValorTotal - TotalDescontoMax).ToString("0.00")
                        Case 11
                            descri = "Valor total de tributos (descontos)"
                            Unidade = "-"
                            valor = "R$ " & (vlrimposto).ToString("0.00")
                        Case 12
                            descri = "Percentual de ganho sobre o projeto"
                            Unidade = "-"
                            ' The gain percentage is (net - costs) * 100 / net; e.g. a net of 1000
                            ' and costs of 300 give 70.00%. These are Single values, so a zero net
                            ' yields infinity or NaN text rather than an exception.
                            valor = CDbl((vlrcliente - vlrimposto) * 100 / vlrcliente).ToString("0.00") & "%"
                        Case 13
                            descri = "Valor real de ganho sobre o projeto"
                            Unidade = "-"
                            valor = "R$ " & (vlrcliente - vlrimposto).ToString("0.00")

                    End Select

                    If conta = True Then

                        ImageRectangle = New Rectangle(posX, CInt(height), 50, 25)
                        e.Graphics.DrawString(LinhaAtual, font5, Brushes.Black, ImageRectangle, sFmt)

                        ImageRectangle = New Rectangle(posX + 50, CInt(height), 380, 25)
                        e.Graphics.DrawString(descri, font5, Brushes.Black, ImageRectangle, sFmt)

                        ImageRectangle = New Rectangle(posX + 570, CInt(height), 150, 25)
                        e.Graphics.DrawString(Unidade, font5, Brushes.Black, ImageRectangle, sFmt)

                        ImageRectangle = New Rectangle(posX + 700, CInt(height), 150, 25)
                        e.Graphics.DrawString(valor, font5, Brushes.Black, ImageRectangle, sFmt)

                        e.Graphics.DrawLine(gridPen, posX, height + 20, posX + 780, height + 20)
                    End If

                    ' The loop leaves right after drawing row 12. The page-break test below does
                    ' not run for that row, and the closing block after the loop is reached with
                    ' LinhaAtual equal to 12.
                    If LinhaAtual = 12 Then
                        Exit While
                    End If

                    contador = contador + 1
                    LinhaAtual = LinhaAtual + 1
                    ' When the next row would come within 80 of the page's bottom edge,
                    ' paginaatual and printpages advance and HasMorePages requests another page.
                    ' Exit Try also leaves the Using block, which disposes the pens and fonts.
                    If height + 80 > e.PageBounds.Height Then
                        paginaatual = paginaatual + 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Try
                    End If
                End If
            End While
            ' The closing block starts 35 below the last row. The solid line and the "Total do
            ' projeto" with ValorFinal are drawn once per print run, because soma stays True until
            ' a print button resets it. A final line follows 25 lower.
            If LinhaAtual = 12 Then
                height = height + 35
                If soma = False Then
                    e.Graphics.DrawLine(linePen, posX, height, posX + 780, height)

                    e.Graphics.DrawString("Total do projeto: ", font1, Brushes.Black, posX + 610, height + 3, New StringFormat())
                    e.Graphics.DrawString("R$ " & ValorFinal.ToString("0.00"), font1, Brushes.Black, posX + 700, height + 3, New StringFormat())

                    soma = True
                End If

                height = height + 25
                e.Graphics.DrawLine(linePen, posX, height, posX + 780, height)
                height = height + 30
            End If
            End Using

        Catch ex As Exception
            ' Errors during drawing, such as a failed number conversion, are shown with their
            ' stack trace, and the page ends with whatever was already drawn.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the ListaPecas entries whose CodModulo equals codigo. List.FindAll returns an empty
    ''' list, never Nothing, when nothing matches, so the result is 0 in that case.
    ''' </summary>
    Private Function GetCountModulo(ByVal codigo As String) As Integer

        Dim counter = 0
        Dim resultList = ListaPecas.FindAll(Function(y) y.CodModulo = codigo)
        If Not IsNothing(resultList) Then
            counter = resultList.Count
        End If

        GetCountModulo = counter

    End Function
    ''' <summary>
    ''' Sums Valor over the ListaPecas entries whose CodModulo equals codigo, giving 0 when none
    ''' match.
    ''' </summary>
    Private Function GetSomaModulo(ByVal codigo As String) As Single

        Dim counter As Single = 0
        Dim Sum As Single = 0
        Dim resultList = ListaPecas.FindAll(Function(y) y.CodModulo = codigo)
        If Not IsNothing(resultList) Then
            For i = 0 To resultList.Count - 1
                Sum = Sum + resultList(i).Valor
            Next
        End If

        counter = Sum

        ' The sum is formatted with two decimals and that string is converted back to Single, so
        ' the result is rounded to two places; e.g. 10.456 becomes 10.46. Both steps use the
        ' current culture.
        GetSomaModulo = counter.ToString("0.00")

    End Function
    ''' <summary>
    ''' Finds the table name for a module in listamodulos.txt under mpath. It falls back to "domus"
    ''' when movel is empty, the file is absent or no record matches.
    ''' </summary>
    Private Function GetTabelaMovel(ByVal movel As String) As String

        Dim tabela As String = "domus"
        If (movel = "") Or (movel = Nothing) Then
            tabela = tabela
        Else
            If File.Exists(mpath & "listamodulos.txt") Then
                'carrega as tabelas
                Dim SR As New StreamReader(mpath & "listamodulos.txt")
                Dim xline As String = SR.ReadToEnd()
                SR.Close()
                'separar os modulos
                Dim aModulo() As String
                ' Records are split on CR only, so each record after the first starts with the LF
                ' of a CRLF line end. That is why LF is stripped from the fields before use.
                aModulo = xline.Split(Chr(13))
                'carrega os campos dos modulos
                Dim modulo As String
                Dim aCampo() As String
                For Each modulo In aModulo
                    ' Empty pieces are skipped, and the next test ignores records with fewer than
                    ' five comma-separated fields.
                    If modulo <> Nothing Then
                        'separar os campos
                        aCampo = modulo.Split(",")
                        If aCampo.Count > 4 Then
                            'pega o modulo para inserir a tabela de porta
                            If LCase(Trim(aCampo(0).Replace(vbLf, "").Replace(vbCrLf, ""))) = LCase(Trim(movel)) Then
                                tabela = Trim((aCampo(4)).Replace(vbLf, "").Replace(vbCrLf, ""))
                                Exit For
                            End If
                        End If
                    End If
                Next modulo
            End If
            tabela = tabela

        End If

        GetTabelaMovel = tabela

    End Function
    ''' <summary>
    ''' Fills ListaPecasTemp with new Componentes built field by field from the components of the
    ''' first ListaModulos entry whose Codigo equals codigo. The return value is always 0, so
    ''' callers read the result from ListaPecasTemp.
    ''' </summary>
    Private Function PreencherListaPecasTemp(ByVal codigo As String) As Integer
        PreencherListaPecasTemp = Nothing
        Dim resultado As Integer = 0
        ' A new list is assigned on every call, so entries from a previously loaded module do not
        ' remain.
        ListaPecasTemp = New List(Of Componentes)
        Dim tempLista As List(Of Componentes) = ListaModulos.Find(Function(y) y.Codigo = codigo).ListaComponentes

        ' The copy runs only when the module's component list is not Nothing; otherwise
        ' ListaPecasTemp stays empty.
        If Not IsNothing(tempLista) Then
            For i = 0 To tempLista.Count - 1
                Dim tmp As New Componentes
                With tmp
                    .Index = tempLista(i).Index
                    .CodModulo = tempLista(i).CodModulo
                    .CodMat = tempLista(i).CodMat
                    .DescriMat = tempLista(i).DescriMat
                    .Quantidade = tempLista(i).Quantidade
                    .Unidades = tempLista(i).Unidades
                    .DescriPeca = tempLista(i).DescriPeca
                    .Fitas = tempLista(i).Fitas
                    .Valor = tempLista(i).Valor
                    .Tipo = tempLista(i).Tipo
                End With
                ListaPecasTemp.Add(tmp)
            Next
        End If
        PreencherListaPecasTemp = resultado
    End Function
    ''' <summary>
    ''' Shows the general report in the FrmPrint preview. If that dialog returns OK and the printer
    ''' dialog is accepted, it prints the same PrintDocument.
    ''' </summary>
    Private Sub btnPrint2_Click(sender As Object, e As EventArgs)

        Dim FrmPrint As New FrmPrint
        Dim pd As New Printing.PrintDocument

        ' The PrintPage handler is attached before the document reaches the preview control, which
        ' renders the pages through it.
        AddHandler pd.PrintPage, AddressOf pdInfo_PrintPage
        FrmPrint.PrintPreviewControl1.Document = pd
        pd.DocumentName = "Relatório Geral do Projeto"
        FrmPrint.ShowDialog()

        ' Rendering the preview advances paginaatual and sets soma, so both are reset before the
        ' real print. Without this the printed copy would lack the first-page project details and
        ' the total line.
        LinhaAtual = 0
        paginaatual = 1
        soma = False

        If FrmPrint.DialogResult = DialogResult.OK Then
            PrintDialog1.Document = pd
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                pd.DocumentName = "Relatório Geral do Projeto"
                ' StandardPrintController sends the pages without the default printing progress
                ' window.
                pd.PrintController = New Printing.StandardPrintController
                pd.Print()
            End If
        End If
        FrmPrint.Dispose()
        pd.Dispose()

        ' The fields are reset again so the next preview of any report starts at page 1 with the
        ' total not yet drawn.
        LinhaAtual = 0
        paginaatual = 1
        soma = False

    End Sub

    ''' <summary>
    ''' Prints the report for the selected tab. Each tab value from 0 to 4 uses its own grid for the
    ''' empty check and its own PrintPage handler, with the same preview, reset, print and reset
    ''' order as btnPrint2_Click. Other tab values do nothing.
    ''' </summary>
    Private Sub ToolBtnImprimir_Click(sender As Object, e As EventArgs) Handles ToolBtnImprimir.Click

        Select Case tab
            Case 0
                If DtvResumo.Rows.Count > 0 Then
                    Dim FrmPrint As New FrmPrint
                    Dim pd As New Printing.PrintDocument

                    AddHandler pd.PrintPage, AddressOf pdResumo_PrintPage
                    FrmPrint.PrintPreviewControl1.Document = pd
                    pd.DocumentName = lbRelatório.Text
                    FrmPrint.ShowDialog()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False

                    If FrmPrint.DialogResult = DialogResult.OK Then
                        PrintDialog1.Document = pd
                        If PrintDialog1.ShowDialog() = DialogResult.OK Then
                            pd.DocumentName = lbRelatório.Text
                            pd.PrintController = New Printing.StandardPrintController
                            pd.Print()
                        End If
                    End If
                    FrmPrint.Dispose()
                    pd.Dispose()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False
                Else
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                End If
            Case 1
                If DtvServicos.Rows.Count > 0 Then
                    Dim FrmPrint As New FrmPrint
                    Dim pd As New Printing.PrintDocument

                    AddHandler pd.PrintPage, AddressOf pdServicos_PrintPage
                    FrmPrint.PrintPreviewControl1.Document = pd
                    pd.DocumentName = lbRelatório.Text
                    FrmPrint.ShowDialog()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False

                    If FrmPrint.DialogResult = DialogResult.OK Then
                        PrintDialog1.Document = pd
                        If PrintDialog1.ShowDialog() = DialogResult.OK Then
                            pd.DocumentName = lbRelatório.Text
                            pd.PrintController = New Printing.StandardPrintController
                            pd.Print()
                        End If
                    End If
                    FrmPrint.Dispose()
                    pd.Dispose()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False
                Else
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                End If
            Case 2
                If DtvMod.Rows.Count > 0 Then
                    ' For the modules report the user picks Yes for all components (tipoPrint 0)
                    ' or No for cut pieces only (tipoPrint 1). This happens before the preview
                    ' renders, so the page handler already sees the choice.
                    Dim resposta As DialogResult = MsgBox("Imprimir todos os componentes dos módulos? " & vbCr & vbCr & "SIM - Todos os componentes " & vbCr & vbCr & "NÃO - Apenas as peças para corte", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Opção de impressão")
                    If resposta = DialogResult.Yes Then
                        tipoPrint = 0
                    Else
                        tipoPrint = 1
                    End If

                    Dim FrmPrint As New FrmPrint
                    Dim pd As New Printing.PrintDocument

                    AddHandler pd.PrintPage, AddressOf pdModulos_PrintPage
                    FrmPrint.PrintPreviewControl1.Document = pd
                    pd.DocumentName = lbRelatório.Text
                    FrmPrint.ShowDialog()

                    ' This report's handler also keeps module and vector positions, so
                    ' LinhaModAtual and LinhaVetor are reset along with the shared fields.
                    LinhaAtual = 0
                    paginaatual = 1
                    LinhaModAtual = 0
                    LinhaVetor = 0
                    soma = False

                    If FrmPrint.DialogResult = DialogResult.OK Then
                        PrintDialog1.Document = pd
                        If PrintDialog1.ShowDialog() = DialogResult.OK Then
                            pd.DocumentName = lbRelatório.Text
                            pd.PrintController = New Printing.StandardPrintController
                            pd.Print()
                        End If
                    End If
                    FrmPrint.Dispose()
                    pd.Dispose()

                    LinhaAtual = 0
                    paginaatual = 1
                    LinhaModAtual = 0
                    LinhaVetor = 0
                    soma = False
                Else
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                End If
            Case 3
                If DtvListaPecas.Rows.Count > 0 Then
                    Dim FrmPrint As New FrmPrint
                    Dim pd As New Printing.PrintDocument

                    AddHandler pd.PrintPage, AddressOf pdPecas_PrintPage
                    FrmPrint.PrintPreviewControl1.Document = pd
                    pd.DocumentName = lbRelatório.Text
                    FrmPrint.ShowDialog()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False

                    If FrmPrint.DialogResult = DialogResult.OK Then
                        PrintDialog1.Document = pd
                        If PrintDialog1.ShowDialog() = DialogResult.OK Then
                            pd.DocumentName = lbRelatório.Text
                            pd.PrintController = New Printing.StandardPrintController
                            pd.Print()
                        End If
                    End If
                    FrmPrint.Dispose()
                    pd.Dispose()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False
                Else
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                End If
            Case 4
                If DtvCustos.Rows.Count > 0 Then
                    Dim FrmPrint As New FrmPrint
                    Dim pd As New Printing.PrintDocument

                    AddHandler pd.PrintPage, AddressOf pdRel_PrintPage
                    FrmPrint.PrintPreviewControl1.Document = pd
                    pd.DocumentName = lbRelatório.Text
                    FrmPrint.ShowDialog()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False

                    If FrmPrint.DialogResult = DialogResult.OK Then
                        PrintDialog1.Document = pd
                        If PrintDialog1.ShowDialog() = DialogResult.OK Then
                            pd.DocumentName = lbRelatório.Text
                            pd.PrintController = New Printing.StandardPrintController
                            pd.Print()
                        End If
                    End If
                    FrmPrint.Dispose()
                    pd.Dispose()

                    LinhaAtual = 0
                    paginaatual = 1
                    soma = False
                Else
                    MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                End If
        End Select

    End Sub

    Private Sub ToolBtnPlanos_Click(sender As Object, e As EventArgs) Handles ToolBtnPlanos.Click
        ' Cut plans open only when cobrarscorte is exactly 1, with Opt.FrmPrw cast to Form and
        ' shown modally; any other value shows a notice.
        If cobrarscorte = 1 Then
            CType(Opt.FrmPrw, Form).ShowDialog()
        Else
            MsgBox("Serviço de corte não habilitado", MsgBoxStyle.Information, "Mensagem")
        End If
    End Sub

    Private Sub ToolBtnUsinagens_Click(sender As Object, e As EventArgs) Handles ToolBtnUsinagens.Click
        ' Same pattern for machining: frmUsi opens modally only when cobrarsusinagem equals 1.
        If cobrarsusinagem = 1 Then
            frmUsi.ShowDialog()
        Else
            MsgBox("Serviço de usinagens não habilitado", MsgBoxStyle.Information, "Mensagem")
        End If
    End Sub

End Class
End Namespace
