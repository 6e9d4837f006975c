Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices

''' <summary>019 "Ajustes de Medidas" (DataEntryForm) and the 006 piece-materials editor it opens
''' (EditaMaterial, FrmPesquisa), on a stand-in drawing's LISP variables and a database of their own.</summary>
<TestFixture>
Public Class MateriaisTests
    ''' <summary>
    ''' pasta is the folder the program reads its text files from, and the fixture writes its inputs
    ''' there. dados is a fresh temporary folder for each test, and ORCAMENTO_DATA is pointed at it.
    ''' </summary>
    Private pasta, dados As String
    ''' <summary>
    ''' Exec and every Ler call in the tests use this connection string. The rows that Preparar
    ''' inserts are therefore the same rows the forms read and that the assertions check.
    ''' </summary>
    Private ReadOnly cs As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Opened in Preparar and discarded in Limpar. The LISP symbols set on it are the values the
    ''' forms read and write.
    ''' </summary>
    Private doc As Document
    ''' <summary>
    ''' Holds only paths that did not exist before the fixture wrote them. Limpar deletes exactly
    ''' these, so a file that was already in the program folder is overwritten but stays after the
    ''' test.
    ''' </summary>
    Private ReadOnly criados As New List(Of String)

    ''' <summary>Acts on each modal form as it shows (by type name); others get OK (message boxes).</summary>
    Private Class Dialogos
        ''' <summary>
        ''' Type name of each modal form, in the order it was first seen, one entry per form. A form
        ''' with no action (a message box) is listed too.
        ''' </summary>
        Public ReadOnly Vistos As New List(Of String)
        ''' <summary>
        ''' Full text of any exception thrown by an action. Tests assert it is empty, so a failed
        ''' Assert inside a dialog shows up here instead of being lost in the message loop.
        ''' </summary>
        Public ReadOnly Erros As New List(Of String)
        ''' <summary>
        ''' Keyed by the form's type name. A form whose name is missing here is closed with OK.
        ''' </summary>
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of Form))
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the message loop
        ''' that each ShowDialog runs. That is how nested dialogs get answered while the caller is
        ''' blocked.
        ''' </summary>
        Private WithEvents tm As New Timer With {.Interval = 200}
        ''' <summary>
        ''' The timer starts at construction, so a Dialogos must exist before the call that opens
        ''' the first dialog.
        ''' </summary>
        Public Sub New()
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            ' The list is copied first because an action may open or close forms while the loop
            ' runs.
            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
                ' Tag marks a form as handled, so later ticks skip it even while it stays open,
                ' for example while its own action runs.
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Vistos.Add(f.GetType.Name)
                    Dim acao As Action(Of Form) = Nothing
                    If Acoes.TryGetValue(f.GetType.Name, acao) Then
                        ' BeginInvoke lets the tick return before the action runs. The action can
                        ' then open further modal dialogs, and later ticks pick those up.
                        f.BeginInvoke(Sub()
                                          Try
                                              acao(f)
                                          Catch ex As Exception
                                              ' On failure the form is closed so the ShowDialog
                                              ' that opened it returns instead of waiting forever.
                                              Erros.Add(ex.ToString)
                                              ' After closing, control goes back to the code that
                                              ' opened the dialog, which can then carry on.
                                              f.Close()
                                          End Try
                                      End Sub)
                    Else
                        ' Setting DialogResult on a modal form ends its ShowDialog with that
                        ' result.
                        f.DialogResult = DialogResult.OK
                    End If
                    ' Only one form is handled per tick. A second new form waits up to another 200
                    ' ms.
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Tests call this after the code that opened the dialogs has returned, so forms shown
        ''' later are not answered.
        ''' </summary>
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    ''' <summary>Brings the tab pages holding c to the front, as a user does before clicking it.</summary>
    Private Shared Function Aberto(Of T As Control)(c As T) As T
        ' Walks from c up through its parents and selects each TabPage in its TabControl, inner
        ' pages first, then outer ones. It assumes every TabPage sits directly in a TabControl. c
        ' is returned so the call can be chained, as in Aberto(x).PerformClick().
        Dim p As Control = c
        While p IsNot Nothing
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        End While
        Return c
    End Function

    Private Sub Exec(sql As String, ParamArray p() As Object)
        Using cn As New SqlConnection(cs)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            For k = 0 To p.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, p(k))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Arquivo(nome As String, texto As String)
        Dim p = Path.Combine(pasta, nome)
        ' The path is recorded only if the file is absent before writing. A path recorded after
        ' writing would always exist, so the check must come first.
        If Not File.Exists(p) Then criados.Add(p)
        File.WriteAllText(p, texto)
    End Sub

    <SetUp>
    Public Sub Preparar()
        dados = Path.Combine(Path.GetTempPath(), "materiais-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        ' The program folder: the AJU command's module table, LTAB's table list, and over 019's own files its codes, slides and picture.
        pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        ' cozinha is the table name that the Pecas copy below creates, so this file and the
        ' database name the same table.
        Arquivo("domuscadtemp.txt", "cozinha")
        Arquivo("listaaju.txt", "cozinha" & vbCrLf & "domus" & vbCrLf)
        ' 56 lines, COD1 to COD56. AjustesLeEGravaAsVariaveis expects TextBox267 to show the first
        ' one.
        Arquivo("codigos.txt", String.Join(vbCrLf, Enumerable.Range(1, 56).Select(Function(i) "COD" & i)))
        Arquivo("corredicas3.txt", String.Join(vbCrLf, Enumerable.Range(1, 10).Select(Function(i) "CORR" & i)))
        ' The path is recorded before Save creates the file, for the same reason as in Arquivo.
        ' The 8×8 blank bitmap is written again on every setup.
        If Not File.Exists(Path.Combine(pasta, "domuscad.jpg")) Then criados.Add(Path.Combine(pasta, "domuscad.jpg"))
        Using b As New Bitmap(8, 8) : b.Save(Path.Combine(pasta, "domuscad.jpg")) : End Using
        ' A database of its own: materials and the module table "cozinha".
        Exec("INSERT INTO Marcas (id,descri) VALUES (1,@p0)", "Duratex")
        ' Each entry is code, description, Tipo and Espessura. Three entries have Tipo 0 with
        ' thicknesses 18, 18 and 15, and one has Tipo 18 with thickness 0. For a piece 18 thick,
        ' the search offers only MDF Branco 18mm and MDF Cinza 18mm, as
        ' EditaMaterialGravaChapaEFerragens asserts.
        For Each m In {({"MDFBR18", "MDF Branco 18mm", 0, 18}), ({"MDFCZ18", "MDF Cinza 18mm", 0, 18}), ({"MDF15", "MDF Cru 15mm", 0, 15}), ({"DOBRA35", "Dobradiça 35mm", 18, 0})}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Espessura,Img) VALUES (@p0,@p1,'1',@p2,@p3,'')", m(0), m(1), m(2), m(3))
        Next
        ' Copies every Pecas row of table domus under the name cozinha, keeping all other columns.
        ' Tests then read and change only the cozinha rows. The other tests filter on NomeTabela
        ' for this reason.
        Exec("INSERT INTO Pecas (NomeTabela,tipo,[Peça],NomePeca,Movel,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) SELECT @p0,tipo,[Peça],NomePeca,Movel,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros FROM Pecas WHERE NomeTabela = 'domus'", "cozinha")
        doc = Application.DocumentManager.Add("")
        ' Seeds the symbols DataEntryForm reads on Show. aj3x "12" shows in TextBox1, and aj20x
        ' "2" leaves infportacorrer checked. After infportaemb is chosen and saved, aj20x becomes
        ' "1".
        For Each kv In {({"aj3x", "12"}), ({"aj20x", "2"}), ({"fundoi", "0"}), ({"aj10x", "1.8"})}
            doc.SetLispSymbol(kv(0), kv(1))
        Next
    End Sub

    <TearDown>
    Public Sub Limpar()
        ' Only the files this fixture created are deleted.
        For Each p In criados : File.Delete(p) : Next
        criados.Clear()
        ' Discarding the drawing throws away the LISP symbols the test changed, so each test
        ' starts from the values Preparar sets.
        doc.CloseAndDiscard()
    End Sub

    <Test>
    Public Sub AjustesLeEGravaAsVariaveis()
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.Show()
        Assert.That(Ctl(Of TextBox)(frm, "TextBox1").Text, [Is].EqualTo("12"))
        Assert.That(Ctl(Of TextBox)(frm, "TextBox267").Text, [Is].EqualTo("COD1"))
        Assert.That(Ctl(Of RadioButton)(frm, "infportacorrer").Checked)
        Ctl(Of TextBox)(frm, "TextBox1").Text = "30"
        Ctl(Of RadioButton)(frm, "infportaemb").Checked = True
        ' Button1 writes the controls back to the drawing and closes the form. The form ends
        ' disposed, so the assertions read the drawing rather than the form.
        Ctl(Of Button)(frm, "Button1").PerformClick()
        Assert.That(doc.GetLispSymbol("aj3x"), [Is].EqualTo("30"))
        Assert.That(doc.GetLispSymbol("aj20x"), [Is].EqualTo("1"))
        ' fundoi was not touched, so it must come back unchanged as "0".
        Assert.That(doc.GetLispSymbol("fundoi"), [Is].EqualTo("0"))
        Assert.That(frm.IsDisposed)
    End Sub

    <Test>
    Public Sub EditaMaterialGravaChapaEFerragens()
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.Show()
        Dim ofertas As New List(Of String)
        ' Created before Button18 is clicked, because that click blocks until every dialog it
        ' opens has closed.
        Dim d As New Dialogos
        d.Acoes("EditaMaterial") = Sub(f)
                                       Assert.That(Ctl(Of TextBox)(f, "txtEspessura").Text, [Is].EqualTo("18"))
                                       ' A PictureBox has no PerformClick, so its protected
                                       ' OnClick is called through reflection. This runs the Click
                                       ' handlers at once, and the search dialog they open is
                                       ' answered by the FrmPesquisa action on a later tick.
                                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of PictureBox)(f, "btnPlaca"), {EventArgs.Empty})
                                       Aberto(Ctl(Of Button)(f, "btnAddOutros")).PerformClick()
                                       Dim g = Ctl(Of DataGridView)(f, "DtvOutros")
                                       ' Column 0 takes the hardware code and column 3 the
                                       ' quantity. The saved row must show DOBRA35 with quantity
                                       ' 4.
                                       g.Rows(0).Cells(0).Value = "DOBRA35"
                                       g.Rows(0).Cells(3).Value = 4
                                       Ctl(Of Button)(f, "btnAltera").PerformClick()
                                       f.Close()
                                   End Sub
        ' Choosing btnAbrir makes the door piece ptabrir, which the assertions on Pecas and
        ' OutrosEscolhidosTabelas look for.
        d.Acoes("FrmTipoPorta") = Sub(f) Ctl(Of Button)(f, "btnAbrir").PerformClick()
        d.Acoes("FrmPesquisa") = Sub(f)
                                     ' Records every visible button text before clicking, so the
                                     ' list of offers can be checked after the dialogs close.
                                     Dim bts = Ctl(Of TableLayoutPanel)(f, "TableLayoutPanel1").Controls.OfType(Of Button).Where(Function(b) b.Visible)
                                     ofertas.AddRange(bts.Select(Function(b) b.Text))
                                     bts.First(Function(b) b.Text = "MDF Cinza 18mm").PerformClick()
                                 End Sub
        Ctl(Of Button)(frm, "Button18").PerformClick()   ' 24 - Material - Porta A: panel 01
        d.Parar()
        frm.Close()
        Assert.That(d.Erros, [Is].Empty)
        Assert.That(ofertas, [Is].EquivalentTo({"MDF Branco 18mm", "MDF Cinza 18mm"}))   ' sheets of the piece's thickness only
        ' Panel 01 is left in ntela as the two-character text "01", not as the number 1.
        Assert.That(doc.GetLispSymbol("ntela"), [Is].EqualTo("01"))
        Dim peca = Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela = 'cozinha' AND tipo = 'INF' AND [Peça] = 'ptabrir'")
        Assert.That(peca(0).ToString.Trim, [Is].EqualTo("MDFCZ18"))
        Dim outro = Ler(cs, "SELECT Codigo, Quantidade, Peca, TipoMovel FROM OutrosEscolhidosTabelas WHERE NomeTabela = 'cozinha'")
        Assert.That(outro(0).ToString.Trim, [Is].EqualTo("DOBRA35"))
        Assert.That(CDbl(outro(1)), [Is].EqualTo(4))
        ' Piece and cabinet type are joined into one string so a single assertion checks both
        ' columns.
        Assert.That(outro(2).ToString.Trim & "/" & outro(3).ToString.Trim, [Is].EqualTo("ptabrir/INF"))
    End Sub

    <Test>
    Public Sub FerragemSemDiametroMostraOPreview()
        ' A hardware row whose diameter was cleared is still drawn when the user clicks it.
        doc.SetLispSymbol("ntela", "2")
        ' The editor is opened straight from Prepara_EditaMaterial, with ntela and espessura
        ' already set in the drawing, as the panel buttons would leave them.
        doc.SetLispSymbol("espessura", "1.8")
        Dim d As New Dialogos
        d.Acoes("EditaMaterial") = Sub(f)
                                       Aberto(Ctl(Of Button)(f, "btnAddOutros")).PerformClick()
                                       Dim g = Ctl(Of DataGridView)(f, "DtvOutros")
                                       g.Rows(0).Cells(0).Value = "DOBRA35"
                                       ' Cell 9 is cleared before the click, so the preview runs
                                       ' on a row with no value there.
                                       g.Rows(0).Cells(9).Value = ""
                                       ' The event arguments are column 1, row 0. OnCellClick is
                                       ' protected, so it is reached through reflection, as
                                       ' OnClick is above.
                                       GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(1, 0)})
                                       f.Close()
                                   End Sub
        Call New Orcamento.EditaMaterial().Prepara_EditaMaterial()
        d.Parar()
        ' Vistos shows the editor really opened. An empty Erros shows the click on the incomplete
        ' row threw nothing.
        Assert.That(d.Vistos, Has.Member("EditaMaterial"))
        Assert.That(d.Erros, [Is].Empty)
    End Sub

    <Test>
    Public Sub EditaMaterialGravaDepoisDeSairDaPesquisa()
        ' Sair of the search closes it, so EditaMaterial, its owner, takes clicks again.
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.Show()
        ' Looked up once and reused for both picture boxes.
        Dim clique = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim d As New Dialogos
        d.Acoes("EditaMaterial") = Sub(f)
                                       clique.Invoke(Ctl(Of PictureBox)(f, "btnPlaca"), {EventArgs.Empty})
                                       ' The second search, for the outer covering, may not offer
                                       ' the grey sheet. The FrmPesquisa action then presses
                                       ' BtnCancel, and btnAltera must still work afterwards.
                                       clique.Invoke(Ctl(Of PictureBox)(f, "btnRevExt"), {EventArgs.Empty})
                                       Ctl(Of Button)(f, "btnAltera").PerformClick()
                                       f.Close()
                                   End Sub
        d.Acoes("FrmPesquisa") = Sub(f)
                                     ' Takes the grey sheet when it is offered and leaves with
                                     ' BtnCancel otherwise, so one action serves both searches.
                                     Dim b = Ctl(Of TableLayoutPanel)(f, "TableLayoutPanel1").Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Visible AndAlso x.Text = "MDF Cinza 18mm")
                                     If b IsNot Nothing Then b.PerformClick() Else Ctl(Of Button)(f, "BtnCancel").PerformClick()
                                 End Sub
        d.Acoes("FrmTipoPorta") = Sub(f) Ctl(Of Button)(f, "btnAbrir").PerformClick()
        Ctl(Of Button)(frm, "Button18").PerformClick()   ' panel 01
        d.Parar()
        frm.Close()
        Assert.That(d.Erros, [Is].Empty)
        Assert.That(Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela = 'cozinha' AND tipo = 'INF' AND [Peça] = 'ptabrir'")(0).ToString.Trim, [Is].EqualTo("MDFCZ18"))
    End Sub

    <Test>
    Public Sub CaixaMolduraGravaAPrateleira()
        ' The frame chooser's pick ends its dialog: the shelf is edited and saved, and the caller takes clicks again.
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.Show()
        ' ntela is set from whatever table the database assigns to the cxmoldura piece, not from a
        ' fixed number.
        doc.SetLispSymbol("ntela", Ler(cs, "SELECT TabelaAjuste FROM TabelasAjusteTipoPeca WHERE Peca = 'cxmoldura'")(0).ToString)
        doc.SetLispSymbol("espessura", "1.8")
        Dim d As New Dialogos
        d.Acoes("FrmCXM") = Sub(f) Ctl(Of Button)(f, "btnPrat").PerformClick()
        d.Acoes("EditaMaterial") = Sub(f)
                                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of PictureBox)(f, "btnPlaca"), {EventArgs.Empty})
                                       Ctl(Of Button)(f, "btnAltera").PerformClick()
                                       f.Close()
                                   End Sub
        d.Acoes("FrmPesquisa") = Sub(f) Ctl(Of TableLayoutPanel)(f, "TableLayoutPanel1").Controls.OfType(Of Button).First(Function(b) b.Text = "MDF Cinza 18mm").PerformClick()
        Call New Orcamento.EditaMaterial().Prepara_EditaMaterial()   ' as 019's panel buttons do
        d.Parar()
        ' CanSelect is false while the control or its form is disabled or hidden. This checks that
        ' DataEntryForm is usable again once the chain of dialogs has closed.
        Assert.That(Ctl(Of Button)(frm, "Button1").CanSelect)
        frm.Close()
        Assert.That(d.Erros, [Is].Empty)
        Assert.That(Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela = 'cozinha' AND tipo = 'CXM' AND [Peça] = 'prateleira'")(0).ToString.Trim, [Is].EqualTo("MDFCZ18"))
    End Sub

    <Test>
    Public Sub PrateleiraInternaGravadaDuasVezes()
        ' The second save of an inner shelf still goes to the shelf, and with it to basei and topo.
        Exec("INSERT INTO Pecas (NomeTabela,tipo,[Peça],NomePeca,Outros) VALUES ('cozinha','INT','basei','Base',0), ('cozinha','INT','topo','Topo',0)")
        doc.SetLispSymbol("ntela", "28")   ' TOT totinternos
        doc.SetLispSymbol("espessura", "1.8")
        ' Two saves, grey then white. Every asserted row must end white, which shows the second
        ' save reached all three pieces.
        Dim d = DuasGravacoes()
        d.Acoes("FrmTipoInterno") = Sub(f) Ctl(Of Button)(f, "btnPrateleira").PerformClick()
        Call New Orcamento.EditaMaterial().Prepara_EditaMaterial()
        d.Parar()
        Assert.That(d.Erros, [Is].Empty)
        For Each p In {"prateleira", "basei", "topo"}
            Assert.That(Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela = 'cozinha' AND tipo = 'INT' AND [Peça] = '" & p & "'")(0).ToString.Trim, [Is].EqualTo("MDFBR18"), p)
        Next
    End Sub

    <Test>
    Public Sub FundoInferiorGravadoDuasVezes()
        ' An INF back is saved to its INF row and to the INT back; the type stays INF for the next save.
        doc.SetLispSymbol("ntela", "2")   ' INF fundo
        doc.SetLispSymbol("espessura", "1.8")
        Dim d = DuasGravacoes()
        ' With ntela "2", the same piece is saved twice. Both the INF and INT fundo rows must end
        ' with the second sheet.
        Call New Orcamento.EditaMaterial().Prepara_EditaMaterial()
        d.Parar()
        Assert.That(d.Erros, [Is].Empty)
        For Each t In {"INF", "INT"}
            Assert.That(Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela = 'cozinha' AND tipo = '" & t & "' AND [Peça] = 'fundo'")(0).ToString.Trim, [Is].EqualTo("MDFBR18"), t)
        Next
    End Sub

    ''' <summary>The editor saves its piece with one sheet, then with another, and closes.</summary>
    Private Function DuasGravacoes() As Dialogos
        ' The queue gives each search a different sheet: grey first, then white. If a third search
        ' opened, Dequeue would throw InvalidOperationException, and the action's Try would record
        ' it in Erros.
        Dim escolhas As New Queue(Of String)({"MDF Cinza 18mm", "MDF Branco 18mm"})
        Dim d As New Dialogos
        d.Acoes("EditaMaterial") = Sub(f)
                                       ' Each pass opens the search from btnPlaca and then saves
                                       ' with btnAltera, so two saves happen in order on the same
                                       ' open editor.
                                       For k = 1 To 2
                                           GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of PictureBox)(f, "btnPlaca"), {EventArgs.Empty})
                                           Ctl(Of Button)(f, "btnAltera").PerformClick()
                                       Next
                                       f.Close()
                                   End Sub
        d.Acoes("FrmPesquisa") = Sub(f)
                                     Dim nome = escolhas.Dequeue()
                                     Ctl(Of TableLayoutPanel)(f, "TableLayoutPanel1").Controls.OfType(Of Button).First(Function(b) b.Text = nome).PerformClick()
                                 End Sub
        Return d
    End Function

    <Test>
    Public Sub PainelGuardaAMenorMedidaPorValor()
        ' Panel 06 keeps the smaller of thickness and height as numbers ("9" < "18").
        Dim frm As New CabinetConfigurator.DataEntryForm
        frm.Show()
        ' The thickness box sits on a tab page, so Aberto brings that page forward before the text
        ' is set.
        Aberto(Ctl(Of TextBox)(frm, "TextBox31")).Text = "18"
        Ctl(Of TextBox)(frm, "TextBox30").Text = "9"
        Dim d As New Dialogos
        Dim peca As String = Nothing
        d.Acoes("EditaMaterial") = Sub(f)
                                       ' Reads which piece the editor opened on, then closes it
                                       ' without saving.
                                       peca = Ctl(Of TextBox)(f, "txtTipo").Text & "/" & Ctl(Of TextBox)(f, "txtCodigoPeca").Text
                                       f.Close()
                                   End Sub
        Aberto(Ctl(Of Button)(frm, "Button25")).PerformClick()
        d.Parar()
        frm.Close()
        ' Compared as text, "18" sorts before "9" and would be kept. The expected "9" shows the
        ' two sizes are compared as numbers.
        Assert.That(doc.GetLispSymbol("espessura"), [Is].EqualTo("9"))
        Assert.That(peca, [Is].EqualTo("INF/topo"))   ' panel 06 is the lower cabinet's Topo: the editor opens on it
    End Sub

    <Test>
    Public Sub TopoBSoAvisaQueVemDoTopoA()
        ' Panels 52-55 (Topo B-E) tell the user that their materials come from top A, and stop there.
        doc.SetLispSymbol("ntela", "52")
        doc.SetLispSymbol("espessura", "1.8")
        Dim d As New Dialogos
        ' No actions are set, so every dialog gets OK.
        Call New Orcamento.EditaMaterial().Prepara_EditaMaterial()
        d.Parar()
        ' Vistos must equal exactly one message box, so the editor was never opened.
        Assert.That(d.Vistos, [Is].EqualTo({"MessageBoxForm"}))
    End Sub

    <Test>
    Public Sub PesquisaFiltraPorTextoEFornecedor()
        ' The text filter passes over empty (NULL) columns; a supplier picked while the list loads gives one list, not two.
        Dim p As New Orcamento.FrmPesquisa With {.TipoMat = {0, 0}}
        p.Show()
        Dim cb = Ctl(Of ComboBox)(p, "CbFornecedor")
        Dim vistos = Function() Ctl(Of TableLayoutPanel)(p, "TableLayoutPanel1").Controls.OfType(Of Button).Where(Function(b) b.Visible).Select(Function(b) b.Text).ToList
        ' "cinza" in lower case matches "MDF Cinza 18mm", so the filter ignores case.
        Ctl(Of TextBox)(p, "TxtFiltro").Text = "cinza"
        cb.SelectedIndex = 1
        Assert.That(vistos(), [Is].EqualTo({"MDF Cinza 18mm"}))
        Ctl(Of TextBox)(p, "TxtFiltro").Text = ""
        ' The queued change of supplier runs only when the message loop next pumps, which happens
        ' while the list from the line below is being built.
        p.BeginInvoke(Sub() cb.SelectedIndex = 1)
        cb.SelectedIndex = 0
        ' EquivalentTo also compares counts, so a list built twice, with doubled buttons, fails
        ' here. All three sheets share brand 1, so either supplier choice gives the same three.
        Assert.That(vistos(), [Is].EquivalentTo({"MDF Branco 18mm", "MDF Cinza 18mm", "MDF Cru 15mm"}))
        p.Dispose()
    End Sub
End Class
