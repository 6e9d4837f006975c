''' <summary>
''' Asks what FrmMateriais imports: TIPOS 1 = a folder of textures (FrmImportTextura), 2 = a text
''' or CSV file with a column mapping (FrmProcessando).
''' </summary>
Public Class TipoImport

    Public TIPOS As Integer = 0

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        TIPOS = If(RdTextura.Checked, 1, 2)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
