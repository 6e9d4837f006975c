'Tela de configuração: edita os parâmetros (Parametros) e os usuários e senhas (Usuarios)
Public Class FrmConfig
    Private doc As Document
    Private conexão As SqlConnection
    Private Parametros As New DataTable
    Private Usuarios As New DataTable

    Public Sub New(ByRef document As Document, ByRef conexao As SqlConnection)
        InitializeComponent()
        doc = document
        conexão = conexao
    End Sub

    Private Sub FrmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fill opens and closes the connection itself, so the connection can stay closed outside
        ' btnSalvar.
        Dim da As New SqlDataAdapter("SELECT * FROM Parametros ORDER BY Codigo", conexão)
        da.Fill(Parametros)
        da = New SqlDataAdapter("SELECT * FROM Usuarios", conexão)
        da.Fill(Usuarios)
        ' Marking the loaded rows unchanged means RowState in btnSalvar reflects only edits made
        ' in the grids.
        Parametros.AcceptChanges()
        Usuarios.AcceptChanges()
        ' The first column is the key in the UPDATE's WHERE clause, so it cannot be edited in the
        ' grid.
        Parametros.Columns(0).ReadOnly = True
        DtvParametros.DataSource = Parametros
        DtvUsuarios.DataSource = Usuarios
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' Ending the edit pushes a cell still being edited into its table before the row states
        ' are read.
        DtvParametros.EndEdit()
        DtvUsuarios.EndEdit()
        conexão.Open()
        Try
            ' Only modified parameter rows are written; rows added or deleted in this grid are not
            ' saved.
            For Each row As DataRow In Parametros.GetChanges(DataRowState.Modified)?.Rows.Cast(Of DataRow).ToArray
                Dim cmd As New SqlCommand("UPDATE Parametros SET [Descrição]=@descricao, [Valor]=@valor WHERE [Codigo]=@codigo", conexão)
                cmd.Parameters.AddWithValue("@descricao", row.Item(1))
                cmd.Parameters.AddWithValue("@valor", row.Item(2))
                cmd.Parameters.AddWithValue("@codigo", row.Item(0))
                cmd.ExecuteNonQuery()
            Next
            For Each row As DataRow In Usuarios.Rows.Cast(Of DataRow).ToArray
                ' A changed user is deleted by its original name and inserted again with all
                ' current values, so renaming works too: editing Usuario from ana to bia deletes
                ' ana and inserts bia.
                If row.RowState = DataRowState.Deleted OrElse row.RowState = DataRowState.Modified Then
                    Dim cmd As New SqlCommand("DELETE FROM Usuarios WHERE Usuario=@usuario", conexão)
                    ' The original version is read because a deleted row has no current values.
                    cmd.Parameters.AddWithValue("@usuario", row.Item(0, DataRowVersion.Original))
                    cmd.ExecuteNonQuery()
                End If
                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then InsertUsuario(row).ExecuteNonQuery()
            Next
        Finally
            conexão.Close()
        End Try
        Parametros.AcceptChanges()
        Usuarios.AcceptChanges()
        DialogResult = DialogResult.OK
    End Sub

    Private Function InsertUsuario(row As DataRow) As SqlCommand
        Dim nomes As New List(Of String)
        For Each col As DataColumn In Usuarios.Columns
            nomes.Add(col.ColumnName)
        Next
        ' The column list comes from the loaded table, so with columns A and B the text is INSERT
        ' INTO Usuarios ([A],[B]) VALUES (@p0,@p1).
        Dim cmd As New SqlCommand("INSERT INTO Usuarios ([" & String.Join("],[", nomes) & "]) VALUES (@p" & String.Join(",@p", Enumerable.Range(0, nomes.Count)) & ")", conexão)
        For i As Integer = 0 To nomes.Count - 1
            cmd.Parameters.AddWithValue("@p" & i, row.Item(i))
        Next
        Return cmd
    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
