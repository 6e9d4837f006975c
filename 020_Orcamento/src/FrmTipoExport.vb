Imports System.IO
''' <summary>
''' Lets the user pick one of two export kinds and leaves the choice in the public tipo field for
''' whoever opened the form to read after it closes. On load it swaps the background and both button
''' images for files under xres, copying each so the file is not held open. The same three images
''' are disposed when the form itself is disposed.
''' </summary>
Public Class FrmTipoExport
    ''' <summary>
    ''' 1 picks the parts list and 0 the report. Closing from the title bar also leaves 0.
    ''' </summary>
    Public tipo As Integer = 0
    Private Sub FrmTipoExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' xres must end with a path separator. A missing file just leaves that image unset.
        If File.Exists(xres + "fundo-geral.jpg") Then
            Dim foto As Bitmap = CarregarImagem(xres + "fundo-geral.jpg")
            ' The old image is disposed before the new one is assigned, so replacing it does not
            ' leave its bitmap undisposed.
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = foto
        End If
        If File.Exists(xres + "list_m.png") Then
            Dim foto As Bitmap = CarregarImagem(xres + "list_m.png")
            If Me.btnPecas.Image IsNot Nothing Then Me.btnPecas.Image.Dispose()
            Me.btnPecas.Image = foto
        End If
        If File.Exists(xres + "report_card.png") Then
            Dim foto As Bitmap = CarregarImagem(xres + "report_card.png")
            If Me.btnRelatorio.Image IsNot Nothing Then Me.btnRelatorio.Image.Dispose()
            Me.btnRelatorio.Image = foto
        End If
    End Sub

    Private Shared Function CarregarImagem(caminho As String) As Bitmap
        ' A Bitmap built from a path keeps that file locked while it lives, so a copy is returned
        ' and the source is disposed here.
        Using src As New Bitmap(caminho)
            Return New Bitmap(src)
        End Using
    End Function

    Private Sub FrmTipoExport_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' These images were assigned in code rather than through the designer, so they are
        ' released here explicitly.
        If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
        If Me.btnPecas.Image IsNot Nothing Then Me.btnPecas.Image.Dispose()
        If Me.btnRelatorio.Image IsNot Nothing Then Me.btnRelatorio.Image.Dispose()
    End Sub

    Private Sub btnPecas_Click(sender As Object, e As EventArgs) Handles btnPecas.Click
        ' tipo is set before Close so the choice is already stored once the form has closed.
        tipo = 1
        Me.Close()
    End Sub

    Private Sub btnRelatorio_Click(sender As Object, e As EventArgs) Handles btnRelatorio.Click
        tipo = 0
        Me.Close()
    End Sub
End Class
