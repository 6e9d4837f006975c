' Reacts to a new pick in CbTabelas only while flagSelect is true and the list has items. It shows
' the trimmed name, stores it in NomeTabela, reloads PecaAtual through LerPeca and then redraws
' the 280 by 210 preview in Panel1.
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    Private Sub CbTabelas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbTabelas.SelectedIndexChanged
        If flagSelect Then
            If CbTabelas.Items.Count > 0 Then
                'Selecionar tabela
                MsgBox("Tabela Selecionada: " & LTrim(RTrim(CbTabelas.SelectedItem)))
                NomeTabela = LTrim(RTrim(CbTabelas.SelectedItem))
                'Ler dados das peças da tabela que foram gravados na tabela
                LerPeca(PecaAtual, True)
                'atualizar
                Call PreviewPeca(Me.Panel1, 280, 210, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)

            End If
        End If
    End Sub
End Class
