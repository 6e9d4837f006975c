''' <summary>
''' Detail control for common handles. It shows pux_1.png from xres if present, and disposes that
''' bitmap when the control itself is disposed.
''' </summary>
Public Class PuxadoresComuns

    Private Sub PuxadoresComuns_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing picture under xres leaves the box empty.
        If System.IO.File.Exists(xres & "pux_1.png") Then
            Dim bmp As New Bitmap(xres & "pux_1.png")
            PictureBox1.Image = bmp
        End If
    End Sub

    Private Sub PuxadoresComuns_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
    End Sub
End Class
