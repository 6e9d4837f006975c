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
        ' A bound DataGridView throws InvalidOperationException when the row holding the current
        ' cell is hidden. The current cell is cleared first for that reason.
        DtvMateriais.CurrentCell = Nothing
        Dim conteudo As String
        Dim conteudo2 As String
        Dim filtro As String = TxtFiltro.Text

        filtro = filtro.ToLower

        If TxtFiltro.Text <> "" Then

            'Esconde todas as linhas.
            For Each row As DataGridViewRow In DtvMateriais.Rows
                row.Visible = False
            Next

            For Each row As DataGridViewRow In DtvMateriais.Rows
                For Each column As DataGridViewColumn In DtvMateriais.Columns
                    ' LCase on DBNull throws InvalidCastException, so null cells never match.
                    If Not IsDBNull(row.Cells(column.Index).Value) Then
                        ' The filter and the cell text are both lowercased. For example, "carv"
                        ' matches "Carvalho", and "18" matches 18 in a numeric column.
                        conteudo = LCase(row.Cells(column.Index).Value)
                        conteudo2 = LCase(row.Cells(column.Index).Value)

                        If (conteudo.Contains(filtro) Or conteudo2.Contains(filtro)) Then
                            row.Visible = True
                        End If
                    End If
                Next
            Next
        Else
            For Each row As DataGridViewRow In DtvMateriais.Rows
                row.Visible = True
            Next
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
