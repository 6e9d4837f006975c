' Shows a quote built from the shared module list in a grid and lets the user adjust freight
' distance, freight count, discount percent, observations and three addresses, then print it or
' save it as an order. On load, the grid is filled from ListaModulos. The stored client, contact,
' address, observation and freight strings are then split into labels, and Recalcular derives the
' totals shown in LbTotal, LbDesconto and LbValor. Edit handlers update shared values such as
' Distancia, PercDesconto and Totalfrete, then call Recalcular again; flagEdit keeps them idle
' until loading ends. Printing calls pdProduto_PrintPage once per page, carrying row, page and
' observation positions in fields that ToolBtnImprimir_Click resets around each run. Saving
' updates the pedidos row with a matching order number or inserts a new one.
Imports System.IO
imports System.Drawing.Imaging
Imports System.Drawing.Printing

Namespace Relatorios
Public Class FrmOrcamento
    ''' <summary>
    ''' Index of the next grid row to print. It survives between PrintPage calls, so each page
    ''' resumes where the previous one stopped.
    ''' </summary>
    Dim LinhaAtual As Integer = 0
    ''' <summary>
    ''' Page number printed in the footer. The client and address header is drawn only while it is
    ''' 1.
    ''' </summary>
    Dim paginaatual As Integer = 1
    ''' <summary>
    ''' Set to True once the grand totals have been drawn, so a page that only continues the
    ''' observations does not draw them again.
    ''' </summary>
    Dim soma As Boolean = False
    Public modo As Integer = 0
    ''' <summary>
    ''' Path of the image last picked in the file dialog; it is also written to hidden grid column
    ''' 6.
    ''' </summary>
    Dim imgloc As String
    ''' <summary>
    ''' Index of the next observation line to print, kept between PrintPage calls like LinhaAtual.
    ''' </summary>
    Dim p As Integer = 0
    Dim obbs As String
    ''' <summary>
    ''' Stays False until FrmOrcamento_Load finishes. While it is False, the TextChanged and
    ''' ValueChanged handlers do nothing, so the values set during loading raise no message boxes
    ''' and trigger no recalculation.
    ''' </summary>
    Dim flagEdit As Boolean = False
    ''' <summary>
    ''' Each toolbar icon is replaced only when its file exists under xres, so a missing file leaves
    ''' the designer's image in place.
    ''' </summary>
    Private Sub FrmOrcamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If File.Exists(xres + "print.png") Then
            Dim img As Bitmap = New Bitmap(xres + "print.png")
            ToolBtnImprimir.Image = img

        End If

        If File.Exists(xres + "exit.png") Then
            Dim img As Bitmap = New Bitmap(xres + "exit.png")
            ToolBtnSair.Image = img

        End If

        If File.Exists(xres + "client.png") Then
            Dim img As Bitmap = New Bitmap(xres + "client.png")
            ToolBtnCliente.Image = img

        End If

        If File.Exists(xres + "edit.png") Then
            Dim img As Bitmap = New Bitmap(xres + "edit.png")
            BtnEditObs.Image = img

        End If

        If File.Exists(xres + "accept_database.png") Then
            Dim img As Bitmap = New Bitmap(xres + "accept_database.png")
            BtnSalvarObs.Image = img

        End If

        ' search.png is loaded again for each of the four search buttons, so each button holds its
        ' own Bitmap instance.
        If File.Exists(xres + "search.png") Then
            Dim img As Bitmap = New Bitmap(xres + "search.png")
            btnEditEnd.Image = img

        End If

        If File.Exists(xres + "search.png") Then
            Dim img As Bitmap = New Bitmap(xres + "search.png")
            btnEditEnd2.Image = img

        End If

        If File.Exists(xres + "search.png") Then
            Dim img As Bitmap = New Bitmap(xres + "search.png")
            btnEditEnd3.Image = img

        End If

        If File.Exists(xres + "search.png") Then
            Dim img As Bitmap = New Bitmap(xres + "search.png")
            btnCliente.Image = img

        End If

        TxtPedido.Text = arqped
        ' Both shared values are zeroed here, before PreencherFrete below sets them from the
        ' stored freight string.
        PercDesconto = 0.00
        Distancia = 0.00

        ' Clearing first keeps the modules from being appended after rows already present.
        DtvOrca.Rows.Clear()
        Dim imagem As Image = My.Resources.image

        For rows As Integer = 0 To ListaModulos.Count - 1
            ' imagem is reset for each module, so a module whose image file is missing shows the
            ' resource image.
            imagem = My.Resources.image
            ' imagem is reset for each module, so a module whose image file is missing shows the
            ' resource image.
            If File.Exists(ListaModulos(rows).Imagem) = True Then
                ' The existence check uses the stored path as it is, while loading uses the path
                ' with backslashes turned into forward slashes.
                imagem = Image.FromFile(Replace(ListaModulos(rows).Imagem, "\", "/"))
            End If

            Dim descricao As String = ListaModulos(rows).Descricao
            If ListaModulos(rows).ListaDetalhes.Count > 0 Then
                ' Details are sorted by ID and appended to the module description, each after a
                ' Chr(13). The print routine splits on that character to draw one line per part.
                ' For example, "Mesa" with details "Tampo" and "Pé" becomes three printed lines.
                Dim detalhesmod As List(Of Detalhes) = ListaModulos(rows).ListaDetalhes.OrderBy(Function(d) d.ID).ToList
                For dt As Integer = 0 To detalhesmod.Count - 1
                    descricao = descricao + Chr(13) + detalhesmod(dt).Descricao
                Next
            End If

            ' Column layout that the rest of the form relies on: 0 image, 1 code, 2 description, 3
            ' quantity, 4 unit value, 5 line total, 6 image path. Recalcular sums column 5,
            ' printing reads columns 1 to 5, and the file dialog writes columns 0 and 6. For
            ' example, Quantidade 3 and ValorTotal 12.5 give "12.50" and "37.50".
            DtvOrca.Rows.Add(imagem, ListaModulos(rows).Codigo, descricao, ListaModulos(rows).Quantidade, ListaModulos(rows).ValorTotal.ToString("0.00"), (ListaModulos(rows).Quantidade * ListaModulos(rows).ValorTotal).ToString("0.00"), ListaModulos(rows).Imagem)
        Next

        ' This runs before the address labels are filled below, so the checkboxes follow whatever
        ' those labels hold at this point.
        VerificaChkEndereco()
        ' The first recalculation happens before PreencherFrete sets Totalfrete. The second one
        ' further down includes the loaded freight.
        Recalcular()
        ' Freight and discount stay locked until BtnEditObs_Click enables them.
        GrFreteDesc.Enabled = False

        PreencherCliente(arqclient)
        PreencherContato(arqcontato)
        PreencherEndereco(arqendereco)
        PreencherEndereco2(arqendereco2)
        PreencherEndereco3(arqendereco3)
        PreencherObs(arqobs)
        PreencherFrete(arqfrete)

        LbVendedor.Text = Usuario
        LbData.Text = My.Computer.Clock.LocalTime
        ' Recalculates now that PreencherFrete has set Totalfrete and PercDesconto.
        Recalcular()
        ' Set last so that no edit handler reacts to any value assigned above.
        flagEdit = True
    End Sub

    ''' <summary>
    ''' Expects "code;name;…". Field 0 goes to LbCodCliente and field 1 to LbNomeCliente. In Visual
    ''' Basic, comparing a string with Nothing treats Nothing as "", so an empty string is skipped
    ''' as well. A value without any ";" shows the group but leaves the labels unchanged; the raw
    ''' string is still passed to CriarInfo.
    ''' </summary>
    Private Sub PreencherCliente(ByVal info As String)
        Dim client As String = Nothing
        Dim separador() As String = Nothing
        If info <> Nothing Then
            GrCliente.Visible = True
            separador = info.Split(";")
            If separador.Count > 1 Then
                LbNomeCliente.Text = separador(1)
                LbCodCliente.Text = separador(0)

            End If
            CriarInfo("cliente", info)
        End If
    End Sub

    ''' <summary>
    ''' Reads phone and e-mail from fields 2 and 3. This is the same ";;phone;email" layout that
    ''' LbTel_Leave and LbEmail_Leave build.
    ''' </summary>
    Private Sub PreencherContato(ByVal info As String)
        Dim contat As String = Nothing
        Dim separador() As String = Nothing
        If info <> Nothing Then
            separador = info.Split(";")
            If separador.Count > 1 Then
                LbTel.Text = separador(2)
                LbEmail.Text = separador(3)
            End If
            CriarInfo("contato", info)
        End If
    End Sub

    ''' <summary>
    ''' Trim makes a whitespace-only value count as empty. Fields 1 to 6 are street, number,
    ''' district, city, state and CEP; field 0 is not displayed. Line feeds are removed from each
    ''' field so that each label holds a single line. The street may contain "|" followed by a
    ''' complement, which the print routine splits apart.
    ''' </summary>
    Private Sub PreencherEndereco(ByVal info As String)
        Dim endd As String = Nothing
        Dim separador() As String = Nothing
        If Trim(info) <> Nothing Then
            separador = info.Split(";")
            If separador.Count > 1 Then
                LbEndereco.Text = separador(1).Replace(Chr(10), "")
                LbNumero.Text = separador(2).Replace(Chr(10), "")
                LbBairro.Text = separador(3).Replace(Chr(10), "")
                LbCidade.Text = separador(4).Replace(Chr(10), "")
                LbUF.Text = separador(5).Replace(Chr(10), "")
                LbCEP.Text = separador(6).Replace(Chr(10), "")
            End If
            CriarInfo("endereco", info)
        End If
    End Sub

    ''' <summary>
    ''' Same field layout as PreencherEndereco, for the delivery labels; the string is stored under
    ''' the key "endereco2".
    ''' </summary>
    Private Sub PreencherEndereco2(ByVal info As String)
        Dim endd As String = Nothing
        Dim separador() As String = Nothing
        If Trim(info) <> Nothing Then
            separador = info.Split(";")
            If separador.Count > 1 Then
                LbEndereco2.Text = separador(1).Replace(Chr(10), "")
                LbNumero2.Text = separador(2).Replace(Chr(10), "")
                LbBairro2.Text = separador(3).Replace(Chr(10), "")
                LbCidade2.Text = separador(4).Replace(Chr(10), "")
                LbUf2.Text = separador(5).Replace(Chr(10), "")
                LbCEP2.Text = separador(6).Replace(Chr(10), "")
            End If
            CriarInfo("endereco2", info)
        End If
    End Sub

    ''' <summary>
    ''' Same field layout as PreencherEndereco, for the collection labels; the string is stored
    ''' under the key "endereco3".
    ''' </summary>
    Private Sub PreencherEndereco3(ByVal info As String)
        Dim endd As String = Nothing
        Dim separador() As String = Nothing
        If Trim(info) <> Nothing Then
            separador = info.Split(";")
            If separador.Count > 1 Then
                LbEndereco3.Text = separador(1).Replace(Chr(10), "")
                LbNumero3.Text = separador(2).Replace(Chr(10), "")
                LbBairro3.Text = separador(3).Replace(Chr(10), "")
                LbCidade3.Text = separador(4).Replace(Chr(10), "")
                LbUf3.Text = separador(5).Replace(Chr(10), "")
                LbCEP3.Text = separador(6).Replace(Chr(10), "")
            End If
            CriarInfo("endereco3", info)
        End If
    End Sub


    ''' <summary>
    ''' With no stored text, builds a default observation: the Parametros value plus the seller's
    ''' contact block. Otherwise the stored text is used as it is. In both cases the result goes to
    ''' CriarInfo under "obs" and into TxtObs.
    ''' </summary>
    Private Sub PreencherObs(ByVal info As String)
        Dim obs As String = Nothing
        Dim consulta As String = Nothing
        Dim coman As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim rs As DataRow

        Dim str As String = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim dra As SqlClient.SqlDataAdapter
        Dim sds As New DataSet
        Dim rws As DataRow

        Dim nome As String = Nothing
        Dim fone As String = Nothing
        Dim cell As String = Nothing
        Dim email As String = Nothing


        If Trim(info) = Nothing Then
            consulta = "SELECT * FROM Parametros"
            coman = New SqlClient.SqlCommand(consulta, conexão)
            dr = New SqlClient.SqlDataAdapter(coman)
            dr.Fill(ds, "Parametros")
            ' Takes column 2 of the first Parametros row whose trimmed column 0 is "obs". When no
            ' row matches, obs stays Nothing and the text starts with the line breaks below.
            For Each rs In ds.Tables("Parametros").Rows
                If Trim(rs(0).ToString) = "obs" Then
                    obs = Trim(rs(2).ToString)
                    Exit For
                End If
            Next

            str = "SELECT * FROM Usuarios"
            cmd = New SqlClient.SqlCommand(str, conexão)
            dra = New SqlClient.SqlDataAdapter(cmd)
            dra.Fill(sds, "usuarios")

            If sds.Tables("usuarios").Rows.Count <> 0 Then
                ' The loop does not stop at a match, so the last Usuarios row whose trimmed column
                ' 0 equals LbVendedor supplies name, phone, mobile and e-mail (columns 3, 5, 6 and
                ' 7).
                For Each rws In sds.Tables("Usuarios").Rows
                    If LbVendedor.Text = Trim(rws(0).ToString) Then
                        nome = Trim(rws(3).ToString)
                        fone = Trim(rws(5).ToString)
                        cell = Trim(rws(6).ToString)
                        email = Trim(rws(7).ToString)
                    End If
                Next
                ' Produces the observation, a blank line, then the seller's name and three
                ' labelled lines. If no user matched, the labels appear with empty values, because
                ' concatenating Nothing yields "".
                obs = obs + Chr(13) + Chr(10) + Chr(13) + Chr(10) + nome + Chr(13) + Chr(10) + "Telefone: " + fone + Chr(13) + Chr(10) + "Celular: " + cell + Chr(13) + Chr(10) + "Email: " + email
            End If

            CriarInfo("obs", obs)
            TxtObs.Text = obs
        Else
            CriarInfo("obs", info)
            TxtObs.Text = info
        End If

    End Sub

    ''' <summary>
    ''' Expects "distance;freight count;discount percent", the same layout that BtnSalvarObs_Click
    ''' writes. An empty value stores the defaults "0;1;0", since concatenating the Nothing start
    ''' value with "0" yields "0".
    ''' </summary>
    Private Sub PreencherFrete(ByVal info As String)
        Dim strFrete As String = Nothing
        If Trim(info) = Nothing Then
            strFrete = strFrete + "0" + ";" + "1" + ";" + "0"
            CriarInfo("frete", strFrete)
            Distancia = 0.0
            NumFretes = 1
            PercDesconto = 0
        Else
            CriarInfo("frete", info)
            Dim separa() As String = info.Split(";")
            ' Distance and discount are converted implicitly from the split strings, so their
            ' parsing follows Visual Basic's string-to-number rules.
            Distancia = separa(0)
            NumFretes = CInt(separa(1))
            PercDesconto = separa(2)
        End If

        txtDistancia.Text = Distancia
        txtNumFretes.Value = NumFretes
        TxtDesconto.Text = PercDesconto

        ' A discount above the shared limit desconto is reset to 0 with a warning. Only the
        ' textbox and PercDesconto are reset here.
        If PercDesconto > desconto Then
            MsgBox("Desconto máximo até: " + desconto.ToString + " %", MsgBoxStyle.Exclamation)
            TxtDesconto.Text = 0
            PercDesconto = 0
        End If

        TotalDescontoProjeto = CalcPercentual(ValorTotal, PercDesconto)
        LbDesconto.Text = TotalDescontoProjeto

        ' Freight is rate × distance × count. For example, frete 2.5 with distance 40 and 2
        ' freights gives 200.
        Totalfrete = frete * Distancia * NumFretes
        LbFrete.Text = Totalfrete
    End Sub


    ''' <summary>
    ''' Sums the line totals in column 5, subtracts the discount and adds Totalfrete. Callers must
    ''' update Totalfrete and PercDesconto before calling, because both are read here rather than
    ''' recomputed. For example, a sum of 1000, a CalcPercentual result of 50.00 and Totalfrete 200
    ''' make LbValor show 1150.00.
    ''' </summary>
    Private Sub Recalcular()
        Dim soma As Double = Nothing
        Dim tfrete As Double = Totalfrete
        Dim tdesconto As Double = Nothing

        For Each row As DataGridViewRow In DtvOrca.Rows
            ' Column 5 holds text such as "37.50", which is converted to Double implicitly when
            ' added.
            soma += row.Cells(5).Value

        Next

        LbDesconto.Text = CalcPercentual(soma, PercDesconto).ToString("0.00")
        ' The discount is read back from the label, so the amount subtracted below is the value
        ' already rounded to two decimals.
        tdesconto = LbDesconto.Text

        LbTotal.Text = soma.ToString("0.00")


        soma = soma - tdesconto + tfrete

        LbValor.Text = soma.ToString("0.00")

    End Sub

    ''' <summary>
    ''' PrintDocument calls this once per page. LinhaAtual, paginaatual, soma and p carry the
    ''' position between calls, and setting HasMorePages before returning asks for another page.
    ''' Every page gets the logo, the date and the company footer. Page 1 also gets the client and
    ''' address header. The item table follows, and after the last row come the totals and then the
    ''' observation lines.
    ''' </summary>
    Public Sub pdProduto_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim nl As Integer = DtvOrca.Rows.Count
            Dim resp() As String = Nothing
            Dim local As String = Nothing
            Dim ouvir() As String = Nothing
            Dim ch As String = TxtObs.Text
            Local = municipio
            Dim ypos As Single = 0
            Dim ypos2 As Single = 0
            Dim leftMargin As Single = e.MarginBounds.Left - 80
            Dim topMargin As Single = e.MarginBounds.Top + 100
            Dim rightMargin As Single = e.MarginBounds.Right - 80
            Dim bottomMargin As Single = e.MarginBounds.Bottom

            Dim lapis As New Pen(Color.Black, 1)
            Dim fOn As New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim ft As New Font("Arial", 11, FontStyle.Bold)
            Dim fFn As New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim fl As New Font("Arial", 9, FontStyle.Regular)
            Dim ft2 As New Font("Arial Narrow", 9, FontStyle.Regular)
            Dim Line_Y As Integer = 0
            Dim x As Integer = e.PageBounds.Height
            Dim y As Integer = 10
            Dim n As Integer = 20
            ' The logo is scaled into a 250×60 box at the top left. Using disposes the loaded
            ' image right after drawing, so the file is not left open.
            If File.Exists(logo) = True Then
                Dim rec1 As New Rectangle(n, y, 250, 60)
                Dim w As New Windows.Point(n, y)
                Using logoImg As Image = Bitmap.FromFile(logo)
                    e.Graphics.DrawImage(logoImg, rec1)
                End Using
                rec1 = Nothing
            End If

            Dim sf8 As New StringFormat()
            sf8.Alignment = StringAlignment.Far

            Dim r As New Rectangle(n + 400, 50, 350, 25)
            ' The city and date are right-aligned in a 350-wide box whose left edge is 400 units
            ' from the left; the month is written as a number.
            e.Graphics.DrawString(Local + ", " + Date.Now.Day.ToString + " de " + Date.Now.Month.ToString + " de  " + Date.Now.Year.ToString, ft2, Brushes.Black, r, sf8)
            y = y + 10

            ' On page 1 the header starts at y = 100: the initial 10, plus 10, plus 80.
            If paginaatual = 1 Then
                y = y + 80
                e.Graphics.DrawString("Cliente: ", fOn, Brushes.Black, n, y, New StringFormat)
                e.Graphics.DrawString(LbNomeCliente.Text, ft2, Brushes.Black, n + 100, y, New StringFormat)
                y = y + 17
                e.Graphics.DrawString("Telefone: ", fOn, Brushes.Black, n, y, New StringFormat)
                e.Graphics.DrawString(LbTel.Text, ft2, Brushes.Black, n + 100, y, New StringFormat)
                y = y + 17
                e.Graphics.DrawString("E-mail: ", fOn, Brushes.Black, n, y, New StringFormat)
                e.Graphics.DrawString(LbEmail.Text, ft2, Brushes.Black, n + 100, y, New StringFormat)
                ' The NF-e and purchase-order lines appear only inside the billing block, and only
                ' when those fields are filled.
                If chkFaturamento.Checked = True Then
                    If txtNfe.Text <> "" Then
                        y = y + 17
                        e.Graphics.DrawString("Nfe: ", fOn, Brushes.Black, n, y, New StringFormat)
                        e.Graphics.DrawString(txtNfe.Text, ft2, Brushes.Black, n + 100, y, New StringFormat)
                    End If

                    If txtOrdComp.Text <> "" Then
                        y = y + 17
                        e.Graphics.DrawString("Ordem de compra: ", fOn, Brushes.Black, n, y, New StringFormat)
                        e.Graphics.DrawString(txtOrdComp.Text, ft2, Brushes.Black, n + 100, y, New StringFormat)
                    End If
                    y = y + 40
                    ' The street label is split on "|". The part before goes under Endereço and
                    ' the part after goes under Complemento. For example, "Rua A|Sala 2" prints
                    ' "Rua A" and "Sala 2". Without a "|", the whole label goes under Endereço and
                    ' Complemento is left blank.
                    Dim dd() As String = LbEndereco.Text.Split("|")
                    e.Graphics.DrawString("Endereço de faturamento", fFn, Brushes.Black, n, y, New StringFormat)

                    y = y + 17
                    e.Graphics.DrawString("CEP: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Endereço: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("Numero: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    e.Graphics.DrawString("Complemento: ", fOn, Brushes.Black, n + 580, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbCEP.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(IIf(dd.Count > 1, dd(0), LbEndereco.Text), ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbNumero.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)
                    If dd.Count > 1 Then e.Graphics.DrawString(dd(1), ft2, Brushes.Black, n + 580, y, New StringFormat)


                    y = y + 20
                    e.Graphics.DrawString("Bairro: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Cidade: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("UF: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbBairro.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(LbCidade.Text, ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbUF.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)

                End If
                ' The delivery block uses the same layout as the billing block and is printed only
                ' when chkentrega is checked.
                If chkentrega.Checked = True Then
                    y = y + 40
                    Dim dd() As String = LbEndereco2.Text.Split("|")
                    e.Graphics.DrawString("Endereço de Entrega", fFn, Brushes.Black, n, y, New StringFormat)

                    y = y + 17
                    e.Graphics.DrawString("CEP: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Endereço: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("Numero: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    e.Graphics.DrawString("Complemento: ", fOn, Brushes.Black, n + 580, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbCEP2.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(IIf(dd.Count > 1, dd(0), LbEndereco2.Text), ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbNumero2.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)
                    If dd.Count > 1 Then e.Graphics.DrawString(dd(1), ft2, Brushes.Black, n + 580, y, New StringFormat)

                    y = y + 20
                    e.Graphics.DrawString("Bairro: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Cidade: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("UF: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbBairro2.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(LbCidade2.Text, ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbUf2.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)
                End If

                ' The collection block uses the same layout and is printed only when chkcobranca
                ' is checked.
                If chkcobranca.Checked = True Then
                    y = y + 40
                    Dim dd() As String = LbEndereco3.Text.Split("|")
                    e.Graphics.DrawString("Endereço de Cobrança", fFn, Brushes.Black, n, y, New StringFormat)

                    y = y + 17
                    e.Graphics.DrawString("CEP: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Endereço: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("Numero: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    e.Graphics.DrawString("Complemento: ", fOn, Brushes.Black, n + 580, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbCEP3.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(IIf(dd.Count > 1, dd(0), LbEndereco3.Text), ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbNumero3.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)
                    If dd.Count > 1 Then e.Graphics.DrawString(dd(1), ft2, Brushes.Black, n + 580, y, New StringFormat)

                    y = y + 20
                    e.Graphics.DrawString("Bairro: ", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Cidade: ", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("UF: ", fOn, Brushes.Black, n + 500, y, New StringFormat)
                    y = y + 17
                    e.Graphics.DrawString(LbBairro3.Text, ft2, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString(LbCidade3.Text, ft2, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString(LbUf3.Text, ft2, Brushes.Black, n + 500, y, New StringFormat)
                End If

                y = y + 40
                ' cabecalho follows the address blocks, and the 35 added below leaves a gap before
                ' the table.
                e.Graphics.DrawString(cabecalho, ft2, Brushes.Black, n, y, New StringFormat)
                y = y + 35

            End If



            sf8.Alignment = StringAlignment.Center
            ' The footer starts 30 below the bottom margin. Each of its three lines is centred in
            ' a 450×17 box; on a page 850 wide, that box starts at 425 − 225 = 200.
            bottomMargin = bottomMargin + 30
            Dim palavra As String = Nothing
            Dim tamanho As Integer = 0
            Dim regiao As New Size(450, 17)
            e.Graphics.DrawLine(lapis, n, bottomMargin, n + 780, bottomMargin)
            palavra = nomeemp
            tamanho = palavra.Length * 5
            ' Crie o retângulo de destino que o define Rotulo da Palavra
            Dim labelRect As New Rectangle(New Point((e.PageBounds.Width / 2) - (regiao.Width / 2), bottomMargin), regiao)
            e.Graphics.DrawString(nomeemp, fl, Brushes.Black, labelRect, sf8)

            bottomMargin = bottomMargin + 17
            palavra = endemp + " - " + cepemp
            tamanho = palavra.Length * 5
            ' Crie o retângulo de destino que o define Rotulo da Palavra
            labelRect = New Rectangle(New Point((e.PageBounds.Width / 2) - (regiao.Width / 2), bottomMargin), regiao)
            e.Graphics.DrawString(endemp + ", " + numero + " - " + municipio + " - " + uf, fl, Brushes.Black, labelRect, sf8)

            bottomMargin = bottomMargin + 17
            palavra = telemp + " - " + emailemp
            tamanho = palavra.Length * 5
            ' Crie o retângulo de destino que o define Rotulo da Palavra
            labelRect = New Rectangle(New Point((e.PageBounds.Width / 2) - (regiao.Width / 2), bottomMargin), regiao)
            e.Graphics.DrawString(telemp + " - " + emailemp, fl, Brushes.Black, labelRect, sf8)


            ' The page number sits at x = 720, on the same height as the third footer line.
            e.Graphics.DrawString("Pagina : " & paginaatual, fl, Brushes.Black, n + 700, bottomMargin, New StringFormat)
            sf8.Alignment = StringAlignment.Near
            '-----------------------

            Dim rec2 As Rectangle = Nothing
            Dim pen As New Pen(Brushes.Black)
            pen.DashStyle = Drawing2D.DashStyle.Dot
            Dim cont As Integer = 1
            Dim carrect As String = Nothing
            Dim primeiro As Boolean = False
            ' 30 is the minimum height of a table row. Multi-line descriptions enlarge it.
            Dim separacao As Integer = 30


            ' The first pass of the loop on each page only draws the column header, because
            ' primeiro is still False, and consumes no row. Every later pass draws one grid row.
            Do While LinhaAtual < DtvOrca.RowCount
                If primeiro = False Then
                    primeiro = True
                    ' ypos starts at 0 on every call. On a continuation page the table therefore
                    ' begins at 105; on the first page it begins 25 below the header.
                    If LinhaAtual > 1 Then
                        ypos += 105
                    Else
                        ypos = y + 25
                    End If
                    cont = 1
                    y = ypos
                    e.Graphics.DrawLine(lapis, n, y, n + 780, y) 'DRAW LINE(1)
                    y = y + 2
                    e.Graphics.DrawString("Item", fOn, Brushes.Black, n, y, New StringFormat)
                    e.Graphics.DrawString("Código", fOn, Brushes.Black, n + 50, y, New StringFormat)
                    e.Graphics.DrawString("Descrição", fOn, Brushes.Black, n + 150, y, New StringFormat)
                    e.Graphics.DrawString("Qt.", fOn, Brushes.Black, n + 490, y, New StringFormat)
                    e.Graphics.DrawString("V. Unitário", fOn, Brushes.Black, n + 580, y, New StringFormat)
                    e.Graphics.DrawString("V. Total", fOn, Brushes.Black, n + 705, y, New StringFormat)
                    y = y + 21
                    e.Graphics.DrawLine(lapis, n, y, n + 780, y) 'DRAW LINE(2)
                    ypos = y + 3
                Else
                    ' separacao still holds the previous row's height here, because it is reset
                    ' further down. The first row on a page sits directly under the header.
                    If cont > 1 Then ypos = ypos + separacao
                    sf8.Alignment = StringAlignment.Near
                    carrect = DtvOrca(2, LinhaAtual).Value
                    ' Splitting on Chr(13) gives one printed line per module detail. Each line is
                    ' drawn in its own box of ft2.Height + 3. The row height becomes the larger of
                    ' 30 and the sum of those heights, plus 5. For example, with ft2.Height 14,
                    ' three lines give 51, so separacao becomes 56. A single-line description
                    ' keeps the height of 30.
                    resp = carrect.Split(ChrW(13))
                    Dim q As Integer = resp.Count
                    Dim ys As Integer = ypos
                    Dim countlinhas As Integer = 0
                    separacao = 30
                    If q > 1 Then
                        For w As Integer = 0 To q - 1
                            Dim z As String = resp(w).Replace(Chr(10), "")
                            Dim th As Integer = ft2.Height + 3
                            rec2 = New Rectangle(n + 150, ys, 320, th)
                            e.Graphics.DrawString(z, ft2, Brushes.Black, rec2, sf8)
                            ys = ys + th
                            countlinhas = countlinhas + th
                        Next
                        If countlinhas > separacao Then separacao = countlinhas
                        separacao = separacao + 5
                        rec2 = New Rectangle(n + 150, ypos, 320, separacao)
                        ' The dotted vertical line marks the right edge of the description column,
                        ' across the full row height.
                        e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))

                    Else
                        rec2 = New Rectangle(n + 150, ypos, 320, separacao)
                        e.Graphics.DrawString(carrect, ft2, Brushes.Black, rec2, sf8)
                        e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))
                    End If

                    ' LineAlignment is never reset, so vertical centring also applies to
                    ' everything drawn with sf8 after this point.
                    sf8.LineAlignment = StringAlignment.Center
                    rec2 = New Rectangle(n + 45, ypos, 100, separacao)
                    e.Graphics.DrawString(DtvOrca(1, LinhaAtual).Value, ft2, Brushes.Black, rec2, sf8)
                    e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))

                    sf8.Alignment = StringAlignment.Far
                    rec2 = New Rectangle(n, ypos, 40, separacao)
                    ' Item numbers are 1-based and padded to three digits; for example, row index
                    ' 4 prints "005".
                    e.Graphics.DrawString((LinhaAtual + 1).ToString("000"), ft2, Brushes.Black, rec2, sf8)
                    e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))

                    rec2 = New Rectangle(n + 470, ypos, 80, separacao)
                    e.Graphics.DrawString(DtvOrca(3, LinhaAtual).Value & " Un.", ft2, Brushes.Black, rec2, sf8)
                    e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))

                    rec2 = New Rectangle(n + 560, ypos, 100, separacao)
                    e.Graphics.DrawString("R$ " & DtvOrca(4, LinhaAtual).Value, ft2, Brushes.Black, rec2, sf8)
                    e.Graphics.DrawLine(pen, New PointF(rec2.X + rec2.Width, rec2.Y), New PointF(rec2.X + rec2.Width, rec2.Y + rec2.Height))

                    rec2 = New Rectangle(n + 665, ypos, 100, separacao)
                    e.Graphics.DrawString("R$ " & DtvOrca(5, LinhaAtual).Value, ft2, Brushes.Black, rec2, sf8)

                    ' A dotted separator is drawn under every row except the last; the last row is
                    ' followed by the solid totals line instead.
                    If LinhaAtual < DtvOrca.Rows.Count - 1 Then
                        e.Graphics.DrawLine(pen, n, ypos + separacao - 2, n + 780, ypos + separacao - 2)
                    End If

                    cont = cont + 1
                    LinhaAtual += 1

                    ' The check runs after LinhaAtual has advanced, so the next page resumes at
                    ' the following row. The 290 keeps room for the footer. On a page 1100 units
                    ' tall, a break happens once a row starts below 810. If the last row triggers
                    ' the break, the next page draws no table rows, only the totals and
                    ' observations.
                    If ypos + 290 > e.PageBounds.Height Then
                        paginaatual = paginaatual + 1
                        printpages = paginaatual
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If


            Loop
            ' The totals and observations are reached only after every grid row has been printed.
            If LinhaAtual = nl Then
                ypos = ypos + separacao + 2
                'Vai calcular o total geral
                If Not soma Then

                    e.Graphics.DrawLine(lapis, n, ypos, n + 780, ypos) 'DRAW LINE(3)
                    sf8.Alignment = StringAlignment.Near
                    e.Graphics.DrawString("Total geral: ", fOn, Brushes.Black, n + 612, ypos + 3, New StringFormat)
                    sf8.Alignment = StringAlignment.Far
                    e.Graphics.DrawString("R$ " + LbTotal.Text, fOn, Brushes.Black, n + 700, ypos + 3, New StringFormat)

                    ' The textbox text is converted for the numeric comparison. The second totals
                    ' line appears only when a discount was entered, and it shows LbValor, which
                    ' already includes the discount and freight.
                    If TxtDesconto.Text > 0 Then
                        ypos = ypos + 17
                        sf8.Alignment = StringAlignment.Near
                        e.Graphics.DrawString("Total geral da proposta com descontos especiais e impostos inclusos: ", fOn, Brushes.Black, n + 351, ypos + 3, New StringFormat)
                        sf8.Alignment = StringAlignment.Far
                        e.Graphics.DrawString("R$ " + LbValor.Text, fOn, Brushes.Black, n + 700, ypos + 3, New StringFormat)
                    End If

                    ' Marks the totals as drawn, so a following page that only carries more
                    ' observation lines skips them.
                    soma = True
                End If

                ypos = ypos + 25
                e.Graphics.DrawLine(lapis, n, ypos, n + 780, ypos) 'DRAW LINE(4)
                ypos = ypos + 30

                Dim coment() As String
                cont = ft2.Height + 3
                ' The observation text is split on line feeds. Each piece is drawn in an 800-wide
                ' box of ft2.Height + 3.
                coment = ch.Split(ChrW(10))
                sf8.Alignment = StringAlignment.Near
                ' Once p is past zero, the remaining lines are printed in a single pass.
                If p > 0 Then
                    Do While p < coment.Count
                        Dim z As String = coment(p).Replace(Chr(10), "")
                        rec2 = New Rectangle(n, ypos, 800, cont)
                        e.Graphics.DrawString(z, ft2, Brushes.Black, rec2, New StringFormat)
                        ypos = ypos + cont
                        p += 1
                    Loop
                Else
                    Do While p < coment.Count
                        Dim z As String = coment(p).Replace(Chr(10), "")
                        rec2 = New Rectangle(n, ypos, 800, cont)
                        e.Graphics.DrawString(z, ft2, Brushes.Black, rec2, New StringFormat)
                        ypos = ypos + cont
                        p += 1
                        ' Leaves 85 units for the footer. p already points past the line just
                        ' drawn, so the next page continues with the following line.
                        If ypos + 85 > e.PageBounds.Height Then
                            paginaatual = paginaatual + 1
                            printpages = paginaatual
                            e.HasMorePages = True
                            Exit Do
                        End If
                    Loop
                End If


            End If

        Catch ex As Exception
            ' The error is shown with its stack trace. HasMorePages stays as it was set, so after
            ' a failure on a page the printing normally stops there.
            MsgBox(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Scales the image to exactly 50×50, ignoring its aspect ratio. The caller owns the new
    ''' Bitmap, and the input image is neither changed nor disposed.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal InputImage As Image) As Image
        Dim bmp As Bitmap
        bmp = New Bitmap(InputImage, New Size(50, 50))
        Return bmp

    End Function


    ''' <summary>
    ''' Requires an order number and a client, where "..." counts as no client. It then shows
    ''' FrmAddPedido pre-filled with the totals. After OK and a Yes answer, it updates the pedidos
    ''' row with this order number, or inserts a new row if none matches.
    ''' </summary>
    Private Sub btnGerar_Click(sender As Object, e As EventArgs) Handles ToolBtnGerar.Click

        If TxtPedido.Text = Nothing Or TxtPedido.Text = "" Then
            MsgBox("O campo Pedido está vazio! Ingresse o código do pedido.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        If LbNomeCliente.Text = Nothing Or LbNomeCliente.Text = "..." Then
            MsgBox("Não há clientes adicionados ao orçamento.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If

        Dim FormP As New FrmAddPedido
        Dim valor As String = FormP.status
        Dim frete As String = Nothing
        Dim desconto As String = Nothing
        Dim descontop As String = Nothing

        FormP.RdProposta.Checked = True
        FormP.LbPedido.Text = TxtPedido.Text
        FormP.LbVendedor.Text = LbVendedor.Text
        FormP.LbData.Text = LbData.Text
        FormP.LbCodCliente.Text = LbCodCliente.Text
        FormP.LbNomeCliente.Text = LbNomeCliente.Text

        FormP.LbFrete.Text = LbFrete.Text
        FormP.LbDesconto.Text = LbDesconto.Text
        FormP.LbValor.Text = LbValor.Text
        FormP.ShowDialog()
        If FormP.DialogResult = DialogResult.OK Then
            ' lfile is stored only by the INSERT branch, in the LocalFile column.
            Dim lfile As String = pedidos + TxtPedido.Text + ".ped"
            Dim resposta As DialogResult = MsgBox("Deseja salvar as alterações deste pedido?", MsgBoxStyle.YesNo)
            If resposta = DialogResult.Yes Then

                Try
                    Dim rw As DataRow
                    ' Rows are matched on column 1 against the order number. The first match is
                    ' updated, and the method then returns without reaching the INSERT.
                    For Each rw In PedidosDS().Tables("pedidos").Rows
                        If rw.Item(1).ToString = TxtPedido.Text Then
                            ' Closing before opening makes sure the connection is open whatever
                            ' its earlier state, since closing an already closed SqlConnection
                            ' does nothing.
                            conexão.Close()
                            conexão.Open()
                            Dim upd As String = Nothing
                            upd = "UPDATE pedidos SET [Frete]=@Frete,[DescPercent]=@DescPercent,[Desconto]=@Desconto,[Valor]=@Valor,[Obs]=@Obs,[Ordem]=@Ordem,[Nfe]=@Nfe WHERE [Pedido]=@Pedido"

                            Dim cmdupd As New SqlClient.SqlCommand(upd, conexão)
                            ' Money values are sent as strings with the comma turned into a
                            ' period; for example, "150,75" becomes "150.75".
                            cmdupd.Parameters.AddWithValue("@Frete", Replace(LbFrete.Text, ",", "."))
                            cmdupd.Parameters.AddWithValue("@DescPercent", Replace(TxtDesconto.Text, ",", "."))
                            cmdupd.Parameters.AddWithValue("@Desconto", Replace(LbDesconto.Text, ",", "."))
                            cmdupd.Parameters.AddWithValue("@Valor", Replace(LbValor.Text, ",", "."))
                            cmdupd.Parameters.AddWithValue("@Obs", TxtObs.Text)
                            cmdupd.Parameters.AddWithValue("@Ordem", txtOrdComp.Text)
                            cmdupd.Parameters.AddWithValue("@Nfe", txtNfe.Text)
                            cmdupd.Parameters.AddWithValue("@Pedido", TxtPedido.Text)
                            Dim rowsupd As Integer = cmdupd.ExecuteNonQuery()
                            conexão.Close()
                            MsgBox("Pedido atualizado com sucesso!", MsgBoxStyle.Information)
                            ' Closing the form raises FormClosing, which deletes this order's Temp
                            ' rows.
                            Me.Close()
                            Exit Sub
                        End If
                    Next

                    conexão.Close()
                    conexão.Open()

                    Dim sql As String = "INSERT INTO pedidos ([ID],[Pedido],[Vendedor],[Data],[Cliente],[NomeCliente],[Frete],[DescPercent],[Desconto],[Valor],[Status],[Obs],[LocalFile],[Ordem],[Nfe]) VALUES (@ID,@Pedido,@Vendedor,@Data,@Cliente,@NomeCliente,@Frete,@DescPercent,@Desconto,@Valor,@Status,@Obs,@LocalFile,@Ordem,@Nfe)"
                    Dim cmd As New SqlClient.SqlCommand(sql, conexão)
                    cmd.Parameters.AddWithValue("@ID", Indice.ToString)
                    cmd.Parameters.AddWithValue("@Pedido", TxtPedido.Text)
                    cmd.Parameters.AddWithValue("@Vendedor", LbVendedor.Text)
                    cmd.Parameters.AddWithValue("@Data", LbData.Text)
                    cmd.Parameters.AddWithValue("@Cliente", LbCodCliente.Text)
                    cmd.Parameters.AddWithValue("@NomeCliente", LbNomeCliente.Text)
                    cmd.Parameters.AddWithValue("@Frete", LbFrete.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@DescPercent", TxtDesconto.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@Desconto", LbDesconto.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@Valor", LbValor.Text.Replace(",", "."))
                    ' If FormP.CheckStatus is Nothing, an empty string is stored as the status.
                    cmd.Parameters.AddWithValue("@Status", If(FormP.CheckStatus, ""))
                    cmd.Parameters.AddWithValue("@Obs", TxtObs.Text)
                    cmd.Parameters.AddWithValue("@LocalFile", lfile)
                    cmd.Parameters.AddWithValue("@Ordem", txtOrdComp.Text)
                    cmd.Parameters.AddWithValue("@Nfe", txtNfe.Text)
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    conexão.Close()
                    ' The drawing keeps its order number, so saving it again updates this row.
                    CriarInfo("pedido", TxtPedido.Text)
                    MsgBox("Pedido salvo com sucesso!", MsgBoxStyle.Information)


                    Me.Close()
                Catch err As Exception
                    MsgBox(err.Message + " -- " + err.ToString)
                End Try
            Else
                ' Answering No leaves the form open with its edits kept.
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Setting TxtDesconto.Text to 0 raises this handler again with "0". That nested call sets
    ''' PercDesconto to 0 and recalculates before the outer call continues.
    ''' </summary>
    Private Sub TxtDesconto_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto.TextChanged
        If flagEdit Then


            If TxtDesconto.Text = Nothing Or TxtDesconto.Text = "" Then
                TxtDesconto.Text = 0
                LbDesconto.Text = 0
                Exit Sub
            End If
            ' CDbl parses with the current culture. The KeyPress filter below lets through only
            ' digits, backspace and comma.
            PercDesconto = CDbl(TxtDesconto.Text)

            If PercDesconto > desconto Then
                MsgBox("Desconto máximo até: " + desconto.ToString + " %", MsgBoxStyle.Exclamation)
                TxtDesconto.Text = 0
                PercDesconto = 0
                Exit Sub
            End If
            ' Recalcular then sets LbDesconto again from the grid sum, so the label ends up
            ' holding that value.
            LbDesconto.Text = CalcPercentual(LbValor.Text, PercDesconto)
            Recalcular()
        End If
    End Sub

    Private Sub TxtDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto.KeyPress
        ' Blocks every key except numeric characters, backspace and comma. Char.IsNumber also
        ' accepts numeric characters from other scripts.
        If Not Char.IsNumber(e.KeyChar) And Not CStr(e.KeyChar) = vbBack And Not CStr(e.KeyChar) = "," Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An emptied field becomes "0", which re-enters this handler with 0. Freight is rate ×
    ''' distance × freight count; for example, frete 2.5, distance 10 and 3 freights give 75.
    ''' </summary>
    Private Sub txtDistancia_TextChanged(sender As Object, e As EventArgs) Handles txtDistancia.TextChanged
        If flagEdit Then

            If txtDistancia.Text = Nothing Or txtDistancia.Text = "" Then
                txtDistancia.Text = 0
                Exit Sub
            End If
            Distancia = CDbl(txtDistancia.Text)


            Totalfrete = frete * Distancia * txtNumFretes.Value
            LbFrete.Text = Totalfrete

            Recalcular()
        End If
    End Sub

    Private Sub txtDistancia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDistancia.KeyPress
        If Not Char.IsNumber(e.KeyChar) And Not CStr(e.KeyChar) = vbBack And Not CStr(e.KeyChar) = "," Then e.Handled = True
    End Sub

    ''' <summary>
    ''' All three address checkboxes route to ChkEnderecos, so the visibility of the groups always
    ''' follows the current check states.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkentrega.CheckedChanged
        ChkEnderecos()

    End Sub

    Private Sub chkcobranca_CheckedChanged(sender As Object, e As EventArgs) Handles chkcobranca.CheckedChanged
        ChkEnderecos()

    End Sub

    Private Sub chkFaturamento_CheckedChanged(sender As Object, e As EventArgs) Handles chkFaturamento.CheckedChanged
        ChkEnderecos()

    End Sub

    ''' <summary>
    ''' Each address group is shown only while its checkbox is checked. The print routine reads the
    ''' same checkboxes to decide which address blocks to print.
    ''' </summary>
    Public Sub ChkEnderecos()
        If chkentrega.Checked = True Then
            GrEntrega.Visible = True
        Else
            GrEntrega.Visible = False
        End If

        If chkcobranca.Checked = True Then
            GrCobranca.Visible = True
        Else
            GrCobranca.Visible = False
        End If

        If chkFaturamento.Checked = True Then
            GrFaturamento.Visible = True
        Else
            GrFaturamento.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A checkbox is checked when its street label is not empty. Changing Checked raises
    ''' CheckedChanged, which already calls ChkEnderecos; the final call covers the case where no
    ''' Checked value changed.
    ''' </summary>
    Private Sub VerificaChkEndereco()
        If LbEndereco.Text <> "" Then
            chkFaturamento.Checked = True
        Else
            chkFaturamento.Checked = False
        End If

        If LbEndereco2.Text <> "" Then
            chkentrega.Checked = True
        Else
            chkentrega.Checked = False
        End If

        If LbEndereco3.Text <> "" Then
            chkcobranca.Checked = True
        Else
            chkcobranca.Checked = False
        End If

        ChkEnderecos()

    End Sub


    ''' <summary>
    ''' Editing mode unlocks both the observation text and the freight and discount group.
    ''' BtnSalvarObs_Click locks them again.
    ''' </summary>
    Private Sub BtnEditObs_Click(sender As Object, e As EventArgs) Handles BtnEditObs.Click
        TxtObs.ReadOnly = False
        TxtObs.BackColor = Color.White
        BtnEditObs.Enabled = False
        BtnSalvarObs.Enabled = True
        GrFreteDesc.Enabled = True
    End Sub

    Private Sub BtnSalvarObs_Click(sender As Object, e As EventArgs) Handles BtnSalvarObs.Click
        TxtObs.ReadOnly = True
        TxtObs.BackColor = Color.WhiteSmoke
        BtnEditObs.Enabled = True
        BtnSalvarObs.Enabled = False
        GrFreteDesc.Enabled = False
        ' An empty observation is not stored, so the earlier saved text remains under "obs".
        If TxtObs.Text <> Nothing Then
            arqobs = TxtObs.Text
            CriarInfo("obs", arqobs)
        End If

        ' Rebuilds the "distance;count;percent" string that PreencherFrete parses; for example,
        ' "40;2;5".
        arqfrete = txtDistancia.Text + ";" + CStr(txtNumFretes.Value) + ";" + TxtDesconto.Text
        CriarInfo("frete", arqfrete)

    End Sub


    ''' <summary>
    ''' Returns column 3 of the last usuarios row whose column 0 equals User exactly, without
    ''' trimming, or Nothing when no row matches.
    ''' </summary>
    Private Function VerificaVendedor(ByVal User As String) As String
        Dim str As String = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim dra As SqlClient.SqlDataAdapter
        Dim sds As New DataSet
        Dim rws As DataRow

        Dim resp As String = Nothing

        str = "SELECT * FROM usuarios"
        cmd = New SqlClient.SqlCommand(str, conexão)
        dra = New SqlClient.SqlDataAdapter(cmd)
        dra.Fill(sds, "usuarios")

        For Each rws In sds.Tables("usuarios").Rows
            If rws(0).ToString = User Then
                resp = rws(3).ToString
            End If
        Next

        Return resp

    End Function

    ''' <summary>
    ''' Because a handler is attached, the DataGridView does not show its default dialog for cell
    ''' data errors.
    ''' </summary>
    Private Sub DtvOrcamento_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvOrca.DataError

    End Sub

    ''' <summary>
    ''' Opens the address picker with TipoEnd 1 only when a client has been added. Afterwards it
    ''' always refills the billing labels from arqendereco, whether or not the dialog was shown.
    ''' </summary>
    Private Sub btnEditEnd_Click(sender As Object, e As EventArgs) Handles btnEditEnd.Click
        If LbNomeCliente.Text <> "..." Then
            Dim form As New FrmEnderecos
            form.CodigoClient = LbCodCliente.Text
            form.TipoEnd = 1
            form.ShowDialog()
        Else
            MsgBox("Primeiro adicione o cliente no orçamento!", MsgBoxStyle.Exclamation, "Atenção!")
        End If

        PreencherEndereco(arqendereco)
    End Sub

    ''' <summary>
    ''' TipoEnd 2 and arqendereco2 belong to the delivery address. The labels are refilled after the
    ''' check, whatever its outcome.
    ''' </summary>
    Private Sub btnEditEnd2_Click(sender As Object, e As EventArgs) Handles btnEditEnd2.Click
        If LbCodCliente.Text <> -1 Then
            Dim form As New FrmEnderecos
            form.CodigoClient = LbCodCliente.Text
            form.TipoEnd = 2
            form.ShowDialog()
        Else
            MsgBox("Não há endereços cadastrados!", MsgBoxStyle.Exclamation, "Atenção!")
        End If

        PreencherEndereco2(arqendereco2)
    End Sub

    ''' <summary>
    ''' TipoEnd 3 and arqendereco3 belong to the collection address, refilled the same way.
    ''' </summary>
    Private Sub btnEditEnd3_Click(sender As Object, e As EventArgs) Handles btnEditEnd3.Click
        If LbCodCliente.Text <> -1 Then
            Dim form As New FrmEnderecos
            form.CodigoClient = LbCodCliente.Text
            form.TipoEnd = 3
            form.ShowDialog()
        Else
            MsgBox("Não há endereços cadastrados!", MsgBoxStyle.Exclamation, "Atenção!")
        End If

        PreencherEndereco3(arqendereco3)
    End Sub

    Private Sub DtvOrca_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOrca.CellEndEdit


    End Sub

    ''' <summary>
    ''' Runs on every close, including after saving and after ToolBtnSair_Click. It removes the Temp
    ''' rows whose Codigo equals the order number, and any error is swallowed so the form still
    ''' closes.
    ''' </summary>
    Private Sub FrmOrcamento_Close(sender As Object, e As EventArgs) Handles MyBase.FormClosing

        Try
            conexão.Close()
            conexão.Open()
            Dim deletetemp As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim cmddeltemp As New SqlClient.SqlCommand(deletetemp, conexão)
            cmddeltemp.Parameters.AddWithValue("@Codigo", TxtPedido.Text)
            Dim rowsaffected As Integer = cmddeltemp.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            IsNothing(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only a new order number is generated; the grid and all other fields are kept. Because no
    ''' pedidos row matches the new number, the next save takes the INSERT path.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles ToolBtnDuplicar.Click
        Dim reposta As DialogResult = MsgBox("Deseja copiar este formulário para um novo orçamento?", MsgBoxStyle.YesNo)
        If reposta = DialogResult.Yes Then
            TxtPedido.Text = GerarCodigo()
            MsgBox("Orçamento Copiado! " + Chr(13) + Chr(10) + "Novo código de pedido: " + TxtPedido.Text, MsgBoxStyle.Information)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A double-click on the image column opens the picker; the first filter entry lists all
    ''' supported image types.
    ''' </summary>
    Private Sub DtvOrca_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOrca.CellContentDoubleClick
        If (e.ColumnIndex = 0) Then
            OpenFileDialog1.Filter = "(Image Files)|*.jpg;*.png;*.bmp;*.gif;*.ico|Jpg, | *.jpg|Png, | *.png|Bmp, | *.bmp|Gif, | *.gif|Ico | *.ico"
            OpenFileDialog1.ShowDialog()
        End If
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        imgloc = OpenFileDialog1.FileName
        ' The image goes to column 0 and the path to column 6 of the current row. Image.FromFile
        ' keeps the file open while the image is in use.
        DtvOrca(0, DtvOrca.CurrentRow.Index).Value = Image.FromFile(Replace(imgloc, "\", "/"))
        DtvOrca(6, DtvOrca.CurrentRow.Index).Value = imgloc
    End Sub

    ''' <summary>
    ''' The hand cursor and tooltip appear only over data cells in the image column; the header row
    ''' has index -1.
    ''' </summary>
    Private Sub DtvOrca_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DtvOrca.CellMouseMove
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            Me.Cursor = Cursors.Hand
            DtvOrca.ShowCellToolTips = True
            DtvOrca(0, e.RowIndex).ToolTipText = "MODIFICAR IMAGEM" & Chr(13) + Chr(10) & "Use o duplo clique para modificar"
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The distance is re-read from the textbox because only the freight count changed. Freight is
    ''' then recomputed exactly as in txtDistancia_TextChanged.
    ''' </summary>
    Private Sub txtNumFretes_ValueChanged(sender As Object, e As EventArgs) Handles txtNumFretes.ValueChanged
        If flagEdit Then
            Distancia = CDbl(txtDistancia.Text)
            Totalfrete = frete * Distancia * txtNumFretes.Value
            LbFrete.Text = Totalfrete

            Recalcular()
        End If
    End Sub

    ''' <summary>
    ''' The preview dialog drives its own run of PrintPage. The position fields are reset after the
    ''' preview so the real print starts again at row 0 on page 1, and reset once more at the end
    ''' for the next click.
    ''' </summary>
    Private Sub ToolBtnImprimir_Click(sender As Object, e As EventArgs) Handles ToolBtnImprimir.Click
        If DtvOrca.Rows.Count <= 0 Then
            MsgBox("Nenhum Item na lista!" + vbNewLine + "Adicione produtos para orçamento.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        Dim pPreview As New FrmPrint()
        Dim pd As PrintDocument = New PrintDocument()
        AddHandler pd.PrintPage, AddressOf pdProduto_PrintPage
        pPreview.PrintPreviewControl1.Document = pd
        pd.DocumentName = "Orçamento"

        pPreview.ShowDialog()
        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
        If pPreview.DialogResult = DialogResult.OK Then
            PrintDialog1.Document = pd
            If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
                pd.DocumentName = "Orçamento"
                ' StandardPrintController prints without the progress dialog that PrintDocument
                ' shows by default.
                pd.PrintController = New StandardPrintController
                pd.Print()
            End If
        End If

        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
    End Sub

    Private Sub ToolBtnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        Dim ff As New FrmAddCliente
        ' After a client is chosen, only the client and contact labels are refilled; the address
        ' labels keep their values.
        If ff.ShowDialog() = DialogResult.OK Then
            PreencherCliente(arqclient)
            PreencherContato(arqcontato)

        End If
    End Sub


    Private Sub ToolBtnSair_Click(sender As Object, e As EventArgs) Handles ToolBtnSair.Click
        ' Deletes this order's Temp rows before closing; FormClosing then runs the same delete
        ' again.
        Try
            conexão.Close()
            conexão.Open()
            Dim deletetemp As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim cmddeltemp As New SqlClient.SqlCommand(deletetemp, conexão)
            cmddeltemp.Parameters.AddWithValue("@Codigo", TxtPedido.Text)
            Dim rowsaffected As Integer = cmddeltemp.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            IsNothing(ex)
        End Try
        Me.Close()
    End Sub

    Private Sub LbNomeCliente_Leave(sender As Object, e As EventArgs) Handles LbNomeCliente.Leave
        ' Builds the same "code;name;" layout that PreencherCliente reads, then overwrites
        ' clienteatual.txt in the application folder with it.
        Dim info As String = LbCodCliente.Text + ";" + LbNomeCliente.Text + ";"
        CriarInfo("cliente", info)

        Dim curFile As String = My.Application.Info.DirectoryPath & "\clienteatual.txt"
        Dim objWriter As New System.IO.StreamWriter(curFile)
        objWriter.WriteLine(info)
        objWriter.Close()
    End Sub

    Private Sub LbTel_Leave(sender As Object, e As EventArgs) Handles LbTel.Leave
        ' Builds ";;phone;email", so phone and e-mail sit in fields 2 and 3 as PreencherContato
        ' expects; both Leave handlers store the same string.
        Dim info2 As String = ";" + ";" + LbTel.Text + ";" + LbEmail.Text
        CriarInfo("contato", info2)
    End Sub

    Private Sub LbEmail_Leave(sender As Object, e As EventArgs) Handles LbEmail.Leave
        Dim info2 As String = ";" + ";" + LbTel.Text + ";" + LbEmail.Text
        CriarInfo("contato", info2)
    End Sub


End Class
End Namespace
