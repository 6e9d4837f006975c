' Handles clicks in the DtvOutros grid. A click in column 0 opens a FrmPesquisa dialog limited to
' material types chosen from the piece code in txtCodigoPeca, and on OK writes the picked piece
' and its material into that row. A click in column 8 toggles the cell. After any click, the
' preview is invalidated and redrawn.
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    Private Sub DtvOutros_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvOutros.CellClick
        Dim Ln As Integer = e.RowIndex
        ' Header clicks give a RowIndex of -1, so Ln >= 0 skips them.
        If e.ColumnIndex = 0 And Ln >= 0 Then
            Dim FrmEscolha As New FrmPesquisa
            ' The code is trimmed and lowercased first, so " PtAbrir" matches "ptabrir".
            Select Case Trim(LCase(txtCodigoPeca.Text))
                Case "ptabrir"
                    ReDim FrmEscolha.TipoMat(3)
                    FrmEscolha.TipoMat(0) = 16 'ptabrir
                    FrmEscolha.TipoMat(1) = 18 'sobra
                    FrmEscolha.TipoMat(2) = 19 'exibicao

                Case "ptbasc"
                    ReDim FrmEscolha.TipoMat(4)
                    FrmEscolha.TipoMat(0) = 13 'ptcorrer
                    FrmEscolha.TipoMat(1) = 16 'ptabrir
                    FrmEscolha.TipoMat(2) = 18 'sobra
                    FrmEscolha.TipoMat(3) = 19 'exibicao
                Case "ptintinf", "ptintsup", "ptinttot", "ptexttot"
                    ReDim FrmEscolha.TipoMat(4)
                    FrmEscolha.TipoMat(0) = 7 'ptint
                    FrmEscolha.TipoMat(1) = 15 'ptext
                    FrmEscolha.TipoMat(2) = 18 'sobra
                    FrmEscolha.TipoMat(3) = 19 'exibicao

                Case "gaveta"
                    ReDim FrmEscolha.TipoMat(3)
                    FrmEscolha.TipoMat(0) = 17 ' especial
                    FrmEscolha.TipoMat(1) = 18 'sobra
                    FrmEscolha.TipoMat(2) = 19 'exibicao
                ' Unlisted codes may only pick the two shared types, 18 and 19.
                Case Else
                    ReDim FrmEscolha.TipoMat(2)
                    FrmEscolha.TipoMat(0) = 18 'sobra
                    FrmEscolha.TipoMat(1) = 19 'exibicao
            End Select
            FrmEscolha.ShowDialog()
            If FrmEscolha.DialogResult = DialogResult.OK Then
                ' Line feeds are stripped from the selection before the lookup.
                Dim xPeca As String = Trim(FrmEscolha.MatSelect).Replace(Chr(10), "")
                Dim xCor As String = Nothing
                Dim xMat As String = Nothing
                ' Only xPeca and xMat go back into the grid; xCor is filled but unused here.
                GetMaterial(xPeca, xMat, xCor, Nothing, Nothing, Nothing, Nothing)
                DtvOutros.Item(0, Ln).Value = xPeca
                DtvOutros.Item(1, Ln).Value = xMat

            End If
            ' A form shown with ShowDialog is not disposed on close, so it is released here.
            FrmEscolha.Dispose()
        End If
        If e.ColumnIndex = 8 And Ln >= 0 Then
            ' A value of 0 becomes 1, and any other value becomes 0.
            If DtvOutros.Item(8, Ln).Value = 0 Then
                DtvOutros.Item(8, Ln).Value = 1
            Else
                DtvOutros.Item(8, Ln).Value = 0
            End If
        End If
        GrPreview.Invalidate()
        PreviewFura(GrPreview, 320, 250, Brushes.White)
    End Sub
End Class
