' Loads up to six PNG pictures from the folder path held in xres into this form's picture boxes
' when it opens, skipping any file that is absent, and disposes whichever bitmaps were loaded once
' the form itself is disposed.
Imports System.IO

Public Class Dobradicas

    Private Sub Dobradicas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' xres is joined directly to the file name, so it must already end with a path separator;
        ' a missing file leaves the box without an image.
        If File.Exists(xres & "dobr_1.png") Then
            ' The bitmap stays in use by the picture box, so it is not disposed here; the Disposed
            ' handler releases it.
            Dim BmpGrande As New Bitmap(xres & "dobr_1.png")
            PictureBox1.Image = BmpGrande
        End If

        If File.Exists(xres & "A.png") Then
            Dim BmpGrande As New Bitmap(xres & "A.png")
            pA.Image = BmpGrande
        End If

        If File.Exists(xres & "B.png") Then
            Dim BmpGrande As New Bitmap(xres & "B.png")
            pB.Image = BmpGrande
        End If

        If File.Exists(xres & "C.png") Then
            Dim BmpGrande As New Bitmap(xres & "C.png")
            pC.Image = BmpGrande
        End If

        If File.Exists(xres & "D.png") Then
            Dim BmpGrande As New Bitmap(xres & "D.png")
            pD.Image = BmpGrande
        End If

        If File.Exists(xres & "E.png") Then
            Dim BmpGrande As New Bitmap(xres & "E.png")
            pE.Image = BmpGrande
        End If

    End Sub

    Private Sub Dobradicas_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Boxes whose file was missing still have Nothing as their image and are skipped.
        For Each pb As PictureBox In New PictureBox() {PictureBox1, pA, pB, pC, pD, pE}
            If pb.Image IsNot Nothing Then pb.Image.Dispose()
        Next
    End Sub
End Class
