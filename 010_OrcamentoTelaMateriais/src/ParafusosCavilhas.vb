' On load, fills eight picture boxes with images read from files named by appending fixed names to
' xres, skipping any file that is absent, and disposes those images when the form is disposed.
Imports System.Drawing
Imports System.Windows.Forms
Public Class ParafusosCavilhas

   Private Sub ParafusosCavilhas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      ' Each name is appended straight to xres with no separator added, so xres must already end
      ' with one; a missing file leaves its box empty instead of raising an error.
      If System.IO.File.Exists(xres & "cav_1.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "cav_1.png")
         PictureBox1.Image = bmp
      End If

      If System.IO.File.Exists(xres & "cav_2.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "cav_2.png")
         PictureBox2.Image = bmp
      End If

      If System.IO.File.Exists(xres & "cav_3.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "cav_3.png")
         PictureBox3.Image = bmp
      End If
      ' Each lettered file goes to the box with the same letter, A.png into pA through E.png into
      ' pE.
      If System.IO.File.Exists(xres & "A.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "A.png")
         pA.Image = bmp
      End If

      If System.IO.File.Exists(xres & "B.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "B.png")
         pB.Image = bmp
      End If

      If System.IO.File.Exists(xres & "C.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "C.png")
         pC.Image = bmp
      End If

      If System.IO.File.Exists(xres & "D.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "D.png")
         pD.Image = bmp
      End If

      If System.IO.File.Exists(xres & "E.png") Then
         Dim bmp As Bitmap = New Bitmap(xres & "E.png")
         pE.Image = bmp
      End If
   End Sub

   Private Sub ParafusosCavilhas_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
      ' Bitmaps built from a file path keep that file locked until disposed, so disposing them
      ' here releases the files; boxes left empty on load are skipped.
      For Each pb As PictureBox In New PictureBox() {PictureBox1, PictureBox2, PictureBox3, pA, pB, pC, pD, pE}
         If pb.Image IsNot Nothing Then pb.Image.Dispose()
      Next
   End Sub
End Class
