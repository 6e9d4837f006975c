Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Orcamento.Quarovia

''' <summary>024 (Orcamento.Quarovia): the jobs of 012's APM, ATL, RTR, LTS, VEIO and REDX on
''' FrmAplicaMat, as 012 calls them, on tests/data/quarovia.dwg (modules "balcao" and "aereo") and a
''' database with their materials. Prompts and dialogs are answered through the stand-in.</summary>
<TestFixture>
Public Class QuaroviaTests
    ''' <summary>
    ''' dados is a fresh temporary folder made once per run in Banco, and pasta is the folder the VB
    ''' application info reports. listapecas.txt, dwgs-mat and the door drawings are written to
    ''' pasta or its parent.
    ''' </summary>
    Private dados, pasta As String
    ''' <summary>
    ''' Reopened from a fresh copy of quarovia.dwg before every test and closed without saving after
    ''' it, so one test's edits never reach the next.
    ''' </summary>
    Private doc As Document
    Private frm As FrmAplicaMat
    ''' <summary>
    ''' A single connection, opened once in Banco and handed to every FrmAplicaMat built here. Rows
    ''' a test changes must be put back in its Finally, because the database persists across tests.
    ''' </summary>
    Private ReadOnly conexao As New SqlConnection("Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True")

    Private Sub Exec(sql As String, ParamArray p() As Object)
        Dim cmd As New SqlCommand(sql, conexao)
        For k = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & k, p(k))
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Raises Click by calling the protected OnClick through reflection. Panels and picture boxes
    ''' used as buttons have no PerformClick.
    ''' </summary>
    Private Shared Sub Clicar(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>The drawing as saved: the line starting with ini and the indented lines under it.</summary>
    Private Function Salvo(ini As String) As String
        ' Every call overwrites salvo.dwg, so the text returned reflects the drawing at the moment
        ' of the call.
        Dim f = Path.Combine(dados, "salvo.dwg")
        doc.Database.SaveAs(f, DwgVersion.Current)
        ' The saved drawing is read as text lines; its sub-records (xdata, attrib) are the
        ' indented lines under the entity line.
        Dim ls = File.ReadAllLines(f)
        ' Only the first line with the prefix counts. That is why callers end prefixes with a
        ' handle or a space: "layer CAIXA$1.8 " cannot match a longer layer name.
        Dim i = Array.FindIndex(ls, Function(l) l.StartsWith(ini))
        Assert.That(i, [Is].GreaterThanOrEqualTo(0), ini)
        ' Lines are joined with LF, so an assertion ending in vbLf checks that a record value ends
        ' exactly there.
        Return String.Join(vbLf, {ls(i)}.Concat(ls.Skip(i + 1).TakeWhile(Function(l) l.StartsWith(" "))))
    End Function

    <OneTimeSetUp>
    Public Sub Banco()
        ' The GUID in "N" format makes the folder name unique per run.
        dados = Path.Combine(Path.GetTempPath(), "quarovia-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        ' Points the code under test at the temporary folder; Abrir sets it again before every
        ' test.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        conexao.Open()
        ' Each row is Codigo, Descricao, Tipo, Espessura, Img and mat1. The last value pairs a
        ' board with its edge, e.g. MDF18 with FITA1 and MDF25 with FITA2, which later shows up in
        ' the edge column of DtvEstrutura.
        For Each m In {({"MDF18", "MDF Branco 18", 0, 18, "mdf18.jpg", "FITA1"}), ({"MDF15", "MDF Branco 15", 0, 15, "", ""}),
                       ({"MDF25", "MDF Carvalho 18", 0, 18, "", "FITA2"}), ({"LACA", "Laca branca", 26, 1, "", ""}), ({"FITA1", "Fita branca", 3, 1, "", ""}),
                       ({"FITA2", "Fita carvalho", 3, 1, "", ""}), ({"PUX1", "Puxador perfil", 8, 2, "", ""}), ({"DOB1", "Dobradica", 10, 0, "", ""})}
            ' Each m is already an Object array, so VB passes it as the ParamArray itself and its
            ' six items become @p0 to @p5.
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Espessura,Img,mat1) VALUES (@p0,@p1,'1',@p2,@p3,@p4,@p5)", m)
        Next
        ' The adjustment table "domus" of the lower modules (CodigoTipo "balcao" = INF).
        For Each p In {({"lateral", "MDF25", "", "FITA2"}), ({"BASE", "MDF18", "", "FITA1"}), ({"ptabrir", "MDF18", "LACA", ""})}
            ' These are updates, not inserts, so the 'domus'/'INF' piece rows must already exist.
            ' @p0 is the piece name, @p1 the board, @p2 the outer covering and @p3 the top edge.
            Exec("UPDATE Pecas SET Material=@p1, RevestimentoExt=@p2, FitaAcima=@p3 WHERE NomeTabela='domus' AND tipo='INF' AND Peça=@p0", p)
        Next
        ' A positional insert that depends on the table's column order. It attaches hardware DOB1
        ' to the lateral of INF modules, which later appears as "FERRAGENS 1000=DOB1;Dobradica;".
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus',@p0,'INF','Dobradica','lateral','','',5,2,10,'NENHUM',10,0,0,0,3.5,1.2)", "DOB1")
        ' Door model npA1, expected in the fronts grid and in the FRENTE$npA1 layer names.
        Exec("INSERT INTO Portas (Codigo,Descricao,Tipo,Valor,img) VALUES (@p0,'Porta lisa','1',0,'')", "npA1")
    End Sub

    <SetUp>
    Public Sub Abrir()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        Dim f = Path.Combine(dados, "quarovia.dwg")
        ' The copy overwrites the previous test's file; the source lies two folders above the test
        ' directory, under data.
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "quarovia.dwg"), f, True)
        doc = Application.DocumentManager.Open(f)
        ' Queued answers and seen messages are cleared before answering starts again. Tests
        ' enqueue an answer before the call that raises its prompt or window.
        AcadStandIn.ScreenUser.Answers.Clear()
        AcadStandIn.ScreenUser.Seen.Clear()
        AcadStandIn.ScreenUser.Start()
        ' Built but not shown: meload shows it, while atualizar reads without showing.
        frm = New FrmAplicaMat(doc, conexao)
    End Sub

    <TearDown>
    Public Sub Fechar()
        ' Answering is stopped first, then the form and the drawing are dropped. File.Delete does
        ' not fail when listapecas.txt was never written.
        AcadStandIn.ScreenUser.Stop()
        frm.Dispose()
        doc.CloseAndDiscard()
        File.Delete(Path.Combine(pasta, "listapecas.txt"))
    End Sub

    <Test>
    Public Sub ApmLeODesenhoEMostraAJanela()
        frm.meload()
        Assert.That(frm.Visible)
        Dim est = Ctl(Of DataGridView)(frm, "DtvEstrutura"), mods = Ctl(Of DataGridView)(frm, "DtvModulos")
        ' Columns 1, 2 and 5 hold layer, board and edge. The MDF18 row gets FITA1 through its mat1
        ' value.
        Assert.That(est.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(2).Value & " " & r.Cells(5).Value),
                    [Is].EqualTo({"CAIXA$1.8 MDF18 FITA1", "CAIXA$1.5 MDF15 FITA1"}))
        ' Column 8 of the first front holds the door model inserted in Banco.
        Assert.That(Ctl(Of DataGridView)(frm, "DtvFrentes").Rows(0).Cells(8).Value, [Is].EqualTo("npA1"))
        ' Module type from CodigoTipo (tipomovel), description from the group.
        Assert.That(mods.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value & " " & r.Cells(3).Value),
                    [Is].EqualTo({"balcao Balcao INF", "aereo Aereo SUP"}))
        ' The texture lies in the folder of Parametros' dirtex.
        Assert.That(Ctl(Of Panel)(frm, "btnPlaca").Tag, [Is].EqualTo("MDF18;MDF Branco 18;C:\DomusCADTexturas\mdf18.jpg"))
        ' Selecting the first module fills DtvPecas with that module's pieces. Row 1 is the base:
        ' handle 1A1 in column 5 and board MDF18 in column 7.
        mods.CurrentCell = mods.Item(0, 0)
        Dim base = Ctl(Of DataGridView)(frm, "DtvPecas").Rows(1)
        Assert.That({base.Cells(0).Value, base.Cells(1).Value, base.Cells(5).Value, base.Cells(7).Value}, [Is].EqualTo({"BASE", "Base", "1A1", "MDF18"}))
    End Sub

    <Test>
    Public Sub ApmComAsTexturasNumaPastaAbsoluta()
        ' dirtex an absolute folder, as under Mono: the window draws the board's texture.
        Using b As New Bitmap(8, 8)
            ' An 8 by 8 JPEG named as MDF18's Img, so a texture file really exists in the new
            ' folder.
            b.Save(Path.Combine(dados, "mdf18.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' The change lasts in the database, so Finally restores the value the first test checks in
        ' btnPlaca's Tag.
        Exec("UPDATE Parametros SET Valor=@p0 WHERE Codigo='dirtex'", dados)
        Try
            ' The form is rebuilt so that meload reads the new texture folder.
            frm.Dispose()
            frm = New FrmAplicaMat(doc, conexao)
            frm.meload()
            Assert.That(frm.Visible)
        Finally
            Exec("UPDATE Parametros SET Valor='C:\DomusCADTexturas' WHERE Codigo='dirtex'")
        End Try
    End Sub

    <Test>
    Public Sub JanelaEscolheAChapaDaCamadaEAplica()
        frm.meload()
        ' The answer must be queued before the click, because the click opens FrmPesquisa and
        ' waits for it.
        AcadStandIn.ScreenUser.Answers.Enqueue("window: FrmPesquisa: MatSelect=MDF25; close=OK")
        Clicar(Ctl(Of Panel)(frm, "btnPlaca"))
        Dim est = Ctl(Of DataGridView)(frm, "DtvEstrutura")
        ' Choosing MDF25 also brings in its mat1 edge, FITA2.
        Assert.That({est.Item(2, 0).Value, est.Item(5, 0).Value}, [Is].EqualTo({"MDF25", "FITA2"}))
        Ctl(Of CheckBox)(frm, "ChkBordas").Checked = True
        Ctl(Of Button)(frm, "btnAplicarMat").PerformClick()
        ' "Aplicar o revestimento nas bordas" reaches the piece (RevBordas, field 13).
        Assert.That(Salvo("solid #1A1"), Does.Contain("1000=BASE;balcao;MDF25;;;FITA2;").And.Contain(";domus;0;0;1;Base;"))
        ' The lateral block reference on the same layer is rewritten too, not only solids.
        Assert.That(Salvo("insert lateral$CAIXA$1.8 #1B0"), Does.Contain("1000=lateral;MDF25;;;FITA2;"))
        ' The layer entry itself takes the new material.
        Assert.That(Salvo("layer CAIXA$1.8 "), Does.Contain("material=MDF25"))
        ' Solid 1B6 lies on the second structure row and keeps MDF15, since only the first row was
        ' changed.
        Assert.That(Salvo("solid #1B6"), Does.Contain(";MDF15;"))
    End Sub

    <Test>
    Public Sub JanelaLimpaABordaDaFrente()
        frm.meload()
        Dim est = Ctl(Of DataGridView)(frm, "DtvEstrutura")
        ' Column 6 is filled by hand so there is a front edge for the button to clear.
        est.Item(6, 0).Value = "FITA1"
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Clicar(Ctl(Of PictureBox)(frm, "btnDelBordaFront"))
        ' Clearing leaves an empty string, not Nothing.
        Assert.That(est.Item(6, 0).Value, [Is].EqualTo(""))
    End Sub

    ''' <summary>MDF25 is in no piece of the drawing yet: its material is made by the edit.</summary>
    <TestCase("MDF15"), TestCase("MDF25")>
    Public Sub JanelaEditaUmaPecaDaGrade(chapa As String)
        frm.meload()
        Ctl(Of DataGridView)(frm, "DtvModulos").CurrentCell = Ctl(Of DataGridView)(frm, "DtvModulos").Item(0, 0)
        ' The editor window gets the board typed in and btnAltera clicked.
        AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: Chapa=" & chapa & "; click=btnAltera")
        Dim pecas = Ctl(Of DataGridView)(frm, "DtvPecas")
        ' A click on cell (20, 0) of DtvPecas opens EditaMaterial for the first piece, the lateral
        ' 1A0. OnCellClick is protected, hence reflection.
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pecas, {New DataGridViewCellEventArgs(20, 0)})
        Assert.That(pecas.Item(7, 0).Value, [Is].EqualTo(chapa))
        ' The solid moves to the layer named after the new board. For MDF25 that layer is created
        ' by this edit.
        Assert.That(Salvo("solid #1A0"), Does.Contain("layer=CAIXA$" & chapa).And.Contain("1000=lateral;balcao;" & chapa & ";"))
        Assert.That(Salvo("layer CAIXA$" & chapa & " "), Does.Contain("material=" & chapa))
    End Sub

    <Test>
    Public Sub AtlLeSemMostrarEDaAsPecasSemMaterialOsDaTabela()
        frm.atualizar()
        Assert.That(frm.Visible, [Is].False)
        Assert.That(Ctl(Of DataGridView)(frm, "DtvModulos").Rows.Count, [Is].EqualTo(2))
        ' The base had no material in the drawing, so it takes MDF18 and FITA1 from the domus row
        ' set in Banco.
        Assert.That(Salvo("solid #1A1"), Does.Contain("1000=BASE;balcao;MDF18;;;FITA1;;;;0;domus;0;0;0;Base;"))
    End Sub

    <Test>
    Public Sub RtrRestauraPelaTabelaDeAjustes()
        ' Restoring asks for confirmation first; the queued Yes answers it.
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        frm.restaurar()
        Dim lateral = Salvo("solid #1A0")
        Assert.That(lateral, Does.Contain("1000=lateral;balcao;MDF25;;;FITA2;"))
        Assert.That(lateral, Does.Contain("xdata FERRAGENS 1000=DOB1;Dobradica;"))
        ' The saved record of this insert begins with a quote, hence the doubled quote in the
        ' expected text.
        Assert.That(Salvo("insert np01 #1A2"), Does.Contain("1000=""ptabrir;MDF18;LACA;;;;;;0;domus;0;0;0;Porta de abrir;"))
    End Sub

    <Test>
    Public Sub RtrReinsereOBlocoComAsFerragensRestauradas()
        ' On layer "0" the block no longer fits its name: it is inserted again from dwgs-mat.
        Directory.CreateDirectory(Path.Combine(pasta, "dwgs-mat"))
        ' A minimal drawing in the text form this drawing loader reads: a header line, then one
        ' face. It is the source for reinserting the lateral block.
        File.WriteAllText(Path.Combine(pasta, "dwgs-mat", "lateral.dwg"), "AcadStandIn drawing 1" & vbLf & "face p0=0,0,0 p1=0,1,0 p2=0,1,1 p3=0,0,1")
        ' Added only for this test and removed in Finally, so other tests see only DOB1.
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus',@p0,'SUP','Suporte','lateral','','',1,4,4,'NENHUM',3,0,0,0,0.5,1)", "SUP1")
        Try
            Using tr = doc.Database.TransactionManager.StartTransaction()
                ' Handle 1B0, the lateral block reference, is moved to layer "0" so its layer no
                ' longer matches its name.
                CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1B0), 0), OpenMode.ForWrite), Entity).Layer = "0"
                tr.Commit()
            End Using
            AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
            frm.restaurar()
            ' The reinserted block's name starts with lateral$0$, after its new layer.
            Assert.That(Salvo("insert lateral$0$"), Does.Contain("xdata FERRAGENS 1000=SUP1;Suporte;"))
        Finally
            Exec("DELETE FROM OutrosEscolhidosTabelas WHERE Codigo=@p0", "SUP1")
            Directory.Delete(Path.Combine(pasta, "dwgs-mat"), True)
        End Try
    End Sub

    <Test>
    Public Sub JanelaRestauraEReabreComAsListasNovas()
        frm.meload()
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Clicar(Ctl(Of Control)(frm, "btnUpdate2"))
        ' The restore opens a new window; the last open FrmAplicaMat is that one.
        Dim nova = System.Windows.Forms.Application.OpenForms.OfType(Of FrmAplicaMat).Last()
        ' Aplicar on the reopened window keeps what was restored.
        Ctl(Of Button)(nova, "btnAplicarMat").PerformClick()
        ' Disposed here because TearDown disposes only frm.
        nova.Dispose()
        Assert.That(Salvo("solid #1A0"), Does.Contain("1000=lateral;balcao;MDF25;"))
    End Sub

    <Test>
    Public Sub LtsGravaEAbreAListaDePecas()
        ' Under pt-BR, as the suite runs: the sizes keep their decimal point in the comma-separated rows.
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' pt-BR uses a comma as decimal separator. The old culture is restored in Finally so later
        ' tests are unaffected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        Try
            frm.listar()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        Dim lista = File.ReadAllLines(Path.Combine(pasta, "listapecas.txt"))
        Assert.That(lista.Length, [Is].EqualTo(5))
        ' Row 4 is the aereo shelf 1B6. 56.40 keeps its point even under pt-BR.
        Assert.That(lista(4), Does.StartWith("aereo,56.40,33.00,1.50,prateleira,").And.Contain(",1B6,").And.EndWith(",MDF15,,,FITA1,,,,0,domus,0,0,0,Prateleira"))
        ' No program opens a .txt here: the user is told where the list is.
        Assert.That(AcadStandIn.ScreenUser.Seen, Has.Some.Contains("listapecas.txt"))
    End Sub

    <Test>
    Public Sub VeioRotacionaOVeioDasPecas()
        ' The handles are answered as one space-separated line for the selection prompt.
        doc.Editor.Answers.Enqueue("1A0 1A2")
        frm.RotacionarVeio()
        ' Rotation appends H to the board, so MDF18 becomes MDF18H on layer CAIXA$MDF18H, and the
        ' two flags after domus go from 0;0 to 1;1.
        Assert.That(Salvo("solid #1A0"), Does.Contain("layer=CAIXA$MDF18H").And.Contain(";domus;1;1;0;Lateral;"))
        Assert.That(Salvo("layer CAIXA$MDF18H "), Does.Contain("material=MDF18H"))
        ' A door takes the rotated ("H") material of its outer covering.
        Assert.That(Salvo("layer FRENTE$MDF18H "), Does.Contain("material=LACAH"))
    End Sub

    <Test>
    Public Sub VeioRotacionaOBlocoDeNomeVazio()
        ' A side block whose NOME attribute is empty takes the module "MODULO" and is rotated too.
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' Handle 1B1 is the NOME attribute of block 1B0; it is emptied here.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1B1), 0), OpenMode.ForWrite), AttributeReference).TextString = ""
            tr.Commit()
        End Using
        doc.Editor.Answers.Enqueue("1B0")
        frm.RotacionarVeio()
        Assert.That(Salvo("insert lateral$CAIXA$1.8 #1B0"), Does.Contain("layer=CAIXA$MDF18H").And.Contain("attrib NOME MODULO"))
    End Sub

    <Test>
    Public Sub RedxEditaUmaPecaEscolhida()
        ' The door 1A2 is picked, then its board is changed in the editor.
        doc.Editor.Answers.Enqueue("1A2")
        AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: Chapa=MDF25; click=btnAltera")
        frm.Props()
        ' The outer covering stays in the outer slot.
        Assert.That(Salvo("insert np01 #1A2"), Does.Contain("layer=FRENTE$npA1$MDF25").And.Contain("1000=ptabrir;MDF25;LACA;;FITA1;"))
    End Sub

    <Test>
    Public Sub RedxDaAsFerragensDaTabelaAOSolidoEscolhidoDepoisDeOutro()
        ' The lateral picked first gets its hardware; the base picked next still gets its own; the
        ' shelf of module "aereo" gets the row of that module's type (SUP).
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus',@p0,'INF','Cantoneira','BASE','','',2,2,10,'NENHUM',10,0,0,0,3.5,1.2)", "CANT1")
        ' Both rows are removed in Finally by code.
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('domus',@p0,'SUP','Suporte','prateleira','','',1,4,10,'NENHUM',10,0,0,0,3.5,1.2)", "SUP1")
        Try
            ' Each Props call takes one pick and one window answer, in this order: lateral, base,
            ' then the aereo shelf.
            doc.Editor.Answers.Enqueue("1A0")
            AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: click=btnAltera")
            frm.Props()
            doc.Editor.Answers.Enqueue("1A1")
            AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: click=btnAltera")
            frm.Props()
            doc.Editor.Answers.Enqueue("1B6")
            AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: click=btnAltera")
            frm.Props()
            Assert.That(Salvo("solid #1A0"), Does.Contain("xdata FERRAGENS 1000=DOB1;Dobradica;"))
            Assert.That(Salvo("solid #1A1"), Does.Contain("xdata FERRAGENS 1000=CANT1;Cantoneira;"))
            Assert.That(Salvo("solid #1B6"), Does.Contain("xdata FERRAGENS 1000=SUP1;Suporte;"))
        Finally
            Exec("DELETE FROM OutrosEscolhidosTabelas WHERE Codigo IN (@p0,@p1)", "CANT1", "SUP1")
        End Try
    End Sub

    <Test>
    Public Sub ZoomWinCentraAVistaNaJanela()
        ' ZoomWin is private and Shared, so it is invoked with no instance and given the editor
        ' and two opposite corners.
        GetType(FrmAplicaMat).GetMethod("ZoomWin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing,
            {doc.Editor, New Autodesk.AutoCAD.Geometry.Point3d(10, 20, 0), New Autodesk.AutoCAD.Geometry.Point3d(70, 100, 5)})
        Dim v = doc.Editor.GetCurrentView()
        ' Worked numbers: centre is ((10+70)/2, (20+100)/2) = (40, 60), width is 70-10 = 60 and
        ' height is 100-20 = 80. Z plays no part.
        Assert.That({v.CenterPoint.X, v.CenterPoint.Y, v.Width, v.Height}, [Is].EqualTo({40, 60, 60, 80}))
    End Sub

    ''' <summary>SetOutrosPeca on the window filled as APM fills it (which rewrites the records), after
    ''' the DOMUS record of solid h is set to registro, each piece with the hardware row to write.</summary>
    Private Sub Outros(h As Long, registro As String, ParamArray pecasDesenho() As String)
        frm.meload()
        Ctl(Of DataGridView)(frm, "DtvModulos").CurrentCell = Ctl(Of DataGridView)(frm, "DtvModulos").Item(0, 0)
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' The solid's DOMUS record is replaced by the given text before the pieces are
            ' processed.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(h), 0), OpenMode.ForWrite), Entity).XData =
                New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, registro))
            tr.Commit()
        End Using
        Dim pecas = Ctl(Of DataGridView)(frm, "DtvPecas")
        pecas.CurrentCell = pecas.Item(0, 0)
        Dim tipo = GetType(FrmAplicaMat), f = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each p In pecasDesenho
            ' Set before every call, so each piece is written with the same hardware row.
            tipo.GetField("nvalxdata", f).SetValue(frm, "DOB1;Dobradica;2;3;6")
            tipo.GetMethod("SetOutrosPeca", f).Invoke(frm, {p})
        Next
    End Sub

    <Test>
    Public Sub OutrosLeSoORegistroDaPecaDeCadaSolido()
        ' 1A1's short record is followed by tipoaju; 1B6 has tipoaju before its record, read after 1A0's.
        Outros(&H1A1, "BASE;balcao", "1A1", "1A0", "1B6")
        ' "Erro:" marks the error message; none may appear here.
        Assert.That(AcadStandIn.ScreenUser.Seen, Has.None.Contains("Erro:"))
        ' The short base record stays as it was, ending at the line break, and the hardware is
        ' added.
        Assert.That(Salvo("solid #1A1"), Does.Contain("1000=BASE;balcao" & vbLf).And.Contain("xdata FERRAGENS 1000=DOB1;Dobradica;2;3;6"))
        Assert.That(Salvo("solid #1B6"), Does.Contain(";1;domus;0;0;0" & vbLf).And.Contain("xdata FERRAGENS 1000=DOB1;Dobradica;2;3;6"))
    End Sub

    <Test>
    Public Sub OutrosComRegistroCurtoAvisaENadaMuda()
        ' A record of three fields is too short: an error is shown and no hardware is written.
        Outros(&H1A0, "lateral;balcao;MDF18", "1A0")
        Assert.That(AcadStandIn.ScreenUser.Seen, Has.Some.Contains("Erro:"))
        Assert.That(Salvo("solid #1A0"), Does.Contain("1000=lateral;balcao;MDF18" & vbLf).And.Not.Contain("FERRAGENS"))
    End Sub

    <Test>
    Public Sub ApmGuardaAEspessuraComDecimais()
        ' A board 18.5 mm thick keeps its half millimetre in the materials APM reads.
        Exec("UPDATE Materiais SET Espessura=18.5 WHERE Codigo='MDF18'")
        Try
            frm.meload()
        Finally
            Exec("UPDATE Materiais SET Espessura=18 WHERE Codigo='MDF18'")
        End Try
        ' ListaMateriais is a Shared field of Globals that meload fills; it is read through
        ' reflection.
        Dim mats = CType(GetType(FrmAplicaMat).Assembly.GetType("Orcamento.Quarovia.Globals").GetField("ListaMateriais").GetValue(Nothing), List(Of Materiais))
        Assert.That(mats.Single(Function(m) m.Codigo = "MDF18").Espessura, [Is].EqualTo(18.5))
    End Sub

    ''' <summary>UpdateUmaPorta on the fronts picked by their handles (the window filled as APM fills
    ''' it): the generic door model with board MDF18, edge FITA1 and handle pux at position pos.</summary>
    Private Sub Portas(pecas As String, pux As String, pos As Integer)
        ' GetSelection consumes the queued handles to make the selection passed to UpdateUmaPorta.
        doc.Editor.Answers.Enqueue(pecas)
        Dim sel = doc.Editor.GetSelection()
        ' The door model is npA1, the board MDF18, the edge FITA1 and the handle pux at position
        ' pos; the selection goes last.
        GetType(FrmAplicaMat).GetMethod("UpdateUmaPorta", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm,
            {"npA1", 0, "2", "MDF18", "FITA1", "", pux, pos, "", 0, "", sel})
    End Sub

    <Test>
    Public Sub PortaSemTabelaDeAjustesAvisa()
        ' A front without tipoaju has no table file to read: the error is shown, nothing changes.
        frm.meload()
        Using tr = doc.Database.TransactionManager.StartTransaction()
            ' Xdata with the tipoaju app name alone leaves the front without a table name.
            CType(tr.GetObject(doc.Database.GetObjectId(False, New Handle(&H1A2), 0), OpenMode.ForWrite), Entity).XData = New ResultBuffer(New TypedValue(1001, "tipoaju"))
            tr.Commit()
        End Using
        Portas("1A2", "", 0)
        ' The error names the .txt table file that could not be read.
        Assert.That(AcadStandIn.ScreenUser.Seen, Has.Some.Contains(".txt"))
        Assert.That(Salvo("insert np01 #1A2"), Does.Contain("1000=ptabrir;MDF18;LACA;"))
    End Sub

    <Test>
    Public Sub PortasDoMesmoTamanhoGuardamCadaUmaOSeuPuxador()
        ' A second door of the same size on the same layer; the first gets handle PUX1 (type 8) on top,
        ' which shortens its panel by the handle, the second none.
        Dim f = Path.Combine(dados, "quarovia.dwg"), pai = Path.GetDirectoryName(pasta)
        ' The form and drawing are closed so the file can be appended to and opened again.
        frm.Dispose()
        doc.CloseAndDiscard()
        ' Appends door 1C0 in the drawing's text form: same 60 by 72 size (scale 60,1.8,72) and
        ' same FRENTE$npA1 layer as 1A2, with table domus.
        File.AppendAllText(f, String.Join(vbLf, {"insert np01 #1C0 at=100,-1.8,0 scale=60,1.8,72 layer=""FRENTE$npA1""",
            "  xdata tipoaju 1000=domus", "  xdata DOMUS_ORCA_NOME 1000=""ptabrir;MDF18;LACA;;FITA1;FITA1;FITA1;FITA1;0;domus;0;0;0;Porta;0;;;1;0;1""",
            "  attrib NOME ""npA1"" #1C1 at=100,-1.8,0 height=1", "  attrib CODIGO ""ptabrir;balcao"" #1C2 at=100,-1.8,0 height=1",
            "  attrib LARGURA 60 #1C3 at=100,-1.8,0 height=1", "  attrib ALTURA 72 #1C4 at=100,-1.8,0 height=1",
            "  attrib PROFUNDIDADE 1.8 #1C5 at=100,-1.8,0 height=1", ""}))
        doc = Application.DocumentManager.Open(f)
        frm = New FrmAplicaMat(doc, conexao)
        ' A table file of 200 lines of "0" in pai, read while the doors are updated.
        File.WriteAllText(Path.Combine(pai, "domus.txt"), String.Join(vbCrLf, Enumerable.Repeat("0", 200)))
        File.Copy(Path.Combine(pasta, "..", "..", "data", "frente.dwg"), Path.Combine(pasta, "frente.dwg"), True)
        ' A one-attribute drawing (NOME) written as frentee.dwg beside frente.dwg.
        File.WriteAllText(Path.Combine(pasta, "frentee.dwg"), "AcadStandIn drawing 1" & vbLf & "attdef NOME """" at=0,0,0 height=0.01 prompt=""Nome""")
        Try
            frm.meload()
            ' The first door gets handle PUX1 at position 1; the second gets none.
            Portas("1A2", "PUX1", 1)
            Portas("1C0", "", 0)
            Dim porta = Salvo("insert frentee")
            Assert.That(porta, Does.Contain(";PUX1;"))
            ' The block name is the second word of the insert line. Its height of 71.7999 instead
            ' of 72 shows the panel was shortened by the handle.
            Assert.That(Salvo("block " & porta.Split(" "c)(1) & " "), Does.Contain("scale=-60,1.8,71.7999"))
        Finally
            ' The files made for this test are removed even when an assertion fails.
            File.Delete(Path.Combine(pai, "domus.txt"))
            File.Delete(Path.Combine(pasta, "frente.dwg"))
            File.Delete(Path.Combine(pasta, "frentee.dwg"))
        End Try
    End Sub

    <Test>
    Public Sub RedxTrocaORevestimentoDaPorta()
        doc.Editor.Answers.Enqueue("1A2")
        ' Outer and inner coverings and the top edge change; the board stays MDF18.
        AcadStandIn.ScreenUser.Answers.Enqueue("window: EditaMaterial: RevestimentoExt=MDF15; RevestimentoInt=LACA; FitaSup=FITA2; click=btnAltera")
        frm.Props()
        ' The layer and every face take the new coverings and edge, as the data does.
        Assert.That(Salvo("insert np01 #1A2"), Does.Contain("1000=ptabrir;MDF18;MDF15;LACA;FITA2;"))
        Assert.That(Salvo("layer FRENTE$npA1$MDF18 "), Does.Contain("material=MDF15"))
        ' The block's faces take every new material: both coverings and the edge.
        Assert.That(Salvo("block np01 "), Does.Contain("material=MDF15").And.Contain("material=LACA").And.Contain("material=FITA2"))
    End Sub

End Class
