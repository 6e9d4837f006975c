Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Orcamento.EditaListaTabela

''' <summary>005 (Orcamento.EditaListaTabela): the jobs of 012's LTAB (FrmEditorLista) and EMD
''' (FrmEditorModulos) on a database of their own with the adjustment tables "cozinha" and
''' "banheiro" (listed with "domus" in listaaju.txt, in the folder above the program's).</summary>
<TestFixture>
Public Class EditaListaTests
    ''' <summary>
    ''' pasta is the program's folder; acima is its parent, which holds listaaju.txt and the
    ''' per-table adjustment files.
    ''' </summary>
    Private pasta, acima As String
    Private doc As Document
    Private conexao As SqlConnection
    ''' <summary>
    ''' Only files that did not exist before a test wrote them, so teardown deletes what the test
    ''' created and leaves older files in place.
    ''' </summary>
    Private ReadOnly criados As New List(Of String)
    ''' <summary>
    ''' Ticks at 100 ms. It keeps firing inside the nested message loop of a modal dialog, so it can
    ''' act on forms that a button click has opened and is blocking on.
    ''' </summary>
    Private WithEvents tm As Timer
    ''' <summary>
    ''' Actions keyed by form class name, each run at most once. An action may register the next
    ''' one; the EditaMaterial action registers FrmPesquisa, for example.
    ''' </summary>
    Private ReadOnly acoes As New Dictionary(Of String, Action(Of Form))

    ''' <summary>
    ''' When each matching modal form was first seen, so it is given 400 ms to settle before being
    ''' acted on.
    ''' </summary>
    Private ReadOnly vistos As New Dictionary(Of Form, DateTime)

    ''' <summary>Acts on each modal form once it is up (its Load may pump messages), by its class
    ''' name; message boxes are AcadStandIn.ScreenUser's.</summary>
    Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
        ' A snapshot with ToList, because an action can open or close forms and change OpenForms.
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
            Dim acao As Action(Of Form) = Nothing
            ' Only a visible modal form whose class has a pending action qualifies. Other forms,
            ' including the editor shown with Show, are skipped.
            If f.Modal AndAlso f.Visible AndAlso acoes.TryGetValue(f.GetType.Name, acao) Then
                If Not vistos.ContainsKey(f) Then vistos(f) = DateTime.Now
                ' Until 400 ms have passed, the tick gives up, which at a 100 ms interval is about
                ' four ticks after first sight. Exit For also means at most one form is handled
                ' per tick.
                If (DateTime.Now - vistos(f)).TotalMilliseconds < 400 Then Exit For
                ' The action is removed before it is queued, so a later tick cannot queue it a
                ' second time while it is still pending.
                acoes.Remove(f.GetType.Name)
                ' BeginInvoke runs the action later on the form's own message loop, so the tick
                ' returns first and the action's own modal dialogs do not block the timer.
                f.BeginInvoke(Sub() acao(f))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Clicks c as the user does (also a button the designer leaves disabled: its handler).</summary>
    Private Shared Sub Clicar(c As Control)
        ' Calls the protected Control.OnClick through reflection, which raises Click without
        ' PerformClick's checks. It also works on a Panel such as btnPlaca, which has no
        ' PerformClick.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Sub Exec(sql As String, ParamArray p() As Object)
        Dim cmd As New SqlCommand(sql, conexao)
        For k = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & k, p(k))
        Next
        ' The connection is opened lazily and left open. This also reopens it after an editor has
        ' closed it on an error.
        If conexao.State = ConnectionState.Closed Then conexao.Open()
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Returns each row as its fields joined by ";". Each field is trimmed, and a DBNull field
    ''' becomes empty, so a row with no material and no edge reads "domus;;".
    ''' </summary>
    Private Function Linhas(sql As String) As List(Of String)
        If conexao.State = ConnectionState.Closed Then conexao.Open()
        Dim l As New List(Of String)
        Using dr = New SqlCommand(sql, conexao).ExecuteReader()
            While dr.Read()
                l.Add(String.Join(";", Enumerable.Range(0, dr.FieldCount).Select(Function(i) Trim(dr(i).ToString))))
            End While
        End Using
        Return l
    End Function

    Private Sub Arquivo(p As String, texto As String)
        ' The file is recorded before it is written, so an existing file is overwritten but is
        ' never listed for deletion.
        If Not File.Exists(p) Then criados.Add(p)
        File.WriteAllText(p, texto)
    End Sub

    ''' <summary>The grid's rows as "table;type;piece".</summary>
    Private Shared Function Grade(g As DataGridView) As String()
        ' With &, a Nothing cell becomes an empty string, so an empty cell leaves an empty field
        ' rather than failing.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & ";" & r.Cells(1).Value & ";" & r.Cells(2).Value)).ToArray
    End Function

    Private Shared Sub Linha(g As DataGridView, coluna As Integer, valor As String)
        ' Makes the first row whose given column equals valor the current one, by selecting its
        ' column 0. First throws if no row matches.
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(coluna).Value = valor).Cells(0)
    End Sub

    <SetUp>
    Public Sub Preparar()
        ' Each test gets its own temporary folder, named with a GUID, and ORCAMENTO_DATA points at
        ' it.
        Dim dados = Path.Combine(Path.GetTempPath(), "editalista-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        ' Connects to the local SQL Server catalogue Orcamento.mdf with Windows authentication.
        conexao = New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        For Each m In {({"MDF18", "MDF Branco 18", 1, 18}), ({"MDF25", "MDF Carvalho 25", 1, 25}), ({"MDF25B", "MDF Nogueira 25", 1, 25}),
                       ({"FITA1", "Fita branca", 3, 1}), ({"LACA", "Laca branca", 26, 1}), ({"PUX1", "Puxador perfil", 18, 0})}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Espessura,Img) VALUES (@p0,@p1,'1',@p2,@p3,'')", m)
        Next
        ' Chapas gets only MDF18, so DtvChapas cell (1, 0) is MDF18 unless a test adds another
        ' sheet.
        Exec("INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Textura,Fita) VALUES ('MDF18','MDF Branco 18',2750,1850,18,300,'','FITA1')")
        Exec("INSERT INTO Fitas (Codigo,Descricao) VALUES ('FITA1','Fita branca')")
        For Each t In {"cozinha", "banheiro"}
            ' Each of the two tables gets the same three pieces: INF base with no edge, INF
            ' ptabrir in MDF25 with FITA1 on the top edge, and SUP lateral with FITA1 on top. p(4)
            ' fills FitaAcima.
            For Each p In {({"INF", "base", "Base", "MDF18", ""}), ({"INF", "ptabrir", "Porta de abrir", "MDF25", "FITA1"}), ({"SUP", "lateral", "Lateral", "MDF18", "FITA1"})}
                Exec("INSERT INTO Pecas (NomeTabela,tipo,[Peça],NomePeca,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) VALUES (@p0,@p1,@p2,@p3,@p4,'','','',@p5,'','',0)", t, p(0), p(1), p(2), p(3), p(4))
            Next
        Next
        ' The only seeded hardware is hinge DOB1 on cozinha's INF ptabrir. It becomes row 0 of
        ' that piece's hardware grid.
        Exec("INSERT INTO OutrosEscolhidosTabelas VALUES ('cozinha','DOB1','INF','Dobradica','ptabrir','','Porta de abrir',7.5,2,15,'NENHUM',100,0,0,0,35,12)")
        ' Module codes with the types that EmdListaOsModulosPorTipo expects under their
        ' categories.
        For Each c In {({"gavetao", "GAG"}), ({"basculante", "SAG"}), ({"nicho", "INT"}), ({"canto", "IRR"})}
            Exec("INSERT INTO CodigoTipo (Codigo,Tipo,NomeMovel) VALUES (@p0,@p1,'')", c)
        Next
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        acima = Path.GetDirectoryName(pasta)
        ' The table list is one name per line, and its order is the order asserted for CbTabelas.
        Arquivo(Path.Combine(acima, "listaaju.txt"), "domus" & vbCrLf & "cozinha" & vbCrLf & "banheiro" & vbCrLf)
        ' Only cozinha has an adjustment file. banheiro has none, which
        ' LtabNaoDuplicaATabelaSemSeuArquivo relies on.
        Arquivo(Path.Combine(acima, "cozinha.txt"), "ajustes")
        ' A new drawing document, which is passed to each editor's constructor.
        doc = Application.DocumentManager.Add("")
        ' Clears queued answers and recorded messages so that nothing carries over from an earlier
        ' test.
        AcadStandIn.ScreenUser.Answers.Clear()
        AcadStandIn.ScreenUser.Seen.Clear()
        AcadStandIn.ScreenUser.Start()
        tm = New Timer With {.Interval = 100}
        tm.Start()
    End Sub

    <TearDown>
    Public Sub Limpar()
        ' The timer is stopped first, so that no pending action fires while the forms are being
        ' closed.
        tm.Stop()
        acoes.Clear()
        vistos.Clear()
        AcadStandIn.ScreenUser.Stop()
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList : f.Close() : Next
        ' copia.txt is added because duplication creates it through the program rather than
        ' through Arquivo.
        For Each p In criados.Concat({"copia.txt"}.Select(Function(x) Path.Combine(acima, x)))
            If File.Exists(p) Then File.Delete(p)
        Next
        criados.Clear()
        doc.CloseAndDiscard()
        conexao.Close()
    End Sub

    ''' <summary>
    ''' Opens the list editor non-modally and selects cozinha, so tests start on that table's three
    ''' pieces.
    ''' </summary>
    Private Function Lista() As FrmEditorLista
        Dim frm As New FrmEditorLista(doc, conexao)
        frm.Show()
        Ctl(Of ComboBox)(frm, "CbTabelas").SelectedItem = "cozinha"
        Return frm
    End Function

    <Test>
    Public Sub LtabListaAsPecasDaTabelaComFiltroEPrevia()
        Dim frm = Lista()
        Dim g = Ctl(Of DataGridView)(frm, "DtvPecas")
        Assert.That(Ctl(Of ComboBox)(frm, "CbTabelas").Items, [Is].EqualTo({"domus", "cozinha", "banheiro"}))
        Assert.That(Grade(g), [Is].EqualTo({"cozinha;INF;base", "cozinha;INF;ptabrir", "cozinha;SUP;lateral"}))
        Ctl(Of ComboBox)(frm, "CbTipos").SelectedItem = "INFERIORES"
        Ctl(Of TextBox)(frm, "TxtFiltro").Text = "porta"
        ' The grid may refresh after the text change, so messages are pumped until one row remains
        ' or five seconds pass.
        Dim ate = DateTime.Now.AddSeconds(5)
        While g.Rows.Count <> 1 AndAlso DateTime.Now < ate
            System.Windows.Forms.Application.DoEvents()
        End While
        Assert.That(Grade(g), [Is].EqualTo({"cozinha;INF;ptabrir"}))
        ' The edge preview: a red line on the top edge (FitaAcima), none at the bottom.
        Dim prev = CType(g.Item(4, 0).Value, Bitmap)
        Assert.That(prev.GetPixel(15, 3).ToArgb, [Is].EqualTo(Color.Red.ToArgb))
        Assert.That(prev.GetPixel(15, 26).ToArgb, [Is].EqualTo(Color.White.ToArgb))
    End Sub

    <Test>
    Public Sub LtabEditaMateriaisEFerragensDaPecaEGrava()
        Dim frm = Lista()
        ' Makes ptabrir current, so btnEditar opens that piece.
        Linha(Ctl(Of DataGridView)(frm, "DtvPecas"), 2, "ptabrir")
        acoes("EditaMaterial") = Sub(f)
                                     Assert.That(Ctl(Of TextBox)(f, "txtTabela").Text, [Is].EqualTo("cozinha"))
                                     ' Registered from inside the first action, because the search
                                     ' form only opens once btnPlaca is clicked. The button is
                                     ' chosen by its visible text.
                                     acoes("FrmPesquisa") = Sub(p) Ctl(Of TableLayoutPanel)(p, "TableLayoutPanel1").Controls.OfType(Of Button).First(Function(b) b.Visible AndAlso b.Text = "MDF Nogueira 25").PerformClick()
                                     Clicar(Ctl(Of Panel)(f, "btnPlaca"))
                                     Clicar(Ctl(Of Button)(f, "btnAddOutros"))
                                     Dim o = Ctl(Of DataGridView)(f, "DtvOutros")
                                     ' Row 0 is the seeded DOB1, so the row added by btnAddOutros
                                     ' is row 1.
                                     o.Rows(1).Cells(0).Value = "PUX1"
                                     o.Rows(1).Cells(3).Value = 1
                                     Ctl(Of Button)(f, "btnAltera").PerformClick()
                                 End Sub
        Ctl(Of Button)(frm, "btnEditar").PerformClick()
        ' Only cozinha's ptabrir changes to MDF25B. banheiro keeps MDF25 and both keep FITA1.
        Assert.That(Linhas("SELECT NomeTabela, Material, FitaAcima FROM Pecas WHERE [Peça] = 'ptabrir' AND tipo = 'INF'"),
                    [Is].EquivalentTo({"domus;;", "cozinha;MDF25B;FITA1", "banheiro;MDF25;FITA1"}))
        Assert.That(Linhas("SELECT Codigo, Peca, TipoMovel FROM OutrosEscolhidosTabelas WHERE NomeTabela = 'cozinha'"),
                    [Is].EquivalentTo({"DOB1;ptabrir;INF", "PUX1;ptabrir;INF"}))
        Assert.That(CDbl(Linhas("SELECT Quantidade FROM OutrosEscolhidosTabelas WHERE Codigo = 'PUX1'")(0)), [Is].EqualTo(1))
        ' Row 1 of the grid is ptabrir (base, ptabrir, lateral), and column 5 shows its material.
        Assert.That(Ctl(Of DataGridView)(frm, "DtvPecas").Item(5, 1).Value, [Is].EqualTo("MDF25B"))
    End Sub

    <Test>
    Public Sub LtabAdicionaAPecaEmCadaTabela()
        ' Hardware item SUP1 exists so that chkOutros has something to attach.
        Exec("INSERT INTO Outros (Codigo,Descricao,Preco) VALUES ('SUP1','Suporte',1.5)")
        Dim frm = Lista()
        acoes("EditaMaterial_old") = Sub(f)
                                         Ctl(Of TextBox)(f, "txtCodigoPeca").Text = "divisoria"
                                         Ctl(Of TextBox)(f, "txtPeca").Text = "Divisoria"
                                         ' Index 1 of CbTipos is saved as SUP in the rows asserted
                                         ' below.
                                         Ctl(Of ComboBox)(f, "CbTipos").SelectedIndex = 1
                                         ' Row 0, column 1 of the sheet grid is MDF18, the one
                                         ' seeded sheet, which is why MDF18 is asserted as the
                                         ' Material.
                                         Ctl(Of DataGridView)(f, "DtvChapas").CurrentCell = Ctl(Of DataGridView)(f, "DtvChapas").Item(1, 0)
                                         Ctl(Of CheckBox)(f, "chkOutros").Checked = True
                                         Ctl(Of TextBox)(f, "TextBox1").Text = "4"
                                         Clicar(Ctl(Of Button)(f, "Button1"))
                                         Ctl(Of Button)(f, "btnAltera").PerformClick()
                                     End Sub
        Ctl(Of Button)(frm, "btnAdd").PerformClick()
        ' Every table of the list gets it, the chosen one too, and no table without a name; its hardware too.
        Assert.That(Linhas("SELECT NomeTabela, tipo, NomePeca, Material FROM Pecas WHERE [Peça] = 'divisoria' OR NomeTabela = ''"),
                    [Is].EquivalentTo({"domus;SUP;Divisoria;MDF18", "cozinha;SUP;Divisoria;MDF18", "banheiro;SUP;Divisoria;MDF18"}))
        Assert.That(Linhas("SELECT NomeTabela, Codigo, Peca, TipoMovel FROM OutrosEscolhidosTabelas WHERE Peca = 'divisoria' OR NomeTabela = ''"),
                    [Is].EquivalentTo({"domus;SUP1;divisoria;SUP", "cozinha;SUP1;divisoria;SUP", "banheiro;SUP1;divisoria;SUP"}))
        Assert.That(Grade(Ctl(Of DataGridView)(frm, "DtvPecas")), Has.Member("cozinha;SUP;divisoria"))
    End Sub

    <Test>
    Public Sub LtabAdicionaComErroNoBancoMostraOErro()
        Dim frm = Lista()
        acoes("EditaMaterial_old") = Sub(f)
                                         Ctl(Of TextBox)(f, "txtCodigoPeca").Text = "divisoria"
                                         Ctl(Of TextBox)(f, "txtPeca").Text = "Divisoria"
                                         Ctl(Of DataGridView)(f, "DtvChapas").CurrentCell = Ctl(Of DataGridView)(f, "DtvChapas").Item(1, 0)
                                         ' Pecas has lost its column Outros: inserting the piece fails.
                                         Exec("EXEC sp_rename 'Pecas.Outros', 'Rotacao', 'COLUMN'")
                                         Ctl(Of Button)(f, "btnAltera").PerformClick()
                                     End Sub
        Ctl(Of Button)(frm, "btnAdd").PerformClick()
        ' The error shown must name the missing column, and the edit form must not be left open.
        Assert.That(AcadStandIn.ScreenUser.Seen, Has.Some.Contains("Outros"))
        Assert.That(System.Windows.Forms.Application.OpenForms.OfType(Of EditaMaterial_old), [Is].Empty)
    End Sub

    <Test>
    Public Sub LtabApagaAPecaSoDaTabelaEscolhida()
        Dim frm = Lista()
        Dim g = Ctl(Of DataGridView)(frm, "DtvPecas")
        Linha(g, 2, "base")
        ' Queues the Yes that the delete confirmation takes. Without it, the delete would not run.
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Clicar(Ctl(Of Button)(frm, "btnDel"))
        Assert.That(Linhas("SELECT NomeTabela FROM Pecas WHERE [Peça] = 'base' AND tipo = 'INF'"), [Is].EquivalentTo({"domus", "banheiro"}))
        Assert.That(Grade(g), [Is].EqualTo({"cozinha;INF;ptabrir", "cozinha;SUP;lateral"}))
    End Sub

    <Test>
    Public Sub LtabFerragemSemFixacaoNaoHerdaADaAnterior()
        Lista()
        ' A PUX1 row filled only in these columns, after DOB1, so it is row 1 of the grid.
        Exec("INSERT INTO OutrosEscolhidosTabelas (NomeTabela,Codigo,TipoMovel,Descricao,Peca,Quantidade) VALUES ('cozinha','PUX1','INF','Puxador','ptabrir',1)")
        Dim f As New EditaMaterial_old With {.NomeTabela = "cozinha", .CodigoPeca = "ptabrir", .Tipo = "INF", .Chapa = "MDF25"}
        f.Show()
        Dim r = Ctl(Of DataGridView)(f, "DtvOutros").Rows(1)
        ' Cells 4 to 6 of the PUX1 row must be empty and zero, not copied from the DOB1 row above
        ' it.
        Assert.That(r.Cells(0).Value & ";" & r.Cells(4).Value & ";" & r.Cells(5).Value & ";" & r.Cells(6).Value, [Is].EqualTo("PUX1;;0;0"))
    End Sub

    <Test>
    Public Sub LtabEditaSelecionaAChapaDaUltimaLinha()
        Lista()
        ' A second sheet, added after MDF18, so MDF25 is the last row of DtvChapas.
        Exec("INSERT INTO Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco,Textura,Fita) VALUES ('MDF25','MDF Carvalho 25',2750,1850,25,300,'','FITA1')")
        Dim f As New EditaMaterial_old With {.NomeTabela = "cozinha", .CodigoPeca = "ptabrir", .Tipo = "INF", .Chapa = "MDF25"}
        f.Show()
        Assert.That(Ctl(Of DataGridView)(f, "DtvChapas").CurrentRow.Cells(1).Value.ToString.Trim, [Is].EqualTo("MDF25"))
    End Sub

    <Test>
    Public Sub LtabEditaComOutroTipoNoComboGravaAPecaCarregada()
        Lista()
        ' listaTabelas ends with Nothing, and the save must still reach the three named tables.
        Dim f As New EditaMaterial_old With {.NomeTabela = "cozinha", .CodigoPeca = "ptabrir", .NomePeca1 = "Porta de abrir", .Tipo = "INF", .Chapa = "MDF25",
                                             .listaTabelas = {"domus", "cozinha", "banheiro", Nothing}}
        f.Show()
        ' The combo is switched to SUP after load. The save must still target the INF piece that
        ' was loaded.
        Ctl(Of ComboBox)(f, "CbTipos").SelectedIndex = 1
        Ctl(Of TextBox)(f, "txtPeca").Text = "Porta nova"
        ' Row 0 is MDF18, so only the chosen table, cozinha, gets it. banheiro keeps MDF25 and
        ' domus stays empty.
        Ctl(Of DataGridView)(f, "DtvChapas").CurrentCell = Ctl(Of DataGridView)(f, "DtvChapas").Item(1, 0)
        Ctl(Of Button)(f, "btnAltera").PerformClick()
        ' The INF piece that was loaded is saved, in every table; domus's SUP ptabrir is not touched.
        Assert.That(Linhas("SELECT NomeTabela, tipo, Material FROM Pecas WHERE [Peça] = 'ptabrir' AND NomePeca = 'Porta nova'"),
                    [Is].EquivalentTo({"domus;INF;", "cozinha;INF;MDF18", "banheiro;INF;MDF25"}))
        ' The hardware of ptabrir is untouched: still only DOB1, still INF.
        Assert.That(Linhas("SELECT Codigo, TipoMovel FROM OutrosEscolhidosTabelas WHERE Peca = 'ptabrir'"), [Is].EqualTo({"DOB1;INF"}))
    End Sub

    <Test>
    Public Sub LtabDuplicaATabela()
        Dim frm = Lista()
        acoes("FrmDuplicar") = Sub(f)
                                   Ctl(Of TextBox)(f, "txtNomeTabelaNova").Text = "copia"
                                   Ctl(Of Button)(f, "btnAltera").PerformClick()
                               End Sub
        Ctl(Of Button)(frm, "btnDuplicar").PerformClick()
        Assert.That(Linhas("SELECT tipo, [Peça], Material, FitaAcima FROM Pecas WHERE NomeTabela = 'copia'"),
                    [Is].EquivalentTo(Linhas("SELECT tipo, [Peça], Material, FitaAcima FROM Pecas WHERE NomeTabela = 'cozinha'")))
        Assert.That(Linhas("SELECT Codigo, Peca FROM OutrosEscolhidosTabelas WHERE NomeTabela = 'copia'"), [Is].EqualTo({"DOB1;ptabrir"}))
        ' The copy's adjustment file holds cozinha.txt's text, "ajustes".
        Assert.That(File.ReadAllText(Path.Combine(acima, "copia.txt")), [Is].EqualTo("ajustes"))
        Assert.That(Ctl(Of ComboBox)(frm, "CbTabelas").Items, [Is].EqualTo({"domus", "cozinha", "banheiro", "copia"}))
    End Sub

    <Test>
    Public Sub LtabDuplicaUmaTabelaDeMaisDe201Pecas()
        ' 200 INT pieces plus the three seeded ones give 203 pieces, the count the copy must
        ' match.
        For k = 1 To 200
            Exec("INSERT INTO Pecas (NomeTabela,tipo,[Peça],NomePeca,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) VALUES ('cozinha','INT',@p0,@p1,'MDF18','','','','','','',0)", "prat" & k, "Prateleira " & k)
        Next
        Dim frm = Lista()
        acoes("FrmDuplicar") = Sub(f)
                                   Ctl(Of TextBox)(f, "txtNomeTabelaNova").Text = "copia"
                                   Ctl(Of Button)(f, "btnAltera").PerformClick()
                                   ' Closes the dialog if it stayed open, so its modal loop ends
                                   ' and PerformClick on btnDuplicar returns.
                                   If f.Visible Then f.Close()
                               End Sub
        Ctl(Of Button)(frm, "btnDuplicar").PerformClick()
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'copia'"), [Is].EqualTo({"203"}))
    End Sub

    <Test>
    Public Sub LtabNaoDuplicaATabelaSemSeuArquivo()
        Dim frm = Lista()
        Ctl(Of ComboBox)(frm, "CbTabelas").SelectedItem = "banheiro"
        acoes("FrmDuplicar") = Sub(f)
                                   Ctl(Of TextBox)(f, "txtNomeTabelaNova").Text = "copia"
                                   Ctl(Of Button)(f, "btnAltera").PerformClick()
                                   If f.Visible Then f.Close()
                               End Sub
        Ctl(Of Button)(frm, "btnDuplicar").PerformClick()
        ' banheiro.txt does not exist: nothing of the copy is written.
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'copia'"), [Is].EqualTo({"0"}))
        Assert.That(File.ReadAllText(Path.Combine(acima, "listaaju.txt")), Does.Not.Contain("copia"))
    End Sub

    <Test>
    Public Sub LtabNaoDeixaMeiaCopiaQuandoOArquivoNaoSeCopia()
        Dim frm = Lista()
        acoes("FrmDuplicar") = Sub(f)
                                   ' No folder "falta" beside the tables: the file copy fails after the inserts.
                                   Ctl(Of TextBox)(f, "txtNomeTabelaNova").Text = "falta/copia"
                                   Ctl(Of Button)(f, "btnAltera").PerformClick()
                                   If f.Visible Then f.Close()
                               End Sub
        Ctl(Of Button)(frm, "btnDuplicar").PerformClick()
        ' Both counts are joined, so neither the pieces nor the hardware of a half copy may
        ' remain.
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'falta/copia'").Concat(Linhas("SELECT COUNT(*) FROM OutrosEscolhidosTabelas WHERE NomeTabela = 'falta/copia'")),
                    [Is].EqualTo({"0", "0"}))
    End Sub

    <Test>
    Public Sub LtabApagaATabelaMasNaoADomus()
        Dim frm = Lista()
        Dim tabs = Ctl(Of ComboBox)(frm, "CbTabelas")
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Ctl(Of Button)(frm, "btnDelTab").PerformClick()
        ' The whole hardware table is counted, because only cozinha had hardware.
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'cozinha'").Concat(Linhas("SELECT COUNT(*) FROM OutrosEscolhidosTabelas")), [Is].EqualTo({"0", "0"}))
        Assert.That(File.Exists(Path.Combine(acima, "cozinha.txt")), [Is].False)
        ' The list file is rewritten and read back one table a line.
        Assert.That(tabs.Items, [Is].EqualTo({"domus", "banheiro"}))
        tabs.SelectedItem = "domus"
        Ctl(Of Button)(frm, "btnDelTab").PerformClick()
        ' domus is refused with a message, and its pieces and its place in the list stay.
        Assert.That(AcadStandIn.ScreenUser.Seen.Last, Does.Contain("padrão do programa"))
        Assert.That(tabs.Items.Count, [Is].EqualTo(2))
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'domus'")(0), [Is].Not.EqualTo("0"))
    End Sub

    <Test>
    Public Sub LtabApagaMesmoComErroNoBanco()
        Dim frm = Lista()
        Dim tabs = Ctl(Of ComboBox)(frm, "CbTabelas")
        ' No hardware table: the pieces and the file still go, after the error message.
        Exec("DROP TABLE OutrosEscolhidosTabelas")
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Ctl(Of Button)(frm, "btnDelTab").PerformClick()
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'cozinha'"), [Is].EqualTo({"0"}))
        Assert.That(File.Exists(Path.Combine(acima, "cozinha.txt")), [Is].False)
        ' Another user holds Pecas in a transaction: the delete times out, the pieces stay, and the
        ' table leaves the list on "delete the file?" Yes.
        Dim outro As New SqlConnection(conexao.ConnectionString)
        outro.Open()
        Dim tr = outro.BeginTransaction()
        Call New SqlCommand("UPDATE Pecas SET Outros = 0 WHERE 1 = 0", outro) With {.Transaction = tr}.ExecuteNonQuery()
        tabs.SelectedItem = "banheiro"
        ' Two answers: the confirmation, then Yes to deleting the file after the error.
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Ctl(Of Button)(frm, "btnDelTab").PerformClick()
        ' Rolling back and closing releases the other transaction, so later queries and teardown
        ' can run.
        tr.Rollback()
        outro.Close()
        Assert.That(tabs.Items, [Is].EqualTo({"domus"}))
        Assert.That(Linhas("SELECT COUNT(*) FROM Pecas WHERE NomeTabela = 'banheiro'"), [Is].EqualTo({"3"}))
    End Sub

    ''' <summary>
    ''' Opens the module editor, selects a category and returns its rows as "code;type".
    ''' </summary>
    Private Function Modulos(tipo As String) As String()
        Dim frm As New FrmEditorModulos(doc, conexao)
        frm.Show()
        Ctl(Of ComboBox)(frm, "CbTipos").SelectedItem = tipo
        Dim g = Ctl(Of DataGridView)(frm, "DtvPecas")
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & ";" & r.Cells(1).Value)).ToArray
    End Function

    <Test>
    Public Sub EmdListaOsModulosPorTipo()
        ' Drawer (GAG), flap (SAG) and tall special (ARG) codes show under their own category only.
        Assert.That(Modulos("INFERIORES"), [Is].EqualTo({"balcao;INF", "gaveteiro;INF", "inferior;INF", "gavetao;GAG"}))
        Assert.That(Modulos("SUPERIORES"), [Is].EqualTo({"aereo;SUP", "superior;SUP", "basculante;SAG"}))
        Assert.That(Modulos("INTERNOS"), [Is].EqualTo({"nicho;INT"}))
        Assert.That(Modulos("ESPECIAIS"), [Is].EqualTo({"canto;IRR"}))
    End Sub

    <Test>
    Public Sub EmdAdicionaComOCodigoDoTipo()
        Dim frm As New FrmEditorModulos(doc, conexao)
        frm.Show()
        acoes("FrmDadosModulo") = Sub(f)
                                      Ctl(Of TextBox)(f, "txtCodigoPeca").Text = "bancada"
                                      Ctl(Of TextBox)(f, "txtPeca").Text = "BANCADA"
                                      ' "TOTAIS" is stored as type TOT, as asserted below.
                                      Ctl(Of ComboBox)(f, "CbTipos").SelectedItem = "TOTAIS"
                                      Ctl(Of Button)(f, "btnAltera").PerformClick()
                                  End Sub
        Ctl(Of Button)(frm, "btnAdd").PerformClick()
        Assert.That(Linhas("SELECT Codigo, Tipo, NomeMovel FROM CodigoTipo WHERE Codigo = 'bancada'"), [Is].EqualTo({"bancada;TOT;BANCADA"}))
    End Sub

    <Test>
    Public Sub EmdAdicionaComErroNoBancoEFechaAConexao()
        Dim frm As New FrmEditorModulos(doc, conexao)
        frm.Show()
        ' CodigoTipo has lost its column NomeMovel: the insert fails, the list still reads.
        Exec("EXEC sp_rename 'CodigoTipo.NomeMovel', 'Nome', 'COLUMN'")
        acoes("FrmDadosModulo") = Sub(f)
                                      Ctl(Of TextBox)(f, "txtCodigoPeca").Text = "bancada"
                                      Ctl(Of TextBox)(f, "txtPeca").Text = "BANCADA"
                                      Ctl(Of Button)(f, "btnAltera").PerformClick()
                                  End Sub
        Ctl(Of Button)(frm, "btnAdd").PerformClick()
        ' After the failure the editor must have closed the shared connection. Exec and Linhas
        ' reopen it as needed.
        Assert.That(conexao.State, [Is].EqualTo(ConnectionState.Closed))
    End Sub

    <Test>
    Public Sub EmdEditaMostrandoAFotoEApaga()
        ' Registers balcao.jpg for deletion at teardown. The next line then replaces the empty
        ' text with a real 8 by 8 JPEG.
        Arquivo(Path.Combine(pasta, "balcao.jpg"), "")
        Using b As New Bitmap(8, 8) : b.Save(Path.Combine(pasta, "balcao.jpg"), Imaging.ImageFormat.Jpeg) : End Using
        Dim frm As New FrmEditorModulos(doc, conexao)
        frm.Show()
        Ctl(Of ComboBox)(frm, "CbTipos").SelectedItem = "INFERIORES"
        Dim g = Ctl(Of DataGridView)(frm, "DtvPecas")
        Linha(g, 0, "balcao")
        Dim foto As Image = Nothing
        acoes("FrmDadosModulo") = Sub(f)
                                      ' Captured inside the action, because the dialog is closed
                                      ' by the time PerformClick returns.
                                      foto = Ctl(Of PictureBox)(f, "PictureBox1").Image
                                      Ctl(Of TextBox)(f, "txtPeca").Text = "BALCAO PIA"
                                      ' Choosing "SUPERIORES" changes the stored type to SUP.
                                      Ctl(Of ComboBox)(f, "CbTipos").SelectedItem = "SUPERIORES"
                                      Ctl(Of Button)(f, "btnAltera").PerformClick()
                                  End Sub
        Ctl(Of Button)(frm, "btnEditar").PerformClick()
        Assert.That(foto, [Is].Not.Null)
        Assert.That(Linhas("SELECT Tipo, NomeMovel FROM CodigoTipo WHERE Codigo = 'balcao'"), [Is].EqualTo({"SUP;BALCAO PIA"}))
        Linha(g, 0, "gaveteiro")
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Clicar(Ctl(Of Button)(frm, "btnDel"))
        Assert.That(Linhas("SELECT Codigo FROM CodigoTipo WHERE Codigo = 'gaveteiro'"), [Is].Empty)
        Assert.That(Grade(g), Has.None.StartsWith("gaveteiro;"))
    End Sub

    ''' <summary>LTAB and EMD: with the filter leaving no rows, edit and delete do nothing.</summary>
    <TestCase(False)>
    <TestCase(True)>
    Public Sub EmdSemLinhasNaoEditaNemApaga(ltab As Boolean)
        ' Lista already shows its form, and the second Show below has no further effect on it.
        Dim frm As Form = If(ltab, CType(Lista(), Form), New FrmEditorModulos(doc, conexao))
        frm.Show()
        ' No row matches "nenhum", so the grid is empty when edit and delete run.
        Ctl(Of TextBox)(frm, "TxtFiltro").Text = "nenhum"
        Ctl(Of ComboBox)(frm, "CbTipos").SelectedItem = "INFERIORES"
        Assert.That(Ctl(Of DataGridView)(frm, "DtvPecas").Rows.Count, [Is].EqualTo(0))
        Assert.DoesNotThrow(Sub() Ctl(Of Button)(frm, "btnEditar").PerformClick())
        Assert.DoesNotThrow(Sub() Clicar(Ctl(Of Button)(frm, "btnDel")))
    End Sub

    <Test>
    Public Sub EmdApagaComErroNoBancoEFechaAConexao()
        Dim frm As New FrmEditorModulos(doc, conexao)
        frm.Show()
        Ctl(Of ComboBox)(frm, "CbTipos").SelectedItem = "INFERIORES"
        Linha(Ctl(Of DataGridView)(frm, "DtvPecas"), 0, "balcao")
        ' Dropped after the row has been selected, so only the delete itself fails.
        Exec("DROP TABLE CodigoTipo")
        AcadStandIn.ScreenUser.Answers.Enqueue("msgbox: Yes")
        Clicar(Ctl(Of Button)(frm, "btnDel"))
        Assert.That(conexao.State, [Is].EqualTo(ConnectionState.Closed))
    End Sub
End Class
