' Looks up a door code in the Portas table and, when the row's third column is 2, shows a fresh
' copy of this form modally so the user picks Yes or No; bq returns that choice through
' DialogResult.
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace Relatorios
Public Class Escolha
    Public Shared ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public Shared conexão As New SqlConnection(ConnString)

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click

        If RadioButton2.Checked = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        ElseIf RadioButton1.Checked = True Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
        Me.Close()
    End Sub
    Public Sub bq(ByRef Movel As String, ByRef Tipo As String)

        RadioButton1.Checked = True
        DialogResult = Windows.Forms.DialogResult.No
        Dim form As New Escolha
        Dim Desc As String = Nothing

        ' Closing first keeps Open from failing if an earlier call left the shared connection
        ' open.
        conexão.Close()
        conexão.Open()

        Dim CadastroPorta As String = "SELECT * FROM dbo.Portas Where Codigo=@Codigo"
        Dim COM As DbCommand = conexão.CreateCommand
        COM.CommandText = CadastroPorta
        Dim parCodigo As DbParameter = COM.CreateParameter
        parCodigo.ParameterName = "@Codigo"
        parCodigo.Value = If(Tipo, String.Empty)
        COM.Parameters.Add(parCodigo)

        Try
            Dim reader As DbDataReader
            reader = COM.ExecuteReader
            reader.Read()
            Desc = CStr(reader(1))
            form.txtTipo.Text = Desc
            form.txtMovel.Text = Movel
            ' The third column is trimmed and converted, so " 2 " opens the dialog; any other
            ' number leaves the result at No.
            If CInt(LTrim(RTrim(CStr(reader(2))))) = 2 Then
                DialogResult = form.ShowDialog()
            End If
        Catch ex As Exception
            ' Any failure, such as no matching row where reader(1) throws, lands here with
            ' DialogResult still No.
            MsgBox(ex.Message + ": " + "Porta não cadastrada")
        End Try
        conexão.Close()
        form.Dispose()
    End Sub
    Private Sub Escolha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RadioButton1.Checked = True
    End Sub
End Class
End Namespace
