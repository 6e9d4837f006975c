' Handles clicks on the DtvOutros grid. A click in column 0 opens FrmPesquisa, limited to material
' type codes chosen by the piece family in txtCodigoPeca. The chosen code and its description from
' ListaMateriais then go into columns 0 and 1. A click in column 8 flips that cell between 0 and
' 1. Every click first clears flagOutPreview and sets flagOutros, then ends by invalidating
' GrPreview and redrawing it with PreviewFura.
Imports System.Math
Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    Private Sub DtvOutros_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DtvOutros.CellClick
        flagOutPreview = False
        Dim row As Integer = e.RowIndex
        flagOutros = True
        ' Row -1 is the header row, so header clicks never open the search form.
        If e.ColumnIndex = 0 And row >= 0 Then
            Dim frm As New FrmPesquisa
            Dim texto As String = ""
            ' Suffixed variants such as "ptbasc_ss" fold into their base family. Any other code
            ' passes through unchanged, so "gaveta" reaches its own case below.
            Select Case txtCodigoPeca.Text
                Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                    texto = "topo"
                Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                    texto = "ptabrir"
                Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                    texto = "ptbasc"
                Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                    texto = "ptintinf"
                Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                    texto = "ptextinf"
                Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                    texto = "ptintsup"
                Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                    texto = "ptextsup"
                Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                    texto = "ptinttot"
                Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                    texto = "ptexttot"
                Case Else
                    texto = txtCodigoPeca.Text
            End Select
            Select Case texto
                Case "ptabrir"
                    ' ReDim takes the upper bound, so TipoMat gets one more slot than the values
                    ' filled in.
                    ReDim frm.TipoMat(3)
                    frm.TipoMat(0) = 16
                    frm.TipoMat(1) = 18
                    frm.TipoMat(2) = 19
                Case "ptbasc"
                    ReDim frm.TipoMat(4)
                    frm.TipoMat(0) = 13
                    frm.TipoMat(1) = 16
                    frm.TipoMat(2) = 18
                    frm.TipoMat(3) = 19
                Case "ptintinf", "ptintsup", "ptinttot", "ptexttot"
                    ReDim frm.TipoMat(3)
                    frm.TipoMat(0) = 15
                    frm.TipoMat(1) = 18
                    frm.TipoMat(2) = 19
                Case "gaveta"
                    ReDim frm.TipoMat(3)
                    frm.TipoMat(0) = 17
                    frm.TipoMat(1) = 18
                    frm.TipoMat(2) = 19
                ' Families not listed, including "topo", get only the two type codes 18 and 19.
                Case Else
                    ReDim frm.TipoMat(2)
                    frm.TipoMat(0) = 18
                    frm.TipoMat(1) = 19
            End Select
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                Dim cod As String = Trim(frm.MatSelect)
                Dim desc As String = Nothing
                ' SetMat runs with the chosen code before the lookup, even if the lookup then
                ' fails.
                SetMat(cod, False)
                Dim Mat As Materiais = ListaMateriais.Find(Function(k) k.Codigo = cod)
                ' A code missing from ListaMateriais leaves the row unchanged.
                If Not IsNothing(Mat) Then
                    desc = Mat.Descricao
                    DtvOutros.Item(0, row).Value = cod
                    DtvOutros.Item(1, row).Value = desc
                    DtvOutros.UpdateCellValue(0, row)
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frm.Dispose()
        End If
        If e.ColumnIndex = 8 And row >= 0 Then
            ' Any value other than 0 becomes 0, so the cell settles on 0 or 1.
            If DtvOutros.Item(8, row).Value = 0 Then
                DtvOutros.Item(8, row).Value = 1
            Else
                DtvOutros.Item(8, row).Value = 0
            End If
        End If
        ' The preview is redrawn after a click in any column, not only after an edit.
        GrPreview.Invalidate()

        PreviewFura(GrPreview, 216, 190, Brushes.White)
    End Sub

End Class
End Namespace
