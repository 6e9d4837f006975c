Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports AcadStandIn

''' <summary>023's commands (ListarEntidades: LNV, LTP, LNM, NMV) and 011's module naming
''' (NomearPecas.NomearMovel) on stand-in drawings of tests/data, answered through the Editor's and
''' the screen's queues.</summary>
<TestFixture>
Public Class AcadTests
    ''' <summary>
    ''' trabalho is a new temporary folder for each test that holds the copied drawings and the
    ''' dados folder; pasta is the application's own folder, where the tests read the list files
    ''' from, and it lasts from one test to the next.
    ''' </summary>
    Private pasta, trabalho As String
    Private doc As Document
    ''' <summary>
    ''' Files in pasta to delete at teardown; since pasta outlives each test, a list file left there
    ''' would otherwise be read by the next test.
    ''' </summary>
    Private ReadOnly criados As New List(Of String)

    ''' <summary>
    ''' Copies the drawing from tests/data, two folders above the test directory, into trabalho so
    ''' the command's edits never reach the fixture; File.Copy does not overwrite, so each test
    ''' opens a given drawing once.
    ''' </summary>
    Private Sub Abrir(desenho As String)
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", desenho), Path.Combine(trabalho, desenho))
        doc = Core.Application.DocumentManager.Open(Path.Combine(trabalho, desenho))
    End Sub

    ''' <summary>
    ''' Gives the path in pasta and records it once for deletion, whether or not the test ever
    ''' writes the file.
    ''' </summary>
    Private Function Arquivo(nome As String) As String
        Dim p = Path.Combine(pasta, nome)
        If Not criados.Contains(p) Then criados.Add(p)
        Return p
    End Function

    ''' <summary>
    ''' The handle text is read as hexadecimal, e.g. "1A0" → 416 → Handle(416); the tests call it
    ''' inside a started transaction.
    ''' </summary>
    Private Function Obj(hex As String) As DBObject
        Return doc.Database.GetObjectId(False, New Handle(Convert.ToInt64(hex, 16)), 0).GetObject(OpenMode.ForRead)
    End Function

    ''' <summary>
    ''' Returns the text of the first attribute whose tag equals tag, or Nothing when no attribute
    ''' matches.
    ''' </summary>
    Private Function Atributo(br As BlockReference, tag As String) As String
        For Each id As ObjectId In br.AttributeCollection
            Dim a = CType(id.GetObject(OpenMode.ForRead), AttributeReference)
            If a.Tag = tag Then Return a.TextString
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks the group up by name in the drawing's group dictionary and opens it for reading.
    ''' </summary>
    Private Function Grupo(nome As String) As Group
        Dim d = CType(doc.Database.GroupDictionaryId.GetObject(OpenMode.ForRead), DBDictionary)
        Return CType(d(nome).GetObject(OpenMode.ForRead), Group)
    End Function

    <SetUp>
    Public Sub Preparar()
        ' The GUID in "N" format makes a folder name without dashes that no other run shares.
        trabalho = Path.Combine(Path.GetTempPath(), "acad-tests-" & Guid.NewGuid().ToString("N"))
        Dim dados = Path.Combine(trabalho, "dados")
        Directory.CreateDirectory(dados)
        ' Set for the whole process before any command runs, so each test gets its own empty dados
        ' folder.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        ' The list files live next to the running application rather than in trabalho, which is
        ' why they are registered for deletion here.
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        For Each nome In {"listaelementos.txt", "listamodulado.txt", "projetoatual.txt"}
            Arquivo(nome)
        Next
        ' Both queues start empty in every test so that an answer left unused by an earlier test
        ' cannot feed a window in this one.
        ScreenUser.Answers.Clear()
        ScreenUser.Seen.Clear()
        ScreenUser.Start()
    End Sub

    <TearDown>
    Public Sub Limpar()
        ' The document is closed before trabalho is removed, so its drawing is no longer held open
        ' when the folder is deleted.
        ScreenUser.Stop()
        ScreenUser.Answers.Clear()
        If doc IsNot Nothing Then doc.CloseAndDiscard()
        For Each p In criados
            If File.Exists(p) Then File.Delete(p)
        Next
        criados.Clear()
        Directory.Delete(trabalho, True)
    End Sub

    <Test>
    Public Sub LnvListaAsPecasDoModulo()
        Abrir("modulo-nomeado.dwg")
        Call New Orcamento.ListarEntidades().Entidades()
        Dim linhas = File.ReadAllLines(Arquivo("listaelementos.txt"))
        Assert.That(linhas, Has.Length.EqualTo(6))
        ' The first line is piece 1A0's, and at least one line is for the top (TAMPO); the command
        ' also writes the drawing's name to projetoatual.txt and the module M1 to
        ' listamodulado.txt, and queues "ATL ".
        Assert.That(linhas(0), [Is].EqualTo("M1,18.00,720.00,550.00,lateral,MDF$BR15,1A0,Lateral esquerda,1A0,INF,550,18,720,,1,"))
        Assert.That(linhas.Any(Function(l) l.Contains(",TAMPO,")))
        Assert.That(File.ReadAllText(Arquivo("projetoatual.txt")).Trim(), [Is].EqualTo("modulo-nomeado.dwg"))
        Assert.That(File.ReadAllLines(Arquivo("listamodulado.txt")), [Is].EqualTo({"M1,600.00,720.00,550.00,A10;M1"}))
        Assert.That(doc.PendingCommands, [Is].EqualTo({"ATL "}))
    End Sub

    ''' <summary>"Tampos" = 1 leaves the top out of the list; with no Parametros table "Tampos" reads as
    ''' absent (0) and the top stays in the list.</summary>
    <TestCase("UPDATE Parametros SET Valor = '1' WHERE Codigo = 'Tampos'", False)>
    <TestCase("DROP TABLE Parametros", True)>
    Public Sub LnvListaOTampoConformeOsParametros(sql As String, listado As Boolean)
        ' The table is changed before the drawing opens, so the command reads it changed: 6 lines
        ' with the top listed, 5 without it.
        Using cn As New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
            cn.Open()
            Call New SqlCommand(sql, cn).ExecuteNonQuery()
        End Using
        Abrir("modulo-nomeado.dwg")
        Call New Orcamento.ListarEntidades().Entidades()
        Dim linhas = File.ReadAllLines(Arquivo("listaelementos.txt"))
        Assert.That(linhas, Has.Length.EqualTo(If(listado, 6, 5)))
        Assert.That(linhas.Any(Function(l) l.Contains(",TAMPO,")), [Is].EqualTo(listado))
    End Sub

    <Test>
    Public Sub LnvDaACadaPecaSuasFerragens()
        ' Each line ends with its own piece's FERRAGENS value; a solid with FERRAGENS only is no piece.
        Abrir("ferragens.dwg")
        Call New Orcamento.ListarEntidades().Entidades()
        Dim linhas = File.ReadAllLines(Arquivo("listaelementos.txt"))
        ' One line per piece in order; the second and fifth pieces carry no FERRAGENS, so their
        ' last field is empty.
        Assert.That(linhas.Select(Function(l) l.Split(","c).Last()), [Is].EqualTo({"DOB1;Dobradica;2", "", "SUP4;Suporte;4", "CORR1;Corredica;1", ""}))
    End Sub

    <Test>
    Public Sub LtpListaEAbreALista()
        Abrir("modulo-nomeado.dwg")
        Try
            ' Lista is private, so it is reached by reflection, and any exception it throws comes
            ' wrapped in TargetInvocationException.
            GetType(Orcamento.ListarEntidades).GetMethod("Lista", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(New Orcamento.ListarEntidades(), Nothing)
        Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
            ' Mono opens no .txt with the shell here (it only runs executables): the list is written.
        End Try
        Assert.That(File.ReadAllLines(Arquivo("listaelementos.txt")), Has.Length.EqualTo(6))
    End Sub

    <Test>
    Public Sub LnmListaOsModulos()
        Abrir("modulo-nomeado.dwg")
        Call New Orcamento.ListarEntidades().TabelasModulos()
        Assert.That(File.ReadAllLines(Arquivo("listamodulado.txt")), [Is].EqualTo({"M1,600.00,720.00,550.00,A10;M1"}))
    End Sub

    <Test>
    Public Sub NmvDoPluginNomeiaOModulo()
        Abrir("modulo.dwg")
        ' The Editor's answers are taken in order: first the seven handles to select, then the
        ' point for the module's label.
        doc.Editor.Answers.Enqueue("1A0 1A1 1A2 1A3 1A4 1A5 1B0")
        doc.Editor.Answers.Enqueue("300,-200,0")
        ' Fills FrmNomeMod's two text boxes and clicks BtnOk when the command opens that window.
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: TextBox1=M1; TextBox2=Balcao 600; click=BtnOk")
        Call New Orcamento.ListarEntidades().NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Dim g = Grupo("M1")
            Assert.That(g.Description, [Is].EqualTo("Balcao 600"))
            ' 8 = the seven selected entities plus the new label text, which is the group's first
            ' entity.
            Assert.That(g.GetAllEntityIds(), Has.Length.EqualTo(8))
            Assert.That(Obj("1A0").XData.ToString(), Does.Contain("(1001,DOMUS)(1000,lateral;M1;Lateral esquerda;").And.Contain("(1001,tipoaju)(1000,domus)"))
            Dim br = CType(Obj("1B0"), BlockReference)
            Assert.That(Atributo(br, "NOME"), [Is].EqualTo("M1"))
            Dim texto = CType(g.GetAllEntityIds()(0).GetObject(OpenMode.ForRead), DBText)
            Assert.That(texto.TextString, [Is].EqualTo("M1"))
            ' The label stands at the answered point 300,-200,0, hence Y = -200.
            Assert.That(texto.Position.Y, [Is].EqualTo(-200))
        End Using
    End Sub

    ''' <summary>modulo.dwg with two more blocks whose NOME is empty: the one-letter block "x" (#1C0)
    ''' and the part label named etiqueta (#1C2).</summary>
    Private Sub AbrirComBlocosDeNomeCurto(etiqueta As String)
        Dim desenho = Path.Combine(trabalho, "modulo.dwg")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "modulo.dwg"), desenho)
        ' Each entry holds the block name, the insert's handle and its attribute's handle; the
        ' lines are appended to the copied drawing in its own text form.
        For Each b In {({"x", "1C0", "1C1"}), ({etiqueta, "1C2", "1C3"})}
            File.AppendAllText(desenho, "block " & b(0) & " base=0,0,0" & vbLf & "  attdef NOME """" at=0,0,0 height=30" & vbLf & "end" & vbLf &
                                        "insert " & b(0) & " #" & b(1) & " at=100,300,0" & vbLf & "  attrib NOME """" #" & b(2) & " at=100,300,0 height=30" & vbLf)
        Next
        doc = Core.Application.DocumentManager.Open(desenho)
    End Sub

    <Test>
    Public Sub NmvDoPluginNomeiaBlocosDeNomeCurto()
        ' The one-letter block takes the module name; the part label "np" with an empty NOME, "npb".
        AbrirComBlocosDeNomeCurto("np")
        doc.Editor.Answers.Enqueue("1A0 1B0 1C0 1C2")
        doc.Editor.Answers.Enqueue("300,-200,0")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: TextBox1=M1; TextBox2=Balcao 600; click=BtnOk")
        Call New Orcamento.ListarEntidades().NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Assert.That(Atributo(CType(Obj("1C0"), BlockReference), "NOME"), [Is].EqualTo("M1"))
            Assert.That(Atributo(CType(Obj("1C2"), BlockReference), "NOME"), [Is].EqualTo("npb"))
            ' 5 = the four selected entities plus the new label text.
            Assert.That(Grupo("M1").GetAllEntityIds(), Has.Length.EqualTo(5))
        End Using
    End Sub

    <Test>
    Public Sub NmvDaBibliotecaNomeiaBlocosDeNomeCurto()
        ' As in the plug-in's NMV, with the two-letter part label "gv".
        AbrirComBlocosDeNomeCurto("gv")
        doc.Editor.Answers.Enqueue("1A0 1B0 1C0 1C2")
        doc.Editor.Answers.Enqueue("300,-200,0")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: txtCodigo=M2; txtDescri=Balcao; click=BtnOk")
        Call New Orcamento.NomeModulo.NomearPecas(doc, New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")).NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Assert.That(Atributo(CType(Obj("1C0"), BlockReference), "NOME"), [Is].EqualTo("M2"))
            Assert.That(Atributo(CType(Obj("1C2"), BlockReference), "NOME"), [Is].EqualTo("npb"))
            Assert.That(Grupo("M2").Description, [Is].EqualTo("Balcao"))
        End Using
    End Sub

    <Test>
    Public Sub NmvDaBibliotecaNomeiaOModulo()
        ' listaaju.txt gives the choices, and CbTabelas takes "cozinha", which the test then
        ' expects in 1A0's and 1B0's tipoaju XData and in the eleventh field of the piece data.
        File.WriteAllText(Arquivo("listaaju.txt"), "domus" & vbCrLf & "cozinha" & vbCrLf)
        Abrir("modulo.dwg")
        doc.Editor.Answers.Enqueue("1A0 1A1 1B0")
        doc.Editor.Answers.Enqueue("300,-200,0")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: txtCodigo=M2; txtDescri=Balcao; CbTabelas=cozinha; click=BtnOk")
        Dim cn As New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        Call New Orcamento.NomeModulo.NomearPecas(doc, cn).NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Assert.That(Obj("1A0").XData.ToString(), Does.Contain("(1001,DOMUS)(1000,lateral;M2;Lateral esquerda;1A0;INF;550;18;720;;1;cozinha;0;0;0;;0)").And.Contain("(1001,tipoaju)(1000,cozinha)"))
            Dim br = CType(Obj("1B0"), BlockReference)
            Assert.That(Atributo(br, "NOME"), [Is].EqualTo("M2"))
            Assert.That(Atributo(br, "CODIGO"), [Is].EqualTo("A10;M2"))
            Assert.That(br.XData.ToString(), Does.Contain("(1001,DOMUS_ORCA_NOME)(1000,A10;Modulo;1B0;domus;600;550;720;;1;cozinha;").And.Contain("(1001,tipoaju)(1000,cozinha)"))
            Assert.That(Grupo("M2").Description, [Is].EqualTo("Balcao"))
            ' 4 = the three selected entities plus the label; 1A2 was not selected, so it gets no
            ' tipoaju.
            Assert.That(Grupo("M2").GetAllEntityIds(), Has.Length.EqualTo(4))
            Assert.That(Obj("1A2").XData.ToString(), Does.Not.Contain("tipoaju"))
        End Using
    End Sub

    <Test>
    Public Sub NmvDaBibliotecaDaNpbAEtiquetaDePecaSemNome()
        ' A part label (block "npb") whose NOME is still empty is read and named like any other: NOME "npb".
        Dim desenho = Path.Combine(trabalho, "modulo.dwg")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "modulo.dwg"), desenho)
        File.AppendAllText(desenho, "block npb base=0,0,0" & vbLf & "  attdef NOME """" at=0,0,0 height=30" & vbLf & "end" & vbLf &
                                    "insert npb #1C0 at=100,300,0" & vbLf & "  attrib NOME """" #1C1 at=100,300,0 height=30" & vbLf)
        doc = Core.Application.DocumentManager.Open(desenho)
        doc.Editor.Answers.Enqueue("1A0 1A1 1B0 1C0")
        doc.Editor.Answers.Enqueue("300,-200,0")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: txtCodigo=M2; txtDescri=Balcao; click=BtnOk")
        Call New Orcamento.NomeModulo.NomearPecas(doc, New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")).NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Assert.That(Atributo(CType(Obj("1C0"), BlockReference), "NOME"), [Is].EqualTo("npb"))
            Assert.That(Grupo("M2").Description, [Is].EqualTo("Balcao"))
        End Using
    End Sub

    <Test>
    Public Sub NmvDaBibliotecaTomaODescritivoDoTipo()
        ' The module keeps its code; the group, which had no description, takes the one that the
        ' CodigoTipo row whose code the module code holds ("aereo") gives.
        Abrir("aereo.dwg")
        ' No point is answered, and the group is expected to hold exactly the three selected
        ' entities, with 2A2's text taking the module code.
        doc.Editor.Answers.Enqueue("2A0 2A1 2A2")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: click=BtnOk")
        Dim cn As New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        Call New Orcamento.NomeModulo.NomearPecas(doc, cn).NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            Assert.That(Grupo("aereo1").Description, [Is].EqualTo("ARMARIO AEREO"))
            Assert.That(Grupo("aereo1").GetAllEntityIds(), Has.Length.EqualTo(3))
            Assert.That(CType(Obj("2A2"), DBText).TextString, [Is].EqualTo("aereo1"))
        End Using
    End Sub

    <Test>
    Public Sub NmvDaBibliotecaSemCodigoNadaMuda()
        ' With the code emptied the command leaves without committing: even the description that
        ' reading the selection gave the group is rolled back.
        Abrir("aereo.dwg")
        doc.Editor.Answers.Enqueue("2A0 2A1 2A2")
        ScreenUser.Answers.Enqueue("window: FrmNomeMod: txtCodigo=; click=BtnOk")
        Dim cn As New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        Call New Orcamento.NomeModulo.NomearPecas(doc, cn).NomearMovel()
        Using tr = doc.TransactionManager.StartTransaction()
            ' The empty description shows that nothing was committed.
            Assert.That(Grupo("aereo1").Description, [Is].EqualTo(""))
            Assert.That(Obj("2A0").XData.ToString(), Does.Not.Contain("tipoaju"))
        End Using
    End Sub
End Class
