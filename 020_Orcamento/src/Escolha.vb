' Looks up a door code in dbo.Portas and, when its third column is 2, opens a second Escolha
' dialog whose radio choice is returned as Yes or No. Buscar shares one static connection, opening
' and closing it around the query.
Imports System.Data.SqlClient
Imports System.Data.Common
Partial Public Class Escolha
    Public Shared ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public Shared conexão As New SqlConnection(ConnString)

#Region "Botões"
    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        ' Leaves DialogResult unchanged when neither option is checked.
        If RadioButton2.Checked Then
            Me.DialogResult = DialogResult.Yes
        ElseIf RadioButton1.Checked Then
            Me.DialogResult = DialogResult.No
        End If
        Me.Close()
    End Sub

#End Region

    Public Sub Buscar(ByRef Movel As String, ByRef Tipo As String)
        RadioButton1.Checked = True
        ' No is the result whenever the dialog is not shown or the lookup fails.
        DialogResult = Windows.Forms.DialogResult.No


        Dim ComandoBusca As DbCommand
        Dim e As New Escolha
        Dim cb_tipo As String = Nothing
        ' Closing first lets Open succeed even if an earlier call left the shared connection open.
        conexão.Close()
        conexão.Open()
        Dim tPai As DbDataReader

        Dim SQL As String = "SELECT * FROM dbo.Portas Where Codigo=@Codigo"

        ComandoBusca = conexão.CreateCommand
        ComandoBusca.CommandText = SQL
        Dim prmCodigo As DbParameter = ComandoBusca.CreateParameter()
        prmCodigo.ParameterName = "@Codigo"
        ' A Nothing Tipo is sent as an empty string.
        prmCodigo.Value = If(Tipo, String.Empty)
        ComandoBusca.Parameters.Add(prmCodigo)
        Try
            tPai = ComandoBusca.ExecuteReader
            ' If no row matches, reading tPai(1) throws and the catch reports the door as not
            ' registered.
            tPai.Read()
            cb_tipo = CStr(tPai(1))
            e.txtTipo.Text = cb_tipo
            e.txtMovel.Text = Movel
            If CInt(LTrim(RTrim(CStr(tPai(2))))) = 2 Then DialogResult = e.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message & ": Porta não cadastrada")
        End Try
        e.Dispose()

        conexão.Close()
    End Sub

    Private Sub Escolha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.RadioButton1.Checked = True
    End Sub
End Class
