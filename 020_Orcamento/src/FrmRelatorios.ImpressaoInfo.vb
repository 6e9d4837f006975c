' Draws the general project report page by page for a PrintDocument and includes helpers that
' query the in-memory parts list (ListaPecas) and a module table file. pdInfo_PrintPage reads the
' company header data from arqempresa or from GetConfig. It then draws the logo, date, title,
' order details on page 1, a footer with company data, and twelve fixed summary rows of
' commission, assembly, tax, RT, extras, discount and profit figures. Paging state is shared
' through the form fields LinhaAtual, paginaatual, printpages and soma. btnPrint2_Click resets
' these fields after the preview and again after printing, so each render starts from page 1 and
' the project total can be drawn once more.
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form


#Region " Printpage "

    ''' <summary>
    ''' Page handler called once per page by PrintDocument. Vertical positions are in page units,
    ''' where yposicao tracks the top block and ValorApp tracks the table rows. LinhaAtual is set to
    ''' 1 at the start of every call. When the rows overflow the page, the handler sets HasMorePages
    ''' and leaves early.
    ''' </summary>
    Sub pdInfo_PrintPage(sender As Object, e As PrintPageEventArgs)

        ' Any exception is shown in a message box with its stack trace. HasMorePages then stays at
        ' its default of False, so printing ends after that page.
        Try

            Dim Municipio As String = GetConfig("municipio")

            'propriedades do cabecalho
            Dim CampoLogomarca As String = Nothing
            Dim CampoNomeEmpresa As String = Nothing
            Dim Campoendereco As String = Nothing
            Dim Campocep As String = Nothing
            Dim Campofones As String = Nothing
            Dim Campomail As String = Nothing
            Dim CampoCabecalho As String = Nothing
            Dim varConfigEmpresa() As String
            Dim strLinha As String
            Dim strConfigEmpresaBuffer As System.IO.StreamReader
            Dim TotalLinhasDesc As Integer = DtvResumo.Rows.Count
            Dim CMedio As Single
            Dim ValorApp As Single


            strLinha = Nothing
            varConfigEmpresa = Nothing

            ' When the file's first line is non-blank, only the cabecalho setting is read, and the
            ' name, address, phone and e-mail fields keep their initial Nothing. When the line is
            ' blank or the file is missing, every header field comes from GetConfig.
            If File.Exists(arqempresa) Then
                strConfigEmpresaBuffer = New System.IO.StreamReader(arqempresa)
                strLinha = strConfigEmpresaBuffer.ReadLine()
                strConfigEmpresaBuffer.Close()

                If Trim(strLinha) <> "" Then
                    varConfigEmpresa = strLinha.Split((";"))

                    If varConfigEmpresa.Count > 1 Then



                    End If

                    CampoCabecalho = GetConfig("cabecalho")

                Else
                    CampoLogomarca = GetConfig("logo")
                    CampoNomeEmpresa = GetConfig("nome")
                    Campoendereco = GetConfig("endereco")
                    Campocep = GetConfig("cep")
                    Campofones = GetConfig("telefone1")
                    Campomail = GetConfig("e-mail")
                    CampoCabecalho = GetConfig("cabecalho")
                    Municipio = GetConfig("municipio")
                End If
            Else
                CampoLogomarca = GetConfig("logo")
                CampoNomeEmpresa = GetConfig("nome")
                Campoendereco = GetConfig("endereco")
                Campocep = GetConfig("cep")
                Campofones = GetConfig("telefone1")
                Campomail = GetConfig("e-mail")
                CampoCabecalho = GetConfig("cabecalho")
                Municipio = GetConfig("municipio")
            End If


            CMedio = 0
            ValorApp = 0

            '1a.pagina
            Dim cabecalho As Rectangle = e.MarginBounds 'Ajusta as margens
            ' Largura_cab, Topo and Largura are computed but not used below, while Altura
            ' positions the footer.
            Dim Largura_cab As Single = cabecalho.Left - 80
            Dim Topo As Single = cabecalho.Top + 100
            Dim Largura As Single = cabecalho.Right - 80   'Largura da pagina
            Dim Altura As Single = cabecalho.Bottom


            'Define o estilo da borda
            Using borda As New Pen(System.Drawing.Color.Black, 1.0F),
                  borda3 As New Pen(Brushes.DarkGray, 1.0F),
                  font7 As New Font("Arial Narrow", 8, FontStyle.Bold),
                  font10 As New Font("Arial Narrow", 10, FontStyle.Bold),
                  font9 As New Font("Arial Narrow", 9, FontStyle.Bold),
                  font6 As New Font("Calibri", 8),
                  font6_6 As New Font("Arial Narrow", 8)
            ' The dashed gray pen draws the separator under each summary row, and the solid black
            ' pen draws the header and total rules.
            borda3.DashStyle = Drawing2D.DashStyle.Dash
            Dim tamanho_rect As Rectangle

            Dim xposicao As Integer = 0
            Dim yposicao As Integer = 10 + 0
            Dim xposicao2 As Integer = 10 + 10
            Dim pont As Point

            ' The logo is drawn only if the configured path points to an existing file. It is
            ' scaled into a 250 by 60 box at (20, 10). The Using block disposes the image, which
            ' releases the file after drawing.
            If File.Exists(CampoLogomarca) Then
                tamanho_rect = New Rectangle(xposicao2, yposicao, 250, 60)
                pont = New Point(xposicao2, yposicao)
                Using logo As Image = Image.FromFile(CampoLogomarca)
                    e.Graphics.DrawImage(logo, tamanho_rect)
                End Using

            End If


            ' The city and long date are written at a fixed position of x = 650, y = 50, using
            ' MonthName for the month name.
            e.Graphics.DrawString(Municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & " de  " & Date.Now.Year.ToString, font6_6, Brushes.Black, xposicao2 + 630, 50, New StringFormat())

            '## Cabeçalho ## 
            '##################
            '## cabecalho principal

            Dim stralign As New StringFormat
            stralign.Alignment = StringAlignment.Center
            stralign.LineAlignment = StringAlignment.Center
            ' The 300-wide title box starts at PageWidth/2 - 150 + 20. For a page 850 wide, it
            ' spans 295 to 595, so the title is centred 20 units right of the page middle.
            tamanho_rect = New Rectangle(xposicao2 + e.PageBounds.Width / 2 - 150, yposicao, 300, 30)
            e.Graphics.DrawString("Relatório Geral do Projeto", font10, Brushes.Black, tamanho_rect, stralign)

            yposicao = yposicao + 10

            ' Order, date, optional user and project lines are drawn only on page 1, each 17 units
            ' below the previous one. Starting from yposicao = 20, page 1 ends at 151 when a user
            ' is shown and at 134 when none is.
            If (paginaatual = 1) Then

                yposicao = yposicao + 80
                e.Graphics.DrawString("Pedido: ", font7, Brushes.Black, xposicao2, yposicao, New StringFormat())
                e.Graphics.DrawString(TxtPedido.Text, font6_6, Brushes.Black, xposicao2 + 100, yposicao, New StringFormat())

                yposicao = yposicao + 17
                e.Graphics.DrawString("Data: ", font7, Brushes.Black, xposicao2, yposicao, New StringFormat())
                e.Graphics.DrawString(LbData.Text, font6_6, Brushes.Black, xposicao2 + 100, yposicao, New StringFormat())


                ' Comparing a String to Nothing in VB treats Nothing as "", so this line is
                ' skipped when the label is empty.
                If (LbVendedor.Text <> Nothing) Then
                    yposicao = yposicao + 17
                    e.Graphics.DrawString("Usuário: ", font7, Brushes.Black, xposicao2, yposicao, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, font6_6, Brushes.Black, xposicao2 + 100, yposicao, New StringFormat())
                End If

                yposicao = yposicao + 17
                e.Graphics.DrawString("Projeto: ", font7, Brushes.Black, xposicao2, yposicao, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, font6_6, Brushes.Black, xposicao2 + 100, yposicao, New StringFormat())

            End If

            Dim tamanhoString As String = Nothing
            Dim larguraString As Integer = 0

            ' The footer starts 30 units below the bottom margin. With 1-inch margins on an
            ' 1100-tall page, MarginBounds.Bottom is 1000, so the rule is drawn at 1030.
            Altura = Altura + 30
            e.Graphics.DrawLine(borda, xposicao2, Altura, xposicao2 + 780, Altura)


            tamanhoString = CampoNomeEmpresa
            ' Text width is estimated at 5 units per character to centre each footer line. For a
            ' 30-character name, the width is 150 and x = 850/2 - 75 = 350 on an 850-wide page.
            larguraString = tamanhoString.Length * 5
            e.Graphics.DrawString(CampoNomeEmpresa, font6, Brushes.Black, e.PageBounds.Width / 2 - larguraString / 2, Altura, New StringFormat())

            Altura = Altura + 17
            tamanhoString = Campoendereco & " - " & Campocep
            larguraString = tamanhoString.Length * 5
            e.Graphics.DrawString(Campoendereco & " - " & Campocep, font6, Brushes.Black, e.PageBounds.Width / 2 - larguraString / 2, Altura, New StringFormat())

            Altura = Altura + 17
            tamanhoString = Campofones & " - " & Campomail
            larguraString = tamanhoString.Length * 5
            e.Graphics.DrawString(Campofones & " - " & Campomail, font6, Brushes.Black, e.PageBounds.Width / 2 - larguraString / 2, Altura, New StringFormat())


            ' The page number shares the baseline of the third footer line, at the right side of
            ' the page.
            e.Graphics.DrawString("Pagina : " & paginaatual, font6, Brushes.Black, xposicao2 + 700, Altura, New StringFormat())

            Dim strformat As New StringFormat()
            strformat.Alignment = StringAlignment.Near
            strformat.LineAlignment = StringAlignment.Center

            Dim imFoto As Image = Nothing
            Dim column As Integer = 1
            Dim PrimeiraLinha As Boolean
            Dim Linhastring As String = Nothing
            Dim strSituacao As String
            Dim strDescricao As String = Nothing
            Dim strResultado As String = Nothing

            PrimeiraLinha = False
            strSituacao = Nothing


            ' The first pass through the loop draws only the column headers and does not advance
            ' LinhaAtual. Each later pass draws summary row LinhaAtual, so rows 1 to 12 follow the
            ' header.
            LinhaAtual = 1
            While LinhaAtual <= 12
                If Not PrimeiraLinha Then
                    PrimeiraLinha = True
                    If LinhaAtual > 1 Then
                        ValorApp = ValorApp + 105
                    Else
                        ' The header goes 35 units below the top block. After the two rules,
                        ' ValorApp ends 43 units lower, so for yposicao 151 the first row is at
                        ' 229.
                        ValorApp = yposicao + 35
                    End If
                    column = 1
                    yposicao = ValorApp

                    e.Graphics.DrawString("Item", font7, Brushes.Black, xposicao2, yposicao, New StringFormat())
                    e.Graphics.DrawString("Descrição", font7, Brushes.Black, xposicao2 + 50, yposicao, New StringFormat())
                    e.Graphics.DrawString("Unidade", font7, Brushes.Black, xposicao2 + 570, yposicao, New StringFormat())
                    e.Graphics.DrawString("Vl. Total", font7, Brushes.Black, xposicao2 + 700, yposicao, New StringFormat())

                    yposicao = yposicao + 20

                    e.Graphics.DrawLine(borda, xposicao2, yposicao, xposicao2 + 780, yposicao)
                    yposicao = yposicao + 3

                    yposicao = yposicao + 17
                    e.Graphics.DrawLine(borda, xposicao2, yposicao, xposicao2 + 780, yposicao)

                    ValorApp = yposicao + 3


                Else
                    ' The first data row reuses ValorApp as set after the header, and each later
                    ' row goes 35 units lower. Row 12 therefore sits 11 * 35 = 385 below row 1, at
                    ' 614 in the example.
                    If column > 1 Then
                        ValorApp = ValorApp + 35
                    Else
                        yposicao = yposicao + 25
                    End If

                    ' The net project value is the gross total minus the maximum allowed discount.
                    Dim ValordoProjeto As Single = ValorTotal - TotalDescontoMax
                    ' The materials cost label text has "R$ " removed and is added as a number
                    ' through VB's implicit String conversion. Text that does not parse as a
                    ' number throws an exception and reaches the Catch block.
                    Dim ValorTotalTributos As Single = totalcomissao + totalmontagem + Totalimposto + Totalrt + Totaladicional + lbValorResumo.Text.Replace("R$ ", "")


                    ' Each case fills the three text columns of one fixed row. Percentages come
                    ' from the form's rate fields and amounts from the matching totals, formatted
                    ' to two decimals.
                    Select Case LinhaAtual

                        Case 1
                            strSituacao = "Custo de Materiais"
                            strDescricao = "-"
                            strResultado = lbValorResumo.Text
                            Exit Select

                        Case 2
                            strSituacao = "Valor Total Bruto"
                            strDescricao = "-"
                            strResultado = lbValorCApp.Text
                            Exit Select

                        Case 3
                            strSituacao = "Valor total de comissão"
                            strDescricao = comissao & " %"
                            strResultado = "R$ " & totalcomissao.ToString("0.00")
                            Exit Select

                        Case 4
                            strSituacao = "Valor total de montagem"
                            strDescricao = montagem & " %"
                            strResultado = "R$ " & totalmontagem.ToString("0.00")
                            Exit Select

                        Case 5
                            strSituacao = "Valor total de impostos"
                            strDescricao = imposto & " %"
                            ' VB identifiers are case-insensitive, so totalimposto is the same
                            ' field as Totalimposto used in the sum above.
                            strResultado = "R$ " & totalimposto.ToString("0.00")
                            Exit Select

                        Case 6
                            strSituacao = "Valor total de RT"
                            strDescricao = rt & " %"
                            strResultado = "R$ " & totalrt.ToString("0.00")
                            Exit Select

                        Case 7
                            strSituacao = "Valor total de Adicionais"
                            strDescricao = adicional & " %"
                            strResultado = "R$ " & totaladicional.ToString("0.00")
                            Exit Select

                        Case 8
                            strSituacao = "Valor do Desconto Máximo permitido"
                            strDescricao = desconto & " %"
                            strResultado = "R$ " & TotalDescontoMax.ToString("0.00")
                            Exit Select

                        Case 9
                            strSituacao = "Valor total Líquido"
                            strDescricao = "-"
                            strResultado = "R$ " & (ValorTotal - TotalDescontoMax).ToString("0.00")
                            Exit Select

                        Case 10
                            strSituacao = "Valor total de tributos (descontos)"
                            strDescricao = "-"
                            strResultado = "R$ " & ValorTotalTributos.ToString("0.00")
                            Exit Select

                        Case 11
                            strSituacao = "Percentual de ganho sobre o projeto"
                            strDescricao = "-"
                            ' Profit margin is (net - costs) * 100 / net. For a net value of 1000
                            ' and costs of 700, this gives 30.00%. Because the arithmetic is in
                            ' Single, a net of zero gives a non-numeric text rather than an
                            ' exception.
                            strResultado = ((((ValordoProjeto - ValorTotalTributos) * 100) / ValordoProjeto)).ToString("0.00") & "%"
                            Exit Select

                        Case 12
                            strSituacao = "Valor real de ganho sobre o projeto"
                            strDescricao = "-"
                            strResultado = "R$ " & (ValordoProjeto - ValorTotalTributos).ToString("0.00")
                            Exit Select
                    End Select

                    ' The four columns are placed at x offsets of 0, 50, 570 and 700 from the left
                    ' edge. They use the Near/Center format, so each text is vertically centred in
                    ' its 25-tall box.
                    tamanho_rect = New Rectangle(xposicao2, ValorApp, 50, 25)
                    e.Graphics.DrawString(LinhaAtual, font6_6, Brushes.Black, tamanho_rect, strformat)

                    tamanho_rect = New Rectangle(xposicao2 + 50, ValorApp, 380, 25)
                    e.Graphics.DrawString(strSituacao, font6_6, Brushes.Black, tamanho_rect, strformat)

                    tamanho_rect = New Rectangle(xposicao2 + 570, ValorApp, 150, 25)
                    e.Graphics.DrawString(strDescricao, font6_6, Brushes.Black, tamanho_rect, strformat)

                    tamanho_rect = New Rectangle(xposicao2 + 700, ValorApp, 150, 25)
                    e.Graphics.DrawString(strResultado, font6_6, Brushes.Black, tamanho_rect, strformat)

                    e.Graphics.DrawLine(borda3, xposicao2, ValorApp + 20, xposicao2 + 780, ValorApp + 20)
                    ' Leaving the loop here keeps LinhaAtual at 12, which the block after the loop
                    ' checks before drawing the total.
                    If LinhaAtual = 12 Then
                        Exit While
                    End If

                    column += 1

                    LinhaAtual += 1

                    ' If another row would come within 80 units of the page bottom, the page
                    ' number advances and another page is requested. The next call starts again at
                    ' row 1.
                    If ValorApp + 80 > e.PageBounds.Height Then
                        paginaatual += 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub

                    End If

                End If

            End While

            ' The total rule and the "Total do projeto" line with ValorFinal are drawn only while
            ' soma is False. soma then becomes True, so the total appears only once until
            ' btnPrint2_Click resets it.
            If LinhaAtual = 12 Then
                ValorApp = ValorApp + 35
                If soma = False Then
                    e.Graphics.DrawLine(borda, xposicao2, ValorApp, xposicao2 + 780, ValorApp)
                    e.Graphics.DrawString("Total do projeto: ", font7, Brushes.Black, xposicao2 + 610, ValorApp + 3, New StringFormat())
                    e.Graphics.DrawString("R$ " & ValorFinal.ToString("0.00"), font7, Brushes.Black, xposicao2 + 700, ValorApp + 3, New StringFormat())
                    soma = True
                End If
                ValorApp = ValorApp + 25
                e.Graphics.DrawLine(borda, xposicao2, ValorApp, xposicao2 + 780, ValorApp)

                ValorApp = ValorApp + 30
            End If
            End Using


        Catch Ex As Exception
            MsgBox(Ex.Message & vbCrLf & Ex.StackTrace)
        End Try

    End Sub


#End Region

#Region " Get Qtde Modulos "

    ''' <summary>
    ''' Counts the parts in ListaPecas whose Codigo equals codigo. FindAll returns an empty list
    ''' when nothing matches, so the result is 0 in that case.
    ''' </summary>
    Private Function GetCountModulo(ByVal codigo As String) As Integer
        Dim result As Integer = 0

        Dim listaModulos As List(Of Peca) = ListaPecas.FindAll(Function(k) k.Codigo = codigo)
        If Not IsNothing(listaModulos) Then
            For i = 0 To listaModulos.Count - 1
                result = listaModulos.Count
            Next
        End If

        GetCountModulo = result
    End Function

#End Region

#Region " Get Soma Modulo "

    ''' <summary>
    ''' Adds up Valor over the matching parts and returns 0 when none match. The sum passes through
    ''' a two-decimal string before being converted back to Single, which rounds it to two places.
    ''' </summary>
    Private Function GetSomaModulo(ByVal codigo As String) As Single

        Dim result As Single = 0
        Dim someResult As Single = 0
        Dim _listaModulos As List(Of Peca) = ListaPecas.FindAll(Function(k) k.Codigo = codigo)

        If Not IsNothing(_listaModulos) AndAlso _listaModulos.Count > 0 Then
            For i = 0 To _listaModulos.Count - 1
                someResult = someResult + _listaModulos(i).Valor
            Next
        End If

        result = someResult

        GetSomaModulo = result.ToString("0.00")
    End Function

#End Region

#Region " Get Tabela Movel "

    ''' <summary>
    ''' Returns the table name for a module by searching listamodulos.txt. The result is "domus"
    ''' when movel is empty, the file is missing or no row matches.
    ''' </summary>
    Private Function GetTabelaMovel(ByVal movel As String) As String

        Dim tabl As String = "domus"

        ' In VB, comparing a String to Nothing treats Nothing as "", so both tests check for an
        ' empty name.
        If movel = "" Or movel = Nothing Then
            Return tabl
        End If

        If File.Exists(mpath & "listamodulos.txt") Then
            Dim sr As New StreamReader(mpath & "listamodulos.txt")
            Dim texto As String
            texto = sr.ReadToEnd()
            sr.Close()

            ' The file is split on CR only, so every line after the first begins with the LF of
            ' the preceding CRLF. That LF is removed from the first field before the
            ' case-insensitive comparison. Fields are separated by commas.
            Dim linhas() As String = texto.Split(Chr(13))
            Dim rowModulos() As String
            For Each row In linhas

                If row <> Nothing Then
                    rowModulos = row.Split(Chr(44))
                    If rowModulos.Count > 4 Then
                        If LCase(Trim(rowModulos.First.Replace(vbLf, "").Replace(vbCrLf, ""))) = LCase(Trim(movel)) Then
                            ' The table name is taken from the fifth field. A row with fewer
                            ' fields is skipped.
                            tabl = Trim(rowModulos(4).Replace(vbLf, "").Replace(vbCrLf, ""))
                            ' The first matching row wins, and later duplicates are ignored.
                            Exit For
                        End If
                    End If
                End If

            Next
        End If

        GetTabelaMovel = tabl
    End Function

#End Region

#Region " Preencher lista peças temp "

    ''' <summary>
    ''' Replaces ListaPecasTemp with a new list on every call, which discards its earlier contents.
    ''' Each part whose Codigo matches is copied field by field into a new Peca. Fields not listed
    ''' here keep their default values in the copy.
    ''' </summary>
    Private Function PreencherListaPecasTemp(ByVal codigo As String) As Integer

        Dim result As Integer = 0
        ListaPecasTemp = New List(Of Peca)

        Dim _listaModulos As List(Of Peca) = ListaPecas.FindAll(Function(k) k.Codigo = codigo)

        If Not IsNothing(_listaModulos) Then
            For i = 0 To _listaModulos.Count - 1

                Dim itemP As New Peca

                With itemP
                    .Index = _listaModulos(i).Index
                    .CodModulo = _listaModulos(i).CodModulo
                    .CodMat = _listaModulos(i).CodMat
                    .DescriMat = _listaModulos(i).DescriMat
                    .Quantidade = _listaModulos(i).Quantidade
                    .Unidades = _listaModulos(i).Unidades
                    .DescriPeca = _listaModulos(i).DescriPeca
                    .Fitas = _listaModulos(i).Fitas
                    .Valor = _listaModulos(i).Valor
                    .Tipo = _listaModulos(i).Tipo
                End With

                ListaPecasTemp.Add(itemP)

            Next
        End If

        Return result
    End Function

#End Region

    ''' <summary>
    ''' Shows the preview dialog, which renders the document through pdInfo_PrintPage. Only when the
    ''' preview closes with OK is the printer dialog shown and the document printed.
    ''' </summary>
    Private Sub btnPrint2_Click(sender As Object, e As EventArgs) Handles btnPrint2.Click
        Dim _FrmPrint As New FrmPrint
        Dim _docPrint As New PrintDocument()
        AddHandler _docPrint.PrintPage, AddressOf pdInfo_PrintPage

        _FrmPrint.PrintPreviewControl1.Document = _docPrint
        _docPrint.DocumentName = "Relatório Geral do Projeto"
        _FrmPrint.ShowDialog()
        ' The preview has already run the page handler, so the paging fields are reset here for
        ' the real print to start again at page 1 and draw the total again.
        LinhaAtual = 0
        paginaatual = 1
        soma = False


        Dim Result As DialogResult = _FrmPrint.DialogResult
        If Result = DialogResult.OK Then
            PrintDialog1.Document = _docPrint
            Dim resultb As DialogResult = PrintDialog1.ShowDialog()
            If resultb = DialogResult.OK Then
                _docPrint.DocumentName = "Relatório Geral do Projeto"
                ' The controller is taken from PrintDialog1.Document, which at this point is
                ' _docPrint itself.
                _docPrint.PrintController = PrintDialog1.Document.PrintController
                _docPrint.Print()
            End If
        End If

        ' Resetting again after printing leaves the fields ready for the next click.
        LinhaAtual = 0
        paginaatual = 1
        soma = False
    End Sub

End Class
