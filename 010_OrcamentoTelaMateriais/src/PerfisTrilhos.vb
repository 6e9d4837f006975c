''' <summary>
''' Detail control for rails. It loads trilho_1.png from xres when the file exists, and frees the
''' bitmap again when the control is disposed.
''' </summary>
Public Class PerfisTrilhos

    Private Sub PerfisTrilhos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing picture under xres leaves the box empty.
        If System.IO.File.Exists(xres & "trilho_1.png") Then
            Dim bmp As New Bitmap(xres & "trilho_1.png")
            PictureBox1.Image = bmp
        End If
    End Sub

    Private Sub PerfisTrilhos_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
    End Sub
End Class
