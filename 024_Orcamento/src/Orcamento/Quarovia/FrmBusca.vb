Imports System.Data.SqlClient

Namespace Orcamento.Quarovia
Public Class FrmBusca
    Dim QtdTotal As Integer = 0
    Dim Div As Integer = 15
    Dim Tela As Integer = 0
    Public Material As String
    Public Tipo As String
    Public modo As Integer = 0

    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        Dim filtro As String = TxtFiltro.Text

        filtro = filtro.ToLower

        ' The rows are filtered through the table's view: a bound row cannot be hidden (the one at
        ' the current position raises InvalidOperationException).
        Dim vista As DataView = CType(DtvMateriais.DataSource, DataTable).DefaultView
        If TxtFiltro.Text <> "" Then
            ' A row stays when any of its cells, as text, contains the filter, ignoring case: "carv"
            ' keeps "Carvalho", and "18" keeps 18 in a numeric column. Null cells never match.
            ' [, ], *, % and ' are escaped for the expression.
            filtro = System.Text.RegularExpressions.Regex.Replace(filtro, "[\[\]*%]", "[$0]").Replace("'", "''")
            vista.RowFilter = String.Join(" OR ", DtvMateriais.Columns.Cast(Of DataGridViewColumn).Select(Function(c) "CONVERT([" & c.DataPropertyName & "], 'System.String') LIKE '%" & filtro & "%'"))
        Else
            vista.RowFilter = ""
        End If
    End Sub

    Private Sub FrmBusca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Tipo must be set before the form is shown.
        PreencherLista(Tipo)
    End Sub

    Private Sub PreencherLista(tabela As String)

        Dim strsql As String = "SELECT * FROM " & tabela & " "
        Dim sqlcmm As New SqlCommand(strsql, conexão)
        Dim sqlada As New SqlDataAdapter(sqlcmm)
        Dim dst As New DataSet

        ' Fill opens the connection if it is closed, and closes it again afterwards.
        sqlada.Fill(dst, tabela)

        Me.DtvMateriais.DataSource = dst.Tables(tabela)

        ' The table needs at least two columns. With fewer, this throws
        ' ArgumentOutOfRangeException.
        Me.DtvMateriais.Columns(0).Width = 150
        Me.DtvMateriais.Columns(1).Width = 300

    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If Me.DtvMateriais.CurrentRow IsNot Nothing Then
            Me.Material = Me.DtvMateriais.Item(0, Me.DtvMateriais.CurrentRow.Index).Value
        End If
        Me.Close()
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Me.Close()
    End Sub

    Private Sub DtvMateriais_KeyDown(sender As Object, e As KeyEventArgs) Handles DtvMateriais.KeyDown
        If (e.KeyValue = Keys.Enter) Then
            ' Enter sets OK, matching btnNext. If no row is current, Material keeps its earlier
            ' value.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            If Me.DtvMateriais.CurrentRow IsNot Nothing Then
                Me.Material = Me.DtvMateriais.Item(0, Me.DtvMateriais.CurrentRow.Index).Value
            End If
            Me.Close()
        End If
    End Sub

End Class
End Namespace
