Namespace Relatorios
''' <summary>
''' Picks the quote's client from ClientesN (search by name or code). OK sets arqclient to
''' "code;name;" and then lets FrmContatos pick the contact into arqcontato.
''' </summary>
Public Class FrmAddCliente

    ' ClientesN, read once; the search filters it as the user types.
    Private clientes As DataTable

    Private Sub FrmAddCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        clientes = ClientesDS().Tables("Clientes")
        PreencherLista()
    End Sub

    Private Sub PreencherLista()
        DtvClientes.Rows.Clear()
        Dim busca As String = LCase(Trim(txtBusca.Text))
        For Each row In clientes.Rows.Cast(Of DataRow).Where(Function(r) {0, 2, 3}.Any(Function(c) LCase(r(c).ToString).Contains(busca))).OrderBy(Function(r) r(2).ToString)
            DtvClientes.Rows.Add(Trim(row(0).ToString), Trim(row(2).ToString), Trim(row(3).ToString), Trim(row(5).ToString))
        Next
    End Sub

    Private Sub txtBusca_TextChanged(sender As Object, e As EventArgs) Handles txtBusca.TextChanged
        PreencherLista()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, DtvClientes.CellDoubleClick
        If IsNothing(DtvClientes.CurrentRow) Then
            MsgBox("Selecione um cliente.", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If
        Dim codigo As String = DtvClientes(0, DtvClientes.CurrentRow.Index).Value
        arqclient = codigo & ";" & DtvClientes(1, DtvClientes.CurrentRow.Index).Value & ";"
        arqcontato = codigo & ";;;"
        If IsNumeric(codigo) Then
            Dim contatos As New FrmContatos With {.CodigoClient = CInt(codigo)}
            contatos.ShowDialog()
        End If
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
End Namespace
