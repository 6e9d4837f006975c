''' <summary>
''' Asks FrmMateriais how to change the prices of the listed materials: TipoVal 0 adds txtValor,
''' 1 adds txtValor percent, 2 sets the price to txtValor. With ChkGanho / ChkDesp checked the
''' mark-up / waste of every listed material is set to txtGanho / txtDesp too.
''' </summary>
Public Class FrmPrecos

    Public TipoVal As Integer = 0

    Private Sub FrmPrecos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtGanho.Enabled = ChkGanho.Checked
        txtDesp.Enabled = ChkDesp.Checked
    End Sub

    Private Sub ChkGanho_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGanho.CheckedChanged
        txtGanho.Enabled = ChkGanho.Checked
    End Sub

    Private Sub ChkDesp_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDesp.CheckedChanged
        txtDesp.Enabled = ChkDesp.Checked
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If Not IsNumeric(txtValor.Text) Or (ChkGanho.Checked And Not IsNumeric(txtGanho.Text)) Or (ChkDesp.Checked And Not IsNumeric(txtDesp.Text)) Then
            MsgBox("Valor inválido!", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If
        TipoVal = If(RdPercent.Checked, 1, If(RdFixo.Checked, 2, 0))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
