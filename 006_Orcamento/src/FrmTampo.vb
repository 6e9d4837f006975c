''' <summary>
''' Asks which base part to work on: a part button stores its code in tp, reports OK and hides the
''' form, while exit reports Cancel and closes it.
''' </summary>
Public Class FrmTampo

    ''' <summary>
    ''' Base part picked: 0 top (tampo), 1 splashback (espelho). Cancel leaves -1, which opens
    ''' nothing.
    ''' </summary>
    Public tp As Integer = -1

    Private Sub btnTampo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTampo.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tp = 0
        Me.Hide()
    End Sub

    Private Sub btnEspelho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEspelho.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        tp = 1
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Exit does not touch tp, so a form that already returned a pick still holds that code after a
    ''' cancel.
    ''' </summary>
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
