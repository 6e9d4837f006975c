' Draws one printed page of a report that lists modules (rows of DtvMod) and, under each, the
' pieces from ListaPecasTemp whose module code matches. Each page gets the logo, a date line, the
' title and order fields at the top, and company lines with the page number at the bottom.
' Progress is kept in form-level fields: LinhaModAtual (module), LinhaVetor (piece index),
' LinhaAtual and paginaatual. When space runs out, the handler sets HasMorePages and returns, and
' the next PrintPage call resumes from those fields. The loop starts from whatever values they
' hold, so they have to be set before the first page prints.
Imports System.IO

Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    Sub pdModulos_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Try


            ' Read before the company-file branch, so the date line still has a municipality when
            ' the GoTo below skips the config block.
            Dim municipio As String = GetConfig("municipio")
            Dim LogoEmpresa As String = Nothing
            Dim nomeempresa As String = Nothing
            Dim enderecoempresa As String = Nothing
            Dim cepempresa As String = Nothing
            Dim telempresa As String = Nothing
            Dim emailempresa As String = Nothing

            Dim cabecalho As String = Nothing
            ' Used after each module to decide whether a page break is worth taking: there is no
            ' break once the last module has been printed.
            Dim TotalLinhas As Integer = DtvMod.Rows.Count

            Dim TotalLinhasPecas As Integer = 0

            Dim ConteudoArq As String = Nothing
            ' When this file exists and its first line is not blank, only cabecalho is read and
            ' GoTo skips the config reads. Logo, name, address, CEP, phone and e-mail then stay
            ' Nothing, so no logo is drawn and the footer lines print only their " - " separators.
            If IO.File.Exists(arqempresa) Then
                Dim fread = New IO.StreamReader(arqempresa)

                ''leio 
                ConteudoArq = fread.ReadLine()
                fread.Close()

                If Not Trim(ConteudoArq) = "" Then
                    Dim opcao = ConteudoArq.Split(";")

                    If opcao.Count > 1 Then
                        ''tem duas opcoes
                    End If

                    cabecalho = GetConfig("cabecalho")

                    GoTo proximo
                End If

            End If

            LogoEmpresa = GetConfig("logo")
            nomeempresa = GetConfig("nome")
            enderecoempresa = GetConfig("endereco")
            cepempresa = GetConfig("cep")
            telempresa = GetConfig("telefone1")
            emailempresa = GetConfig("e-mail")
            cabecalho = GetConfig("cabecalho")
            municipio = GetConfig("municipio")
proximo:
            Dim i As Single = 0

            Dim ydif As Single = 0


            ' Only RectBotton is used below, as the footer's starting height (margin bottom plus
            ' 30).
            Dim RectLeft As Single = e.MarginBounds.Left - 80
            Dim RectTop As Single = e.MarginBounds.Top + 100
            Dim RectRight As Single = e.MarginBounds.Right - 80
            Dim RectBotton As Single = e.MarginBounds.Bottom

            ' The Using block disposes the pen and fonts when the page ends, including on the Exit
            ' Sub page breaks inside it.
            Using p = New Pen(Color.Black, 1), _
                cabfont = New Font("Arial Narrow", 8, FontStyle.Bold), _
                titfont = New Font("Arial Narrow", 10, FontStyle.Bold), _
                title2 = New Font("Arial Narrow", 9, FontStyle.Bold), _
                tamfont = New Font("Calibri", 8), _
                font = New Font("Arial Narrow", 8)
            Dim TextoLinha As Integer = 0

            Dim PosX As Integer = 20
            Dim PosY As Integer = 10

            ' The logo is stretched into a fixed 250x60 box at (20,10), whatever its own aspect
            ' ratio.
            If System.IO.File.Exists(LogoEmpresa) Then
                Dim r As Rectangle = New Rectangle(PosX, PosY, 250, 60)
                Dim pp As Point = New Point(PosX, PosY)
                Using logo = Image.FromFile(LogoEmpresa)
                    e.Graphics.DrawImage(logo, r)
                End Using
            End If

            ' Builds a line like "municipio, 5 de <month name> de  2024" at x=650, y=50. The month
            ' name comes from MonthName in the current culture.
            e.Graphics.DrawString(municipio & ", " & Date.Now.Day.ToString & " de " & MonthName(Date.Now.Month) & " de  " & Date.Now.Year.ToString, font, Brushes.Black, PosX + 630, 50, New System.Drawing.StringFormat)

            Dim formatstring As New StringFormat

            formatstring.Alignment = StringAlignment.Center
            formatstring.LineAlignment = StringAlignment.Center
            ' A 300-wide box is centred on half the page width and then shifted right by PosX.
            ' With a page width of 850, its left edge is 20+425-150 = 295.
            Dim RecText As Rectangle = New Rectangle(PosX + e.PageBounds.Width / 2 - 150, PosY, 300, 30)

            e.Graphics.DrawString(lbRelatório.Text, titfont, Brushes.Black, RecText, formatstring)

            PosY += 10



            ' Header rows start at y=100 and are 17 apart. Projeto lands at 151 when the Usuário
            ' row is shown, or at 134 when it is not.
            PosY = PosY + 80
            e.Graphics.DrawString("Pedido: ", cabfont, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)

            e.Graphics.DrawString(TxtPedido.Text, font, Brushes.Black, PosX + 100, PosY, New System.Drawing.StringFormat)
            PosY = PosY + 17
            e.Graphics.DrawString("Data: ", cabfont, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)


            e.Graphics.DrawString(LbData.Text, font, Brushes.Black, PosX + 100, PosY, New System.Drawing.StringFormat)


            If Not LbVendedor.Text = Nothing Then
                PosY = PosY + 17
                e.Graphics.DrawString("Usuário: ", cabfont, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)


                e.Graphics.DrawString(LbVendedor.Text, font, Brushes.Black, PosX + 100, PosY, New System.Drawing.StringFormat)


            End If
            PosY = PosY + 17
            e.Graphics.DrawString("Projeto: ", cabfont, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)


            e.Graphics.DrawString(lbProjeto.Text, font, Brushes.Black, PosX + 100, PosY, New System.Drawing.StringFormat)


            RectBotton += 30

            Dim TamTexto As String = Nothing
            Dim ValTam As Integer = 0
            e.Graphics.DrawLine(p, PosX, RectBotton, PosX + 780, RectBotton)
            TamTexto = nomeempresa
            ' Text width is estimated at 5 units per character for centring. A 40-character name
            ' gives ValTam 200, so it starts at width/2 - 100.
            ValTam = (Len(TamTexto) * 5)
            e.Graphics.DrawString(nomeempresa, tamfont, Brushes.Black, (e.PageBounds.Width / 2) - (ValTam / 2), RectBotton, New System.Drawing.StringFormat)

            RectBotton += 17

            TamTexto = enderecoempresa & " - " & cepempresa
            ValTam = (TamTexto.Length * 5)
            e.Graphics.DrawString(enderecoempresa & " - " & cepempresa, tamfont, Brushes.Black, (e.PageBounds.Width / 2) - (ValTam / 2), RectBotton, New System.Drawing.StringFormat)

            RectBotton += 17

            TamTexto = telempresa & " - " & emailempresa
            ValTam = (TamTexto.Length * 5)
            e.Graphics.DrawString(telempresa & " - " & emailempresa, tamfont, Brushes.Black, (e.PageBounds.Width / 2) - (ValTam / 2), RectBotton, New System.Drawing.StringFormat)

            ' The number drawn here is the one current when the page began. The increment at a
            ' page break only shows on the next page.
            e.Graphics.DrawString("Pagina : " & paginaatual, tamfont, Brushes.Black, PosX + 700, RectBotton, New System.Drawing.StringFormat)

            Dim FormatoCelula As New StringFormat
            FormatoCelula.Alignment = StringAlignment.Near
            FormatoCelula.LineAlignment = StringAlignment.Center

            Dim ImgPeca As Image = Nothing
            ' b counts the rows drawn on this page for the current module; 1 means the next row is
            ' the first one.
            Dim b As Integer = 1
            Dim Fitas As String = Nothing
            Dim procLinha As Boolean = False


            Dim procLinhaMod As Boolean = False

            ' Resumes at the module saved by a previous page.
            Do While LinhaModAtual < DtvMod.Rows.Count

                procLinhaMod = False

                ' Resume mid-module only when a previous page stopped inside one. A break saves the
                ' index after the last printed piece, so LinhaVetor is then above 0.
                If LinhaVetor > 0 And LinhaAtual > 0 Then
                    ' Setting procLinha here stops the column header from being redrawn on a
                    ' continuation page. Rows then start at PosY+62+35, for example 151+62+35 =
                    ' 248.
                    procLinha = True

                    PosY = PosY + 62

                Else
                    ' A new module refills ListaPecasTemp for the code in column 0 and draws its
                    ' code and description. Its rows start at PosY+30+17+25, then +35 for the
                    ' header and +35 again: from 151 that gives a header at 258 and a first row at
                    ' 293.
                    TotalLinhasPecas = PreencherListaPecasTemp(DtvMod.Item(0, LinhaModAtual).Value)

                    PosY = PosY + 30
                    e.Graphics.DrawString("Código: ", title2, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)
                    e.Graphics.DrawString(DtvMod.Item(0, LinhaModAtual).Value, font, Brushes.Black, PosX + 100, PosY, New System.Drawing.StringFormat)


                    PosY = PosY + 17
                    e.Graphics.DrawString("Descrição: ", title2, Brushes.Black, PosX, PosY, New System.Drawing.StringFormat)
                    Dim RecDesc As Rectangle = New Rectangle(PosX + 100, PosY, 500, 35)
                    e.Graphics.DrawString(DtvMod.Item(1, LinhaModAtual).Value, font, Brushes.Black, RecDesc, New System.Drawing.StringFormat)

                    PosY = PosY + 25
                    LinhaAtual = 0
                End If


                ' Lets the form process pending messages between modules, so the UI keeps
                ' responding during long reports.
                Application.DoEvents()
                ' LinhaVetor is 0 for a new module, or the saved index after the last row printed
                ' on the previous page.
                For CtPeca = LinhaVetor To ListaPecasTemp.Count - 1


                    If ListaPecasTemp(CtPeca).CodModulo = DtvMod.Item(0, LinhaModAtual).Value Then

                        ' With tipoPrint 1, only pieces of Tipo 0 are printed. Skipped pieces do
                        ' not advance b or LinhaAtual.
                        If tipoPrint = 1 And ListaPecasTemp(CtPeca).Tipo <> 0 Then
                            Continue For
                        End If


                        If procLinha = False Then
                            procLinha = True

                            If LinhaAtual > 1 Then
                                ydif = PosY + 35
                            Else
                                ydif = PosY + 35
                            End If

                            b = 1
                            PosY = ydif

                            e.Graphics.DrawString("Código", cabfont, Brushes.Black, PosX, ydif, New System.Drawing.StringFormat)

                            e.Graphics.DrawString("Descrição", cabfont, Brushes.Black, PosX + 50, ydif, New System.Drawing.StringFormat)

                            e.Graphics.DrawString("Qtde", cabfont, Brushes.Black, PosX + 300, ydif, New System.Drawing.StringFormat)


                            e.Graphics.DrawString("Dimensões", cabfont, Brushes.Black, PosX + 380, ydif, New System.Drawing.StringFormat)

                            e.Graphics.DrawString("Nome Peça", cabfont, Brushes.Black, PosX + 510, ydif, New System.Drawing.StringFormat)

                            e.Graphics.DrawString("...", cabfont, Brushes.Black, PosX + 650, ydif, New System.Drawing.StringFormat)

                            If ocultarrel = 0 Then
                                e.Graphics.DrawString("Valor Calculado", cabfont, Brushes.Black, PosX + 700, ydif, New System.Drawing.StringFormat)

                            End If


                            e.Graphics.DrawLine(p, PosX, ydif, PosX + 780, ydif)
                            ydif += 23

                            e.Graphics.DrawLine(p, PosX, ydif, PosX + 780, ydif)


                            ydif += 17
                        End If
                            ' The first row goes at PosY+35, overriding the +40 left after the
                            ' header. Each later row goes 35 below the previous one.
                            If b > 1 Then
                                ydif += 35
                            Else
                                ydif = PosY + 35
                            End If


                            Dim Rec1 As Rectangle = New Rectangle(PosX, ydif, 70, 25)
                            e.Graphics.DrawString(ListaPecasTemp(CtPeca).CodMat, font, Brushes.Black, Rec1, FormatoCelula)

                            Dim Rec12 As Rectangle = New Rectangle(PosX + 70, ydif, 380, 25)

                            e.Graphics.DrawString(ListaPecasTemp(CtPeca).DescriMat, font, Brushes.Black, Rec12, FormatoCelula)

                            Dim Rec2 As Rectangle = New Rectangle(PosX + 380, ydif, 20, 25)
                            e.Graphics.DrawString(ListaPecasTemp(CtPeca).Quantidade, font, Brushes.Black, Rec2, FormatoCelula)

                            Dim Rec3 As Rectangle = New Rectangle(PosX + 400, ydif, 150, 25)
                            e.Graphics.DrawString(ListaPecasTemp(CtPeca).Unidades, font, Brushes.Black, Rec3, FormatoCelula)

                            Dim Rec4 As Rectangle = New Rectangle(PosX + 510, ydif, 80, 25)
                            e.Graphics.DrawString(ListaPecasTemp(CtPeca).DescriPeca, font, Brushes.Black, Rec4, FormatoCelula)


                            Dim verficafita As String() = Nothing
                            Dim ImgFita As Bitmap

                            ' Fitas is split on ";". With four or more parts, the first four go to
                            ' GetPreview; otherwise, or when Fitas is empty, the back_color2
                            ' resource is drawn.
                            If ListaPecasTemp(CtPeca).Fitas <> "" Then
                                verficafita = ListaPecasTemp(CtPeca).Fitas.Split(";")
                                If verficafita.Count > 3 Then

                                    ImgFita = GetPreview(verficafita(0), verficafita(1), verficafita(2), verficafita(3))
                                Else
                                    ImgFita = My.Resources.back_color2
                                End If
                            Else
                                ImgFita = My.Resources.back_color2
                            End If


                            Dim Rec5 As Rectangle = New Rectangle(PosX + 650, ydif, 25, 25)
                            e.Graphics.DrawImage(ImgFita, Rec5)
                            ' The bitmap is disposed right after drawing, so each row fetches a
                            ' fresh one.
                            ImgFita.Dispose()

                            Dim Rec6 As Rectangle = New Rectangle(PosX + 700, ydif, 80, 25)

                            If ocultarrel = 0 Then
                                e.Graphics.DrawString("R$ " & ListaPecasTemp(CtPeca).Valor, font, Brushes.Black, Rec6, FormatoCelula)
                            End If


                            b = b + 1

                            LinhaAtual = LinhaAtual + 1
                            ' 120 units are kept free at the bottom of the page for the footer.
                            ' The next index is saved so the next page continues this module
                            ' after this row.
                            If ydif + 120 > e.PageBounds.Height Then
                                ' printpages follows paginaatual at every break.
                                paginaatual = paginaatual + 1
                                printpages = paginaatual
                                e.HasMorePages = True

                                LinhaVetor = CtPeca + 1
                                Exit Sub

                            Else

                            End If

                    End If

                Next
                ' The module is finished, so reset the piece index and row count. This lets the
                ' next module take the new-module branch.
                LinhaVetor = 0
                LinhaAtual = 0


                ydif += 35

                e.Graphics.DrawLine(p, PosX, ydif, PosX + 780, ydif)

                If ocultarrel = 0 Then
                    e.Graphics.DrawString("Total: ", cabfont, Brushes.Black, PosX + 610, ydif + 3, New System.Drawing.StringFormat)
                End If


                If ocultarrel = 0 Then
                    e.Graphics.DrawString("R$ " & DtvMod.Item(3, LinhaModAtual).Value, cabfont, Brushes.Black, PosX + 700, ydif + 3, New System.Drawing.StringFormat)

                End If


                ydif += 25
                e.Graphics.DrawLine(p, PosX, ydif, PosX + 780, ydif)
                ydif += 30

                LinhaModAtual = LinhaModAtual + 1
                PosY = ydif - 35

                procLinha = False

                ' Breaks only if the next module would start within 120 of the page bottom and
                ' more modules remain. With a page height of 1100, ydif 990 still fits (1110 >
                ' 1100 breaks, 1100 does not).
                If ydif + 120 > e.PageBounds.Height And LinhaModAtual < TotalLinhas Then

                    paginaatual = paginaatual + 1
                    printpages = paginaatual
                    e.HasMorePages = True


                    procLinhaMod = False


                    Exit Sub

                Else

                End If

            Loop
            End Using

        Catch ex As Exception
            ' The error is shown with its stack trace and the page ends. HasMorePages keeps any
            ' value set before the failure, so printing normally stops.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub
End Class
