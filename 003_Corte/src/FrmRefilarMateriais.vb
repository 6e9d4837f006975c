''' <summary>
''' Keeps the flag columns 0 and 1 of DtvSobras in step, either row by row through cell clicks or
''' for all rows through the two check boxes. Column 2 holds a material code that is looked up in
''' xListaMateriais. Column 1 is set only when no material has that code or its Tipo is outside 5 to
''' 8. Clearing column 0 also clears column 1.
''' </summary>
Public Class FrmRefilarMateriais

    ''' <summary>
    ''' Checking sets only column 0; unchecking clears both columns, the same as a single-cell click
    ''' does.
    ''' </summary>
    Private Sub ChkSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSelectOtimiz.CheckedChanged
        If ChkSelectOtimiz.Checked = True Then
            For Each row As DataGridViewRow In DtvSobras.Rows
                row.Cells(0).Value = 1
            Next
        Else
            For Each row As DataGridViewRow In DtvSobras.Rows
                row.Cells(0).Value = 0
                row.Cells(1).Value = 0
            Next
        End If
    End Sub


    Private Sub DtvSobras_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvSobras.CellContentClick
        Dim tR As Integer = e.RowIndex
        ' Header clicks give RowIndex -1, so tR >= 0 skips them.
        If e.ColumnIndex = 0 And tR >= 0 Then
            If DtvSobras(e.ColumnIndex, tR).Value = 0 Then
                DtvSobras(e.ColumnIndex, tR).Value = 1
            Else
                DtvSobras(e.ColumnIndex, tR).Value = 0
                DtvSobras(1, tR).Value = 0
            End If
        End If
        If e.ColumnIndex = 1 And tR >= 0 Then
            ' Mat is Nothing when no material matches, and that still lets column 1 be set.
            Dim Mat As Material = xListaMateriais.Find(Function(ByVal M As Material) M.Codigo = DtvSobras(2, tR).Value)

            If DtvSobras(e.ColumnIndex, tR).Value = 0 Then
                If IsNothing(Mat) OrElse Not (Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8) Then
                    DtvSobras(e.ColumnIndex, tR).Value = 1
                End If
            Else
                DtvSobras(e.ColumnIndex, tR).Value = 0
            End If
        End If
    End Sub

    Private Sub FrmSelectSobras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage(Me, 0)
    End Sub

    Private Sub ChkSelectRef_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSelectRef.CheckedChanged

        If ChkSelectRef.Checked = True Then
            For Each row As DataGridViewRow In DtvSobras.Rows
                ' For Tipo 5 to 8, the row's column 1 keeps its current value.
                Dim Mat As Material = xListaMateriais.Find(Function(ByVal M As Material) M.Codigo = row.Cells(2).Value)
                If IsNothing(Mat) OrElse Not (Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8) Then
                    row.Cells(1).Value = 1
                End If
            Next
        Else
            For Each row As DataGridViewRow In DtvSobras.Rows
                row.Cells(1).Value = 0
            Next
        End If


    End Sub
End Class
