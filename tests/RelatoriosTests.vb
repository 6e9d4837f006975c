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

    ''' <summary>Acts on each modal form as it shows (by type name); message boxes are answered from
    ''' Respostas (else OK) and their texts kept in Mensagens; other forms are cancelled. After a
    ''' minute every open form is closed, so a test never hangs.</summary>
    Private Class Dialogos
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of Form))
        Public ReadOnly Respostas As New Queue(Of DialogResult)
        Public ReadOnly Mensagens As New List(Of String)
        Private WithEvents tm As New Timer With {.Interval = 100}
        Private ReadOnly inicio As Date = Now
        Public Sub New()
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" AndAlso Not TypeOf f Is Carregando Then
                    f.Tag = "visto"
                    Dim acao As Action(Of Form) = Nothing
                    Dim texto = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If texto IsNot Nothing Then
                        Mensagens.Add(CStr(texto.GetValue(f)))
                        Console.WriteLine("[msgbox] " & CStr(texto.GetValue(f)))
                        f.DialogResult = If(Respostas.Count > 0, Respostas.Dequeue(), DialogResult.OK)
                    ElseIf Acoes.TryGetValue(f.GetType.Name, acao) Then
                        f.BeginInvoke(acao, f)
                    Else
                        Console.WriteLine("[form] " & f.GetType.Name)
                        f.DialogResult = DialogResult.Cancel
                    End If
                    Exit For
                End If
            Next
            If (Now - inicio).TotalSeconds > 60 Then
                For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
                    f.Close()
                Next
            End If
        End Sub
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    ''' <summary>An action on a screen that then closes it.</summary>
    Private Shared Function Fechando(acao As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   Try
                       acao(f)
                   Catch ex As Exception
                       Console.WriteLine(ex.ToString)
                   Finally
                       f.Close()
                   End Try
               End Sub
    End Function

    Private Shared Function Ctl(Of T As Control)(f As Control, nome As String) As T
        Return CType(f.Controls.Find(nome, True)(0), T)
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
        form.ShowDialog()
        dlg.Parar()
    End Sub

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
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Desp,Base,Altura,Espessura) VALUES (@p0,@p1,'1',@p2,@p3,0,@p4,@p5,@p6)", m)
        Next
        ' The hinge's drilling (mm): cup 35 x 12 at 3 from the edge, screws 3 x 10 48 apart, plate
        ' holes 5 x 10 32 apart at 37 in the side.
        Exec("UPDATE Materiais SET A=48,B=9.5,C=3,D=37,E=32,G=3,H=35,I=5,J=10,K=12,L=10 WHERE Codigo='DOB1'")
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus','DOB1','INF','Dobradiça reta','ptabrir','','',5,2,10,'NENHUM',100,100,0,0,3.5,1.2)")
        Exec("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img) VALUES ('npA1','Porta lisa','0',0,'')")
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
    End Sub

    <Test>
    Public Sub RelmExplora()
        Dim dlg As New Dialogos
        dlg.Acoes("FrmPrint") = Fechando(Sub(f)
                                             Dim ppc = Ctl(Of PrintPreviewControl)(f, "PrintPreviewControl1")
                                             For Each fi In GetType(PrintPreviewControl).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                 Console.WriteLine("   ppc." & fi.Name & " = " & If(fi.GetValue(ppc), "").ToString)
                                             Next
                                         End Sub)
        dlg.Acoes("FrmTipoExport") = Sub(f) Ctl(Of Button)(f, "btnRelatorio").PerformClick()
        dlg.Acoes("FrmRelatorios") = Fechando(Sub(f)
                                                  For Each n In {"DtvResumo", "DtvServicos", "DtvMod", "DtvModulos", "DtvListaPecas", "DtvCustos"}
                                                      Console.WriteLine(n & ":" & vbLf & "   " & String.Join(vbLf & "   ", Linhas(Ctl(Of DataGridView)(f, n))))
                                                  Next
                                                  For Each n In {"lbValorResumo", "lbValorServicos", "lbValorCApp", "lbDescontoMax", "LbDescontoProjeto", "lbLiquido", "LbFrete", "lbTributos", "lbGanhoPercent", "lbGanhoReal", "lbTotal", "lbValorTotalCustos"}
                                                      Console.WriteLine(n & " = " & Ctl(Of Label)(f, n).Text)
                                                  Next
                                                  CType(Ctl(Of ToolStrip)(f, "ToolStrip1").Items("ToolBtnImprimir"), ToolStripButton).PerformClick()
                                                  CType(Ctl(Of ToolStrip)(f, "ToolStrip1").Items("ToolBtnExportar"), ToolStripButton).PerformClick()
                                              End Sub)
        Rodar(1, dlg)
    End Sub

    <Test>
    Public Sub UsiExplora()
        Exec("UPDATE Parametros SET Valor='1' WHERE Codigo='cobrarsusinagem'")
        Dim dlg As New Dialogos
        dlg.Acoes("FrmUsinagens") = Fechando(Sub(f)
                                                 Dim cb = CType(Ctl(Of ToolStrip)(f, "ToolStrip3").Items("CbModulos"), ToolStripComboBox)
                                                 Console.WriteLine("modulos: " & String.Join(",", cb.Items.Cast(Of Object)))
                                                 For Each n In {"DtvUsinagens"}
                                                     Console.WriteLine(n & ":" & vbLf & "   " & String.Join(vbLf & "   ", Linhas(Ctl(Of DataGridView)(f, n))))
                                                 Next
                                             End Sub)
        Rodar(2, dlg)
        Exec("UPDATE Parametros SET Valor='0' WHERE Codigo='cobrarsusinagem'")
        For Each a In Directory.GetFiles(Path.Combine(pasta, "usinagem"))
            Console.WriteLine(a & ": " & String.Join(" ", File.ReadAllLines(a)))
        Next
    End Sub

End Class
