' Sets up a print preview window. On load it puts images from the xres folder on the form and its
' buttons, each only if its file exists. The buttons then page through PrintPreviewControl1 by a
' zero-based page index, cycle its zoom, or close the form.
Imports System.IO


Public Class FrmPrint
    Dim registro As Integer
    ''' <summary>
    ''' Next zoom to apply. Each click applies it, then steps it by 0.25.
    ''' </summary>
    Dim Zoom As Double = 0.75
    Dim page As Integer = 0
    Public Indice As Integer = 0
    Public LinhaAtual As Integer = 0
    Dim paginaatual As Integer = 1
    Public soma As Boolean = False

    Private Sub FrmPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A missing file leaves that property unchanged instead of raising an error.
        If File.Exists(xres + "fundo-geral.jpg") Then
            Dim fundo As New Bitmap(xres + "fundo-geral.jpg")
            BackgroundImage = fundo
        End If


        If File.Exists(xres + "print.png") Then
            Dim print As New Bitmap(xres + "print.png")
            btnImprimir.Image = print
        End If

        If File.Exists(xres + "back.png") Then
            Dim beck As New Bitmap(xres + "back.png")
            btnAnterior.Image = beck
        End If

        If File.Exists(xres + "next.png") Then
            Dim next1 As New Bitmap(xres + "next.png")
            btnProxima.Image = next1
        End If

        If File.Exists(xres + "zoom.png") Then
            Dim zoom1 As New Bitmap(xres + "zoom.png")
            btnZoom.Image = zoom1
        End If

        If File.Exists(xres + "pdf.png") Then
            Dim pdf As New Bitmap(xres + "pdf.png")
            btnPdf.Image = pdf
        End If

        If File.Exists(xres + "exit.png") Then
            Dim exit1 As New Bitmap(xres + "exit.png")
            btnSair.Image = exit1
        End If
    End Sub


    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Me.Close()
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        ' Same as page > 0, so page index 0 is the lower bound.
        If page + 1 > 1 Then
            page = page - 1
            PrintPreviewControl1.StartPage = page
            PrintPreviewControl1.Update()
        End If
    End Sub

    Private Sub btnProxima_Click(sender As Object, e As EventArgs) Handles btnProxima.Click
        ' printpages is the page count, so the last index is printpages - 1; with 3 pages, clicks
        ' stop at page 2.
        If page + 1 < printpages Then
            page = page + 1
            PrintPreviewControl1.StartPage = page
            PrintPreviewControl1.Update()
        End If
    End Sub

    Private Sub btnZoom_Click(sender As Object, e As EventArgs) Handles btnZoom.Click
        ' Applies before advancing, so from 0.75 the clicks give 0.75, 1.0, 1.25 and 1.5. Then
        ' 1.75 exceeds 1.5 and wraps to 0.25.
        PrintPreviewControl1.Zoom = Zoom
        Zoom += 0.25

        If Zoom > 1.5 Then
            Zoom = 0.25
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

End Class
