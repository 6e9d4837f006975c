' Edits one record of other items in a SQL Server database: an Outros row with description, price,
' group, subgroup, account, texture path, type and brand, plus an OutrosFuracao row holding
' fifteen measures A to O for the same code. The tr field chooses what Save does. With tr = 1 it
' updates Outros and then updates or inserts the measures row. With tr = 2 it inserts both rows,
' and any other value writes nothing. The radio buttons pick an item type: their change handlers
' call Selecionar to store the code in tela and FrmTela to show the matching drawing, and
' counttela pages between two drawings. All queries share the one connection conexão, which
' AbreConexao reopens before saving.
Imports System.Data.SqlClient

Public Class frmDadosOutros
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\ORCAMENTO\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Connection shared by load, save and exit. SqlDataAdapter.Fill opens and closes it by itself
    ''' when it is closed, but the save commands need AbreConexao to open it first.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    ''' <summary>
    ''' btnSalvar treats 1 as update-and-upsert-measures and 2 as insert-both. Any other value
    ''' closes the form without writing. Load pre-selects the first type only when this is 0.
    ''' </summary>
    Public tr As Integer = 0 '0 inclusao ; 1 alteração ; 2 - Exclusao
    ''' <summary>
    ''' Type code 0 to 7 set by Selecionar from the checked radio button. It is saved as the Tipo
    ''' column, as a string, in both tables, and is passed to FrmTela.
    ''' </summary>
    Public tela As Integer = 0
    Public diret As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' The application directory path has no trailing separator, so the folder name is wrapped in
    ''' backslashes on both sides. Every button image and drawing is looked up here.
    ''' </summary>
    Public xres As String = diret + "\xres\"
    ''' <summary>
    ''' PictureBox1_Click sets this to 0 and passes it to BuscaArquivo, which configures the file
    ''' dialog only for 0.
    ''' </summary>
    Public flagfile As Integer
    ''' <summary>
    ''' Drawing page, kept within 0 and 1 by btnAnte and btnProx. It is not reset when the type
    ''' changes. On type 2 page 1, switching to type 4 therefore shows rafix.png rather than
    ''' minifix.png.
    ''' </summary>
    Public counttela As Integer = 0
    ''' <summary>
    ''' Texture image path. PictureBox1_Click fills it, Save writes it to Textura ("" when Nothing),
    ''' and Load shows it when the file exists.
    ''' </summary>
    Public imgloc As String
    Public dwgloc As String

    ''' <summary>
    ''' Empty; frmOutros_Load handles the same Load event and does the work.
    ''' </summary>
    Private Sub frmDadosOutros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Order matters here. Button images come first, then the brand list and the default type,
    ''' whose CheckedChanged sets tela and the drawing. Blank measures become 0 before the user
    ''' types, and last the texture preview is chosen.
    ''' </summary>
    Public Sub frmOutros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ActiveControl = txtCodigo
        txtCodigo.Focus()

        ' Loads the pictures on the type radio buttons before any of them is checked below.
        CarrImgs()

        ' The brand list: the names (column 1) of Marcas, after the item's own brand if the caller
        ' put it there; Marca stores the name chosen.
        Try
            Dim marcas As New DataSet
            ' conexão is closed at this point, so Fill opens it for the query and closes it again
            ' afterwards.
            Dim sdam As New SqlDataAdapter(New SqlCommand("SELECT * FROM dbo.Marcas", conexão))
            sdam.Fill(marcas, "Marcas")
            For Each marca As DataRow In marcas.Tables("Marcas").Rows
                ' Items.Contains uses exact string equality. A brand differing only in letter case
                ' from an existing entry is therefore added as a second item.
                If Not ComboBox1.Items.Contains(Trim(marca(1).ToString)) Then ComboBox1.Items.Add(Trim(marca(1).ToString))
            Next
        Catch ex As Exception
            ' On failure the message is shown and loading continues with whatever brands were
            ' already added.
            MsgBox(ex.Message)
        End Try

        If tr = 0 Then
            ' Checking the first type raises its CheckedChanged handler, which sets tela to 0,
            ' hides the measures group and shows the Dwg fields.
            rdAcessorio.Checked = True
        End If

        ' Fills every blank measure box with 0 so the Double conversions in the update path have
        ' text to convert.
        ZeraCampos()

        ' When imgloc is Nothing, File.Exists returns False, so a new item falls through to the
        ' default especial.png picture.
        If IO.File.Exists(imgloc) Then
            ' Backslashes are swapped for forward slashes before loading; Windows accepts both
            ' separators in a file path.
            PictureBox1.Image = Image.FromFile(Replace(imgloc, "\", "/"))
        Else
            If IO.File.Exists(My.Application.Info.DirectoryPath + "\xres\especial.png") Then
                PictureBox1.Image = Image.FromFile(Replace(My.Application.Info.DirectoryPath + "\xres\especial.png", "\", "/"))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the form to the database according to tr and then closes the form. The only case that
    ''' leaves it open is tr = 2 with a blank code. Any exception shows its message, closes the
    ''' connection and closes the form.
    ''' </summary>
    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        ' If the open fails, only a message appears. The first ExecuteNonQuery then throws, and
        ' the Catch below closes the form.
        AbreConexao()
        Try
            If tr = 1 Then
                Dim strUpdate As String
                strUpdate = "UPDATE dbo.Outros SET " + _
               "Descricao = @Descricao" & _
               ",  Preco = @Preco" & _
               ", Grupo = @Grupo" & _
               ", SubGrupo = @SubGrupo" & _
               ", PlContas = @PlContas" & _
               ", Textura = @Textura" & _
               ", Tipo = @Tipo" & _
               ", Marca = @Marca" & _
               ", Dwg = @Dwg" & _
               " WHERE Codigo = @Codigo"
                Dim Comando As New SqlClient.SqlCommand(strUpdate, conexão)
                Comando.Parameters.AddWithValue("@Descricao", txtDescricao.Text)
                ' The price box accepts a comma as decimal mark, so "12,50" is sent as "12.50".
                Comando.Parameters.AddWithValue("@Preco", If(Replace(txtPreco.Text, ",", "."), ""))
                Comando.Parameters.AddWithValue("@Grupo", txtGrupo.Text)
                Comando.Parameters.AddWithValue("@SubGrupo", txtSubGrupo.Text)
                Comando.Parameters.AddWithValue("@PlContas", txtContas.Text)
                ' Textura gets "" when no image was ever chosen, since imgloc is then Nothing.
                Comando.Parameters.AddWithValue("@Textura", If(imgloc, ""))
                Comando.Parameters.AddWithValue("@Tipo", CStr(tela))
                Comando.Parameters.AddWithValue("@Marca", ComboBox1.Text)
                Comando.Parameters.AddWithValue("@Dwg", txtDwg.Text)
                ' The WHERE clause uses the code box text as typed, without trimming.
                Comando.Parameters.AddWithValue("@Codigo", txtCodigo.Text)
                ' The affected-row count is not used. A code with no Outros row changes nothing
                ' here, but the measures step below still runs and may insert a measures row.
                Dim intAffectedRows As Integer = Comando.ExecuteNonQuery

                Dim Codigo As String = txtCodigo.Text
                Dim tipo As Integer = tela
                ' Each box is converted to Double using the current culture, then written back
                ' with CStr and a comma-to-dot swap. Under a comma-decimal culture, "012,50"
                ' becomes 12.5 and is sent as "12.5". Blank boxes are first refilled with 0 by
                ' ZeraCampos so that every box can convert.
                ZeraCampos()
                Dim a As Double = Me.txtA.Text
                Dim b As Double = Me.txtB.Text
                Dim c As Double = Me.txtC.Text
                Dim d As Double = Me.txtD.Text
                Dim e1 As Double = Me.txtE.Text
                Dim f As Double = Me.txtF.Text
                Dim g As Double = Me.txtG.Text
                Dim h As Double = Me.txtH.Text
                Dim i As Double = Me.txtI.Text
                Dim j As Double = Me.txtJ.Text
                Dim k As Double = Me.txtK.Text
                Dim l As Double = Me.txtL.Text
                Dim m As Double = Me.txtM.Text
                Dim n As Double = Me.txtN.Text
                Dim o As Double = Me.txtO.Text

                Dim sdat As SqlDataAdapter
                Dim recorfur As DataRow
                ' The whole measures table is read so its rows can be scanned in code for this
                ' item's code. Fill leaves the already open connection open for the commands that
                ' follow.
                Dim strselect As String = "SELECT * FROM dbo.OutrosFuracao"
                Dim comando2 As New SqlCommand(strselect, conexão)
                Dim Ds1 As New DataSet
                sdat = New SqlDataAdapter(comando2)
                sdat.Fill(Ds1, "OutrosFuracao")

                For Each recorfur In Ds1.Tables("OutrosFuracao").Rows
                    ' Both sides are trimmed before comparing, so a stored "AB12 " matches a typed
                    ' "AB12".
                    If LTrim(RTrim(recorfur(0).ToString)) = LTrim(RTrim(Codigo)) Then
                        Dim strUpdate2 As String = "UPDATE  dbo.OutrosFuracao " & _
                        " SET Tipo = @Tipo" & _
                        ",  A = @A" & _
                               ", B = @B" & _
                               ", C = @C" & _
                               ", D = @D" & _
                               ", E = @E" & _
                               ", F = @F" & _
                               ", G = @G" & _
                               ", H = @H" & _
                               ", I = @I" & _
                               ", J = @J" & _
                               ", K = @K" & _
                               ", L = @L" & _
                               ", M = @M" & _
                               ", N = @N" & _
                               ", O = @O" & _
                               " WHERE Codigo = @Codigo"

                        Dim comando3 As New SqlClient.SqlCommand(strUpdate2, conexão)
                        ' Tipo is refreshed as well, so changing the item's type also changes it
                        ' in the measures row.
                        comando3.Parameters.AddWithValue("@Tipo", CStr(tela))
                        comando3.Parameters.AddWithValue("@A", Replace(CStr(a), ",", "."))
                        comando3.Parameters.AddWithValue("@B", Replace(CStr(b), ",", "."))
                        comando3.Parameters.AddWithValue("@C", Replace(CStr(c), ",", "."))
                        comando3.Parameters.AddWithValue("@D", Replace(CStr(d), ",", "."))
                        comando3.Parameters.AddWithValue("@E", Replace(CStr(e1), ",", "."))
                        comando3.Parameters.AddWithValue("@F", Replace(CStr(f), ",", "."))
                        comando3.Parameters.AddWithValue("@G", Replace(CStr(g), ",", "."))
                        comando3.Parameters.AddWithValue("@H", Replace(CStr(h), ",", "."))
                        comando3.Parameters.AddWithValue("@I", Replace(CStr(i), ",", "."))
                        comando3.Parameters.AddWithValue("@J", Replace(CStr(j), ",", "."))
                        comando3.Parameters.AddWithValue("@K", Replace(CStr(k), ",", "."))
                        comando3.Parameters.AddWithValue("@L", Replace(CStr(l), ",", "."))
                        comando3.Parameters.AddWithValue("@M", Replace(CStr(m), ",", "."))
                        comando3.Parameters.AddWithValue("@N", Replace(CStr(n), ",", "."))
                        comando3.Parameters.AddWithValue("@O", Replace(CStr(o), ",", "."))
                        comando3.Parameters.AddWithValue("@Codigo", txtCodigo.Text)
                        Dim intrecorfur As Integer = comando3.ExecuteNonQuery
                        ' After the first matching row is updated, the connection is closed and
                        ' control jumps past the insert to sair, then on to Me.Close.
                        conexão.Close()
                        GoTo sair
                    End If
                Next
                ' Reached only when no measures row matched the code, which turns this step into
                ' an insert for items that had none.
                Dim strInsert2 As String = "INSERT INTO dbo.OutrosFuracao " & _
"(Codigo,Tipo,A,B,C,D,E,F,G,H,I,J,K,L,M,N,O) VALUES (" & _
"@Codigo,@Tipo,@A,@B,@C,@D,@E,@F,@G,@H,@I,@J,@K,@L,@M,@N,@O)"
                Dim Comando4 As New SqlClient.SqlCommand(strInsert2, conexão)
                Comando4.Parameters.AddWithValue("@Codigo", Codigo)
                Comando4.Parameters.AddWithValue("@Tipo", CStr(tipo))
                ' A alone gets a leading space, so a value of 12.5 is stored as " 12.5".
                Comando4.Parameters.AddWithValue("@A", " " & Replace(CStr(a), ",", "."))
                Comando4.Parameters.AddWithValue("@B", Replace(CStr(b), ",", "."))
                Comando4.Parameters.AddWithValue("@C", Replace(CStr(c), ",", "."))
                Comando4.Parameters.AddWithValue("@D", Replace(CStr(d), ",", "."))
                Comando4.Parameters.AddWithValue("@E", Replace(CStr(e1), ",", "."))
                Comando4.Parameters.AddWithValue("@F", Replace(CStr(f), ",", "."))
                Comando4.Parameters.AddWithValue("@G", Replace(CStr(g), ",", "."))
                Comando4.Parameters.AddWithValue("@H", Replace(CStr(h), ",", "."))
                Comando4.Parameters.AddWithValue("@I", Replace(CStr(i), ",", "."))
                Comando4.Parameters.AddWithValue("@J", Replace(CStr(j), ",", "."))
                Comando4.Parameters.AddWithValue("@K", Replace(CStr(k), ",", "."))
                Comando4.Parameters.AddWithValue("@L", Replace(CStr(l), ",", "."))
                Comando4.Parameters.AddWithValue("@M", Replace(CStr(m), ",", "."))
                Comando4.Parameters.AddWithValue("@N", Replace(CStr(n), ",", "."))
                Comando4.Parameters.AddWithValue("@O", Replace(CStr(o), ",", "."))
                Dim intAffectedRows3 As Integer = Comando4.ExecuteNonQuery
                conexão.Close()
sair:
            Else
                ' Insert path. It reads the boxes as raw text with no Double conversion and no
                ' ZeraCampos call. A measure box emptied by Backspace after its last keypress is
                ' therefore sent as "".
                If tr = 2 Then
                    Dim Codigo As String = txtCodigo.Text
                    Dim Descricao As String = txtDescricao.Text
                    Dim Preco As String = txtPreco.Text
                    Dim grupo As String = txtGrupo.Text
                    Dim SubGrupo As String = txtSubGrupo.Text
                    Dim contas As String = txtContas.Text
                    Dim tipo As Integer = tela
                    Dim textura As String = imgloc
                    Dim Marca As String = ComboBox1.Text
                    Dim Dwg As String = txtDwg.Text

                    Dim a As String = Me.txtA.Text
                    Dim b As String = Me.txtB.Text
                    Dim c As String = Me.txtC.Text
                    Dim d As String = Me.txtD.Text
                    Dim e1 As String = Me.txtE.Text
                    Dim f As String = Me.txtF.Text
                    Dim g As String = Me.txtG.Text
                    Dim h As String = Me.txtH.Text
                    Dim i As String = Me.txtI.Text
                    Dim j As String = Me.txtJ.Text
                    Dim k As String = Me.txtK.Text
                    Dim l As String = Me.txtL.Text
                    Dim m As String = Me.txtM.Text
                    Dim n As String = Me.txtN.Text
                    Dim o As String = Me.txtO.Text

                    ' A blank or whitespace-only code stops the save. The message appears, and the
                    ' jump to sair1 leaves the form open.
                    If txtCodigo.Text.Trim = "" Then
                        conexão.Close()
                        MsgBox(" Formulario Vazio, nada a ser gravado, retorno")
                        GoTo sair1
                    End If


                    Dim strInsert As String = "INSERT INTO dbo.Outros " & _
                    "(Codigo,Descricao,Preco,Grupo,SubGrupo,PlContas, Textura, Tipo, Marca, Dwg) VALUES (" & _
                    "@Codigo,@Descricao,@Preco,@Grupo,@SubGrupo,@PlContas,@Textura,@Tipo,@Marca,@Dwg)"

                    Dim Comando As New SqlClient.SqlCommand(strInsert, conexão)
                    Comando.Parameters.AddWithValue("@Codigo", Codigo)
                    Comando.Parameters.AddWithValue("@Descricao", Descricao)
                    ' The price is sent with its comma swapped and a leading space: "12,50"
                    ' becomes " 12.50".
                    Comando.Parameters.AddWithValue("@Preco", " " & Replace(Preco, ",", "."))
                    Comando.Parameters.AddWithValue("@Grupo", grupo)
                    Comando.Parameters.AddWithValue("@SubGrupo", SubGrupo)
                    Comando.Parameters.AddWithValue("@PlContas", contas)
                    Comando.Parameters.AddWithValue("@Textura", If(textura, ""))
                    Comando.Parameters.AddWithValue("@Tipo", CStr(tipo))
                    Comando.Parameters.AddWithValue("@Marca", Marca)
                    Comando.Parameters.AddWithValue("@Dwg", Dwg)
                    Dim intAffectedRows As Integer = Comando.ExecuteNonQuery

                    ' The measures row is inserted unconditionally. A code that already has one
                    ' gets a second row, and a key constraint on that table would make this throw.
                    Dim strInsert2 As String = "INSERT INTO dbo.OutrosFuracao " & _
    "(Codigo,Tipo,A,B,C,D,E,F,G,H,I,J,K,L,M,N,O) VALUES (" & _
    "@Codigo,@Tipo,@A,@B,@C,@D,@E,@F,@G,@H,@I,@J,@K,@L,@M,@N,@O)"
                    Dim Comando2 As New SqlClient.SqlCommand(strInsert2, conexão)
                    Comando2.Parameters.AddWithValue("@Codigo", Codigo)
                    Comando2.Parameters.AddWithValue("@Tipo", CStr(tipo))
                    ' As in the update path, only A carries a leading space; for example "3,5" is
                    ' sent as " 3.5".
                    Comando2.Parameters.AddWithValue("@A", " " & Replace(a, ",", "."))
                    Comando2.Parameters.AddWithValue("@B", If(Replace(b, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@C", If(Replace(c, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@D", If(Replace(d, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@E", If(Replace(e1, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@F", If(Replace(f, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@G", If(Replace(g, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@H", If(Replace(h, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@I", If(Replace(i, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@J", If(Replace(j, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@K", If(Replace(k, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@L", If(Replace(l, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@M", If(Replace(m, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@N", If(Replace(n, ",", "."), ""))
                    Comando2.Parameters.AddWithValue("@O", If(Replace(o, ",", "."), ""))
                    Dim intAffectedRows2 As Integer = Comando2.ExecuteNonQuery

                    conexão.Close()
                End If
            End If

            ' Reached after both write paths and also when tr is neither 1 nor 2, so those values
            ' just close the form.
            Me.Close()

' The only jump here comes from the blank-code check, and it skips Me.Close.
sair1:
            Exit Sub

        Catch ex As Exception
            ' Any failure, including a failed open or a rejected insert, closes the connection,
            ' shows the message and closes the form. Writes that already ran are not undone.
            conexão.Close()
            MsgBox(ex.Message)
            Me.Close()
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Close first so that Open never runs on a connection that is already open; closing one that
    ''' is already closed does nothing.
    ''' </summary>
    Public Sub AbreConexao()
        Try
            conexão.Close()
            conexão.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSair1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair1.Click
        conexão.Close()
        Me.Close()
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Once ten characters are present, every key except Backspace is swallowed. Backspace
        ' still works so the user can shorten the code.
        If txtCodigo.Text.Length >= 10 And CStr(e.KeyChar) <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescricao.KeyPress
        ' Same rule as the code box, with a limit of 100 characters.
        If txtDescricao.Text.Length >= 100 And CStr(e.KeyChar) <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPreco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPreco.KeyPress
        ' Only digits, Backspace and the comma get through, so decimals must be typed with a
        ' comma, which Save turns into a dot. Char.IsNumber also accepts other Unicode number
        ' characters besides 0 to 9, and repeated commas are not blocked.
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as the price box, then ZeraCampos. KeyPress fires before the
    ''' character changes the text, so a box that is blank at that moment already holds 0 when the
    ''' key is applied. Deleting the last character with Backspace leaves the box blank until the
    ''' next keypress in any measure box. The other fourteen measure handlers, txtB to txtO, repeat
    ''' this pattern.
    ''' </summary>
    Private Sub txtA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtA.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtB.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtC.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtD.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtE.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtF.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtH.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtI.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtJ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJ.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtK_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtL.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtM.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtN.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub

    Private Sub txtO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtO.KeyPress
        If Not Char.IsNumber(CChar(e.KeyChar)) And CStr(e.KeyChar) <> vbBack And CStr(e.KeyChar) <> "," Then
            e.Handled = True
        End If
        ZeraCampos()
    End Sub
    ''' <summary>
    ''' Gives each type button except rdAcessorio its picture from the resources folder. When a file
    ''' is missing, that button is left without an image and no error is raised.
    ''' </summary>
    Private Sub CarrImgs()
        Dim img As Image = Nothing

        If IO.File.Exists(xres + "dobr.jpg") Then
            img = Image.FromFile(Replace(xres + "dobr.jpg", "\", "/"))
            rdDobradica.Image = img
        End If

        If IO.File.Exists(xres + "corr.jpg") Then
            img = Image.FromFile(Replace(xres + "corr.jpg", "\", "/"))
            rdCorredica.Image = img
        End If

        If IO.File.Exists(xres + "pux.jpg") Then
            img = Image.FromFile(Replace(xres + "pux.jpg", "\", "/"))
            rdPuxador.Image = img
        End If

        If IO.File.Exists(xres + "mfixvb.jpg") Then
            img = Image.FromFile(Replace(xres + "mfixvb.jpg", "\", "/"))
            rdMinifix.Image = img
        End If

        If IO.File.Exists(xres + "cav.jpg") Then
            img = Image.FromFile(Replace(xres + "cav.jpg", "\", "/"))
            rdParafuso.Image = img
        End If

        If IO.File.Exists(xres + "pes.jpg") Then
            img = Image.FromFile(Replace(xres + "pes.jpg", "\", "/"))
            rdPes.Image = img
        End If

        If IO.File.Exists(xres + "linear.jpg") Then
            img = Image.FromFile(Replace(xres + "linear.jpg", "\", "/"))
            rDLinear.Image = img
        End If


    End Sub

    Public Sub Selecionar()
        ' Each checked button overwrites tela, so with several checked the last one tested wins.
        ' With none checked, tela keeps its previous value.
        If rdAcessorio.Checked = True Then
            tela = 0
        End If
        If rdDobradica.Checked = True Then
            tela = 1
        End If
        If rdCorredica.Checked = True Then
            tela = 2
        End If
        If rdPuxador.Checked = True Then
            tela = 3
        End If
        If rdMinifix.Checked = True Then
            tela = 4
        End If
        If rdParafuso.Checked = True Then
            tela = 5
        End If
        If rdPes.Checked = True Then
            tela = 6
        End If
        If rDLinear.Checked = True Then
            tela = 7
        End If
    End Sub

    ''' <summary>
    ''' Checks the radio button for a type code and returns the code. The checked button's
    ''' CheckedChanged handler then updates tela and the drawing as a side effect.
    ''' </summary>
    Public Function ObterSelect(ByVal num) As Integer

        If IsNumeric(num) Then
            ' With an untyped parameter the comparison also matches numeric text, so "3" checks
            ' rdPuxador and returns 3.
            If num = 0 Then
                rdAcessorio.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 1 Then
                rdDobradica.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 2 Then
                rdCorredica.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 3 Then
                rdPuxador.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 4 Then
                rdMinifix.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 5 Then
                rdParafuso.Checked = True
                ObterSelect = CInt(num)
            End If
            If num = 6 Then
                rdPes.Checked = True
                ObterSelect = CInt(num)

            End If
            If num = 7 Then
                rDLinear.Checked = True
                ObterSelect = CInt(num)
            End If
        Else
            ' Non-numeric input such as "x" or Nothing falls back to the first type and returns 0.
            rdAcessorio.Checked = True
            ObterSelect = 0
        End If
        ' A numeric value outside 0 to 7, for example 9 or 2.5, matches no branch. No button
        ' changes and the function's default 0 is returned.
        Return ObterSelect
    End Function
    ''' <summary>
    ''' counttela picks the drawing page. Types 2 and 4 have a page 0 and a page 1, type 1 loads a
    ''' drawing only on page 0, and types 3 and 5 ignore it. Types 0 and 6 hide the measures group;
    ''' the others show it.
    ''' </summary>
    Public Sub FrmTela(ByVal v As Integer)
        Dim img As Image = Nothing
        ' The group is made visible first so that leaving type 0 or 6 shows it again. The two
        ' checks below hide it only for those types.
        GrMedidas.Visible = True

        If v = 0 Then
            GrMedidas.Visible = False
        End If

        ' Nothing clears PbxDispositivo, so wherever no drawing loads the previous drawing stays.
        ' That covers type 1 on page 1, types 0, 6 and 7, and any missing file.
        If v = 1 And counttela = 0 Then
            If IO.File.Exists(xres + "dobradica.png") Then
                img = Image.FromFile(Replace(xres + "dobradica.png", "\", "/"))
                PbxDispositivo.Image = img
            End If
        End If
        ' The file names contain a non-ASCII character, so the lookup relies on the file system
        ' storing the same name.
        If v = 2 Then
            If counttela = 0 Then
                If IO.File.Exists(xres + "corrediça1.png") Then
                    img = Image.FromFile(Replace(xres + "corrediça1.png", "\", "/"))
                    PbxDispositivo.Image = img
                End If
            End If
            If counttela = 1 Then
                If IO.File.Exists(xres + "corrediça2.png") Then
                    img = Image.FromFile(Replace(xres + "corrediça2.png", "\", "/"))
                    PbxDispositivo.Image = img
                End If
            End If
        End If
        If v = 3 Then
            If IO.File.Exists(xres + "puxador.png") Then
                img = Image.FromFile(Replace(xres + "puxador.png", "\", "/"))
                PbxDispositivo.Image = img
            End If
        End If
        If v = 4 Then
            If counttela = 0 Then
                If IO.File.Exists(xres + "minifix.png") Then
                    img = Image.FromFile(Replace(xres + "minifix.png", "\", "/"))
                    PbxDispositivo.Image = img
                End If
            End If
            If counttela = 1 Then
                If IO.File.Exists(xres + "rafix.png") Then
                    img = Image.FromFile(Replace(xres + "rafix.png", "\", "/"))
                    PbxDispositivo.Image = img
                End If
            End If
        End If
        If v = 5 Then
            If IO.File.Exists(xres + "parafuso1.png") Then
                img = Image.FromFile(Replace(xres + "parafuso1.png", "\", "/"))
                PbxDispositivo.Image = img
            End If
        End If
        If v = 6 Then
            GrMedidas.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button gains and when it loses its check. Selecionar and
    ''' FrmTela therefore run for both buttons involved in a switch.
    ''' </summary>
    Private Sub rdDobradica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdDobradica.CheckedChanged
        Selecionar()
        FrmTela(tela)
    End Sub

    Private Sub rdCorredica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdCorredica.CheckedChanged
        Selecionar()
        FrmTela(tela)
    End Sub

    Private Sub rdPuxador_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdPuxador.CheckedChanged
        Selecionar()
        FrmTela(tela)
        ' The Dwg label and box are shown while this type is checked and hidden when it loses the
        ' check. Types 1, 2, 4 and 5 never touch them, so those types keep whatever state the last
        ' of the four toggling handlers left.
        If rdPuxador.Checked Then
            lbDwg.Visible = True
            lbDwg2.Visible = True
            txtDwg.Visible = True
        Else
            lbDwg.Visible = False
            lbDwg2.Visible = False
            txtDwg.Visible = False
        End If
    End Sub

    Private Sub rdMinifix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdMinifix.CheckedChanged
        Selecionar()
        FrmTela(tela)
    End Sub

    Private Sub rdParafuso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdParafuso.CheckedChanged
        Selecionar()
        FrmTela(tela)
    End Sub

    Private Sub rdPes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdPes.CheckedChanged
        Selecionar()
        FrmTela(tela)
        If rdPes.Checked Then
            lbDwg.Visible = True
            lbDwg2.Visible = True
            txtDwg.Visible = True
        Else
            lbDwg.Visible = False
            lbDwg2.Visible = False
            txtDwg.Visible = False
        End If
    End Sub
    Private Sub rdAcessorio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdAcessorio.CheckedChanged
        Selecionar()
        FrmTela(tela)
        If rdAcessorio.Checked Then
            lbDwg.Visible = True
            lbDwg2.Visible = True
            txtDwg.Visible = True
        Else
            lbDwg.Visible = False
            lbDwg2.Visible = False
            txtDwg.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Prepares OpenFileDialog1 for picking an image when tipofile is 0. Any other value leaves the
    ''' dialog's title, filter and file name as they were.
    ''' </summary>
    Public Sub BuscaArquivo(ByVal tipofile As Integer)

        Dim imgpath As String = diret.Substring(0, diret.LastIndexOf(IO.Path.DirectorySeparatorChar))

        If tipofile = 0 Then
            OpenFileDialog1.Title = "Buscar arquivo de imagem"
            ' Four filter choices. The dialog starts on the first one, JPEG, unless FilterIndex is
            ' changed.
            OpenFileDialog1.Filter = "Image files (*.jpg)|*.jpg|(*.png)|*.png|(*.bmp)|*.bmp|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
        End If
    End Sub

    ''' <summary>
    ''' Lets the user click the preview to choose a texture image. The chosen path goes to imgloc,
    ''' which Save writes as Textura.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        flagfile = 0
        BuscaArquivo(flagfile)
        If flagfile = 0 Then
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Try
                    ' The path is stored before the image is loaded. A file that fails to load is
                    ' still the path Save writes, even though the preview keeps its old picture.
                    imgloc = OpenFileDialog1.FileName
                    PictureBox1.Image = Image.FromFile(Replace(imgloc, "\", "/"))
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts 0 into every measure box that is empty or holds only spaces. Non-blank text is left
    ''' alone, even text such as "," that will not convert to a number.
    ''' </summary>
    Private Sub ZeraCampos()
        If LTrim(RTrim(txtA.Text)) = "" Then
            ' The integer 0 is converted to the text "0" by the assignment.
            txtA.Text = 0
        End If

        If LTrim(RTrim(txtB.Text)) = "" Then
            txtB.Text = 0
        End If

        If LTrim(RTrim(txtC.Text)) = "" Then
            txtC.Text = 0
        End If

        If LTrim(RTrim(txtD.Text)) = "" Then
            txtD.Text = 0
        End If

        If LTrim(RTrim(txtE.Text)) = "" Then
            txtE.Text = 0
        End If

        If LTrim(RTrim(txtF.Text)) = "" Then
            txtF.Text = 0
        End If

        If LTrim(RTrim(txtG.Text)) = "" Then
            txtG.Text = 0
        End If

        If LTrim(RTrim(txtH.Text)) = "" Then
            txtH.Text = 0
        End If

        If LTrim(RTrim(txtI.Text)) = "" Then
            txtI.Text = 0
        End If

        If LTrim(RTrim(txtJ.Text)) = "" Then
            txtJ.Text = 0
        End If

        If LTrim(RTrim(txtK.Text)) = "" Then
            txtK.Text = 0
        End If

        If LTrim(RTrim(txtL.Text)) = "" Then
            txtL.Text = 0
        End If

        If LTrim(RTrim(txtM.Text)) = "" Then
            txtM.Text = 0
        End If

        If LTrim(RTrim(txtN.Text)) = "" Then
            txtN.Text = 0
        End If

        If LTrim(RTrim(txtO.Text)) = "" Then
            txtO.Text = 0
        End If

    End Sub
    Private Sub btnAnte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnte.Click
        ' Steps back one drawing page, never below page 0. The current type's drawing is then
        ' redrawn.
        counttela -= 1
        If counttela < 0 Then
            counttela = 0
        End If
        FrmTela(tela)
    End Sub

    Private Sub btnProx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProx.Click
        ' Steps forward one page, never above page 1. Only types 2 and 4 have a second drawing.
        counttela += 1
        If counttela > 1 Then
            counttela = 1
        End If
        FrmTela(tela)
    End Sub

    Private Sub rDLinear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rDLinear.CheckedChanged
        Selecionar()
        ' FrmTela has no drawing for type 7. It shows the measures group and leaves the previous
        ' drawing in place.
        FrmTela(tela)
        If rDLinear.Checked Then
            lbDwg.Visible = True
            lbDwg2.Visible = True
            txtDwg.Visible = True
        Else
            lbDwg.Visible = False
            lbDwg2.Visible = False
            txtDwg.Visible = False
        End If
    End Sub
End Class
