' Event handlers for a report form that shows a budget's modules, their parts and cost summaries.
' On load it adds one DtvMod row per module from ListaModulos, totals the grids' value columns
' through SomaTodosValores, and fills the discount, cost and margin labels from shared totals and
' percentages. Selecting a module row refills DtvModulos with that module's parts from ListaPecas,
' with a GetPreview image showing each part's banded edges. Both the exit button and the form
' closing delete the Temp rows keyed by the order code in TxtPedido. Tab changes store the active
' index in tab and set the report title.
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    Private Sub FrmRelatorios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Img As Bitmap
        ' Each image is loaded only when its file exists under xres, so a missing file leaves the
        ' control's designer image instead of failing.
        If File.Exists(xres & "fundo-geral.jpg") = True Then
            Img = New Bitmap(xres & "fundo-geral.jpg")
            Me.BackgroundImage = Img
        End If
        Dim Img2 As Bitmap
        If File.Exists(xres & "print.png") = True Then
            Img2 = New Bitmap(xres & "print.png")
            btnImprimir.Image = Img2
        End If
        Dim Img3 As Bitmap
        If File.Exists(xres & "exit.png") = True Then
            Img3 = New Bitmap(xres & "exit.png")
            btnSair.Image = Img3
        End If
        Dim Img4 As Bitmap
        If File.Exists(xres & "print.png") = True Then
            Img4 = New Bitmap(xres & "print.png")
            btnPrint2.Image = Img4
        End If
        Dim Img5 As Bitmap
        If File.Exists(xres & "excel-icon.png") = True Then
            Img5 = New Bitmap(xres & "excel-icon.png")
            btnExport.Image = Img5
        End If
        Dim xmod As String = Nothing
        Dim i As Int32
        Dim somav As Single = 0
        ' GetSomaModulo gets the trimmed code, while the row keeps the untrimmed code and
        ' description, with the sum in column 3 and columns 2 and 4 left empty.
        For i = 0 To ListaModulos.Count - 1
            xmod = Trim(ListaModulos.Item(i).Codigo)
            somav = GetSomaModulo(xmod)
            DtvMod.Rows.Add({ListaModulos.Item(i).Codigo, ListaModulos.Item(i).Descricao, Nothing, somav, Nothing})
        Next
        ' Must run before the next line, because lbCustoMat copies lbValorResumo, which
        ' SomaTodosValores sets; with no DtvResumo rows that label keeps its previous text.
        SomaTodosValores()
        lbCustoMat.Text = lbValorResumo.Text
        lbValorCApp.Text = "R$ " & ValorTotal.ToString("0.00")

        ' The discount is a percentage of ValorTotal: for example, ValorTotal 1000 and desconto 10
        ' give 100.00, so lbLiquido shows 900.00.
        TotalDescontoMax = ValorTotal * desconto / 100
        lbDescontoMax.Text = "R$ " & TotalDescontoMax.ToString("0.00") & "  (" & desconto & "%)"
        lbLiquido.Text = "R$ " & (ValorTotal - TotalDescontoMax).ToString("0.00")
        lbComiss.Text = "R$ " & Totalcomissao.ToString("0.00") & "  (" & comissao & "%)"
        lbMont.Text = "R$ " & Totalmontagem.ToString("0.00") & "  (" & montagem & "%)"
        lbImposto.Text = "R$ " & Totalimposto.ToString("0.00") & "  (" & imposto & "%)"
        lbRt.Text = "R$ " & Totalrt.ToString("0.00") & "  (" & rt & "%)"
        lbAdd.Text = "R$ " & Totaladicional.ToString("0.00") & "  (" & adicional & "%)"
        Dim totalliq As Single = ValorTotal - TotalDescontoMax
        ' The material cost is added back by stripping "R$ " from lbValorResumo and letting VB
        ' convert the rest, so that label must hold only that prefix and a number the current
        ' culture can parse.
        Dim tributos As Single = Totalcomissao + Totalmontagem + Totalimposto + Totalrt + Totaladicional + lbValorResumo.Text.Replace("R$ ", "")
        lbTributos.Text = "R$ " & tributos.ToString("0.00")

        ' The margin is (net − costs) × 100 / net: a net of 900 and costs of 600 give 33.33%.
        ' Because the operands are Single, a zero net gives Infinity or NaN rather than an
        ' exception.
        lbGanhoPercent.Text = CDbl(((totalliq - tributos) * 100) / totalliq).ToString("0.00") & "%"
        lbGanhoReal.Text = "R$ " & (totalliq - tributos).ToString("0.00")
        lbTotal.Text = "R$ " & ValorFinal.ToString("0.00")
        LbVendedor.Text = Usuario
        LbData.Text = My.Computer.Clock.LocalTime
        TxtPedido.Text = arqped
        ' tab and the title start at the values TabControl1_SelectedIndexChanged gives for index
        ' 0.
        tab = 0
        lbRelatório.Text = "Resumo de Materiais"
        ' Column 5 of DtvResumo sets the initial ascending order.
        DtvResumo.Sort(DtvResumo.Columns.Item(5), System.ComponentModel.ListSortDirection.Ascending)
        ocultarrel = GetConfig("ocultarrel")
    End Sub


    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Try
            ' Close comes before Open so that a connection left open elsewhere does not make Open
            ' throw.
            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim cmd As SqlCommand = New SqlCommand(sql, conexão)
            ' Removes the Temp rows whose Codigo is the order code on screen, the same delete
            ' FrmRel_Close runs.
            cmd.Parameters.AddWithValue("@Codigo", TxtPedido.Text)
            Dim reader As Integer = cmd.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            ' Any database error is swallowed, so the form is still disposed.
            If IsNothing(ex) = True Then
                Exit Try
            End If
        End Try
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Repeats the Temp delete from btnSair_Click whenever the form closes, again ignoring errors.
    ''' </summary>
    Private Sub FrmRel_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        Try
            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim cmd As SqlCommand = New SqlCommand(sql, conexão)
            cmd.Parameters.AddWithValue("@Codigo", TxtPedido.Text)
            Dim reader As Integer = cmd.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            If IsNothing(ex) = True Then
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An empty handler absorbs grid data errors, so DataGridView does not show its default error
    ''' dialog.
    ''' </summary>
    Private Sub DtvModulos_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DtvModulos.DataError

    End Sub

    Private Sub DtvMod_Selection(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtvMod.SelectionChanged
        ' Clearing first keeps a new selection from appending to the previous module's parts.
        DtvModulos.Rows.Clear()
        If DtvMod.CurrentRow.Index > -1 Then
            ' The key is lower-cased and trimmed on both sides, matching how the FindAll lambda
            ' normalizes CodModulo.
            Dim x As String = LTrim(RTrim(LCase(DtvMod.Rows.Item(DtvMod.CurrentRow.Index).Cells(0).Value)))
            Dim xcod As String = Nothing
            Dim xdesc As String = Nothing
            Dim xfitas As String = Nothing
            Dim xqtd As String = Nothing
            Dim xmat As String = Nothing
            Dim xtipo As String = Nothing
            Dim xvalor As String = Nothing
            Dim xunid As String = Nothing
            Dim xcodmat As String = Nothing
            Dim xdescmat As String = Nothing
            Dim item As Int32
            Dim av() As String = Nothing
            Try
                ' FindAll returns an empty list when nothing matches, so the loop then adds no
                ' rows.
                Dim listap As List(Of Peca) = ListaPecas.FindAll(Function(t As Peca) LTrim(RTrim(LCase(t.CodModulo))) = x)
                If IsNothing(listap) = False Then
                    For item = 0 To listap.Count - 1
                        xcod = listap.Item(item).CodModulo
                        xcodmat = listap.Item(item).CodMat
                        xdescmat = listap.Item(item).DescriMat
                        xqtd = listap.Item(item).Quantidade
                        xunid = listap.Item(item).Unidades
                        xdesc = listap.Item(item).DescriPeca
                        xfitas = listap.Item(item).Fitas
                        xvalor = listap.Item(item).Valor
                        xtipo = listap.Item(item).Tipo
                        Dim _BackColor As Bitmap
                        ' Fitas holds semicolon-separated fields, and only four or more produce a
                        ' drawn preview from the first four; anything else uses the stock
                        ' back_color1 resource.
                        If xfitas <> "" Then
                            av = xfitas.Split(";")
                            If av.Count > 3 Then
                                _BackColor = GetPreview(av(0), av(1), av(2), av(3))
                            Else
                                _BackColor = My.Resources.back_color1
                            End If

                        Else
                            _BackColor = My.Resources.back_color1
                        End If
                        DtvModulos.Rows.Add({xcod, xcodmat, xdescmat, xqtd, xunid, xdesc, _BackColor, xvalor, xtipo})
                    Next
                End If
            Catch ex As Exception
                ' An error shows its message and stack trace, and rows added before it stay in the
                ' grid.
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            End Try
            ' Column 8 holds Tipo, so the parts end up grouped by type.
            DtvModulos.Sort(DtvModulos.Columns.Item(8), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub
    Private Function GetPreview(f1 As String, f2 As String, f3 As String, f4 As String) As Bitmap
        ' Draws a 30×30 white tile with a black frame inset by one pixel.
        Dim bmp As New Bitmap(30, 30)
        Dim g As Graphics = Graphics.FromImage(bmp)

        g.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        g.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))
        Dim p As New Pen(Brushes.Red, 3)
        ' Each non-empty argument adds a 3-pixel red band: f1 on the top edge, f2 on the bottom,
        ' f3 on the left and f4 on the right.
        If f1 <> Nothing Then
            g.DrawLine(p, New Point(3, 3), New Point(27, 3))
        End If
        If f2 <> Nothing Then
            g.DrawLine(p, New Point(3, 26), New Point(27, 26))
        End If
        If f3 <> Nothing Then
            g.DrawLine(p, New Point(3, 3), New Point(3, 27))
        End If
        If f4 <> Nothing Then
            g.DrawLine(p, New Point(26, 3), New Point(26, 27))
        End If
        ' The pen and Graphics are released here, while the bitmap goes to the caller for a grid
        ' cell.
        p.Dispose()
        g.Dispose()
        Return bmp
    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Indexes 0 to 5 each set tab and a title; any other index leaves both unchanged.
        Select Case TabControl1.SelectedIndex
            Case 0
                tab = 0
                lbRelatório.Text = "Resumo de Materiais"
            Case 1
                tab = 1
                lbRelatório.Text = "Detalhamento dos Módulos"
            Case 2
                tab = 2
                lbRelatório.Text = "Rel. de Placas"
            Case 3
                tab = 3
                lbRelatório.Text = "Rel. de Fitas e Perfis"
            Case 4
                tab = 4
                lbRelatório.Text = "Rel. de Revestimentos"
            Case 5
                tab = 5
                lbRelatório.Text = "Rel. de Acessórios"
        End Select
    End Sub

    ''' <summary>
    ''' Sums one value column in each of five grids and writes it as an "R$ " label; the column
    ''' differs per grid (4, 7, 5, 7, 5), and a grid with no rows leaves its label as it was.
    ''' </summary>
    Private Sub SomaTodosValores()
        Dim valor As Single = 0

        If DtvResumo.Rows.Count > 0 Then
            For Each r As DataGridViewRow In DtvResumo.Rows
                valor = valor + CDbl(r.Cells.Item(4).Value)
            Next
            lbValorResumo.Text = "R$ " & valor.ToString("0.00")
        End If

        ' valor is reset before each grid so the totals do not carry over.
        valor = 0
        If DtvChapas.Rows.Count > 0 Then
            For Each r As DataGridViewRow In DtvChapas.Rows
                valor = valor + CDbl(r.Cells.Item(7).Value)
            Next
            lbValorTotalChapas.Text = "R$ " & valor.ToString("0.00")
        End If

        valor = 0
        If DtvFitas.Rows.Count > 0 Then
            For Each r As DataGridViewRow In DtvFitas.Rows
                valor = valor + CDbl(r.Cells.Item(5).Value)
            Next
            lbValorTotalFitas.Text = "R$ " & valor.ToString("0.00")
        End If
        valor = 0
        If DtvRevestimentos.Rows.Count > 0 Then
            For Each r As DataGridViewRow In DtvRevestimentos.Rows
                valor = valor + CDbl(r.Cells.Item(7).Value)
            Next
            lbValorTotalRevest.Text = "R$ " & valor.ToString("0.00")
        End If
        valor = 0
        If DtvAcessorios.Rows.Count > 0 Then
            For Each r As DataGridViewRow In DtvAcessorios.Rows
                valor = valor + CDbl(r.Cells.Item(5).Value)
            Next
            lbValorTotalOutros.Text = "R$ " & valor.ToString("0.00")
        End If
    End Sub

End Class
