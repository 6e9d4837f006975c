''' <summary>
''' The column mapping of a file import (FrmProcessando): each combo's SelectedIndex is the
''' 1-based column of the file that fills that field, 0 for none. The columns offered are those of
''' content, the sample line, split by the separator checked in GroupBox1.
''' </summary>
Public Class FrmImportCadastro

    Public content As String = ""
    Public textContent As String = ""
    Public tipo As Integer = 2
    Public barcodetipo As String = ""
    Public barcodedigt As Boolean = False
    Dim preenchendo As Boolean = False

    Private Function Combos() As ComboBox()
        Return {TxtCodigo, TxtDescricao, TxtBase, TxtAltura, TxtEsp, TxtMarca, TxtTipo, TxtPreco, TxtMarkup, TxtVeio, TxtImg, TxtCod2, TxtBaseMin, TxtAlturaMin, TxtDesp, TxtTipoCalc}
    End Function

    Private Sub FrmImportCadastro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the first line of the sample counts; the separator offered first is the one it holds.
        content = If(content, "").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).DefaultIfEmpty("").First()
        preenchendo = True
        If content.Contains(vbTab) Then
            ChkTAB.Checked = True
        ElseIf content.Contains(",") And Not content.Contains(";") Then
            ChkVirgula.Checked = True
        Else
            ChkPontoVirg.Checked = True
        End If
        preenchendo = False
        PreencherColunas()
    End Sub

    ''' <summary>
    ''' Same precedence as FrmProcessando: TAB over comma over semicolon.
    ''' </summary>
    Private Function Separador() As String
        If ChkTAB.Checked Then Return vbTab
        If ChkVirgula.Checked Then Return ","
        Return ";"
    End Function

    Private Sub PreencherColunas()
        Dim campos As String() = content.Split(Separador())
        For Each cb As ComboBox In Combos()
            Dim atual As Integer = Math.Max(cb.SelectedIndex, 0)
            cb.Items.Clear()
            cb.Items.Add("(nenhuma)")
            For n As Integer = 0 To campos.Length - 1
                cb.Items.Add((n + 1) & ": " & Trim(campos(n)))
            Next
            cb.SelectedIndex = If(atual < cb.Items.Count, atual, 0)
        Next
    End Sub

    Private Sub Separador_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPontoVirg.CheckedChanged, ChkVirgula.CheckedChanged, ChkTAB.CheckedChanged
        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        If preenchendo Or Not chk.Checked Then Exit Sub
        preenchendo = True
        For Each outro As CheckBox In {ChkPontoVirg, ChkVirgula, ChkTAB}
            If outro IsNot chk Then outro.Checked = False
        Next
        preenchendo = False
        PreencherColunas()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If TxtCodigo.SelectedIndex < 1 Then
            MsgBox("Escolha a coluna do código!", MsgBoxStyle.Exclamation, "Atenção")
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
