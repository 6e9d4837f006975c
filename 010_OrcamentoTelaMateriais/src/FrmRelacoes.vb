' Maintains relation records, each holding an id, a material code, a related code and a quantity.
' The grid is filled from the in-memory MateriaisRelacoes table of MateriaisRelacoesDS, with an
' optional filter. Adds, edits and deletes go to the database through the shared conexão
' connection using parameterised SQL. Typing in the filter box restarts a 500 ms timer, so the
' grid is rebuilt only once the user pauses. The add and edit paths show DadosRelacoes as a modal
' dialog, setting its vl field to 0 or 1 first.
Imports System.Data.SqlClient

Public Class FrmRelacoes

    Private Sub FrmRelacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'ícones para os botões============================================================================================
        If System.IO.File.Exists(xres & "add_file.png") Then
            Dim imagem2 As New Bitmap(xres & "add_file.png")
            btnAdd.Image = imagem2
        End If
        If System.IO.File.Exists(xres & "edit.png") Then
            Dim imagem2 As New Bitmap(xres & "edit.png")
            btnEditar.Image = imagem2
        End If
        If System.IO.File.Exists(xres & "delete.png") Then
            Dim imagem2 As New Bitmap(xres & "delete.png")
            btnDel.Image = imagem2
        End If
        If System.IO.File.Exists(xres & "exit.png") Then
            Dim imagem2 As New Bitmap(xres & "exit.png")
            btnSair.Image = imagem2
        End If
        'Chama o Timer (temporizador para iniciar a lista)
        Timer1.Enabled = True 'Ativar o Temporizador
        ' The first fill of the grid happens in Timer1_Tick about half a second after loading, not
        ' in this handler.
        Timer1.Interval = 500 'Intervalo entre disparos
        Timer1.Start()         'Começar o disparo do temporizador

    End Sub


    'Atualiza a lista de relações no grid
    Private Sub PreencherLista(ByVal nometabela As String, filtroTxt As String)

        ' Clearing first and pumping messages lets the emptied grid repaint before the rows are
        ' rebuilt.
        DtvRelacoes.Rows.Clear()
        Application.DoEvents()

        Try
            conexão.Close()
            conexão.Open()
            Dim c As Integer = 0
            ' Rows come from the dataset table, not from a query on conexão, so the grid shows
            ' whatever that table currently holds.
            For Each row As DataRow In MateriaisRelacoesDS.Tables("MateriaisRelacoes").Rows
                c = 0
                Dim somar As Boolean = True
                ' An empty filter keeps every row; otherwise a row is kept only if column 1 or
                ' column 2 contains the filter text.
                If filtroTxt <> "" Then
                    somar = False
                    For c = 1 To 2
                        If c = 1 Or c = 2 Then
                            ' The match ignores case and the cell's surrounding spaces, so the
                            ' filter "AÇO" matches the cell " aço 1020 "; the first matching
                            ' column ends the search.
                            If LCase(Trim(row(c))).Contains(LCase(filtroTxt)) Then
                                somar = True
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' Columns 0 to 3 go into the grid in order, so grid column 0 holds the id that
                ' edit and delete read back.
                If somar = True Then
                    'Criar a lista
                    DtvRelacoes.Rows.Add(row(0).ToString, row(1).ToString, row(2).ToString, row(3).ToString)
                End If
            Next
            conexão.Close()
        Catch ex As Exception
            MsgBox("Preencher lista: " & ex.Message)
        End Try

    End Sub

    'Temporizador================================================================================================
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim filtroTxt As String
        ' Stopping and disabling makes each tick one-shot, so one pause in typing causes one
        ' refill.
        Timer1.Stop()         'Parar o temporizador
        Timer1.Enabled = False
        filtroTxt = TxtFiltro.Text
        PreencherLista("MateriaisRelacoes", filtroTxt)
    End Sub

    Private Sub TxtFiltro_TextChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TxtFiltro.TextChanged
        ' Stop then Start resets the 500 ms countdown, so fast typing keeps postponing the refill
        ' until the user pauses.
        Timer1.Stop()         'Parar o temporizador
        Timer1.Start()         'Começar o disparo do temporizador
    End Sub


#Region "crud relações"
    Private Sub AddRelacao()

        Dim frm As New DadosRelacoes
        ' vl is 0 on this add path and 1 in EditRelacao.
        frm.vl = 0
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            'Inserir no banco de dados
            Dim Crid, codigo, relacao, qt As String
            Crid = frm.lbId.Text
            codigo = Trim(frm.txtMaterial.Text)
            relacao = Trim(frm.txtRelacao.Text)
            ' A comma decimal becomes a point before being sent as the @qt string, so "2,5" is
            ' stored from "2.5".
            qt = frm.txtQt.Text.Replace(",", ".")
            ' Both codes must be non-empty after trimming; the id is passed on as typed and the
            ' quantity with a decimal point, as Editando sends it.
            If codigo = "" Or relacao = "" Then
                MsgBox("Não é possível salvar uma relação com o código vazio. Insira um código!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            'Inserir no banco de dados
            Dim sql As String

            Try
                conexão.Close()
                conexão.Open()
                ' All four values are passed as parameters, including the id taken from the
                ' dialog's label.
                sql = "INSERT INTO MateriaisRelacoes ([id],[Material],[Relacao],[Qt])VALUES (@id,@material,@relacao,@qt)"
                Dim comando As New SqlCommand(sql, conexão)
                comando.Parameters.AddWithValue("@id", Crid)
                comando.Parameters.AddWithValue("@material", codigo)
                comando.Parameters.AddWithValue("@relacao", relacao)
                comando.Parameters.AddWithValue("@qt", qt)
                comando.ExecuteNonQuery()
                conexão.Close()

                ' The refill reuses the current filter so the user's search is kept; it runs only
                ' if the insert did not throw.
                PreencherLista("MateriaisRelacoes", TxtFiltro.Text)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

        End If

    End Sub

    Private Sub EditRelacao()
        'Editar relação selecionada
        Dim frm As New DadosRelacoes
        frm.vl = 1
        conexão.Close()
        conexão.Open()

        Dim Linha As Integer
        Dim Crid, sql As String
        Try
            ' With no current row CurrentRow is Nothing, so reading Index throws and the method
            ' shows a message and leaves.
            Linha = DtvRelacoes.CurrentRow.Index
        Catch ex As Exception
            MsgBox(ex.Message & ": Não é possível editar um registro vazio!")
            Exit Sub
        End Try
		' The id comes from grid column 0, which PreencherLista fills from the table's first
		' column.
		Crid = DtvRelacoes(0, Linha).Value
		sql = "SELECT * FROM MateriaisRelacoes WHERE [id]=@id"
		Try
			Dim comando As SqlCommand = conexão.CreateCommand()
			comando.CommandText = sql
			comando.Parameters.AddWithValue("@id", Crid)
			Dim LEITOR As SqlDataReader = comando.ExecuteReader()
			' If no record has this id, reading LEITOR(0) throws and the catch below reports the
			' error.
			LEITOR.Read()
			' Null fields become " ", which Trim turns into an empty box; a null quantity shows as
			' "0".
			frm.lbId.Text = Trim(If(Not IsDBNull(LEITOR(0)), LEITOR(0), " "))
			frm.txtMaterial.Text = Trim(If(Not IsDBNull(LEITOR(1)), LEITOR(1), " "))
			frm.txtRelacao.Text = Trim(If(Not IsDBNull(LEITOR(2)), LEITOR(2), " "))
			frm.txtQt.Text = Trim(If(Not IsDBNull(LEITOR(3)), LEITOR(3), 0))
			' Closing the connection also ends the reader before the modal dialog opens.
			conexão.Close()
			frm.ShowDialog()
		Catch ex As Exception
			MsgBox("Erro em Editar " & ex.Message & vbCrLf & ex.ToString())
			conexão.Close()
		End Try
        ' The grid is refilled after the dialog closes, whatever its result, and also after a
        ' failed read.
        PreencherLista("MateriaisRelacoes", TxtFiltro.Text)
    End Sub

    Private Sub ApagarRelacao()
        Try
            ' More than one selected row takes the bulk path; a single selection or none falls to
            ' the current-row branch.
            If DtvRelacoes.SelectedRows.Count > 1 Then 'apagar mais de um
                conexão.Close()
                conexão.Open()

                Dim i = DtvRelacoes.CurrentRow.Index
                Dim message As String
                message = "Tem certeza que deseja excluir as relações " _
                    & "selecionadas?  "
                If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For Each dataRow As DataGridViewRow In DtvRelacoes.SelectedRows

                        ' Each delete has its own Try with an empty catch, so a failing row is
                        ' skipped and the loop goes on with the rest.
                        Try
                            Dim id As String = dataRow.Cells(0).Value
                            'Apagar no banco de dados
                            Dim cmd As String
                            cmd = "DELETE " &
                                    "FROM MateriaisRelacoes " &
                                    "WHERE id=@id"
                            Dim comando As New SqlCommand(cmd, conexão)
                            comando.Parameters.AddWithValue("@id", id)
                            comando.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try
                        ' Pumping messages between deletes keeps the form responsive during a long
                        ' selection.
                        Application.DoEvents()

                    Next
                    ' The bulk path rebuilds the grid from the dataset, whereas the single path
                    ' removes the grid row directly.
                    PreencherLista("MateriaisRelacoes", TxtFiltro.Text)
                Else
                    conexão.Close()
                    Exit Sub
                End If
            Else  'apagar apenas uma linha selecionada (currentrow)

                conexão.Close()
                conexão.Open()
                Dim i = DtvRelacoes.CurrentRow.Index
                Dim id, relacao As String
                ' The confirmation text shows columns 1 and 2 of the current row, while the delete
                ' uses the id in column 0.
                id = DtvRelacoes(1, i).Value
                relacao = DtvRelacoes(2, i).Value
                Dim idRelacao As String = DtvRelacoes(0, i).Value

                Dim message As String
                message = "Tem certeza que deseja excluir a relação " & id & " x " & relacao & " ?  "
                If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'Apagar no banco de dados
                Dim cmd As String
                cmd = "DELETE " &
                                    "FROM MateriaisRelacoes " &
                                    "WHERE id=@id"
                Dim comando As New SqlCommand(cmd, conexão)
                comando.Parameters.AddWithValue("@id", idRelacao)
                ' Only after this command succeeds is the row at index i removed from the grid; if
                ' it throws, the catch reports it and the grid is left as it was.
                comando.ExecuteNonQuery()
                    'Apagar no grid
                    DtvRelacoes.Rows.RemoveAt(i)
                Else
                    conexão.Close()
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each button only delegates to the matching routine in the crud region.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddRelacao()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        EditRelacao()
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ApagarRelacao()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub
End Class
