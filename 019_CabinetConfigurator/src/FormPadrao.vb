''' <summary>
''' A plain form that closes when its KeyDown handler receives Escape; its load handler does
''' nothing.
''' </summary>
Public Class Formpadrao

  Private Sub FormPadrao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

  End Sub

  Private Sub FormPadrao_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Escape Then
      Me.Close()
    End If

  End Sub

End Class
