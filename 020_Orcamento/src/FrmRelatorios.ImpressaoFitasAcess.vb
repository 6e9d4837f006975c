' Prints a quote report one page per PrintPage call, with one handler fed from the DtvFitas grid
' and a near-identical one fed from DtvAcessorios. Each call draws a logo, a city-and-date line, a
' centered title, an order block on page 1 only and a company footer, then walks grid rows from
' LinhaAtual until the page fills or the rows run out. Progress is held outside the handlers:
' LinhaAtual is the next row to print, paginaatual the page number, and the Boolean member Me.soma
' records that the total line was drawn. A report printed from the top needs these at 0, 1 and
' False; setting HasMorePages makes the print system call the handler again for the next page.
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the DtvFitas rows and, once the last row is out, the total taken from
    ''' lbValorTotalFitas.
    ''' </summary>
    Sub pdFitas_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs)
        Try
            Dim secret As String
            Dim municipio As String = GetConfig("municipio")
            Dim Logo As String = Nothing
            Dim empresa As String = Nothing
            Dim endereco As String = Nothing
            Dim sepend As String = Nothing
            Dim telefone As String = Nothing
            Dim email As String = Nothing
            Dim cabecalho As String = Nothing
            Dim linha1 As Integer
            Dim sr As IO.StreamReader
            Dim fileReader As String = Nothing
            Dim sepcabecalho() As String
            ' Row count is taken once; the closing total block runs only when LinhaAtual has
            ' reached it, meaning every row has been printed.
            linha1 = DtvFitas.Rows.Count
            ' When arqempresa exists and its first line is not blank, only cabecalho is read, and
            ' the jump skips the logo, company, address, phone and e-mail settings. Those stay
            ' Nothing, so File.Exists(Logo) is False and no logo is drawn, and the footer lines
            ' print only their " - " separators. ReadLine on an empty file gives Nothing, which
            ' Trim turns into "", so that case falls through to the full read below.
            If IO.File.Exists(arqempresa) Then
                sr = New IO.StreamReader(arqempresa)
                fileReader = sr.ReadLine
                sr.Close()
                If Trim(fileReader) <> "" Then
                    secret = fileReader
                    sepcabecalho = secret.Split(";")
                    If sepcabecalho.Count > 1 Then
                    Else
                    End If
                    cabecalho = GetConfig("cabecalho")
                    GoTo continuar
                End If
            End If

            ' Normal path: every header and footer value comes from GetConfig.
            Logo = GetConfig("logo")
            empresa = GetConfig("nome")
            endereco = GetConfig("endereco")
            sepend = GetConfig("cep")
            telefone = GetConfig("telefone1")
            email = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")
continuar:
            Dim soma As Single = 0
            Dim total As Single = 0
            Dim margemesquerda As Single
            Dim margemalta As Single
            Dim margemdireita As Single
            Dim margembaixo As Single
            Dim caneta As Pen
            Dim fonte8 As Drawing.Font
            Dim fonte10 As Drawing.Font
            Dim fonte9 As Drawing.Font
            Dim fontectps As Drawing.Font
            Dim fontearial As Drawing.Font
            Dim X, Y As Integer
            Dim cont2 As Integer
            Margemesquerda = e.MarginBounds.Left - 80
            margemalta = e.MarginBounds.Top + 100
            margemdireita = e.MarginBounds.Right - 80
            margembaixo = e.MarginBounds.Bottom
            ' Pen and fonts are created for each page and disposed before both normal exits, the
            ' page-break exit and the end of the method.
            caneta = New Pen(Color.Black, 1)
            fonte8 = New Drawing.Font("Arial Narrow", 8, FontStyle.Bold)
            fonte10 = New Drawing.Font("Arial Narrow", 10, FontStyle.Bold)
            fonte9 = New Drawing.Font("Arial Narrow", 9, FontStyle.Bold)
            fontectps = New Drawing.Font("Calibri", 8)
            fontearial = New Drawing.Font("Arial Narrow", 8)
            cont2 = 0
            ' Drawing starts from a fixed origin of (20,10) in page units, not from the margins.
            Y = 10
            X = 20
            ' Logo is scaled into a 250x60 box at the top left; the Using block releases the image
            ' file right after drawing.
            If IO.File.Exists(Logo) Then
                Dim area As New Rectangle(X, Y, 250, 60)
                Dim ponto As New System.Drawing.Point(X, Y)
                Using imagem As Image = Image.FromFile(Logo)
                    e.Graphics.DrawImage(imagem, area)
                End Using
            End If

            ' Produces "<municipio>, <day> de <month name> de  <year>" at (650,50); MonthName
            ' gives the month name of the current culture.
            e.Graphics.DrawString("" & municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month()) & " de  " & Date.Now.Year.ToString & "", fontearial, Brushes.Black, X + 630, 50, New StringFormat)

            Dim str As New StringFormat
            str.Alignment = StringAlignment.Center
            str.LineAlignment = StringAlignment.Center
            ' Title from lbRelatório is centered in a 300-wide box around the page's middle,
            ' offset by X; a page 850 wide puts the box at 20 + 425 - 150 = 295.
            Dim area1 As New Rectangle((X) + (e.PageBounds.Width / 2) - 150, Y, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fonte10, Brushes.Black, area1, str)
            Y = Y + 10
            ' Order details appear only on page 1, in 17-unit steps from Y = 100. With a user name
            ' Y ends at 151; without one it ends at 134. The column headers go 35 below that.
            If paginaatual = 1 Then
                Y = Y + 80
                e.Graphics.DrawString("Pedido: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(TxtPedido.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                Y = Y + 17
                e.Graphics.DrawString("Data: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(LbData.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                ' When LbVendedor has no text the Usuário line is skipped, so Projeto moves up 17.
                If LbVendedor.Text <> Nothing Then
                    Y = Y + 17
                    e.Graphics.DrawString("Usuário: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                    e.Graphics.DrawString(LbVendedor.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                End If
                Y = Y + 17
                e.Graphics.DrawString("Projeto: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(lbProjeto.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
            End If
            ' Footer hangs 30 below MarginBounds.Bottom; with a bottom of 1000 the rule and
            ' company line sit at 1030, the address at 1047 and the phone line at 1064.
            margembaixo = margembaixo + 30
            Dim tamanho1 As String = Nothing
            Dim tamanho As Integer = 0
            e.Graphics.DrawLine(caneta, X, margembaixo, X + 780, margembaixo)

            tamanho1 = empresa
            ' Text width is estimated at 5 units per character instead of measured, so centering
            ' is approximate. A 30-character name gives tamanho 150 and starts 75 left of the page
            ' center; Len of Nothing is 0.
            tamanho = Len(tamanho1) * 5
            e.Graphics.DrawString(empresa, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            margembaixo = margembaixo + 17

            tamanho1 = endereco & " - " & sepend
            tamanho = tamanho1.Length * 5
            e.Graphics.DrawString(endereco + " - " + sepend, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            margembaixo = margembaixo + 17

            tamanho1 = telefone & " - " & email
            tamanho = tamanho1.Length * 5
            e.Graphics.DrawString(telefone + " - " + email, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            ' Page number shares the phone and e-mail line, placed at the right edge.
            e.Graphics.DrawString("Pagina : " & paginaatual, fontectps, Brushes.Black, X + 700, margembaixo, New StringFormat)
            Dim str1 As New StringFormat
            str1.Alignment = StringAlignment.Near
            str1.LineAlignment = StringAlignment.Center
            Dim image1 As Image = Nothing
            ' cont3 counts passes on this page. bandprimeira makes the first pass draw the column
            ' headers instead of a row.
            Dim cont3 As Integer = 1
            Dim strTotal As String = Nothing
            Dim bandprimeira As Boolean = False
            ' Each pass after the header pass prints the row at LinhaAtual and advances it; the
            ' header pass consumes no row.
            While LinhaAtual < DtvFitas.Rows.Count
                If bandprimeira = False Then
                    bandprimeira = True
                    ' soma starts at 0 on every call. On continuation pages LinhaAtual is normally
                    ' above 1, so the headers go at 105. Otherwise Y + 35 is used, which is 186 on
                    ' a page-1 layout with a user name, or 55 on a later page (Y = 20).
                    If LinhaAtual > 1 Then
                        soma = soma + 105
                    Else
                        soma = Y + 35
                    End If
                    cont3 = 1
                    Y = soma
                    e.Graphics.DrawString("Código", fonte8, Brushes.Black, X, Y, New StringFormat)
                    e.Graphics.DrawString("Descrição", fonte8, Brushes.Black, X + 50, Y, New StringFormat)
                    e.Graphics.DrawString("Módulo", fonte8, Brushes.Black, X + 350, Y, New StringFormat)
                    e.Graphics.DrawString("Nome Peça", fonte8, Brushes.Black, X + 420, Y, New StringFormat)
                    e.Graphics.DrawString("Qtde", fonte8, Brushes.Black, X + 560, Y, New StringFormat)
                    If ocultarrel = 0 Then e.Graphics.DrawString("Valor", fonte8, Brushes.Black, X + 700, Y, New StringFormat)

                    ' Two rules 20 apart frame the band under the titles, and soma ends 3 below
                    ' the second one as the first row's top. Headers at 186 give rules at 206 and
                    ' 226 and the first row at 229.
                    Y = Y + 20
                    e.Graphics.DrawLine(caneta, X, Y, X + 780, Y)
                    Y += 3
                    Y += 17
                    e.Graphics.DrawLine(caneta, X, Y, X + 780, Y)
                    soma = Y + 3
                Else
                    'SE FOR MAIOR Q UM Y2=Y+35 SENAO Y2=Y+25
                    If cont3 > 1 Then
                        soma = soma + 35
                    Else
                        Y += 25

                    End If
                    ' Cells 0 to 5 of the current row are drawn left-aligned and vertically
                    ' centered in 25-high boxes: code, description, module, part name, quantity
                    ' and value.
                    Dim area As New Rectangle(X, soma, 50, 25)

                    e.Graphics.DrawString(DtvFitas.Item(0, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 50, soma, 320, 25)
                    e.Graphics.DrawString(DtvFitas.Item(1, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 350, soma, 80, 25)
                    e.Graphics.DrawString(DtvFitas.Item(2, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 420, soma, 80, 25)
                    e.Graphics.DrawString(DtvFitas.Item(3, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 570, soma, 80, 25)
                    e.Graphics.DrawString(DtvFitas.Item(4, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)

                    area = New Rectangle(X + 700, soma, 150, 25)
                    ' Value gets an "R$ " prefix. It is drawn, like the Valor header and the
                    ' total, only when ocultarrel is 0.
                    If ocultarrel = 0 Then e.Graphics.DrawString("" & "R$ " & DtvFitas.Item(5, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    cont3 = cont3 + 1
                    LinhaAtual = LinhaAtual + 1

                    ' Test runs after LinhaAtual advances, so the row just drawn is not repeated.
                    ' With a page height of 1100 the break comes once a row is drawn below 980.
                    ' paginaatual and printpages then hold the next page number, and HasMorePages
                    ' requests another call.
                    If soma + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        caneta.Dispose() : fonte8.Dispose() : fonte10.Dispose() : fonte9.Dispose() : fontectps.Dispose() : fontearial.Dispose()
                        Exit Sub
                    End If
                End If
            End While
            ' If the loop did nothing on this call, soma is still 0 and gets the header position
            ' the loop would have used. That happens when the last row ended the previous page, or
            ' when the grid is empty.
            If LinhaAtual = linha1 Then
                If soma = 0 Then soma = If(LinhaAtual > 1, 105, Y + 35)
                ' Total line goes 35 below the last row's top, the same step as between rows.
                soma = soma + 35

                ' Me.soma, a Boolean member, is separate from the local Single soma. The total
                ' prints only while it is False; once True, later calls draw just the closing
                ' rule.
                If Me.soma = False Then
                    e.Graphics.DrawLine(caneta, X, soma, X + 780, soma)
                    If ocultarrel = 0 Then e.Graphics.DrawString("Total: ", fonte8, Brushes.Black, X + 610, soma + 3, New StringFormat)
                    If ocultarrel = 0 Then e.Graphics.DrawString("" & lbValorTotalFitas.Text, fonte8, Brushes.Black, X + 700, soma + 3, New StringFormat)
                    Me.soma = True
                End If
                soma = soma + 25
                ' Closing rule goes 25 below the total line.
                e.Graphics.DrawLine(caneta, X, soma, X + 780, soma)
                soma = soma + 30
            End If
            ' HasMorePages is still False here, so this page ends the print run.
            caneta.Dispose() : fonte8.Dispose() : fonte10.Dispose() : fonte9.Dispose() : fontectps.Dispose() : fontearial.Dispose()
        Catch ex As Exception
            ' Any exception is shown with its stack trace, and the page ends without HasMorePages,
            ' which stops printing.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Same layout and paging as pdFitas_PrintPage, but fed from DtvAcessorios and closed with
    ''' lbValorTotalOutros. It uses the same LinhaAtual, paginaatual and Me.soma, so after one
    ''' report they hold values the other would continue from unless reset.
    ''' </summary>
    Sub pdAcess_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs)
        Try
            Dim secret As String
            Dim municipio As String = GetConfig("municipio")
            Dim Logo As String = Nothing
            Dim empresa As String = Nothing
            Dim endereco As String = Nothing
            Dim sepend As String = Nothing
            Dim telefone As String = Nothing
            Dim email As String = Nothing
            Dim cabecalho As String = Nothing
            Dim linha1 As Integer
            Dim sr As IO.StreamReader
            Dim fileReader As String = Nothing
            Dim sepcabecalho() As String
            ' Row count of DtvAcessorios; the total block needs LinhaAtual to reach it.
            linha1 = DtvAcessorios.Rows.Count
            ' Non-blank first line of arqempresa skips every setting except cabecalho, as in the
            ' DtvFitas handler.
            If IO.File.Exists(arqempresa) Then
                sr = New IO.StreamReader(arqempresa)
                fileReader = sr.ReadLine
                sr.Close()
                If Trim(fileReader) <> "" Then
                    secret = fileReader
                    sepcabecalho = secret.Split(";")
                    If sepcabecalho.Count > 1 Then
                    Else
                    End If
                    cabecalho = GetConfig("cabecalho")
                    GoTo continuar
                End If
            End If

            Logo = GetConfig("logo")
            empresa = GetConfig("nome")
            endereco = GetConfig("endereco")
            sepend = GetConfig("cep")
            telefone = GetConfig("telefone1")
            email = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")
continuar:
            Dim soma As Single = 0
            Dim total As Single = 0
            Dim margemesquerda As Single
            Dim margemalta As Single
            Dim margemdireita As Single
            Dim margembaixo As Single
            Dim caneta As Pen
            Dim fonte8 As Drawing.Font
            Dim fonte10 As Drawing.Font
            Dim fonte9 As Drawing.Font
            Dim fontectps As Drawing.Font
            Dim fontearial As Drawing.Font
            Dim X, Y As Integer
            Dim cont2 As Integer
            Margemesquerda = e.MarginBounds.Left - 80
            margemalta = e.MarginBounds.Top + 100
            margemdireita = e.MarginBounds.Right - 80
            margembaixo = e.MarginBounds.Bottom
            caneta = New Pen(Color.Black, 1)
            fonte8 = New Drawing.Font("Arial Narrow", 8, FontStyle.Bold)
            fonte10 = New Drawing.Font("Arial Narrow", 10, FontStyle.Bold)
            fonte9 = New Drawing.Font("Arial Narrow", 9, FontStyle.Bold)
            fontectps = New Drawing.Font("Calibri", 8)
            fontearial = New Drawing.Font("Arial Narrow", 8)
            cont2 = 0
            Y = 10
            X = 20
            ' Logo is drawn only when the configured path exists, scaled to 250x60.
            If IO.File.Exists(Logo) Then
                Dim area As New Rectangle(X, Y, 250, 60)
                Dim ponto As New System.Drawing.Point(X, Y)
                Using imagem As Image = Image.FromFile(Logo)
                    e.Graphics.DrawImage(imagem, area)
                End Using
            End If

            e.Graphics.DrawString("" & municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month()) & " de  " & Date.Now.Year.ToString & "", fontearial, Brushes.Black, X + 630, 50, New StringFormat)

            Dim str As New StringFormat
            str.Alignment = StringAlignment.Center
            str.LineAlignment = StringAlignment.Center
            Dim area1 As New Rectangle((X) + (e.PageBounds.Width / 2) - 150, Y, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fonte10, Brushes.Black, area1, str)
            Y = Y + 10
            ' Order block again only on page 1, ending at Y 151 or 134 depending on LbVendedor.
            If paginaatual = 1 Then
                Y = Y + 80
                e.Graphics.DrawString("Pedido: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(TxtPedido.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                Y = Y + 17
                e.Graphics.DrawString("Data: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(LbData.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                If LbVendedor.Text <> Nothing Then
                    Y = Y + 17
                    e.Graphics.DrawString("Usuário: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                    e.Graphics.DrawString(LbVendedor.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
                End If
                Y = Y + 17
                e.Graphics.DrawString("Projeto: ", fonte8, Brushes.Black, X, Y, New StringFormat)
                e.Graphics.DrawString(lbProjeto.Text, fontearial, Brushes.Black, X + 100, Y, New StringFormat)
            End If
            ' Footer rule and three centered lines start 30 below MarginBounds.Bottom, with the
            ' page number on the last line.
            margembaixo = margembaixo + 30
            Dim tamanho1 As String = Nothing
            Dim tamanho As Integer = 0
            e.Graphics.DrawLine(caneta, X, margembaixo, X + 780, margembaixo)

            tamanho1 = empresa
            tamanho = Len(tamanho1) * 5
            e.Graphics.DrawString(empresa, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            margembaixo = margembaixo + 17

            tamanho1 = endereco & " - " & sepend
            tamanho = tamanho1.Length * 5
            e.Graphics.DrawString(endereco + " - " + sepend, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            margembaixo = margembaixo + 17

            tamanho1 = telefone & " - " & email
            tamanho = tamanho1.Length * 5
            e.Graphics.DrawString(telefone + " - " + email, fontectps, Brushes.Black, e.PageBounds.Width / 2 - (tamanho / 2), margembaixo, New StringFormat)
            e.Graphics.DrawString("Pagina : " & paginaatual, fontectps, Brushes.Black, X + 700, margembaixo, New StringFormat)
            Dim str1 As New StringFormat
            str1.Alignment = StringAlignment.Near
            str1.LineAlignment = StringAlignment.Center
            Dim image1 As Image = Nothing
            Dim cont3 As Integer = 1
            Dim strTotal As String = Nothing
            Dim bandprimeira As Boolean = False
            ' First pass draws the headers; each later pass draws the row at LinhaAtual and
            ' advances it.
            While LinhaAtual < DtvAcessorios.Rows.Count
                If bandprimeira = False Then
                    bandprimeira = True
                    ' Headers go at 105 on continuation pages, otherwise at Y + 35.
                    If LinhaAtual > 1 Then
                        soma = soma + 105
                    Else
                        soma = Y + 35
                    End If
                    cont3 = 1
                    Y = soma
                    e.Graphics.DrawString("Código", fonte8, Brushes.Black, X, Y, New StringFormat)
                    e.Graphics.DrawString("Descrição", fonte8, Brushes.Black, X + 50, Y, New StringFormat)
                    e.Graphics.DrawString("Módulo", fonte8, Brushes.Black, X + 350, Y, New StringFormat)
                    e.Graphics.DrawString("Nome Peça", fonte8, Brushes.Black, X + 420, Y, New StringFormat)
                    e.Graphics.DrawString("Qtde", fonte8, Brushes.Black, X + 560, Y, New StringFormat)
                    If ocultarrel = 0 Then e.Graphics.DrawString("Valor", fonte8, Brushes.Black, X + 700, Y, New StringFormat)

                    Y = Y + 20
                    e.Graphics.DrawLine(caneta, X, Y, X + 780, Y)
                    Y += 3
                    Y += 17
                    e.Graphics.DrawLine(caneta, X, Y, X + 780, Y)
                    soma = Y + 3
                Else
                    'SE FOR MAIOR Q UM Y2=Y+35 SENAO Y2=Y+25
                    If cont3 > 1 Then
                        soma = soma + 35
                    Else
                        Y += 25

                    End If
                    Dim area As New Rectangle(X, soma, 50, 25)

                    e.Graphics.DrawString(DtvAcessorios.Item(0, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 50, soma, 320, 25)
                    e.Graphics.DrawString(DtvAcessorios.Item(1, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 350, soma, 80, 25)
                    e.Graphics.DrawString(DtvAcessorios.Item(2, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 420, soma, 80, 25)
                    e.Graphics.DrawString(DtvAcessorios.Item(3, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    area = New Rectangle(X + 570, soma, 80, 25)
                    e.Graphics.DrawString(DtvAcessorios.Item(4, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)

                    area = New Rectangle(X + 700, soma, 150, 25)
                    ' Value column and its "R$ " prefix are suppressed when ocultarrel is not 0.
                    If ocultarrel = 0 Then e.Graphics.DrawString("" & "R$ " & DtvAcessorios.Item(5, LinhaAtual).Value, fontearial, Brushes.Black, area, str1)
                    cont3 = cont3 + 1
                    LinhaAtual = LinhaAtual + 1

                    ' Break after the drawn row once soma + 120 passes the page height; the new
                    ' page resumes at the next row.
                    If soma + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        caneta.Dispose() : fonte8.Dispose() : fonte10.Dispose() : fonte9.Dispose() : fontectps.Dispose() : fontearial.Dispose()
                        Exit Sub
                    End If
                End If
            End While
            ' Runs only after the last accessory row. A zero soma means no row was drawn on this
            ' page, so the header position is recomputed.
            If LinhaAtual = linha1 Then
                If soma = 0 Then soma = If(LinhaAtual > 1, 105, Y + 35)
                soma = soma + 35

                ' Total prints once per run while Me.soma is False. The same flag is used by the
                ' DtvFitas handler, so a total printed there blocks this one until the flag is
                ' cleared.
                If Me.soma = False Then
                    e.Graphics.DrawLine(caneta, X, soma, X + 780, soma)
                    If ocultarrel = 0 Then e.Graphics.DrawString("Total: ", fonte8, Brushes.Black, X + 610, soma + 3, New StringFormat)
                    If ocultarrel = 0 Then e.Graphics.DrawString("" & lbValorTotalOutros.Text, fonte8, Brushes.Black, X + 700, soma + 3, New StringFormat)
                    Me.soma = True
                End If
                soma = soma + 25
                e.Graphics.DrawLine(caneta, X, soma, X + 780, soma)
                soma = soma + 30
            End If
            ' Last page: resources are released and HasMorePages stays False.
            caneta.Dispose() : fonte8.Dispose() : fonte10.Dispose() : fonte9.Dispose() : fontectps.Dispose() : fontearial.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub
End Class
