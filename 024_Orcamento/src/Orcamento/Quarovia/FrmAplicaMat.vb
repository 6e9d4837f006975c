' Designer-generated partial declaration of a Windows Forms form that disposes its component
' container and declares private, mostly untyped fields.
Namespace Orcamento.Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposing is False when called from a finalizer, where managed objects must not be
            ' touched; the Nothing check covers forms with no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, so the base Form still releases its window handle even if disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim loadd As Integer
    Dim frmv2 As Integer
    Dim log As System.IO.StreamWriter
    Dim linha As String
    Dim linhas() As String

    Dim frmLM As FrmAplicaMat
    Dim frmAT As FrmLoading
    Dim frmUS As Orcamento.Quarovia.FrmUsinagens
    ''' <summary>
    ''' Fields typed As Object are late-bound, so member access on them is checked only at run time.
    ''' </summary>
    Dim dwgBorda As Object
    Dim BordaDescr As Object
    Dim BordaTex As Object
    Dim BordaColor As Object
    Dim BordaRefr As Object
    Dim BordaRefl As Object
    Dim BordaOpac As Object

    Dim Puxador As Object
    Dim dwgPux As Object
    Dim PuxDescr As Object
    Dim PuxTex As Object
    Dim PuxColor As Object
    Dim PuxRefr As Object
    Dim PuxRefl As Object
    Dim PuxOpac As Object

    Dim ItemTabela() As String
    Dim ContentTabela As String
    Dim id As String
    Dim nvalxdata As String
    Dim flag3 As Boolean
    Dim contFerragens() As String
End Class
End Namespace
