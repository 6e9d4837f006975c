Namespace Relatorios
Partial Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private tab As Integer = 0
    Private LinhaAtual As Integer = 0
    Private LinhaModAtual As Integer = 0
    Private paginaatual As Integer = 1
    Private soma As Boolean = False
    Private LinhaVetor As Integer = 0
    Private tipoPrint As Integer = 0
End Class
End Namespace
