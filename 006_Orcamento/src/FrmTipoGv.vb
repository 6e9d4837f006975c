Public Class FrmTipoGv

    ''' <summary>
    ''' Drawer kind picked: 0 outer drawers (type TOT), 1 inner drawers (type INT). Cancel leaves
    ''' -1, which keeps the type read from the database.
    ''' </summary>
    Public tgv As Integer = -1

    Private Sub btnGvExterna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGvExterna.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tgv = 0
        Me.Hide()
    End Sub

    Private Sub btnGvInterna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGvInterna.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tgv = 1
        Me.Hide()
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
