''' <summary>009 sheet register (frmChapas, frmDadosChapa), 026 hardware item (frmDadosOutros), 008 measure
''' dialogs and 004 accessories browser (FrmAce, FrmDown), on a database, a drawing and folders of their own.</summary>
<TestFixture>
Public Class DialogosTests
    ''' <summary>
    ''' Per-test temporary folder, set as ORCAMENTO_DATA. It also holds the accessory tree built by
    ''' Acessorios and the target of the download test.
    ''' </summary>
    Private dados As String
    ''' <summary>
    ''' The thread's culture before Preparar switches to pt-BR. Limpar restores it.
    ''' </summary>
    Private cultura As Globalization.CultureInfo
    ''' <summary>
    ''' Shared by Exec and the reads done in the tests, so the forms and the checks use the same
    ''' database.
    ''' </summary>
    Private ReadOnly cs As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"

    ''' <summary>Acts on each modal form as it shows (by type name); the others get the given result.</summary>
    Private Class Dialogos
        ''' <summary>
        ''' Keys are form type names without namespace, as GetType.Name gives them. Each value
        ''' receives the form it acts on.
        ''' </summary>
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of Form))
        ''' <summary>
        ''' Result given to modal forms that have no action. Chapas_Elimina sets it to Yes to answer
        ''' the delete prompt.
        ''' </summary>
        Public Resposta As DialogResult = DialogResult.OK
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread through the message loop. It therefore
        ''' keeps firing while a ShowDialog or a modal PerformClick is blocking the test.
        ''' </summary>
        Private WithEvents tm As New Timer With {.Interval = 150}
        Public Sub New()
            tm.Start()
        End Sub
        ''' <summary>
        ''' Works on a snapshot, because setting DialogResult closes the form and changes OpenForms
        ''' during the loop. The "visto" tag marks a form as handled, so a later tick does not act
        ''' on it again while its action is still running.
        ''' </summary>
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Dim acao As Action(Of Form) = Nothing
                    ' BeginInvoke queues the action to run after this tick returns, inside the
                    ' dialog's own loop. An action can then open further modal forms, such as the
                    ' register that reopens after a save, and later ticks handle them. Setting
                    ' DialogResult on a modal form closes it.
                    If Acoes.TryGetValue(f.GetType.Name, acao) Then f.BeginInvoke(acao, f) Else f.DialogResult = Resposta
                    ' Only one form is handled per tick, so nested dialogs are taken one every 150
                    ' ms, in the order they appear.
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Each test calls this after its forms have closed, so the timer cannot act on forms
        ''' opened by a later test.
        ''' </summary>
        Public Sub Parar()
            tm.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' Opens and disposes its own connection for each statement, used to seed and change rows
    ''' outside the forms.
    ''' </summary>
    Private Sub Exec(sql As String)
        Using cn As New System.Data.SqlClient.SqlConnection(cs)
            cn.Open()
            Call New System.Data.SqlClient.SqlCommand(sql, cn).ExecuteNonQuery()
        End Using
    End Sub

    <SetUp>
    Public Sub Preparar()
        dados = Path.Combine(Path.GetTempPath(), "dialogos-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dados)
        ' The previous value is not saved. Limpar sets the variable to Nothing, which removes it.
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' With pt-BR, decimals typed with a comma, such as "89,90" or "12,5", are read as 89.9 and
        ' 12.5.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        Exec("INSERT INTO Fitas (Codigo, Descricao) VALUES ('FB01', 'Fita Branca 22mm')")
        Exec("INSERT INTO Fitas (Codigo, Descricao) VALUES ('FC02', 'Fita Carvalho 22mm')")
        ' MDF15BR holds the values that the Edit and Duplicate tests read back: Grupo '1',
        ' SubGrupo SG1, PlContas PC1, grain 1, Tipo 2 and tape FC02. MDF18CV has Grupo '0' and
        ' none of the others set.
        Exec("INSERT INTO Chapas VALUES ('MDF15BR', 'MDF Branco 15mm', 2750, 1830, 15, 189.9, 10, '1', 'SG1', 'PC1', 1, '', 2, 'FC02')")
        Exec("INSERT INTO Chapas VALUES ('MDF18CV', 'MDF Carvalho 18mm', 2750, 1830, 18, 245.5, 12.5, '0', '', '', 0, '', 1, '')")
        Exec("INSERT INTO Marcas VALUES (1, 'Blum', '')")
        Exec("INSERT INTO Marcas VALUES (2, 'Hettich', '')")
    End Sub

    <TearDown>
    Public Sub Limpar()
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = cultura
        ' A failed delete is ignored so it cannot hide a test's own result.
        Try
            Directory.Delete(dados, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Opens the sheet register, selects the row of the code and clicks the button; the new
    ''' register each change opens is closed by Sair.</summary>
    Private Sub NaTelaDeChapas(codigo As String, botao As String, d As Dialogos)
        ' Every register that opens modally after a change is closed by its Sair button, so the
        ' chain of dialogs ends.
        d.Acoes("frmChapas") = Sub(f) Ctl(Of Button)(f, "btnSair").PerformClick()
        Using tela As New Orcamento.frmChapas()
            tela.Show()
            Dim grade = Ctl(Of DataGridView)(tela, "DataGridView1")
            ' Nothing leaves the grid as loaded. Cell values are trimmed because the code column
            ' pads with spaces. First throws if no row has the code.
            If codigo IsNot Nothing Then grade.CurrentCell = grade.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value) = codigo).Cells(1)
            ' The click opens modal dialogs that d's timer drives, and PerformClick returns once
            ' they have all closed.
            Ctl(Of Button)(tela, botao).PerformClick()
        End Using
        d.Parar()
    End Sub

    <Test>
    Public Sub Chapas_ListaEFiltra()
        Using tela As New Orcamento.frmChapas()
            tela.Show()
            Dim grade = Ctl(Of DataGridView)(tela, "DataGridView1")
            ' The two sheets seeded in Preparar.
            Assert.AreEqual(2, grade.Rows.Count)
            ' "carv" matches the description "MDF Carvalho 18mm" whatever its case. Rows are
            ' hidden through Visible, not removed.
            Ctl(Of TextBox)(tela, "TextBox1").Text = "carv"
            Assert.AreEqual({"MDF18CV"}, grade.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) Trim(r.Cells(0).Value)).ToArray())
            ' Clearing the filter makes both rows visible again.
            Ctl(Of TextBox)(tela, "TextBox1").Text = ""
            Assert.AreEqual(2, grade.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible))
        End Using
    End Sub

    ''' <summary>Edit and Duplicate do nothing when the filter has cleared the current row.</summary>
    <Test>
    Public Sub Chapas_EditaEDuplicaSemLinhaAtual()
        Using tela As New Orcamento.frmChapas()
            tela.Show()
            ' No Dialogos runs in this test. If Edit or Duplicate opened a modal form, the test
            ' would block there.
            Ctl(Of TextBox)(tela, "TextBox1").Text = "branco"
            Assert.IsNull(Ctl(Of DataGridView)(tela, "DataGridView1").CurrentRow)
            Ctl(Of Button)(tela, "btnEditar").PerformClick()
            Ctl(Of Button)(tela, "btnDuplicar").PerformClick()
            ' Neither button left the form's connection open.
            Assert.AreEqual(ConnectionState.Closed, tela.conexão.State)
        End Using
    End Sub

    ''' <summary>Add stores the edge tape chosen and the waste with its decimals.</summary>
    <Test>
    Public Sub Chapas_Adiciona()
        ' The price and waste are typed with pt-BR commas. The tape is chosen by its description
        ' and must be stored as its code, FB01.
        Dim d As New Dialogos()
        d.Acoes("frmDadosChapa") = Sub(f)
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF6BR"
                                       Ctl(Of TextBox)(f, "txtDescricao").Text = "MDF Branco 6mm"
                                       Ctl(Of TextBox)(f, "txtBase").Text = "2750"
                                       Ctl(Of TextBox)(f, "txtAltura").Text = "1830"
                                       Ctl(Of TextBox)(f, "txtEspessura").Text = "6"
                                       Ctl(Of TextBox)(f, "txtPreco").Text = "89,90"
                                       Ctl(Of TextBox)(f, "txtDesperdicio").Text = "12,5"
                                       Ctl(Of ComboBox)(f, "ComboBox1").SelectedItem = "Fita Branca 22mm"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                   End Sub
        ' Add needs no row selected, so no code is passed.
        NaTelaDeChapas(Nothing, "btnAdicionar", d)
        Dim r = Ler(cs, "SELECT Descricao, Preco, Desperdicio, Fita, Tipo FROM Chapas WHERE Codigo = 'MDF6BR'")
        ' Text columns are trimmed because they come back padded with spaces.
        Assert.AreEqual({"MDF Branco 6mm", 89.9D, 12.5D, "FB01", 1}, {Trim(r(0)), CDec(r(1)), CDec(r(2)), Trim(r(3)), CInt(r(4))})
    End Sub

    ''' <summary>Edit shows columns 7 to 10 (price mode, subgroup, accounts, grain) and the tape, and
    ''' writes them back unchanged.</summary>
    <Test>
    Public Sub Chapas_Edita()
        Dim d As New Dialogos()
        ' Captures what the dialog showed on opening, before the action changes the price.
        Dim vistos As String = Nothing
        d.Acoes("frmDadosChapa") = Sub(f)
                                       ' String.Join writes Booleans as True or False, giving the
                                       ' form compared below.
                                       vistos = String.Join("|", Ctl(Of RadioButton)(f, "RdPlaca").Checked, Ctl(Of TextBox)(f, "txtSubGrupo").Text,
                                           Ctl(Of TextBox)(f, "txtContas").Text, Ctl(Of CheckBox)(f, "chkVeio").Checked, Ctl(Of ComboBox)(f, "ComboBox1").Text)
                                       ' Only the price changes. Every other column must be
                                       ' written back as it was shown.
                                       Ctl(Of TextBox)(f, "txtPreco").Text = "199,90"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                   End Sub
        NaTelaDeChapas("MDF15BR", "btnEditar", d)
        ' Grupo '1' shows as RdPlaca checked. The grain bit shows as chkVeio checked, and tape
        ' FC02 shows by its description.
        Assert.AreEqual("True|SG1|PC1|True|Fita Carvalho 22mm", vistos)
        Dim r = Ler(cs, "SELECT Preco, Grupo, SubGrupo, PlContas, Veio, Tipo, Fita FROM Chapas WHERE Codigo = 'MDF15BR'")
        Assert.AreEqual({199.9D, "1", "SG1", "PC1", True, 2, "FC02"}, {CDec(r(0)), Trim(r(1)), Trim(r(2)), Trim(r(3)), CBool(r(4)), CInt(r(5)), Trim(r(6))})
    End Sub

    ''' <summary>Edit that changes the code renames the sheet and keeps the other edits; a failed save
    ''' (a code too long or already taken) clears the dialog's result, so it stays open to correct it.</summary>
    <Test>
    Public Sub Chapas_EditaMudaCodigo()
        Dim d As New Dialogos()
        ' DialogResult of the dialog read right after each failed save. None means the dialog
        ' stayed open.
        Dim aposFalha, aposLongo As DialogResult
        d.Acoes("frmDadosChapa") = Sub(f)
                                       ' First attempt: a twelve-character code.
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF15BX7890X"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                       aposLongo = f.DialogResult
                                       ' Second attempt: the code of the other sheet, which is
                                       ' already taken. The price typed here carries over to the
                                       ' third save.
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF18CV"
                                       Ctl(Of TextBox)(f, "txtPreco").Text = "199,90"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                       aposFalha = f.DialogResult
                                       ' Third attempt: a free code. The save renames MDF15BR to
                                       ' MDF15BX and keeps the 199,90 price.
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF15BX"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                   End Sub
        NaTelaDeChapas("MDF15BR", "btnEditar", d)
        Assert.AreEqual({DialogResult.None, DialogResult.None}, {aposLongo, aposFalha})
        ' The old code is gone, so the change renamed the row rather than adding a copy.
        Assert.IsNull(Ler(cs, "SELECT * FROM Chapas WHERE Codigo = 'MDF15BR'"))
        Dim r = Ler(cs, "SELECT Descricao, Preco, SubGrupo FROM Chapas WHERE Codigo = 'MDF15BX'")
        Assert.IsNotNull(r)
        Assert.AreEqual({"MDF Branco 15mm", 199.9D, "SG1"}, {Trim(r(0)), CDec(r(1)), Trim(r(2))})
    End Sub

    ''' <summary>Saving an existing sheet with no tape chosen in the list saves it with no tape.</summary>
    <Test>
    Public Sub Chapas_SalvaSemFitaEscolhida()
        Using f As New Orcamento.frmDadosChapa() With {.tr = 1}
            ' Each entry is split at '=' into a control name and its text. ComboBox1 is left
            ' without a selection.
            For Each c In {"txtCodigo=MDF18CV", "txtDescricao=MDF Carvalho 18mm", "txtBase=2750", "txtAltura=1830", "txtEspessura=18", "txtPreco=250", "txtDesperdicio=12,5"}
                Ctl(Of TextBox)(f, c.Split("="c)(0)).Text = c.Split("="c)(1)
            Next
            f.Show()
            Ctl(Of Button)(f, "btnSalvar").PerformClick()
        End Using
        Dim r = Ler(cs, "SELECT Preco, Fita FROM Chapas WHERE Codigo = 'MDF18CV'")
        ' The tape comes back blank once trimmed.
        Assert.AreEqual({250D, ""}, {CDec(r(0)), Trim(r(1))})
    End Sub

    ''' <summary>Duplicate copies the sheet whole; one with no Grupo (price mode) is copied priced
    ''' by M2 (Grupo 0). A failed save (a code already taken) clears
    ''' the dialog's result, so it stays open to correct it.</summary>
    <TestCase("1")>
    <TestCase("0")>
    Public Sub Chapas_Duplica(grupo As String)
        ' With grupo "0" the source's Grupo is set to NULL first. The copy is then expected to
        ' hold "0".
        If grupo = "0" Then Exec("UPDATE Chapas SET Grupo = NULL WHERE Codigo = 'MDF15BR'")
        Dim d As New Dialogos()
        Dim aposFalha As DialogResult
        d.Acoes("frmDadosChapa") = Sub(f)
                                       ' The code of the other sheet is taken, so this first save
                                       ' fails.
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF18CV"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                       aposFalha = f.DialogResult
                                       Ctl(Of TextBox)(f, "txtCodigo").Text = "MDF15B2"
                                       Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                   End Sub
        NaTelaDeChapas("MDF15BR", "btnDuplicar", d)
        Assert.AreEqual(DialogResult.None, aposFalha)
        Dim r = Ler(cs, "SELECT Descricao, Grupo, SubGrupo, PlContas, Veio, Fita FROM Chapas WHERE Codigo = 'MDF15B2'")
        ' Every column is compared as trimmed text, so the grain bit appears as "True" and Grupo
        ' as the string "1" or "0".
        Assert.AreEqual({"MDF Branco 15mm", grupo, "SG1", "PC1", "True", "FC02"}, r.Select(Function(v) Trim(v.ToString)).ToArray())
    End Sub

    <Test>
    Public Sub Chapas_Elimina()
        ' Yes answers the delete prompt. The register that reopens is closed by Sair through
        ' NaTelaDeChapas.
        NaTelaDeChapas("MDF18CV", "btnEliminar", New Dialogos() With {.Resposta = DialogResult.Yes})
        Assert.IsNull(Ler(cs, "SELECT * FROM Chapas WHERE Codigo = 'MDF18CV'"))
        ' Only the chosen sheet is removed.
        Assert.IsNotNull(Ler(cs, "SELECT * FROM Chapas WHERE Codigo = 'MDF15BR'"))
    End Sub

    ''' <summary>A new item (tr = 2): the type shows the measures, the brand comes from Marcas.</summary>
    <Test>
    Public Sub Outros_Insere()
        Dim d As New Dialogos()
        Dim medidasVisiveis As Boolean
        d.Acoes("frmDadosOutros") = Sub(f)
                                        ' Choosing this type is what the stored Tipo 3 below
                                        ' reflects.
                                        Ctl(Of RadioButton)(f, "rdPuxador").Checked = True
                                        Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 1
                                        ' Visibility is read after the type is chosen and the
                                        ' measure tab is selected.
                                        medidasVisiveis = Ctl(Of GroupBox)(f, "GrMedidas").Visible
                                        Ctl(Of TextBox)(f, "txtCodigo").Text = "PUX128"
                                        Ctl(Of TextBox)(f, "txtDescricao").Text = "Puxador 128mm"
                                        Ctl(Of TextBox)(f, "txtPreco").Text = "8,75"
                                        ' The list is filled from Marcas, and the brand is stored
                                        ' by its name, not its number.
                                        Ctl(Of ComboBox)(f, "ComboBox1").SelectedItem = "Hettich"
                                        Ctl(Of TextBox)(f, "txtDwg").Text = "puxador128"
                                        Ctl(Of TextBox)(f, "txtA").Text = "128"
                                        ' C is not filled and comes back as 0.
                                        Ctl(Of TextBox)(f, "txtB").Text = "32,5"
                                        Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                    End Sub
        Using tela As New Orcamento.frmDadosOutros() With {.tr = 2}
            tela.ShowDialog()
        End Using
        d.Parar()
        Assert.IsTrue(medidasVisiveis)
        Dim r = Ler(cs, "SELECT Preco, Tipo, Marca, Dwg FROM Outros WHERE Codigo = 'PUX128'")
        Assert.AreEqual({8.75D, 3, "Hettich", "puxador128"}, {CDec(r(0)), CInt(r(1)), Trim(r(2)), Trim(r(3))})
        Dim m = Ler(cs, "SELECT A, B, C FROM OutrosFuracao WHERE Codigo = 'PUX128'")
        ' The comma-typed 32,5 is stored as 32.5.
        Assert.AreEqual({128D, 32.5D, 0D}, m.Select(Function(v) CDec(v)).ToArray())
    End Sub

    <Test>
    Public Sub Outros_Altera()
        ' An existing item and its measure row. C is not given here.
        Exec("INSERT INTO Outros VALUES ('DOB35', 'Dobradica', 12.5, '', '', '', '', 1, 'Blum', '')")
        Exec("INSERT INTO OutrosFuracao (Codigo, Tipo, A, B) VALUES ('DOB35', 1, 35, 22)")
        Dim d As New Dialogos()
        d.Acoes("frmDadosOutros") = Sub(f)
                                        Ctl(Of TextBox)(f, "txtB").Text = "24,5"
                                        Ctl(Of TextBox)(f, "txtPreco").Text = "14,90"
                                        Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                    End Sub
        ' Code, description and A are filled, and ObterSelect(1) is called before the dialog
        ' shows. The action then changes only B and the price.
        Using tela As New Orcamento.frmDadosOutros() With {.tr = 1}
            Ctl(Of TextBox)(tela, "txtCodigo").Text = "DOB35"
            Ctl(Of TextBox)(tela, "txtDescricao").Text = "Dobradica"
            Ctl(Of TextBox)(tela, "txtA").Text = "35"
            tela.ObterSelect(1)
            tela.ShowDialog()
        End Using
        d.Parar()
        Assert.AreEqual(14.9D, CDec(Ler(cs, "SELECT Preco FROM Outros WHERE Codigo = 'DOB35'")(0)))
        ' Tipo and A stay as they were, and only B takes the new value.
        Assert.AreEqual({1D, 35D, 24.5D}, Ler(cs, "SELECT Tipo, A, B FROM OutrosFuracao WHERE Codigo = 'DOB35'").Select(Function(v) CDec(v)).ToArray())
    End Sub

    ''' <summary>A measure box emptied without a key press (cut, Delete) is saved as 0 with the others.</summary>
    <Test>
    Public Sub Outros_AlteraComMedidaApagada()
        Exec("INSERT INTO Outros VALUES ('DOB35', 'Dobradica', 12.5, '', '', '', '', 1, 'Blum', '')")
        Exec("INSERT INTO OutrosFuracao (Codigo, Tipo, A, B) VALUES ('DOB35', 1, 35, 22)")
        Dim d As New Dialogos()
        d.Acoes("frmDadosOutros") = Sub(f)
                                        Ctl(Of TextBox)(f, "txtA").Text = "37"
                                        ' Setting Text empties the box with no key event, and the
                                        ' save must still store 0 for it.
                                        Ctl(Of TextBox)(f, "txtB").Text = ""
                                        Ctl(Of Button)(f, "btnSalvar").PerformClick()
                                    End Sub
        Using tela As New Orcamento.frmDadosOutros() With {.tr = 1}
            Ctl(Of TextBox)(tela, "txtCodigo").Text = "DOB35"
            Ctl(Of TextBox)(tela, "txtDescricao").Text = "Dobradica"
            tela.ObterSelect(1)
            tela.ShowDialog()
        End Using
        d.Parar()
        Assert.AreEqual({37D, 0D}, Ler(cs, "SELECT A, B FROM OutrosFuracao WHERE Codigo = 'DOB35'").Select(Function(v) CDec(v)).ToArray())
    End Sub

    ''' <summary>The stored values of a new drawing for the measure dialogs; pictures in the program folder.</summary>
    Private Function Medidas() As String
        ' A new drawing, so the values written below are the only ones the dialogs find.
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add("")
        ' The program's folder, where the dialogs look for the picture files named by imagem01 to
        ' imagem12.
        Dim pasta = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        Dim imagem = Path.Combine(pasta, "medida-teste.png")
        ' A real 4×4 PNG, so the dialogs have an image file they can load.
        Using b As New Bitmap(4, 4)
            b.Save(imagem, Imaging.ImageFormat.Png)
        End Using
        ' Starting values. rodizio, gab2 and pingadeira are set to 1. vidro, cuba and ilha are set
        ' to 0.
        For Each v In {"largura=600", "profundidade=550", "altura=720", "base=100", "vidro=0", "rodizio=1", "cuba=0", "ilha=0", "gab2=1", "pingadeira=1", "ngav=3"}
            Orcamento.AcadFunctions.EscreveVar(v.Split("="c)(0), v.Split("="c)(1))
        Next
        ' The "00" format pads the number: i = 1 gives imagem01, and i = 12 gives imagem12.
        For i = 1 To 12
            Orcamento.AcadFunctions.EscreveVar("imagem" & i.ToString("00"), "medida-teste.png")
        Next
        Return imagem
    End Function

    ''' <summary>OK writes the fields back; the stored options come back ticked; without the hardware key
    ''' the width is stored from the depth box (the licence check stays in force).</summary>
    <Test>
    Public Sub Medidas_OK()
        Dim imagem = Medidas()
        Dim d As New Dialogos()
        Dim figura As Boolean
        d.Acoes("MeasureForm") = Sub(f)
                                     ' Focusing a field is what shows its picture, read next into
                                     ' figura.
                                     Ctl(Of TextBox)(f, "valor02").Focus()
                                     figura = Ctl(Of PictureBox)(f, "imagem1").Image IsNot Nothing
                                     Ctl(Of TextBox)(f, "valor01").Text = "800"
                                     Ctl(Of TextBox)(f, "valor03").Text = "870"
                                     Ctl(Of CheckBox)(f, "check04").Checked = True
                                     ' Button1 is the OK button that writes the fields back.
                                     Ctl(Of Button)(f, "Button1").PerformClick()
                                 End Sub
        Using tela As New quadros_de_medidas.MeasureForm()
            tela.ShowDialog()
        End Using
        d.Parar()
        File.Delete(imagem)
        Assert.IsTrue(figura)
        ' largura comes back as 550, the depth value, not the 800 typed. ilha has become 1 from
        ' its starting 0.
        Assert.AreEqual({"550", "870", "1", "1", "1"}, {"largura", "altura", "rodizio", "ilha", "pingadeira"}.Select(Function(k) Orcamento.AcadFunctions.LerVar(k)).ToArray())
    End Sub

    <Test>
    Public Sub Medidas_Cancela()
        Dim imagem = Medidas()
        Dim d As New Dialogos()
        Dim marcados As String = Nothing
        d.Acoes("CabinetMeasuresForm") = Sub(f)
                                             ' Records check01, check02, check05 and check06 as 1
                                             ' or 0 digits in that order, read before any change.
                                             marcados = String.Join("", {"check01", "check02", "check05", "check06"}.Select(Function(c) If(Ctl(Of CheckBox)(f, c).Checked, 1, 0)))
                                             Ctl(Of TextBox)(f, "valor03").Text = "870"
                                             ' Button2 cancels, so the 870 typed must not reach
                                             ' the stored altura.
                                             Ctl(Of Button)(f, "Button2").PerformClick()
                                         End Sub
        Using tela As New quadros_de_medidas.CabinetMeasuresForm()
            tela.ShowDialog()
        End Using
        d.Parar()
        File.Delete(imagem)
        Assert.AreEqual("0111", marcados)
        Assert.AreEqual("720", Orcamento.AcadFunctions.LerVar("altura"))
    End Sub

    ''' <summary>A field whose stored picture is missing still takes its value; OK writes it.</summary>
    <Test>
    Public Sub Medidas_FiguraQueFalta()
        Dim imagem = Medidas()
        ' Points the first field's picture at a file that does not exist.
        Orcamento.AcadFunctions.EscreveVar("imagem01", "medida-que-falta.png")
        Dim d As New Dialogos()
        Dim erro As Exception = Nothing
        d.Acoes("Form1") = Sub(f)
                               Try
                                   ' Any exception from focusing the field is kept in erro and
                                   ' checked after the dialog closes, so the action still goes on
                                   ' to fill the field and press OK.
                                   Ctl(Of TextBox)(f, "valor01").Focus()
                               Catch ex As Exception
                                   erro = ex
                               End Try
                               Ctl(Of TextBox)(f, "valor01").Text = "800"
                               Ctl(Of Button)(f, "Button1").PerformClick()
                           End Sub
        Using tela As New quadros_de_medidas.Form1()
            tela.ShowDialog()
        End Using
        d.Parar()
        File.Delete(imagem)
        Assert.IsNull(erro)
        Assert.AreEqual("800", Orcamento.AcadFunctions.LerVar("largura"))
    End Sub

    ''' <summary>An accessories library, a SketchUp folder and an ownCloud home of their own.</summary>
    Private Function Acessorios() As FennoVan.FrmAce
        ' Builds a tree under dados/app. Backslashes are turned into '/' so the paths also work on
        ' Unix. Entries ending in "\" become folders only, and the others become small text files.
        Dim raiz = Path.Combine(dados, "app")
        For Each p In {"Acessórios\Puxadores\Concha.dwg", "Acessórios\Lixeira.dwg", "iskp\skp\Mesas\MesaRedonda.skp", "iskp\skp\Mesas\Nota.dwg", "home\ownCloud\photos\", "home\ownCloud\ownCloudUserManual.pdf"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(raiz, p.Replace("\", "/"))))
            If Not p.EndsWith("\") Then File.WriteAllText(Path.Combine(raiz, p.Replace("\", "/")), "AcadStandIn drawing 1")
        Next
        ' An empty HOMEDRIVE with HOMEPATH set here makes the home folder resolve to raiz/home,
        ' where the sample files are placed.
        Environment.SetEnvironmentVariable("HOMEDRIVE", "")
        Environment.SetEnvironmentVariable("HOMEPATH", Path.Combine(raiz, "home"))
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add("")
        Dim tela As New FennoVan.FrmAce()
        tela.Directorio = Path.Combine(raiz, "Acessórios")
        tela.Imgs = raiz
        tela.skp = Path.Combine(raiz, "iskp", "skp")
        tela.skptx = raiz & "\iskp\jpg"
        ' The three lists are filled on Shown, after the folder properties above are set.
        AddHandler tela.Shown, Sub()
                                   tela.AddListaLocal()
                                   tela.AddListaNuvem()
                                   tela.AddListaSkp()
                               End Sub
        Return tela
    End Function

    ''' <summary>
    ''' Makes the row whose column 1 text equals the name the current one. First throws if no row
    ''' matches.
    ''' </summary>
    Private Shared Sub Escolhe(f As Form, grade As String, nome As String)
        Dim g = Ctl(Of DataGridView)(f, grade)
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value.ToString = nome).Cells(1)
    End Sub

    ''' <summary>Inserir on a folder enters it, on a drawing hands it to the insert command; loading
    ''' hides the ownCloud samples (Ocultar's paths).</summary>
    <Test>
    Public Sub Acessorios_InsereLocal()
        Dim d As New Dialogos()
        Dim lista As String = Nothing
        d.Acoes("FrmAce") = Sub(f)
                                ' Button6 on a folder enters it. The list is then read to show
                                ' only the folder's drawing.
                                Escolhe(f, "DataGridView1", "Puxadores")
                                Ctl(Of Button)(f, "Button6").PerformClick()
                                lista = String.Join(",", Ctl(Of DataGridView)(f, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
                                Escolhe(f, "DataGridView1", "Concha.dwg")
                                ' The second click is on a drawing, and its name and path end up
                                ' in the acessorio and diracessorio values checked below.
                                Ctl(Of Button)(f, "Button6").PerformClick()
                            End Sub
        Using tela = Acessorios()
            tela.ShowDialog()
        End Using
        d.Parar()
        Assert.AreEqual("Concha.dwg", lista)
        Assert.AreEqual("Concha.dwg", Orcamento.AcadFunctions.LerVar("acessorio"))
        StringAssert.EndsWith("Puxadores/Concha.dwg", Orcamento.AcadFunctions.LerVar("diracessorio").Replace("\", "/"))
        ' Loading removed the sample folder and manual from the ownCloud home.
        Assert.IsFalse(Directory.Exists(Path.Combine(dados, "app/home/ownCloud/photos")))
        Assert.IsFalse(File.Exists(Path.Combine(dados, "app/home/ownCloud/ownCloudUserManual.pdf")))
    End Sub

    ''' <summary>A SketchUp subfolder lists its .skp models (not .dwg); Inserir hands the model and the point
    ''' given to AutoCAD's IMPORT.</summary>
    <Test>
    Public Sub Acessorios_InsereSkp()
        Dim d As New Dialogos()
        Dim lista As String = Nothing
        d.Acoes("FrmAce") = Sub(f)
                                ' Tab 2 holds the SketchUp grid, DataGridView3.
                                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                                Escolhe(f, "DataGridView3", "Mesas")
                                Ctl(Of Button)(f, "Button6").PerformClick()
                                ' Only the .skp model is listed. Nota.dwg in the same folder is
                                ' left out.
                                lista = String.Join(",", Ctl(Of DataGridView)(f, "DataGridView3").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
                                Escolhe(f, "DataGridView3", "MesaRedonda.skp")
                                Ctl(Of Button)(f, "Button6").PerformClick()
                            End Sub
        Dim comandos = ComandosDoSkp()
        d.Parar()
        Assert.AreEqual("MesaRedonda.skp", lista)
        ' The expected command quotes the full model path and passes the queued point as the list
        ' '(10 20 0), with a trailing space.
        Assert.AreEqual("(command ""_.IMPORT"" """ & Path.Combine(dados, "app", "iskp", "skp", "Mesas", "MesaRedonda.skp") & """ '(10 20 0)) ", comandos)
    End Sub

    ''' <summary>Enter on a SketchUp model hands it to AutoCAD's IMPORT, as Inserir does.</summary>
    <Test>
    Public Sub Acessorios_InsereSkpComEnter()
        Dim d As New Dialogos()
        d.Acoes("FrmAce") = Sub(f)
                                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                                Escolhe(f, "DataGridView3", "Mesas")
                                Ctl(Of Button)(f, "Button6").PerformClick()
                                Escolhe(f, "DataGridView3", "MesaRedonda.skp")
                                ' OnKeyDown is protected, so it is called through reflection to
                                ' send Enter to the grid with no real keyboard.
                                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of DataGridView)(f, "DataGridView3"), {New KeyEventArgs(Keys.Enter)})
                            End Sub
        Dim comandos = ComandosDoSkp()
        d.Parar()
        Assert.AreEqual("(command ""_.IMPORT"" """ & Path.Combine(dados, "app", "iskp", "skp", "Mesas", "MesaRedonda.skp") & """ '(10 20 0)) ", comandos)
    End Sub

    ''' <summary>Shows the accessories window with the point 10,20,0 waiting in AutoCAD and gives the
    ''' commands left for AutoCAD to run.</summary>
    Private Function ComandosDoSkp() As String
        Using tela = Acessorios()
            ' The document added in Acessorios, which the form's insert works on.
            Dim doc = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            ' The point is queued before the form shows, so it is there when the insert asks for
            ' one.
            doc.Editor.Answers.Enqueue("10,20,0")
            tela.ShowDialog()
            ' Commands still waiting are joined with line feeds. The tests expect exactly one.
            Return String.Join(vbLf, doc.PendingCommands)
        End Using
    End Function


    ''' <summary>On each tab, Back climbs from a subfolder and, at the root, lists the root again.</summary>
    <Test>
    Public Sub Acessorios_Volta()
        Dim d As New Dialogos()
        Dim listas As New List(Of String)
        d.Acoes("FrmAce") = Sub(f)
                                ' Each entry gives the grid, a folder to enter and that tab's Back
                                ' button. The tab index follows listas.Count, so the iterations
                                ' select tabs 0, 1 and 2 in turn.
                                For Each aba In {({"DataGridView1", "Puxadores", "Button1"}), ({"DataGridView2", "Cadeiras", "Button3"}), ({"DataGridView3", "Mesas", "Button4"})}
                                    Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = listas.Count
                                    Escolhe(f, aba(0), aba(1))
                                    Ctl(Of Button)(f, "Button6").PerformClick()
                                    ' The first Back climbs out of the subfolder. The second,
                                    ' already at the root, must list the root again.
                                    For i = 1 To 2   ' OnClick: the SketchUp tab's Back is hidden by the designer
                                        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of Button)(f, aba(2)), {EventArgs.Empty})
                                    Next
                                    listas.Add(String.Join(",", Ctl(Of DataGridView)(f, aba(0)).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value)))
                                Next
                                ' No result is set, so Close is what ends ShowDialog.
                                f.Close()
                            End Sub
        Using tela = Acessorios()
            ' Gives the second tab a folder to enter, so after two Backs its root lists only
            ' Cadeiras.
            Directory.CreateDirectory(Path.Combine(tela.DirectorioWeb, "Cadeiras"))
            tela.ShowDialog()
        End Using
        d.Parar()
        ' The first tab's root lists the folder and the loose drawing.
        Assert.AreEqual({"Puxadores,Lixeira.dwg", "Cadeiras", "Mesas"}, listas)
    End Sub

    <Test>
    Public Sub Acessorios_Baixa()
        Dim origem = Path.Combine(dados, "foto.png")
        ' A three-byte source file. AbsoluteUri turns its path into a file URI for the form to
        ' fetch.
        File.WriteAllBytes(origem, {1, 2, 3})
        Dim d As New Dialogos()
        d.Acoes("FrmDown") = Sub(f) f.Refresh()   ' the download runs while the window shows; it closes itself when done
        Using tela As New FennoVan.FrmDown() With {.link = New Uri(origem).AbsoluteUri, .whereToSave = dados}
            tela.ShowDialog()
        End Using
        d.Parar()
        ' The file is saved as img.jpg in whereToSave whatever the source's name, and its bytes
        ' must match.
        Assert.AreEqual({1, 2, 3}, File.ReadAllBytes(Path.Combine(dados, "img.jpg")))
    End Sub
End Class
