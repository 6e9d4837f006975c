Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' The small programs: the parts-list exporters 013 and 021 (CutPlanning) and 014 (Corte Certo),
''' which read clienteatual.txt, projetoatual.txt and exportar.txt from the program folder, and the
''' catalogue tools 016 ResDb, 001 FrmAtualizaCorte, 017 Atualiza and 002 FrmAtualizaLepton, on a
''' database of their own. Each runs in a folder of its own that stands in for drive C.
''' </summary>
<TestFixture>
Public Class ProgramasTests

    Private pasta As String
    Private cwdAntes As String
    Private dadosAntes As String
    Private ReadOnly arquivosPrograma As String() = {"clienteatual.txt", "projetoatual.txt", "exportar.txt", "logRestore.txt"}

    ''' <summary>Answers each message box as it opens (OK, or the given answers in order) and keeps its text.</summary>
    Private Class Respostas
        Public ReadOnly Textos As New List(Of String)
        Private ReadOnly fila As New Queue(Of DialogResult)
        Private WithEvents tm As New Timer With {.Interval = 100}
        Public Sub New(ParamArray r() As DialogResult)
            For Each x In r : fila.Enqueue(x) : Next
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Textos.Add(TextoDe(f))
                    f.DialogResult = If(fila.Count > 0, fila.Dequeue, DialogResult.OK)
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>Mono's message box draws its text: it is kept in a field of the form.</summary>
        Private Shared Function TextoDe(f As Form) As String
            Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Return If(campo Is Nothing, "", CStr(campo.GetValue(f)))
        End Function
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    Private Shared Function PastaPrograma() As String
        Return New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
    End Function

    ''' <summary>A form of a program assembly by name (013 and 021 both hold Orcamento.DadosGeraisCP).</summary>
    Private Shared Function Tela(tipo As String) As Form
        Return CType(Activator.CreateInstance(Type.GetType(tipo, True)), Form)
    End Function

    Private Const Produto As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Private Const Cadastro As String = "Provider=Microsoft.ACE.OleDb.12.0; Data Source=C:\Program Files (x86)\DomusCADC\cadastro.mdb"
    Private Const Lepton As String = "Provider=Microsoft.ACE.OleDb.12.0; Data Source=C:\leptonfull\LEPTON.MDB"

    ''' <summary>Runs the statements; a SELECT gives its rows as "a|b|c" lines (values trimmed).</summary>
    Private Shared Function Sql(cs As String, ParamArray q() As String) As List(Of String)
        Dim r As New List(Of String)
        Using cn = If(cs.StartsWith("Provider"), CType(New OleDbConnection(cs), Common.DbConnection), New SqlConnection(cs))
            cn.Open()
            For Each texto In q
                Using cmd = cn.CreateCommand()
                    cmd.CommandText = texto
                    If Not texto.StartsWith("SELECT") Then cmd.ExecuteNonQuery() : Continue For
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            r.Add(String.Join("|", Enumerable.Range(0, rd.FieldCount).Select(Function(i) Convert.ToString(rd.GetValue(i), Globalization.CultureInfo.InvariantCulture).Trim())))
                        End While
                    End Using
                End Using
            Next
        End Using
        Return r
    End Function

    ''' <summary>Sheets (one with grain), bands (one with no description) and a covering.</summary>
    Private Shared Sub Materiais()
        Sql(Produto, "INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Veio) VALUES ('MDF18','MDF Branco 18mm',2750,1840,18,189.9,0)",
            "INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Veio) VALUES ('MDP15','MDP Carvalho 15mm',2750,1850,15,149.5,1)",
            "INSERT INTO Fitas (Codigo,Descricao,Largura,Espessura,Preco) VALUES ('FB22','Fita branca 22',22,0.45,1.2)",
            "INSERT INTO Fitas (Codigo,Descricao,Largura,Espessura,Preco) VALUES ('FC22',NULL,22,1,2.5)",
            "INSERT INTO Revestimento (Codigo,Descricao,Base,Altura,Preco,Veio) VALUES ('LAM01','Laminado nogueira',3080,1250,320,1)")
    End Sub

    ''' <summary>The copy programs start on a timer and close themselves when done.</summary>
    Private Shared Sub EsperarFechar(f As Form)
        Dim fim = Date.Now.AddSeconds(30)
        While Not f.IsDisposed AndAlso Date.Now < fim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.That(f.IsDisposed, "a janela não se fechou")
    End Sub

    ''' <summary>001 FrmAtualizaCorte run to its close over the catalogue the stand-in lays out; the
    ''' messages it showed.</summary>
    Private Shared Function AtualizaCorte() As Respostas
        Sql(Cadastro, "SELECT Codigo FROM materiais")
        Dim r As New Respostas()
        Dim f = Tela("Orcamento.FrmAtualizaCorte, AtualizaCorte")
        f.Show()
        EsperarFechar(f)
        r.Parar()
        Return r
    End Function

    Private Shared Sub Clicar(f As Form, botao As String)
        CType(f.Controls.Find(botao, True)(0), Button).PerformClick()
    End Sub

    Private Shared Sub Entradas(exportar As String)
        File.WriteAllText(Path.Combine(PastaPrograma(), "clienteatual.txt"), "Maria Souza;Rua das Flores 10" & vbCrLf)
        File.WriteAllText(Path.Combine(PastaPrograma(), "projetoatual.txt"), "Cozinha.dwg")
        File.WriteAllText(Path.Combine(PastaPrograma(), "exportar.txt"), exportar.Replace("|", vbTab))
    End Sub

    <SetUp>
    Public Sub Preparar()
        pasta = Path.Combine(Path.GetTempPath(), "programas-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pasta)
        cwdAntes = Environment.CurrentDirectory
        Environment.CurrentDirectory = pasta
        dadosAntes = Environment.GetEnvironmentVariable("ORCAMENTO_DATA")
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
    End Sub

    <TearDown>
    Public Sub Limpar()
        Environment.CurrentDirectory = cwdAntes
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dadosAntes)
        For Each e In arquivosPrograma
            File.Delete(Path.Combine(PastaPrograma(), e))
        Next
        Try
            Directory.Delete(pasta, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Const Pecas As String = "1|Lateral|560|MDF-18|CAVILHA|1|F1|F1||F2" & vbCrLf &
                                   "2|Prateleira|540|MDF-15|NENHUM|1||F1||" & vbCrLf

    <Test>
    Public Sub ExportarListas013GravaCutPlanFile()
        Entradas(Pecas)
        Dim f = Tela("Orcamento.DadosGeraisCP, ExportarListas")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(File.ReadAllLines("C:/CutPlanningFiles/CutPlanFile.txt"), [Is].EqualTo({
            "18;MDF-18;Lateral;560;1;MDF;;F2;F1;F1;CAVILHA;Maria Souza;Cozinha.dwg",
            "15;MDF-15;Prateleira;540;2;MDF;;;F1;;NENHUM;Maria Souza;Cozinha.dwg"}))
        Assert.That(f.IsDisposed)
    End Sub

    <Test>
    Public Sub ExportarListas013SemPecasMantemArquivoAnterior()
        ' An empty list exports nothing: the file of an earlier export stays as it was.
        Directory.CreateDirectory("C:/CutPlanningFiles")
        File.WriteAllText("C:/CutPlanningFiles/CutPlanFile.txt", "18;MDF-18;Lateral;560;1;MDF;;F2;F1;F1;CAVILHA;Maria Souza;Cozinha.dwg" & vbCrLf)
        Entradas("")
        Dim f = Tela("Orcamento.DadosGeraisCP, ExportarListas")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(r.Textos.Single, Does.Contain("Não há peças para exportar!"))
        Assert.That(File.ReadAllLines("C:/CutPlanningFiles/CutPlanFile.txt"), [Is].EqualTo({"18;MDF-18;Lateral;560;1;MDF;;F2;F1;F1;CAVILHA;Maria Souza;Cozinha.dwg"}))
        f.Close()
    End Sub

    <Test>
    Public Sub ExportarListasCP021LePecasEGravaArquivoDoProjeto()
        Entradas(Pecas)
        Dim f = Tela("Orcamento.DadosGeraisCP, ExportarListasCP")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(File.ReadAllLines("C:/CutPlanningFiles/Cozinha.txt"), [Is].EqualTo({
            "Maria Souza;Cozinha.dwg",
            "18;MDF-18;Lateral;560;1;MDF;;F2;F1;F1;CAVILHA;Maria Souza;Cozinha.dwg",
            "15;MDF-15;Prateleira;540;2;MDF;;;F1;;NENHUM;Maria Souza;Cozinha.dwg"}))
    End Sub

    <Test>
    Public Sub ExportarListasCP021ExtensaoMaiusculaViraTxt()
        ' A drawing named in capitals still gives the project's text file, not a file named .DWG.
        Entradas(Pecas)
        File.WriteAllText(Path.Combine(PastaPrograma(), "projetoatual.txt"), "COZINHA.DWG" & vbCrLf)
        Dim f = Tela("Orcamento.DadosGeraisCP, ExportarListasCP")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(Directory.GetFiles("C:/CutPlanningFiles").Select(Function(a) Path.GetFileName(a)), [Is].EqualTo({"COZINHA.txt"}))
    End Sub

    <Test>
    Public Sub ExportarListasCP021SemPecaCompletaNaoExporta()
        ' A line of fewer than ten fields is no part; with none, no file is written.
        Entradas("1|Lateral|560" & vbCrLf)
        Dim f = Tela("Orcamento.DadosGeraisCP, ExportarListasCP")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(r.Textos.Single, Does.Contain("Não há peças para exportar!"))
        Assert.That(File.Exists("C:/CutPlanningFiles/Cozinha.txt"), [Is].False)
        f.Close()
    End Sub

    <Test>
    Public Sub ExportCorteCerto014SomaPecasIguais()
        ' Rows 1 and 3 differ only in quantity and batch: one line of 5. Row 2 differs in width.
        Entradas("2|720|560|MDF18|P01|1|F1|F1||" & vbCrLf &
                 "1|720|300,5|MDF18|P01|1|||F2|" & vbCrLf &
                 "3|720|560|MDF18|P01|2|F1|F1||" & vbCrLf)
        ' The project name as 023's LNV writes it, with a line end: no line end in the label.
        File.WriteAllText(Path.Combine(PastaPrograma(), "projetoatual.txt"), "Cozinha.dwg" & vbCrLf)
        Dim f = Tela("ExportCorteCerto.frmGravaLepton, ExportCorteCerto")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Dim rotulo As String = "MDF18||Maria Souza|Cozinha.dwg" & New String("|"c, 19)
        Dim vazios As String = New String(CChar(vbTab), 8)
        Assert.That(File.ReadAllLines("C:/CorteCerto_Files/Cozinha.dat"), [Is].EqualTo({
            "P01" & vbTab & "5" & vbTab & "720" & vbTab & "560" & vbTab & rotulo & vbTab & "1" & vbTab & "F1" & vbTab & "F1" & vbTab & vbTab & vazios,
            "P01" & vbTab & "1" & vbTab & "720" & vbTab & "300.5" & vbTab & rotulo & vbTab & "1" & vbTab & vbTab & vbTab & "F2" & vbTab & vazios}))
    End Sub

    <Test>
    Public Sub ExportCorteCerto014SemPecasMantemArquivoAnterior()
        ' An empty list exports nothing: the project's file of an earlier export stays as it was.
        Directory.CreateDirectory("C:/CorteCerto_Files")
        File.WriteAllText("C:/CorteCerto_Files/Cozinha.dat", "P01" & vbTab & "5" & vbCrLf)
        Entradas("")
        Dim f = Tela("ExportCorteCerto.frmGravaLepton, ExportCorteCerto")
        f.Show()
        Dim r As New Respostas()
        Clicar(f, "btnGravar")
        r.Parar()
        Assert.That(r.Textos.Single, Does.Contain("Não há peças para exportar!"))
        Assert.That(File.ReadAllText("C:/CorteCerto_Files/Cozinha.dat"), [Is].EqualTo("P01" & vbTab & "5" & vbCrLf))
        f.Close()
    End Sub

    <Test>
    Public Sub AtualizaCorte001CopiaChapasEFitasParaCadastro()
        Materiais()
        ' The catalogue (laid out by the stand-in) already holds MDF18: it is updated.
        Sql(Cadastro, "INSERT INTO materiais (Codigo,Descricao,Categoria,Preco) VALUES ('MDF18','antigo','Chapa',1)")
        Dim f = Tela("Orcamento.FrmAtualizaCorte, AtualizaCorte")
        f.Show()
        EsperarFechar(f)
        Assert.That(Sql(Cadastro, "SELECT Codigo,Descricao,Categoria,Unidade,Preco,Parametro1,Parametro2,Parametro3,Veio,MinBase FROM materiais ORDER BY Codigo"), [Is].EqualTo({
            "FB22|Fita branca 22|Fita|ml|1.2|100|0|0.45|False|0",
            "FC22||Fita|ml|2.5|100|0|1|False|0",
            "MDF18|MDF Branco 18mm|Chapa|m2|189.9|2750|1840|18|False|300",
            "MDP15|MDP Carvalho 15mm|Chapa|m2|149.5|2750|1850|15|True|300"}))
    End Sub

    ''' <summary>A sheet with no grain and a band with no price or thickness are copied with zeros, and
    ''' the rows after them are copied too.</summary>
    <Test>
    Public Sub AtualizaCorte001LinhasSemValoresNaoParamACopia()
        Sql(Produto, "INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco) VALUES ('MDF06','MDF Cru 6mm',2750,1840,6,59.9)",
            "INSERT INTO Fitas (Codigo,Descricao) VALUES ('FA10','Fita sem preço')")
        Materiais()
        Dim r = AtualizaCorte()
        Assert.That(r.Textos, [Is].Empty)
        Assert.That(Sql(Cadastro, "SELECT Codigo,Preco,Parametro3,Veio FROM materiais ORDER BY Codigo"), [Is].EqualTo({
            "FA10|0|0|False", "FB22|1.2|0.45|False", "FC22|2.5|1|False", "MDF06|59.9|6|False", "MDF18|189.9|18|False", "MDP15|149.5|15|True"}))
    End Sub

    <Test>
    Public Sub AtualizaCorte001SemTabelaDeFitasAvisaEFecha()
        ' A database without the Fitas table: the failed read is shown, and the program still closes.
        Sql(Produto, "DROP TABLE Fitas")
        Dim r = AtualizaCorte()
        Assert.That(r.Textos.Single, Does.Contain("Fitas"))
    End Sub

    <Test>
    Public Sub Atualiza017CopiaChapasRevestimentosEFitas()
        Materiais()
        Sql(Cadastro, "INSERT INTO materiais (Codigo,Descricao,Categoria,Preco) VALUES ('MDF18','antigo','Chapa',1)")
        Dim a As Object = Activator.CreateInstance(Type.GetType("Orcamento.Atualiza, Orcamento.Atualiza", True))
        Dim r As New Respostas()
        a.Atualizar()
        r.Parar()
        Assert.That(r.Textos, [Is].EqualTo({"Atualizando os registros do DomusCUT com os dados do Orçamento"}))
        ' A band keeps its thickness; one with no description is copied too.
        Assert.That(Sql(Cadastro, "SELECT Codigo,Descricao,Categoria,Unidade,Preco,Parametro1,Parametro2,Parametro3,Veio FROM materiais ORDER BY Codigo"), [Is].EqualTo({
            "FB22|Fita branca 22|Fita|ml|1.2|0|0|0.45|False",
            "FC22||Fita|ml|2.5|0|0|1|False",
            "LAM01|Laminado nogueira|Chapa|m2|320|3080|1250|0|True",
            "MDF18|MDF Branco 18mm|Chapa|m2|189.9|2750|1840|18|False",
            "MDP15|MDP Carvalho 15mm|Chapa|m2|149.5|2750|1850|15|True"}))
    End Sub

    ''' <summary>A catalogue code with a space before it still matches and is updated; a covering with no
    ''' sizes, price or grain is copied with zeros, and the bands after it are copied too.</summary>
    <Test>
    Public Sub Atualiza017CodigoComEspacoELinhaSemValores()
        Materiais()
        Sql(Produto, "INSERT INTO Revestimento (Codigo,Descricao) VALUES ('LAM02','Laminado sem preço')")
        Sql(Cadastro, "INSERT INTO materiais (Codigo,Descricao,Categoria,Preco) VALUES (' MDF18','antigo','Chapa',1)")
        Dim a As Object = Activator.CreateInstance(Type.GetType("Orcamento.Atualiza, Orcamento.Atualiza", True))
        Dim r As New Respostas()
        a.Atualizar()
        r.Parar()
        Assert.That(r.Textos, [Is].EqualTo({"Atualizando os registros do DomusCUT com os dados do Orçamento"}))
        Assert.That(Sql(Cadastro, "SELECT Codigo,Descricao,Preco,Parametro1,Parametro2,Veio FROM materiais ORDER BY Codigo"), [Is].EqualTo({
            "MDF18|MDF Branco 18mm|189.9|2750|1840|False",
            "FB22|Fita branca 22|1.2|0|0|False",
            "FC22||2.5|0|0|False",
            "LAM01|Laminado nogueira|320|3080|1250|True",
            "LAM02|Laminado sem preço|0|0|0|False",
            "MDP15|MDP Carvalho 15mm|149.5|2750|1850|True"}))
    End Sub

    <Test>
    Public Sub AtualizaLepton002AtualizaPorCodExtOuInsereComProximoCodigo()
        Materiais()
        Sql(Lepton, "INSERT INTO VIDRIOS (CODIGO,PRECIO,COD_EXT,descri,tipo) VALUES (1,50,'VIDRO4','Vidro 4mm','0')",
            "INSERT INTO VIDRIOS (CODIGO,PRECIO,COD_EXT,descri,tipo) VALUES (2,10,'MDP15','velho','0')")
        Dim f = Tela("Orcamento.FrmAtualizaLepton, AtualizaLepton")
        f.Show()
        EsperarFechar(f)
        ' MDP15 is updated in place (its grain gives S); the new ones take the free codes from 3.
        Assert.That(Sql(Lepton, "SELECT CODIGO,COD_EXT,descri,tipo,PRECIO,BASE,ALTURA,ESPESOR,DIRECCION,BASE_MIN FROM VIDRIOS ORDER BY CODIGO"), [Is].EqualTo({
            "1|VIDRO4|Vidro 4mm|0|50|||||",
            "2|MDP15|MDP Carvalho 15mm|0|149.5|27500|18500|150|S|3000",
            "3|MDF18|MDF Branco 18mm|0|189.9|27500|18400|180|N|3000",
            "4|FB22|Fita branca 22|1|1.2|0|0|4.5||0",
            "5|FC22||1|2.5|0|0|10||0"}))
    End Sub

    ''' <summary>The old database: a product database made in another folder with these rows, copied
    ''' into C:\Orcamento\Backup2018.</summary>
    Private Sub BancoAntigo(ParamArray linhas() As String)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Path.Combine(pasta, "antigo"))
        Sql(Produto, linhas)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
        Directory.CreateDirectory("C:/Orcamento/Backup2018")
        File.Copy(Path.Combine(pasta, "antigo", "Orcamento.db"), "C:/Orcamento/Backup2018/ORCAMENTO.mdf")
    End Sub

    <Test>
    Public Sub ResDb016RestauraOsGruposDoBancoAnterior()
        BancoAntigo("INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Desperdicio,Veio,Textura,Tipo) VALUES ('MDF18','MDF Branco 18mm',2750,1840,18,189.9,10,0,'C:\DomusCADTexturas\branco.jpg',1)",
            "INSERT INTO Fitas (Codigo,Descricao,Largura,Espessura,Preco,Sobras,Textura) VALUES ('FB22','Fita branca 22',22,0.45,1.2,5,NULL)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],NomePeca,Movel,EnderecoEspessura,Material,FitaEsq,Outros) VALUES ('Cozinha 2018','INF','lateral','Lateral','ARMARIO',1,'MDF18','FB22',0)")
        ' The current database already has MDF18 and the table "Cozinha 2018": both are replaced.
        Sql(Produto, "INSERT INTO Materiais (Codigo,Descricao,Tipo,Preco) VALUES ('MDF18','MDF antigo',0,100)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Material,Outros) VALUES ('Cozinha 2018','SUP','velha','MDF18',0)")
        Dim f = Tela("ResDb.FrmRestore, ResDb")
        f.Show()
        ' The groups dialog (all ticked), "replace the tables?" Yes, then the closing message.
        Dim r As New Respostas(DialogResult.OK, DialogResult.Yes, DialogResult.OK)
        Clicar(f, "btnUpdate")
        r.Parar()
        f.Close()
        Assert.That(r.Textos.Last, [Is].EqualTo("Dados copiados com sucesso!"))
        Assert.That(Sql(Produto, "SELECT Codigo,Descricao,Tipo,Preco,Base,Img,CodigoExt,Desp FROM Materiais ORDER BY Codigo"), [Is].EqualTo({
            "FB22|Fita branca 22|3|1.20|10000.00||FB22|5.00",
            "MDF18|MDF Branco 18mm|0|189.90|2750.00|\branco.jpg|MDF18|10.00"}))
        Assert.That(Sql(Produto, "SELECT NomeTabela,[Peça],Material,FitaEsq FROM Pecas WHERE NomeTabela <> 'domus'"), [Is].EqualTo({"Cozinha 2018|lateral|MDF18|FB22"}))
        Dim log = File.ReadAllLines(Path.Combine(PastaPrograma(), "logRestore.txt"))
        Assert.That(log.Select(Function(l) l.Split(CChar(vbTab)).Last), [Is].EqualTo({"Sucess - Ok", "Sucess - Ok"}))
    End Sub

    ''' <summary>With no dirtex row in Parametros, image paths outside the default texture folder are
    ''' copied whole (digits included).</summary>
    <Test>
    Public Sub ResDb016SemDirtexCopiaOsCaminhosDasImagensInteiros()
        BancoAntigo("INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Desperdicio,Veio,Textura,Tipo) VALUES ('MDF18','MDF Branco 18mm',2750,1840,18,189.9,10,0,'D:\Texturas\carvalho01.jpg',1)",
            "INSERT INTO Fitas (Codigo,Descricao,Largura,Espessura,Preco,Sobras,Textura) VALUES ('FB22','Fita branca 22',22,0.45,1.2,5,'D:\Texturas\fita10.jpg')")
        Sql(Produto, "DELETE FROM Parametros WHERE Codigo = 'dirtex'")
        Dim f = Tela("ResDb.FrmRestore, ResDb")
        f.Show()
        Dim r As New Respostas(DialogResult.OK, DialogResult.Yes, DialogResult.OK)
        Clicar(f, "btnUpdate")
        r.Parar()
        f.Close()
        Assert.That(Sql(Produto, "SELECT Codigo,Img FROM Materiais ORDER BY Codigo"), [Is].EqualTo({"FB22|D:\Texturas\fita10.jpg", "MDF18|D:\Texturas\carvalho01.jpg"}))
    End Sub

    ''' <summary>Leaving after a sheet failed to copy (no Materiais table) stops the restore there.</summary>
    <Test>
    Public Sub ResDb016SairNaFalhaParaACopia()
        BancoAntigo("INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Desperdicio,Veio,Tipo) VALUES ('MDF18','MDF Branco 18mm',2750,1840,18,189.9,10,0,1)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Cozinha','INF','base',0)")
        Sql(Produto, "sp_rename 'Materiais', 'MateriaisAntes'")
        Dim f = Tela("ResDb.FrmRestore, ResDb")
        f.Show()
        Dim r As New Respostas(DialogResult.OK, DialogResult.Yes)
        Clicar(f, "btnUpdate")
        r.Parar()
        Assert.That(r.Textos.Last, Does.Contain("Deseja sair da aplicação"))
        Assert.That(Sql(Produto, "SELECT NomeTabela FROM Pecas WHERE NomeTabela <> 'domus'"), [Is].Empty)
    End Sub

    <Test>
    Public Sub ResDb016UmaPecaQueFalhaNaoDeixaVaziasAsOutrasTabelas()
        BancoAntigo("INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Cozinha','INF','base',0)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Cozinha','INF','base',0)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Banheiro','SUP','lateral',0)")
        ' The current database holds both tables and one piece of a type and name per table, so the
        ' doubled "base" of Cozinha fails; Banheiro, emptied before the copy, is still refilled.
        Sql(Produto, "CREATE UNIQUE INDEX PecaUnica ON Pecas (NomeTabela,tipo,[Peça])",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Cozinha','INF','velha',0)",
            "INSERT INTO Pecas (NomeTabela,tipo,[Peça],Outros) VALUES ('Banheiro','SUP','velha',0)")
        Dim f = Tela("ResDb.FrmRestore, ResDb")
        f.Show()
        Dim r As New Respostas(DialogResult.OK, DialogResult.Yes)
        Clicar(f, "btnUpdate")
        r.Parar()
        f.Close()
        Assert.That(Sql(Produto, "SELECT NomeTabela,[Peça] FROM Pecas WHERE NomeTabela <> 'domus' ORDER BY NomeTabela"), [Is].EqualTo({"Banheiro|lateral", "Cozinha|base"}))
    End Sub

End Class
