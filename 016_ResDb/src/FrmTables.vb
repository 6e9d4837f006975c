''' <summary>
''' Keeps five public flags in step with the check column (column 0) of a five-row grid filled on
''' load. Each row index maps to one flag: 0 Chapas, 1 Fitas, 2 Revestimentos, 3 Outros, 4 Tabelas.
''' The header checkbox sets every cell and every flag at once, while a click on one cell toggles
''' only that row's cell and flag.
''' </summary>
Public Class FrmTables

    Public Chapas As Boolean = True
    Public Fitas As Boolean = True
    Public Revestimentos As Boolean = True
    Public Outros As Boolean = True
    Public Tabelas As Boolean = True

    Private Sub ChkSelect_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelect.CheckedChanged

        ' Cells hold 1 or 0 rather than True/False, the same values the click handler compares and
        ' writes.
        If ChkSelect.Checked Then
            For Each r As DataGridViewRow In DtvItens.Rows
                r.Cells(0).Value = 1
            Next
            Chapas = True
            Fitas = True
            Revestimentos = True
            Outros = True
            Tabelas = True
        Else
            For Each r As DataGridViewRow In DtvItens.Rows
                r.Cells(0).Value = 0
            Next
            Chapas = False
            Fitas = False
            Revestimentos = False
            Outros = False
            Tabelas = False
        End If

    End Sub

    Private Sub DtvSobras_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvItens.CellContentClick

        Dim idx = e.RowIndex

        ' A row index of -1 means the header row, so header clicks are ignored; clicks outside
        ' column 0 change nothing.
        If e.ColumnIndex = 0 And idx >= 0 Then
            If DtvItens(e.ColumnIndex, idx).Value = 0 Then
                DtvItens(e.ColumnIndex, idx).Value = 1
                ' A row index above 4 would toggle its cell but leave every flag unchanged.
                Select Case idx
                    Case 0
                        Chapas = True
                    Case 1
                        Fitas = True
                    Case 2
                        Revestimentos = True
                    Case 3
                        Outros = True
                    Case 4
                        Tabelas = True
                End Select
            Else
                DtvItens(e.ColumnIndex, idx).Value = 0
                Select Case idx
                    Case 0
                        Chapas = False
                    Case 1
                        Fitas = False
                    Case 2
                        Revestimentos = False
                    Case 3
                        Outros = False
                    Case 4
                        Tabelas = False
                End Select
            End If
        End If
    End Sub

    Private Sub FrmSelectSobras_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The row order must match the Select Case mapping in the click handler, and the leading 1
        ' matches the flags starting True.
        DtvItens.Rows.Add(1, "Chapas")
        DtvItens.Rows.Add(1, "Fitas")
        DtvItens.Rows.Add(1, "Revestimentos")
        DtvItens.Rows.Add(1, "Outros")
        DtvItens.Rows.Add(1, "Tabelas")

    End Sub
End Class
