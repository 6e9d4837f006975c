''' <summary>
''' FrmEditor's F12 list: the materials read in this session (ListaMateriais), one row each.
''' </summary>
Public Class FrmListaMats

    Private Sub FrmListaMats_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DtvMats.Rows.Clear()
        If IsNothing(ListaMateriais) Then Exit Sub
        For Each Mat As Materiais In ListaMateriais
            DtvMats.Rows.Add(Mat.Codigo, Mat.Descricao, Mat.Tipo, Mat.Base, Mat.Altura, Mat.Espessura, Mat.Textura)
        Next
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Close()
    End Sub

End Class
