' Windows Forms screen that lists brand records from the Marcas table in a grid and lets the user
' add, edit and delete them. PreencherLista rebuilds the grid from the data set returned by
' MarcasDS, filtered on the first two columns, and a 500 ms timer delays that rebuild until typing
' pauses. Add and edit open the DadosMarca dialog with vl set to 0 or 1; add writes the dialog's
' fields with an INSERT, and edit loads the chosen record into the dialog and refreshes the list
' afterwards. Database steps close the shared conexão before opening it, so an already-open
' connection does not make Open throw.
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Data

Public Class FrmMarcas

    ''' <summary>
    ''' A button image is set only when its file exists under xres, so a missing file leaves the
    ''' button without an image instead of throwing; the timer started at the end performs the first
    ''' fill half a second after the form opens.
    ''' </summary>
    Private Sub FrmMarcas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'imagens botões
        If Exists(xres + "add_file.png") Then
            Dim imagem = New Bitmap(xres + "add_file.png")
            btnAdd.Image = imagem
        End If

        If Exists(xres + "edit.png") Then
            Dim imagem = New Bitmap(xres + "edit.png")
            btnEditar.Image = imagem
        End If

        If Exists(xres + "delete.png") Then
            Dim imagem = New Bitmap(xres + "delete.png")
            btnDel.Image = imagem
        End If

        If Exists(xres + "exit.png") Then
            Dim imagem = New Bitmap(xres + "exit.png")
            btnSair.Image = imagem
        End If

        Timer1.Enabled = True
        Timer1.Interval = 500
        Timer1.Start()
    End Sub

    Private Sub PreencherLista(nometabela$, filtroTxt$)
        ' DoEvents lets the cleared grid repaint before the rows are loaded.
        DtvMarcas.Rows.Clear()
        Application.DoEvents()
        Try

            conexão.Close()
            conexão.Open()

            Dim i As Integer
            For Each row As DataRow In MarcasDS().Tables("Marcas").Rows
                i = 0

                Dim lin As Boolean = True
                ' An empty filter keeps every row; otherwise a row is kept when column 0 or column
                ' 1, trimmed and lowercased, contains the lowercased filter, so filter "Tig"
                ' matches a description of "  tigre ".
                If filtroTxt <> "" Then
                    lin = False
                    For n As Integer = 0 To 1
                        If (n = 0 Or n = 1) Then
                            If LCase(Trim(CStr(row(n)))).Contains(LCase(filtroTxt)) Then
                                lin = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                If lin Then
                    ' Only the first two columns go into the grid, and column 0 holds the id that
                    ' EditMarca and ApagarMarca read back.
                    DtvMarcas.Rows.Add(row(0).ToString, row(1).ToString)
                End If
            Next

            conexão.Close()

        Catch ex As Exception
            MsgBox("Preencher lista: " + ex.Message)
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer acts as one-shot: stopping it here means each pause in typing causes a single
        ' refill.
        Timer1.Stop()
        Timer1.Enabled = False
        PreencherLista("Marcas", TxtFiltro.Text)
    End Sub

    Private Sub TxtFiltro_TextChange(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        ' Restarting on every keystroke resets the 500 ms countdown, so typing "abc" quickly
        ' refills the list once, not three times.
        Timer1.Stop()
        Timer1.Start()
    End Sub

    Private Sub AddMarca()
        Dim Form1 As New DadosMarca
        ' vl = 0 with the remove-image button hidden opens the dialog in add mode.
        Form1.vl = 0
        Form1.btnRemoveImage.Visible = False
        Form1.ShowDialog()
        If Form1.DialogResult = Windows.Forms.DialogResult.OK Then

            ' The new key comes from the dialog's lbId label; only an empty name is rejected here.
            Dim id$ = Form1.lbId.Text
            Dim vNome$ = Form1.txtNome.Text
            Dim vImag$ = Form1.LbDiret.Text
            If vNome$ = "" Then
                MsgBox("Não é possível salvar uma marca com o nome vazio. Insira um nome!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Try
                conexão.Close()
                conexão.Open()
                Dim enviaQuery$ = "INSERT INTO Marcas ([id],[descri],[img])" &
                    "VALUES (@id,@descri,@img)"
                Dim enviaComando As New SqlClient.SqlCommand(enviaQuery, conexão)
                enviaComando.Parameters.AddWithValue("@id", id)
                enviaComando.Parameters.AddWithValue("@descri", vNome)
                enviaComando.Parameters.AddWithValue("@img", vImag)
                enviaComando.ExecuteNonQuery()

                conexão.Close()

                ' Refreshing with the current filter means the new brand appears only if it
                ' matches that filter.
                PreencherLista("Marcas", TxtFiltro.Text)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

        End If
    End Sub

    Private Sub EditMarca()
        Dim Form1 As New DadosMarca
        Form1.vl = 1
        conexão.Close()
        conexão.Open()

        Dim id$
        Dim linha As Integer
        Try
            ' CurrentRow is Nothing when no row is current, so reading Index throws and the edit
            ' is abandoned with a message.
            linha = DtvMarcas.CurrentRow.Index
        Catch ex As Exception
            MsgBox(ex.Message & ": Não é possível editar um registro vazio!")
            Exit Sub
        End Try

        id = DtvMarcas.Item(0, linha).Value

        Dim selcClien$ = "SELECT * FROM Marcas WHERE [id]=@id"

        Try
            Dim enviaComando As SqlCommand = conexão.CreateCommand
            enviaComando.CommandText = selcClien
            enviaComando.Parameters.AddWithValue("@id", id)
            Dim EnviaLeitor = enviaComando.ExecuteReader
            EnviaLeitor.Read()

            ' Null columns become a single space, which Trim turns into an empty string.
            Form1.lbId.Text = Trim(If(Not IsDBNull(EnviaLeitor.Item(0)), EnviaLeitor.Item(0), " "))
            Form1.txtNome.Text = Trim(If(Not IsDBNull(EnviaLeitor.Item(1)), EnviaLeitor.Item(1), " "))

            ' The img column holds a path relative to dirTex; the picture is loaded only when that
            ' file exists, otherwise the placeholder resource is shown and the remove button
            ' hidden.
            If Not IsDBNull(EnviaLeitor.Item(2)) Then
                If Exists(dirTex & Trim(EnviaLeitor.Item(2))) Then
                    Form1.imgLoc = dirTex & Trim(EnviaLeitor.Item(2))
                    Form1.LbDiret.Text = Trim(EnviaLeitor.Item(2))
                    Form1.PicTex.Image = System.Drawing.Image.FromFile(Strings.Replace(Form1.imgLoc, "\", "/"))
                    Form1.btnRemoveImage.Visible = True
                Else
                    Form1.PicTex.Image = My.Resources.especial
                    Form1.btnRemoveImage.Visible = False
                End If
            Else
                Form1.PicTex.Image = My.Resources.especial
                Form1.btnRemoveImage.Visible = False
            End If

            ' The connection is closed before the modal dialog so it is not held open while the
            ' user edits.
            conexão.Close()
            Form1.ShowDialog()

        Catch ex As Exception
            MsgBox("Erro em Editar " & ex.Message & vbNewLine & ex.ToString)
            conexão.Close()
        End Try
        ' The list is refreshed whether the dialog succeeded or the load failed.
        PreencherLista("Marcas", TxtFiltro.Text)
    End Sub

    Private Sub ApagarMarca()
        Try
            ' With more than one selected row, each is deleted after one confirmation; with one or
            ' none, the current row is used instead.
            If DtvMarcas.SelectedRows.Count > 1 Then
                conexão.Close()
                conexão.Open()

                Dim linha As Integer = DtvMarcas.CurrentRow.Index

                If MsgBox("Tem certeza que deseja excluir as marcas selecionadas?  ", MsgBoxStyle.YesNo) = vbYes Then
                    For Each row As DataGridViewRow In DtvMarcas.SelectedRows
                        Try
                            ' A failure on one row is swallowed so the remaining selected rows are
                            ' still deleted.
                            Dim vID = CStr(row.Cells(0).Value)

                            Dim excluecompra$ = "DELETE FROM Marcas WHERE id=@id"
                            Dim executexcmp = New SqlClient.SqlCommand(excluecompra, conexão)
                            executexcmp.Parameters.AddWithValue("@id", vID)
                            executexcmp.ExecuteNonQuery()

                        Catch ex As Exception
                            'material já excluido
                        End Try

                        ' DoEvents keeps the window responsive between deletes.
                        Application.DoEvents()
                    Next row
                    PreencherLista("Marcas", TxtFiltro.Text)
                Else
                    conexão.Close()
                    Exit Sub
                End If

            Else
                conexão.Close()

                conexão.Open()
                ' If no row is current, this throws into the outer Catch, which shows the message
                ' and closes the connection.
                Dim linha As Integer = DtvMarcas.CurrentRow.Index
                Dim id$ = DtvMarcas.Item(0, linha).Value
                Dim vDescri$ = DtvMarcas.Item(1, linha).Value

                If MsgBox("Tem certeza que deseja excluir a marca " & vDescri$ & "?  ", MsgBoxStyle.YesNo) = vbYes Then
                    Dim excluecompra$ = "DELETE FROM Marcas WHERE id=@id"
                    Dim execu = New SqlClient.SqlCommand(excluecompra, conexão)
                    execu.Parameters.AddWithValue("@id", id)
                    execu.ExecuteNonQuery()

                    ' After a single delete only that grid row is removed, without reloading the
                    ' list.
                    DtvMarcas.Rows.RemoveAt(linha)
                Else
                    conexão.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddMarca()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        EditMarca()
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ApagarMarca()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        ' Closing the form is the only action of the exit button.
        Me.Close()
    End Sub
End Class
