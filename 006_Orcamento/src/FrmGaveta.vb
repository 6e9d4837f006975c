''' <summary>
''' Offers four choices and an exit. Each choice button sets the result to OK, stores 1, 2, 3 or 4
''' in the public field gv and hides the form, so whoever showed it can still read gv. The exit
''' button sets Cancel and closes the form instead, leaving gv unchanged, which is 0 on a new
''' instance. The closing and load handlers do no work.
''' </summary>
Public Class FrmGaveta

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public gv As Integer

    Private Sub btnFrenteGV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrenteGV.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gv = 1
        Me.Hide()
    End Sub

    Private Sub btnCFrenteGV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFrenteGV.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gv = 2
        Me.Hide()
    End Sub

    Private Sub btnLateraisGV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLateraisGV.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gv = 3
        Me.Hide()


    End Sub

    Private Sub btnTraseiraGV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraseiraGV.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gv = 4
        Me.Hide()
    End Sub

    Private Sub FrmGaveta_Closing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        If IsNothing(e) Then
            Exit Sub
        End If
    End Sub

    Private Sub FrmGaveta_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
