Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Orcamento.TelaMateriais

''' <summary>010 (Orcamento.TelaMateriais): the materials catalogue that 012's CMAT opens, FrmMateriais(doc,
''' conexão), on a database of its own (two brands, four materials) and a texture folder (Parametros dirtex).</summary>
<TestFixture>
Public Class TelaMateriaisTests
    ''' <summary>
    ''' Per-test temporary folder and its "tex" subfolder. Preparar names it with a fresh GUID so
    ''' runs do not share files, and Limpar deletes the whole tree.
    ''' </summary>
    Private dados, tex As String
    Private doc As Document
    Private frm As FrmMateriais
    ''' <summary>
    ''' Culture of the test thread before Preparar switches it to pt-BR. Limpar puts it back so
    ''' later fixtures keep their own number formats.
    ''' </summary>
    Private cultura As Globalization.CultureInfo
    ''' <summary>
    ''' Exec, Ler and the form under test all connect with this string, so the tests read back
    ''' exactly the rows the form wrote.
    ''' </summary>
    Private ReadOnly cs As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"

    ''' <summary>Acts on each modal form as it shows (by type name); the others get Resposta (message boxes).</summary>
    Private Class Dialogos
        ''' <summary>
        ''' Handlers keyed by the form's type name, e.g. "DadosMaterial". A test may replace an
        ''' entry between button clicks, since each click returns only after its modal dialog has
        ''' closed.
        ''' </summary>
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of Form))
        ''' <summary>
        ''' Text of each form answered without a handler, in the order the forms appeared. Tests
        ''' check it for the wording of message boxes.
        ''' </summary>
        Public ReadOnly Textos As New List(Of String)
        ''' <summary>
        ''' Result given to forms without a handler. Yes confirms the deletion and hide prompts;
        ''' tests that expect OK-only boxes set it to OK.
        ''' </summary>
        Public Resposta As DialogResult = DialogResult.Yes
        ''' <summary>
        ''' Polls every 100 ms. A WinForms timer ticks on the UI thread, so it still fires while a
        ''' ShowDialog call runs its own nested message loop. This is how modal dialogs get answered
        ''' while the test is blocked inside Botao or Tecla.
        ''' </summary>
        Private WithEvents tm As New Timer With {.Interval = 100}
        Public Sub New()
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            ' ToList copies OpenForms first, because acting on a form can open or close others and
            ' change the collection during the loop.
            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
                ' Only a visible modal form not yet handled qualifies, and the Tag mark keeps a
                ' form from being answered twice on later ticks. IsNot compares references, which
                ' matches because the same interned literal is stored below.
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Dim acao As Action(Of Form) = Nothing
                    If Acoes.TryGetValue(f.GetType.Name, acao) Then
                        ' BeginInvoke queues the action instead of running it inside the tick.
                        ' Dialogs the action opens in turn, such as a file dialog opened by a
                        ' click, are then met by later ticks.
                        f.BeginInvoke(acao, f)
                    Else
                        ' A message box form keeps its text in a private field named msgbox_text.
                        ' For a form without that field, its title is recorded instead.
                        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Textos.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                        ' Setting DialogResult on a modal form closes it and makes its ShowDialog
                        ' return this value.
                        f.DialogResult = Resposta
                    End If
                    ' At most one form is handled per tick, so a dialog opened from another is
                    ' answered on a following tick, about 100 ms later.
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Stops the polling. Call it once the last expected dialog is gone; otherwise a timer left
        ''' running could answer dialogs of the next test.
        ''' </summary>
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' Clicks a toolbar button found by name in the form's "ToolStrip1". Find(..., False) searches
    ''' only top-level items, and (0) throws if nothing matches. For a button that opens a modal
    ''' dialog, the call returns only when that dialog closes.
    ''' </summary>
    Private Shared Sub Botao(f As Form, nome As String)
        Ctl(Of ToolStrip)(f, "ToolStrip1").Items.Find(nome, False)(0).PerformClick()
    End Sub

    ''' <summary>
    ''' Calls the protected OnKeyUp through reflection, so the form's KeyUp handlers run as if the
    ''' key had been released, with no real keyboard input.
    ''' </summary>
    Private Shared Sub Tecla(f As Form, k As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(k)})
    End Sub

    ''' <summary>
    ''' Raises Click through the protected OnClick. This needs no mouse position and works on
    ''' controls such as PictureBox that have no PerformClick.
    ''' </summary>
    Private Shared Sub Clicar(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Answers Mono's file dialog (its form's owner) with a full path.</summary>
    Private Shared Sub Arquivo(f As Form, caminho As String)
        Dim fl = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The dialog's visible window is a form whose private "owner" field points back to the
        ' FileDialog object. So f is that window and dlg is the dialog itself.
        Dim dlg = f.GetType.GetField("owner", fl).GetValue(f)
        ' Mono's dialog makes thumbnails of the folder it opens in; they are stopped first (else closing can deadlock).
        Dim vista = GetType(FileDialog).GetField("mwfFileView", fl).GetValue(dlg)
        Dim criador = vista.GetType.GetField("thumbCreator", fl).GetValue(vista)
        If criador IsNot Nothing Then criador.GetType.GetField("stopped", fl).SetValue(criador, True)
        ' A condition that is never true makes Esperar just pump messages for one second. This
        ' gives the stopped thumbnail work time to wind down before the path is entered.
        Esperar(Function() False, 1)
        ' The path goes into the name box, and the Open/Save button is then clicked as a user
        ' would, which ends the dialog's ShowDialog.
        CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = caminho
        CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dlg), Button).PerformClick()
    End Sub

    Private Shared Sub Linha(g As DataGridView, coluna As Integer, valor As String)
        ' Finds the first row whose trimmed cell in the given column equals valor. First throws
        ' when no row matches, failing the test at this call. Trim lets padded values still match.
        Dim linha = g.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(coluna).Value) = valor)
        ' CurrentCell must be a visible cell, so the first visible one is used. This makes the row
        ' current, as a click on it would.
        g.CurrentCell = linha.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
    End Sub

    Private Shared Function Codigos(g As DataGridView) As String()
        ' Codes are sorted so assertions do not depend on the grid's order. A grid with no rows
        ' gives an empty array.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells(0).Value)).OrderBy(Function(c) c).ToArray()
    End Function

    ''' <summary>
    ''' Polls the condition every 20 ms while pumping messages, for at most seg seconds (15 by
    ''' default). On timeout it simply returns and leaves the next assertion to fail.
    ''' </summary>
    Private Shared Sub Esperar(condicao As Func(Of Boolean), Optional seg As Integer = 15)
        Dim fim = Now.AddSeconds(seg)
        While Not condicao() AndAlso Now < fim
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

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

    ''' <summary>The list as the user sees it once the first fill is done.</summary>
    Private Function Grade() As DataGridView
        Return Ctl(Of DataGridView)(frm, "DtvMateriais")
    End Function

    <SetUp>
    Public Sub Preparar()
        dados = Path.Combine(Path.GetTempPath(), "telamateriais-tests-" & Guid.NewGuid().ToString("N"))
        tex = Path.Combine(dados, "tex")
        Directory.CreateDirectory(tex)
        ' Points ORCAMENTO_DATA at the temporary folder for the duration of the test; Limpar
        ' clears it.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' pt-BR uses a comma for decimals and a dot for thousands. So text such as "12,5" in the
        ' tests means 12.5, and prices export as "200,00".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        ' dirtex is the texture folder, and the Img and Dwg paths used in the tests are relative
        ' to it.
        Exec("UPDATE Parametros SET Valor=@p0 WHERE Codigo='dirtex'", tex)
        Exec("INSERT INTO Marcas VALUES (1, 'Duratex', ''), (2, 'Arauco', '')")
        ' Each row holds Codigo, Descricao, Marca, Tipo, Preco, Espessura and Enable, in that
        ' order. Only VIDRO4 has Enable 1, which the tests treat as hidden. Markup 1, Desp 0 and
        ' MatBritness 80 are fixed by the statement below.
        For Each m In {({"MDFBR15", "MDF Branco 15mm", "1", 0, 100, 15, 0}), ({"MDFCV18", "MDF Carvalho 18mm", "2", 0, 200, 18, 0}),
                       ({"FITABR22", "Fita branca 22mm", "1", 3, 2.5, 1, 0}), ({"VIDRO4", "Vidro incolor 4mm", "2", 1, 90, 4, 1})}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Espessura,Enable,Markup,Desp,MatBritness) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,1,0,80)", m)
        Next
        ' A new empty drawing for the form to work with; Limpar closes it without saving.
        doc = Application.DocumentManager.Add("")
        frm = New FrmMateriais(doc, New SqlConnection(cs))
        frm.Show()
        ' Waits up to 15 s for the first fill of the grid before any test touches it.
        Esperar(Function() Grade().Visible AndAlso Grade().Rows.Count > 0)
    End Sub

    <TearDown>
    Public Sub Limpar()
        ' Runs even when a test fails, releasing the form, the drawing, the environment variable
        ' and the culture in turn.
        frm.Dispose()
        doc.CloseAndDiscard()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = cultura
        ' Deletion errors are ignored, so a file still held open cannot turn a passing test into a
        ' failure.
        Try
            Directory.Delete(dados, True)
        Catch ex As Exception
        End Try
    End Sub

    <Test>
    Public Sub ListaComFiltros()
        ' Hidden materials are left out by default, so only three of the four seeded codes appear.
        Assert.That(Codigos(Grade()), [Is].EqualTo({"FITABR22", "MDFBR15", "MDFCV18"}))   ' VIDRO4 is hidden
        Dim marca = CType(Ctl(Of ToolStrip)(frm, "ToolStrip1").Items.Find("CbFornecedor", False)(0), ToolStripComboBox)
        ' Brand items read "id-name". Choosing brand 2 filters the list at once, leaving only its
        ' visible material.
        marca.SelectedItem = "2-Arauco"
        Assert.That(Codigos(Grade()), [Is].EqualTo({"MDFCV18"}))
        ' Showing hidden materials brings VIDRO4 back for the same brand.
        Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = True
        Assert.That(Codigos(Grade()), [Is].EqualTo({"MDFCV18", "VIDRO4"}))
        ' The second row, expected to be the hidden VIDRO4, is painted light gray.
        Assert.That(Grade().Rows(1).DefaultCellStyle.BackColor, [Is].EqualTo(Color.LightGray))
    End Sub

    <Test>
    Public Sub AdicionaComDetalhesDoTipo()
        Dim d As New Dialogos()
        d.Acoes("DadosMaterial") = Sub(f)
                                       ' Type 9 is chosen by matching column 1 of the type grid.
                                       ' The PuxadoresComuns fields filled below belong to that
                                       ' type.
                                       Linha(Ctl(Of DataGridView)(f, "DtvTipo"), 1, "9")   ' Puxadores
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "PUX96"
                                       Ctl(Of TextBox)(f, "txtDescricao").Text = "Puxador alça 96mm"
                                       Ctl(Of ComboBox)(f, "CbMarca").SelectedItem = "2-Arauco"
                                       ' Under pt-BR, "12,5" is 12.5, the price asserted later.
                                       Ctl(Of TextBox)(f, "txtValor").Text = "12,5"
                                       Dim pux = Ctl(Of UserControl)(f, "PuxadoresComuns")
                                       ' 96 in the control's TextBox1 is expected back in column
                                       ' A, and the ticked CheckDuplicar is expected as D = 1.
                                       Ctl(Of TextBox)(pux, "TextBox1").Text = "96"
                                       Ctl(Of CheckBox)(pux, "CheckDuplicar").Checked = True
                                       Ctl(Of Button)(f, "btnOkm").PerformClick()
                                   End Sub
        ' Blocks until the add dialog closes, which the handler above does by clicking OK.
        Botao(frm, "btnAdd")
        d.Parar()
        Dim m = Ler(cs, "SELECT Descricao, Marca, Tipo, Preco, A, D, MatBritness FROM Materiais WHERE Codigo='PUX96'")
        Assert.That(Trim(m(0)) & "|" & Trim(m(1)) & "|" & m(2), [Is].EqualTo("Puxador alça 96mm|2|9"))
        ' A new material gets MatBritness 100, unlike the 80 seeded in Preparar.
        Assert.That({CDbl(m(3)), CDbl(m(4)), CDbl(m(5)), CDbl(m(6))}, [Is].EqualTo({12.5, 96, 1, 100}))
        Assert.That(Codigos(Grade()), Does.Contain("PUX96"))
    End Sub

    <Test>
    Public Sub EditaComTexturaEMiniaturaDoDwg()
        ' Two textures of distinct sizes: 6x4 for the stored image and 8x8 for the replacement.
        ' The captured sizes then show which file each box loaded.
        Using b As New Bitmap(6, 4) : b.Save(Path.Combine(tex, "branco.png")) : End Using
        Using b As New Bitmap(8, 8) : b.Save(Path.Combine(tex, "carvalho.png")) : End Using
        ' A drawing whose preview directory (offset at 0x0D, + 20) lists a header and a PNG image.
        Dim png As New MemoryStream()
        Using b As New Bitmap(5, 3) : b.Save(png, Imaging.ImageFormat.Png) : End Using
        Using w As New BinaryWriter(File.Create(Path.Combine(tex, "pux.dwg")))
            ' Thirteen zero bytes put the Int32 44 at offset 13 (0x0D). Adding 20 gives 64, and
            ' the 13 + 4 + 47 bytes written here end exactly at 64, where the directory starts.
            w.Write(New Byte(12) {}) : w.Write(44) : w.Write(New Byte(46) {})
            ' The directory takes 1 + 1 + 4 + 4 + 1 + 4 + 4 = 19 bytes, so it ends at offset 83.
            ' The 128 written just before the PNG length is where the image will start.
            w.Write(CByte(2)) : w.Write(CByte(1)) : w.Write(0) : w.Write(0) : w.Write(CByte(6)) : w.Write(128) : w.Write(CInt(png.Length))
            ' New Byte(44) holds 45 bytes, taking the stream from 83 to 128, so the PNG begins at
            ' the offset the directory gives.
            w.Write(New Byte(128 - 83 - 1) {}) : w.Write(png.ToArray())
        End Using
        ' Paths here are relative to dirtex and start with a backslash. After the edit, the chosen
        ' texture is stored with a forward slash.
        Exec("UPDATE Materiais SET Img='\branco.png', Dwg='\pux.dwg' WHERE Codigo='MDFBR15'")
        Dim tamanhos As New List(Of Size)
        Dim d As New Dialogos()
        d.Acoes("DadosMaterial") = Sub(f)
                                       ' Sizes are read as the form opens, before the texture is
                                       ' swapped, so they reflect the stored Img and Dwg.
                                       tamanhos.Add(Ctl(Of PictureBox)(f, "PicTex").Image.Size)
                                       tamanhos.Add(Ctl(Of PictureBox)(f, "Picdwg").Image.Size)
                                       Ctl(Of TextBox)(f, "txtDescricao").Text = "MDF Branco Diamante 15mm"
                                       ' Clicking the texture box opens a file dialog, which the
                                       ' DialogForm handler below answers on a later timer tick.
                                       Clicar(Ctl(Of PictureBox)(f, "PicTex"))
                                       Ctl(Of Button)(f, "btnOkm").PerformClick()
                                   End Sub
        d.Acoes("DialogForm") = Sub(f) Arquivo(f, Path.Combine(tex, "carvalho.png"))
        Linha(Grade(), 0, "MDFBR15")
        Botao(frm, "btnEditar")
        d.Parar()
        ' 6x4 is branco.png and 5x3 is the PNG embedded in pux.dwg.
        Assert.That(tamanhos, [Is].EqualTo({New Size(6, 4), New Size(5, 3)}))
        Dim m = Ler(cs, "SELECT Descricao, Img, Dwg FROM Materiais WHERE Codigo='MDFBR15'")
        ' Img now names carvalho.png relative to dirtex with a forward slash. The unchanged Dwg
        ' keeps its backslash.
        Assert.That({Trim(m(0)), m(1), m(2)}, [Is].EqualTo({"MDF Branco Diamante 15mm", "/carvalho.png", "\pux.dwg"}))
    End Sub

    <Test>
    Public Sub MiniaturaBmpDoDwg()
        ' The preview directory lists header data (right after it) and a 2x2 24-bit bitmap whose
        ' BITMAPINFOHEADER is at its address.
        Using w As New BinaryWriter(File.Create(Path.Combine(tex, "pux.dwg")))
            ' Same layout as in EditaComTexturaEMiniaturaDoDwg: the directory starts at offset 64
            ' and ends at 83.
            w.Write(New Byte(12) {}) : w.Write(44) : w.Write(New Byte(46) {})
            ' One entry points at 83 with length 45, covering the filler written next. The other
            ' points at 128 with length 56.
            w.Write(CByte(2)) : w.Write(CByte(1)) : w.Write(83) : w.Write(45) : w.Write(CByte(2)) : w.Write(128) : w.Write(56)
            w.Write(Enumerable.Repeat(CByte(255), 45).ToArray())
            ' A 40-byte BITMAPINFOHEADER: 4 + 4 + 4 + 2 + 2 + 4 + 4 bytes plus 16 zero bytes. It
            ' gives width 2, height 2, 24 bits per pixel and an image size of 16.
            w.Write(40) : w.Write(2) : w.Write(2) : w.Write(CShort(1)) : w.Write(CShort(24)) : w.Write(0) : w.Write(16) : w.Write(New Byte(15) {})
            ' Each row is two 3-byte pixels padded to 8 bytes, so two rows give the 16 bytes
            ' declared, and 40 + 16 = 56 matches the entry length. The bytes run blue, green, red,
            ' so 0, 0, 255 is red.
            For k = 1 To 2 : w.Write(New Byte() {0, 0, 255, 0, 0, 255, 0, 0}) : Next
        End Using
        Exec("UPDATE Materiais SET Dwg='\pux.dwg' WHERE Codigo='MDFBR15'")
        Dim img As Bitmap = Nothing
        Dim d As New Dialogos()
        d.Acoes("DadosMaterial") = Sub(f)
                                       img = Ctl(Of PictureBox)(f, "Picdwg").Image
                                       ' Closing instead of clicking OK leaves the material
                                       ' unchanged; the image was taken first.
                                       f.Close()
                                   End Sub
        Linha(Grade(), 0, "MDFBR15")
        Botao(frm, "btnEditar")
        d.Parar()
        ' The null-conditional turns a missing image into a failed assertion instead of an
        ' exception.
        Assert.That(img?.Size, [Is].EqualTo(New Size(2, 2)))
        ' Pixel (1, 0) must be red, the colour written for every pixel.
        Assert.That(img.GetPixel(1, 0).ToArgb, [Is].EqualTo(Color.Red.ToArgb))
    End Sub

    <Test>
    Public Sub EditaMantemAsMedidasDoTipo()
        ' The detail control of the material's type shows its letters; OK writes them back unchanged.
        Exec("UPDATE Materiais SET Tipo=9, A=128, B=160, D=1 WHERE Codigo='FITABR22'")
        Dim d As New Dialogos()
        d.Acoes("DadosMaterial") = Sub(f)
                                       Ctl(Of TextBox)(f, "txtDescricao").Text = "Puxador alça 128mm"
                                       Ctl(Of Button)(f, "btnOkm").PerformClick()
                                   End Sub
        Linha(Grade(), 0, "FITABR22")
        Botao(frm, "btnEditar")
        d.Parar()
        Dim m = Ler(cs, "SELECT Tipo, A, B, D, Descricao FROM Materiais WHERE Codigo='FITABR22'")
        ' Each measure must come back as written, even though the handler changed only the
        ' description.
        Assert.That({CDbl(m(0)), CDbl(m(1)), CDbl(m(2)), CDbl(m(3))}, [Is].EqualTo({9, 128, 160, 1}))
        Assert.That(Trim(m(4)), [Is].EqualTo("Puxador alça 128mm"))
    End Sub

    <Test>
    Public Sub DuplicaMantendoOBrilho()
        Dim d As New Dialogos()
        d.Acoes("DadosMaterial") = Sub(f)
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDFCV25"
                                       ' txtPar3 carries the thickness, and 25 is read back from
                                       ' Espessura.
                                       Ctl(Of MaskedTextBox)(f, "txtPar3").Text = "25"
                                       Ctl(Of Button)(f, "btnOkm").PerformClick()
                                   End Sub
        Linha(Grade(), 0, "MDFCV18")
        Botao(frm, "btnDuplicar")
        d.Parar()
        Dim m = Ler(cs, "SELECT Descricao, Marca, Preco, Espessura, MatBritness FROM Materiais WHERE Codigo='MDFCV25'")
        Assert.That(Trim(m(0)) & "|" & Trim(m(1)), [Is].EqualTo("MDF Carvalho 18mm|2"))
        ' The price of 200 is copied from MDFCV18, and MatBritness stays at the seeded 80 rather
        ' than the 100 a fresh add gets.
        Assert.That({CDbl(m(2)), CDbl(m(3)), CDbl(m(4))}, [Is].EqualTo({200, 25, 80}))
    End Sub

    <Test>
    Public Sub AdicionaEDuplicaComMedidasDecimais()
        ' The size boxes take only digits and "."; a typed 1.5 is one and a half, not 15.
        Dim d As New Dialogos()
        ' Shared by both dialogs, so the duplicate and the add write the same sizes.
        Dim medidas As Action(Of Form) = Sub(f)
                                             ' Under pt-BR the dot is the thousands separator, so
                                             ' a culture parse would turn "1.5" into 15. The
                                             ' expected 1.5 and 1200.5 show the dot is read as a
                                             ' decimal point.
                                             Ctl(Of MaskedTextBox)(f, "txtPar6").Text = "1.5"
                                             Ctl(Of MaskedTextBox)(f, "txtLarguraTex").Text = "1200.5"
                                             Ctl(Of Button)(f, "btnOkm").PerformClick()
                                         End Sub
        d.Acoes("DadosMaterial") = Sub(f)
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDFCV25"
                                       medidas(f)
                                   End Sub
        Linha(Grade(), 0, "MDFCV18")
        Botao(frm, "btnDuplicar")
        ' Replacing the handler is safe here because Botao above returned only after the duplicate
        ' dialog had closed.
        d.Acoes("DadosMaterial") = Sub(f)
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "TAMPO1"
                                       Ctl(Of ComboBox)(f, "CbMarca").SelectedItem = "2-Arauco"
                                       medidas(f)
                                   End Sub
        Botao(frm, "btnAdd")
        d.Parar()
        For Each c In {"MDFCV25", "TAMPO1"}
            ' Checks Aumento and MatWidth for each new code; the message c names the code that
            ' fails.
            Assert.That(Ler(cs, "SELECT Aumento, MatWidth FROM Materiais WHERE Codigo='" & c & "'").Select(Function(v) CDbl(v)), [Is].EqualTo({1.5, 1200.5}), c)
        Next
    End Sub

    <Test>
    Public Sub ApagaVarios()
        Dim d As New Dialogos()
        ' Clears the initial selection so that exactly the two rows picked below are deleted.
        Grade().ClearSelection()
        Grade().Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value) = "MDFBR15").Selected = True
        Grade().Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value) = "FITABR22").Selected = True
        Botao(frm, "btnDel")
        d.Parar()
        ' One confirmation covers both rows, answered Yes by default.
        Assert.That(d.Textos.Single, Does.Contain("excluir os materiais selecionados"))
        ' Four seeded rows minus two leave two: MDFCV18 and the hidden VIDRO4, which the grid does
        ' not show.
        Assert.That(Ler(cs, "SELECT COUNT(*) FROM Materiais")(0), [Is].EqualTo(2))
        Assert.That(Codigos(Grade()), [Is].EqualTo({"MDFCV18"}))
    End Sub

    <Test>
    Public Sub AlteraPrecosDosFiltrados()
        ' Brand 1 leaves MDFBR15 and FITABR22 in the list; VIDRO4 belongs to brand 2.
        CType(Ctl(Of ToolStrip)(frm, "ToolStrip1").Items.Find("CbFornecedor", False)(0), ToolStripComboBox).SelectedItem = "1-Duratex"
        Dim d As New Dialogos()
        d.Acoes("FrmPrecos") = Sub(f)
                                   Ctl(Of TextBox)(f, "txtValor").Text = "10"
                                   Ctl(Of RadioButton)(f, "RdPercent").Checked = True
                                   Ctl(Of CheckBox)(f, "ChkGanho").Checked = True
                                   Ctl(Of TextBox)(f, "txtGanho").Text = "1,8"
                                   Ctl(Of Button)(f, "btnOk").PerformClick()
                               End Sub
        Botao(frm, "btnPrecos")
        d.Parar()
        ' Ten percent on 100 gives 110, and the mark-up typed as "1,8" is stored as 1.8.
        Assert.That(Ler(cs, "SELECT Preco, Markup FROM Materiais WHERE Codigo='MDFBR15'").Select(Function(v) CDbl(v)), [Is].EqualTo({110, 1.8}))
        ' 2.5 raised by ten percent is 2.75, showing that every filtered row changes, not just the
        ' current one.
        Assert.That(CDbl(Ler(cs, "SELECT Preco FROM Materiais WHERE Codigo='FITABR22'")(0)), [Is].EqualTo(2.75))
        ' Rows of the other brand keep their price of 200 and the seeded mark-up of 1.
        Assert.That(Ler(cs, "SELECT Preco, Markup FROM Materiais WHERE Codigo='MDFCV18'").Select(Function(v) CDbl(v)), [Is].EqualTo({200, 1}))
    End Sub

    <Test>
    Public Sub OcultaEReexibe()
        Dim d As New Dialogos()
        Linha(Grade(), 0, "MDFCV18")
        ' The current material is visible, so the button asks to hide it. The Yes answer sets
        ' Enable to 1 and drops it from the list.
        Botao(frm, "btnOpc")
        Assert.That(CDbl(Ler(cs, "SELECT Enable FROM Materiais WHERE Codigo='MDFCV18'")(0)), [Is].EqualTo(1))
        Assert.That(Codigos(Grade()), [Is].EqualTo({"FITABR22", "MDFBR15"}))
        ' Hidden rows must be shown before VIDRO4 can be made current.
        Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = True
        Linha(Grade(), 0, "VIDRO4")
        Botao(frm, "btnOpc")
        d.Parar()
        Assert.That(CDbl(Ler(cs, "SELECT Enable FROM Materiais WHERE Codigo='VIDRO4'")(0)), [Is].EqualTo(0))
        ' The texts come in prompt order: the hide question first, then the unhide one.
        Assert.That(d.Textos(0), Does.Contain("deseja ocultar o material MDFCV18"))
        Assert.That(d.Textos(1), Does.Contain("deseja desocultar o material VIDRO4"))
    End Sub

    <Test>
    Public Sub ExportaAListaFiltrada()
        ' Only the visible materials of brand 2 remain, which is MDFCV18 alone.
        CType(Ctl(Of ToolStrip)(frm, "ToolStrip1").Items.Find("CbFornecedor", False)(0), ToolStripComboBox).SelectedItem = "2-Arauco"
        Dim saida = Path.Combine(dados, "materiais.csv")
        Dim d As New Dialogos()
        d.Acoes("DialogForm") = Sub(f) Arquivo(f, saida)
        Botao(frm, "btnExport")
        d.Parar()
        Dim linhas = File.ReadAllLines(saida, Text.Encoding.Default)
        ' A single line means no header line is written and the hidden VIDRO4 is not exported.
        Assert.That(linhas.Length, [Is].EqualTo(1))
        Assert.That(linhas(0).Split(";"c).Length, [Is].EqualTo(68))
        ' Fields are separated by semicolons, and the price takes the pt-BR two-decimal form
        ' "200,00".
        Assert.That(linhas(0), Does.StartWith("MDFCV18;MDF Carvalho 18mm;;2;0;200,00;"))
    End Sub

    ''' <summary>Imports texto as a .csv through the list's Importar, its first line skipped, each
    ''' field read from the column mapped to it (1 = the first).</summary>
    Private Sub Importar(texto As String, ParamArray colunas() As (Campo As String, Coluna As Integer))
        Dim arq = Path.Combine(dados, "tabela.csv")
        File.WriteAllText(arq, texto, Text.Encoding.Default)
        Dim d As New Dialogos()
        ' The import type dialog is accepted as it opens, keeping its default choice, which leads
        ' on to the file dialog.
        d.Acoes("TipoImport") = Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick()
        d.Acoes("DialogForm") = Sub(f) Arquivo(f, arq)
        ' A handler must exist here; otherwise the timer would close the progress form with
        ' Resposta, as it does message boxes.
        d.Acoes("FrmProcessando") = Sub(f) f.Refresh()   ' works on its own
        d.Acoes("FrmImportCadastro") = Sub(f)
                                           Ctl(Of CheckBox)(f, "ChkPrimeiraLinha").Checked = True
                                           For Each c In colunas
                                               ' Each named combo gets the column number as its
                                               ' index, so 1 picks the first column.
                                               Ctl(Of ComboBox)(f, c.Campo).SelectedIndex = c.Coluna
                                           Next
                                           Ctl(Of Button)(f, "btnOk").PerformClick()
                                       End Sub
        ' Closing the list the import opens lets Botao return.
        d.Acoes("FrmMateriais") = Sub(f) f.Close()   ' the fresh list the import opens
        Botao(frm, "btnImport")
        d.Parar()
    End Sub

    <Test>
    Public Sub ImportaArquivoComMapeamento()
        ' TAMPO1 is new and gets inserted, while MDFBR15 already exists and gets updated. The
        ' mark-up "1,5" is read as 1.5.
        Importar("codigo;descricao;preco;markup" & vbCrLf & "TAMPO1;Tampo granito;350,00;1,5" & vbCrLf & "MDFBR15;MDF Branco TX 15mm;120;1" & vbCrLf,
                 ("TxtCodigo", 1), ("TxtDescricao", 2), ("TxtPreco", 3), ("TxtMarkup", 4))
        Dim m = Ler(cs, "SELECT Descricao, Preco, Markup FROM Materiais WHERE Codigo='TAMPO1'")
        Assert.That({Trim(m(0)), CDbl(m(1)), CDbl(m(2))}, [Is].EqualTo({"Tampo granito", 350, 1.5}))
        Assert.That(Trim(Ler(cs, "SELECT Descricao FROM Materiais WHERE Codigo='MDFBR15'")(0)), [Is].EqualTo("MDF Branco TX 15mm"))
    End Sub

    <Test>
    Public Sub ImportaArquivoComLinhaEmBranco()
        ' The blank third line is skipped without stopping the run, and the code comes from column
        ' 2 this time.
        Importar("descricao;codigo;preco" & vbCrLf & "Tampo granito;TAMPO1;350" & vbCrLf & vbCrLf & "Tampo marmore;TAMPO2;420" & vbCrLf,
                 ("TxtCodigo", 2), ("TxtDescricao", 1), ("TxtPreco", 3))
        Assert.That(CDbl(Ler(cs, "SELECT Preco FROM Materiais WHERE Codigo='TAMPO1'")(0)), [Is].EqualTo(350))
        Assert.That(CDbl(Ler(cs, "SELECT Preco FROM Materiais WHERE Codigo='TAMPO2'")(0)), [Is].EqualTo(420))
    End Sub

    <Test>
    Public Sub ImportaArquivoComMilharEMedidaEmBranco()
        ' Waste and mark-up are left blank; TAMPO4 has no price either.
        Importar("codigo;preco;base;altura;desp;markup" & vbCrLf & "TAMPO1;R$ 1.234,56;2750;1840;;" & vbCrLf & "TAMPO2;420;;1840;;" & vbCrLf & "TAMPO3;12.50;600;600;;" & vbCrLf & "TAMPO4;;600;600;;" & vbCrLf,
                 ("TxtCodigo", 1), ("TxtPreco", 2), ("TxtBase", 3), ("TxtAltura", 4), ("TxtDesp", 5), ("TxtMarkup", 6))

        ' "R$ 1.234,56" gives 1234.56, a blank base gives 0, "12.50" gives 12.5 and a blank price
        ' gives 0.
        For Each esperado In {({"TAMPO1", 1234.56, 2750}), ({"TAMPO2", 420, 0}), ({"TAMPO3", 12.5, 600}), ({"TAMPO4", 0, 600})}
            Dim m = Ler(cs, "SELECT Preco, Base FROM Materiais WHERE Codigo='" & esperado(0) & "'")
            ' m? keeps a missing row from throwing, so the failure message names the code.
            Assert.That(m?.Select(Function(v) CDbl(v)), [Is].EqualTo({esperado(1), esperado(2)}), esperado(0))
        Next
    End Sub

    <TestCase(DialogResult.Yes, "Registro: TAMPO1")>
    <TestCase(DialogResult.No, "Registro: TAMPO2")>
    Public Sub ImportaArquivoParaAoSairNoErro(resposta As DialogResult, ultimo As String)
        ' With no Materiais table the first row fails to insert; answering Yes (update and leave) ends the run.
        ' No (add only, stay) shows each failed row too and goes on.
        Dim arq = Path.Combine(dados, "tabela.csv")
        File.WriteAllText(arq, "TAMPO1;350" & vbCrLf & "TAMPO2;420" & vbCrLf, Text.Encoding.Default)
        ' Renaming the table makes the inserts fail, which brings up the error prompt.
        Exec("sp_rename 'Materiais', 'MateriaisAntes'")
        ' Resposta answers the error prompt as well as any other box.
        Dim d As New Dialogos() With {.Resposta = resposta}
        d.Acoes("FrmImportCadastro") = Sub(f)
                                           Ctl(Of ComboBox)(f, "TxtCodigo").SelectedIndex = 1
                                           Ctl(Of ComboBox)(f, "TxtPreco").SelectedIndex = 2
                                           Ctl(Of Button)(f, "btnOk").PerformClick()
                                       End Sub
        ' As FrmMateriais' import opens it, but not modal: Mono's loop outlives a disposed dialog.
        Dim proc As New FrmProcessando With {.Processo = 1, .tipoarq = 2, .nomearq = arq}
        ' The label is taken before Show so its text can still be read after the form has disposed
        ' itself.
        Dim registro = Ctl(Of Label)(proc, "LbRegistro")
        proc.Show()
        ' Waits up to 15 s for the form to dispose itself when the run ends.
        Esperar(Function() proc.IsDisposed)
        d.Parar()
        Assert.That(d.Textos.Last, Does.Contain("Deseja sair da aplicação"))
        ' The label holds the last row reached: TAMPO1 when Yes stops at the first error, TAMPO2
        ' when No carries on.
        Assert.That(registro.Text, [Is].EqualTo(ultimo))
    End Sub

    <Test>
    Public Sub ImportaTexturasParaAoSairNoErro()
        ' AB15 and its shortened codes exist, so the first insert fails; answering Yes (leave) ends the run.
        Directory.CreateDirectory(Path.Combine(tex, "Sub1"))
        For Each n In {"AB.png", Path.Combine("Sub1", "CD.png")}
            Using b As New Bitmap(4, 4) : b.Save(Path.Combine(tex, n)) : End Using
        Next
        For Each c In {"AB15", "A15", "15"}
            Exec("INSERT INTO Materiais (Codigo,Descricao,Enable) VALUES (@p0,'Existente',0)", c)
        Next
        ' A log named import.txt in the application folder is removed after the run.
        Dim log = Path.Combine(New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath, "import.txt")
        Dim d As New Dialogos()
        Dim f As New FrmImportTextura()   ' as FrmMateriais' import opens it, but not modal: Mono's loop outlives a disposed dialog
        f.Show()
        Ctl(Of TextBox)(f, "TextBox1").Text = tex
        ' Runs the import; the call returns once the error prompt has been answered.
        Ctl(Of Button)(f, "Button1").PerformClick()
        d.Parar()
        File.Delete(log)
        Assert.That(d.Textos(0), Does.Contain("Deseja sair da aplicação"))
        ' Neither code was inserted once the run had stopped.
        Assert.That(Ler(cs, "SELECT COUNT(*) FROM Materiais WHERE Codigo IN ('AB18', 'SUCD15')")(0), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ImportaDobradicaComMiniatura()
        ' A drawing and its preview image of the same name make one hinge.
        File.WriteAllText(Path.Combine(tex, "DOB1.dwg"), "")
        Using b As New Bitmap(4, 4) : b.Save(Path.Combine(tex, "DOB1.png")) : End Using
        Dim log = Path.Combine(New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath, "Duratex.txt")
        Dim d As New Dialogos() With {.Resposta = DialogResult.OK}
        Dim f As New FrmImportTextura()   ' as in ImportaTexturasParaAoSairNoErro
        f.Show()
        ' Type index 7 is expected to produce a row with Tipo 16, as the assertions below check.
        Ctl(Of ComboBox)(f, "CbTipo").SelectedIndex = 7
        ' This form lists brands as "id=name", unlike the toolbar's "id-name".
        Ctl(Of ComboBox)(f, "CbMarcas").SelectedItem = "1=Duratex"
        Ctl(Of TextBox)(f, "TextBox1").Text = tex
        Ctl(Of Button)(f, "Button1").PerformClick()
        d.Parar()
        f.Dispose()
        File.Delete(log)
        ' OK answers the single completion message.
        Assert.That(d.Textos.Single, Does.Contain("Processo concluído"))
        Assert.That(Ler(cs, "SELECT COUNT(*) FROM Materiais WHERE Tipo=16")(0), [Is].EqualTo(1))
        Dim m = Ler(cs, "SELECT Codigo, Img, Dwg FROM Materiais WHERE Tipo=16")
        ' Img and Dwg are stored relative to dirtex with forward slashes.
        Assert.That(m.Select(Function(v) Trim(v.ToString)), [Is].EqualTo({"DuDOB1", "/DOB1.png", "/DOB1.dwg"}))
    End Sub

    <Test>
    Public Sub ImportaTexturasSemAPasta()
        ' The texture folder is missing: the import window says so and closes, back to the list.
        Exec("UPDATE Parametros SET Valor=@p0 WHERE Codigo='dirtex'", Path.Combine(dados, "nada"))
        Dim d As New Dialogos() With {.Resposta = DialogResult.OK}
        d.Acoes("TipoImport") = Sub(f)
                                    Ctl(Of RadioButton)(f, "RdTextura").Checked = True
                                    Ctl(Of Button)(f, "btnOk").PerformClick()
                                End Sub
        ' A handler is needed so the timer does not close the window with Resposta before it
        ' reports the missing folder.
        d.Acoes("FrmImportTextura") = Sub(f) f.Refresh()   ' closes on its own
        Botao(frm, "btnImport")
        d.Parar()
        Assert.That(d.Textos.Single, Does.Contain("O diretório das texturas não foi encontrado"))
    End Sub

    <Test>
    Public Sub ImportaPastaDeTexturas()
        Directory.CreateDirectory(Path.Combine(tex, "Madeiras"))
        For Each n In {"Carvalho Natural.png", "Nogal Ébano.png"}
            Using b As New Bitmap(4, 4) : b.Save(Path.Combine(tex, "Madeiras", n)) : End Using
        Next
        Dim log = Path.Combine(New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath, "Duratex.txt")
        Dim d As New Dialogos() With {.Resposta = DialogResult.OK}
        d.Acoes("TipoImport") = Sub(f)
                                    Ctl(Of RadioButton)(f, "RdTextura").Checked = True
                                    Ctl(Of Button)(f, "btnOk").PerformClick()
                                End Sub
        d.Acoes("FrmImportTextura") = Sub(f)
                                          ' The brand, the folder and the start button are set in
                                          ' turn. The window is then closed so Botao can return.
                                          Ctl(Of ComboBox)(f, "CbMarcas").SelectedItem = "1=Duratex"
                                          Ctl(Of TextBox)(f, "TextBox1").Text = tex
                                          Ctl(Of Button)(f, "Button1").PerformClick()
                                          f.Close()
                                      End Sub
        Botao(frm, "btnImport")
        d.Parar()
        File.Delete(log)
        Assert.That(d.Textos, Has.Some.Contains("Processo concluído"))
        ' The accented file name is renamed without its accent.
        Assert.That(File.Exists(Path.Combine(tex, "Madeiras", "Nogal Ebano.png")))
        Dim m = Ler(cs, "SELECT Descricao, Marca, Tipo, Img, mat1 FROM Materiais WHERE Codigo='DuMACARNA15'")
        ' Img keeps the subfolder path with forward slashes, and mat1 points at the matching tape
        ' code.
        Assert.That(m.Select(Function(v) Trim(v.ToString)), [Is].EqualTo({"MDF 15MM MADEIRAS - CARVALHO NATURAL", "1", "0", "/Madeiras/Carvalho Natural.png", "DuMACARNAP22"}))
        Assert.That(Ler(cs, "SELECT Codigo FROM Materiais WHERE Codigo='DuMANOGEB18'"), [Is].Not.Null)
        ' The tape's price per metre (70 / 100) is stored as a number, not as the text "0,7".
        Assert.That(Convert.ToDouble(Ler(cs, "SELECT Valorfinal FROM Materiais WHERE Codigo='DuMACARNAP22'")(0), Globalization.CultureInfo.InvariantCulture), [Is].EqualTo(0.7))
    End Sub

    <Test>
    Public Sub F12LimpaOsCodigos()
        ' The code carries a leading space and a trailing line feed, the characters the assertions
        ' expect F12 to remove.
        Exec("INSERT INTO Materiais (Codigo,Descricao,Enable) VALUES (@p0,'Sujo',0)", " SUJO1" & vbLf)
        ' A part that references the dirty code, to check that references are renamed too.
        Exec("UPDATE Pecas SET Material=@p0 WHERE NomeTabela='domus' AND [Peça]='topo' AND tipo='SUP'", " SUJO1" & vbLf)
        Dim d As New Dialogos()
        Tecla(frm, Keys.F12)
        d.Parar()
        ' TrimEnd drops only trailing spaces, so a leftover line feed or leading space would still
        ' fail.
        Assert.That(Ler(cs, "SELECT Codigo FROM Materiais WHERE Descricao='Sujo'")(0).ToString.TrimEnd(" "c), [Is].EqualTo("SUJO1"))
        Assert.That(Ler(cs, "SELECT Material FROM Pecas WHERE NomeTabela='domus' AND [Peça]='topo' AND tipo='SUP'")(0).ToString.TrimEnd(" "c), [Is].EqualTo("SUJO1"))
    End Sub

    ''' <summary>"AB12" + line feed cleaned collides with "AB12": the error is shown and its references stay.</summary>
    <Test>
    Public Sub F12CodigoQueColideGuardaAsReferencias()
        ' Once cleaned, the dirty code becomes the code of an existing row.
        Exec("INSERT INTO Materiais (Codigo,Descricao,Enable) VALUES ('AB12','Limpo',0), (@p0,'Sujo',0)", "AB12" & vbLf)
        Exec("UPDATE Pecas SET Material=@p0, FitaEsq=@p0 WHERE NomeTabela='domus' AND [Peça]='topo' AND tipo='SUP'", "AB12" & vbLf)
        Exec("INSERT INTO OutrosEscolhidosTabelas (NomeTabela,Codigo) VALUES ('domus',@p0)", "AB12" & vbLf)
        Dim d As New Dialogos()
        Tecla(frm, Keys.F12)
        d.Parar()
        ' Exactly two boxes appear. With the error shown, neither the material nor any of its
        ' three references changes.
        Assert.That(d.Textos.Count, [Is].EqualTo(2))
        Assert.That(Ler(cs, "SELECT Codigo FROM Materiais WHERE Descricao='Sujo'")(0).ToString.TrimEnd(" "c), [Is].EqualTo("AB12" & vbLf))
        Assert.That(Ler(cs, "SELECT Material, FitaEsq FROM Pecas WHERE NomeTabela='domus' AND [Peça]='topo' AND tipo='SUP'").Select(Function(v) v.ToString.TrimEnd(" "c)), [Is].EqualTo({"AB12" & vbLf, "AB12" & vbLf}))
        Assert.That(Ler(cs, "SELECT Codigo FROM OutrosEscolhidosTabelas")(0).ToString.TrimEnd(" "c), [Is].EqualTo("AB12" & vbLf))
    End Sub

    <Test>
    Public Sub F11Marcas()
        Dim d As New Dialogos()
        d.Acoes("FrmMarcas") = Sub(f)
                                   ' Waits inside the handler for both brands to load before
                                   ' acting on the grid.
                                   Esperar(Function() Ctl(Of DataGridView)(f, "DtvMarcas").Rows.Count = 2)
                                   Botao(f, "btnAdd")
                                   Linha(Ctl(Of DataGridView)(f, "DtvMarcas"), 0, "1")
                                   Botao(f, "btnEditar")
                                   Linha(Ctl(Of DataGridView)(f, "DtvMarcas"), 0, "2")
                                   Botao(f, "btnDel")
                                   Botao(f, "btnSair")
                               End Sub
        ' Names are used in dialog order: first the add, then the edit of brand 1.
        Dim nomes As New Queue(Of String)({"Guararapes", "Duratex SA"})
        d.Acoes("DadosMarca") = Sub(f)
                                    Ctl(Of TextBox)(f, "txtNome").Text = nomes.Dequeue()
                                    Ctl(Of Button)(f, "btnOkm").PerformClick()
                                End Sub
        Tecla(frm, Keys.F11)
        d.Parar()
        ' One add and one delete leave two brands, and the new one gets id 3.
        Assert.That(Ler(cs, "SELECT COUNT(*) FROM Marcas")(0), [Is].EqualTo(2))
        Assert.That(Trim(Ler(cs, "SELECT descri FROM Marcas WHERE id=1")(0)), [Is].EqualTo("Duratex SA"))
        Assert.That(Trim(Ler(cs, "SELECT descri FROM Marcas WHERE id=3")(0)), [Is].EqualTo("Guararapes"))
        Dim marca = CType(Ctl(Of ToolStrip)(frm, "ToolStrip1").Items.Find("CbFornecedor", False)(0), ToolStripComboBox)
        ' The toolbar filter is reloaded after the dialog, showing the new names and no longer
        ' listing brand 2.
        Assert.That(marca.Items.Cast(Of String), [Is].EqualTo({"SEM FILTRO", "1-Duratex SA", "3-Guararapes"}))
    End Sub

    <Test>
    Public Sub RelacoesComBuscaDeMaterial()
        Dim d As New Dialogos()
        ' Adds a relation, edits it through its row (matched by Material in column 1), then
        ' leaves.
        d.Acoes("FrmRelacoes") = Sub(f)
                                     Botao(f, "btnAdd")
                                     Linha(Ctl(Of DataGridView)(f, "DtvRelacoes"), 1, "MDFBR15")
                                     Botao(f, "btnEditar")
                                     Botao(f, "btnSair")
                                 End Sub
        ' Counts the DadosRelacoes openings to tell the add (1) from the edit.
        Dim passo As Integer = 0
        d.Acoes("DadosRelacoes") = Sub(f)
                                       passo += 1
                                       If passo = 1 Then
                                           ' Opens the search form, answered by the FrmBusca
                                           ' handler, which picks MDFBR15 for Material.
                                           Ctl(Of Button)(f, "btnSearch1").PerformClick()
                                           ' The related code is typed directly; the edit below
                                           ' replaces it with MDFCV18.
                                           Ctl(Of TextBox)(f, "txtRelacao").Text = "FITABR22"
                                           Ctl(Of TextBox)(f, "txtQt").Text = "2,5"
                                       Else
                                           Ctl(Of TextBox)(f, "txtRelacao").Text = "MDFCV18"
                                       End If
                                       Ctl(Of Button)(f, "btnOkm").PerformClick()
                                   End Sub
        Dim vistas As Integer = 0
        d.Acoes("FrmBusca") = Sub(f)
                                  ' The filter keeps MDFBR15 only.
                                  Try
                                      Ctl(Of TextBox)(f, "TxtFiltro").Text = "branco 15"
                                      ' An InvalidOperationException from filtering is swallowed.
                                      ' It leaves vistas at 0, so the last assertion reports it.
                                      vistas = Ctl(Of DataGridView)(f, "DtvMateriais").Rows.GetRowCount(DataGridViewElementStates.Visible)
                                  Catch ex As InvalidOperationException
                                  End Try
                                  Linha(Ctl(Of DataGridView)(f, "DtvMateriais"), 0, "MDFBR15")
                                  Ctl(Of Button)(f, "btnNext").PerformClick()
                              End Sub
        Botao(frm, "btnRelacoes")
        d.Parar()
        Dim r = Ler(cs, "SELECT id, Material, Relacao, Qt FROM MateriaisRelacoes")
        ' A single relation exists, with id 1, the edited relation, and the quantity "2,5" read as
        ' 2.5.
        Assert.That({r(0).ToString, Trim(r(1)), Trim(r(2)), CDbl(r(3))}, [Is].EqualTo({"1", "MDFBR15", "MDFCV18", 2.5}))
        Assert.That(vistas, [Is].EqualTo(1))
    End Sub
End Class
