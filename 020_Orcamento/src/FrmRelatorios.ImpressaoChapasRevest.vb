' Draws two printed lists, one from the rows of DtvChapas and one from DtvRevestimentos, as
' PrintPage handlers: each call renders one page and returns, and printing calls again while
' HasMorePages is True. Both handlers use the same layout: logo and date at the top, report title,
' order details on page one only, a column header, the item rows, a total, and company contact
' lines below the lower margin. Progress between calls lives outside the methods in LinhaAtual
' (next row to draw), paginaatual (current page number) and soma (total already drawn), so each
' call resumes where the previous page stopped. An ocultarrel value other than 0 hides the value
' column and the total.
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class FrmRelatorios
    Inherits Form

    '============================ inicio pdf dos templates ==================================
    Public Sub pdChapas_PrintPage(sender As Object, e As PrintPageEventArgs)
       ' Renders one page of the sheet list. Any exception shows its message and stack trace in a
       ' box, and HasMorePages is set True only just before an early exit, so the job then ends
       ' after this page.
       Try
            Dim cabecalho As String
            Dim municipio As String
            Dim logo As String
            Dim nome As String
            Dim endereco As String
            Dim cep As String
            Dim telefone As String
            Dim email As String
            Dim objPen As Pen
            Dim f1 As Font
            Dim f2 As Font
            Dim f3 As Font
            Dim f4 As Font
            Dim f5 As Font
            Dim objImagem As Image
            Dim qtd As Integer

            Dim rect As Rectangle
            Dim x As Integer
            Dim y As Integer
            Dim cont As Integer
            Dim minLeft As Single
            Dim minTop As Single
            Dim maxRight As Single
            Dim maxBottom As Single
            Dim alturataba As Single
            Dim perc As Single
            Dim conta As Integer
            Dim pa As Point
            Dim descricaoitem As String


            Dim itemcabecalho As Boolean
            Dim sfDesc As StringFormat
            Dim sfHead As StringFormat

            Dim sr As StreamReader
            ' The city is read first so the date line has it even when the branch below skips the
            ' other settings.
            municipio = GetConfig("municipio")
            logo = Nothing
            nome = Nothing
            endereco = Nothing
            cep = Nothing
            telefone = Nothing
            email = Nothing
            cabecalho = Nothing

            ' se existir um cabeçalho a mais na empresa ele ira pcoloar no lugar de endereço e telefone

            qtd = DtvChapas.Rows.Count


            Dim arq As String = Nothing

            Dim itens() As String = Nothing

            ' When the company file exists and its first line is not blank, only cabecalho is
            ' loaded and the jump skips logo, name, address, postal code, phone and e-mail,
            ' leaving them Nothing.
            If File.Exists(MdlOrcamento.arqempresa) Then
                sr = New StreamReader(MdlOrcamento.arqempresa)
                ' Only the first line of the company file is examined.
                arq = sr.ReadLine()
                sr.Close()

                If Trim(arq) <> "" Then

                    itens = arq.Split(";"c)
                    If itens.Count > 1 Then

                    End If
                    cabecalho = GetConfig("cabecalho")

                    GoTo pulocabecalho
                End If
            End If
            ' Default path: every header field comes from the configuration.
            logo = GetConfig("logo")
            nome = GetConfig("nome")
            endereco = GetConfig("endereco")
            cep = GetConfig("cep")
            telefone = GetConfig("telefone1")
            email = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")

pulocabecalho:
            perc = 0
            ' Set margins
            alturataba = 0
            minLeft = e.MarginBounds.Left - 80
            minTop = e.MarginBounds.Top + 100
            maxRight = e.MarginBounds.Right - 80
            ' maxBottom starts at the lower margin edge, and the contact footer is drawn relative
            ' to it further down.
            maxBottom = e.MarginBounds.Bottom
            ' Create pen.

            objPen = New Pen(Color.Black, 1)
            f1 = New Font("Arial Narrow", 8, FontStyle.Bold)
            f4 = New Font("Arial Narrow", 10, FontStyle.Bold)
            f3 = New Font("Arial Narrow", 9, FontStyle.Bold)
            f2 = New Font("Calibri", 8)
            f5 = New Font("Arial Narrow", 8)
            cont = 0 'variavel para contagem de linhas definido como zero porque começa a contar apartir de zero


            ' x stays 20 for the whole page and is the left edge that every column offset is added
            ' to; y tracks the top block.
            y = 10
            x = 20
            ' File.Exists returns False for Nothing or a missing path, so no logo is drawn when
            ' the setting is absent or skipped; the image is scaled into a 250 by 60 box and
            ' disposed right after drawing.
            If File.Exists(logo) Then
                rect = New Rectangle(x, y, 250, 60)


                pa = New Point(x, y) 'container pra manter a localização da foto que esta mudando
                objImagem = Image.FromFile(logo)
                e.Graphics.DrawImage(objImagem, rect)
                objImagem.Dispose()
            End If
            ' Produces a line like city, day de month de year, using MonthName for the month, at a
            ' fixed spot right of the logo.
            e.Graphics.DrawString(municipio + ", " + System.DateTime.Now.Day.ToString() + " de " + MonthName(System.DateTime.Now.Month) + " de  " + System.DateTime.Now.Year.ToString(), f5, Brushes.Black,
                    x + 630, 50, New StringFormat())

            ' DESENHANDO O CABECALHO             
            sfHead = New StringFormat
            sfHead.Alignment = StringAlignment.Center
            sfHead.LineAlignment = StringAlignment.Center
            ' The 300-wide title box starts at 20 + half the page width - 150, so its centre sits
            ' 20 units right of the page centre; on an 850-wide page it spans 295 to 595.
            rect = New Rectangle(CInt(x + (e.PageBounds.Width / 2) - 150), y, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, f4, Brushes.Black, rect, sfHead)
            y = y + 10


            ' Order details print only on page one. With a salesperson shown, y ends at 10 + 10 +
            ' 80 + 17 + 17 + 17 = 151, without one at 134; later pages keep y at 20.
            If paginaatual = 1 Then
                '  desenha a primeira linha 
                y = y + 80
                e.Graphics.DrawString("Pedido: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(TxtPedido.Text, f5, Brushes.Black, x + 100, y, New StringFormat())
                y = y + 17
                e.Graphics.DrawString("Data: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(LbData.Text, f5, Brushes.Black, x + 100, y, New StringFormat())
                ' Comparing with Nothing treats an empty label the same as Nothing, so a blank
                ' salesperson drops this line and its 17-unit step.
                If LbVendedor.Text <> Nothing Then
                    y = y + 17
                    e.Graphics.DrawString("Usuário: ", f1, Brushes.Black, x, y, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, f5, Brushes.Black, x + 100, y, New StringFormat())

                End If

                y = y + 17
                e.Graphics.DrawString("Projeto: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, f5, Brushes.Black, x + 100, y, New StringFormat())

            End If

            ' The footer starts 30 below the lower margin edge: with that edge at 1000, the rule
            ' and name fall at 1030, the address at 1047 and phone with e-mail at 1064.
            maxBottom = maxBottom + 30
            Dim auxiliar As String = Nothing
            Dim total As Integer = 0
            e.Graphics.DrawLine(objPen, x, maxBottom, x + 780, maxBottom)
            ' linha separando topo
            ' escrevendo nome da empresa
            auxiliar = nome
            ' Centring is approximate, taking each character as 5 units wide: a 30-character name
            ' gives total 150 and starts at half the page width minus 75. Len of Nothing is 0, so
            ' an unloaded name starts at the exact centre.
            total = Len(auxiliar) * 5
            e.Graphics.DrawString(nome, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())
            maxBottom = maxBottom + 17
            auxiliar = endereco + " - " + cep
            ' Concatenating Nothing gives an empty part, so on the company-file path this line and
            ' the next print only their " - " separator.
            total = auxiliar.Length * 5
            e.Graphics.DrawString(endereco + " - " + cep, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())

            maxBottom = maxBottom + 17
            auxiliar = telefone + " - " + email
            total = auxiliar.Length * 5
            e.Graphics.DrawString(telefone + " - " + email, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())

            ' The page number shares the phone and e-mail line, at the right.
            e.Graphics.DrawString("Pagina : " & paginaatual, f2, Brushes.Black,
                    x + 700, maxBottom, New StringFormat())

            '   end cabecalho
            '  montando o sfbuffer
            sfDesc = New StringFormat
            ' Row cells are left aligned and vertically centred inside their 25-high rectangles.
            sfDesc.Alignment = StringAlignment.Near
            sfDesc.LineAlignment = StringAlignment.Center
            objImagem = Nothing


            conta = 1
            descricaoitem = Nothing

            ' The first loop pass draws the column header without consuming a row; every later
            ' pass draws exactly one row.
            itemcabecalho = False ' desenhando o cabeçalho da tabela dos itens

            'linha para controlar o loop e fazer quebra de página
            While LinhaAtual < DtvChapas.Rows.Count
                'se ainda nao imprimiu o cabeçalho do orcamento
                If itemcabecalho = False Then
                    itemcabecalho = True

                    ' Header placement depends on LinhaAtual, not the page number: past row 1 it
                    ' goes at 0 + 105 = 105, otherwise 35 below the order block, e.g. 151 + 35 =
                    ' 186 on page one.
                    If LinhaAtual > 1 Then
                        alturataba = alturataba + 105
                    Else
                        alturataba = y + 35
                    End If



                    conta = 1

                    y = alturataba
                    e.Graphics.DrawString("Código", f1, Brushes.Black, x, y, New StringFormat())
                    e.Graphics.DrawString("Descrição", f1, Brushes.Black, x + 50, y, New StringFormat())
                    e.Graphics.DrawString("Módulo", f1, Brushes.Black, x + 300, y, New StringFormat())
                    e.Graphics.DrawString("Nome Peça", f1, Brushes.Black, x + 380, y, New StringFormat())
                    e.Graphics.DrawString("Qtde", f1, Brushes.Black, x + 510, y, New StringFormat())
                    e.Graphics.DrawString("Dimensões", f1, Brushes.Black, x + 580, y, New StringFormat())
                    ' The same ocultarrel test guards this label, each value cell and the total.
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Valor", f1, Brushes.Black, x + 700, y, New StringFormat())
                    End If


                    ' Two rules bracket the label row, 20 and 40 below its top; rows then begin 3
                    ' under the second rule, so alturataba ends 43 below the header top, 148 on a
                    ' continuation page.
                    y = y + 20
                    e.Graphics.DrawLine(objPen, x, y, x + 780, y)
                    y = y + 3
                    y = y + 17

                    'segunda linha
                    e.Graphics.DrawLine(objPen, x, y, x + 780, y)

                    alturataba = y + 3
                Else

                    ' conta is 1 only for the first row after the header, which keeps that row
                    ' right under the second rule; each later row moves alturataba down 35, e.g.
                    ' 148, 183, 218.
                    If conta > 1 Then
                        alturataba = alturataba + 35 'linha atual + linha subsequente                
                    Else
                        y = y + 25
                    End If


                    ' Each cell reads the grid by column index, 0 for the code through 7 for the
                    ' value, so reordering the grid's columns changes what prints where.
                    rect = New Rectangle(x, alturataba, 50, 25) 'coluna codigo   x
                    e.Graphics.DrawString(DtvChapas.Item(0, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    ' Cell x offsets are repeated by hand from the header labels above, so moving
                    ' a column means editing both places.
                    rect = New Rectangle(x + 50, alturataba, 320, 25) 'coluna descriçao            
                    e.Graphics.DrawString(DtvChapas.Item(1, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 320, alturataba, 80, 25) 'coluna modulo           
                    e.Graphics.DrawString(DtvChapas.Item(2, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 380, alturataba, 80, 25) 'coluna nome da peça            
                    e.Graphics.DrawString(DtvChapas.Item(3, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 510, alturataba, 80, 25) 'coluna qtde            
                    e.Graphics.DrawString(DtvChapas.Item(4, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 580, alturataba, 150, 25) 'coluna dimensões           
                    ' Columns 5 and 6 print joined with " x " as one dimensions cell.
                    e.Graphics.DrawString(DtvChapas.Item(5, LinhaAtual).Value & " x " & DtvChapas.Item(6, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 700, alturataba, 150, 25) 'coluna valor           
                    If ocultarrel = 0 Then
                        ' The value is printed as the cell's raw text after the currency prefix,
                        ' with no formatting applied here.
                        e.Graphics.DrawString("R$ " & DtvChapas.Item(7, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)
                    End If

                    conta += 1
                    ' LinhaAtual advances before the break test, so the next call resumes at the
                    ' following row and never reprints this one.
                    LinhaAtual += 1
                    ' aqui esta controlando alguma duvida??? cade o printo??
                    If alturataba + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        MdlOrcamento.printpages = paginaatual
                        e.HasMorePages = True
                        ' The handler leaves early here, so the pen and fonts are released first;
                        ' the next call creates new ones.
                        objPen.Dispose()
                        f1.Dispose()
                        f2.Dispose()
                        f3.Dispose()
                        f4.Dispose()
                        f5.Dispose()
                        Exit Sub
                    End If

                End If

            End While

            ' Runs once every row is drawn. If the last row itself triggered a break, the next
            ' call finds no rows left, draws no column header, and builds this block from
            ' alturataba 0, so its first rule sits at 35.
            If LinhaAtual = qtd Then
                alturataba = alturataba + 35
                ' soma limits the total line to one printing for as long as it stays True, even if
                ' this block is reached on a later call.
                If soma = False Then

                    e.Graphics.DrawLine(objPen, x, alturataba, x + 780, alturataba)
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Total: ", f1, Brushes.Black, x + 610, alturataba + 3, New StringFormat())
                    End If
                    If ocultarrel = 0 Then
                        ' The total is the already formatted text of lbValorTotalChapas, not a sum
                        ' of the printed rows.
                        e.Graphics.DrawString("" & lbValorTotalChapas.Text, f1, Brushes.Black, x + 700, alturataba + 3, New StringFormat())
                    End If


                    soma = True

                End If
                ' The closing rule is drawn 25 below the total position even when soma was already
                ' True.
                alturataba = alturataba + 25
                e.Graphics.DrawLine(objPen, x, alturataba, x + 780, alturataba)

                alturataba = alturataba + 30

            End If
            ' Normal end: HasMorePages stays False, so no further page is requested.
            objPen.Dispose()
            f1.Dispose()
            f2.Dispose()
            f3.Dispose()
            f4.Dispose()
            f5.Dispose()


        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try

    End Sub
    Public Sub pdRevest_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Draws one page of the coating list from DtvRevestimentos with the same layout and paging
        ' as pdChapas_PrintPage. It uses the same LinhaAtual, paginaatual and soma, so one list
        ' starts from whatever the other left in them unless they are reset between the two jobs.
        Try
            Dim cabecalho As String
            Dim municipio As String
            Dim logo As String
            Dim nome As String
            Dim endereco As String
            Dim cep As String
            Dim telefone As String
            Dim email As String
            Dim objPen As Pen
            Dim f1 As Font
            Dim f2 As Font
            Dim f3 As Font
            Dim f4 As Font
            Dim f5 As Font
            Dim objImagem As Image
            Dim qtd As Integer

            Dim rect As Rectangle
            Dim x As Integer
            Dim y As Integer
            Dim cont As Integer
            Dim minLeft As Single
            Dim minTop As Single
            Dim maxRight As Single
            Dim maxBottom As Single
            Dim alturataba As Single
            Dim perc As Single
            Dim conta As Integer
            Dim pa As Point
            Dim descricaoitem As String


            Dim itemcabecalho As Boolean
            Dim sfDesc As StringFormat
            Dim sfHead As StringFormat

            Dim sr As StreamReader
            ' Read first so the date line has a city even when the company-file branch skips the
            ' rest.
            municipio = GetConfig("municipio")
            logo = Nothing
            nome = Nothing
            endereco = Nothing
            cep = Nothing
            telefone = Nothing
            email = Nothing
            cabecalho = Nothing

            ' se existir um cabeçalho a mais na empresa ele ira pcoloar no lugar de endereço e telefone

            qtd = DtvRevestimentos.Rows.Count


            Dim arq As String = Nothing

            Dim itens() As String = Nothing

            ' A non-blank first line in the company file jumps past the contact settings, leaving
            ' them Nothing.
            If File.Exists(MdlOrcamento.arqempresa) Then
                sr = New StreamReader(MdlOrcamento.arqempresa)
                arq = sr.ReadLine()
                sr.Close()

                If Trim(arq) <> "" Then

                    itens = arq.Split(";"c)
                    If itens.Count > 1 Then

                    End If
                    cabecalho = GetConfig("cabecalho")

                    GoTo pulocabecalho
                End If
            End If
            ' Default path: every header field comes from the configuration.
            logo = GetConfig("logo")
            nome = GetConfig("nome")
            endereco = GetConfig("endereco")
            cep = GetConfig("cep")
            telefone = GetConfig("telefone1")
            email = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")

pulocabecalho:
            perc = 0
            ' Set margins
            alturataba = 0
            minLeft = e.MarginBounds.Left - 80
            minTop = e.MarginBounds.Top + 100
            maxRight = e.MarginBounds.Right - 80
            maxBottom = e.MarginBounds.Bottom
            ' Create pen.

            objPen = New Pen(Color.Black, 1)
            f1 = New Font("Arial Narrow", 8, FontStyle.Bold)
            f4 = New Font("Arial Narrow", 10, FontStyle.Bold)
            f3 = New Font("Arial Narrow", 9, FontStyle.Bold)
            f2 = New Font("Calibri", 8)
            f5 = New Font("Arial Narrow", 8)
            cont = 0 'variavel para contagem de linhas definido como zero porque começa a contar apartir de zero


            y = 10
            x = 20
            ' Skipped when logo is Nothing or the file is missing; the image is stretched into 250
            ' by 60.
            If File.Exists(logo) Then
                rect = New Rectangle(x, y, 250, 60)


                pa = New Point(x, y) 'container pra manter a localização da foto que esta mudando
                objImagem = Image.FromFile(logo)
                e.Graphics.DrawImage(objImagem, rect)
                objImagem.Dispose()
            End If
            e.Graphics.DrawString(municipio + ", " + System.DateTime.Now.Day.ToString() + " de " + MonthName(System.DateTime.Now.Month) + " de  " + System.DateTime.Now.Year.ToString(), f5, Brushes.Black,
                    x + 630, 50, New StringFormat())

            ' DESENHANDO O CABECALHO             
            sfHead = New StringFormat
            sfHead.Alignment = StringAlignment.Center
            sfHead.LineAlignment = StringAlignment.Center
            ' The title box is centred 20 units right of the page centre, like the sheet report.
            rect = New Rectangle(CInt(x + (e.PageBounds.Width / 2) - 150), y, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, f4, Brushes.Black, rect, sfHead)
            y = y + 10


            ' Page-one block; its final y (151 with a salesperson, 134 without) sets where the
            ' column header starts.
            If paginaatual = 1 Then
                '  desenha a primeira linha 
                y = y + 80
                e.Graphics.DrawString("Pedido: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(TxtPedido.Text, f5, Brushes.Black, x + 100, y, New StringFormat())
                y = y + 17
                e.Graphics.DrawString("Data: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(LbData.Text, f5, Brushes.Black, x + 100, y, New StringFormat())
                ' An empty salesperson label counts as Nothing and omits the line.
                If LbVendedor.Text <> Nothing Then
                    y = y + 17
                    e.Graphics.DrawString("Usuário: ", f1, Brushes.Black, x, y, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, f5, Brushes.Black, x + 100, y, New StringFormat())

                End If

                y = y + 17
                e.Graphics.DrawString("Projeto: ", f1, Brushes.Black, x, y, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, f5, Brushes.Black, x + 100, y, New StringFormat())

            End If

            ' The contact footer sits 30, 47 and 64 units below the lower margin edge.
            maxBottom = maxBottom + 30
            Dim auxiliar As String = Nothing
            Dim total As Integer = 0
            e.Graphics.DrawLine(objPen, x, maxBottom, x + 780, maxBottom)
            ' linha separando topo
            ' escrevendo nome da empresa
            auxiliar = nome
            ' Each character is taken as 5 units wide to centre the text by estimate.
            total = Len(auxiliar) * 5
            e.Graphics.DrawString(nome, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())
            maxBottom = maxBottom + 17
            auxiliar = endereco + " - " + cep
            total = auxiliar.Length * 5
            e.Graphics.DrawString(endereco + " - " + cep, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())

            maxBottom = maxBottom + 17
            auxiliar = telefone + " - " + email
            total = auxiliar.Length * 5
            e.Graphics.DrawString(telefone + " - " + email, f2, Brushes.Black, e.PageBounds.Width / 2 - (total / 2), maxBottom, New StringFormat())

            e.Graphics.DrawString("Pagina : " & paginaatual, f2, Brushes.Black,
                    x + 700, maxBottom, New StringFormat())

            '   end cabecalho
            '  montando o sfbuffer
            sfDesc = New StringFormat
            sfDesc.Alignment = StringAlignment.Near
            sfDesc.LineAlignment = StringAlignment.Center
            objImagem = Nothing


            conta = 1
            descricaoitem = Nothing

            ' The first pass draws the column header; every following pass draws one row.
            itemcabecalho = False ' desenhando o cabeçalho da tabela dos itens

            'linha para controlar o loop e fazer quebra de página
            While LinhaAtual < DtvRevestimentos.Rows.Count
                'se ainda nao imprimiu o cabeçalho do orcamento
                If itemcabecalho = False Then
                    itemcabecalho = True

                    ' Continuation pages start the header at 105; starting from row 0 or 1 it goes
                    ' 35 under the order block.
                    If LinhaAtual > 1 Then
                        alturataba = alturataba + 105
                    Else
                        alturataba = y + 35
                    End If



                    conta = 1

                    y = alturataba
                    e.Graphics.DrawString("Código", f1, Brushes.Black, x, y, New StringFormat())
                    e.Graphics.DrawString("Descrição", f1, Brushes.Black, x + 50, y, New StringFormat())
                    e.Graphics.DrawString("Módulo", f1, Brushes.Black, x + 300, y, New StringFormat())
                    e.Graphics.DrawString("Nome Peça", f1, Brushes.Black, x + 380, y, New StringFormat())
                    e.Graphics.DrawString("Qtde", f1, Brushes.Black, x + 510, y, New StringFormat())
                    e.Graphics.DrawString("Dimensões", f1, Brushes.Black, x + 580, y, New StringFormat())
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Valor", f1, Brushes.Black, x + 700, y, New StringFormat())
                    End If


                    ' After the two rules the first row begins 43 below the header top.
                    y = y + 20
                    e.Graphics.DrawLine(objPen, x, y, x + 780, y)
                    y = y + 3
                    y = y + 17

                    'segunda linha
                    e.Graphics.DrawLine(objPen, x, y, x + 780, y)

                    alturataba = y + 3
                Else

                    ' Only rows after the first move down 35; the first stays just below the
                    ' header rule.
                    If conta > 1 Then
                        alturataba = alturataba + 35 'linha atual + linha subsequente                
                    Else
                        y = y + 25
                    End If


                    ' Grid columns 0 to 7 map to code, description, module, piece name, quantity,
                    ' two dimensions and value.
                    rect = New Rectangle(x, alturataba, 50, 25) 'coluna codigo   x
                    e.Graphics.DrawString(DtvRevestimentos.Item(0, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 50, alturataba, 320, 25) 'coluna descriçao            
                    e.Graphics.DrawString(DtvRevestimentos.Item(1, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 320, alturataba, 80, 25) 'coluna modulo           
                    e.Graphics.DrawString(DtvRevestimentos.Item(2, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 380, alturataba, 80, 25) 'coluna nome da peça            
                    e.Graphics.DrawString(DtvRevestimentos.Item(3, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 510, alturataba, 80, 25) 'coluna qtde            
                    e.Graphics.DrawString(DtvRevestimentos.Item(4, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 580, alturataba, 150, 25) 'coluna dimensões           
                    ' Columns 5 and 6 are joined with " x " into one cell.
                    e.Graphics.DrawString(DtvRevestimentos.Item(5, LinhaAtual).Value & " x " & DtvRevestimentos.Item(6, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)

                    rect = New Rectangle(x + 700, alturataba, 150, 25) 'coluna valor           
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("R$ " & DtvRevestimentos.Item(7, LinhaAtual).Value, f5, Brushes.Black, rect, sfDesc)
                    End If

                    conta += 1
                    ' Advanced before the break test, so the next page resumes at the following
                    ' row.
                    LinhaAtual += 1
                    ' aqui esta controlando alguma duvida??? cade o printo??
                    If alturataba + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        MdlOrcamento.printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If

                End If

            End While

            ' Reached only after the last row; when that row caused a break, this block lands near
            ' the top of a page with no column header.
            If LinhaAtual = qtd Then
                alturataba = alturataba + 35
                ' soma keeps the total to a single printing while it stays True.
                If soma = False Then

                    e.Graphics.DrawLine(objPen, x, alturataba, x + 780, alturataba)
                    If ocultarrel = 0 Then
                        e.Graphics.DrawString("Total: ", f1, Brushes.Black, x + 610, alturataba + 3, New StringFormat())
                    End If
                    If ocultarrel = 0 Then
                        ' The total comes from the lbValorTotalRevest label text, not from adding
                        ' rows.
                        e.Graphics.DrawString("" & lbValorTotalRevest.Text, f1, Brushes.Black, x + 700, alturataba + 3, New StringFormat())
                    End If


                    soma = True

                End If
                ' A closing rule follows 25 below, whether or not the total was drawn on this
                ' call.
                alturataba = alturataba + 25
                e.Graphics.DrawLine(objPen, x, alturataba, x + 780, alturataba)

                alturataba = alturataba + 30

            End If


        Catch ex As Exception
            ' Errors are only shown; HasMorePages is still False at that point, so printing stops
            ' after this page.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try

    End Sub
End Class
