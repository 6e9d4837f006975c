Imports System.Data.SqlClient
Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports AcadStandIn

''' <summary>012's entry (Orca): the licence gate with the key stand-in, login, parameters and the
''' commands without a gate, on a stand-in drawing and database.</summary>
<TestFixture>
Public Class PluginTests
    ''' <summary>
    ''' Created inside a parent folder unique to the test. Limpar deletes that parent.
    ''' </summary>
    Private trabalho As String
    Private doc As Document
    Private Const cs As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Looked up by name from the assembly that holds Orca. The tests reach its fields, property
    ''' and GetUser method through reflection.
    ''' </summary>
    Private Shared ReadOnly Globals As Type = GetType(Orcamento.Orca).Assembly.GetType("Orcamento.Globals")

    Private Shared Sub Exec(sql As String)
        Using cn As New SqlConnection(cs)
            cn.Open()
            Call New SqlCommand(sql, cn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query returns no rows.
    ''' </summary>
    Private Shared Function Valor(sql As String) As Object
        Using cn As New SqlConnection(cs)
            cn.Open()
            Return New SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    <SetUp>
    Public Sub Preparar()
        trabalho = Path.Combine(Path.GetTempPath(), "plugin-tests-" & Guid.NewGuid().ToString("N"), "Orcamento")
        Directory.CreateDirectory(trabalho)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", trabalho)
        ' admin has Tipo '0' and joao has Tipo '1'. GetUserSoDeixaPassarOAdministrador expects the
        ' first to pass and the second to be refused.
        Exec("INSERT INTO Usuarios (Usuario, Senha, Tipo, Nome) VALUES ('admin', '123', '0', 'Ana'), ('joao', 'abc', '1', 'João')")
        ' The drawing is copied from the data folder two levels above the test output, so saves in
        ' AtuSalvaODesenhoQuandoPedido change only the copy.
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "modulo.dwg"), Path.Combine(trabalho, "modulo.dwg"))
        doc = Core.Application.DocumentManager.Open(Path.Combine(trabalho, "modulo.dwg"))
        ' Answers and Seen are cleared so queued answers and recorded screens from an earlier test
        ' do not carry over.
        ScreenUser.Answers.Clear()
        ScreenUser.Seen.Clear()
        ScreenUser.Start()
    End Sub

    <TearDown>
    Public Sub Limpar()
        ScreenUser.Stop()
        doc.CloseAndDiscard()
        ' ORCAMENTO_DATA is cleared before the folder it points to is deleted.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
        Directory.Delete(Path.GetDirectoryName(trabalho), True)
    End Sub

    <Test>
    Public Sub ComandoProtegidoRecusaSemAChave()
        Call New Orcamento.Orca().CadastroMats()
        Assert.That(ScreenUser.Seen, Has.Some.Contains("Hardlock não detectado!"))
        Assert.That(ScreenUser.Seen, Has.Some.Contains("Erro de acesso ao Hardllock!"))
        ' The protected command must stop at the messages and never show its form.
        Assert.That(ScreenUser.Seen, Has.None.Contains("FrmMateriais"))
    End Sub

    <Test>
    Public Sub LoginGuardaOUsuarioNoDesenhoESenhaErradaNao()
        Using cn As New SqlConnection(cs)
            Dim frm As New Orcamento.Login.FrmLogin(doc, cn)
            frm.Show()
            frm.Controls("txtUsuario").Text = "admin"
            ' The same form is used for both attempts. The wrong password must leave it open with
            ' a result other than OK and write nothing to mUser.
            frm.Controls("txtSenha").Text = "errada"
            CType(frm.Controls("btnOk"), Button).PerformClick()
            Assert.That(frm.DialogResult, [Is].Not.EqualTo(DialogResult.OK))
            Assert.That(doc.GetLispSymbol("mUser"), [Is].Null.Or.Empty)
            frm.Controls("txtSenha").Text = "123"
            CType(frm.Controls("btnOk"), Button).PerformClick()
            Assert.That(frm.DialogResult, [Is].EqualTo(DialogResult.OK))
            Assert.That(doc.GetLispSymbol("mUser"), [Is].EqualTo("admin"))
            frm.Dispose()
        End Using
    End Sub

    ''' <summary>GetUser (behind the gate): an administrator passes; a standard user, or a name not
    ''' in Usuarios, is refused where an administrator is needed (the login offered is cancelled).</summary>
    <Test>
    Public Sub GetUserSoDeixaPassarOAdministrador()
        Dim pasta = CStr(Globals.GetField("mpath", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing))
        Dim dat = Path.Combine(pasta, "database.dat")
        ' Two lines are written, a server name and a file path, and the file is deleted in Finally
        ' so later tests never see it.
        File.WriteAllText(dat, "(local)" & vbCrLf & "C:\Orcamento\ORCAMENTO.mdb")
        Try
            Dim getUser = Globals.GetMethod("GetUser", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            ' GetUser reads the user from this document's mUser symbol, so the document is set
            ' before any call.
            Globals.GetProperty("doc").SetValue(Nothing, doc)
            ' Each case is a user name and the result expected with the argument False. "fulano"
            ' is not in Usuarios at all.
            For Each caso In {("admin", True), ("joao", False), ("fulano", False)}
                doc.SetLispSymbol("mUser", caso.Item1)
                Assert.That(getUser.Invoke(Nothing, {False}), [Is].EqualTo(caso.Item2), caso.Item1)
            Next
            doc.SetLispSymbol("mUser", "joao")
            ' With the argument True, the standard user passes.
            Assert.That(getUser.Invoke(Nothing, {True}), [Is].True)
        Finally
            File.Delete(dat)
        End Try
    End Sub

    ''' <summary>The licence form (behind the gate), opened as VerificaLicenca does, shows the key
    ''' picture when xres\icone_chave.png is there.</summary>
    <Test>
    Public Sub LicencaAbreComAFiguraDaChave()
        Dim xres = CStr(Globals.GetField("xres", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)).Replace("\", "/")
        Directory.CreateDirectory(xres)
        Using bmp As New Bitmap(16, 16)
            bmp.Save(xres & "icone_chave.png")
        End Using
        Try
            ' The answer is queued before ShowDialog, so the form is closed with Cancel as soon as
            ' it shows.
            ScreenUser.Answers.Enqueue("window: FrmLicence: close=Cancel")
            Dim frm As New Orcamento.FrmLicence
            Assert.That(frm.ShowDialog(), [Is].EqualTo(DialogResult.Cancel))
            ' The form is only disposed after this line, so its controls can still be read once
            ' ShowDialog has returned.
            Assert.That(Ctl(Of PictureBox)(frm, "PictureBox1").Image, [Is].Not.Null)
            frm.Dispose()
        Finally
            Directory.Delete(xres, True)
        End Try
    End Sub

    <Test>
    Public Sub PrmGravaParametrosEUsuarios()
        Using cn As New SqlConnection(cs)
            Dim frm As New Orcamento.Parametros.FrmConfig(doc, cn)
            frm.Show()
            Dim grade = CType(frm.Controls.Find("DtvParametros", True)(0), DataGridView)
            ' Codes are compared after Trim. The first match is used, and First throws if there is
            ' none.
            Dim linha = grade.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value.ToString) = "imposto")
            ' The value is written as text with a comma, and the saved Parametros value must be
            ' that same text.
            linha.Cells(2).Value = "7,5"
            Dim usuarios = CType(CType(frm.Controls.Find("DtvUsuarios", True)(0), DataGridView).DataSource, DataTable)
            usuarios.Rows.Add("maria", "xyz", "1")
            ' Delete only marks the row, so saving must also remove joao from Usuarios.
            usuarios.Select("Usuario = 'joao'")(0).Delete()
            CType(frm.Controls.Find("btnSalvar", True)(0), Button).PerformClick()
            frm.Dispose()
        End Using
        Assert.That(Valor("SELECT Valor FROM Parametros WHERE Codigo = 'imposto'"), [Is].EqualTo("7,5"))
        Assert.That(Valor("SELECT COUNT(*) FROM Usuarios WHERE Usuario = 'maria' AND Senha = 'xyz'"), [Is].EqualTo(1))
        Assert.That(Valor("SELECT COUNT(*) FROM Usuarios WHERE Usuario = 'joao'"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub AtuSalvaODesenhoQuandoPedido()
        Dim mpath = Globals.GetField("mpath", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim pasta = mpath.GetValue(Nothing)
        ' mpath is redirected to the test folder while UpdateSite runs and restored afterwards.
        mpath.SetValue(Nothing, trabalho & "\")
        Using tr = doc.Database.TransactionManager.StartTransaction()
            Dim camadas = CType(tr.GetObject(doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable)
            Dim nova As New LayerTableRecord With {.Name = "ATU_TESTE"}
            ' The new layer exists only in the open drawing until a save writes it to disk.
            camadas.Add(nova)
            tr.AddNewlyCreatedDBObject(nova, True)
            tr.Commit()
        End Using
        ScreenUser.Answers.Enqueue("msgbox: Cancel")
        Call New Orcamento.Orca().UpdateSite()
        ' After the Cancel answer, the file on disk must still lack the layer name. After Yes, it
        ' must contain it.
        Assert.That(File.ReadAllText(doc.Name), Does.Not.Contain("ATU_TESTE"))
        ScreenUser.Answers.Enqueue("msgbox: Yes")
        Call New Orcamento.Orca().UpdateSite()
        mpath.SetValue(Nothing, pasta)
        Assert.That(File.ReadAllText(doc.Name), Does.Contain("ATU_TESTE"))
    End Sub
End Class
