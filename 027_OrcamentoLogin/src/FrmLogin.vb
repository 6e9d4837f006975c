''' <summary>
''' Checks a typed user name and password against the Usuarios table over the connection it is
''' given, and reports the outcome through DialogResult: OK on a match, Abort otherwise. On success
''' the user name is kept in Usuario and set as the drawing's LISP symbol mUser.
''' </summary>
Public Class FrmLogin
    Private doc As Document
    Private conexão As SqlConnection
    Public Usuario As String

    Public Sub New(ByRef document As Document, ByRef conexao As SqlConnection)
        InitializeComponent()
        doc = document
        conexão = conexao
    End Sub

    'Confere usuário e senha em Usuarios; se corretos, guarda o usuário na variável mUser do desenho
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim dt As New DataTable
        ' Both sides are trimmed and lowercased, so the user name matches regardless of case and
        ' surrounding spaces.
        Dim cmd As New SqlCommand("SELECT * FROM Usuarios WHERE LOWER(LTRIM(RTRIM(Usuario)))=@usuario", conexão)
        cmd.Parameters.AddWithValue("@usuario", Trim(txtUsuario.Text).ToLower)
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)

        ' Only the first row is checked, and its trimmed second column must equal the password
        ' text exactly.
        If dt.Rows.Count > 0 AndAlso Trim(dt.Rows(0).Item(1).ToString) = txtSenha.Text Then
            Usuario = Trim(dt.Rows(0).Item(0).ToString)
            doc.SetLispSymbol("mUser", Usuario)
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Abort
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
