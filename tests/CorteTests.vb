Imports System.Data.SqlClient
Imports System.Drawing.Printing

''' <summary>
''' 003 Corte: the optimiser driven as 020 drives it (ListaPartes, Processar, ListaPedacos and
''' ListaCortes, FrmPrw), on pieces of two materials, then the preview, the PDF plans and report and
''' the labels through the preview's buttons.
''' </summary>
<TestFixture>
Public Class CorteTests

    Private Shared conn As SqlConnection
    Private Shared opt As Corte.OtimizadorCtrl
    Private Shared sobras As Corte.OtimizadorCtrl
    Private Shared deitadas As Corte.OtimizadorCtrl
    Private Shared veio As New List(Of Corte.OtimizadorCtrl)
    Private Shared unificada As Corte.OtimizadorCtrl
    Private Shared host As Form
    Private Shared avisos As Respostas

    ''' <summary>Answers the modal dialogs as they open, in order, and logs their titles.</summary>
    Private Class Respostas
        Public ReadOnly Fila As New Queue(Of DialogResult)
        Public ReadOnly Vistos As New List(Of String)
        Public AoVer As Action(Of Form)
        Private WithEvents tm As New Timer With {.Interval = 200}
        Public Sub New(ParamArray r() As DialogResult)
            For Each x In r : Fila.Enqueue(x) : Next
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Vistos.Add(f.GetType.Name & ":" & f.Text)
                    If AoVer IsNot Nothing Then AoVer(f)
                    ' Mono's own printing errors ("Error": no printer for the preview) are closed apart.
                    f.DialogResult = If(f.Text = "Error", DialogResult.OK, If(Fila.Count > 0, Fila.Dequeue, DialogResult.Cancel))
                    Exit For
                End If
            Next
        End Sub
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    Private Shared Sub Exec(sql As String, ParamArray p() As Object)
        Using cmd As New SqlCommand(sql, conn)
            For k As Integer = 0 To p.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, p(k))
            Next
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        End Using
    End Sub

    Private Shared Function Peca(id As Integer, mat As String, qt As Integer, b As Single, a As Single, Optional borda As String = Nothing) As Corte.Lista
        Return New Corte.Lista With {.Id = id, .Codigo = mat, .Quantidade = qt, .Base = b, .Altura = a, .Rotaciona = 1, .Descricao = "Peça " & id, .BordaS = borda, .BordaI = borda}
    End Function

    <OneTimeSetUp>
    Public Sub Preparar()
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "corte-tests-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(pasta)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", pasta)
        conn = New SqlConnection("Data Source=.\SQLEXPRESS;Initial Catalog=Orcamento;Integrated Security=True")
        ' Two sheet materials and the edge band.
        Exec("DELETE FROM Materiais WHERE Codigo IN (@p0, @p1, @p2)", "MDF15T", "MDP18T", "FITA22T")
        Exec("INSERT INTO Materiais (Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura, BaseMin, AlturaMin) VALUES (@p0, @p1, 0, 250, 2750, 1830, 15, 300, 300)", "MDF15T", "MDF branco 15")
        Exec("INSERT INTO Materiais (Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura, BaseMin, AlturaMin) VALUES (@p0, @p1, 0, 200, 2750, 1850, 18, 0, 0)", "MDP18T", "MDP carvalho 18")
        Exec("INSERT INTO Materiais (Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura) VALUES (@p0, @p1, 3, 100, 50000, 22, 1)", "FITA22T", "Fita 22")

        opt = New Corte.OtimizadorCtrl
        opt.ListaPartes.Add(Peca(1, "MDF15T", 4, 800, 500, "FITA22T"))
        opt.ListaPartes.Add(Peca(2, "MDF15T", 3, 1200, 600))
        opt.ListaPartes.Add(Peca(3, "MDF15T", 6, 400, 350, "FITA22T"))
        opt.ListaPartes.Add(Peca(4, "MDP18T", 2, 900, 600))
        opt.ListaPartes.Add(Peca(5, "MDP18T", 5, 700, 450, "FITA22T"))
        opt.ListaPartes.Add(Peca(6, "MDP18T", 1, 1800, 900))
        host = New Form With {.Width = 420, .Height = 120}
        host.Show()
        ' SobrasDoPlanoSaoUsadas: MDF pieces and MDP pieces with grain (not turned).
        Exec("DELETE FROM Materiais WHERE Codigo IN (@p0, @p1)", "MDF18T", "MDP15T")
        Exec("INSERT INTO Materiais (Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura) VALUES (@p0, @p1, 0, 250, 2750, 1830, 18)", "MDF18T", "MDF 18")
        Exec("INSERT INTO Materiais (Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura) VALUES (@p0, @p1, 0, 200, 2750, 1850, 15)", "MDP15T", "MDP 15")
        sobras = New Corte.OtimizadorCtrl
        deitadas = New Corte.OtimizadorCtrl
        For Each t In {({2, 2199, 600}), ({2, 964, 599}), ({4, 964, 549}), ({2, 849, 550}), ({1, 764, 549}), ({1, 764, 499}), ({2, 764, 99}), ({2, 1798, 300}), ({1, 770, 298}), ({5, 770, 298})}
            sobras.ListaPartes.Add(Peca(sobras.ListaPartes.Count + 1, If(sobras.ListaPartes.Count < 7, "MDF18T", "MDP15T"), t(0), t(1), t(2)))
            sobras.ListaPartes.Last.Rotaciona = If(sobras.ListaPartes.Count > 7, 0, 1)
            ' The same MDF pieces turned (600x2199, ...), in the same order.
            If sobras.ListaPartes.Count <= 7 Then deitadas.ListaPartes.Add(Peca(sobras.ListaPartes.Count, "MDF18T", t(0), t(2), t(1)))
        Next
        ' PecasComVeioNaoSaoViradas: pieces with grain (Rotaciona 0) beside larger ones.
        For Each pecas In {({({11, 1890, 1700, 0}), ({1, 200, 260, 1}), ({2, 940, 340, 0})}), ({({5, 500, 1710, 0}), ({12, 1360, 1180, 0}), ({2, 650, 240, 0})})}
            veio.Add(New Corte.OtimizadorCtrl)
            For Each t In pecas
                veio.Last.ListaPartes.Add(Peca(veio.Last.ListaPartes.Count + 1, "MDF18T", t(0), t(1), t(2)))
                veio.Last.ListaPartes.Last.Rotaciona = t(3)
            Next
        Next
        ' LinhaUnificadaNaoDeixaSobraNegativa: rows of equal pieces with unified areas (uniareas 1).
        unificada = New Corte.OtimizadorCtrl
        unificada.ListaPartes.Add(Peca(1, "MDF18T", 11, 680, 1580))
        unificada.ListaPartes.Last.Rotaciona = 0
        avisos = New Respostas()
        Processar(sobras)
        Processar(deitadas)
        For Each o In veio
            Processar(o)
        Next
        Exec("UPDATE Parametros SET Valor = @p0 WHERE Codigo = @p1", "1", "uniareas")
        Processar(unificada)
        Exec("UPDATE Parametros SET Valor = @p0 WHERE Codigo = @p1", "0", "uniareas")
        host.Controls.Add(opt)
        opt.Processar(conn, False, False)
        avisos.Parar()
        host.Controls.Remove(opt)
    End Sub

    <OneTimeTearDown>
    Public Sub Fechar()
        If opt.FrmPrw IsNot Nothing Then opt.FrmPrw.Close()
        host.Close()
    End Sub

    <Test>
    Public Sub OtimizaPecasDeDoisMateriais()
        Assert.That(avisos.Vistos, [Is].Empty)
        For Each mat In {"MDF15T", "MDP18T"}
            Validar(opt, mat)
        Next
        ' Band use: both sides along the base of every banded piece.
        Dim fita = opt.ListaFitas.Find(Function(f) f.Codigo = "FITA22T")
        Assert.That(fita.Quantidade, [Is].EqualTo(2 * (4 * 800 + 6 * 400 + 5 * 700)).Within(1))
    End Sub

    ''' <summary>The plans of material m: every piece placed once at its size (turned only where it
    ''' may be), inside its sheet, no overlaps, and the cuts each piece lists are of its plan.</summary>
    Private Shared Sub Validar(opt As Corte.OtimizadorCtrl, m As String)
        Dim planos = opt.ListaChapas.FindAll(Function(c) c.Codigo = m)
        Assert.That(planos, [Is].Not.Empty, m)
        ' Every piece is placed: placed pieces times identical sheets give the quantities.
        Dim pedidas As Integer = opt.ListaPartes.Where(Function(p) p.Codigo = m).Sum(Function(p) p.Quantidade)
        Dim pecas = opt.ListaPedacos.FindAll(Function(p) p.Codigo = m And IsNumeric(p.Id) AndAlso CInt(p.Id) > 0)
        Assert.That(pecas.Sum(Function(p) Math.Max(p.Duplicatas, 1)), [Is].EqualTo(pedidas), m)
        For Each p In pecas
            Dim pt = opt.ListaPartes.Find(Function(x) x.Codigo = m And CStr(x.Id) = p.Id)
            Assert.That(p.Base = pt.Base And p.Altura = pt.Altura Or pt.Rotaciona = 1 And p.Base = pt.Altura And p.Altura = pt.Base, "tamanho da peça " & p.Id)
        Next
        For Each ch In planos
            Dim areas = opt.ListaPedacos.FindAll(Function(p) p.Codigo = m And p.Plano = ch.Plano And p.Base > 0 And p.Altura > 0 And (IsNumeric(p.Id) AndAlso CInt(p.Id) > 0 Or p.Id = "s"))
            For Each a In areas
                Assert.That(a.X >= 0 And a.Y >= 0 And a.X + a.Base <= ch.Base + 0.01 And a.Y + a.Altura <= ch.Altura + 0.01, "fora da chapa: " & a.Id & " em " & a.X & "," & a.Y)
                For Each b In areas
                    If b Is a Then Continue For
                    Dim sobrepoe As Boolean = a.X < b.X + b.Base - 0.01 And b.X < a.X + a.Base - 0.01 And a.Y < b.Y + b.Altura - 0.01 And b.Y < a.Y + a.Altura - 0.01
                    Assert.That(sobrepoe, [Is].False, "sobreposição no plano " & ch.Plano & ": " & a.Id & " e " & b.Id)
                Next
            Next
        Next
        ' The cuts each piece lists are cuts of the plan (what 020 reads as Numero).
        For Each p In pecas.Where(Function(x) Not String.IsNullOrEmpty(x.Cortes))
            For Each n In p.Cortes.Split(";"c)
                Dim c = opt.ListaCortes.Find(Function(x) x.Numero = CInt(n))
                Assert.That(c IsNot Nothing AndAlso c.Plano = p.Plano AndAlso c.Codigo = m, "corte " & n)
            Next
        Next
    End Sub

    ''' <summary>The free areas a plan leaves are searched before a new sheet, also for pieces that leave
    ''' less than the minimum offcut there: these pieces fill 2 MDF sheets (not 6 or 3) and 1 MDP sheet
    ''' with grain (not 2).</summary>
    <Test>
    Public Sub SobrasDoPlanoSaoUsadas()
        For Each m In {"MDF18T", "MDP15T"}
            Validar(sobras, m)
        Next
        Assert.That(sobras.ListaChapas.FindAll(Function(c) c.Codigo = "MDF18T").Sum(Function(c) Math.Max(c.Duplicatas, 1)), [Is].EqualTo(2))
        Assert.That(sobras.ListaChapas.FindAll(Function(c) c.Codigo = "MDP15T").Sum(Function(c) Math.Max(c.Duplicatas, 1)), [Is].EqualTo(1))
    End Sub

    ''' <summary>With unified areas (uniareas 1) a row of equal pieces is cut as a block: the area
    ''' beside the last piece of a full row is not recorded with a negative width.</summary>
    <Test>
    Public Sub LinhaUnificadaNaoDeixaSobraNegativa()
        Validar(unificada, "MDF18T")
        Assert.That(unificada.ListaPedacos.FindAll(Function(p) p.Base < 0 Or p.Altura < 0).Select(Function(p) p.Base & "x" & p.Altura), [Is].Empty)
    End Sub

    ''' <summary>Pieces that fit the sheet only turned (600x2199 on 2750x1830) still open one, and the
    ''' run ends with valid plans.</summary>
    <Test>
    Public Sub PecasQueSoCabemVoltadasAbremChapa()
        Validar(deitadas, "MDF18T")
    End Sub

    ''' <summary>Pieces with grain (Rotaciona 0) whose offcut beside the larger ones takes them only
    ''' turned: they are not cut turned there.</summary>
    <Test>
    Public Sub PecasComVeioNaoSaoViradas()
        For Each o In veio
            Validar(o, "MDF18T")
        Next
    End Sub

    <Test>
    Public Sub PecaQueSoCabeDeitadaEColocada()
        ' 1800 x 900 on the 2750 x 1850 sheet leaves no minimum offcut standing up: it lies along the base.
        Assert.That(opt.ListaPedacos.Exists(Function(p) p.Id = "6" And p.Codigo = "MDP18T"))
    End Sub

    <Test>
    Public Sub PercentuaisDeAreaSomam100()
        Dim pm = opt.Processos("MDF15T")
        Dim placas = opt.ListaChapas.FindAll(Function(c) c.Codigo = "MDF15T")
        Dim areaPecas As Double = opt.ListaPedacos.Where(Function(p) p.Codigo = "MDF15T" And IsNumeric(p.Id) AndAlso CInt(p.Id) > 0).Sum(Function(p) p.Base * p.Altura)
        Dim areaPlacas As Double = placas.Sum(Function(c) c.Base * c.Altura)
        Assert.That(pm.AreaUtilizada, [Is].EqualTo(areaPecas * 100 / areaPlacas).Within(0.5))
        Assert.That(pm.AreaUtilizada + pm.AreaSobrante + pm.Desperdicio, [Is].EqualTo(100).Within(0.01))
        Assert.That(pm.Desperdicio, [Is].GreaterThanOrEqualTo(0))
    End Sub

    <Test>
    Public Sub PreviewNavegaSequenciaEMultiView()
        Dim f = opt.FrmPrw
        f.Show()
        Application.DoEvents()
        Assert.That(f.ToolCbxChapas.Items.Cast(Of Object).Select(Function(o) CStr(o)), [Is].EquivalentTo({"MDF15T", "MDP18T"}))
        f.ToolCbxChapas.SelectedIndex = f.ToolCbxChapas.Items.IndexOf("MDF15T")
        Dim n As Integer = opt.ListaChapas.FindAll(Function(c) c.Codigo = "MDF15T").Count
        Dim lbPlano = CType(f.Controls.Find("lbNroPlano", True)(0), Label)
        StringAssert.StartsWith("1 de " & n, lbPlano.Text)
        Dim barra = f.ToolStrip2
        CType(barra.Items("btnProxima"), ToolStripButton).PerformClick()
        StringAssert.StartsWith(Math.Min(2, n) & " de " & n, lbPlano.Text)
        CType(barra.Items("btnSequencia"), ToolStripButton).PerformClick()
        Dim grid = CType(f.Controls.Find("DtvCortes", True)(0), DataGridView)
        Assert.That(grid.Rows.Count, [Is].GreaterThan(0))
        CType(barra.Items("btnSequencia"), ToolStripButton).PerformClick()
        CType(barra.Items("btnMultiView"), ToolStripButton).PerformClick()
        Dim painel = CType(f.Controls.Find("Panel1", True)(0), Panel)
        Assert.That(painel.Controls.Count, [Is].EqualTo(n))
        Assert.That(painel.Controls.Cast(Of Control).All(Function(c) c.BackgroundImage IsNot Nothing))
        CType(barra.Items("btnMultiView"), ToolStripButton).PerformClick()
    End Sub

    ''' <summary>The thumbnails are the plans of the chosen material: five plans of MDF beside one of
    ''' MDP give five thumbnails, each drawn.</summary>
    <Test>
    Public Sub MultiViewMostraOsPlanosDoMaterial()
        Dim o As New Corte.OtimizadorCtrl
        For k As Integer = 0 To 4
            o.ListaPartes.Add(Peca(k + 1, "MDF15T", 1, 2000 + 20 * k, 1000 + 20 * k))
        Next
        o.ListaPartes.Add(Peca(6, "MDP18T", 1, 900, 600))
        ' opt's preview, if shown, would repaint from the lists of this run.
        opt.FrmPrw.Close()
        Try
            Processar(o)
            Assert.That(o.ListaChapas.FindAll(Function(c) c.Codigo = "MDF15T").Count, [Is].EqualTo(5))
            Dim f = o.FrmPrw
            f.Show()
            Application.DoEvents()
            f.ToolCbxChapas.SelectedIndex = f.ToolCbxChapas.Items.IndexOf("MDF15T")
            CType(f.ToolStrip2.Items("btnMultiView"), ToolStripButton).PerformClick()
            Dim painel = CType(f.Controls.Find("Panel1", True)(0), Panel)
            Assert.That(painel.Controls.Count, [Is].EqualTo(5))
            Assert.That(painel.Controls.Cast(Of Control).All(Function(c) c.BackgroundImage IsNot Nothing))
        Finally
            If o.FrmPrw IsNot Nothing Then o.FrmPrw.Close()
            ' The global lists that the preview reads are opt's again for the other tests.
            Processar(opt)
        End Try
    End Sub

    ''' <summary>Processes o, then optimises its material MDF18T with selection strategy indice on this
    ''' thread (Processar always uses 0), from the offcut stock sobras.</summary>
    Private Shared Function OtimizarMDF18(o As Corte.OtimizadorCtrl, indice As Integer, Optional sobras As List(Of Corte.Sobra) = Nothing) As Corte.ProcessMaterialCtrl
        Dim globais = GetType(Corte.OtimizadorCtrl).Assembly.GetType("Corte.Globals")
        Processar(o)
        If sobras IsNot Nothing Then globais.GetField("xListaSobras").SetValue(Nothing, sobras)
        Dim mats = CType(globais.GetField("xListaMateriais").GetValue(Nothing), List(Of Corte.Material))
        Dim pm As New Corte.ProcessMaterialCtrl(indice, mats.FindIndex(Function(m) m.Codigo = "MDF18T"), o)
        GetType(Corte.ProcessMaterialCtrl).GetMethod("CopiarVetores", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pm, Nothing)
        pm.OtimizarMaterial()
        Assert.That(pm.Finalizado)
        Assert.That(pm.ListaPecas.Where(Function(p) p.Codigo = "MDF18T").Sum(Function(p) p.Quantidade), [Is].EqualTo(0))
        Return pm
    End Function

    ''' <summary>Selection strategy 2 (ProcessMaterialCtrl Index 2) on pieces whose candidates leave
    ''' only two distinct offcut areas, and on pieces whose smallest-offcut candidate shares no
    ''' plan: the material is optimised instead of stopping on an index error. An offcut in stock
    ''' that takes none of the pieces is left in stock, with its quantity.</summary>
    <Test>
    Public Sub EstrategiasESobrasEmEstoque()
        Try
            For Each pecas In {({({1, 2700, 1800}), ({1, 2600, 1800})}), ({({5, 2000, 1000}), ({7, 700, 450})})}
                Dim o As New Corte.OtimizadorCtrl
                For Each t In pecas
                    o.ListaPartes.Add(Peca(o.ListaPartes.Count + 1, "MDF18T", t(0), t(1), t(2)))
                Next
                OtimizarMDF18(o, 2)
            Next
            Dim s As New Corte.OtimizadorCtrl
            s.ListaPartes.Add(Peca(1, "MDF18T", 2, 1000, 500))
            Dim pm = OtimizarMDF18(s, 0, New List(Of Corte.Sobra) From {New Corte.Sobra With {.Index = 1, .Codigo = "MDF18T", .Base = 300, .Altura = 200, .Quantidade = 2, .QuantidadeOrig = 2}})
            Assert.That(pm.ListaSobras.Where(Function(x) x.Codigo = "MDF18T").Sum(Function(x) x.Quantidade), [Is].EqualTo(2))
        Finally
            ' The global lists that the preview reads are opt's again for the other tests.
            Processar(opt)
        End Try
    End Sub

    ''' <summary>Rules 40 to 49 outside strips, when one copy is left of each piece: the piece with
    ''' the largest area is chosen (not one whose Id equals that area).</summary>
    <Test>
    Public Sub RegraQtdeUmaEscolheAMaiorPeca()
        Dim v = Vetor(40, 0, Peca(1, "MDF18T", 1, 600, 400), Peca(2, "MDF18T", 1, 800, 500), Peca(3, "MDF18T", 1, 300, 200))
        Assert.That(BuscarPeca(v, 0), [Is].EqualTo(1))
    End Sub

    ''' <summary>Rules 40 to 49 outside strips, when no piece is down to one copy: the general search
    ''' picks the piece of largest remaining area, with no error box.</summary>
    <Test>
    Public Sub RegraQtdeUmaSemPecaUnicaUsaABuscaGeral()
        Dim v = Vetor(40, 0, Peca(1, "MDF18T", 2, 600, 400), Peca(2, "MDF18T", 2, 800, 500))
        Dim r As New Respostas()
        Try
            Assert.That(BuscarPeca(v, 0), [Is].EqualTo(1))
        Finally
            r.Parar()
        End Try
        Assert.That(r.Vistos, [Is].Empty)
    End Sub

    ''' <summary>Rules 20 to 29 in a horizontal strip: a piece is turned to lie as most entries of its
    ''' size lie. 300x200 beside two entries of 200x300 is placed 200 wide and 300 high.</summary>
    <Test>
    Public Sub TiraHorizontalViraPecaComoAsDeMesmoTamanho()
        Dim v = Vetor(20, 1, Peca(1, "MDF18T", 3, 300, 200), Peca(2, "MDF18T", 1, 200, 300), Peca(3, "MDF18T", 1, 200, 300))
        Assert.That(BuscarPeca(v, 1), [Is].EqualTo(0))
        Dim t = GetType(Corte.VetorCortes)
        Assert.That({t.GetField("wpecas", Privado).GetValue(v), t.GetField("hpecas", Privado).GetValue(v)}, [Is].EqualTo({200.0F, 300.0F}))
    End Sub

    ''' <summary>Rule 1 with no earlier match falls back to a piece as long as the area is wide: one
    ''' whose other side is taller than the area (2000 on 1830) is passed over for one that fits.</summary>
    <Test>
    Public Sub RegraUmNaoEscolhePecaMaiorQueAArea()
        Dim v = Vetor(1, 0, Peca(1, "MDF18T", 1, 2000, 2750), Peca(2, "MDF18T", 1, 500, 2750), Peca(3, "MDF18T", 1, 600, 400))
        Assert.That(BuscarPeca(v, 0), [Is].EqualTo(1))
    End Sub

    Private Const Privado = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>A cutter at rule index on a 2750 x 1830 sheet in strip type tipoTira, holding pecas.</summary>
    Private Shared Function Vetor(index As Integer, tipoTira As Integer, ParamArray pecas() As Corte.Lista) As Corte.VetorCortes
        Dim v As New Corte.VetorCortes(New List(Of Corte.Lista), New List(Of Corte.Corte), New List(Of Corte.Borda), New List(Of Corte.Sobra), New Corte.Colagem)
        v.Index = index
        v.vListaPecas = pecas.ToList()
        Dim t = GetType(Corte.VetorCortes)
        t.GetField("TipoTira", Privado).SetValue(v, tipoTira)
        t.GetField("wpedaco", Privado).SetValue(v, 2750.0F)
        t.GetField("hpedaco", Privado).SetValue(v, 1830.0F)
        Return v
    End Function

    ''' <summary>v's BuscarPeca for sheet piece 0 of MDF18T, with tira as given.</summary>
    Private Shared Function BuscarPeca(v As Corte.VetorCortes, tira As Integer) As Object
        Return GetType(Corte.VetorCortes).GetMethod("BuscarPeca", Privado).Invoke(v, {0, "MDF18T", tira})
    End Function


    ''' <summary>Processes o as the program does, with o on the host form.</summary>
    Private Shared Sub Processar(o As Corte.OtimizadorCtrl)
        host.Controls.Add(o)
        o.Processar(conn, False, False)
        host.Controls.Remove(o)
    End Sub

    Private Function PastaPrograma() As String
        Return New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
    End Function

    <Test>
    Public Sub PlanosEmPdf()
        Dim pdf As String = Path.Combine(PastaPrograma(), "Plano de Corte.pdf")
        File.Delete(pdf)
        opt.FrmPrw.Show()
        ' All materials, then PDF in the preview; the viewer's failure message (none here) is closed.
        Dim r As New Respostas(DialogResult.Yes, DialogResult.Yes)
        CType(opt.FrmPrw.ToolStrip2.Items("btnPrintPlanos"), ToolStripButton).PerformClick()
        r.Parar()
        Assert.That(r.Vistos.Any(Function(v) v.StartsWith("FrmPrint")), String.Join("|", r.Vistos))
        Assert.That(File.Exists(pdf), pdf)
        Dim rd As New iTextSharp.text.pdf.PdfReader(pdf)
        Assert.That(rd.NumberOfPages, [Is].GreaterThanOrEqualTo(1))
    End Sub

    <Test>
    Public Sub RelatorioEmPdf()
        Dim pdf As String = Path.Combine(PastaPrograma(), "Relatório de Planos de cortes.pdf")
        File.Delete(pdf)
        opt.FrmPrw.Show()
        Dim r As New Respostas(DialogResult.Yes)
        CType(opt.FrmPrw.ToolStrip2.Items("btnRelatorio"), ToolStripButton).PerformClick()
        r.Parar()
        Assert.That(File.Exists(pdf), String.Join("|", r.Vistos))
        Assert.That(New iTextSharp.text.pdf.PdfReader(pdf).NumberOfPages, [Is].GreaterThanOrEqualTo(1))
    End Sub

    <Test>
    Public Sub EtiquetasDoModeloPadrao()
        ' The label sheet's paper size comes from a printer: without one there is nothing to run.
        Assume.That(PrinterSettings.InstalledPrinters.Count, [Is].GreaterThan(0), "no printer installed")
        opt.FrmPrw.Show()
        Dim paginas As Integer = 0
        Dim antes = UltimoTrabalho()
        Dim r As New Respostas(DialogResult.Yes, DialogResult.OK)
        ' The label pages drawn for the preview, counted through a preview controller.
        r.AoVer = Sub(f As Form)
                      If TypeOf f Is Corte.FrmPrint Then
                          Dim doc As PrintDocument = CType(f, Corte.FrmPrint).PrintPreviewControl1.Document
                          Dim pc As New PreviewPrintController
                          doc.PrintController = pc
                          doc.Print()
                          paginas = pc.GetPreviewPageInfo().Length
                      End If
                  End Sub
        CType(opt.FrmPrw.ToolStrip2.Items("btnEtiquetas"), ToolStripButton).PerformClick()
        r.Parar()
        Assert.That(paginas, [Is].GreaterThan(0), String.Join("|", r.Vistos))
        ' Printed with the seeded empty printereti: the job goes to the default printer.
        Assert.That(UltimoTrabalho(), [Is].GreaterThan(antes))
    End Sub

    ''' <summary>A default label template that is unmarked after a print is missed on the next click:
    ''' the labels stop with the "no default template" message instead of printing with the old one.</summary>
    <Test>
    Public Sub EtiquetasSemModeloPadraoDepoisDeUmaImpressao()
        Assume.That(PrinterSettings.InstalledPrinters.Count, [Is].GreaterThan(0), "no printer installed")
        opt.FrmPrw.Show()
        Dim botao = CType(opt.FrmPrw.ToolStrip2.Items("btnEtiquetas"), ToolStripButton)
        Dim r As New Respostas(DialogResult.Yes, DialogResult.Cancel)
        botao.PerformClick()
        r.Parar()
        Assert.That(r.Vistos.Any(Function(v) v.StartsWith("FrmPrint")), String.Join("|", r.Vistos))
        Exec("UPDATE etiquetas SET Padrao = 0 WHERE id = @p0", 1)
        Try
            r = New Respostas(DialogResult.Yes, DialogResult.OK)
            botao.PerformClick()
            r.Parar()
            Assert.That(r.Vistos.Count, [Is].EqualTo(2), String.Join("|", r.Vistos))
            Assert.That(r.Vistos.Any(Function(v) v.StartsWith("FrmPrint")), [Is].False, String.Join("|", r.Vistos))
        Finally
            ' The message leaves the shared connection open, as the labels button closes it before it opens it.
            conn.Close()
            Exec("UPDATE etiquetas SET Padrao = 1 WHERE id = @p0", 1)
        End Try
    End Sub

End Class
