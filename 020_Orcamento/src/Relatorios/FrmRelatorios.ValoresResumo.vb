' Builds the figures and printouts of the report form. GetPreview draws a 30×30 thumbnail whose
' four edges are coloured by each code's position in Globals.ListaFitas, found through
' GetFitaCount. SomaValoresMatServ writes the material and service totals into lbValorResumo and
' lbValorServicos. CalcularValorFinal later parses those two labels back into numbers, so the sums
' must be shown first. pdResumo_PrintPage prints the rows of DtvResumo under the title set by the
' tab handler. Between calls it keeps its place in the fields LinhaAtual, paginaatual and soma, so
' a page break resumes at the next row.
Imports System.Drawing.Printing
Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each non-empty argument draws one dashed 2-pixel edge on the thumbnail, and a code's list
    ''' position picks the colour. The four blocks repeat the same colour table and differ only in
    ''' the endpoints of their line.
    ''' </summary>
    Private Function GetPreview(f1 As String, f2 As String, f3 As String, f4 As String) As Bitmap

        Dim bmp As New Bitmap(30, 30)                                                    'em F1 = cima F2 = baixo f3 = frente f4 = tras
        Dim g As Graphics
        g = Graphics.FromImage(bmp)
        ' The white fill covers the whole bitmap, and the black border runs from 1 to 28. The
        ' coloured edges at 3 and 26/27 fall just inside the border.
        g.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        g.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))
        ' This starting red pen is only drawn with if no Case matches. It is still disposed at the
        ' end when every argument is empty.
        Dim pen As New Pen(Brushes.Red, 2)
        ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string, so
        ' both an empty code and Nothing skip this edge.
        If f1 <> Nothing Then
            ' The current pen is kept so it can be released once the Select Case has built its
            ' replacement.
            Dim anterior As Pen = pen
            ' A code missing from ListaFitas also yields 0, so it is drawn red, like the first
            ' list entry.
            Select Case GetFitaCount(f1)
                Case 0
                    pen = New Pen(Brushes.Red, 2)
                Case 1
                    pen = New Pen(Brushes.Blue, 2)
                Case 2
                    pen = New Pen(Brushes.Green, 2)
                Case 3
                    pen = New Pen(Brushes.Yellow, 2)
                Case 4
                    pen = New Pen(Brushes.Orange, 2)
                Case 5 : pen = New Pen(Brushes.SkyBlue, 2)
                Case 6 : pen = New Pen(Brushes.Magenta, 2)
                Case 7 : pen = New Pen(Brushes.Brown, 2)
                Case 8 : pen = New Pen(Brushes.Salmon, 2)
                Case 9 : pen = New Pen(Brushes.Olive, 2)
                Case 10 : pen = New Pen(Brushes.MidnightBlue, 2)
                Case 11 : pen = New Pen(Brushes.Lime, 2)
                Case 12 : pen = New Pen(Brushes.Gold, 2)
                Case 13 : pen = New Pen(Brushes.CadetBlue, 2)
                Case 14 : pen = New Pen(Brushes.DarkRed, 2)
                Case 15 : pen = New Pen(Brushes.Maroon, 2)
            End Select
            ' Each matching Case makes a new Pen, so the old one is disposed here. For an index
            ' above 15 no Case matches, pen is still the same object as anterior, and it is kept
            ' for use.
            If pen IsNot anterior Then anterior.Dispose()
            ' The dash style is set after the pen is chosen, because a newly built pen starts
            ' solid.
            pen.DashStyle = Drawing2D.DashStyle.Dash
            ' Top edge, drawn horizontally at y = 3 from x = 3 to 27.
            Dim InicioLinha As New Point(3, 3)
            Dim fimLinha As New Point(27, 3)
            g.DrawLine(pen, InicioLinha, fimLinha)
        End If
        If f2 <> Nothing Then
            Dim anterior As Pen = pen
            Select Case GetFitaCount(f2)
                Case 0
                    pen = New Pen(Brushes.Red, 2)
                Case 1
                    pen = New Pen(Brushes.Blue, 2)
                Case 2
                    pen = New Pen(Brushes.Green, 2)
                Case 3
                    pen = New Pen(Brushes.Yellow, 2)
                Case 4
                    pen = New Pen(Brushes.Orange, 2)
                Case 5 : pen = New Pen(Brushes.SkyBlue, 2)
                Case 6 : pen = New Pen(Brushes.Magenta, 2)
                Case 7 : pen = New Pen(Brushes.Brown, 2)
                Case 8 : pen = New Pen(Brushes.Salmon, 2)
                Case 9 : pen = New Pen(Brushes.Olive, 2)
                Case 10 : pen = New Pen(Brushes.MidnightBlue, 2)
                Case 11 : pen = New Pen(Brushes.Lime, 2)
                Case 12 : pen = New Pen(Brushes.Gold, 2)
                Case 13 : pen = New Pen(Brushes.CadetBlue, 2)
                Case 14 : pen = New Pen(Brushes.DarkRed, 2)
                Case 15 : pen = New Pen(Brushes.Maroon, 2)
            End Select
            If pen IsNot anterior Then anterior.Dispose()
            pen.DashStyle = Drawing2D.DashStyle.Dash
            ' Bottom edge, drawn horizontally at y = 26.
            Dim InicioLinha As New Point(3, 26)
            Dim fimLinha As New Point(27, 26)
            g.DrawLine(pen, InicioLinha, fimLinha)
        End If
        If f3 <> Nothing Then
            Dim anterior As Pen = pen
            Select Case GetFitaCount(f3)
                Case 0
                    pen = New Pen(Brushes.Red, 2)
                Case 1
                    pen = New Pen(Brushes.Blue, 2)
                Case 2
                    pen = New Pen(Brushes.Green, 2)
                Case 3
                    pen = New Pen(Brushes.Yellow, 2)
                Case 4
                    pen = New Pen(Brushes.Orange, 2)
                Case 5 : pen = New Pen(Brushes.SkyBlue, 2)
                Case 6 : pen = New Pen(Brushes.Magenta, 2)
                Case 7 : pen = New Pen(Brushes.Brown, 2)
                Case 8 : pen = New Pen(Brushes.Salmon, 2)
                Case 9 : pen = New Pen(Brushes.Olive, 2)
                Case 10 : pen = New Pen(Brushes.MidnightBlue, 2)
                Case 11 : pen = New Pen(Brushes.Lime, 2)
                Case 12 : pen = New Pen(Brushes.Gold, 2)
                Case 13 : pen = New Pen(Brushes.CadetBlue, 2)
                Case 14 : pen = New Pen(Brushes.DarkRed, 2)
                Case 15 : pen = New Pen(Brushes.Maroon, 2)
            End Select
            If pen IsNot anterior Then anterior.Dispose()
            pen.DashStyle = Drawing2D.DashStyle.Dash
            ' Left edge, drawn vertically at x = 3 from y = 3 to 27.
            Dim InicioLinha As New Point(3, 3)
            Dim fimLinha As New Point(3, 27)
            g.DrawLine(pen, InicioLinha, fimLinha)
        End If
        If f4 <> Nothing Then
            Dim anterior As Pen = pen
            Select Case GetFitaCount(f4)
                Case 0
                    pen = New Pen(Brushes.Red, 2)
                Case 1
                    pen = New Pen(Brushes.Blue, 2)
                Case 2
                    pen = New Pen(Brushes.Green, 2)
                Case 3
                    pen = New Pen(Brushes.Yellow, 2)
                Case 4
                    pen = New Pen(Brushes.Orange, 2)
                Case 5 : pen = New Pen(Brushes.SkyBlue, 2)
                Case 6 : pen = New Pen(Brushes.Magenta, 2)
                Case 7 : pen = New Pen(Brushes.Brown, 2)
                Case 8 : pen = New Pen(Brushes.Salmon, 2)
                Case 9 : pen = New Pen(Brushes.Olive, 2)
                Case 10 : pen = New Pen(Brushes.MidnightBlue, 2)
                Case 11 : pen = New Pen(Brushes.Lime, 2)
                Case 12 : pen = New Pen(Brushes.Gold, 2)
                Case 13 : pen = New Pen(Brushes.CadetBlue, 2)
                Case 14 : pen = New Pen(Brushes.DarkRed, 2)
                Case 15 : pen = New Pen(Brushes.Maroon, 2)
            End Select
            If pen IsNot anterior Then anterior.Dispose()
            pen.DashStyle = Drawing2D.DashStyle.Dash
            ' Right edge, drawn vertically at x = 26.
            Dim InicioLinha As New Point(26, 3)
            Dim fimLinha As New Point(26, 27)
            g.DrawLine(pen, InicioLinha, fimLinha)
        End If
        ' The last pen and the Graphics are released here, but the bitmap is returned undisposed
        ' for the caller to use.
        pen.Dispose()
        g.Dispose()

        Return bmp

    End Function
    ''' <summary>
    ''' Returns the zero-based position of the first ListaFitas item whose Codigo equals cod, or 0
    ''' when none matches. For example, a code held by the third item gives 2 (green in GetPreview).
    ''' An unknown code gives 0, the same as the first item.
    ''' </summary>
    Private Function GetFitaCount(cod As String) As Integer
        Dim Count As Integer = 0

        Dim index As Integer = Globals.ListaFitas.FindIndex(Function(item)
                                                                Return item.Codigo = cod
                                                            End Function)
        If index >= 0 Then
            Count = index
        Else
            Return Count
        End If
        Return Count
    End Function

    ''' <summary>
    ''' Records the chosen tab index in the tab field and sets lbRelatório, whose text
    ''' pdResumo_PrintPage prints as the page title. An index outside 0 to 4 leaves both unchanged.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case Me.TabControl1.SelectedIndex

            Case 0
                tab = 0
                lbRelatório.Text = "Custo de Materiais"
            Case 1
                tab = 1
                lbRelatório.Text = "Custo de Serviços"
            Case 2
                tab = 2
                lbRelatório.Text = "Detalhamento dos Módulos"
            Case 3
                tab = 3
                lbRelatório.Text = "Lista de peças"
            Case 4
                tab = 4
                lbRelatório.Text = "Custos sobre o projeto"
        End Select


    End Sub
    ''' <summary>
    ''' Sums ValorUtilizado over each list into a Single. A label is written only when its list has
    ''' items; otherwise it keeps its previous text.
    ''' </summary>
    Private Sub SomaValoresMatServ()
        Dim Valor As Single = 0 'Valor total de materiais
        If Globals.ListaMateriais.Count > 0 Then
            For i As Integer = 0 To Globals.ListaMateriais.Count - 1
                Valor += Globals.ListaMateriais.Item(i).ValorUtilizado
            Next
            ' The text is "R$ " plus two decimals in the current culture. For example, items of
            ' 10.5 and 4.25 show "R$ 14.75" with the local decimal separator. CalcularValorFinal
            ' depends on this exact shape to read the value back.
            lbValorResumo.Text = "R$ " & Valor.ToString("0.00")
        End If

        ' Valor is reset so the service total does not include the material total.
        Valor = 0 ' valor total de serviços
        If Globals.ListaServicos.Count > 0 Then
            For i As Integer = 0 To Globals.ListaServicos.Count - 1
                Valor += Globals.ListaServicos.Item(i).ValorUtilizado
            Next
            lbValorServicos.Text = "R$ " & Valor.ToString("0.00")
        End If
        Valor = 0
    End Sub

    ''' <summary>
    ''' Fills the price-summary labels from the totals in Globals and from the two sum labels.
    ''' SomaValoresMatServ or other code must already have put an "R$ number" text in lbValorResumo
    ''' and lbValorServicos, or the CDbl calls below throw.
    ''' </summary>
    Private Sub CalcularValorFinal()
        lbValorCApp.Text = "R$ " & Globals.ValorTotal.ToString("0.00")
        ' The maximum discount is a percentage of the gross total. For example, ValorTotal 1000
        ' with desconto 10 gives 100.
        Globals.TotalDescontoMax = Globals.ValorTotal * Globals.desconto / 100
        lbDescontoMax.Text = "R$ " & Globals.TotalDescontoMax.ToString("0.00") & "  (" & Globals.desconto & "%)"
        LbDescontoProjeto.Text = "R$ " & Globals.TotalDescontoProjeto.ToString("0.00") & "  (" & Globals.PercDesconto & "%)"
        ' The net amount subtracts the project's own discount, not the maximum one.
        lbLiquido.Text = "R$ " & (Globals.ValorTotal - Globals.TotalDescontoProjeto).ToString("0.00")
        ' Totalfrete is concatenated without "0.00" formatting. The kilometres shown are Distancia
        ' times NumFretes, for example 25 × 2 = 50Km.
        LbFrete.Text = "R$ " & Globals.Totalfrete & " (" & Globals.Distancia * Globals.NumFretes & "Km)"

        ' valfinal is the net sale value on which the margin below is measured.
        Dim valfinal As Single = Globals.ValorTotal - Globals.TotalDescontoProjeto
        ' Cost total: project discount, commission, assembly, tax and Totalrt, plus material and
        ' service totals read back from their labels. Labour and Totaladicional count only for
        ' Manutencao, Novo_Cliente and Novo_Cliente_Sem_Padronagem. The label text is stripped of
        ' "R$ " and parsed with CDbl in the current culture, which matches how ToString("0.00")
        ' wrote it.
        Dim TotalImpostos As Single = Globals.TotalDescontoProjeto + Globals.Totalcomissao +
                                          If(Globals.tipocalc = modEngenharia.TipoOperacao.Manutencao Or Globals.tipocalc = modEngenharia.TipoOperacao.Novo_Cliente Or Globals.tipocalc = modEngenharia.TipoOperacao.Novo_Cliente_Sem_Padronagem, Globals.Totalmaodeobra, 0) +
                                          Globals.Totalmontagem + Globals.Totalimposto + Globals.Totalrt +
                                          If(Globals.tipocalc = modEngenharia.TipoOperacao.Manutencao Or Globals.tipocalc = modEngenharia.TipoOperacao.Novo_Cliente Or Globals.tipocalc = modEngenharia.TipoOperacao.Novo_Cliente_Sem_Padronagem, Globals.Totaladicional, 0) +
                                          CDbl(lbValorResumo.Text.Replace("R$ ", "")) + CDbl(lbValorServicos.Text.Replace("R$ ", ""))
        ' Margin as a share of the net value. For example, valfinal 950 and costs 700 give
        ' ValGanho 250 and PercGanho 250 × 100 / 950 ≈ 26.32%.
        Dim PercGanho As Single = (valfinal - TotalImpostos) * 100 / valfinal
        Dim ValGanho As Single = valfinal - TotalImpostos
        ' A margin of zero or less turns both profit labels red; otherwise they are green.
        If PercGanho <= 0 Then
            lbGanhoPercent.ForeColor = Color.Red
            lbGanhoReal.ForeColor = Color.Red
        Else
            lbGanhoPercent.ForeColor = Color.Green
            lbGanhoReal.ForeColor = Color.Green
        End If
        lbTributos.Text = "R$ " & TotalImpostos.ToString("0.00")
        lbGanhoPercent.Text = PercGanho.ToString("0.00") & "%"
        lbGanhoReal.Text = "R$ " & ValGanho.ToString("0.00")
        ' The grand total adds freight to the net value. Freight is not part of the cost sum used
        ' for the margin.
        lbTotal.Text = "R$ " & CDbl(valfinal + Globals.Totalfrete).ToString("0.00")
        lbValorTotalCustos.Text = "R$ " & TotalImpostos.ToString("0.00")
    End Sub


    ''' <summary>
    ''' Draws one page for each call. It prints a header, a footer, and then DtvResumo rows starting
    ''' at LinhaAtual until the page is full. When full, it advances paginaatual, sets HasMorePages
    ''' and returns; the next call continues from the saved row. The fields LinhaAtual, paginaatual
    ''' and soma must hold their starting values before the first page.
    ''' </summary>
    Public Sub pdResumo_PrintPage(sender As Object, e As PrintPageEventArgs)
        Try
            Dim municipio As String = Globals.municipio
            Dim totalLinhas As Integer = DtvResumo.Rows.Count
            Dim ValuesItem As String = Nothing
            Dim TextArray As String() = Nothing

            Dim nY As Single = 0
            Dim y As Single = 0
            Dim left As Single = e.MarginBounds.Left - 80
            Dim top As Single = e.MarginBounds.Top + 100
            Dim right As Single = e.MarginBounds.Right - 80
            Dim bottom As Single = e.MarginBounds.Bottom
            Dim p As New Pen(Color.Black, 1)


            Dim fb11 As Font = New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim fb13 As Font = New Font("Arial", 11, FontStyle.Bold)
            Dim fb10 As Font = New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim fn10 As Font = New Font("Arial", 9)

            Dim f9 As Font = New Font("Arial Narrow", 9)

            Dim cont As Integer = 0
            Dim rec As Rectangle
            Dim pt As Point


            Dim TextLeft As Integer = 10
            Dim MarginLeft As Integer = 20
            '\\\\\\\\\\\\\\Cabeçalho\\\\\\\\\\\\\\\\


            If System.IO.File.Exists(Globals.logo) Then
                ' The logo is stretched into a 250×60 box at the top-left corner (20, 10).
                rec = New Rectangle(MarginLeft, TextLeft, 250, 60)
                pt = New Point(MarginLeft, TextLeft)
                ' Using releases the image, and with it the file that Image.FromFile keeps open.
                Using logoImg As Image = Image.FromFile(Globals.logo)
                    e.Graphics.DrawImage(logoImg, rec)
                End Using
            End If

            Dim Strf1 As StringFormat = New StringFormat()
            Strf1.Alignment = StringAlignment.Far
            ' The place and date line is right-aligned inside a 480-wide box. MonthName gives the
            ' month name in the current culture, for example "Campinas, 5 de março de  2024".
            rec = New Rectangle(MarginLeft + 300, 60, 480, 34)
            e.Graphics.DrawString(municipio & ", " & System.DateTime.Now.Day.ToString & " de " & MonthName(System.DateTime.Now.Month) & " de  " & System.DateTime.Now.Year.ToString, f9, System.Drawing.Brushes.Black, rec, Strf1)


            Strf1.Alignment = StringAlignment.Center
            Strf1.LineAlignment = StringAlignment.Center
            ' Centres a 300-wide title box near the middle of the page, shifted right by
            ' MarginLeft.
            rec = New Rectangle(CInt((MarginLeft + e.PageBounds.Width / 2) - 150), TextLeft, 300, 30)
            e.Graphics.DrawString(lbRelatório.Text, fb13, System.Drawing.Brushes.Black, rec, Strf1)

            ' TextLeft is used as a vertical position here despite its name.
            TextLeft += 10

            ' Order details print only on page 1. TextLeft becomes 100, and each printed line adds
            ' 17. This moves the first page's grid lower than the grid on later pages.
            If paginaatual = 1 Then
                TextLeft += 80

                If TxtPedido.Text <> "" Then
                    e.Graphics.DrawString("Pedido: ", fb11, System.Drawing.Brushes.Black, MarginLeft, TextLeft, New StringFormat())
                    e.Graphics.DrawString(TxtPedido.Text, f9, System.Drawing.Brushes.Black, MarginLeft + 100, TextLeft, New StringFormat())
                    TextLeft += 17
                End If
                e.Graphics.DrawString("Data: ", fb11, System.Drawing.Brushes.Black, MarginLeft, TextLeft, New StringFormat())
                e.Graphics.DrawString(LbData.Text, f9, System.Drawing.Brushes.Black, MarginLeft + 100, TextLeft, New StringFormat())

                If LbVendedor.Text <> Nothing Then
                    TextLeft += 17
                    e.Graphics.DrawString("Usuário: ", fb11, System.Drawing.Brushes.Black, MarginLeft, TextLeft, New StringFormat())
                    e.Graphics.DrawString(LbVendedor.Text, f9, System.Drawing.Brushes.Black, MarginLeft + 100, TextLeft, New StringFormat())
                End If

                TextLeft += 17
                e.Graphics.DrawString("Projeto: ", fb11, System.Drawing.Brushes.Black, MarginLeft, TextLeft, New StringFormat())
                e.Graphics.DrawString(lbProjeto.Text, f9, System.Drawing.Brushes.Black, MarginLeft + 100, TextLeft, New StringFormat())

            End If

            Dim Strf As StringFormat = New StringFormat()
            Strf.Alignment = StringAlignment.Center
            bottom += 30
            Dim recRodape As Rectangle
            Dim sz As Size = New Size(450, 17)
            e.Graphics.DrawLine(p, MarginLeft, bottom, MarginLeft + 780, bottom)
            ' Centres the 450×17 box. For example, a page 850 wide gives x = 425 − 225 = 200.
            recRodape = New Rectangle(New Point(CType((e.PageBounds.Width / 2) - (sz.Width / 2), Integer), CInt(bottom)), sz)
            e.Graphics.DrawString(Globals.nomeemp, fn10, Brushes.Black, recRodape, Strf)
            bottom += 17
            recRodape = New Rectangle(New Point(CType((e.PageBounds.Width / 2) - (sz.Width / 2), Integer), CInt(bottom)), sz)
            e.Graphics.DrawString(Globals.endemp & ", " & Globals.numero & " - " & Globals.municipio & " - " & Globals.uf, fn10, Brushes.Black, recRodape, Strf)
            bottom += 17
            recRodape = New Rectangle(New Point(CType((e.PageBounds.Width / 2) - (sz.Width / 2), Integer), CInt(bottom)), sz)
            e.Graphics.DrawString(Globals.telemp & " - " & Globals.emailemp, fn10, Brushes.Black, recRodape, Strf)


            e.Graphics.DrawString("Pagina : " & paginaatual, fn10, Brushes.Black, MarginLeft + 700, bottom, New StringFormat())

            Strf.Alignment = StringAlignment.Near
            Strf.LineAlignment = StringAlignment.Center

            Dim imagem As Image = Nothing
            Dim cont2 As Integer = 1
            Dim orcamconclusao As String = Nothing
            Dim cabecalho As Boolean = False
            ' The first pass through the loop only draws the column header and consumes no row.
            ' Each later pass prints the row at LinhaAtual and advances it by one.
            While LinhaAtual < DtvResumo.Rows.Count
                If cabecalho = False Then
                    cabecalho = True
                    ' When a continuing page starts past row 1, the header sits at a fixed y of
                    ' 105. Otherwise it goes 35 below the order details.
                    If LinhaAtual > 1 Then
                        y += 105
                    Else
                        y = TextLeft + 35
                    End If

                    cont2 = 1

                    ' The header row is followed by two rules 20 apart, and the first data row
                    ' starts 3 below the second rule.
                    TextLeft = CInt(y)
                    e.Graphics.DrawString("Item", fb11, System.Drawing.Brushes.Black, MarginLeft, TextLeft, New StringFormat())
                    e.Graphics.DrawString("Código", fb11, System.Drawing.Brushes.Black, MarginLeft + 40, TextLeft, New StringFormat())
                    e.Graphics.DrawString("Descrição", fb11, System.Drawing.Brushes.Black, MarginLeft + 200, TextLeft, New StringFormat())
                    e.Graphics.DrawString("Qtde", fb11, System.Drawing.Brushes.Black, MarginLeft + 510, TextLeft, New StringFormat())
                    e.Graphics.DrawString("Vl. Unitário", fb11, System.Drawing.Brushes.Black, MarginLeft + 600, TextLeft, New StringFormat())
                    e.Graphics.DrawString("Vl. Total", fb11, System.Drawing.Brushes.Black, MarginLeft + 700, TextLeft, New StringFormat())

                    TextLeft += 20
                    e.Graphics.DrawLine(p, MarginLeft, TextLeft, MarginLeft + 780, TextLeft)
                    TextLeft += 20
                    e.Graphics.DrawLine(p, MarginLeft, TextLeft, MarginLeft + 780, TextLeft)
                    y = TextLeft + 3
                Else
                    ' The first row uses y as the header left it; each later row moves down 25.
                    If cont2 > 1 Then
                        y += 25
                    Else
                        TextLeft += 25
                    End If
                    Dim pn As New Pen(Brushes.Black, 1)
                    pn.DashStyle = Drawing2D.DashStyle.Dot
                    rec = New Rectangle(MarginLeft, CType(y, Integer), 40, 25)
                    ' The item number is the one-based row index, not a value from the grid.
                    e.Graphics.DrawString(CStr(LinhaAtual + 1), f9, System.Drawing.Brushes.Black, rec, Strf)

                    rec = New Rectangle(MarginLeft + 40, CInt(y), 200, 25)
                    ' Grid columns 0 to 4 print as code, description, quantity, unit value and
                    ' total value. A dotted separator is drawn before each cell.
                    e.Graphics.DrawString(CStr(DtvResumo.Item(0, LinhaAtual).Value), f9, System.Drawing.Brushes.Black, rec, Strf)
                    e.Graphics.DrawLine(pn, New Point(rec.X - 2, rec.Y), New Point(rec.X - 2, rec.Y + rec.Height))

                    rec = New Rectangle(MarginLeft + 240, CInt(y), 305, 25)
                    e.Graphics.DrawString(CStr(DtvResumo.Item(1, LinhaAtual).Value), f9, System.Drawing.Brushes.Black, rec, Strf)
                    e.Graphics.DrawLine(pn, New Point(rec.X - 2, rec.Y), New Point(rec.X - 2, rec.Y + rec.Height))

                    rec = New Rectangle(MarginLeft + 510, CInt(y), 100, 25)
                    e.Graphics.DrawString(CStr(DtvResumo.Item(2, LinhaAtual).Value), f9, System.Drawing.Brushes.Black, rec, Strf)
                    e.Graphics.DrawLine(pn, New Point(rec.X - 2, rec.Y), New Point(rec.X - 2, rec.Y + rec.Height))

                    rec = New Rectangle(MarginLeft + 610, CInt(y), 100, 25)
                    ' The currency prefix is added to the cell value as stored, with no number
                    ' formatting.
                    e.Graphics.DrawString(CStr("R$ " & DtvResumo.Item(3, LinhaAtual).Value), f9, System.Drawing.Brushes.Black, rec, Strf)
                    e.Graphics.DrawLine(pn, New Point(rec.X - 2, rec.Y), New Point(rec.X - 2, rec.Y + rec.Height))

                    rec = New Rectangle(MarginLeft + 710, CInt(y), 140, 25)
                    e.Graphics.DrawString(CStr("R$ " & DtvResumo.Item(4, LinhaAtual).Value), f9, System.Drawing.Brushes.Black, rec, Strf)
                    e.Graphics.DrawLine(pn, New Point(rec.X - 2, rec.Y), New Point(rec.X - 2, rec.Y + rec.Height))

                    pn.Dispose()
                    cont2 += 1
                    LinhaAtual += 1
                    ' Once less than 120 units remain below the last row, the page ends.
                    ' LinhaAtual already points to the next row, so the next call resumes there.
                    ' Globals.printpages tracks the page count.
                    If y + 120 > e.PageBounds.Height Then
                        paginaatual += 1
                        Globals.printpages = paginaatual
                        e.HasMorePages = True
                        ' The pens and fonts are released before the early return, because the
                        ' code after the loop is skipped.
                        p.Dispose() : fb11.Dispose() : fb13.Dispose() : fb10.Dispose() : fn10.Dispose() : f9.Dispose()
                        Return
                    End If
                End If
            End While
            ' The total block prints only after the last row. If the rows filled the previous page
            ' exactly, the next call skips the loop, y stays 0, and the total appears at the top
            ' of that page.
            If LinhaAtual = totalLinhas Then
                y += 32
                ' The soma flag keeps the material total in lbValorResumo from printing more than
                ' once across calls.
                If soma = False Then
                    e.Graphics.DrawLine(p, MarginLeft, y, MarginLeft + 780, y)
                    e.Graphics.DrawString("Total: ", fb11, System.Drawing.Brushes.Black, MarginLeft + 610, y + 3, New StringFormat())
                    e.Graphics.DrawString(lbValorResumo.Text & "", fb11, System.Drawing.Brushes.Black, MarginLeft + 700, y + 3, New StringFormat())
                    soma = True
                End If
                y += 25
                e.Graphics.DrawLine(p, MarginLeft, y, MarginLeft + 780, y)
                y += 30
            End If
            ' Releases the drawing objects when the job ends on this page.
            p.Dispose() : fb11.Dispose() : fb13.Dispose() : fb10.Dispose() : fn10.Dispose() : f9.Dispose()


        Catch ex As Exception
            ' Any drawing error is shown to the user with its stack trace instead of being passed
            ' to the print framework.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub
End Class
End Namespace
