Public Class FrmTipoPorta

    ''' <summary>
    ''' Set by the caller for upper cabinets (SUP), which have no drawer front to offer.
    ''' </summary>
    Public sup As Boolean

    ''' <summary>
    ''' Door picked: 0 hinged door, 1 flap door, 2 drawer front. Cancel leaves -1, which opens
    ''' nothing.
    ''' </summary>
    Public ptt As Integer = -1

    Private Sub FrmTipoPorta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnGaveta.Visible = Not sup
    End Sub

    Private Sub btnAbrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbrir.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ptt = 0
        Me.Hide()
    End Sub

    Private Sub btnBasc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBasc.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ptt = 1
        Me.Hide()
    End Sub

    Private Sub btnGaveta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGaveta.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ptt = 2
        Me.Hide()
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
