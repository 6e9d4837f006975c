''' <summary>
''' Detail control for bar handles. It displays pux_barra.png from xres when the file exists, and
''' disposes the bitmap when the control is disposed.
''' </summary>
Public Class PuxadoresEmBarras

    Private Sub PuxadoresEmBarras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing picture under xres leaves the box empty.
        If System.IO.File.Exists(xres & "pux_barra.png") Then
            Dim bmp As New Bitmap(xres & "pux_barra.png")
            PictureBox1.Image = bmp
        End If
    End Sub

    Private Sub PuxadoresEmBarras_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
    End Sub
End Class
