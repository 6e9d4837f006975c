''' <summary>
''' Asks which inner-cabinet part to work on: each part button stores its code in intpeca, reports
''' OK and hides the form, while exit reports Cancel and closes it.
''' </summary>
Public Class FrmTipoInterno

    ''' <summary>
    ''' Inner-cabinet part picked: 1 sides, 2 shelves, 3 back. Cancel leaves 0, which opens nothing.
    ''' </summary>
    Public intpeca As Integer

    Private Sub btnLateral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLateral.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        intpeca = 1
        Me.Hide()
    End Sub

    Private Sub btnPrateleira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrateleira.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        intpeca = 2
        Me.Hide()
    End Sub

    Private Sub btnFundo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFundo.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        intpeca = 3
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Exit leaves intpeca as it is, so a cancel after an earlier pick on the same form still gives
    ''' that pick's code, not 0.
    ''' </summary>
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
