'Aviso de período de avaliação expirado (FrmLicence.btnContinuar)
Public Class FrmExpired
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The button's DialogResult closes the dialog with OK when clicked. AcceptButton lets Enter do
    ''' the same.
    ''' </summary>
    Private WithEvents btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(160, 70)}

    ''' <summary>
    ''' The whole form is built in code: a fixed, centred 400×105 dialog with a two-line message
    ''' label above the OK button.
    ''' </summary>
    Public Sub New()
        Text = "Licença"
        ClientSize = New Size(400, 105)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(New Label With {.AutoSize = False, .Size = New Size(376, 50), .Location = New Point(12, 12),
                                     .Text = "O período de avaliação expirou!" & vbCrLf & "Ative o software para continuar a usá-lo."})
        Controls.Add(btnOk)
        AcceptButton = btnOk
    End Sub
End Class
