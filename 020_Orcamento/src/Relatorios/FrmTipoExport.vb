' Modal chooser for the export. Each button stores its choice in tipo (1 parts listing, 0 report
' file) and closes the form, and the caller then reads tipo.
Imports System.IO

Namespace Relatorios
Public Class FrmTipoExport
    Public tipo As Integer = 0
    Private Sub FrmTipoExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Icons load from xres only when the file exists; the Disposed handler releases them,
        ' since a Bitmap keeps its file open until it is disposed.
        If File.Exists(xres & "pecas_mini.png") Then
            Dim orc1 As New Bitmap(xres & "pecas_mini.png")
            btnPecas.Image = orc1
        End If
        If File.Exists(xres & "excel-icon.png") Then
            Dim orc1 As New Bitmap(xres & "excel-icon.png")
            btnRelatorio.Image = orc1
        End If
    End Sub

    Private Sub FrmTipoExport_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If btnPecas.Image IsNot Nothing Then btnPecas.Image.Dispose()
        If btnRelatorio.Image IsNot Nothing Then btnRelatorio.Image.Dispose()
    End Sub

    Private Sub btnPecas_Click(sender As Object, e As EventArgs) Handles btnPecas.Click
        tipo = 1
        Close()
    End Sub

    Private Sub btnRelatorio_Click(sender As Object, e As EventArgs) Handles btnRelatorio.Click
        tipo = 0
        Close()
    End Sub
End Class
End Namespace
