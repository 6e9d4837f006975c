' Edits or creates one sheet record, a row of dbo.Chapas, in a dialog whose public fields the
' caller fills before showing it. tr picks update or insert, chk and tipo preset the two
' radio-button pairs, and imgloc holds the texture image path. At load the form keeps the current
' code so an update can find the original row. On save it first turns the chosen edge tape name
' into its code through dbo.Fitas, then writes the text boxes through the shared connection, with
' commas in numbers turned into dots, while KeyPress handlers cap lengths and keep numeric boxes
' to digits and commas.
Imports System.Data
Imports System.Data.SqlClient

Public Class frmDadosChapa
    ''' <summary>
    ''' Points at the local SQL Server default instance with Windows authentication, and names a
    ''' database file path as the catalog.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\ORCAMENTO\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' One connection shared by both save paths, which open it and close it when they finish. The
    ''' edge tape lookup fills through a data adapter, which opens and closes a closed connection by
    ''' itself.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    Public matVeio As Boolean = False
    ''' <summary>
    ''' Full path of the texture image. It is shown at load when the file exists, replaced by a
    ''' click on the picture box and saved as Textura.
    ''' </summary>
    Public imgloc As String
    ''' <summary>
    ''' Edge tape code taken from column 0 of dbo.Fitas and written to Fita. If no row matches the
    ''' chosen name, it keeps whatever value it already had.
    ''' </summary>
    Public ffita As String
    ''' <summary>
    ''' 0 or 1 checks RadioButton1 at load and 2 checks RadioButton2; any other value checks
    ''' neither. rad() turns that choice back into the Tipo column.
    ''' </summary>
    Public chk As Integer
    ''' <summary>
    ''' 1 checks RdPlaca at load and any other value checks RdM2. rtipo() reads that pair back into
    ''' the Grupo column.
    ''' </summary>
    Public tipo As Integer
    Public tr As Integer
    ''' <summary>
    ''' The code the sheet had when the form opened; an update finds its row by it.
    ''' </summary>
    Dim codigoAntigo As String

    Private Sub frmDadosChapa_Load() Handles MyBase.Load

        ' Read at load, so the caller must fill txtCodigo before the form is first shown.
        ' Otherwise an update looks for the wrong code, for example an empty one.
        codigoAntigo = Trim(txtCodigo.Text)
        ActiveControl = txtCodigo
        txtCodigo.Focus()

        ' Update() only repaints the form and does not touch the database. With chk 3 neither
        ' button is checked, and rad() later yields 0.
        If chk = 0 Or chk = 1 Then RadioButton1.Checked = True : Update()
        If chk = 2 Then RadioButton2.Checked = True : Update()
        Select Case tipo

            Case 1
                RdPlaca.Checked = True : Update()
            Case Else
                RdM2.Checked = True : Update()
        End Select

        ' Loads the saved texture if its file exists, otherwise especial.png under xres in the
        ' program folder. If neither exists, the box keeps its designed image. Backslashes become
        ' forward slashes before loading, a form Windows paths accept.
        If System.IO.File.Exists(imgloc) = True Then PictureBox1.Image = Image.FromFile(Replace(imgloc, "\", "/")) Else If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\xres\especial.png") = True Then PictureBox1.Image = Image.FromFile(Replace(My.Application.Info.DirectoryPath & "\xres\especial.png", "\", "/"))
    End Sub
    Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        ' tr 1 updates an existing sheet and tr 2 inserts a new one; any other value saves
        ' nothing here (the caller inserts on tr 0). Every path looks up ffita from the combo box.
            ' Blank, no item or "Sem fita de borda" means the sheet has no edge tape and saves an
            ' empty Fita.
            If LTrim(RTrim(CStr(ComboBox1.SelectedItem))) = "Sem fita de borda" Or LTrim(RTrim(CStr(ComboBox1.SelectedItem))) = "" Then
                ffita = ""
            Else
                Try
                    ' Reads the whole Fitas table and matches in memory. Column 1 holds the name
                    ' shown in the combo box and column 0 the code that is saved, and both sides
                    ' are trimmed before comparing.
                    Dim sqry As String = "SELECT * FROM dbo.Fitas"
                    Dim cm As New SqlCommand(sqry, conexão)
                    Dim da As New SqlDataAdapter(cm)
                    Dim ds As New DataSet

                    da.Fill(ds, "Fitas")
                    For Each dr As DataRow In ds.Tables("Fitas").Rows
                        If LTrim(RTrim(CType(dr(1).ToString(), String))) = LTrim(RTrim(ComboBox1.SelectedItem.ToString())) Then
                            ffita = LTrim(RTrim(CType(dr(0).ToString(), String)))
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    ' A lookup failure only shows a message, and the save still goes ahead with
                    ' the earlier ffita.
                    MsgBox(ex.Message & ": Não foi possível obter o valor da fita")
                End Try

            End If
        If tr = 1 Then
            Try
                conexão.Open()
                Dim a As String
                ' KeyPress stops typing past 10 characters but does not limit pasted text, so the
                ' length is checked again here before writing.
                a = Len(Me.txtCodigo.Text)
                If a > 10 Then
                    MsgBox("Codigo pode conter até 10 caracteres")
                    conexão.Close()
                    Me.DialogResult = DialogResult.None
                    Exit Sub
                End If
                Dim sqry As String

                ' The row is found by the code it had when the form opened, so a changed code
                ' renames it. If no row has that code, zero rows change and no error is raised.
                sqry = "UPDATE  dbo.Chapas  SET  Codigo = @Codigo, Descricao = @Descricao, Base= @Base, Altura = @Altura," _
                & " Espessura = @Espessura, Preco = @Preco, Desperdicio = @Desperdicio,Veio= @Veio, Grupo = @Grupo, SubGrupo = @SubGrupo, PlContas = @Conta, Textura = @Textura, Tipo = @Tipo, Fita = @Fita WHERE Codigo = @CodigoAntigo"
                Dim cm As New SqlCommand(sqry, conexão)

                cm.Parameters.AddWithValue("@Codigo", Trim(txtCodigo.Text))
                cm.Parameters.AddWithValue("@CodigoAntigo", codigoAntigo)
                cm.Parameters.AddWithValue("@Descricao", Trim(txtDescricao.Text))
                ' Example: "2,75" is sent as the string "2.75". Each measure and the price go as
                ' strings, in the form the user typed them.
                cm.Parameters.AddWithValue("@Base", Trim(Replace(txtBase.Text, ",", ".")))
                cm.Parameters.AddWithValue("@Altura", Trim(Replace(txtAltura.Text, ",", ".")))
                cm.Parameters.AddWithValue("@Espessura", Trim(Replace(txtEspessura.Text, ",", ".")))
                cm.Parameters.AddWithValue("@Preco", Trim(Replace(txtPreco.Text, ",", ".")))
                cm.Parameters.AddWithValue("@Desperdicio", Trim(Replace(txtDesperdicio.Text, ",", ".")))
                ' Grupo comes from the RdM2/RdPlaca pair (0 or 1) and Tipo from the
                ' RadioButton1/RadioButton2 pair (1 or 2).
                cm.Parameters.AddWithValue("@Grupo", rtipo())
                cm.Parameters.AddWithValue("@SubGrupo", Trim(txtSubGrupo.Text))
                cm.Parameters.AddWithValue("@Conta", Trim(txtContas.Text))
                cm.Parameters.AddWithValue("@Textura", Trim(imgloc))
                cm.Parameters.AddWithValue("@Tipo", Trim(CStr(rad())))
                cm.Parameters.AddWithValue("@Fita", Trim(ffita))

                Dim x As Integer = 0
                ' A checked grain box is stored as -1, the value of VB True, and an unchecked one
                ' as 0.
                If chkVeio.Checked Then
                    x = -1
                Else
                    x = 0
                End If
                cm.Parameters.AddWithValue("@Veio", x)

                Dim retorno = cm.ExecuteNonQuery()
                conexão.Close()
                ' The form closes after a successful update. A failure clears the result the button
                ' set, which keeps the dialog open to correct the entry.
                Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                conexão.Close()
                Me.DialogResult = DialogResult.None
            End Try
        Else
            If tr = 2 Then
                Try

                    ' AbreConexao shows opening errors without rethrowing them. If opening fails,
                    ' the insert below then fails on the closed connection and lands in the Catch.
                    AbreConexao()
                    ' The button's DialogResult is copied to the form before Click runs, so this
                    ' is OK only when the button is set up that way.
                    If Me.DialogResult = DialogResult.OK Then

                        Dim Codigo As String
                        Dim descricao As String
                        Dim base As String
                        Dim altura As String
                        Dim espessura As String
                        Dim preco As String
                        Dim desperdicio As String
                        Dim grupo As String
                        Dim subgrupo As String
                        Dim conta As String
                        Dim flag As Integer
                        Dim textura As String
                        ' This local shadows the public tipo field, so the field keeps its
                        ' load-time value; here it gets rad(), which is 1, 2 or 0.
                        Dim tipo As Integer
                        Dim fitasave As String

                        Codigo = txtCodigo.Text
                        descricao = txtDescricao.Text
                        base = txtBase.Text
                        altura = txtAltura.Text
                        espessura = txtEspessura.Text
                        preco = txtPreco.Text
                        ' Sent as text with the comma swapped for a dot, like the other numbers.
                        desperdicio = txtDesperdicio.Text
                        grupo = rtipo()
                        subgrupo = txtSubGrupo.Text
                        conta = txtContas.Text
                        flag = 0
                        textura = imgloc
                        tipo = rad()

                        fitasave = ffita

                        If chkVeio.Checked = True Then
                            ' flag is an Integer, so "1" and "0" convert to 1 and 0, and then go
                            ' to Veio as the text "1" or "0".
                            flag = "1"
                        Else
                            flag = "0"
                        End If
                        ' Checked only after the connection is open. The message ends the save
                        ' without writing anything.
                        If txtCodigo.Text.Trim() = "" Then
                            MsgBox(" Formulario Vazio, nada a ser gravado, retorno")
                            conexão.Close()
                            Exit Sub
                        End If
                        imgloc = textura

                        Dim sqrin As String = "INSERT INTO dbo.Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco, Desperdicio,Veio, Grupo, SubGrupo, PlContas, Textura, Tipo, Fita) " & _
                        " VALUES (@Codigo, @Descricao, @Base, @Altura, @Espessura, @Preco, @Desperdicio, @Veio, @Grupo, @SubGrupo, @PlContas, @Textura, @Tipo, @Fita)"
                        Dim cm As New SqlCommand(sqrin, conexão)
                        cm.Parameters.AddWithValue("@Codigo", Codigo)
                        cm.Parameters.AddWithValue("@Descricao", descricao)
                        cm.Parameters.AddWithValue("@Base", Replace(base, ",", "."))
                        cm.Parameters.AddWithValue("@Altura", Replace(altura, ",", "."))
                        cm.Parameters.AddWithValue("@Espessura", Replace(espessura, ",", "."))
                        cm.Parameters.AddWithValue("@Preco", Replace(preco, ",", "."))
                        cm.Parameters.AddWithValue("@Desperdicio", Replace(CStr(desperdicio), ",", "."))
                        cm.Parameters.AddWithValue("@Veio", CStr(flag))
                        cm.Parameters.AddWithValue("@Grupo", CStr(grupo))
                        cm.Parameters.AddWithValue("@SubGrupo", CStr(subgrupo))
                        cm.Parameters.AddWithValue("@PlContas", CStr(conta))
                        ' If() replaces a Nothing path or tape code with an empty string, so a
                        ' sheet without an image or tape still inserts.
                        cm.Parameters.AddWithValue("@Textura", If(imgloc, ""))
                        cm.Parameters.AddWithValue("@Tipo", CStr(tipo))
                        cm.Parameters.AddWithValue("@Fita", If(fitasave, ""))
                        Dim retorno = cm.ExecuteNonQuery()

                        conexão.Close()
                    End If
                Catch ex As Exception
                    ' Shows the error and clears DialogResult so the dialog stays up with the
                    ' entries intact for another try.
                    conexão.Close()
                    MsgBox(ex.Message)
                    Me.Update()
                    Me.Visible = True
                    Me.DialogResult = DialogResult.None
                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens conexão and reports any failure in a message box instead of raising it, so callers
    ''' keep running with the connection not open. Opening one that is already open also lands here.
    ''' </summary>
    Public Sub AbreConexao()
        Try
            conexão.Open()
            If (conexão.State = ConnectionState.Open) Then
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the shared connection and disposes the form, so nothing typed is saved.
    ''' </summary>
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        conexão.Close()
        Me.Dispose(True)
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Backspace always passes so a full field can still be shortened. Other keys stop at 10
        ' characters, the same limit the update checks.
        If txtCodigo.Text.Length >= 10 And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescricao.KeyPress
        ' Descriptions stop at 100 characters, and backspace still passes.
        If txtDescricao.Text.Length >= 100 And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBase.KeyPress
        ' Lets through digits, backspace and the comma decimal separator, and the save turns the
        ' comma into a dot, so 18,5 becomes 18.5. Char.IsNumber also accepts other Unicode numeric
        ' characters.
        If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "," Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as txtBase, and the same one is used for thickness, price and waste below.
    ''' </summary>
    Private Sub txtAltura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAltura.KeyPress
        If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "," Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtEspessura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEspessura.KeyPress
        If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "," Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPreco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPreco.KeyPress
        If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "," Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDesperdicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesperdicio.KeyPress
        If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "," Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGrupo.KeyPress
        If txtGrupo.Text.Length >= 10 And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtSubGruupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSubGrupo.KeyPress
        If txtSubGrupo.Text.Length >= 10 And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPlContas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContas.KeyPress
        ' Stops at 15 characters; the text is saved to PlContas.
        If txtContas.Text.Length >= 15 And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' imgloc changes before the image loads, so a file that fails to load still
                ' becomes the path saved as Textura.
                imgloc = OpenFileDialog1.FileName()
                PictureBox1.Image = Image.FromFile(Replace(imgloc, "\", "/"))
                PictureBox1.ImageLocation = imgloc

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 for RadioButton1, 2 for RadioButton2 and 0 when neither is checked, since Nothing
    ''' is 0 for an Integer.
    ''' </summary>
    Function rad() As Integer
        rad = Nothing
        If RadioButton1.Checked = True Then
            rad = 1
        Else
            If RadioButton2.Checked = True Then
                rad = 2
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns 0 for RdM2 and 1 for RdPlaca, testing RdM2 first. With neither checked, Nothing also
    ''' yields 0.
    ''' </summary>
    Function rtipo() As Integer
        rtipo = Nothing
        If RdM2.Checked Then Return 0
        If RdPlaca.Checked Then Return 1
        Return rtipo
    End Function

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Hint shown on hover, because a click on the picture opens the image picker.
        ToolTip1.Show("Clique para selecionar uma imagem!", PictureBox1)


    End Sub

    Private Sub RdPlaca_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdPlaca.CheckedChanged
        rtipo()
    End Sub

    Private Sub RdM2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdM2.CheckedChanged
        rtipo()
    End Sub
End Class
