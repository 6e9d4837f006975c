''' <summary>
''' Lets the user pick one of two options. Each button stores 0 or 1 in the public field peca, sets
''' the result to OK and hides the form rather than closing it, so the caller can still read peca.
''' </summary>
Public Class FrmCXM


    Private Sub FrmTipoPorta_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing

        If IsNothing(e) Then
            Exit Sub
        End If

    End Sub

    Public peca As Integer


    Private Sub btnLat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLat.Click
        peca = 0
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnPrat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrat.Click
        peca = 1
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
End Class
