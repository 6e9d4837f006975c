' A dialog whose Load handler adds optional icons to its apply, exit and refresh buttons from the
' Globals.xres folder. Apply closes it with DialogResult OK, and exit closes it without setting a
' result.
Option Strict On
Option Explicit On

Imports System.IO
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Namespace Orcamento.Quarovia
Public Class FrmProps
    Private Sub FrmProps_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The file name is appended straight onto Globals.xres, so that folder path must end with
        ' a separator. A missing icon leaves the button without an image instead of raising an
        ' error.
        If File.Exists(Globals.xres & "checkmark.png") Then
            Dim btn As New Bitmap(Globals.xres & "checkmark.png")
            btnAplicarMat.Image = btn
        End If

        If File.Exists(Globals.xres & "exit.png") Then
            Dim btn As New Bitmap(Globals.xres & "exit.png")
            btnSair.Image = btn
        End If

        If File.Exists(Globals.xres & "Refresh_icon.png") Then
            Dim btn As New Bitmap(Globals.xres & "Refresh_icon.png")
            btnUpdate2.Image = btn
        End If

    End Sub
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnAplicarMat_Click(sender As Object, e As EventArgs) Handles btnAplicarMat.Click
        ' The result is set before Close so that a caller using ShowDialog can tell apply apart
        ' from exit.
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub
End Class
End Namespace
