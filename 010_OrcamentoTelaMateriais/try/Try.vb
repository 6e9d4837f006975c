Imports System.Data.SqlClient
Imports Orcamento.TelaMateriais

Namespace Tentativa
    ''' <summary>Scratch driver (not part of the build): runs every CMAT job on one database, like a user, and dumps the tables.</summary>
    Public Module Prog
        Dim raiz As String = "/tmp/try010"
        Dim tex As String = raiz & "/tex"
        Dim shots As String = raiz & "/shots"
        Dim cs As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
        Dim n As Integer = 0
        Public Acoes As New Dictionary(Of String, Action(Of Form))
        Public Resposta As DialogResult = DialogResult.Yes
        WithEvents tm As New Timer With {.Interval = 100}
        Dim frm As FrmMateriais

        Sub Shot(f As Control, nome As String)
            Try
                n += 1
                Using b As New Bitmap(f.Width, f.Height)
                    f.DrawToBitmap(b, New Rectangle(0, 0, f.Width, f.Height))
                    b.Save(Path.Combine(shots, n.ToString("00") & "_" & nome & ".png"))
                End Using
            Catch ex As Exception
                Console.WriteLine("shot " & nome & ": " & ex.Message)
            End Try
        End Sub

        Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "visto" Then
                    f.Tag = "visto"
                    Dim acao As Action(Of Form) = Nothing
                    Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Console.WriteLine("  [" & f.GetType.Name & "] " & f.Text & If(fi Is Nothing, "", ": " & CStr(fi.GetValue(f)).Replace(vbLf, " ")))
                    If Acoes.TryGetValue(f.GetType.Name, acao) Then
                        f.BeginInvoke(Sub()
                                          Shot(f, f.GetType.Name)
                                          acao(f)
                                      End Sub)
                    Else
                        f.DialogResult = Resposta
                    End If
                    Exit For
                End If
            Next
        End Sub

        Function Ctl(Of T As Control)(f As Control, nome As String) As T
            Return CType(f.Controls.Find(nome, True)(0), T)
        End Function
        Sub Botao(f As Form, nome As String)
            Console.WriteLine("> " & f.Name & "." & nome)
            Ctl(Of ToolStrip)(f, "ToolStrip1").Items.Find(nome, False)(0).PerformClick()
        End Sub
        Function Item(Of T As ToolStripItem)(f As Form, nome As String) As T
            Return CType(Ctl(Of ToolStrip)(f, "ToolStrip1").Items.Find(nome, False)(0), T)
        End Function
        Sub Metodo(c As Control, nome As String, arg As Object)
            GetType(Control).GetMethod(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {arg})
        End Sub
        Sub Arquivo(f As Form, caminho As String)
            Dim fl = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim dlg = f.GetType.GetField("owner", fl).GetValue(f)
            CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = caminho
            CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dlg), Button).PerformClick()
        End Sub
        Sub Linha(g As DataGridView, coluna As Integer, valor As String)
            Dim l = g.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(coluna).Value) = valor)
            g.CurrentCell = l.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        End Sub
        Sub Esperar(condicao As Func(Of Boolean), Optional seg As Integer = 15)
            Dim fim = Now.AddSeconds(seg)
            While Not condicao() AndAlso Now < fim
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Sub
        Sub Exec(sql As String, ParamArray p() As Object)
            Using cn As New SqlConnection(cs)
                cn.Open()
                Dim cmd As New SqlCommand(sql, cn)
                For k = 0 To p.Length - 1
                    cmd.Parameters.AddWithValue("@p" & k, p(k))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub
        Sub Dump(titulo As String, sql As String)
            Console.WriteLine("=== " & titulo)
            Using cn As New SqlConnection(cs)
                cn.Open()
                Dim dr = New SqlCommand(sql, cn).ExecuteReader()
                While dr.Read()
                    Dim v(dr.FieldCount - 1) As Object
                    dr.GetValues(v)
                    Console.WriteLine("   " & String.Join(" | ", v.Select(Function(x) If(IsDBNull(x), "NULL", Trim(x.ToString)))))
                End While
            End Using
        End Sub
        Sub Tabelas()
            Dump("Materiais", "SELECT Codigo, Descricao, Marca, Tipo, Preco, Desp, Markup, Valorfinal, Espessura, Enable, Img, Dwg, UseColor, MatBritness, A, B, C, D, mat1 FROM Materiais")
            Dump("Marcas", "SELECT * FROM Marcas")
            Dump("MateriaisRelacoes", "SELECT * FROM MateriaisRelacoes")
        End Sub
        Function Grade() As String
            Return String.Join(",", Ctl(Of DataGridView)(frm, "DtvMateriais").Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells(0).Value)))
        End Function

        <STAThread>
        Sub Main()
            If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
            Directory.CreateDirectory(shots)
            Directory.CreateDirectory(tex & "/Madeiras")
            Environment.SetEnvironmentVariable("ORCAMENTO_DATA", raiz & "/data")
            Using b As New Bitmap(64, 48) : Graphics.FromImage(b).Clear(Color.BurlyWood) : b.Save(tex & "/carvalho.png") : End Using
            Using b As New Bitmap(64, 48) : Graphics.FromImage(b).Clear(Color.White) : b.Save(tex & "/branco.png") : End Using
            Using b As New Bitmap(32, 32) : Graphics.FromImage(b).Clear(Color.Navy) : b.Save(tex & "/logo.png") : End Using
            For Each nm In {"Carvalho Natural.png", "Nogal Ébano.png"}
                Using b As New Bitmap(8, 8) : b.Save(tex & "/Madeiras/" & nm) : End Using
            Next
            Dim png As New MemoryStream()
            Using b As New Bitmap(40, 30) : Graphics.FromImage(b).Clear(Color.Red) : b.Save(png, Imaging.ImageFormat.Png) : End Using
            Using w As New BinaryWriter(File.Create(tex & "/puxador.dwg"))
                w.Write(New Byte(12) {}) : w.Write(44) : w.Write(New Byte(46) {})
                w.Write(CByte(2)) : w.Write(CByte(1)) : w.Write(0) : w.Write(0) : w.Write(CByte(6)) : w.Write(128) : w.Write(CInt(png.Length))
                w.Write(New Byte(44) {}) : w.Write(png.ToArray())
            End Using
            Exec("UPDATE Parametros SET Valor=@p0 WHERE Codigo='dirtex'", tex)
            Exec("INSERT INTO Marcas VALUES (1, 'Duratex', ''), (2, 'Arauco', '')")
            For Each m In {({"MDFBR15", "MDF Branco 15mm", "1", 0, 100, 15, 0, 2750, 1840}), ({"MDFCV18", "MDF Carvalho 18mm", "2", 0, 200, 18, 0, 2750, 1840}),
                           ({"FITABR22", "Fita branca 22mm", "1", 3, 2.5, 1, 0, 0, 22}), ({"VIDRO4", "Vidro incolor 4mm", "2", 1, 90, 4, 1, 0, 0})}
                Exec("INSERT INTO Materiais (Codigo,Descricao,Marca,Tipo,Preco,Espessura,Enable,Base,Altura,Markup,Desp,ModCalc,Aumento,MatBritness,Img,Dwg) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,1,0,0,0,100,'','')", m)
            Next
            Tabelas()
            tm.Start()
            Dim doc = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add("")
            Dim cn As New SqlConnection(cs)
            frm = New FrmMateriais(doc, cn)
            frm.Show()
            Esperar(Function() Ctl(Of DataGridView)(frm, "DtvMateriais").Visible AndAlso Ctl(Of DataGridView)(frm, "DtvMateriais").Rows.Count > 0)
            Shot(frm, "FrmMateriais")
            Console.WriteLine("1 list: " & Grade())
            Item(Of ToolStripComboBox)(frm, "CbFornecedor").SelectedItem = "2-Arauco"
            Console.WriteLine("  brand 2: " & Grade())
            Item(Of ToolStripComboBox)(frm, "CbFornecedor").SelectedItem = "SEM FILTRO"
            Item(Of ToolStripComboBox)(frm, "CbCategoria").SelectedItem = Item(Of ToolStripComboBox)(frm, "CbCategoria").Items.Cast(Of String).First(Function(s) s.StartsWith("3-"))
            Console.WriteLine("  category 3: " & Grade())
            Item(Of ToolStripComboBox)(frm, "CbCategoria").SelectedItem = "SEM FILTRO"
            Dim txt = Item(Of ToolStripTextBox)(frm, "TxtFiltro")
            txt.Text = "carv"
            Metodo(txt.TextBox, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Console.WriteLine("  text carv: " & Grade())
            txt.Text = ""
            Metodo(txt.TextBox, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = True
            Console.WriteLine("  hidden too: " & Grade())
            Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = False

            ' 2 add with texture and DWG picked, colour on, type Puxadores (9)
            Dim pics As New Queue(Of String)({tex & "/carvalho.png", tex & "/puxador.dwg"})
            Acoes("DialogForm") = Sub(f) Arquivo(f, pics.Dequeue())
            Acoes("DadosMaterial") = Sub(f)
                                         Linha(Ctl(Of DataGridView)(f, "DtvTipo"), 1, "9")
                                         Ctl(Of TextBox)(f, "txtCodigo").Text = "PUX96"
                                         Ctl(Of TextBox)(f, "txtDescricao").Text = "Puxador alça 96mm"
                                         Ctl(Of ComboBox)(f, "CbMarca").SelectedItem = "2-Arauco"
                                         Ctl(Of TextBox)(f, "txtValor").Text = "12,5"
                                         Ctl(Of TextBox)(f, "txtMarkup").Text = "1,8"
                                         Dim pux = Ctl(Of UserControl)(f, "PuxadoresComuns")
                                         Ctl(Of TextBox)(pux, "TextBox1").Text = "96"
                                         Ctl(Of TextBox)(pux, "TextBox2").Text = "110"
                                         Ctl(Of CheckBox)(pux, "CheckDuplicar").Checked = True
                                         Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 3
                                         Shot(f, "DadosMaterial_detalhe")
                                         Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 1
                                         Shot(f, "DadosMaterial_gerais")
                                         Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                                         Metodo(Ctl(Of PictureBox)(f, "PicTex"), "OnClick", EventArgs.Empty)
                                         Ctl(Of CheckBox)(f, "CheckColor").Checked = True
                                         Console.WriteLine("  LbDiret=" & Ctl(Of Label)(f, "LbDiret").Text & " btnColor.Visible=" & Ctl(Of Button)(f, "btnColor").Visible)
                                         Shot(f, "DadosMaterial_superficie")
                                         Ctl(Of TabControl)(f, "TabControl2").SelectedIndex = 1
                                         Metodo(Ctl(Of PictureBox)(f, "Picdwg"), "OnClick", EventArgs.Empty)
                                         Console.WriteLine("  LbDiretDwg=" & Ctl(Of Label)(f, "LbDiretDwg").Text & " thumb=" & If(Ctl(Of PictureBox)(f, "Picdwg").Image Is Nothing, "none", Ctl(Of PictureBox)(f, "Picdwg").Image.Size.ToString))
                                         Shot(f, "DadosMaterial_dwg")
                                         Ctl(Of Button)(f, "btnOkm").PerformClick()
                                     End Sub
            Botao(frm, "btnAdd")
            Console.WriteLine("  list: " & Grade())

            ' 3 edit MDFBR15: texture set beforehand, removed with the red cross; a Dobradiça type with letters
            Exec("UPDATE Materiais SET Img='\branco.png' WHERE Codigo='MDFBR15'")
            Acoes("DadosMaterial") = Sub(f)
                                         Console.WriteLine("  edit: tex=" & If(Ctl(Of PictureBox)(f, "PicTex").Image Is Nothing, "none", "shown") & " LbDiret=" & Ctl(Of Label)(f, "LbDiret").Text & " marca=" & Ctl(Of ComboBox)(f, "CbMarca").Text)
                                         Ctl(Of Button)(f, "btnRemoveImage").PerformClick()
                                         Ctl(Of TextBox)(f, "txtValor").Text = "105,9"
                                         Ctl(Of Button)(f, "btnOkm").PerformClick()
                                     End Sub
            Linha(Ctl(Of DataGridView)(frm, "DtvMateriais"), 0, "MDFBR15")
            Botao(frm, "btnEditar")
            Exec("UPDATE Materiais SET Tipo=16, A=35, B=4, F=1 WHERE Codigo='VIDRO4'")
            Exec("UPDATE Materiais SET Enable=0 WHERE Codigo='VIDRO4'")
            frm.Close() : frm = New FrmMateriais(doc, cn) : frm.Show()
            Esperar(Function() Ctl(Of DataGridView)(frm, "DtvMateriais").Visible AndAlso Ctl(Of DataGridView)(frm, "DtvMateriais").Rows.Count > 0)
            Acoes("DadosMaterial") = Sub(f)
                                         Dim dob = Ctl(Of UserControl)(f, "Dobradicas")
                                         Console.WriteLine("  dobradica A=" & Ctl(Of TextBox)(dob, "txtA").Text & " B=" & Ctl(Of TextBox)(dob, "txtB").Text & " Opção2=" & Ctl(Of RadioButton)(dob, "RadioButton2").Checked)
                                         Ctl(Of TextBox)(dob, "txtC").Text = "22"
                                         Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 3
                                         Shot(f, "DadosMaterial_dobradica")
                                         Ctl(Of Button)(f, "btnOkm").PerformClick()
                                     End Sub
            Linha(Ctl(Of DataGridView)(frm, "DtvMateriais"), 0, "VIDRO4")
            Botao(frm, "btnEditar")
            Tabelas()

            ' 4 duplicate
            Acoes("DadosMaterial") = Sub(f)
                                         Ctl(Of TextBox)(f, "txtCodigo").Text = "MDFCV25"
                                         Ctl(Of MaskedTextBox)(f, "txtPar3").Text = "25"
                                         Ctl(Of TextBox)(f, "txtValor").Text = "289,9"
                                         Ctl(Of Button)(f, "btnOkm").PerformClick()
                                     End Sub
            Linha(Ctl(Of DataGridView)(frm, "DtvMateriais"), 0, "MDFCV18")
            Botao(frm, "btnDuplicar")
            ' duplicate to an existing code is refused
            Acoes("DadosMaterial") = Sub(f)
                                         Ctl(Of TextBox)(f, "txtCodigo").Text = "MDFBR15"
                                         Ctl(Of Button)(f, "btnOkm").PerformClick()
                                         Ctl(Of Button)(f, "Button2").PerformClick()
                                     End Sub
            Botao(frm, "btnDuplicar")
            Console.WriteLine("  list: " & Grade())

            ' 5 prices of the brand-1 rows: set 50 and waste 10; then add 5
            Item(Of ToolStripComboBox)(frm, "CbFornecedor").SelectedItem = "1-Duratex"
            Acoes("FrmPrecos") = Sub(f)
                                     Shot(f, "FrmPrecos")
                                     Ctl(Of TextBox)(f, "txtValor").Text = "50"
                                     Ctl(Of RadioButton)(f, "RdFixo").Checked = True
                                     Ctl(Of CheckBox)(f, "ChkDesp").Checked = True
                                     Ctl(Of TextBox)(f, "txtDesp").Text = "10,5"
                                     Ctl(Of Button)(f, "btnOk").PerformClick()
                                 End Sub
            Botao(frm, "btnPrecos")
            Acoes("FrmPrecos") = Sub(f)
                                     Ctl(Of TextBox)(f, "txtValor").Text = "5,25"
                                     Ctl(Of Button)(f, "btnOk").PerformClick()
                                 End Sub
            Botao(frm, "btnPrecos")
            Item(Of ToolStripComboBox)(frm, "CbFornecedor").SelectedItem = "SEM FILTRO"
            Dump("prices", "SELECT Codigo, Marca, Preco, Desp, Markup FROM Materiais")

            ' 6 hide two, unhide one
            Dim g = Ctl(Of DataGridView)(frm, "DtvMateriais")
            g.ClearSelection()
            For Each r As DataGridViewRow In g.Rows
                If {"FITABR22", "MDFCV25"}.Contains(Trim(r.Cells(0).Value)) Then r.Selected = True
            Next
            Botao(frm, "btnOpc")
            Console.WriteLine("  after hide: " & Grade())
            Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = True
            Linha(g, 0, "MDFCV25")
            Botao(frm, "btnOpc")
            Ctl(Of CheckBox)(frm, "chkOcultos2").Checked = False
            Dump("enable", "SELECT Codigo, Enable FROM Materiais")

            ' 7 export, delete one, import the export (add-only), then a CSV with mapping (add+update)
            Dim saida = raiz & "/export.csv"
            Acoes("DialogForm") = Sub(f) Arquivo(f, saida)
            Botao(frm, "btnExport")
            Console.WriteLine(File.ReadAllText(saida, Text.Encoding.Default))
            Resposta = DialogResult.Yes
            Linha(g, 0, "MDFCV18")
            Botao(frm, "btnDel")
            Console.WriteLine("  after single delete: " & Grade())
            Exec("UPDATE Materiais SET Descricao='mudado' WHERE Codigo='MDFBR15'")
            Acoes("TipoImport") = Sub(f)
                                      Shot(f, "TipoImport")
                                      Ctl(Of Button)(f, "btnOk").PerformClick()
                                  End Sub
            Acoes("DialogForm") = Sub(f) Arquivo(f, saida)
            Acoes("FrmProcessando") = Sub(f) f.Refresh()
            Acoes("FrmImportCadastro") = Sub(f)
                                             For Each p In {({"TxtCodigo", 1}), ({"TxtDescricao", 2}), ({"TxtMarca", 4}), ({"TxtTipo", 5}), ({"TxtPreco", 6}), ({"TxtDesp", 7}), ({"TxtMarkup", 8}), ({"TxtBase", 11}), ({"TxtAltura", 12}), ({"TxtEsp", 13}), ({"TxtImg", 15})}
                                                 Ctl(Of ComboBox)(f, CStr(p(0))).SelectedIndex = CInt(p(1))
                                             Next
                                             Shot(f, "FrmImportCadastro")
                                             Ctl(Of Button)(f, "btnOk").PerformClick()
                                         End Sub
            Acoes("FrmMateriais") = Sub(f)
                                        Esperar(Function() Ctl(Of DataGridView)(f, "DtvMateriais").Rows.Count > 0, 3)
                                        Console.WriteLine("  fresh list: " & String.Join(",", Ctl(Of DataGridView)(f, "DtvMateriais").Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells(0).Value))))
                                        f.Close()
                                    End Sub
            Resposta = DialogResult.No   ' "atualizar registros existentes?" -> only add
            Botao(frm, "btnImport")
            Resposta = DialogResult.Yes
            Dump("after import (add only)", "SELECT Codigo, Descricao, Marca, Tipo, Preco, Desp, Markup, Base, Altura, Espessura, Img FROM Materiais")
            frm.Close() : frm = New FrmMateriais(doc, cn) : frm.Show()
            Esperar(Function() Ctl(Of DataGridView)(frm, "DtvMateriais").Visible AndAlso Ctl(Of DataGridView)(frm, "DtvMateriais").Rows.Count > 0)
            Dim csv = raiz & "/tabela.txt"
            File.WriteAllText(csv, "codigo" & vbTab & "descricao" & vbTab & "preco" & vbLf & "TAMPO1" & vbTab & "Tampo granito" & vbTab & "R$350.75" & vbLf & "MDFBR15" & vbTab & "MDF Branco TX" & vbTab & "120" & vbLf, Text.Encoding.Default)
            Acoes("DialogForm") = Sub(f) Arquivo(f, csv)
            Acoes("FrmImportCadastro") = Sub(f)
                                             Console.WriteLine("  sep TAB=" & Ctl(Of CheckBox)(f, "ChkTAB").Checked & " cols=" & String.Join("/", Ctl(Of ComboBox)(f, "TxtCodigo").Items.Cast(Of String)))
                                             Ctl(Of CheckBox)(f, "ChkPrimeiraLinha").Checked = True
                                             Ctl(Of ComboBox)(f, "TxtCodigo").SelectedIndex = 1
                                             Ctl(Of ComboBox)(f, "TxtDescricao").SelectedIndex = 2
                                             Ctl(Of ComboBox)(f, "TxtPreco").SelectedIndex = 3
                                             Ctl(Of Button)(f, "btnOk").PerformClick()
                                         End Sub
            Botao(frm, "btnImport")
            Dump("after import (add+update)", "SELECT Codigo, Descricao, Preco FROM Materiais")
            frm.Close() : frm = New FrmMateriais(doc, cn) : frm.Show()
            Esperar(Function() Ctl(Of DataGridView)(frm, "DtvMateriais").Visible AndAlso Ctl(Of DataGridView)(frm, "DtvMateriais").Rows.Count > 0)

            ' 8 texture folder (fitas = type index 0 "CHAPAS E FITAS")
            Resposta = DialogResult.OK
            Acoes("TipoImport") = Sub(f)
                                      Ctl(Of RadioButton)(f, "RdTextura").Checked = True
                                      Ctl(Of Button)(f, "btnOk").PerformClick()
                                  End Sub
            Acoes("FrmImportTextura") = Sub(f)
                                            Ctl(Of ComboBox)(f, "CbMarcas").SelectedItem = "1=Duratex"
                                            Ctl(Of TextBox)(f, "TextBox1").Text = tex & "/Madeiras"
                                            Shot(f, "FrmImportTextura")
                                            Ctl(Of Button)(f, "Button1").PerformClick()
                                            f.Close()
                                        End Sub
            Botao(frm, "btnImport")
            Console.WriteLine("  files: " & String.Join(",", Directory.GetFiles(tex & "/Madeiras").Select(Function(p) Path.GetFileName(p))))
            Dump("texture import", "SELECT Codigo, Descricao, Marca, Tipo, Preco, Espessura, Img, mat1 FROM Materiais WHERE Img LIKE '%Madeiras%' OR Codigo LIKE 'Du%'")

            ' 9 F12 clean codes
            Resposta = DialogResult.Yes
            Exec("INSERT INTO Materiais (Codigo,Descricao,Enable) VALUES (@p0,'Sujo',0)", "SUJO1  " & vbLf)
            Exec("UPDATE Pecas SET FitaEsq=@p0 WHERE NomeTabela='domus' AND [Peça]='base' AND tipo='SUP'", "SUJO1  " & vbLf)
            Metodo(frm, "OnKeyUp", New KeyEventArgs(Keys.F12))
            Dump("F12", "SELECT '[' + Codigo + ']' FROM Materiais WHERE Descricao='Sujo'")
            Dump("F12 pecas", "SELECT '[' + FitaEsq + ']' FROM Pecas WHERE NomeTabela='domus' AND [Peça]='base' AND tipo='SUP'")

            ' 10 F11 brands: add with logo, edit, delete
            Acoes("FrmMarcas") = Sub(f)
                                     Esperar(Function() Ctl(Of DataGridView)(f, "DtvMarcas").Rows.Count > 0, 3)
                                     Shot(f, "FrmMarcas")
                                     Botao(f, "btnAdd")
                                     Linha(Ctl(Of DataGridView)(f, "DtvMarcas"), 0, "1")
                                     Botao(f, "btnEditar")
                                     Linha(Ctl(Of DataGridView)(f, "DtvMarcas"), 0, "2")
                                     Botao(f, "btnDel")
                                     Botao(f, "btnSair")
                                 End Sub
            Dim marcas As New Queue(Of Action(Of Form))
            marcas.Enqueue(Sub(f)
                               Ctl(Of TextBox)(f, "txtNome").Text = "Guararapes"
                               Metodo(Ctl(Of PictureBox)(f, "PicTex"), "OnClick", EventArgs.Empty)
                               Ctl(Of Button)(f, "btnOkm").PerformClick()
                           End Sub)
            marcas.Enqueue(Sub(f)
                               Console.WriteLine("  edit brand: " & Ctl(Of TextBox)(f, "txtNome").Text)
                               Ctl(Of TextBox)(f, "txtNome").Text = "Duratex SA"
                               Ctl(Of Button)(f, "btnOkm").PerformClick()
                           End Sub)
            Acoes("DadosMarca") = Sub(f) marcas.Dequeue()(f)
            Acoes("DialogForm") = Sub(f) Arquivo(f, tex & "/logo.png")
            Metodo(frm, "OnKeyUp", New KeyEventArgs(Keys.F11))
            Console.WriteLine("  brand filter: " & String.Join(",", Item(Of ToolStripComboBox)(frm, "CbFornecedor").Items.Cast(Of String)))

            ' 11 relations: add two (one with the search), edit, delete one
            Dim rel As New Queue(Of Action(Of Form))
            rel.Enqueue(Sub(f)
                            Ctl(Of Button)(f, "btnSearch1").PerformClick()
                            Ctl(Of TextBox)(f, "txtRelacao").Text = "PUX96"
                            Ctl(Of TextBox)(f, "txtQt").Text = "2,5"
                            Ctl(Of Button)(f, "btnOkm").PerformClick()
                        End Sub)
            rel.Enqueue(Sub(f)
                            Ctl(Of TextBox)(f, "txtMaterial").Text = "MDFCV25"
                            Ctl(Of TextBox)(f, "txtRelacao").Text = "PUX96"
                            Ctl(Of TextBox)(f, "txtQt").Text = "4"
                            Ctl(Of Button)(f, "btnOkm").PerformClick()
                        End Sub)
            rel.Enqueue(Sub(f)
                            Console.WriteLine("  edit rel: " & Ctl(Of TextBox)(f, "txtMaterial").Text & " x " & Ctl(Of TextBox)(f, "txtRelacao").Text & " " & Ctl(Of TextBox)(f, "txtQt").Text)
                            Ctl(Of TextBox)(f, "txtQt").Text = "3"
                            Ctl(Of Button)(f, "btnOkm").PerformClick()
                        End Sub)
            Acoes("DadosRelacoes") = Sub(f) rel.Dequeue()(f)
            Acoes("FrmBusca") = Sub(f)
                                    Shot(f, "FrmBusca")
                                    Linha(Ctl(Of DataGridView)(f, "DtvMateriais"), 0, "MDFBR15")
                                    Ctl(Of Button)(f, "btnNext").PerformClick()
                                End Sub
            Acoes("FrmRelacoes") = Sub(f)
                                       Botao(f, "btnAdd")
                                       Botao(f, "btnAdd")
                                       Linha(Ctl(Of DataGridView)(f, "DtvRelacoes"), 1, "MDFBR15")
                                       Botao(f, "btnEditar")
                                       Linha(Ctl(Of DataGridView)(f, "DtvRelacoes"), 1, "MDFCV25")
                                       Botao(f, "btnDel")
                                       Shot(f, "FrmRelacoes")
                                       Botao(f, "btnSair")
                                   End Sub
            Botao(frm, "btnRelacoes")
            Tabelas()
            Botao(frm, "btnSair")
            tm.Stop()
            Console.WriteLine("done")
        End Sub
    End Module
End Namespace
