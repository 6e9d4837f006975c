Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Orcamento.Relatorios

''' <summary>020 (Orcamento.Relatorios): 012's NORC (Modo 0, quote), RELM (1, reports) and USI (2,
''' machining) as 012 starts them, on tests/data/relatorios.dwg (modules "balcao" and "aereo") and a
''' database priced here. The modal screens are driven by a Forms timer.</summary>
<TestFixture>
Public Class RelatoriosTests
    Private dados, pasta As String
    Private doc As Document
    Private cultura As Globalization.CultureInfo
    Private ReadOnly conexao As New SqlConnection("Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True")

    ''' <summary>Acts on each modal form once shown and loaded (by type name), or as it hangs unshown after a
    ''' failed Load; message boxes are answered from Respostas (else OK) and their texts kept in
    ''' Mensagens; other forms are cancelled. After a minute every open form is closed, so a test
    ''' never hangs.</summary>
    Private Class Dialogos
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of Form))
        Public ReadOnly Respostas As New Queue(Of DialogResult)
        Public ReadOnly Mensagens As New List(Of String)
        Public ReadOnly Vistos As New List(Of String)
        Private WithEvents tm As New Timer With {.Interval = 100}
        Private ReadOnly inicio As Date = Now
        Public Sub New()
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            Try
                For Each f As Form In System.Windows.Forms.Application.OpenForms
                    If Not conhecidos.Contains(f) Then conhecidos.Add(f)
                Next
                For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
                    If f.Modal AndAlso If(f.Visible, Carregado(f), Escondido(f)) AndAlso f.Tag IsNot "visto" AndAlso Not TypeOf f Is Carregando Then
                        f.Tag = "visto"
                        Dim acao As Action(Of Form) = Nothing
                        Dim texto = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        If texto IsNot Nothing Then
                            Mensagens.Add(CStr(texto.GetValue(f)))
                            f.DialogResult = If(Respostas.Count > 0, Respostas.Dequeue(), DialogResult.OK)
                        ElseIf Acoes.TryGetValue(f.GetType.Name, acao) Then
                            f.BeginInvoke(acao, f)
                        Else
                            Vistos.Add(f.GetType.Name)
                            f.DialogResult = DialogResult.Cancel
                        End If
                        Exit For
                    End If
                Next
                If (Now - inicio).TotalSeconds > 60 Then
                    For Each f As Form In conhecidos.AsEnumerable.Reverse.Where(Function(x) Not x.IsDisposed)
                        If f.Modal Then f.DialogResult = DialogResult.Cancel Else f.Close()
                    Next
                End If
            Catch ex As Exception
                Mensagens.Add("tick: " & ex.Message)
            End Try
        End Sub
        ''' <summary>True once a modal form has stayed unshown for a second (its Load failed).</summary>
        Private Function Escondido(f As Form) As Boolean
            Dim n As Integer = 0
            ocultos.TryGetValue(f, n)
            ocultos(f) = n + 1
            Return n >= 10
        End Function
        Private ReadOnly ocultos As New Dictionary(Of Form, Integer)
        ''' <summary>False while the form's Load still runs: Mono shows it as Visible before Load,
        ''' and a Load that calls DoEvents (FrmUsinagens drawing its first piece) lets this timer tick
        ''' inside it, before the screen is filled.</summary>
        Private Shared Function Carregado(f As Form) As Boolean
            Dim p = GetType(Form).GetProperty("IsLoaded", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Return p Is Nothing OrElse CBool(p.GetValue(f))
        End Function
        Private ReadOnly conhecidos As New List(Of Form)
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    Private falha As Exception

    ''' <summary>An action on a screen that then closes it; a failure is raised again by Rodar.</summary>
    Private Function Fechando(acao As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   Try
                       acao(f)
                   Catch ex As Exception
                       If falha Is Nothing Then falha = ex
                   Finally
                       f.Close()
                   End Try
               End Sub
    End Function

    Private Shared Function Linhas(g As DataGridView) As List(Of String)
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Where(Function(c) Not TypeOf c Is DataGridViewImageCell).Select(Function(c) If(c.Value, "").ToString))).ToList
    End Function

    Private Sub Exec(sql As String, ParamArray p() As Object)
        Dim cmd As New SqlCommand(sql, conexao)
        For k = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & k, p(k))
        Next
        If conexao.State <> ConnectionState.Open Then conexao.Open()
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>Runs Carregando as 012 does (New, Modo, ShowDialog) while dlg acts on the screens.</summary>
    Private Sub Rodar(modo As Integer, dlg As Dialogos)
        Dim form As New Carregando(doc, conexao)
        form.Modo = modo
        falha = Nothing
        form.ShowDialog()
        dlg.Parar()
        If falha IsNot Nothing Then Throw New Exception(falha.Message, falha)
    End Sub

    Private Shared Sub Clicar(barra As ToolStrip, botao As String)
        CType(barra.Items(botao), ToolStripButton).PerformClick()
    End Sub

    ''' <summary>The controls of f and of all its children.</summary>
    Private Shared Function Todos(f As Control) As List(Of Control)
        Dim lista As New List(Of Control)
        For Each c As Control In f.Controls
            lista.Add(c)
            lista.AddRange(Todos(c))
        Next
        Return lista
    End Function

    ''' <summary>Draws page 1 of the preview's document on a bitmap, as the printer would, and
    ''' returns how many of its sampled pixels are not white.</summary>
    Private Shared Function Pagina(f As Form) As Integer
        Dim pd = Ctl(Of PrintPreviewControl)(f, "PrintPreviewControl1").Document
        Using bmp As New Bitmap(850, 1100), g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Dim args As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pd, {args})
            Dim n = 0
            For x = 0 To 849 Step 3
                For y = 0 To 1099 Step 3
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then n += 1
                Next
            Next
            Return n
        End Using
    End Function

    ''' <summary>The value a quote screen stored in the drawing under tipo (an INFO text with DADOS).</summary>
    Private Function Info(tipo As String) As String
        Using tr = doc.Database.TransactionManager.StartTransaction()
            For Each id As ObjectId In CType(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
                Dim t = TryCast(tr.GetObject(id, OpenMode.ForRead), DBText)
                If t IsNot Nothing AndAlso t.TextString = tipo AndAlso t.XData IsNot Nothing Then
                    Return t.XData.AsArray().Last().Value.ToString
                End If
            Next
        End Using
        Return Nothing
    End Function

    Private Function Ler(sql As String) As Object()
        If conexao.State <> ConnectionState.Open Then conexao.Open()
        Dim dr = New SqlCommand(sql, conexao).ExecuteReader()
        Try
            If Not dr.Read() Then Return Nothing
            Dim v(dr.FieldCount - 1) As Object
            dr.GetValues(v)
            Return v
        Finally
            dr.Close()
        End Try
    End Function

    <OneTimeSetUp>
    Public Sub Banco()
        cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        dados = Path.Combine(Path.GetTempPath(), "relatorios-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        ' Codigo, Descricao, Tipo, Preco, Base, Altura, Espessura
        For Each m In {({"MDF18", "MDF Branco 18", 0, 300, 2750, 1830, 18}), ({"FITA1", "Fita branca 22", 3, 60, 50000, 22, 1}),
                       ({"PUX1", "Puxador ponto", 9, 12, 0, 0, 0}), ({"DOB1", "Dobradiça reta", 16, 5, 0, 0, 0})}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Desp,Base,Altura,Espessura,Veio,ModCalc,Img) VALUES (@p0,@p1,'1',@p2,@p3,0,@p4,@p5,@p6,0,0,'')", m)
        Next
        ' The hinge's drilling (mm): cup 35 x 12 at 3 from the edge, screws 3 x 10 48 apart, plate
        ' holes 5 x 10 32 apart at 37 in the side.
        Exec("UPDATE Materiais SET A=48,B=9.5,C=3,D=37,E=32,G=3,H=35,I=5,J=10,K=12,L=10 WHERE Codigo='DOB1'")
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus','DOB1','INF','Dobradiça reta','ptabrir','','',5,2,10,'NENHUM',100,100,0,0,3.5,1.2)")
        Exec("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img) VALUES ('npA1','Porta lisa','0',0,'')")
        Exec("INSERT INTO ClientesN (Codigo,NomeEmpresa,NomeFantasia,CNPJ,Tipo) VALUES ('7','Maria Silva','Maria','123.456.789-00','F')")
        Exec("INSERT INTO Clientes_contatos VALUES ('7','Maria','Dona','1199-0000','','maria@exemplo.com')")
        Exec("INSERT INTO Clientes_enderecos VALUES ('7','Principal','Rua das Flores','10','casa','Centro','Campinas','SP','13000-000')")
        For Each p In {({"multiplicador", "2"}), ({"comissao", "5"}), ({"imposto", "10"}), ({"desconto", "10"}), ({"frete", "2"})}
            Exec("UPDATE Parametros SET Valor=@p1 WHERE Codigo=@p0", p)
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub Fim()
        conexao.Close()
        Threading.Thread.CurrentThread.CurrentCulture = cultura
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
    End Sub

    <SetUp>
    Public Sub Abrir()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        Dim f = Path.Combine(dados, "relatorios.dwg")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "relatorios.dwg"), f, True)
        doc = Application.DocumentManager.Open(f)
        doc.SetLispSymbol("mUser", "joana")
    End Sub

    <TearDown>
    Public Sub Fechar()
        doc.CloseAndDiscard()
        For Each nome In {"listapecas.txt", "listaoutros.txt", "acessorios.txt", "projetoatual.txt", "clienteatual.txt"}
            File.Delete(Path.Combine(pasta, nome))
        Next
        For Each nome In {"listasprojetos", "usinagem"}
            If Directory.Exists(Path.Combine(pasta, nome)) Then Directory.Delete(Path.Combine(pasta, nome), True)
        Next
    End Sub

    ''' <summary>NORC: the quote lists the two modules priced by hand (sheets of 2.75 x 1.83 at 300,
    ''' tape at 1.20/m, handle 12, two hinges at 5, multiplier 2; e.g. a side of 550 x 719 is 0.07858
    ''' sheet = 23.574, plus 0.55 m of tape), takes a client, its contact and address, a 5 % discount
    ''' and 10 km of freight, writes them into the drawing, prints and saves the order.</summary>
    <Test>
    Public Sub NorcOrcaEGravaOPedido()
        Dim dlg As New Dialogos
        Dim impresso As Integer
        dlg.Acoes("FrmAddCliente") = Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick()
        dlg.Acoes("FrmContatos") = Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick()
        dlg.Acoes("FrmEnderecos") = Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick()
        dlg.Acoes("FrmPrint") = Sub(f)
                                    impresso = Pagina(f)
                                    Ctl(Of Button)(f, "btnImprimir").PerformClick()
                                End Sub
        dlg.Acoes("DialogForm") = Sub(f) Todos(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
        Dim antes = UltimoTrabalho()
        dlg.Acoes("FrmAddPedido") = Sub(f) Ctl(Of Button)(f, "btnOkm").PerformClick()
        dlg.Acoes("FrmOrcamento") = Fechando(
            Sub(f)
                Dim orca = Ctl(Of DataGridView)(f, "DtvOrca")
                Assert.That(Linhas(orca).Select(Function(l) l.Split("|"c)(0) & " " & l.Split("|"c)(2) & " " & l.Split("|"c)(3)),
                            [Is].EqualTo({"balcao 1 236,72", "aereo 1 85,16"}))
                Assert.That(orca.Item(2, 0).Value, Does.Contain("- 1 Porta(s) em MDF Branco 18").And.Contain("- Puxador ponto").And.Contain("- Dobradiça reta"))
                Assert.That(Ctl(Of Control)(f, "LbTotal").Text, [Is].EqualTo("321,88"))
                Ctl(Of Button)(f, "btnCliente").PerformClick()
                Dim aba = Ctl(Of TabPage)(f, "TabPage2")
                CType(aba.Parent, TabControl).SelectedTab = aba
                Ctl(Of CheckBox)(f, "chkFaturamento").Checked = True
                Ctl(Of Button)(f, "btnEditEnd").PerformClick()
                Assert.That({Ctl(Of Control)(f, "LbNomeCliente").Text, Ctl(Of Control)(f, "LbTel").Text, Ctl(Of Control)(f, "LbEndereco").Text},
                            [Is].EqualTo({"Maria Silva", "1199-0000", "Rua das Flores | casa"}))
                Ctl(Of Button)(f, "BtnEditObs").PerformClick()
                Ctl(Of Control)(f, "TxtObs").Text = "Entrega em 30 dias"
                Ctl(Of Control)(f, "TxtDesconto").Text = "5"
                Ctl(Of Control)(f, "txtDistancia").Text = "10"
                ' 321,88 - 5 % (16,09) + 2,00/km x 10 km.
                Assert.That({Ctl(Of Control)(f, "LbDesconto").Text, Ctl(Of Control)(f, "LbValor").Text}, [Is].EqualTo({"16,09", "325,79"}))
                Ctl(Of Button)(f, "BtnSalvarObs").PerformClick()
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip1"), "ToolBtnImprimir")
                dlg.Respostas.Enqueue(DialogResult.Yes)
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip1"), "ToolBtnGerar")
            End Sub)
        Rodar(0, dlg)
        Assert.That(impresso, [Is].GreaterThan(100))
        Assert.That(UltimoTrabalho(), [Is].GreaterThan(antes))
        Assert.That(dlg.Mensagens, Has.Some.EqualTo("Pedido salvo com sucesso!"))
        Dim pedido = Ler("SELECT Pedido, Vendedor, Cliente, NomeCliente, Valor, Status, Obs FROM Pedidos WHERE NomeCliente='Maria Silva'")
        Assert.That(pedido.Select(Function(v) Trim(v.ToString)), [Is].EqualTo({"PD1", "joana", "7", "Maria Silva", "325,79", "Proposta", "Entrega em 30 dias"}))
        Assert.That({Info("pedido"), Info("cliente"), Info("frete"), Info("obs")}, [Is].EqualTo({"PD1", "7;Maria Silva;", "10;1;5", "Entrega em 30 dias"}))
    End Sub

    ''' <summary>RELM: the five report tabs filled from the pricing (materials 160,94 at cost; sale
    ''' 321,87; commission 5 % and tax 10 % of it), a tab printed, two tabs exported to CSV, and the
    ''' parts listing and the quote opened from the toolbar.</summary>
    <Test>
    Public Sub RelmMostraImprimeEExportaOsRelatorios()
        Dim dlg As New Dialogos
        Dim impresso As Integer
        dlg.Acoes("FrmTipoExport") = Sub(f) Ctl(Of Button)(f, "btnRelatorio").PerformClick()
        dlg.Acoes("FrmPrint") = Fechando(Sub(f) impresso = Pagina(f))
        Dim listagem As List(Of String) = Nothing
        dlg.Acoes("TelaListagem") = Fechando(Sub(f) listagem = Linhas(Ctl(Of DataGridView)(f, "DtvCorte")))
        dlg.Acoes("FrmOrcamento") = Fechando(Sub(f) Assert.That(Ctl(Of Control)(f, "LbTotal").Text, [Is].EqualTo("321,88")))
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f)
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvResumo")), [Is].EqualTo({"MDF18|MDF Branco 18|0,441|300,00|132,26|0|0,441",
                            "FITA1|Fita branca 22|5,560|1,20|6,67|3|5,560", "PUX1|Puxador ponto|1,000|12,00|12,00|9|1,000", "DOB1|Dobradiça reta|2,000|5,00|10,00|16|2,000"}))
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvMod")), [Is].EqualTo({"balcao|Balcao|domus|236,72|", "aereo|Aereo|domus|85,16|"}))
                Assert.That(Ctl(Of DataGridView)(f, "DtvListaPecas").Rows.Count, [Is].EqualTo(7))
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvCustos")), Has.Member("3|COM|Comissão|5 %|16,09").And.Member("5|IMP|Impostos|10 %|32,19"))
                Assert.That({"lbValorResumo", "lbValorServicos", "lbValorCApp", "lbTributos", "lbGanhoReal", "lbValorTotalCustos"}.Select(Function(n) Ctl(Of Label)(f, n).Text),
                            [Is].EqualTo({"R$ 160,94", "R$ 0,00", "R$ 321,87", "R$ 209,22", "R$ 112,65", "R$ 209,22"}))
                Dim barra = Ctl(Of ToolStrip)(f, "ToolStrip1")
                Clicar(barra, "ToolBtnImprimir")
                Clicar(barra, "ToolBtnExportar")
                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                Clicar(barra, "ToolBtnExportar")
                dlg.Acoes("FrmTipoExport") = Sub(t) Ctl(Of Button)(t, "btnPecas").PerformClick()
                Clicar(barra, "ToolBtnExportar")
                Clicar(barra, "ToolBtnOrcamento")
            End Sub)
        Rodar(1, dlg)
        Assert.That(impresso, [Is].GreaterThan(100))
        Dim pastaCsv = Path.Combine(pasta, "listasprojetos")
        Assert.That(File.ReadAllLines(Path.Combine(pastaCsv, "relatorios.dwg-Custo de Materiais.csv"))(0), [Is].EqualTo("MDF18;MDF Branco 18;0,441;300,00;132,26"))
        Assert.That(File.ReadAllLines(Path.Combine(pastaCsv, "relatorios.dwg-Detalhamento dos Módulos.csv")), Has.Member("balcao;DOB1;Dobradiça reta;2;(Unidades);10"))
        ' The parts listing counts the door block as the Peças tab does: 7 pieces, the door at its cut size.
        Assert.That(listagem, Has.Count.EqualTo(7).And.Member("1|Porta|MDF18|598|718|18|FITA1|FITA1|FITA1|FITA1|1|balcao"))
        ' The solids read after the door keep their thickness layer, as those before it; the door's row keeps its columns.
        Using tr = doc.Database.TransactionManager.StartTransaction()
            Assert.That(CType(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Solid3d).Select(Function(s) s.Layer).Distinct, Has.Exactly(1).Items)
        End Using
        Assert.That(File.ReadAllLines(Path.Combine(pasta, "listapecas.txt")), Has.Some.StartsWith("balcao,59.80,71.80,1.80,ptabrir_se,FRENTE$npA1,"))
    End Sub

    ''' <summary>RELM with a door edged in two tapes: the second tape is charged too and taken off
    ''' the door's cut size.</summary>
    <Test>
    Public Sub RelmCobraCadaFitaDaPorta()
        Dim dwg = doc.Name
        doc.CloseAndDiscard()
        File.WriteAllText(dwg, File.ReadAllText(dwg).Replace("ptabrir;MDF18;;;FITA1;FITA1;FITA1;FITA1;", "ptabrir;MDF18;;;FITA1;FITA2;FITA1;FITA1;"))
        doc = Application.DocumentManager.Open(dwg)
        Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Desp,Base,Altura,Espessura,Veio,ModCalc,Img) VALUES ('FITA2','Fita preta 22','1',3,60,0,50000,22,1,0,0,'')")
        Dim dlg As New Dialogos
        Dim resumo As List(Of String) = Nothing
        dlg.Acoes("FrmRelatorios") = Fechando(Sub(f) resumo = Linhas(Ctl(Of DataGridView)(f, "DtvResumo")))
        Try
            Rodar(1, dlg)
        Finally
            Exec("DELETE FROM Materiais WHERE Codigo='FITA2'")
        End Try
        Assert.That(resumo, Has.Some.StartsWith("FITA2|Fita preta 22|"))
        Assert.That(File.ReadAllLines(Path.Combine(pasta, "listapecas.txt")), Has.Some.StartsWith("balcao,59.80,71.80,1.80,ptabrir_se,"))
    End Sub

    ''' <summary>RELM, the modules report printed with all its components: page 1 shows a price
    ''' line for every component the modules export lists, the first of each module included, and
    ''' each module's total; a long piece name stays out of the price column (no band there taller
    ''' than a line).</summary>
    <Test>
    Public Sub RelmImprimeTodosOsComponentesDosModulos()
        Dim dwg = doc.Name
        doc.CloseAndDiscard()
        File.WriteAllText(dwg, File.ReadAllText(dwg).Replace("0;Lateral direita;0", "0;Lateral direita com furos para as dobradiças do puxador e dos suportes da prateleira;0"))
        doc = Application.DocumentManager.Open(dwg)
        Dim dlg As New Dialogos
        Dim faixas, maior As Integer
        Dim csv As String() = Nothing
        Dim pd As Printing.PrintDocument = Nothing
        dlg.Acoes("FrmTipoExport") = Sub(f) Ctl(Of Button)(f, "btnRelatorio").PerformClick()
        dlg.Acoes("FrmPrint") = Fechando(Sub(f) pd = Ctl(Of PrintPreviewControl)(f, "PrintPreviewControl1").Document)
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f)
                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                dlg.Respostas.Enqueue(DialogResult.Yes)
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip1"), "ToolBtnImprimir")
                ' Page 1 as the printer gets it, once the preview is closed and the screen has
                ' set its counters back.
                Using bmp As New Bitmap(850, 1100), g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    Dim args As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                    GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pd, {args})
                    ' Text bands (3 pixel rows or more) in the price column, between the page's
                    ' heading and its footer.
                    Dim alto = 0
                    For y = 100 To 1000
                        Dim tinta = False
                        For x = 722 To 750
                            If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then tinta = True
                        Next
                        If tinta Then
                            alto += 1
                            maior = Math.Max(maior, alto)
                        Else
                            If alto >= 3 Then faixas += 1
                            alto = 0
                        End If
                    Next
                End Using
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip1"), "ToolBtnExportar")
                csv = File.ReadAllLines(Path.Combine(pasta, "listasprojetos", "relatorios.dwg-Detalhamento dos Módulos.csv"))
            End Sub)
        Rodar(1, dlg)
        ' A line per exported component and a total per module (balcao, aereo).
        Assert.That(faixas, [Is].EqualTo(csv.Length + 2), String.Join(" / ", dlg.Mensagens))
        Assert.That(maior, [Is].LessThan(15))
    End Sub

    ''' <summary>USI: with machining charged, the door's two hinges are drilled into the door (cup and
    ''' screws) and into the left side (mounting plate); the screen steps through both pieces,
    ''' prints the drilling plans and exports the .dcc file.</summary>
    <Test>
    Public Sub UsiMostraImprimeEExportaAsUsinagens()
        Exec("UPDATE Parametros SET Valor='1' WHERE Codigo='cobrarsusinagem'")
        Dim dlg As New Dialogos
        Dim impresso As Integer
        Dim dcc = Path.Combine(dados, "relatorios.dcc")
        dlg.Acoes("FrmPrint") = Fechando(Sub(f) impresso = Pagina(f))
        dlg.Acoes("DialogForm") = Sub(f)
                                      Todos(f).OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".dcc")).Text = dcc
                                      Todos(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                  End Sub
        dlg.Acoes("FrmUsinagens") = Fechando(
            Sub(f)
                Dim barra = Ctl(Of ToolStrip)(f, "ToolStrip3")
                Assert.That(CType(barra.Items("CbModulos"), ToolStripComboBox).Items.Cast(Of Object), [Is].EqualTo({"balcao"}))
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvUsinagens")), [Is].EqualTo({"Furo|0|X=37  Y=116  Diam=5  Prof=10", "Furo|0|X=37  Y=84  Diam=5  Prof=10",
                                                                                          "Furo|0|X=37  Y=634  Diam=5  Prof=10", "Furo|0|X=37  Y=602  Diam=5  Prof=10"}))
                Clicar(barra, "btnProxima")
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvUsinagens")), Has.Member("Furo|1|X=577,5  Y=100  Diam=35  Prof=12").And.Member("Furo|1|X=568  Y=642  Diam=3  Prof=10"))
                dlg.Respostas.Enqueue(DialogResult.Yes)
                Clicar(barra, "btnPrintPlanos")
                Clicar(barra, "btnExport")
            End Sub)
        Try
            Rodar(2, dlg)
        Finally
            Exec("UPDATE Parametros SET Valor='0' WHERE Codigo='cobrarsusinagem'")
        End Try
        Assert.That(impresso, [Is].GreaterThan(100))
        Assert.That(File.ReadAllText(Path.Combine(pasta, "usinagem", "balcao-Porta-3.txt")), Does.StartWith("PEÇA" & vbLf & "598" & vbLf & "718"))
        Assert.That(File.ReadAllText(dcc), Does.Contain("[LISTAUSI]"))
    End Sub

    ''' <summary>USI, three pins (Tipo 18) along the door's left edge into a side standing beside
    ''' it, 50 from the bottom and 100 from the top: the middle pin is at 50 + (718 - 150) / 2 = 334
    ''' in the side as in the door.</summary>
    <Test>
    Public Sub UsiFuraOPinoDoMeioNaAlturaDaPeca()
        Dim dwg = doc.Name
        doc.CloseAndDiscard()
        File.WriteAllText(dwg, File.ReadAllText(dwg).Replace("group balcao description=Balcao members=1A0,1A1,1A2,1A3",
            "solid #1A9 min=-1.8,-55,0 max=0,0,72 layer=""CAIXA$1.8""" & vbLf & "  xdata DOMUS 1000=""lateral;balcao;MDF18;;;FITA1;;;;0;domus;0;0;0;Lateral extra;0""" & vbLf &
            "  xdata tipoaju 1000=domus" & vbLf & "group balcao description=Balcao members=1A0,1A1,1A2,1A3,1A9"))
        doc = Application.DocumentManager.Open(dwg)
        ' The pin's holes: 8 x 10 in the door (A, C), 8 x 12 in the side (D, E).
        Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Desp,Veio,ModCalc,Img,A,B,C,D,E) VALUES ('PINO1','Pino 8','1',18,1,0,0,0,'',8,0,10,8,12)")
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus','PINO1','INF','Pino 8','ptabrir','','',1,3,3,'SOMENTE ESQUERDA',50,100,0,0,0,0)")
        Exec("UPDATE Parametros SET Valor='1' WHERE Codigo='cobrarsusinagem'")
        Try
            Rodar(2, New Dialogos)
        Finally
            Exec("UPDATE Parametros SET Valor='0' WHERE Codigo='cobrarsusinagem'")
            Exec("DELETE FROM OutrosEscolhidosTabelas WHERE Codigo='PINO1'")
            Exec("DELETE FROM Materiais WHERE Codigo='PINO1'")
        End Try
        ' The heights of the 8 mm holes in a piece's file (FURO, face, x, y, diam, prof, FIMFURO).
        Dim alturas = Function(arquivo As String)
                          Dim ls = File.ReadAllLines(Path.Combine(pasta, "usinagem", arquivo))
                          Return Enumerable.Range(0, ls.Length - 4).Where(Function(k) ls(k) = "FURO" AndAlso ls(k + 4) = "8").Select(Function(k) ls(k + 3)).ToList
                      End Function
        Assert.That(alturas("balcao-Porta-3.txt"), [Is].EqualTo({"50", "334", "618"}))
        Assert.That(alturas("balcao-Lateral extra-4.txt"), [Is].EqualTo({"50", "334", "618"}))
    End Sub

    ''' <summary>USI, the drilling plans of all modules as the printer gets them: the door's and the
    ''' side's plans fill one page, and no empty page follows the last plan.</summary>
    <Test>
    Public Sub UsiImprimeOsPlanosSemPaginaVazia()
        Exec("UPDATE Parametros SET Valor='1' WHERE Codigo='cobrarsusinagem'")
        Dim dlg As New Dialogos
        Dim pd As Printing.PrintDocument = Nothing
        Dim paginas As Integer = 0
        dlg.Acoes("FrmPrint") = Fechando(Sub(f) pd = Ctl(Of PrintPreviewControl)(f, "PrintPreviewControl1").Document)
        dlg.Acoes("FrmUsinagens") = Fechando(
            Sub(f)
                dlg.Respostas.Enqueue(DialogResult.Yes)
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip3"), "btnPrintPlanos")
                ' Once the preview is closed, the screen has set its counters back.
                Using bmp As New Bitmap(850, 1100), g = Graphics.FromImage(bmp)
                    Dim args As Printing.PrintPageEventArgs
                    Do
                        args = New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                        GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pd, {args})
                        paginas += 1
                    Loop While args.HasMorePages AndAlso paginas < 5
                End Using
            End Sub)
        Try
            Rodar(2, dlg)
        Finally
            Exec("UPDATE Parametros SET Valor='0' WHERE Codigo='cobrarsusinagem'")
        End Try
        Assert.That(paginas, [Is].EqualTo(1), String.Join(" / ", dlg.Mensagens))
    End Sub

    ''' <summary>Sheets bought whole (ModCalc 1): the 0,441 sheet used is charged as 1; the extra
    ''' 0,559 x 300 = 167,74 goes into the material's cost and, half each, into the two modules.</summary>
    <Test>
    Public Sub ChapaInteiraCobraASobra()
        Exec("UPDATE Materiais SET ModCalc=1 WHERE Codigo='MDF18'")
        Dim dlg As New Dialogos
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f)
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvResumo"))(0), [Is].EqualTo("MDF18|MDF Branco 18|1,000|300,00|300,00|0|0,441"))
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvMod")), [Is].EqualTo({"balcao|Balcao|domus|320,58|", "aereo|Aereo|domus|169,02|"}))
                Assert.That({"lbValorResumo", "lbValorCApp"}.Select(Function(n) Ctl(Of Label)(f, n).Text), [Is].EqualTo({"R$ 328,67", "R$ 489,61"}))
            End Sub)
        Try
            Rodar(1, dlg)
        Finally
            Exec("UPDATE Materiais SET ModCalc=0 WHERE Codigo='MDF18'")
        End Try
    End Sub

    ''' <summary>RELM on a drawing that also holds a plain text "cliente" (no order data in it): the
    ''' text is passed over and both modules are priced as without it.</summary>
    <Test>
    Public Sub RelmPassaPorTextoClienteSemDados()
        Using tr = doc.Database.TransactionManager.StartTransaction()
            Dim espaco = CType(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
            Dim texto As New DBText With {.TextString = "cliente"}
            espaco.AppendEntity(texto)
            tr.AddNewlyCreatedDBObject(texto, True)
            tr.Commit()
        End Using
        Dim dlg As New Dialogos
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f) Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvMod")), [Is].EqualTo({"balcao|Balcao|domus|236,72|", "aereo|Aereo|domus|85,16|"})))
        Rodar(1, dlg)
        Assert.That(dlg.Mensagens, Has.None.StartsWith("Atualizando"))
    End Sub

    ''' <summary>RELM with cutting charged (2,00 a cut, trims free): the optimiser plans the 7 pieces
    ''' (each of quantity 1 but the two alike sides) on 1 sheet, the base at its own size in the
    ''' sides' strip, and each piece is charged the cuts of its part's first placed piece: 2 each but
    ''' the piece that ends its strip (1) = 13 cuts, 26,00; 2,54 m for a side, 1,27 for the base, ...
    ''' = 11,98 m. The plans open from the toolbar.</summary>
    <Test>
    Public Sub RelmComCorteAbreOsPlanos()
        ' The balcao's two sides made alike, so their parts merge into one entry of quantity 2.
        Dim dwg = doc.Name
        doc.CloseAndDiscard()
        File.WriteAllText(dwg, File.ReadAllText(dwg).Replace("balcao;MDF18;;;FITA1;;;;0;domus;0;0;0;Lateral direita", "balcao;MDF18;;;FITA1;;;;0;domus;0;0;0;Lateral esquerda"))
        doc = Application.DocumentManager.Open(dwg)
        For Each p In {({"cobrarscorte", "1"}), ({"valorscorte", "2"})}
            Exec("UPDATE Parametros SET Valor=@p1 WHERE Codigo=@p0", p)
        Next
        Dim dlg As New Dialogos
        Dim plano As String = Nothing
        dlg.Acoes("FrmPreview") = Fechando(Sub(f) plano = Ctl(Of Label)(f, "lbNroPlano").Text)
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f)
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvServicos"))(0), [Is].EqualTo("SCOR|Serviço de Corte das chapas, perfis e tubos|13,000|2,00|26,00|0|11,980"))
                Clicar(Ctl(Of ToolStrip)(f, "ToolStrip1"), "ToolBtnPlanos")
            End Sub)
        Try
            Rodar(1, dlg)
        Finally
            Exec("UPDATE Parametros SET Valor='0' WHERE Codigo IN ('cobrarscorte', 'valorscorte')")
        End Try
        StringAssert.StartsWith("1 de 1", plano)
    End Sub

    ''' <summary>Gluing charged by the metre (0,50/m): the service costs 5,56 m x 0,50 = 2,78 and each
    ''' edge adds its own length to the piece; the tape's glue (a related material of type 23, 0,25
    ''' kg/m² at 40) adds 0,022 m x 5,56 m x 0,25 x 40 = 1,22. Both go into the sale at the
    ''' multiplier 2: 321,87 + 2 x (2,78 + 1,22) = 329,88.</summary>
    <Test>
    Public Sub ColagemCobraOServicoEACola()
        Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Desp,Veio,ModCalc,Img) VALUES ('COLA1','Cola PVA','1',23,40,0,0,0,'')")
        Exec("INSERT INTO MateriaisRelacoes VALUES (1,'FITA1','COLA1',0.25)")
        For Each p In {({"cobrarscolagem", "1"}), ({"valorscolagem", "0,5"})}
            Exec("UPDATE Parametros SET Valor=@p1 WHERE Codigo=@p0", p)
        Next
        Dim dlg As New Dialogos
        dlg.Acoes("FrmRelatorios") = Fechando(
            Sub(f)
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvServicos"))(1), [Is].EqualTo("SCOL|Serviço de Colagem das fitas de bordas|5,560|0,50|2,78|1|10,000"))
                Assert.That(Linhas(Ctl(Of DataGridView)(f, "DtvResumo")), Has.Member("COLA1|Cola PVA|0,031|40,00|1,22|23|0,031"))
                Assert.That({"lbValorResumo", "lbValorServicos", "lbValorCApp"}.Select(Function(n) Ctl(Of Label)(f, n).Text), [Is].EqualTo({"R$ 162,16", "R$ 2,78", "R$ 329,88"}))
            End Sub)
        Try
            Rodar(1, dlg)
        Finally
            Exec("UPDATE Parametros SET Valor='0' WHERE Codigo='cobrarscolagem'")
            Exec("DELETE FROM MateriaisRelacoes")
            Exec("DELETE FROM Materiais WHERE Codigo='COLA1'")
        End Try
    End Sub

    ''' <summary>A handle and a hinge each related to the other: both are loaded once and the
    ''' pricing ends.</summary>
    <Test>
    Public Sub RelacaoMutuaCarregaCadaMaterialUmaVez()
        Exec("INSERT INTO MateriaisRelacoes VALUES (1,'PUX1','DOB1',1)")
        Exec("INSERT INTO MateriaisRelacoes VALUES (2,'DOB1','PUX1',1)")
        Dim dlg As New Dialogos
        Dim resumo As List(Of String) = Nothing
        dlg.Acoes("FrmRelatorios") = Fechando(Sub(f) resumo = Linhas(Ctl(Of DataGridView)(f, "DtvResumo")))
        Try
            Rodar(1, dlg)
        Finally
            Exec("DELETE FROM MateriaisRelacoes")
        End Try
        Assert.That(resumo.Select(Function(l) l.Split("|"c)(0)), [Is].EqualTo({"MDF18", "FITA1", "PUX1", "DOB1"}))
    End Sub

End Class
