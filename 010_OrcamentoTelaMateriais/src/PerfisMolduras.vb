Public Class PerfisMolduras

    Private Sub PerfisMolduras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing picture under xres leaves the box empty.
        If System.IO.File.Exists(xres & "perfil_1.png") Then
            Dim bmp As New Bitmap(xres & "perfil_1.png")
            PictureBox1.Image = bmp
        End If
    End Sub

End Class
