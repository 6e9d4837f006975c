' Lets the user pick a row from a database table shown in a grid and hands back the first-column
' value of that row through Material. Tipo must be set before the form loads, because Load fills
' the grid from the table named by Tipo. Typing in the filter box hides every row that has no cell
' containing the typed text. Enter on the grid or the next button reads the current row into
' Material and closes the form.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Quarovia
Public Class FrmBusca
    Dim QtdTotal As Integer = 0
    Dim Div As Integer = 15
    Dim Tela As Integer = 0
    Public Material As String
    Public Tipo As String
    Public modo As Integer = 0

    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        ' The grid cannot hide the row that holds the current cell, so the current cell is cleared
        ' before any row is hidden.
        DtvMateriais.CurrentCell = Nothing

        Dim txtBuscar As String = TxtFiltro.Text
        Dim tempValue As String
        Dim tempValue2 As String
        txtBuscar = txtBuscar.ToLower             ' metodo ToLower evita qualquer problema com aparecimento de valores com letras maiúsculas

        If TxtFiltro.Text <> "" Then
            For Each r As DataGridViewRow In DtvMateriais.Rows

                r.Visible = False

            Next
            ' A row reappears if any non-null cell contains the text, ignoring case: the filter
            ' "aço" shows a row holding "Chapa de Aço".
            For Each dtr As DataGridViewRow In DtvMateriais.Rows

                For Each dgvc As DataGridViewColumn In DtvMateriais.Columns
                    If IsDBNull(dtr.Cells.Item(dgvc.Index).Value) = False Then

                        tempValue = LCase(dtr.Cells(dgvc.Index).Value)
                        tempValue2 = LCase(dtr.Cells(dgvc.Index).Value)
                        If tempValue.Contains(txtBuscar) Or tempValue2.Contains(txtBuscar) Then
                            dtr.Visible = True
                        End If
                    End If
                Next
            Next
        Else
            For Each r As DataGridViewRow In DtvMateriais.Rows

                r.Visible = True

            Next
        End If
    End Sub

    Private Sub FrmBusca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PreencherLista(Tipo)
    End Sub

    Private Sub PreencherLista(tipo As String)
        ' The table name is joined straight into the SQL, so only word characters, dots and
        ' brackets pass. "dbo.[Itens]" passes, but "a b" fails and leaves the grid empty.
        If tipo Is Nothing OrElse Not Regex.IsMatch(tipo, "^[\w.\[\]]+$") Then Exit Sub

        Dim comand As String
        comand = "SELECT * FROM " & tipo & " "

        Dim cmd As New SqlCommand(comand, conexão)
        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet()
        da.Fill(ds, tipo)
        DtvMateriais.DataSource = ds.Tables(tipo)
        ' The table needs at least two columns, or Columns(1) throws.
        DtvMateriais.Columns(0).Width = 150
        DtvMateriais.Columns(1).Width = 300
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If DtvMateriais.CurrentRow IsNot Nothing Then
            ' With no current row, the dialog stays open and returns no material.
            Material = DtvMateriais.Item(0, DtvMateriais.CurrentRow.Index).Value
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Me.Close()

    End Sub

    Private Sub DtvMateriais_KeyDown(sender As Object, e As KeyEventArgs) Handles DtvMateriais.KeyDown
        ' DialogResult is set to OK before closing, so the caller sees OK when Enter picks a row.
        If e.KeyValue = Keys.Enter AndAlso DtvMateriais.CurrentRow IsNot Nothing Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Material = DtvMateriais.Item(0, DtvMateriais.CurrentRow.Index).Value
            Me.Close()

        End If
    End Sub
End Class
End Namespace
