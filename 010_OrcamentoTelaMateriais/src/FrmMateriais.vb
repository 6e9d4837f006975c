' Maintains the Materiais table of a SQL Server database from a Windows Forms window hosted in
' AutoCAD. The window shows a filtered grid of materials and offers add, edit, duplicate, delete,
' hide and show, bulk price changes, CSV export, file import and a code-cleanup pass. Most actions
' close and reopen the shared connection conexão before their commands, then rebuild the grid
' through PreencherLista from MateriaisDS and the current filter controls. A one-shot timer
' started on Load fills the brand and category combos and then the grid once the form is on
' screen. The long loops share the Prss, ProgBar and Percent counters to drive Prog1 and
' lbPercent, call Application.DoEvents to keep the window responsive, and hold flagSelect False so
' filter events raised meanwhile do not start a second fill.
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class FrmMateriais
    Dim TipoArq As Integer
    ''' <summary>
    ''' Prss, Percent and ProgBar are the progress counters shared by every loop in the form: the
    ''' list fill, delete, hide and show, price change, export and code cleanup. ProgBar holds the
    ''' item total, Prss the items done, and Percent the 0 to 100 value given to Prog1. Each loop
    ''' resets them to 0 before it starts, so a value left by the previous loop never carries over.
    ''' </summary>
    Dim Prss As Integer = 0
    Dim Percent As Integer = 0
    Dim ProgBar As Integer = 0
    ''' <summary>
    ''' False while PreencherLista or the F12 cleanup is rebuilding the grid, and at startup until
    ''' the first fill ends; True otherwise. The filter, search and checkbox handlers refill only
    ''' when it is True, so an event processed through Application.DoEvents during a fill, or a
    ''' selection change while the combos are first filled, does not start a nested fill.
    ''' </summary>
    Dim flagSelect As Boolean = False
    ''' <summary>
    ''' Text shown in lbPercent during a loop, such as "42 %", or the percentage followed by a code
    ''' during the F12 cleanup.
    ''' </summary>
    Dim txtPercent As String = Nothing
    Dim flagInterrupt As Boolean = False

#Region "Leads All"

    ''' <summary>
    ''' Keeps the AutoCAD document with its editor and database, and the SQL connection used by
    ''' every query in the form. The connection is not opened here; each method that runs commands
    ''' closes and reopens it itself, so the state in which the caller passes it does not matter.
    ''' </summary>
    Public Sub New(ByRef docu As Autodesk.AutoCAD.ApplicationServices.Document, ByRef conexao As SqlClient.SqlConnection)

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        doc = docu
        ed = doc.Editor
        db = doc.Database
        conexão = conexao

    End Sub

    ''' <summary>
    ''' Reads through the active document's editor rather than the doc field, since the method is
    ''' Shared and has no form instance to reach doc from. GetLispSymbol returns an Object, which is
    ''' converted to String on return. Only an AutoCAD runtime exception is turned into Nothing; an
    ''' exception of any other type propagates to the caller.
    ''' </summary>
    Public Shared Function ObterVar(ByVal Variavel As String) As String
        '### Função para ler uma variável do AutoCAD. 
        '### Ela deve receber uma String com o nome da variável. 
        '### e retorna uma string com o valor da variável. 
        '### Retorna NULL se não conseguir ler a variável. 

        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Try
            '## O código a seguir tenta ler uma variável de sistema ou uma variável global LISP
            Return ed.Document.GetLispSymbol(Variavel)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets up the window. Each toolbar icon is loaded from the xres folder only when its file
    ''' exists, so a missing file leaves the designer image in place instead of failing. All
    ''' database work is deferred to Timer1, so the window is shown before any table is read.
    ''' </summary>
    Private Sub FrmListaMateriais_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Centres the progress panel before the first display; Resize and SizeChanged keep it
        ' centred afterwards.
        PositionLoad()

        ' With KeyPreview on, the form receives key events before its controls, so
        ' FrmMateriais_KeyUp sees F11 and F12 even while the grid or a text box has focus.
        KeyPreview = True
        If System.IO.File.Exists(xres & "add_file.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "add_file.png")
            btnAdd.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "edit.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "edit.png")
            btnEditar.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "delete.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "delete.png")
            btnDel.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "import.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "import.png")
            btnImport.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "export.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "export.png")
            btnExport.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "exit.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "exit.png")
            btnSair.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "copy.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "copy.png")
            btnDuplicar.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "precos_mini.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "precos_mini.png")
            btnPrecos.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "settings-icon.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "settings-icon.png")
            btnOpc.Image = Imagem
        End If
        If System.IO.File.Exists(xres & "link.png") Then
            Dim Imagem As New System.Drawing.Bitmap(xres & "link.png")
            btnRelacoes.Image = Imagem
        End If

        ' Half-second one-shot delay: Timer1_Tick stops the timer on its first tick, so the combo
        ' and grid loading runs exactly once, after Load has returned and the form can paint.
        Timer1.Enabled = True
        Timer1.Interval = 500
        Timer1.Start()


    End Sub

    ''' <summary>
    ''' Rebuilds DtvMateriais from MateriaisDS, keeping the rows that pass all three filters. The
    ''' brand filter compares a key with column 3, the category filter compares a key with column 4,
    ''' and the text filter runs a case-insensitive substring search over several columns. Rows
    ''' whose column 36 equals 1 are hidden materials; they are skipped unless ocultos is True, and
    ''' then shown with a light grey background. The grid is hidden and Panel1 shown for the whole
    ''' run. The nometabela argument does not take part in the query.
    ''' </summary>
    Private Sub PreencherLista(nometabela As String, filtroMarca As String, filtroTipo As String, filtroTxt As String, Optional ocultos As Boolean = False)

        Prog1.Value = 0
        DtvMateriais.Visible = False
        Panel1.Visible = True

        ' Cleared before anything else so that the combo, search and checkbox handlers ignore the
        ' events processed by the DoEvents calls below.
        flagSelect = False
        Prss = 0
        Percent = 0
        ProgBar = 0

        DtvMateriais.Rows.Clear()

        ' Lets the emptied, hidden grid and the progress panel paint before the loop starts.
        Application.DoEvents()

        ' Combo entries look like "12-Name", as PreencherMarcas and PreencherTipos build them, so
        ' Split gives {"12", "Name"} and the trimmed first part is the key. "SEM FILTRO", or any
        ' text without a hyphen, gives a single element and turns that filter off. For example, "7
        ' - Granito" gives the key "7", while a name that itself contains hyphens still yields
        ' only the part before the first hyphen.
        Dim tipoAtual As String() = filtroTipo.Split("-")
        Dim marcaAtual As String() = filtroMarca.Split("-")

        Dim TipoFiltro As String = If(tipoAtual.Count > 1, Trim(tipoAtual(0)), "SEM FILTRO")
        Dim MarcaFiltro As String = If(marcaAtual.Count > 1, Trim(marcaAtual(0)), "SEM FILTRO")

        Dim YC As DataRow
        Dim ajimatch As Integer

        Try
            ' Closed and then opened, so the connection is open whatever state the previous method
            ' left it in.
            conexão.Close()
            conexão.Open()

            ' Row total for the percentage. With an empty table the loop body never runs, so the
            ' division by ProgBar is never reached while it is 0.
            ProgBar = MateriaisDS.Tables("Materiais").Rows.Count

            ajimatch = 0

            ' MateriaisDS runs SELECT * FROM Materiais on each call, so the list shows the table as
            ' it is now, with rows added or deleted since the last fill.
            For Each YC In MateriaisDS.Tables("Materiais").Rows

                ' Reset for every row, so a match in one row cannot carry over to the next.
                ajimatch = 0

                Dim matchMarca As Boolean = True
                Dim matchTipo As Boolean = True
                Dim matchTxt As Boolean = True

                ' Column 36 is the Enable field, as the INSERT column list in AddMaterial shows. A
                ' value of 1 marks a hidden material, and the whole filter block is skipped for it
                ' unless ocultos is True. A skipped row still counts toward progress, so the bar
                ' always ends at 100 %.
                If Not (CInt(YC.Item(36).ToString) = 1 And ocultos = False) Then

                    ' An empty brand key counts as no filter too. Otherwise only an exact match
                    ' with the trimmed column 3 value passes.
                    If MarcaFiltro <> "SEM FILTRO" And MarcaFiltro <> "" Then
                        matchMarca = False
                        If MarcaFiltro = Trim(YC.Item(3).ToString) Then
                            matchMarca = True
                        End If
                    End If

                    ' Exact match on column 4. Unlike the brand column, the stored value is not
                    ' trimmed before the comparison.
                    If TipoFiltro <> "SEM FILTRO" And TipoFiltro <> "" Then
                        matchTipo = False
                        If TipoFiltro = YC.Item(4).ToString Then
                            matchTipo = True
                        End If
                    End If

                    ' Case-insensitive search: both sides are lowercased and the column value is
                    ' trimmed, so "gran" matches " Granito ". The loop from 0 to 17 tests columns
                    ' 0, 1, 4, 5 and 16 (code, description, category, price and supplier code in
                    ' the INSERT order) and stops at the first hit.
                    If filtroTxt <> "" Then
                        matchTxt = False
                        For ajimatch = 0 To 17
                            If ajimatch = 0 Or ajimatch = 1 Or ajimatch = 4 Or ajimatch = 5 Or ajimatch = 16 Or ajimatch = 18 Then
                                If LCase(Trim(YC.Item(ajimatch).ToString)).Contains(LCase(filtroTxt)) Then
                                    matchTxt = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Grid columns in order: code, description, brand key, category key, price,
                    ' column 16, the Enable flag and a final cell set to 0. The price goes through
                    ' CDbl and the "0.00" format, so 12.5 shows as "R$ 12.50" with the current
                    ' culture's decimal separator, and a null price shows "R$ 0.00". Grid column 6
                    ' is the value that DtvMateriais_CellClick and btnOpc_Click read.
                    If matchMarca And matchTipo And matchTxt Then
                        DtvMateriais.Rows.Add(YC.Item(0).ToString, If(Not IsDBNull(YC.Item(1).ToString), YC.Item(1).ToString, ""), If(Not IsDBNull(YC.Item(3).ToString), YC.Item(3).ToString, ""), If(Not IsDBNull(YC.Item(4).ToString), YC.Item(4).ToString, ""), If(Not IsDBNull(YC.Item(5)), "R$ " & CDbl(YC.Item(5).ToString).ToString("0.00"), "R$ 0.00"), If(Not IsDBNull(YC.Item(16).ToString), YC.Item(16).ToString, ""), If(Not IsDBNull(YC.Item(36).ToString), YC.Item(36).ToString, 0), 0)
                        ' Reachable only when ocultos is True, since hidden rows are skipped
                        ' otherwise. The grey background sets them apart from visible materials in
                        ' the same list.
                        If YC.Item(36) = 1 Then
                            DtvMateriais.Rows(DtvMateriais.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        End If
                    End If

                End If


                Prss += 1

                ' The division is done in floating point and the result rounded into the Integer
                ' Percent. With 3 rows, 1 of 3 gives 33.3, which rounds to 33, 2 of 3 gives 66.7,
                ' which rounds to 67, and the last row gives exactly 100, within the range Prog1
                ' accepts.
                Percent = (Prss * 100) / ProgBar

                txtPercent = Percent & " %"
                lbPercent.Text = txtPercent
                Prog1.Value = Percent

                ' Keeps the window painting and responsive during a long fill. Events processed
                ' here find flagSelect False and do not refill.
                Application.DoEvents()

            Next
            conexão.Close()

        Catch ex As Exception
            ' A failure ends the loop early, with the rows added so far left in the grid. The
            ' lines after the Try still show the grid, hide the panel and set flagSelect back to
            ' True, so the filters keep working.
            MsgBox("Preencher lista: " & ex.Message)
        End Try

        DtvMateriais.Visible = True
        Panel1.Visible = False

        flagSelect = True


    End Sub

    ''' <summary>
    ''' Loads every row of the named table into a toolbar combo as "column0-column1", both parts
    ''' trimmed, after a leading "SEM FILTRO" entry. PreencherLista splits these entries on the
    ''' hyphen to get the key it compares with a material's column 3, and DadosMaterial's own
    ''' PreencherMarcas gives AddMaterial entries of the same kind. The data adapter opens a closed
    ''' connection for the Fill and closes it again afterwards.
    ''' </summary>
    Private Sub PreencherMarcas(nometabela As String, cb As ToolStripComboBox)

        cb.Items.Clear()

        Dim sql2 As String = "SELECT * FROM " & nometabela & ""
        Dim command2 As New SqlCommand(sql2, conexão)
        Dim adapter2 As New SqlDataAdapter(command2)
        Dim ds2 As New DataSet
        Dim YC As DataRow
        adapter2.Fill(ds2, nometabela)

        ' The no-filter entry comes first, and PreencherLista recognises it by its having no
        ' hyphen.
        cb.Items.Add("SEM FILTRO")
        For Each YC In ds2.Tables(nometabela).Rows
            cb.Items.Add(Trim(YC.Item(0).ToString) & "-" & Trim(YC.Item(1).ToString))
            Application.DoEvents()
        Next

        ' Leaves a non-null SelectedItem, which Timer1_Tick and the filter handlers read with
        ' SelectedItem.ToString straight after.
        cb.SelectedItem = "SEM FILTRO"

    End Sub

    ''' <summary>
    ''' Works like PreencherMarcas but builds each entry as "column3-column0". The key before the
    ''' hyphen, which PreencherLista compares with a material's column 4, therefore comes from
    ''' column 3 of the category table.
    ''' </summary>
    Private Sub PreencherTipos(nometabela As String, cb As ToolStripComboBox)

        cb.Items.Clear()

        Dim sql2 As String = "SELECT * FROM " & nometabela & ""
        Dim command2 As New SqlCommand(sql2, conexão)
        Dim adapter2 As New SqlDataAdapter(command2)
        Dim ds2 As New DataSet
        Dim YC As DataRow
        adapter2.Fill(ds2, nometabela)

        cb.Items.Add("SEM FILTRO")
        For Each YC In ds2.Tables(nometabela).Rows
            cb.Items.Add(Trim(YC.Item(3).ToString) & "-" & Trim(YC.Item(0).ToString))
            Application.DoEvents()
        Next

        cb.SelectedItem = "SEM FILTRO"

    End Sub

    ''' <summary>
    ''' Fills a plain ComboBox with the col-th column of every row of the table, in table order. It
    ''' adds no "SEM FILTRO" entry and leaves nothing selected.
    ''' </summary>
    Private Sub PreencherCombosLoop2(nometabela As String, cb As ComboBox, col As Integer)

        cb.Items.Clear()

        Dim sql2 As String = "SELECT * FROM " & nometabela & ""
        Dim command2 As New SqlCommand(sql2, conexão)
        Dim adapter2 As New SqlDataAdapter(command2)
        Dim ds2 As New DataSet
        Dim YC As DataRow
        adapter2.Fill(ds2, nometabela)

        For Each YC In ds2.Tables(nometabela).Rows
            cb.Items.Add(YC.Item(col).ToString)
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Same as PreencherCombosLoop2, except that it puts a "SEM FILTRO" entry first and selects it,
    ''' so the combo starts with no filter chosen.
    ''' </summary>
    Private Sub PreencherCombosLoop4(nometabela As String, cb As ComboBox, col As Integer)

        cb.Items.Clear()

        Dim sql2 As String = "SELECT * FROM " & nometabela & ""
        Dim command2 As New SqlCommand(sql2, conexão)
        Dim adapter2 As New SqlDataAdapter(command2)
        Dim ds2 As New DataSet
        Dim YC As DataRow
        adapter2.Fill(ds2, nometabela)

        cb.Items.Add("SEM FILTRO")
        For Each YC In ds2.Tables(nometabela).Rows
            cb.Items.Add(YC.Item(col).ToString)
            Application.DoEvents()
        Next
        cb.SelectedItem = "SEM FILTRO"

    End Sub

    ''' <summary>
    ''' Fills a combo from a text file instead of a table. After a "SEM FILTRO" entry it adds only
    ''' the non-blank lines that begin with a tab, then selects "SEM FILTRO". When the file does not
    ''' exist, the combo is left empty with nothing selected.
    ''' </summary>
    Private Sub PreencherCombosLoop3(nomearquivo As String, cb As ComboBox, col As Integer)

        cb.Items.Clear()

        If IO.File.Exists(nomearquivo) Then

            cb.Items.Add("SEM FILTRO")

            Dim Reader2 As IO.StreamReader
            Reader2 = New IO.StreamReader(nomearquivo)
            Dim textoStr As String = Reader2.ReadToEnd
            Reader2.Close()

            ' CChar(vbNewLine) is the carriage return alone, so the text splits on CR, and every
            ' piece after the first keeps the LF that followed it. The Replace(vbLf, "") calls
            ' below strip that LF. For example, "Title" & vbCrLf & vbTab & "Acme" splits into
            ' "Title" and vbLf & vbTab & "Acme".
            Dim textoArray() As String = textoStr.Split(CChar(vbNewLine))
            For Each lin As String In textoArray

                'Fornecedores'
                If Not Trim(lin.Replace(vbLf, "")) = "" Then
                    ' The VB Trim removes spaces but not tabs, so the leading tab survives and can
                    ' be tested here. In the example above, vbTab & "Acme" passes and is added
                    ' with its tab, while "Title" is dropped. Substring(0, 1) cannot fail, because
                    ' the blank check above has already excluded empty lines.
                    If Trim(lin.Replace(vbLf, "")).Substring(0, 1) = Chr(9) Then
                        cb.Items.Add(Trim(lin.Replace(vbLf, "")))

                    End If
                End If

                Application.DoEvents()

            Next
            cb.SelectedItem = "SEM FILTRO"

        End If

    End Sub

    ''' <summary>
    ''' Opens DadosMaterial for a new material, and on OK inserts one row into Materiais, built from
    ''' the dialog's controls and from its aa to zz and mat1 to mat3 fields, then refills the grid.
    ''' Any result other than OK inserts nothing. Validation stops at the first failing rule: an
    ''' empty code, a code GetMatExists already finds, then a code containing a space.
    ''' </summary>
    Private Sub AddMaterial()

        Dim DadosMaterialForm = New DadosMaterial()
        'Tipo 0= Add 1=Edita 2=Duplica'
        DadosMaterialForm.vl = 0

        ' The brand combo is filled before the dialog opens, because its SelectedItem is split for
        ' the brand key once the dialog closes.
        DadosMaterialForm.PreencherMarcas("Marcas", DadosMaterialForm.CbMarca)

        ' Brightness starts at 100, and the other three bars keep their designer values. The four
        ' text boxes are then copied from the bars, so the alpha values saved below match what the
        ' dialog first shows.
        DadosMaterialForm.TrackBritness.Value = 100

        DadosMaterialForm.TxtBritness.Text = DadosMaterialForm.TrackBritness.Value
        DadosMaterialForm.TxtGlossness.Text = DadosMaterialForm.TrackGlossness.Value
        DadosMaterialForm.TxtReflection.Text = DadosMaterialForm.TrackReflection.Value
        DadosMaterialForm.TxtTransparecy.Text = DadosMaterialForm.TrackTransparecy.Value

        ' A new material has no stored image or drawing to remove, so both remove buttons are
        ' hidden.
        DadosMaterialForm.btnRemoveImage.Visible = False
        DadosMaterialForm.btnRemoveDwg.Visible = False

        ' Defaults handed to the dialog through aa to zz and mat1 to mat3, and read back from the
        ' same fields after it closes. Values the dialog leaves untouched are therefore saved as
        ' "0" or "".
        Dim vp1 As String = "0"
        Dim vp2 As String = "0"
        Dim vp3 As String = "0"
        Dim vp4 As String = "0"
        Dim vp5 As String = "0"
        Dim vp6 As String = "0"
        Dim vp7 As String = "0"
        Dim vp8 As String = "0"
        Dim vp9 As String = "0"
        Dim vp10 As String = "0"
        Dim vp11 As String = "0"
        Dim vp12 As String = "0"
        Dim vp13 As String = "0"
        Dim vp14 As String = "0"
        Dim vp15 As String = "0"
        Dim vp16 As String = "0"
        Dim vp17 As String = "0"
        Dim vp18 As String = "0"
        Dim vp19 As String = "0"
        Dim vp20 As String = "0"
        Dim vp21 As String = "0"
        Dim vp22 As String = "0"
        Dim vp23 As String = "0"
        Dim vp24 As String = "0"
        Dim vp25 As String = "0"
        Dim vp26 As String = "0"
        Dim Mat1 As String = ""
        Dim Mat2 As String = ""
        Dim Mat3 As String = ""

        DadosMaterialForm.aa = vp1
        DadosMaterialForm.bb = vp2
        DadosMaterialForm.cc = vp3
        DadosMaterialForm.dd = vp4
        DadosMaterialForm.ee = vp5
        DadosMaterialForm.ff = vp6
        DadosMaterialForm.gg = vp7
        DadosMaterialForm.hh = vp8
        DadosMaterialForm.ii = vp9
        DadosMaterialForm.jj = vp10
        DadosMaterialForm.kk = vp11
        DadosMaterialForm.ll = vp12
        DadosMaterialForm.mm = vp13
        DadosMaterialForm.nn = vp14
        DadosMaterialForm.oo = vp15
        DadosMaterialForm.pp = vp16
        DadosMaterialForm.qq = vp17
        DadosMaterialForm.rr = vp18
        DadosMaterialForm.ss = vp19
        DadosMaterialForm.tt = vp20
        DadosMaterialForm.uu = vp21
        DadosMaterialForm.vv = vp22
        DadosMaterialForm.ww = vp23
        DadosMaterialForm.xx = vp24
        DadosMaterialForm.yy = vp25
        DadosMaterialForm.zz = vp26
        DadosMaterialForm.mat1 = Mat1
        DadosMaterialForm.mat2 = Mat2
        DadosMaterialForm.mat3 = Mat3

        DadosMaterialForm.ShowDialog()

        ' Only an OK result reaches the validation and the insert. Cancel or closing the window
        ' does nothing more.
        If DadosMaterialForm.DialogResult = DialogResult.OK Then

            Dim codigo As String = DadosMaterialForm.txtCodigo.Text
            Dim descr As String = DadosMaterialForm.txtDescricao.Text
            Dim tipo As String = DadosMaterialForm.tipoMat
            Dim imarca As Integer = 0

            ' An empty code is refused before the database is queried, so GetMatExists never sees
            ' an empty string.
            If codigo = "" Then
                MsgBox("Não é possível salvar um material com o código vazio. Insira um código!", vbExclamation)
                Exit Sub
            End If
            ' A repeated code is refused before the insert, which is what lets EditMaterial and
            ' DuplicaMaterial use the first row found for a code.
            If GetMatExists(codigo) Then
                MsgBox("Um material com o código = '" & codigo & "' já existe! Não é possível usar códigos repetidos.", vbExclamation)
                Exit Sub
            End If
            If codigo.Contains(" ") Then
                MsgBox("Não utilize espaços no código!", vbExclamation)
                Exit Sub
            End If


            ' CbMarca entries are "key-name", as from PreencherMarcas, and the key before the
            ' hyphen becomes imarca. For example, "3-Granito" gives 3, and "SEM FILTRO", which has
            ' no hyphen, gives 0.
            Dim tipoAtual As String() = DadosMaterialForm.CbMarca.SelectedItem.ToString.Split("-")

            imarca = If(tipoAtual.Count > 1, tipoAtual(0), 0)

            Dim forne As String = DadosMaterialForm.CbFornecedor.Text
            ' Decimal commas become points, so "12,50" is sent as "12.50".
            Dim preco As String = Replace(DadosMaterialForm.txtValor.Text, ",", ".")
            Dim markp As String = Replace(DadosMaterialForm.txtMarkup.Text, ",", ".")
            Dim desp1 As String = Replace(DadosMaterialForm.txtDesp.Text, ",", ".")
            Dim vf As String = Replace(DadosMaterialForm.txtValorFinal.Text, ",", ".")
            Dim bs As String = Replace(DadosMaterialForm.txtPar1.Text, ",", ".")
            Dim al As String = Replace(DadosMaterialForm.txtPar2.Text, ",", ".")
            Dim esp As String = Replace(DadosMaterialForm.txtPar3.Text, ",", ".")
            Dim ac As String = Replace(DadosMaterialForm.txtPar4.Text, ",", ".")
            Dim bst As String = Replace(DadosMaterialForm.txtPar5.Text, ",", ".")
            ' The checkboxes and the unit radio button are stored as 1 or 0. EditMaterial compares
            ' these columns with 1 to restore the controls.
            Dim ve As Integer = If(DadosMaterialForm.chkVeio.Checked, 1, 0)
            Dim codf As String = DadosMaterialForm.TxtCodFornecedor.Text
            Dim unt As Integer = If(DadosMaterialForm.RdUnidTotal.Checked, 1, 0)
            ' In VB an empty string compares equal to Nothing, so an empty txtPar6 is stored as
            ' "0" rather than as an empty string. The same test gives " " for an empty image or
            ' drawing label, and 100 for an empty texture width, height or rotation.
            Dim peso As String = If(Not DadosMaterialForm.txtPar6.Text = Nothing, Replace(DadosMaterialForm.txtPar6.Text, ",", "."), "0")
            Dim h20 As String = DadosMaterialForm.txtPar7.Text
            Dim h24 As String = DadosMaterialForm.txtPar8.Text
            Dim h21 As String = If(Not DadosMaterialForm.LbDiret.Text = Nothing, DadosMaterialForm.LbDiret.Text, " ")
            Dim h22 As String = If(Not DadosMaterialForm.LbDiretDwg.Text = Nothing, DadosMaterialForm.LbDiretDwg.Text, " ")
            Dim h23 As Integer = If(DadosMaterialForm.CheckColor.Checked, 1, 0)
            ' The colour is stored as the text of its signed 32-bit ARGB value. EditMaterial and
            ' DuplicaMaterial turn it back into a colour with Color.FromArgb.
            Dim h25 As String = DadosMaterialForm.btnColor.BackColor.ToArgb()
            Dim bwh1 As String = If(Not DadosMaterialForm.txtLarguraTex.Text = Nothing, Replace(DadosMaterialForm.txtLarguraTex.Text, ",", "."), 100)
            Dim bwh2 As String = If(Not DadosMaterialForm.txtAlturaTex.Text = Nothing, Replace(DadosMaterialForm.txtAlturaTex.Text, ",", "."), 100)
            Dim bwh3 As String = If(Not DadosMaterialForm.txtRotaTex.Text = Nothing, Replace(DadosMaterialForm.txtRotaTex.Text, ",", "."), 100)
            ' These boxes were filled from the track bars before the dialog opened, so they
            ' normally hold whole numbers such as "100". An empty box gives 0.
            Dim alpha1 As Single = If(Not DadosMaterialForm.TxtBritness.Text = Nothing, DadosMaterialForm.TxtBritness.Text, 0)
            Dim alpha2 As Single = If(Not DadosMaterialForm.TxtGlossness.Text = Nothing, DadosMaterialForm.TxtGlossness.Text, 0)
            Dim alpha3 As Single = If(Not DadosMaterialForm.TxtReflection.Text = Nothing, DadosMaterialForm.TxtReflection.Text, 0)
            Dim alpha4 As Single = If(Not DadosMaterialForm.TxtTransparecy.Text = Nothing, DadosMaterialForm.TxtTransparecy.Text, 0)
            Dim bumpim As Integer = If(DadosMaterialForm.CheckBump.Checked, 1, 0)
            Dim hbumplo1 As String = If(Not DadosMaterialForm.bumploc = Nothing, DadosMaterialForm.bumploc, " ")
            Dim hbumpval As Single = If(Not DadosMaterialForm.TxtBump.Text = Nothing, DadosMaterialForm.TxtBump.Text, 0)

            ' Reads back whatever values the dialog left in aa to zz and mat1 to mat3, so the
            ' insert stores the dialog's final values and not the defaults.
            vp1 = DadosMaterialForm.aa
            vp2 = DadosMaterialForm.bb
            vp3 = DadosMaterialForm.cc
            vp4 = DadosMaterialForm.dd
            vp5 = DadosMaterialForm.ee
            vp6 = DadosMaterialForm.ff
            vp7 = DadosMaterialForm.gg
            vp8 = DadosMaterialForm.hh
            vp9 = DadosMaterialForm.ii
            vp10 = DadosMaterialForm.jj
            vp11 = DadosMaterialForm.kk
            vp12 = DadosMaterialForm.ll
            vp13 = DadosMaterialForm.mm
            vp14 = DadosMaterialForm.nn
            vp15 = DadosMaterialForm.oo
            vp16 = DadosMaterialForm.pp
            vp17 = DadosMaterialForm.qq
            vp18 = DadosMaterialForm.rr
            vp19 = DadosMaterialForm.ss
            vp20 = DadosMaterialForm.tt
            vp21 = DadosMaterialForm.uu
            vp22 = DadosMaterialForm.vv
            vp23 = DadosMaterialForm.ww
            vp24 = DadosMaterialForm.xx
            vp25 = DadosMaterialForm.yy
            vp26 = DadosMaterialForm.zz
            Mat1 = DadosMaterialForm.mat1
            Mat2 = DadosMaterialForm.mat2
            Mat3 = DadosMaterialForm.mat3


            Try
                conexão.Close()
                conexão.Open()

                ' This order must match the INSERT column list one to one: 67 values for 67
                ' columns, from @p0 to Codigo through @p66 to mat3. Adding or removing a value
                ' without its column shifts every later one. The "0" at position 36 is written to
                ' Enable.
                Dim valores As String() = {codigo, descr, forne, CStr(imarca), tipo, preco, desp1, markp, vf, CStr(unt), bs, al, esp, CStr(peso), h21, CStr(ve), codf, " ", ac, bst, CStr(h23), h25, CStr(bwh1), CStr(bwh2), CStr(bwh3), CStr(alpha1), CStr(alpha2), CStr(alpha3), CStr(alpha4), CStr(bumpim), hbumplo1, CStr(hbumpval), "0", h22, h20, h24, "0", vp1, vp2, vp3, vp4, vp5, vp6, vp7, vp8, vp9, vp10, vp11, vp12, vp13, vp14, vp15, vp16, vp17, vp18, vp19, vp20, vp21, vp22, vp23, vp24, vp25, vp26, "0", Mat1, Mat2, Mat3}
                ' One placeholder per value, "@p0" to "@p66", generated from the length of
                ' valores, so the VALUES list always has as many placeholders as there are values.
                Dim nomesParam As New List(Of String)
                For i = 0 To valores.Length - 1
                    nomesParam.Add("@p" & i)
                Next

                ' String.Join gives "VALUES (@p0,@p1,...,@p66)". Only the parameter names enter
                ' the SQL text; the user's values travel as parameters.
                Dim sql As String = "INSERT INTO Materiais ([Codigo],[Descricao],[Fornecedor],[Marca],[Tipo],[Preco],[Desp],[Markup],[Valorfinal],[ModCalc],[Base],[Altura],[Espessura],[Aumento],[Img],[Veio],[CodigoExt],[FiltroTabela],[BaseMin],[AlturaMin],[UseColor],[MatColor],[MatWidth],[MatHeight],[MatRot],[MatBritness],[MatBrilho],[MatReflection],[MatTransp],[MatMap],[MatBumpImg],[MatBumpWidth],[MatBumpHeight],[Dwg],[Custom],[BarCode],[Enable],[A],[B],[C],[D],[E],[F],[G],[H],[I],[J],[K],[L],[M],[N],[O],[P],[Q],[R],[S],[T],[U],[V],[W],[X],[Y],[Z],[Selected],[mat1],[mat2],[mat3])VALUES (" & String.Join(",", nomesParam) & ")"

                Dim command As SqlCommand
                command = New SqlCommand(sql, conexão)
                For i = 0 To valores.Length - 1
                    ' A Nothing element is sent as an empty string, so every placeholder receives
                    ' a parameter. AddWithValue sends the values as strings.
                    command.Parameters.AddWithValue(nomesParam(i), If(valores(i), ""))
                Next
                command.ExecuteNonQuery()
                conexão.Close()

                ' Refills with the toolbar combos' Text and the hidden-materials checkbox, so the
                ' new row appears if it passes the current filter.
                PreencherLista("Materiais", CbFornecedor.Text, CbCategoria.Text, TxtFiltro.Text, chkOcultos2.Checked)

            Catch ex As Exception
                ' A database error, such as a rejected value, is shown, and nothing is refilled.
                MsgBox(ex.Message, vbCritical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the record of the grid's current row, by code, into DadosMaterial with vl = 1, and
    ''' shows it on its second tab with the code box read-only. Nothing is written in this method
    ''' after the dialog closes: whatever the result, the code box is made editable again and the
    ''' grid is refilled from the table. Fields are read by position, and the positions agree with
    ''' the INSERT order in AddMaterial, for example 14 for Img, 33 for Dwg and 64 to 66 for mat1 to
    ''' mat3.
    ''' </summary>
    Private Sub EditMaterial()

        Dim DadosMaterialForm = New DadosMaterial()
        DadosMaterialForm.vl = 1
        DadosMaterialForm.PreencherMarcas("Marcas", DadosMaterialForm.CbMarca)

        conexão.Close()
        conexão.Open()

        Dim index As Integer
        Try
            ' CurrentRow is Nothing when the grid is empty, so reading its Index throws. The catch
            ' reports this and returns before any query runs.
            index = DtvMateriais.CurrentRow.Index
        Catch ex As Exception
            MsgBox(ex.Message & ": Não é possível editar um registro vazio!")
            Exit Sub
        End Try

        ' Grid column 0 holds the material code, as written by PreencherLista.
        Dim carcod As String = DtvMateriais.Item(0, index).Value
        Dim sq1 As String = "SELECT * FROM Materiais WHERE [Codigo]=@codigo"
        Try

            Dim command As SqlCommand
            Dim reader As SqlDataReader
            command = conexão.CreateCommand()
            command.CommandText = sq1
            ' If(carcod, "") sends an empty string in place of Nothing, so the command always
            ' carries a value for @codigo.
            command.Parameters.AddWithValue("@codigo", If(carcod, ""))

            reader = command.ExecuteReader()
            ' Only the first row found is used. Codes are unique, since AddMaterial refuses
            ' repeated ones.
            reader.Read()

            ' Each nullable column falls back to a default: text fields to " ", which Trim reduces
            ' to "", numbers to 0, and the markup to 1.
            DadosMaterialForm.txtCodigo.Text = Trim(If(Not IsDBNull(reader(0)), reader(0), " "))
            DadosMaterialForm.txtDescricao.Text = Trim(If(Not IsDBNull(reader(1)), reader(1), " "))
            DadosMaterialForm.CbFornecedor.Text = Trim(If(Not IsDBNull(reader(2)), reader(2), " "))
            DadosMaterialForm.iMarca = If(Not IsDBNull(reader(3)), reader(3), 0)
            DadosMaterialForm.tipoMat = If(Not IsDBNull(reader(4)), reader(4), 0)
            DadosMaterialForm.txtValor.Text = If(Not IsDBNull(reader(5)), reader(5), 0)
            DadosMaterialForm.txtDesp.Text = If(Not IsDBNull(reader(6)), reader(6), 0)
            DadosMaterialForm.txtMarkup.Text = If(Not IsDBNull(reader(7)), reader(7), 1)
            DadosMaterialForm.txtValorFinal.Text = If(Not IsDBNull(reader(8)), reader(8), 0)
            ' Column 9 equal to 1 selects the total-unit option. Any other value, or null, selects
            ' the individual one, matching the 1 that AddMaterial stores for RdUnidTotal.
            If Not IsDBNull(reader(9)) AndAlso reader.Item(9) = 1 Then
                DadosMaterialForm.RdUnidTotal.Checked = True
            Else
                DadosMaterialForm.RdUnidIndividual.Checked = True
            End If

            '10'
            DadosMaterialForm.txtPar1.Text = If(Not IsDBNull(reader(10)), reader(10), 0)
            '11'
            DadosMaterialForm.txtPar2.Text = If(Not IsDBNull(reader(11)), reader(11), 0)
            '12'
            DadosMaterialForm.txtPar3.Text = If(Not IsDBNull(reader(12)), reader(12), 0)
            '13'
            If Not IsDBNull(reader(13)) Then
                ' Column 13 holds the value that AddMaterial takes from txtPar6, so it returns to
                ' the same box.
                DadosMaterialForm.txtPar6.Text = Trim(reader(13))
            End If

            '14'
            If Not IsDBNull(reader(14)) Then
                ' The image is loaded only when the file exists under dirTex, which Timer1_Tick
                ' reads through GetConfig("dirtex"). The full path goes to imgLoc and the bare
                ' name to LbDiret, the label whose text AddMaterial stores in this column. A
                ' stored name whose file is missing just leaves the remove button hidden.
                If IO.File.Exists(dirTex & Trim(reader(14))) Then
                    DadosMaterialForm.imgLoc = dirTex & Trim(reader(14))
                    DadosMaterialForm.LbDiret.Text = Trim(reader(14))
                    ' Backslashes in the path are turned into forward slashes before
                    ' Image.FromFile loads the texture for the preview.
                    DadosMaterialForm.PicTex.Image = Image.FromFile(Replace(DadosMaterialForm.imgLoc, "\", "/"))
                    DadosMaterialForm.btnRemoveImage.Visible = True
                Else
                    DadosMaterialForm.btnRemoveImage.Visible = False
                End If
            Else
                DadosMaterialForm.btnRemoveImage.Visible = False
            End If

            '15'
            If Not IsDBNull(reader(15)) Then
                ' 1 ticks the grain (Veio) box and any other value clears it. A null leaves the
                ' box as the designer set it.
                If reader(15) = 1 Then
                    DadosMaterialForm.chkVeio.Checked = True
                Else
                    DadosMaterialForm.chkVeio.Checked = False
                End If
            End If
            '16'
            If Not IsDBNull(reader(16)) Then
                DadosMaterialForm.TxtCodFornecedor.Text = Trim(reader(16))
            End If

            '18'
            If Not IsDBNull(reader(18)) Then
                DadosMaterialForm.txtPar4.Text = Trim(reader(18))
            End If
            '19'
            If Not IsDBNull(reader(19)) Then
                DadosMaterialForm.txtPar5.Text = Trim(reader(19))
            End If
            '20'
            If Not IsDBNull(reader(20)) Then
                If reader(20) = 1 Then
                    DadosMaterialForm.CheckColor.Checked = True
                Else
                    DadosMaterialForm.CheckColor.Checked = False
                End If
            End If
            '21'
            If Not IsDBNull(reader(21)) Then
                ' Column 21 holds the text of the ARGB Integer written by AddMaterial. It is
                ' converted back to Integer for FromArgb, so "-16777216" gives opaque black.
                DadosMaterialForm.btnColor.BackColor = Color.FromArgb(Trim(reader(21)))
            End If
            '22'
            If Not IsDBNull(reader(22)) Then
                DadosMaterialForm.txtLarguraTex.Text = reader(22)
            End If
            '23'
            If Not IsDBNull(reader(23)) Then
                DadosMaterialForm.txtAlturaTex.Text = reader(23)
            End If
            '24'
            If Not IsDBNull(reader(24)) Then
                DadosMaterialForm.txtRotaTex.Text = reader(24)
            End If
            '25'
            If Not IsDBNull(reader(25)) Then
                ' A stored value above the bar's Maximum is skipped and the bar keeps its current
                ' value, since assigning a value out of range to a TrackBar throws. The same guard
                ' is used for the other three bars.
                If reader(25) <= DadosMaterialForm.TrackBritness.Maximum Then
                    DadosMaterialForm.TrackBritness.Value = reader(25)
                End If
            End If
            '26'
            If Not IsDBNull(reader(26)) Then
                If reader(26) <= DadosMaterialForm.TrackGlossness.Maximum Then
                    DadosMaterialForm.TrackGlossness.Value = reader(26)
                End If
            End If
            '27'
            If Not IsDBNull(reader(27)) Then
                If reader(27) <= DadosMaterialForm.TrackReflection.Maximum Then
                    DadosMaterialForm.TrackReflection.Value = reader(27)
                End If
            End If
            '28'
            If Not IsDBNull(reader(28)) Then
                If reader(28) <= DadosMaterialForm.TrackTransparecy.Maximum Then
                    DadosMaterialForm.TrackTransparecy.Value = reader(28)
                End If
            End If
            '33'
            If Not IsDBNull(reader(33)) Then
                ' The drawing is shown through ThumbnailReader only when its file exists under
                ' dirTex; otherwise its remove button stays hidden.
                If IO.File.Exists(dirTex & Trim(reader(33))) Then
                    DadosMaterialForm.dwgloc = dirTex & Trim(reader(33))
                    DadosMaterialForm.LbDiretDwg.Text = Trim(reader(33))
                    DadosMaterialForm.Picdwg.Image = ThumbnailReader.GetBitmap(DadosMaterialForm.dwgloc)
                    DadosMaterialForm.btnRemoveDwg.Visible = True
                Else
                    DadosMaterialForm.btnRemoveDwg.Visible = False
                End If
            Else
                DadosMaterialForm.btnRemoveDwg.Visible = False
            End If
            '34'
            If Not IsDBNull(reader(34)) Then
                DadosMaterialForm.txtPar7.Text = Trim(reader(34))
            End If
            '35'
            If Not IsDBNull(reader(35)) Then
                DadosMaterialForm.txtPar8.Text = Trim(reader(35))
            End If


            ' The code is the key used to find this record, so it is locked while editing and
            ' unlocked again after the dialog closes.
            DadosMaterialForm.txtCodigo.ReadOnly = True


            ' Copied only after all four bars are loaded, so each box shows the stored value, or
            ' the bar's default when the stored value was skipped.
            DadosMaterialForm.TxtBritness.Text = DadosMaterialForm.TrackBritness.Value
            DadosMaterialForm.TxtGlossness.Text = DadosMaterialForm.TrackGlossness.Value
            DadosMaterialForm.TxtReflection.Text = DadosMaterialForm.TrackReflection.Value
            DadosMaterialForm.TxtTransparecy.Text = DadosMaterialForm.TrackTransparecy.Value

            ' The colour button is visible only when the material uses a solid colour, following
            ' the checkbox loaded from column 20.
            If DadosMaterialForm.CheckColor.Checked = True Then
                DadosMaterialForm.btnColor.Visible = True
            Else
                DadosMaterialForm.btnColor.Visible = False
            End If

            ' Columns 37 to 62 fill aa to zz in order, 37 going to aa and 62 to zz. A null leaves
            ' the dialog's own value for that field.
            If Not IsDBNull(reader(37)) Then
                DadosMaterialForm.aa = Trim(reader(37))
            End If
            If Not IsDBNull(reader(38)) Then
                DadosMaterialForm.bb = Trim(reader(38))
            End If
            If Not IsDBNull(reader(39)) Then
                DadosMaterialForm.cc = Trim(reader(39))
            End If
            If Not IsDBNull(reader(40)) Then
                DadosMaterialForm.dd = Trim(reader(40))
            End If
            If Not IsDBNull(reader(41)) Then
                DadosMaterialForm.ee = Trim(reader(41))
            End If
            If Not IsDBNull(reader(42)) Then
                DadosMaterialForm.ff = Trim(reader(42))
            End If
            If Not IsDBNull(reader(43)) Then
                DadosMaterialForm.gg = Trim(reader(43))
            End If
            If Not IsDBNull(reader(44)) Then
                DadosMaterialForm.hh = Trim(reader(44))
            End If
            If Not IsDBNull(reader(45)) Then
                DadosMaterialForm.ii = Trim(reader(45))
            End If
            If Not IsDBNull(reader(46)) Then
                DadosMaterialForm.jj = Trim(reader(46))
            End If
            If Not IsDBNull(reader(47)) Then
                DadosMaterialForm.kk = Trim(reader(47))
            End If
            If Not IsDBNull(reader(48)) Then
                DadosMaterialForm.ll = Trim(reader(48))
            End If
            If Not IsDBNull(reader(49)) Then
                DadosMaterialForm.mm = Trim(reader(49))
            End If
            If Not IsDBNull(reader(50)) Then
                DadosMaterialForm.nn = Trim(reader(50))
            End If
            If Not IsDBNull(reader(51)) Then
                DadosMaterialForm.oo = Trim(reader(51))
            End If
            If Not IsDBNull(reader(52)) Then
                DadosMaterialForm.pp = Trim(reader(52))
            End If
            If Not IsDBNull(reader(53)) Then
                DadosMaterialForm.qq = Trim(reader(53))
            End If
            If Not IsDBNull(reader(54)) Then
                DadosMaterialForm.rr = Trim(reader(54))
            End If
            If Not IsDBNull(reader(55)) Then
                DadosMaterialForm.ss = Trim(reader(55))
            End If
            If Not IsDBNull(reader(56)) Then
                DadosMaterialForm.tt = Trim(reader(56))
            End If
            If Not IsDBNull(reader(57)) Then
                DadosMaterialForm.uu = Trim(reader(57))
            End If
            If Not IsDBNull(reader(58)) Then
                DadosMaterialForm.vv = Trim(reader(58))
            End If
            If Not IsDBNull(reader(59)) Then
                DadosMaterialForm.ww = Trim(reader(59))
            End If
            If Not IsDBNull(reader(60)) Then
                DadosMaterialForm.xx = Trim(reader(60))
            End If
            If Not IsDBNull(reader(61)) Then
                DadosMaterialForm.yy = Trim(reader(61))
            End If
            If Not IsDBNull(reader(62)) Then
                DadosMaterialForm.zz = Trim(reader(62))
            End If
            ' Columns 64 to 66 fill both mat1 to mat3 and the three link boxes, so the dialog
            ' shows the linked codes as well as keeping them.
            If Not IsDBNull(reader(64)) Then
                DadosMaterialForm.mat1 = Trim(reader(64))
                DadosMaterialForm.txtLink1.Text = Trim(reader(64))
            End If
            If Not IsDBNull(reader(65)) Then
                DadosMaterialForm.mat2 = Trim(reader(65))
                DadosMaterialForm.txtLink2.Text = Trim(reader(65))
            End If
            If Not IsDBNull(reader(66)) Then
                DadosMaterialForm.mat3 = Trim(reader(66))
                DadosMaterialForm.txtLink3.Text = Trim(reader(66))
            End If

            ' The connection is released before the modal dialog opens, so it is not held open
            ' while the user edits.
            conexão.Close()

            ' Opens the dialog on its second tab rather than the first.
            DadosMaterialForm.TabControl1.SelectedIndex = 1
            DadosMaterialForm.ShowDialog()

        Catch ex As Exception
            ' The message includes the full exception text, including its stack, to show which
            ' read failed.
            MsgBox("Erro em Editar " & ex.Message & vbNewLine & ex.ToString)
            conexão.Close()
        End Try
        ' Runs whether the dialog was confirmed or cancelled, and even after a failed read, so the
        ' list always reflects the table after the dialog has closed.
        DadosMaterialForm.txtCodigo.ReadOnly = False
        PreencherLista("Materiais", CbFornecedor.Text, CbCategoria.Text, TxtFiltro.Text, chkOcultos2.Checked)
    End Sub

    ''' <summary>
    ''' Deletes materials by code after a confirmation. With more than one selected row, it deletes
    ''' each selected code with a progress bar and then refills the grid. Otherwise it deletes the
    ''' current row's material and removes only that row from the grid. In the multi-row loop a
    ''' failed delete hides Picture1 and moves on; any other failure is shown and the connection
    ''' closed.
    ''' </summary>
    Private Sub ApagarMaterial()

        Try
            Prss = 0
            Percent = 0
            Prog1.Value = 0
            ProgBar = 0

            ' SelectedRows counts whole-row selections only. With one row or none selected, the
            ' row holding the cell cursor is the one deleted.
            If DtvMateriais.SelectedRows.Count > 1 Then

                Dim YA As DataGridViewRow

                conexão.Close()
                conexão.Open()
                Dim index As Integer = DtvMateriais.CurrentRow.Index

                If MsgBox("Tem certeza que deseja excluir os materiais selecionados?  ", vbYesNo) = DialogResult.Yes Then

                    ' The selected-row count is the progress total. It is at least 2 on this path,
                    ' so the division below never meets 0.
                    ProgBar = DtvMateriais.SelectedRows.Count

                    Picture1.Visible = True

                    For Each YA In DtvMateriais.SelectedRows

                        Try
                            Dim carcod As String = YA.Cells(0).Value
                            Dim sade As String = "DELETE FROM Materiais WHERE Codigo=@codigo"
                            Dim combd As New SqlCommand(sade, conexão)
                            combd.Parameters.AddWithValue("@codigo", If(carcod, ""))
                            combd.ExecuteNonQuery()
                        Catch ex As Exception
                            Picture1.Visible = False
                        End Try
                        Prss += 1

                        ' With 4 selected rows, the bar reads 25, 50, 75 and then 100 %.
                        Percent = (Prss * 100) / ProgBar

                        txtPercent = Percent & " %"
                        lbPercent.Text = txtPercent
                        Prog1.Value = Percent

                        Application.DoEvents()

                    Next

                    Picture1.Visible = False

                    ' A full refill follows a multi-row delete, since several rows scattered
                    ' across the grid are gone.
                    PreencherLista("Materiais", CbFornecedor.Text, CbCategoria.Text, TxtFiltro.Text, chkOcultos2.Checked)

                Else
                    conexão.Close()
                    Exit Sub
                End If
            Else

                conexão.Close()
                conexão.Open()
                Dim index As Integer = DtvMateriais.CurrentRow.Index
                Dim carcod As String = DtvMateriais.Item(0, index).Value


                ' The prompt names both the code and the description, taken from grid columns 0
                ' and 1 of the current row.
                If MsgBox("Tem certeza que deseja excluir o material " & carcod & "?  " & vbNewLine & "Descrição: " & DtvMateriais.Item(1, index).Value, vbYesNo) = DialogResult.Yes Then

                    Dim sadei As String = "DELETE FROM Materiais WHERE Codigo=@codigo"
                    Dim combed As New SqlCommand(sadei, conexão)
                    combed.Parameters.AddWithValue("@codigo", If(carcod, ""))
                    combed.ExecuteNonQuery()

                    ' Only the deleted row leaves the grid, without a refill. Its index is that of
                    ' the current row, read before the confirmation.
                    DtvMateriais.Rows.RemoveAt(index)
                Else
                    conexão.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            conexão.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Works like EditMaterial, but with vl = 2. The selected record fills the dialog except for
    ''' the code, which is left empty and editable so the copy needs a new code. Nothing is written
    ''' in this method after the dialog closes; the grid is refilled whatever the result.
    ''' </summary>
    Private Sub DuplicaMaterial()
        Dim DadosMaterialForm = New DadosMaterial()

        DadosMaterialForm.vl = 2
        DadosMaterialForm.PreencherMarcas("Marcas", DadosMaterialForm.CbMarca)

        Dim index As Integer
        Dim carcod As Object

        Dim sq1 As String
        conexão.Close()
        conexão.Open()

        '*PASSAGEM DE PARÂMETROS DO CÓDIGO SELECIONADO PARA O DADOSMATERIAL
        '#CADA PARÂMETRO É TESTADO PARA NÃO TER VALOR NULO, ISSO EVITA ERROS
        '#SE ALGUM PARÂMETRO FOR NULO ELE RECEBE UM VALOR CRIADO
        Try
            ' An empty grid has no CurrentRow, so there is nothing to copy and the method returns.
            index = DtvMateriais.CurrentRow.Index
        Catch ex As Exception
            MsgBox(ex.Message & ": Não é possível duplicar um registro vazio!")
            Exit Sub
        End Try

        ' Read as Object, so If(carcod, "") below sends an empty string when the cell holds
        ' nothing.
        carcod = DtvMateriais(0, index).Value
        sq1 = "SELECT * FROM Materiais WHERE [Codigo]=@codigo"

        Try

            Dim command As SqlCommand
            Dim reader As SqlDataReader
            command = conexão.CreateCommand()
            command.CommandText = sq1
            command.Parameters.AddWithValue("@codigo", If(carcod, ""))

            reader = command.ExecuteReader()
            ' As in EditMaterial, only the first row for the code is read.
            reader.Read()
            '0'
            DadosMaterialForm.txtCodigo.Text = ""
            '1'
            DadosMaterialForm.txtDescricao.Text = Trim(If(Not IsDBNull(reader(1)), reader(1), " "))
            '2'
            DadosMaterialForm.CbFornecedor.Text = Trim(If(Not IsDBNull(reader(2)), reader(2), " "))
            '3'
            DadosMaterialForm.iMarca = If(Not IsDBNull(reader(3)), reader(3), 0)
            '4'
            DadosMaterialForm.tipoMat = If(Not IsDBNull(reader(4)), reader(4), 0)
            '5'
            DadosMaterialForm.txtValor.Text = If(Not IsDBNull(reader(5)), reader(5), 0)
            '6'
            DadosMaterialForm.txtDesp.Text = If(Not IsDBNull(reader(6)), reader(6), 0)
            '7'
            DadosMaterialForm.txtMarkup.Text = If(Not IsDBNull(reader(7)), reader(7), 1)
            '8'
            DadosMaterialForm.txtValorFinal.Text = If(Not IsDBNull(reader(8)), reader(8), 0)

            '9'
            If Not IsDBNull(reader(9)) AndAlso reader.Item(9) = 1 Then
                DadosMaterialForm.RdUnidTotal.Checked = True
            Else
                DadosMaterialForm.RdUnidIndividual.Checked = True
            End If


            '10'
            DadosMaterialForm.txtPar1.Text = If(Not IsDBNull(reader(10)), reader(10), 0)
            '11'
            DadosMaterialForm.txtPar2.Text = If(Not IsDBNull(reader(11)), reader(11), 0)
            '12'
            DadosMaterialForm.txtPar3.Text = If(Not IsDBNull(reader(12)), reader(12), 0)
            '13'
            If Not IsDBNull(reader(13)) Then
                DadosMaterialForm.txtPar6.Text = Trim(reader(13))
            End If
            '14'
            If Not IsDBNull(reader(14)) Then
                ' Same rules as EditMaterial for the texture: it is loaded only when the file
                ' exists under dirTex, and the remove button shows only when it is.
                If IO.File.Exists(dirTex & Trim(reader(14))) Then
                    DadosMaterialForm.imgLoc = dirTex & Trim(reader(14))
                    DadosMaterialForm.LbDiret.Text = Trim(reader(14))
                    DadosMaterialForm.PicTex.Image = Image.FromFile(Replace(DadosMaterialForm.imgLoc, "\", "/"))
                    DadosMaterialForm.btnRemoveImage.Visible = True
                Else
                    DadosMaterialForm.btnRemoveImage.Visible = False
                End If
            Else
                DadosMaterialForm.btnRemoveImage.Visible = False
            End If
            '15'
            If Not IsDBNull(reader(15)) Then
                If reader(15) = 1 Then
                    DadosMaterialForm.chkVeio.Checked = True
                Else
                    DadosMaterialForm.chkVeio.Checked = False
                End If
            End If
            '16'
            If Not IsDBNull(reader(16)) Then
                DadosMaterialForm.TxtCodFornecedor.Text = Trim(reader(16))
            End If
            '18'
            If Not IsDBNull(reader(18)) Then
                DadosMaterialForm.txtPar4.Text = Trim(reader(18))
            End If
            '19'
            If Not IsDBNull(reader(19)) Then
                DadosMaterialForm.txtPar5.Text = Trim(reader(19))
            End If
            '20'
            If Not IsDBNull(reader(20)) Then
                If reader(20) = 1 Then
                    DadosMaterialForm.CheckColor.Checked = True
                Else
                    DadosMaterialForm.CheckColor.Checked = False
                End If
            End If
            '21'
            If Not IsDBNull(reader(21)) Then
                ' Restores the colour from the stored ARGB text, exactly as EditMaterial does.
                DadosMaterialForm.btnColor.BackColor = System.Drawing.Color.FromArgb(Trim(reader(21)))
            End If
            '22'
            If Not IsDBNull(reader(22)) Then
                DadosMaterialForm.txtLarguraTex.Text = reader(22)
            End If
            '23'
            If Not IsDBNull(reader(23)) Then
                DadosMaterialForm.txtAlturaTex.Text = reader(23)
            End If
            '24'
            If Not IsDBNull(reader(24)) Then
                DadosMaterialForm.txtRotaTex.Text = reader(24)
            End If

            '25'
            If Not IsDBNull(reader(25)) Then
                ' Values above the bar's Maximum are skipped here too, so the copy keeps the bar's
                ' default value.
                If reader(25) <= DadosMaterialForm.TrackBritness.Maximum Then
                    DadosMaterialForm.TrackBritness.Value = reader(25)
                End If
            End If
            '26'
            If Not IsDBNull(reader(26)) Then
                If reader(26) <= DadosMaterialForm.TrackGlossness.Maximum Then
                    DadosMaterialForm.TrackGlossness.Value = reader(26)
                End If
            End If
            '27'
            If Not IsDBNull(reader(27)) Then
                If reader(27) <= DadosMaterialForm.TrackReflection.Maximum Then
                    DadosMaterialForm.TrackReflection.Value = reader(27)
                End If
            End If
            '28'
            If Not IsDBNull(reader(28)) Then
                If reader(28) <= DadosMaterialForm.TrackTransparecy.Maximum Then
                    DadosMaterialForm.TrackTransparecy.Value = reader(28)
                End If
            End If

            ' Done before the drawing and custom fields, unlike in EditMaterial. The result is the
            ' same, because none of the later steps touch the bars.
            DadosMaterialForm.TxtBritness.Text = DadosMaterialForm.TrackBritness.Value
            DadosMaterialForm.TxtGlossness.Text = DadosMaterialForm.TrackGlossness.Value
            DadosMaterialForm.TxtReflection.Text = DadosMaterialForm.TrackReflection.Value
            DadosMaterialForm.TxtTransparecy.Text = DadosMaterialForm.TrackTransparecy.Value

            '33'

            If Not IsDBNull(reader(33)) Then
                If IO.File.Exists(dirTex & Trim(reader(33))) Then
                    DadosMaterialForm.dwgloc = dirTex & Trim(reader(33))
                    DadosMaterialForm.LbDiretDwg.Text = Trim(reader(33))
                    DadosMaterialForm.Picdwg.Image = ThumbnailReader.GetBitmap(DadosMaterialForm.dwgloc)
                    DadosMaterialForm.btnRemoveDwg.Visible = True
                Else
                    DadosMaterialForm.btnRemoveDwg.Visible = False
                End If
            Else
                DadosMaterialForm.btnRemoveDwg.Visible = False
            End If
            '34'
            If Not IsDBNull(reader(34)) Then
                DadosMaterialForm.txtPar7.Text = Trim(reader(34))
            End If
            '35'
            If Not IsDBNull(reader(35)) Then
                DadosMaterialForm.txtPar8.Text = Trim(reader(35))
            End If

            ' The aa to zz and mat1 to mat3 values carry over unchanged, so the copy starts with
            ' the same data as the original record.
            If Not IsDBNull(reader(37)) Then
                DadosMaterialForm.aa = Trim(reader(37))
            End If
            If Not IsDBNull(reader(38)) Then
                DadosMaterialForm.bb = Trim(reader(38))
            End If
            If Not IsDBNull(reader(39)) Then
                DadosMaterialForm.cc = Trim(reader(39))
            End If
            If Not IsDBNull(reader(40)) Then
                DadosMaterialForm.dd = Trim(reader(40))
            End If
            If Not IsDBNull(reader(41)) Then
                DadosMaterialForm.ee = Trim(reader(41))
            End If
            If Not IsDBNull(reader(42)) Then
                DadosMaterialForm.ff = Trim(reader(42))
            End If
            If Not IsDBNull(reader(43)) Then
                DadosMaterialForm.gg = Trim(reader(43))
            End If
            If Not IsDBNull(reader(44)) Then
                DadosMaterialForm.hh = Trim(reader(44))
            End If
            If Not IsDBNull(reader(45)) Then
                DadosMaterialForm.ii = Trim(reader(45))
            End If
            If Not IsDBNull(reader(46)) Then
                DadosMaterialForm.jj = Trim(reader(46))
            End If
            If Not IsDBNull(reader(47)) Then
                DadosMaterialForm.kk = Trim(reader(47))
            End If
            If Not IsDBNull(reader(48)) Then
                DadosMaterialForm.ll = Trim(reader(48))
            End If
            If Not IsDBNull(reader(49)) Then
                DadosMaterialForm.mm = Trim(reader(49))
            End If
            If Not IsDBNull(reader(50)) Then
                DadosMaterialForm.nn = Trim(reader(50))
            End If
            If Not IsDBNull(reader(51)) Then
                DadosMaterialForm.oo = Trim(reader(51))
            End If
            If Not IsDBNull(reader(52)) Then
                DadosMaterialForm.pp = Trim(reader(52))
            End If
            If Not IsDBNull(reader(53)) Then
                DadosMaterialForm.qq = Trim(reader(53))
            End If
            If Not IsDBNull(reader(54)) Then
                DadosMaterialForm.rr = Trim(reader(54))
            End If
            If Not IsDBNull(reader(55)) Then
                DadosMaterialForm.ss = Trim(reader(55))
            End If
            If Not IsDBNull(reader(56)) Then
                DadosMaterialForm.tt = Trim(reader(56))
            End If
            If Not IsDBNull(reader(57)) Then
                DadosMaterialForm.uu = Trim(reader(57))
            End If
            If Not IsDBNull(reader(58)) Then
                DadosMaterialForm.vv = Trim(reader(58))
            End If
            If Not IsDBNull(reader(59)) Then
                DadosMaterialForm.ww = Trim(reader(59))
            End If
            If Not IsDBNull(reader(60)) Then
                DadosMaterialForm.xx = Trim(reader(60))
            End If
            If Not IsDBNull(reader(61)) Then
                DadosMaterialForm.yy = Trim(reader(61))
            End If
            If Not IsDBNull(reader(62)) Then
                DadosMaterialForm.zz = Trim(reader(62))
            End If
            If Not IsDBNull(reader(64)) Then
                DadosMaterialForm.mat1 = Trim(reader(64))
                DadosMaterialForm.txtLink1.Text = Trim(reader(64))
            End If
            If Not IsDBNull(reader(65)) Then
                DadosMaterialForm.mat2 = Trim(reader(65))
                DadosMaterialForm.txtLink2.Text = Trim(reader(65))
            End If
            If Not IsDBNull(reader(66)) Then
                DadosMaterialForm.mat3 = Trim(reader(66))
                DadosMaterialForm.txtLink3.Text = Trim(reader(66))
            End If
            conexão.Close()

            ' The dialog opens on its second tab, as when editing.
            DadosMaterialForm.TabControl1.SelectedIndex = 1
            DadosMaterialForm.ShowDialog()

        Catch ex As Exception
            MsgBox("Erro em Editar " & ex.Message & vbNewLine & ex.ToString)
            conexão.Close()
        End Try
        ' txtCodigo is never made read-only on this path, so this only keeps the box at its
        ' default before the refill.
        DadosMaterialForm.txtCodigo.ReadOnly = False
        PreencherLista("Materiais", CbFornecedor.Text, CbCategoria.Text, TxtFiltro.Text, chkOcultos2.Checked)
    End Sub

    ''' <summary>
    ''' Centres Panel1 in the form. A form 900 wide and a panel 300 wide give Left = 450 − 150 =
    ''' 300, and the same applies to Top using heights. The results of the divisions are rounded
    ''' into the Integer Left and Top.
    ''' </summary>
    Private Sub PositionLoad()
        Panel1.Left = Me.Width / 2 - Panel1.Width / 2
        Panel1.Top = Me.Height / 2 - Panel1.Height / 2
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddMaterial()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        EditMaterial()
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ApagarMaterial()
    End Sub


    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        DuplicaMaterial()
    End Sub

    ''' <summary>
    ''' Closing the form ends this window; the connection is not closed here.
    ''' </summary>
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Close()
    End Sub

    ''' <summary>
    ''' Asks for the import type. Type 1 opens the texture importer, and type 2 shows
    ''' OpenFileDialog1, whose FileOk handler runs the file import. After either, whenever
    ''' TipoImport returns OK, the grid is refilled with the current combo selections and search
    ''' text, and the hidden-materials argument is left at its default of False.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click


        Dim Import = New TipoImport()

        Import.ShowDialog()

        If Import.DialogResult = Windows.Forms.DialogResult.OK Then

            If Import.TIPOS = 1 Then
                Dim texture = New FrmImportTextura
                texture.ShowDialog()
            ElseIf Import.TIPOS = 2 Then
                ' Description and pattern pairs: all text files, .txt, .csv, all Excel files,
                ' .xls, .xlsx.
                OpenFileDialog1.Filter = "(Text Files)|*.txt;*.csv|Txt, | *.txt|Csv, | *.csv|(Excel Files)|*.xls;*.xlsx|Xls, | *.xls|Xlsx, | *.xlsx"
                OpenFileDialog1.ShowDialog()
            End If
            PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text)

        End If

    End Sub

    ''' <summary>
    ''' Despite its name, the handler is attached to KeyUp. KeyValue 13 is Enter, so the search runs
    ''' when Enter is released rather than on each keystroke.
    ''' </summary>
    Private Sub TxtFiltro_KeyPress(sender As Object, e As KeyEventArgs) Handles TxtFiltro.KeyUp

        If e.KeyValue = 13 Then
            ' The current cell is cleared before the grid is emptied and refilled.
            DtvMateriais.CurrentCell = Nothing
            If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Changing the brand or category refills at once, but only when no fill is already running.
    ''' </summary>
    Private Sub CbFornecedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbFornecedor.SelectedIndexChanged
        If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)
    End Sub

    Private Sub CbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbCategoria.SelectedIndexChanged
        If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)
    End Sub

    ''' <summary>
    ''' Runs the import of the chosen file through FrmProcessando with Processo = 1. It then hides
    ''' this window and opens a new FrmMateriais on the same document and connection, which loads
    ''' its own data through its own timer. The handler returns only when that new window is closed.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk

        Dim ImportedProgress = New FrmProcessando With {.Processo = 1}

        ' The expression reduces to Substring(LastIndexOf(".")), the extension with its dot. For
        ' "lista.xlsx", Length is 10 and LastIndexOf is 5, so 10 − (10 − 5) = 5 and Ext is
        ' ".xlsx".
        Dim Ext As String = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf("."))))

        ' LCase lets ".XLS" and ".Xlsx" count as Excel (1). Every other extension, including .txt
        ' and .csv, gives 2.
        ImportedProgress.tipoarq = If(LCase(Ext) = ".xls" Or LCase(Ext) = ".xlsx", 1, 2)
        ImportedProgress.nomearq = OpenFileDialog1.FileName

        ImportedProgress.ShowDialog()

        Me.Hide()

        Dim lista = New FrmMateriais(doc, conexão)
        conexão.Close()
        lista.ShowDialog()

    End Sub

    ''' <summary>
    ''' Stopping the timer first makes this a one-time load. dirTex is set before anything else,
    ''' because EditMaterial and DuplicaMaterial build image and drawing paths from it. The combos
    ''' are filled before PreencherLista, because it receives their SelectedItem.ToString, which the
    ''' combo fill sets to "SEM FILTRO". flagSelect is still False at this point, so the selection
    ''' changes made while the combos fill do not start a fill of their own.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Timer1.Stop()
        Timer1.Enabled = False
        ' The progress panel is shown at once, so the window shows activity while the combos load.
        Panel1.Visible = True
        dirTex = GetConfig("dirtex")
        PreencherMarcas("Marcas", CbFornecedor)
        PreencherTipos("categorias", CbCategoria)
        PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)

    End Sub

    ''' <summary>
    ''' Grid column 6 holds each row's Enable value. A click on its header (RowIndex −1) flips the
    ''' value in every row, and a click on a cell flips only that row, 0 to 1 or 1 to 0. Only the
    ''' grid changes, but btnOpc_Click reads this column to choose between hiding and showing, so
    ''' flipping a row here reverses what btnOpc_Click will write for it.
    ''' </summary>
    Private Sub DtvMateriais_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvMateriais.CellClick

        If e.ColumnIndex = 6 And e.RowIndex = -1 Then

            For Each DGV As DataGridViewRow In DtvMateriais.Rows
                ' PreencherLista stores the strings "0" or "1". The comparison with 0 converts
                ' them, and each flip stores an Integer in their place.
                If DGV.Cells(6).Value = 0 Then
                    DGV.Cells(6).Value = 1
                Else
                    DGV.Cells(6).Value = 0
                End If
            Next

        End If

        If e.ColumnIndex = 6 And e.RowIndex >= 0 Then

            If DtvMateriais.Item(6, e.RowIndex).Value = 0 Then
                DtvMateriais.Item(6, e.RowIndex).Value = 1
            Else
                DtvMateriais.Item(6, e.RowIndex).Value = 0
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies a price change from FrmPrecos to every row now in the grid, that is, the filtered
    ''' list, after a confirmation, with one UPDATE per code. TipoVal chooses the formula, and
    ''' Markup and Desp are overwritten too for each row when their boxes are checked. The grid is
    ''' then refilled without hidden materials.
    ''' </summary>
    Private Sub btnPrecos_Click(sender As Object, e As EventArgs) Handles btnPrecos.Click

        Prog1.Value = 0
        Prss = 0
        Percent = 0
        ProgBar = 0

        Dim frmprec = New FrmPrecos()
        Dim numer As Integer

        frmprec.ShowDialog()

        If frmprec.DialogResult = Windows.Forms.DialogResult.OK Then

            ' Decimal commas become points, so "12,5" becomes "12.5", which Decimal.Parse with the
            ' invariant culture reads as 12.5.
            Dim Str11 As String = frmprec.txtValor.Text.Replace(",", ".")
            Dim Str12 As String = frmprec.txtGanho.Text.Replace(",", ".")
            Dim Str13 As String = frmprec.txtDesp.Text.Replace(",", ".")

            Dim bolmarkup As Boolean = frmprec.ChkGanho.Checked
            Dim boldesp As Boolean = frmprec.ChkDesp.Checked

            numer = frmprec.TipoVal

            Dim num = MsgBox("Os valores dos materiais filtrados nesta tabela serão alterados. Deseja continuar?", vbYesNo)

            If num = vbYes Then

                ' Every row currently in the grid is updated, not just the selected ones, so the
                ' filter in force decides which materials change.
                ProgBar = DtvMateriais.Rows.Count
                Panel1.Visible = True

                For t = 0 To DtvMateriais.Rows.Count - 1

                    Dim cod1 As String = LTrim(RTrim(DtvMateriais(0, t).Value))
                    Dim strbanco As String = Nothing
                    ' With Preco 200 and @valor 10: case 0 adds the amount, giving 210; case 1
                    ' adds 10 percent, 200 + 200 × (10 / 100.0) = 220; case 2 sets the price to
                    ' 10. The 100.0 keeps the percentage division decimal in SQL.
                    Select Case numer
                        Case 0
                            strbanco = "UPDATE Materiais SET [Preco]=[Preco]+@valor WHERE [Codigo]=@codigo "
                        Case 1
                            strbanco = "UPDATE Materiais SET [Preco]=[Preco]+([Preco] * (@valor / 100.0)) WHERE [Codigo]=@codigo "
                        Case 2
                            strbanco = "UPDATE Materiais SET [Preco]=@valor WHERE [Codigo]=@codigo "
                    End Select
                    conexão.Close()
                    conexão.Open()
                    Dim command As New SqlCommand(strbanco, conexão)
                    ' Cases 0 and 1 send a Decimal, so the arithmetic runs in SQL on numbers. Case
                    ' 2 sends the text unchanged as the new price.
                    command.Parameters.AddWithValue("@valor", If(numer = 2, CObj(Str11), Decimal.Parse(Str11, Globalization.CultureInfo.InvariantCulture)))
                    command.Parameters.AddWithValue("@codigo", cod1)
                    Dim searo As Integer = command.ExecuteNonQuery()

                    Dim strbanco2 As String = Nothing

                    ' The markup and expense values are written as the text typed in FrmPrecos,
                    ' with commas already turned into points.
                    If bolmarkup = True Then
                        conexão.Close()
                        conexão.Open()
                        strbanco2 = "UPDATE Materiais SET Markup = @valor WHERE Codigo = @codigo "
                        Dim command2 As New SqlCommand(strbanco2, conexão)
                        command2.Parameters.AddWithValue("@valor", Str12)
                        command2.Parameters.AddWithValue("@codigo", cod1)
                        command2.ExecuteNonQuery()
                    End If

                    If boldesp = True Then
                        conexão.Close()
                        conexão.Open()
                        strbanco2 = "UPDATE Materiais SET Desp = @valor WHERE Codigo = @codigo "
                        Dim command2 As New SqlCommand(strbanco2, conexão)
                        command2.Parameters.AddWithValue("@valor", Str13)
                        command2.Parameters.AddWithValue("@codigo", cod1)
                        command2.ExecuteNonQuery()
                    End If

                    conexão.Close()

                    Prss += 1

                    ' The progress total is the number of grid rows, which is at least 1 whenever
                    ' this loop body runs.
                    Percent = (Prss * 100) / ProgBar

                    txtPercent = Percent & " %"
                    lbPercent.Text = txtPercent
                    Prog1.Value = Percent

                    Application.DoEvents()

                Next
                Panel1.Visible = False

                ' False is passed for hidden materials instead of the checkbox value, so hidden
                ' rows leave the refreshed list even when chkOcultos2 is checked.
                If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, False)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides or shows materials by writing Enable. Each row gets 1 when its grid column 6 is 0, and
    ''' 0 otherwise, so in a mixed selection each row swaps its state. More than one selected row
    ''' goes through a progress loop and a refill. Otherwise the current row is toggled after a
    ''' prompt that names the action, and the row is removed from the grid without a refill.
    ''' </summary>
    Private Sub btnOpc_Click(sender As Object, e As EventArgs) Handles btnOpc.Click

        Try
            Prog1.Value = 0
            Prss = 0
            Percent = 0
            ProgBar = 0

            If DtvMateriais.SelectedRows.Count > 1 Then

                Dim YF As DataGridViewRow

                conexão.Close()
                conexão.Open()
                Dim index As Integer = DtvMateriais.CurrentRow.Index

                If MsgBox("Este processo ocultará todos os materiais selecionados que estiverem habilitados, e reexibirá todos os materiais selecionados que estiverem desabilitados." & vbNewLine & "Tem certeza que deseja continuar?  ", vbYesNo) = DialogResult.Yes Then

                    ProgBar = DtvMateriais.SelectedRows.Count

                    Panel1.Visible = True

                    For Each YF In DtvMateriais.SelectedRows

                        Try
                            Dim carcod As String = YF.Cells(0).Value
                            ' The new Enable value is the opposite of the row's grid value, as the
                            ' prompt above describes to the user.
                            Dim sadecodext As Integer = If(YF.Cells(6).Value = 0, 1, 0)
                            Dim strbanco As String = "UPDATE Materiais SET Enable = @enable WHERE Codigo = @codigo "
                            Dim command As New SqlCommand(strbanco, conexão)
                            command.Parameters.AddWithValue("@enable", CStr(sadecodext))
                            command.Parameters.AddWithValue("@codigo", If(carcod, ""))
                            Dim searo As Integer = command.ExecuteNonQuery()
                        Catch ex As Exception
                            ' A failed update skips that row; progress still advances and the loop
                            ' goes on.
                            Picture1.Visible = False
                        End Try
                        Prss += 1

                        Percent = (Prss * 100) / ProgBar

                        txtPercent = Percent & " %"
                        lbPercent.Text = txtPercent
                        Prog1.Value = Percent

                        Application.DoEvents()

                    Next

                    Panel1.Visible = False

                    If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)

                Else
                    conexão.Close()
                    Exit Sub
                End If
            Else

                conexão.Close()
                conexão.Open()
                Dim index As Integer = DtvMateriais.CurrentRow.Index
                ' The code is trimmed here and compared with LTRIM(RTRIM(Codigo)) in SQL, so
                ' stored codes with surrounding spaces still match. The multi-row path compares
                ' the raw cell value instead.
                Dim carcod As String = LTrim(RTrim(DtvMateriais.Item(0, index).Value))
                Dim sadecodext As Integer = If(DtvMateriais.Item(6, index).Value = 0, 1, 0)
                Dim SadeText As String = Nothing
                ' sadecodext 1 means a visible material is about to be hidden, so the prompt says
                ' ocultar; 0 gives desocultar.
                If sadecodext = 1 Then
                    SadeText = "Tem certeza que deseja ocultar o material " & carcod & "?  " & vbNewLine & "Descrição: " & DtvMateriais.Item(1, index).Value
                Else
                    SadeText = "Tem certeza que deseja desocultar o material " & carcod & "?  " & vbNewLine & "Descrição: " & DtvMateriais.Item(1, index).Value
                End If

                If MsgBox(SadeText, vbYesNo) = DialogResult.Yes Then

                    Dim strbanco As String = "UPDATE Materiais SET Enable = @enable WHERE LTRIM(RTRIM(Codigo)) =@codigo"
                    Dim command As New SqlCommand(strbanco, conexão)
                    command.Parameters.AddWithValue("@enable", CStr(sadecodext))
                    command.Parameters.AddWithValue("@codigo", carcod)
                    Dim searo As Integer = command.ExecuteNonQuery()

                    ' The row leaves the grid in both directions. A newly hidden material
                    ' disappears, and a re-shown one drops out of the grid until the next refill
                    ' shows it again.
                    DtvMateriais.Rows.RemoveAt(index)
                Else
                    conexão.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            conexão.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Toggling the hidden-materials option refills the list with or without the rows whose Enable
    ''' is 1.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkOcultos2.CheckedChanged

        If flagSelect = True Then PreencherLista("Materiais", CbFornecedor.SelectedItem.ToString, CbCategoria.SelectedItem.ToString, TxtFiltro.Text, chkOcultos2.Checked)

    End Sub

    ''' <summary>
    ''' F12 runs the code cleanup and F11 opens the brand manager. KeyPreview, set on Load, delivers
    ''' both keys here whichever control has focus.
    ''' </summary>
    Private Sub FrmMateriais_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp


        ' F12 rewrites every material code without line feeds and outer spaces, so "MDF18" & vbLf
        ' & " " becomes "MDF18". The same cleanup then runs over the references in column 1 of
        ' OutrosEscolhidosTabelas and in Pecas columns 6 and 13 to 18. The grid stays hidden and
        ' flagSelect False until all three stages end.
        If e.KeyData = Keys.F12 Then

            'Correção de Códigos de Materiais
            If MsgBox("Corrigir problemas com códigos dos materiais? ", vbYesNo + vbQuestion) = vbYes Then

                Prog1.Value = 0
                DtvMateriais.Visible = False
                Panel1.Visible = True

                flagSelect = False
                Prss = 0
                Percent = 0
                ProgBar = 0

                conexão.Close()
                conexão.Open()


                ' The row count of the first stage's data set is its progress total.
                ProgBar = MateriaisDS.Tables("Materiais").Rows.Count

                ' Holds the original codes whose update failed. The later stages check each
                ' reference against it before rewriting, ignoring letter case.
                Dim falhos As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each YC In MateriaisDS.Tables("Materiais").Rows
                    ' A failing update (e.g. the cleaned code already exists) is shown, and the references
                    ' to that code in the other tables are left as they are.
                    Try
                        Dim sqlup As String = "UPDATE Materiais SET Codigo=@novo WHERE Codigo=@antigo"
                        Dim combup As New SqlCommand(sqlup, conexão)
                        ' Codes that are already clean are rewritten with the same value, so every
                        ' row runs the same statement.
                        combup.Parameters.AddWithValue("@novo", Trim(YC(0).ToString.Replace(vbLf, "")))
                        combup.Parameters.AddWithValue("@antigo", YC(0).ToString)
                        combup.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(YC(0).ToString & vbCrLf & ex.Message, vbCritical)
                        falhos.Add(YC(0).ToString)

                    End Try

                    Prss += 1

                    Percent = (Prss * 100) / ProgBar

                    txtPercent = Percent & " %...." & Trim(YC(0).ToString.Replace(vbLf, ""))

                    lbPercent.Text = txtPercent
                    Prog1.Value = Percent

                    Application.DoEvents()

                Next

                ' The counters are reset so the second stage's bar starts again at 0.
                Prog1.Value = 0
                Prss = 0
                Percent = 0
                ProgBar = 0

                ProgBar = OutrosEscolhidosTabelasDS.Tables("OutrosEscolhidosTabelas").Rows.Count

                For Each YC In OutrosEscolhidosTabelasDS.Tables("OutrosEscolhidosTabelas").Rows
                    Try
                        ' Exit Try jumps past End Try, so a skipped row still counts toward
                        ' progress. Update errors in this stage are discarded.
                        If falhos.Contains(YC(1).ToString) Then Exit Try
                        Dim sqlup As String = "UPDATE OutrosEscolhidosTabelas SET Codigo=@novo WHERE Codigo=@antigo"
                        Dim combup As New SqlCommand(sqlup, conexão)
                        combup.Parameters.AddWithValue("@novo", Trim(YC(1).ToString.Replace(vbLf, "")))
                        combup.Parameters.AddWithValue("@antigo", YC(1).ToString)
                        combup.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Prss += 1

                    Percent = (Prss * 100) / ProgBar

                    txtPercent = Percent & " %...." & Trim(YC(1).ToString.Replace(vbLf, ""))

                    lbPercent.Text = txtPercent
                    Prog1.Value = Percent

                    Application.DoEvents()

                Next


                Prog1.Value = 0
                Prss = 0
                Percent = 0
                ProgBar = 0

                ' The third stage's total is the number of Pecas rows. Each row issues up to six
                ' updates but advances the bar once.
                ProgBar = PecasDS.Tables("Pecas").Rows.Count

                ' The same cleanup is applied to every Pecas column that stores a material code.
                ' Those references then still match the codes in Materiais, as those of a code whose
                ' Materiais update failed are left as they are.
                For Each YC In PecasDS.Tables("Pecas").Rows
                    Try
                        If falhos.Contains(YC(6).ToString) Then Exit Try
                        Dim sqlup As String = "UPDATE Pecas SET Material=@novo WHERE Material=@antigo"
                        Dim combup As New SqlCommand(sqlup, conexão)
                        combup.Parameters.AddWithValue("@novo", Trim(YC(6).ToString.Replace(vbLf, "")))
                        combup.Parameters.AddWithValue("@antigo", YC(6).ToString)
                        combup.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(13).ToString) Then Exit Try
                        Dim sqlup1 As String = "UPDATE Pecas SET RevestimentoExt=@novo WHERE RevestimentoExt=@antigo"
                        Dim combup1 As New SqlCommand(sqlup1, conexão)
                        combup1.Parameters.AddWithValue("@novo", Trim(YC(13).ToString.Replace(vbLf, "")))
                        combup1.Parameters.AddWithValue("@antigo", YC(13).ToString)
                        combup1.ExecuteNonQuery()
                    Catch ex1 As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(14).ToString) Then Exit Try
                        Dim sqlup2 As String = "UPDATE Pecas SET RevestimentoInt=@novo WHERE RevestimentoInt=@antigo"
                        Dim combu2 As New SqlCommand(sqlup2, conexão)
                        combu2.Parameters.AddWithValue("@novo", Trim(YC(14).ToString.Replace(vbLf, "")))
                        combu2.Parameters.AddWithValue("@antigo", YC(14).ToString)
                        combu2.ExecuteNonQuery()
                    Catch ex2 As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(15).ToString) Then Exit Try
                        Dim sqlup3 As String = "UPDATE Pecas SET FitaEsq=@novo WHERE FitaEsq=@antigo"
                        Dim combup3 As New SqlCommand(sqlup3, conexão)
                        combup3.Parameters.AddWithValue("@novo", Trim(YC(15).ToString.Replace(vbLf, "")))
                        combup3.Parameters.AddWithValue("@antigo", YC(15).ToString)
                        combup3.ExecuteNonQuery()
                    Catch ex3 As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(16).ToString) Then Exit Try
                        Dim sqlup4 As String = "UPDATE Pecas SET FitaAcima=@novo WHERE FitaAcima=@antigo"
                        Dim combup4 As New SqlCommand(sqlup4, conexão)
                        combup4.Parameters.AddWithValue("@novo", Trim(YC(16).ToString.Replace(vbLf, "")))
                        combup4.Parameters.AddWithValue("@antigo", YC(16).ToString)
                        combup4.ExecuteNonQuery()
                    Catch ex4 As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(17).ToString) Then Exit Try
                        Dim sqlup5 As String = "UPDATE Pecas SET FitaDir=@novo WHERE FitaDir=@antigo"
                        Dim combup5 As New SqlCommand(sqlup5, conexão)
                        combup5.Parameters.AddWithValue("@novo", Trim(YC(17).ToString.Replace(vbLf, "")))
                        combup5.Parameters.AddWithValue("@antigo", YC(17).ToString)
                        combup5.ExecuteNonQuery()
                    Catch ex5 As Exception

                    End Try
                    Try
                        If falhos.Contains(YC(18).ToString) Then Exit Try
                        Dim sqlup6 As String = "UPDATE Pecas SET FitaAbaixo=@novo WHERE FitaAbaixo=@antigo"
                        Dim combup6 As New SqlCommand(sqlup6, conexão)
                        combup6.Parameters.AddWithValue("@novo", Trim(YC(18).ToString.Replace(vbLf, "")))
                        combup6.Parameters.AddWithValue("@antigo", YC(18).ToString)
                        combup6.ExecuteNonQuery()
                    Catch ex6 As Exception

                    End Try

                    Prss += 1

                    Percent = (Prss * 100) / ProgBar

                    ' The progress text shows column 1 of the Pecas row, not one of the code
                    ' columns being cleaned.
                    txtPercent = Percent & " %...." & Trim(YC(1).ToString.Replace(vbLf, ""))

                    lbPercent.Text = txtPercent
                    Prog1.Value = Percent

                    Application.DoEvents()

                Next

                ' The grid shows the list as it was before the cleanup; it is rebuilt on the next
                ' refill.
                conexão.Close()
                DtvMateriais.Visible = True
                Panel1.Visible = False

                flagSelect = True

            End If

        End If

        ' Opens the brand manager, then reloads the brand combo, so new or renamed brands appear
        ' in the filter.
        If e.KeyData = Keys.F11 Then 'Gerenciar Marcas
            Dim frmmar = New FrmMarcas
            frmmar.ShowDialog()
            PreencherMarcas("Marcas", CbFornecedor)
        End If

    End Sub

    ''' <summary>
    ''' Writes the full Materiais record of every row now in the grid to a semicolon-separated file
    ''' in the system's default ANSI encoding, one line per material, each field trimmed, in the
    ''' table's column order. A code that is no longer found writes no line but still counts toward
    ''' progress. On any error the file and connection are closed, the panel hidden and the message
    ''' shown, and the lines already written stay in the file.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click


        Prog1.Value = 0
        Prss = 0
        Percent = 0
        ProgBar = 0
        Dim OUTFILE As IO.StreamWriter = Nothing
        Dim dtbc As String

        Try

            SaveFileDialog1.Title = "Exportar Materiais"
            SaveFileDialog1.FileName = "Materiais.csv"
            SaveFileDialog1.Filter = "CSV Files (*.csv)|*.csv|Text Files (*.txt)|*.txt"

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

                ' False overwrites an existing file instead of appending to it.
                OUTFILE = New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Default)

                ProgBar = DtvMateriais.Rows.Count
                Panel1.Visible = True

                conexão.Close()
                conexão.Open()

                For t = 0 To DtvMateriais.Rows.Count - 1

                    Dim codigo As String = LTrim(RTrim(DtvMateriais(0, t).Value))
                    Dim strgexp As String = "SELECT * FROM Materiais WHERE Codigo = @codigo"
                    Dim commdire As New SqlCommand(strgexp, conexão)
                    commdire.Parameters.AddWithValue("@codigo", codigo)
                    ' Each reader is closed before the next code is queried, because the
                    ' connection carries only one open reader at a time.
                    Dim dra13 As SqlDataReader = commdire.ExecuteReader()

                    If dra13.Read() Then

                        ' ToString turns a null field into an empty string, so a null shows as two
                        ' adjacent semicolons.
                        dtbc = Trim(dra13.Item(0).ToString) & ";" &
                              Trim(dra13.Item(1).ToString) & ";" &
                              Trim(dra13.Item(2).ToString) & ";" &
                              Trim(dra13.Item(3).ToString) & ";" &
                              Trim(dra13.Item(4).ToString) & ";" &
                              Trim(dra13.Item(5).ToString) & ";" &
                              Trim(dra13.Item(6).ToString) & ";" &
                              Trim(dra13.Item(7).ToString) & ";" &
                              Trim(dra13.Item(8).ToString) & ";" &
                              Trim(dra13.Item(9).ToString) & ";" &
                              Trim(dra13.Item(10).ToString) & ";" &
                              Trim(dra13.Item(11).ToString) & ";" &
                              Trim(dra13.Item(12).ToString) & ";" &
                              Trim(dra13.Item(13).ToString) & ";" &
                              Trim(dra13.Item(14).ToString) & ";" &
                              Trim(dra13.Item(15).ToString) & ";" &
                              Trim(dra13.Item(16).ToString) & ";" &
                              Trim(dra13.Item(17).ToString) & ";" &
                              Trim(dra13.Item(18).ToString) & ";" &
                              Trim(dra13.Item(19).ToString) & ";" &
                              Trim(dra13.Item(20).ToString) & ";" &
                              Trim(dra13.Item(21).ToString) & ";" &
                              Trim(dra13.Item(22).ToString) & ";" &
                              Trim(dra13.Item(23).ToString) & ";" &
                              Trim(dra13.Item(24).ToString) & ";" &
                              Trim(dra13.Item(25).ToString) & ";" &
                              Trim(dra13.Item(26).ToString) & ";" &
                              Trim(dra13.Item(27).ToString) & ";" &
                              Trim(dra13.Item(28).ToString) & ";" &
                              Trim(dra13.Item(29).ToString) & ";" &
                              Trim(dra13.Item(30).ToString) & ";" &
                              Trim(dra13.Item(31).ToString) & ";" &
                              Trim(dra13.Item(32).ToString) & ";" &
                              Trim(dra13.Item(33).ToString) & ";" &
                              Trim(dra13.Item(34).ToString) & ";" &
                              Trim(dra13.Item(35).ToString) & ";" &
                              Trim(dra13.Item(36).ToString) & ";" &
                              Trim(dra13.Item(37).ToString) & ";" &
                              Trim(dra13.Item(38).ToString) & ";" &
                              Trim(dra13.Item(39).ToString) & ";" &
                              Trim(dra13.Item(40).ToString) & ";" &
                              Trim(dra13.Item(41).ToString) & ";" &
                              Trim(dra13.Item(42).ToString) & ";" &
                              Trim(dra13.Item(43).ToString) & ";" &
                              Trim(dra13.Item(44).ToString) & ";" &
                              Trim(dra13.Item(45).ToString) & ";" &
                              Trim(dra13.Item(46).ToString) & ";" &
                              Trim(dra13.Item(47).ToString) & ";" &
                              Trim(dra13.Item(48).ToString) & ";" &
                              Trim(dra13.Item(49).ToString) & ";" &
                              Trim(dra13.Item(50).ToString) & ";" &
                              Trim(dra13.Item(51).ToString) & ";" &
                              Trim(dra13.Item(52).ToString) & ";" &
                              Trim(dra13.Item(53).ToString) & ";" &
                              Trim(dra13.Item(54).ToString) & ";" &
                              Trim(dra13.Item(55).ToString) & ";" &
                              Trim(dra13.Item(56).ToString) & ";" &
                              Trim(dra13.Item(57).ToString) & ";" &
                              Trim(dra13.Item(58).ToString) & ";" &
                              Trim(dra13.Item(59).ToString) & ";" &
                              Trim(dra13.Item(60).ToString) & ";" &
                              Trim(dra13.Item(61).ToString) & ";" &
                              Trim(dra13.Item(62).ToString) & ";" &
                              Trim(dra13.Item(63).ToString) & ";" &
                              Trim(dra13.Item(64).ToString) & ";" &
                              Trim(dra13.Item(65).ToString) & ";" &
                              Trim(dra13.Item(66).ToString) & ";" &
                              Trim(dra13.Item(67).ToString) & ""

                        OUTFILE.WriteLine(dtbc)


                    End If
                    dra13.Close()
                    commdire.Dispose()

                    Prss += 1

                    Percent = (Prss * 100) / ProgBar

                    txtPercent = Percent & " %"
                    lbPercent.Text = txtPercent
                    Prog1.Value = Percent

                    Application.DoEvents()
                Next
                OUTFILE.Close()
                conexão.Close()
                Panel1.Visible = False
            End If
        Catch Ex As Exception
            conexão.Close()

            If Not IsNothing(OUTFILE) Then
                OUTFILE.Close()
            End If
            Panel1.Visible = False
            MsgBox(Ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the relations window modally; the grid is not refilled afterwards.
    ''' </summary>
    Private Sub btnRelacoes_Click(sender As Object, e As EventArgs) Handles btnRelacoes.Click
        Dim frml = New FrmRelacoes()
        frml.ShowDialog()

    End Sub

    ''' <summary>
    ''' Resize and SizeChanged both re-centre the progress panel, so it stays in the middle of the
    ''' form whatever its size.
    ''' </summary>
    Private Sub FrmMateriais_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        PositionLoad()

    End Sub

    Private Sub FrmMateriais_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged

        PositionLoad()

    End Sub

#End Region

End Class
