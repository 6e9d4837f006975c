Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the five report grids from what Carregando priced: materials (tab 0), services (1),
    ''' modules and their components (2), the pieces to cut (3) and the project costs (4), then the
    ''' totals labels. Each grid is refilled, so the screen can be opened again.
    ''' </summary>
    Private Sub FrmRelatorios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each grid is cleared before it is filled again, so reopening the form does not duplicate
        ' rows.
        DtvResumo.Rows.Clear()
        ' Materials with a used quantity of zero or less are left out of the grid.
        ' SomaValoresMatServ still totals every material in the list.
        For Each mat As Materiais In ListaMateriais.FindAll(Function(m) m.QtdUtilizada > 0)
            ' Panels and coatings are priced by the sheet, the rest by their unit (metre, piece).
            Dim unitario As Single = If({0, 1, 2, 26, 27, 28}.Contains(mat.Tipo), mat.Valor, mat.Preco)
            ' Columns 0 to 4 must stay in this order: code, description, quantity, unit value,
            ' total. pdResumo_PrintPage prints these columns by index.
            DtvResumo.Rows.Add(mat.Codigo, mat.Descricao, mat.QtdUtilizada.ToString("0.000"), unitario.ToString("0.00"), mat.ValorUtilizado.ToString("0.00"), mat.Tipo, mat.QtdPercent.ToString("0.000"))
        Next
        DtvServicos.Rows.Clear()
        For Each serv As Servicos In ListaServicos
            DtvServicos.Rows.Add(serv.Codigo, serv.Descricao, serv.QtdUtilizada.ToString("0.000"), serv.Valor.ToString("0.00"), serv.ValorUtilizado.ToString("0.00"), serv.Tipo, serv.QtdUtilizada2.ToString("0.000"))
        Next
        DtvMod.Rows.Clear()
        DtvModulos.Rows.Clear()
        DtvListaPecas.Rows.Clear()
        For Each modulo As Modulos In ListaModulos
            ' The module line shows Quantidade times ValorTotal. For example, 2 × 150.00 shows
            ' 300.00.
            DtvMod.Rows.Add(modulo.Codigo, modulo.Descricao, modulo.Tabela, (modulo.Quantidade * modulo.ValorTotal).ToString("0.00"), modulo.Tipo)
            For Each comp As Componentes In modulo.ListaComponentes
                ' Fitas holds the four edge-tape codes separated by "|".
                Dim fitas As String() = comp.Fitas.Split("|"c)
                ' With fewer than four parts, for example "A|B|C", the row gets the plain
                ' back_color2 image instead of a drawn preview.
                Dim img As Image = If(fitas.Length > 3, GetPreview(fitas(0), fitas(1), fitas(2), fitas(3)), My.Resources.back_color2)
                DtvModulos.Rows.Add(modulo.Codigo, comp.CodMat, comp.DescriMat, comp.Quantidade.ToString("0.###"), comp.Unidades, comp.DescriPeca, img, comp.Valor.ToString("0.00"), comp.Tipo)
            Next
            ' Only pieces with a non-negative Numero and a non-blank Ch go to the cutting list.
            For Each peca As Pecas In modulo.Pecas.FindAll(Function(p) p.Numero >= 0 And Trim(p.Ch) <> "")
                ' Each piece is listed with quantity 1. Sizes are multiplied by 10 unless tipoexp
                ' is "cm", so a base of 60 becomes 600.
                DtvListaPecas.Rows.Add(peca.Ch, modulo.Codigo, peca.Descricao, 1, peca.Base * If(tipoexp = "cm", 1, 10), peca.Altura * If(tipoexp = "cm", 1, 10),
                                       GetPreview(peca.F1, peca.F2, peca.F3, peca.F4), peca.F1, peca.F2, peca.F3, peca.F4, peca.Handle, peca.Ch2, peca.Imagem)
            Next
        Next

        TxtPedido.Text = arqped
        LbData.Text = nData
        ' These values match case 0 of TabControl1_SelectedIndexChanged, so printing uses the
        ' materials title until the tab changes.
        tab = 0
        lbRelatório.Text = "Custo de Materiais"
        ' This must run before the next steps. CalcularValorFinal and PreencherCustos read back
        ' the material and service labels it writes.
        SomaValoresMatServ()
        PreencherFrete(arqfrete)
        CalcularValorFinal()
        PreencherCustos()
    End Sub

    ''' <summary>
    ''' The costs tab: the lines CalcularValorFinal adds up into lbValorTotalCustos.
    ''' </summary>
    Private Sub PreencherCustos()
        ' Additional and labour rows appear only for these three operation types. This is the same
        ' test CalcularValorFinal uses.
        Dim comMaoDeObra As Boolean = tipocalc = modEngenharia.TipoOperacao.Manutencao Or tipocalc = modEngenharia.TipoOperacao.Novo_Cliente Or tipocalc = modEngenharia.TipoOperacao.Novo_Cliente_Sem_Padronagem
        DtvCustos.Rows.Clear()
        ' The "R$ " prefix that SomaValoresMatServ adds is removed, leaving only the number.
        DtvCustos.Rows.Add(1, "MAT", "Custo de materiais", "-", lbValorResumo.Text.Replace("R$ ", ""))
        DtvCustos.Rows.Add(2, "SERV", "Custo de serviços", "-", lbValorServicos.Text.Replace("R$ ", ""))
        DtvCustos.Rows.Add(3, "COM", "Comissão", comissao & " %", Totalcomissao.ToString("0.00"))
        DtvCustos.Rows.Add(4, "MONT", "Montagem", montagem & " %", Totalmontagem.ToString("0.00"))
        DtvCustos.Rows.Add(5, "IMP", "Impostos", imposto & " %", Totalimposto.ToString("0.00"))
        DtvCustos.Rows.Add(6, "RT", "RT", rt & " %", Totalrt.ToString("0.00"))
        If comMaoDeObra Then
            DtvCustos.Rows.Add(7, "ADIC", "Adicionais", adicional & " %", Totaladicional.ToString("0.00"))
            DtvCustos.Rows.Add(8, "MO", "Mão de obra", maodeobra & " %", Totalmaodeobra.ToString("0.00"))
        End If
        ' The discount number comes from the row count rather than a fixed value, so it follows on
        ' whether or not the two labour rows were added.
        DtvCustos.Rows.Add(DtvCustos.Rows.Count + 1, "DESC", "Desconto", PercDesconto & " %", TotalDescontoProjeto.ToString("0.00"))
    End Sub

End Class
End Namespace
