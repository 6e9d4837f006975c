Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports AcadStandIn

''' <summary>007 (Orcamento.EditorPortas): 012's EDP window FrmAplicar, created and shown as 012 does,
''' on tests/data/portas.dwg (cabinets "balcao1", lower, and "aereo1", upper, each with a door and a
''' handle, and a handle of no cabinet) and a Portas catalogue; the door models' editor FrmEditor is
''' driven once its handlers are on (one second after it loads).</summary>
<TestFixture>
Public Class EditorPortasTests
    ''' <summary>
    ''' dados is a fresh folder under the temp path for each fixture run; pasta is the directory of
    ''' the running program, with the test data two levels above it in data; pai is the parent of
    ''' pasta, where domus.txt is written.
    ''' </summary>
    Private dados, pasta, pai As String
    Private doc As Document
    Private frm As Form
    ''' <summary>
    ''' Holds ScreenUser.Patience from before each test, so Fechar can put it back after Abrir
    ''' raises it to 10000.
    ''' </summary>
    Private paciencia As Integer
    ''' <summary>
    ''' One connection is shared by the helpers, the fixture setup and every FrmAplicar built in
    ''' Abrir. Banco opens it, Apagar closes it, and Exec and Valor reopen it if it is found closed.
    ''' </summary>
    Private ReadOnly conexao As New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")

    Private Sub Exec(sql As String, ParamArray p() As Object)
        If conexao.State <> ConnectionState.Open Then conexao.Open()
        Dim cmd As New SqlCommand(sql, conexao)
        For k = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & k, p(k))
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Binds parameters the same way as Exec and returns the first column of the first row through
    ''' ExecuteScalar, or Nothing when the query returns no rows.
    ''' </summary>
    Private Function Valor(sql As String, ParamArray p() As Object) As Object
        If conexao.State <> ConnectionState.Open Then conexao.Open()
        Dim cmd As New SqlCommand(sql, conexao)
        For k = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & k, p(k))
        Next
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Raises Click through the protected OnClick by reflection, so it works on any Control. The
    ''' Panels btnPlacaPta and btnPux have no PerformClick.
    ''' </summary>
    Private Shared Sub Clicar(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs acao on FrmEditor (modal) once its Timer1 has put its handlers on (gives up
    ''' after 20 s; the screen stand-in cancels the editor after its Patience).</summary>
    Private Shared Sub NoEditor(acao As Action(Of Form))
        ' A Windows Forms timer is used because its Tick still fires inside the message loop of a
        ' modal dialog. It must be started before the click that opens FrmEditor, since that click
        ' only returns once the editor closes.
        Dim t As New Timer With {.Interval = 100}
        Dim fim = DateTime.Now.AddSeconds(20)
        AddHandler t.Tick, Sub()
                               ' Past the deadline, polling stops and acao is never called.
                               If DateTime.Now > fim Then t.Stop() : Return
                               Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "FrmEditor" AndAlso x.Visible)
                               ' Waits for a visible FrmEditor whose private flagEdit, read by
                               ' reflection, is True. A form that is open but not yet shown, or
                               ' not yet ready, is skipped until the next 100 ms tick.
                               If f Is Nothing OrElse Not CBool(f.GetType().GetField("flagEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)) Then Return
                               ' Stopping the timer before acao matters because acao opens further
                               ' modal windows. Their message loops would otherwise fire this Tick
                               ' again and run acao a second time.
                               t.Stop()
                               t.Dispose()
                               acao(f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>In the editor: makes the row of door model cod current and applies it.</summary>
    Private Shared Sub Escolher(cod As String)
        NoEditor(Sub(f)
                     Dim g = Ctl(Of DataGridView)(f, "DtvFrentes")
                     ' Column 1 holds the model code, and Trim drops any padding in the cell.
                     ' First throws if cod is not in the grid.
                     g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(1).Value) = cod).Cells(1)
                     ' Escolher only arms the timer. The caller must then click the FrmAplicar
                     ' button that opens the editor, and the choice applied here is what that
                     ' button's action uses.
                     Ctl(Of Button)(f, "btnAplicar").PerformClick()
                 End Sub)
    End Sub

    ''' <summary>The drawing as saved: each object line with the indented lines under it.</summary>
    Private Function Salvo() As List(Of String)
        ' The drawing is saved into dados and then read back as text, one line per object or per
        ' indented sub-line.
        Dim f = Path.Combine(dados, "salvo.dwg")
        doc.Database.SaveAs(f, DwgVersion.Current)
        Dim objs As New List(Of String)
        For Each l In File.ReadAllLines(f)
            ' An indented line is joined to the entry before it with a line feed. For example,
            ' "insert x #1A2" followed by "  attrib NOME y" becomes one entry, so each assertion
            ' can test an object together with its attributes. An indented first line starts its
            ' own entry.
            If l.StartsWith(" ") AndAlso objs.Count > 0 Then objs(objs.Count - 1) &= vbLf & l Else objs.Add(l)
        Next
        Return objs
    End Function

    <OneTimeSetUp>
    Public Sub Banco()
        ' The "N" format gives 32 hex digits with no hyphens, so each run gets its own folder
        ' name.
        dados = Path.Combine(Path.GetTempPath(), "portas-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        ' Points the program's data at the temp folder. Abrir sets it again before every test
        ' because ListagemTests sets the same variable to its own folder in this process.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        pai = Path.GetDirectoryName(pasta)
        conexao.Open()
        ' Each array fills @p0 to @p4 as Codigo, Descricao, Tipo, Espessura and Dwg, while Marca
        ' is fixed to '1'. MDF25 is stored with thickness 18, which InfGuardaAsMedidasComDecimais
        ' raises to 18.5 for its run only.
        For Each m In {({"MDF18", "MDF Branco 18", 0, 18, ""}), ({"MDF25", "MDF Carvalho", 0, 18, ""}), ({"FITA1", "Fita branca", 3, 1, ""}),
                       ({"FITA2", "Fita carvalho", 3, 1, ""}), ({"PUX0", "Puxador antigo", 9, 2, "puxador.dwg"}),
                       ({"PUX1", "Puxador", 9, 2, "puxador.dwg"}), ({"TRAV1", "Travessa", 6, 2, "travessa.dwg"})}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Espessura,Dwg) VALUES (@p0,@p1,'1',@p2,@p3,@p4)", m)
        Next
        ' Hinges of the door by module type: only the lower one's is the door's in a lower cabinet.
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus','DOB1','INF','Dobradica inf','ptabrir','','',5,2,10,'NENHUM',10,0,0,0,3.5,1.2)")
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus','DOB2','SUP','Dobradica sup','ptabrir','','',6,2,12,'NENHUM',10,0,0,0,3.5,1.2)")
        ' Door models: npB1 with its own panel, edge, rail and handle; npC1 with none.
        Exec("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img,chapa,borda,trav,pux,pos,qtrav,postrav,dwg) VALUES ('npB1','Porta B','1',0,'','MDF25','FITA2','TRAV1','PUX1','0','','','')")
        ' npC1 leaves every material field empty, so UmaTrocaSoAPortaEscolhidaComOsMateriaisDela
        ' can show the picked door's own materials being kept.
        Exec("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img,chapa,borda,trav,pux,pos,qtrav,postrav,dwg) VALUES ('npC1','Porta C','0',0,'','','','','','0','','','')")
        ' dirtex is set to dados with a trailing separator. The Dwg files named in Materiais are
        ' copied there in the next loop.
        Exec("UPDATE Parametros SET Valor=@p0 WHERE Codigo='dirtex'", dados & Path.DirectorySeparatorChar)
        For Each d In {"puxador.dwg", "travessa.dwg"}
            File.Copy(Path.Combine(pasta, "..", "..", "data", d), Path.Combine(dados, d))
        Next
        ' The table "domus" (<parent of the program>\domus.txt): handle distances at lines 54/55
        ' (lower), 102/103 (upper), 191/192 (tall).
        Dim linhas = Enumerable.Repeat("0", 200).ToArray()
        ' Indices are zero-based line positions in a 200-line file. Index 55 holds 6, and a lower
        ' door 72 high then gets its handle at height 72 − 6 = 66, as
        ' InfTrocaAPortaEOPuxadorDosBalcoes expects.
        linhas(54) = "5" : linhas(55) = "6" : linhas(102) = "5" : linhas(103) = "7" : linhas(191) = "5" : linhas(192) = "8"
        ' The lines are joined with CRLF and there is no final line break. The file lies outside
        ' dados, so Apagar deletes it by name.
        File.WriteAllText(Path.Combine(pai, "domus.txt"), String.Join(vbCrLf, linhas))
        ' frente.dwg is overwritten in the program folder. The new doors are inserted as blocks
        ' named frente$...
        File.Copy(Path.Combine(pasta, "..", "..", "data", "frente.dwg"), Path.Combine(pasta, "frente.dwg"), True)
    End Sub

    <OneTimeTearDown>
    Public Sub Apagar()
        conexao.Close()
        File.Delete(Path.Combine(pai, "domus.txt"))
        File.Delete(Path.Combine(pasta, "frente.dwg"))
        ' Deleting recursively removes the saved salvo.dwg, the copies of portas.dwg and the Dwg
        ' files copied in Banco.
        Directory.Delete(dados, True)
    End Sub

    <SetUp>
    Public Sub Abrir()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        Dim f = Path.Combine(dados, "portas.dwg")
        ' Each test starts from a fresh copy of portas.dwg, because several tests edit attributes,
        ' XData or entities before acting.
        File.Copy(Path.Combine(pasta, "..", "..", "data", "portas.dwg"), f, True)
        doc = Application.DocumentManager.Open(f)
        ScreenUser.Answers.Clear()
        ScreenUser.Seen.Clear()
        paciencia = ScreenUser.Patience
        ' A long patience keeps ScreenUser waiting while the editor and its pickers open. Fechar
        ' restores the old value.
        ScreenUser.Patience = 10000
        ScreenUser.Start()
        ' The form gets the fixture's shared connection, so rows written by the tests are what it
        ' reads.
        frm = New Orcamento.EditorPortas.FrmAplicar(doc, conexao)
        frm.Show()
    End Sub

    <TearDown>
    Public Sub Fechar()
        ' ScreenUser stops before the form is disposed and the document is discarded. Neither
        ' teardown step writes to portas.dwg.
        ScreenUser.Stop()
        ScreenUser.Patience = paciencia
        frm.Dispose()
        doc.CloseAndDiscard()
    End Sub

    <Test>
    Public Sub InfTrocaAPortaEOPuxadorDosBalcoes()
        ' Arms the editor timer first, since clicking btnInf opens the modal editor.
        Escolher("npB1")
        Clicar(Ctl(Of Button)(frm, "btnInf"))
        Dim d = Salvo()
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1A2")), [Is].False)
        Dim porta = d.Single(Function(o) o.StartsWith("insert frente$COZ$npB1$INF$60x72 "))
        ' Scale holds the width, the thickness in cm and the height. MDF25's 18 mm becomes 1.8.
        Assert.That(porta, Does.Contain("layer=COZ$npB1$INF").And.Contain("scale=60,1.8,72"))
        Assert.That(porta, Does.Contain("attrib NOME npB1").And.Contain("attrib CODIGO ptabrir_id;balcao1"))
        ' This is the door's part record in xdata: board MDF25, FITA2 on all four edges, rail
        ' TRAV1 and handle PUX1.
        Assert.That(porta, Does.Contain("1000=ptabrir_id;MDF25;;;FITA2;FITA2;FITA2;FITA2;0;domus;0;0;0;Porta;0;TRAV1;PUX1;1;0"))
        ' The hinge of the lower cabinet only (the module type reaches OutrosEscolhidosTabelas).
        Assert.That(porta, Does.Contain("xdata FERRAGENS 1000=""DOB1;Dobradica inf;").And.Not.Contain("DOB2"))
        Assert.That(d.Single(Function(o) o.StartsWith("layer COZ$npB1$INF ")), Does.Contain("material=MDF25"))
        Assert.That(d.Single(Function(o) o.StartsWith("block frente$COZ$npB1$INF$60x72 ")), Does.Contain("material=FITA2").And.Contain("insert travessa$TRAV1 "))
        ' The cabinet's handle is put back on the new door (top, 6 cm down), in the cabinet's group.
        Dim pux = d.Single(Function(o) o.StartsWith("insert puxadorid "))
        ' The handle position comes from the door: x = 60 / 2 = 30, y = −1.8 (the board
        ' thickness), and z = 72 − 6 = 66.
        Assert.That(pux, Does.Contain("at=30,-1.8,66").And.Contain("material=PUX1"))
        Dim grupo = d.Single(Function(o) o.StartsWith("group balcao1 "))
        ' Split(" ")(2) is the "#handle" token of an insert line, and Substring(1) drops the "#".
        ' The group line must list both the new door and the new handle.
        Assert.That(grupo, Does.Contain(pux.Split(" "c)(2).Substring(1)).And.Contain(porta.Split(" "c)(2).Substring(1)))
        ' The upper cabinet and the handle of no cabinet are left as they were.
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1B2")) And d.Any(Function(o) o.StartsWith("insert puxadorsd #1B8")) And d.Any(Function(o) o.StartsWith("insert puxadorm #1C0")))
    End Sub

    <Test>
    Public Sub TodoTrocaTodasAsPortasETiraTodosOsPuxadores()
        Escolher("npB1")
        Clicar(Ctl(Of Button)(frm, "btnTodo"))
        Dim d = Salvo()
        ' Both lower and upper doors are replaced, so no np01 insert may remain.
        Assert.That(d.Where(Function(o) o.StartsWith("insert np01 ")), [Is].Empty)
        Assert.That(d.Where(Function(o) o.StartsWith("insert frente$COZ$npB1$")).Select(Function(o) o.Split(" "c)(1)),
                    [Is].EquivalentTo({"frente$COZ$npB1$INF$60x72", "frente$COZ$npB1$SUP$60x72"}))
        ' EquivalentTo ignores order but counts entries. Only the two cabinet handles are
        ' expected, so the puxadorm insert of no cabinet must be gone.
        Assert.That(d.Where(Function(o) o.StartsWith("insert puxador")).Select(Function(o) o.Split(" "c)(1)), [Is].EquivalentTo({"puxadorid", "puxadorsd"}))
    End Sub

    ''' <summary>Inf with the handle at the right (pos 4): a middle front takes position 3, the cabinet's front after it keeps 4.</summary>
    <Test>
    Public Sub InfDaACadaPortaASuaPosicao()
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' The attribute at this handle is rewritten so that balcao1's front reads as a middle
            ' front.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1A4), 0), OpenMode.ForWrite), AttributeReference).TextString = "ptextinf_im;balcao1"
            ' This attribute is rewritten so the other front also counts as part of balcao1.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1B4), 0), OpenMode.ForWrite), AttributeReference).TextString = "ptabrir_sd;balcao1"
            ' Erases the entity at handle 1B8, the insert that other tests see as "puxadorsd
            ' #1B8".
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1B8), 0), OpenMode.ForWrite), Entity).Erase()
            tr.Commit()
        End Using
        ' Portas is shared by every test in the fixture, so the Finally block puts pos back even
        ' if the editor or the click fails.
        Exec("UPDATE Portas SET pos='4' WHERE Codigo='npB1'")
        Try
            Escolher("npB1")
            Clicar(Ctl(Of Button)(frm, "btnInf"))
        Finally
            Exec("UPDATE Portas SET pos='0' WHERE Codigo='npB1'")
        End Try
        Dim d = Salvo().Where(Function(o) o.StartsWith("insert frente$")).ToList
        Assert.That(d.Single(Function(o) o.Contains("CODIGO ptextinf_im")), Does.Contain(";PUX1;3;0"))
        Assert.That(d.Single(Function(o) o.Contains("CODIGO ptabrir_sd")), Does.Contain(";PUX1;4;0"))
    End Sub

    ''' <summary>Under pt-BR, as the product runs: the part record keeps a width's decimal point, the material cache a fractional thickness.</summary>
    <Test>
    Public Sub InfGuardaAsMedidasComDecimais()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' pt-BR writes decimals with a comma. The width text "59.5" and the thickness 18.5 must
        ' still come out as 59.5 and 1.85.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        Exec("UPDATE Materiais SET Espessura=18.5 WHERE Codigo='MDF25'")
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' Writes "59.5" into the attribute at this handle. It is expected back as the part's
            ' Base.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1A5), 0), OpenMode.ForWrite), AttributeReference).TextString = "59.5"
            tr.Commit()
        End Using
        Try
            Escolher("npB1")
            Clicar(Ctl(Of Button)(frm, "btnInf"))
        Finally
            ' The culture and the thickness are restored before any assertion can fail.
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            Exec("UPDATE Materiais SET Espessura=18 WHERE Codigo='MDF25'")
        End Try
        ' The Globals fields are shared, so GetValue(Nothing) reads them with no instance. Single
        ' also checks that exactly one part was listed.
        Dim g = frm.GetType().Assembly.GetType("Orcamento.EditorPortas.Globals")
        Dim peca = CType(g.GetField("ListaPecas").GetValue(Nothing), List(Of Orcamento.Quarovia.Pecas)).Single()
        ' Esp is the thickness in cm: 18.5 mm / 10 = 1.85.
        Assert.That({peca.Base, peca.Altura, peca.Esp}, [Is].EqualTo({59.5F, 72, 1.85F}))
        Dim mats = CType(g.GetField("ListaMateriais").GetValue(Nothing), List(Of Orcamento.Quarovia.Materiais))
        Assert.That(mats.Single(Function(m) m.Codigo = "MDF25").Espessura, [Is].EqualTo(18.5))
    End Sub

    ''' <summary>A block of a one-letter name in the drawing is passed over: the doors still change.</summary>
    <Test>
    Public Sub TodoPassaPorUmBlocoDeNomeDeUmaLetra()
        Using tr = doc.Database.TransactionManager.StartTransaction()
            Dim bt = CType(tr.GetObject(doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable)
            ' Creates an empty block definition named "x" and inserts it at (300, 0, 0) in model
            ' space.
            Dim b As New BlockTableRecord With {.Name = "x"}
            bt.Add(b)
            tr.AddNewlyCreatedDBObject(b, True)
            Dim ms = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
            Dim r As New BlockReference(New Autodesk.AutoCAD.Geometry.Point3d(300, 0, 0), b.ObjectId)
            ms.AppendEntity(r)
            tr.AddNewlyCreatedDBObject(r, True)
            tr.Commit()
        End Using
        Escolher("npB1")
        Clicar(Ctl(Of Button)(frm, "btnTodo"))
        Dim d = Salvo()
        Assert.That(d.Where(Function(o) o.StartsWith("insert np01 ")), [Is].Empty)
        ' The one-letter block's insert must still be in the saved drawing, untouched.
        Assert.That(d.Any(Function(o) o.StartsWith("insert x ")))
    End Sub

    ''' <summary>Leaving the window (Cancelar) leaves the drawing unlocked.</summary>
    <Test>
    Public Sub CancelarDestravaODesenho()
        Clicar(Ctl(Of Button)(frm, "btnCancelar"))
        ' The lock mode is read straight after Cancelar, with the document still open.
        Assert.That(doc.LockMode, [Is].EqualTo(DocumentLockMode.NotLocked))
    End Sub

    <Test>
    Public Sub MovelTrocaSoAsPortasDoMovelEscolhido()
        ' The queued answer is the pick that btnMovel asks for in the drawing. The assertions show
        ' that only aereo1's door and handle change.
        doc.Editor.Answers.Enqueue("1B0")
        Escolher("npB1")
        Clicar(Ctl(Of Button)(frm, "btnMovel"))
        Dim d = Salvo()
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1A2")) And d.Any(Function(o) o.StartsWith("insert puxadorid #1A8")))
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1B2") Or o.StartsWith("insert puxadorsd #1B8")), [Is].False)
        ' The block name here has no module-type segment, unlike the names btnInf produces.
        Assert.That(d.Single(Function(o) o.StartsWith("insert frente$COZ$npB1$60x72 ")), Does.Contain("attrib CODIGO ptabrir_sd;aereo1"))
        Assert.That(d.Single(Function(o) o.StartsWith("insert puxadorsd ")), Does.Contain("at=30,-1.8,157"))
    End Sub

    <Test>
    Public Sub UmaTrocaSoAPortaEscolhidaComOsMateriaisDela()
        doc.Editor.Answers.Enqueue("1B2")
        ' npC1 has no materials: the picked door's own (MDF18, FITA1, PUX0) fill the row.
        Escolher("npC1")
        Clicar(Ctl(Of Button)(frm, "btnUma"))
        Dim d = Salvo()
        ' Because npC1 has no board, MDF18, taken from the picked door, goes into the block name.
        Dim porta = d.Single(Function(o) o.StartsWith("insert frente$COZ$npC1$MDF18$60x72 "))
        ' The rail field is empty and the handle PUX0 comes from the picked door, with position 2.
        Assert.That(porta, Does.Contain("attrib NOME npC1").And.Contain("1000=ptabrir_sd;MDF18;;;FITA1;FITA1;FITA1;FITA1;0;domus;0;0;0;Porta;0;;PUX0;2;0"))
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1B2") Or o.StartsWith("insert puxadorsd #1B8")), [Is].False)
        Assert.That(d.Single(Function(o) o.StartsWith("insert puxadorsd ")), Does.Contain("at=30,-1.8,157"))
        Assert.That(d.Any(Function(o) o.StartsWith("insert np01 #1A2")) And d.Any(Function(o) o.StartsWith("insert puxadorid #1A8")))
    End Sub

    ''' <summary>A description with a ")" in the picked door's data stays whole, and so do the fields after it.</summary>
    <Test>
    Public Sub UmaGuardaADescricaoComParenteses()
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' The door's DOMUS_ORCA_NOME XData is replaced with a record whose description holds
            ' "Porta (vidro)".
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1B2), 0), OpenMode.ForWrite), Entity).XData =
                New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "DOMUS_ORCA_NOME"), New TypedValue(DxfCode.ExtendedDataAsciiString, "ptabrir_sd;MDF18;;;FITA1;FITA1;FITA1;FITA1;0;domus;0;0;0;Porta (vidro);0;;PUX0;2;0"))
            tr.Commit()
        End Using
        doc.Editor.Answers.Enqueue("1B2")
        Escolher("npC1")
        Clicar(Ctl(Of Button)(frm, "btnUma"))
        Dim porta = Salvo().Single(Function(o) o.StartsWith("insert frente$COZ$npC1$MDF18$60x72 "))
        Assert.That(porta, Does.Contain("ptabrir_sd;MDF18;;;FITA1;FITA1;FITA1;FITA1;0;domus;0;0;0;Porta (vidro);0;;PUX0;2;0"))
    End Sub

    <Test>
    Public Sub GerenciarAdicionaEditaSalvaEExcluiUmModelo()
        Dim lido As DataRow = Nothing
        NoEditor(Sub(f)
                     ' The FrmAdd script is queued before btnAdd opens the dialog. RdEspecial is
                     ' checked and the price is typed with a comma, and both are checked against
                     ' the saved row.
                     ScreenUser.Answers.Enqueue("window: FrmAdd: txtCodigo=npD1; txtDescr=Porta D; RdEspecial=True; txtValor=12,5; txtDwg=npD1.dwg; click=btnOk")
                     Ctl(Of Button)(f, "btnAdd").PerformClick()
                     ' The board picker offers every board (the editor sets no thickness): MDF18, MDF25.
                     Dim tp As New Timer With {.Interval = 100}
                     AddHandler tp.Tick, Sub()
                                            Dim p = System.Windows.Forms.Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "FrmPesquisa")
                                            If p Is Nothing OrElse Not Ctl(Of Control)(p, "TableLayoutPanel1").Visible OrElse Not Ctl(Of Button)(p, "btn2").Visible Then Return
                                            tp.Stop()
                                            Ctl(Of Button)(p, "btn2").PerformClick()
                                        End Sub
                     tp.Start()
                     Clicar(Ctl(Of Panel)(f, "btnPlacaPta"))
                     ScreenUser.Answers.Enqueue("window: FrmPesquisa: MatSelect=PUX1; close=OK")
                     ' Choosing rdDir stores pos 4 when the model is saved.
                     Ctl(Of RadioButton)(f, "rdDir").Checked = True
                     Clicar(Ctl(Of Panel)(f, "btnPux"))
                     Ctl(Of Button)(f, "btnSalvar").PerformClick()
                     ScreenUser.Answers.Enqueue("window: FrmAdd: txtDescr=Porta D2; click=btnOk")
                     ' The edit only changes the description to "Porta D2". The row read next must
                     ' keep the values saved before it.
                     Ctl(Of Button)(f, "btnEdit").PerformClick()
                     Dim t As New DataTable
                     Call New SqlDataAdapter("SELECT * FROM Portas WHERE Codigo='npD1'", conexao).Fill(t)
                     ' The row is copied out before btnDelete removes it, and the DataRow keeps
                     ' its values after that.
                     lido = t.Rows(0)
                     ' F12: the materials read in this session.
                     ScreenUser.Answers.Enqueue("window: FrmListaMats: close=Cancel")
                     ' Sends F12 through the protected OnKeyUp by reflection. The queued answer
                     ' closes FrmListaMats with Cancel.
                     GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.F12)})
                     ' Answers Yes to the delete confirmation. Without it, the row would stay and
                     ' the count check would fail.
                     ScreenUser.Answers.Enqueue("msgbox: Yes")
                     Ctl(Of Button)(f, "btnDelete").PerformClick()
                     ' Closing the editor lets the btnGerenciar click return, so the assertions
                     ' run.
                     Ctl(Of Button)(f, "btnCancelar").PerformClick()
                 End Sub)
        ' The editor opens modally from this click, and NoEditor's action runs inside it.
        Clicar(Ctl(Of Button)(frm, "btnGerenciar"))
        Assert.That({"Descricao", "Tipo", "chapa", "pux", "pos", "dwg"}.Select(Function(c) Trim(lido(c).ToString)), [Is].EqualTo({"Porta D2", "2", "MDF25", "PUX1", "4", "npD1.dwg"}))
        Assert.That(CDbl(lido("Valor")), [Is].EqualTo(12.5))
        Assert.That(ScreenUser.Seen, Has.Member("window: FrmListaMats").And.Some.Contains("Dados gravados!"))
        ' After the delete, no row with code npD1 may remain.
        Assert.That(Valor("SELECT COUNT(*) FROM Portas WHERE Codigo='npD1'"), [Is].EqualTo(0))
    End Sub

    ''' <summary>Salvar writes back the rail count and position the door model has stored.</summary>
    <Test>
    Public Sub GerenciarSalvarGuardaAsTravessasDoModelo()
        ' The rail count and position are set only in the database, so Salvar must write back what
        ' the model has stored.
        Exec("UPDATE Portas SET qtrav='2', postrav='H' WHERE Codigo='npB1'")
        Try
            NoEditor(Sub(f)
                         Dim g = Ctl(Of DataGridView)(f, "DtvFrentes")
                         g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(1).Value) = "npB1").Cells(1)
                         Ctl(Of Button)(f, "btnSalvar").PerformClick()
                         Ctl(Of Button)(f, "btnCancelar").PerformClick()
                     End Sub)
            Clicar(Ctl(Of Button)(frm, "btnGerenciar"))
            ' Trim drops padding from the stored columns before they are compared.
            Assert.That({"qtrav", "postrav"}.Select(Function(c) Trim(Valor("SELECT " & c & " FROM Portas WHERE Codigo='npB1'").ToString)), [Is].EqualTo({"2", "H"}))
        Finally
            ' The rail fields are cleared for the tests that follow, even when the editor or an
            ' assertion fails.
            Exec("UPDATE Portas SET qtrav='', postrav='' WHERE Codigo='npB1'")
        End Try
    End Sub

End Class
