Public Class FrmTipoFundo

    ''' <summary>
    ''' True once a choice was made (the caller keeps it in VisibFrm1).
    ''' </summary>
    Public shfrm As Boolean

    ''' <summary>
    ''' Drawer bottom picked: 0 outer drawers (type TOT), 1 inner drawers (type INT). Cancel leaves
    ''' -1, which opens nothing.
    ''' </summary>
    Public tfgv As Integer = -1

    Private Sub btnFundoExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFundoExt.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tfgv = 0
        shfrm = True
        Me.Hide()
    End Sub

    Private Sub btnFundoInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFundoInt.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tfgv = 1
        shfrm = True
        Me.Hide()
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
