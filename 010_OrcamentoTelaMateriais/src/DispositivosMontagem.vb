''' <summary>
''' Fills fifteen picture boxes with optional images from the folder held in xres when the form
''' loads, and disposes those images when the form is disposed. Each file is checked for existence
''' first, so a missing image leaves its box empty instead of raising an error. Load and Disposed
''' work on the same set of boxes, so a box added to one needs adding to the other.
''' </summary>
Public Class DispositivosMontagem

    ''' <summary>
    ''' xres is joined directly to each file name with no separator added, so it must already end
    ''' with one for the names to resolve inside that folder.
    ''' </summary>
    Private Sub DispositivosMontagem_Load(sender As Object, e As EventArgs) Handles Me.Load

        If System.IO.File.Exists(xres & "disp_00.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "disp_00.png")
            PictureBox1.Image = bf
        End If

        If System.IO.File.Exists(xres & "disp_01.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "disp_01.png")
            PictureBox2.Image = bf
        End If
        ' The letter images A to M map one-to-one onto the boxes pA to pM, each using the same
        ' check-then-load pattern as the two fixed images above.
        If System.IO.File.Exists(xres & "A.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "A.png")
            pA.Image = bf
        End If
        If System.IO.File.Exists(xres & "B.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "B.png")
            pB.Image = bf
        End If
        If System.IO.File.Exists(xres & "C.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "C.png")
            pC.Image = bf
        End If
        If System.IO.File.Exists(xres & "D.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "D.png")
            pD.Image = bf
        End If
        If System.IO.File.Exists(xres & "E.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "E.png")
            pE.Image = bf
        End If
        If System.IO.File.Exists(xres & "F.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "F.png")
            pF.Image = bf
        End If
        If System.IO.File.Exists(xres & "G.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "G.png")
            pG.Image = bf
        End If

        If System.IO.File.Exists(xres & "H.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "H.png")
            pH.Image = bf
        End If
        If System.IO.File.Exists(xres & "I.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "I.png")
            pI.Image = bf
        End If
        If System.IO.File.Exists(xres & "J.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "J.png")
            pJ.Image = bf
        End If

        If System.IO.File.Exists(xres & "K.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "K.png")
            pK.Image = bf
        End If
        If System.IO.File.Exists(xres & "L.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "L.png")
            pL.Image = bf
        End If

        If System.IO.File.Exists(xres & "M.png") Then
            Dim bf As Bitmap = New Bitmap(xres & "M.png")
            pM.Image = bf
        End If

    End Sub

    Private Sub DispositivosMontagem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Release the bitmaps opened in Load so their files are unlocked and their handles freed.
        For Each pb As PictureBox In New PictureBox() {PictureBox1, PictureBox2, pA, pB, pC, pD, pE, pF, pG, pH, pI, pJ, pK, pL, pM}
            ' A box whose file was missing still has Nothing as its Image, so this check skips it.
            If pb.Image IsNot Nothing Then
                pb.Image.Dispose()
            End If
        Next
    End Sub
End Class
