''' <summary>
''' Loads diagram images from disk into the form's picture boxes when it opens and releases them
''' when it is disposed. Each of the fifteen boxes gets one fixed PNG name appended directly to the
''' prefix held in xres. A box whose file is missing keeps whatever image it already had. The
''' Disposed handler must walk the same boxes that the Load handler fills.
''' </summary>
Public Class Corredicas

    Private Sub Corredicas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The existence check skips a missing file instead of letting the Bitmap constructor
        ' throw; an unreadable or corrupt image is still not caught.
        If System.IO.File.Exists(xres & "corredica_1.png") Then
            ' A Bitmap opened from a path keeps that file locked until the Bitmap is disposed, so
            ' the file stays in use while the form is open.
            Dim bmp As New Bitmap(xres & "corredica_1.png")
            PictureBox1.Image = bmp
        End If

        If System.IO.File.Exists(xres & "corredica_lateral.png") Then
            Dim bmp As New Bitmap(xres & "corredica_lateral.png")
            PictureBox2.Image = bmp
        End If

        If System.IO.File.Exists(xres & "A.png") Then
            Dim bmp As New Bitmap(xres & "A.png")
            pA.Image = bmp
        End If

        If System.IO.File.Exists(xres & "B.png") Then
            Dim bmp As New Bitmap(xres & "B.png")
            pB.Image = bmp
        End If

        If System.IO.File.Exists(xres & "C.png") Then
            Dim bmp As New Bitmap(xres & "C.png")
            pC.Image = bmp
        End If

        If System.IO.File.Exists(xres & "D.png") Then
            Dim bmp As New Bitmap(xres & "D.png")
            pD.Image = bmp
        End If

        If System.IO.File.Exists(xres & "E.png") Then
            Dim bmp As New Bitmap(xres & "E.png")
            pE.Image = bmp
        End If

        If System.IO.File.Exists(xres & "F.png") Then
            Dim bmp As New Bitmap(xres & "F.png")
            pF.Image = bmp
        End If

        If System.IO.File.Exists(xres & "G.png") Then
            Dim bmp As New Bitmap(xres & "G.png")
            pG.Image = bmp
        End If

        If System.IO.File.Exists(xres & "H.png") Then
            Dim bmp As New Bitmap(xres & "H.png")
            pH.Image = bmp
        End If

        If System.IO.File.Exists(xres & "I.png") Then
            Dim bmp As New Bitmap(xres & "I.png")
            pI.Image = bmp
        End If

        If System.IO.File.Exists(xres & "J.png") Then
            Dim bmp As New Bitmap(xres & "J.png")
            pJ.Image = bmp
        End If

        If System.IO.File.Exists(xres & "K.png") Then
            Dim bmp As New Bitmap(xres & "K.png")
            pK.Image = bmp
        End If

        If System.IO.File.Exists(xres & "L.png") Then
            Dim bmp As New Bitmap(xres & "L.png")
            pL.Image = bmp
        End If

        If System.IO.File.Exists(xres & "M.png") Then
            Dim bmp As New Bitmap(xres & "M.png")
            pM.Image = bmp
        End If
    End Sub

    Private Sub Corredicas_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Any box added to the Load handler must also be listed here, or its image is never
        ' released.
        For Each pb As PictureBox In New PictureBox() {PictureBox1, PictureBox2, pA, pB, pC, pD, pE, pF, pG, pH, pI, pJ, pK, pL, pM}
            ' Disposing releases the file lock taken at load; boxes whose file was absent may hold
            ' no image and are skipped.
            If pb.Image IsNot Nothing Then pb.Image.Dispose()
        Next
    End Sub
End Class
