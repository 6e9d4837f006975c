' Partial Windows Forms class that declares the form's labels, buttons and grid columns, plus
' counters and flags kept as private fields. The constructor builds the controls, and Dispose
' releases the component container before disposing the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new instance to a field
    ''' moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbLiquido As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbValorCApp As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbGanhoReal As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbGanhoPercent As System.Windows.Forms.Label
    Friend WithEvents lbTributos As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btnPrint2 As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents cMat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDescr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cQtd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ctipoM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDife As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These declarations use the short type names, so they depend on System.Windows.Forms being
    ''' imported for the file or project.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents cMValor As DataGridViewTextBoxColumn
    Friend WithEvents cTipoItem As DataGridViewTextBoxColumn

    ''' <summary>
    ''' All counters start at 0 except paginaatual, which starts at 1; ocultarrel has no
    ''' initializer, so it also starts at 0.
    ''' </summary>
    Private tab As Integer = 0
    Private LinhaAtual As Integer = 0
    Private LinhaModAtual As Integer = 0
    Private paginaatual As Integer = 1
    Private soma As Boolean = False
    ''' <summary>
    ''' ListaPecasTemp starts as Nothing, so it must be assigned before any code reads it.
    ''' </summary>
    Private ListaPecasTemp As List(Of Peca)
    Private LinhaVetor As Integer = 0
    Private tipoPrint As Integer = 0
    Private ocultarrel As Integer

    ''' <summary>
    ''' Field initializers run before this body, so the counters already hold their start values
    ''' when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only when disposing is True and one was created; the
            ' finalizer path passes False and skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base Form disposal run even if releasing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
