' Holds the designer half of the EditaMaterial window: the WithEvents control fields, the Dispose
' override that releases the designer's component container, and the form-level state fields the
' rest of the class works with. Database work goes through the shared conexão property, which
' forwards straight to Globals.conexão, so each instance reads and replaces one application-wide
' connection. Most state fields are Public, so other code can read or set them on an instance. The
' constructor only builds the controls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Data.SqlClient

Namespace Orcamento.Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone. components stays Nothing when the designer created no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers, and assigning a new control to one of these
    ''' fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtvOutros As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddOutros As System.Windows.Forms.Button
    Friend WithEvents btnDelOutros As System.Windows.Forms.Button
    Friend WithEvents GrPreview As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Declared as a Panel despite its prefix, like btnRevInt and btnRevExt, so it raises Panel
    ''' events, not Button events.
    ''' </summary>
    Friend WithEvents btnPlaca As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRevInt As System.Windows.Forms.Panel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRevExt As System.Windows.Forms.Panel
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtFitaSel As System.Windows.Forms.TextBox
    Friend WithEvents LbFitaSel As System.Windows.Forms.Label
    Friend WithEvents btnDeleteFita As System.Windows.Forms.Button
    Friend WithEvents btnAddFita As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CbFitas As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDelChapa As System.Windows.Forms.Button
    Friend WithEvents btnDelRevin As System.Windows.Forms.Button
    Friend WithEvents btnDelRevex As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Grid column fields. Codigo is a button column, TipoFix a combo box column and InvLado a
    ''' check box column, so their cells hold different value types from the text columns around
    ''' them.
    ''' </summary>
    Friend WithEvents Codigo As Global.System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Descricao As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoFix As Global.System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Valor As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dist1 As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dist2 As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dist3 As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvLado As Global.System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cDiam As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cProf As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Public where the other controls are Friend, so code outside the assembly can reach this text
    ''' box too.
    ''' </summary>
    Public WithEvents txtTabela As System.Windows.Forms.TextBox
    Friend WithEvents LbInfo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEsp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAltura As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBase As System.Windows.Forms.TextBox
    Friend WithEvents LbTipo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared by all instances. Integrated Security signs in with the current Windows account.
    ''' </summary>
    Public Shared ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' The caller's connection (Globals.conexão), shared by every instance of this window.
    ''' </summary>
    Public Shared Property conexão As SqlConnection
        Get
            Return Globals.conexão
        End Get
        Set(value As SqlConnection)
            ' Replaces Globals.conexão, so the new connection is seen by every other user of
            ' Globals, not just this window.
            Globals.conexão = value
        End Set
    End Property
    Public jjj As Integer
    ''' <summary>
    ''' Shared, so a value written by one instance stays visible to every instance and keeps its
    ''' value after a window closes. It starts at 0.
    ''' </summary>
    Public Shared Espessura As Double = 0
    Public numLinhas As Integer = 0
    ''' <summary>
    ''' Evaluated once per instance when the form is constructed.
    ''' </summary>
    Public Rota As String = My.Application.Info.DirectoryPath
    Public Dimensao, NomePeca1, Peca, NomeTabela, Tipo As String
    Public porta, gaveta As Integer
    Public CodigoPeca As String
    ''' <summary>
    ''' The adjustment tables of 005's list editor (FrmEditorLista), which opens this window for
    ''' one piece of one of them.
    ''' </summary>
    Public listaTabelas() As String
    ''' <summary>
    ''' Nothing until some code assigns a piece.
    ''' </summary>
    Dim PecaAtual As Quarovia.Pecas
    Public GvTipo, FGvTipo As Integer
    Public VisibFrm1 As Boolean
    Public Tpp As Integer
    Dim flagSelect As Boolean = False
    ''' <summary>
    ''' Both start at 0, and the rectangles below start as Rectangle.Empty.
    ''' </summary>
    Dim wChapa, hChapa As Single
    Dim b As SolidBrush
    Dim Bsup, Binf, BEsq, Bdir, Bcen As Rectangle
    Dim Bcur As String = Nothing
    Public modo As Integer = 0
    Public imgLoc As String
    Dim _rect, _rectC As Rectangle
    Dim _pt As Point
    Dim _sz As Size
    ''' <summary>
    ''' Created once per form instance, black with a width of 2.
    ''' </summary>
    Dim _pena As New Pen(Brushes.Black, 2)
    Dim _cor As Brush
    Public Chapa As String = Nothing   'vai guardar o codigo da chapa selecionada
    Public RevestimentoExt As String = Nothing  'vai guardar o codigo da Revestimento externo selecionado
    Public RevestimentoInt As String = Nothing  'vai guardar o codigo da Revestimento interno selecionado
    Public FitaEsq As String = Nothing  'vai guardar o codigo Fita de Lâminado selecionada
    Public FitaSup As String = Nothing  'vai guardar o codigo Fita de Lâminado selecionada
    Public FitaDir As String = Nothing  'vai guardar o codigo Fita de Lâminado selecionada
    Public FitaInf As String = Nothing  'vai guardar o codigo Fita de Lâminado selecionada
    ''' <summary>
    ''' Assigning Nothing to a Single gives 0, so this starts at 0.
    ''' </summary>
    Public EspMat As Single = Nothing
    Dim Outros() As String = Nothing
    Dim flagOutros As Boolean = False
    ''' <summary>
    ''' Twenty-six private strings aa through zz, each starting as the text "0". Any arithmetic on
    ''' them needs a conversion first.
    ''' </summary>
    Private aa As String = "0"
    Private bb As String = "0"
    Private cc As String = "0"
    Private dd As String = "0"
    Private ee As String = "0"
    Private ff As String = "0"
    Private gg As String = "0"
    Private hh As String = "0"
    Private ii As String = "0"
    Private jj As String = "0"
    Private kk As String = "0"
    Private ll As String = "0"
    Private mm As String = "0"
    Private nn As String = "0"
    Private oo As String = "0"
    Private pp As String = "0"
    Private qq As String = "0"
    Private rr As String = "0"
    Private ss As String = "0"
    Private tt As String = "0"
    Private uu As String = "0"
    Private vv As String = "0"
    Private ww As String = "0"
    Private xx As String = "0"
    Private yy As String = "0"
    Private zz As String = "0"
    ''' <summary>
    ''' Both preview flags start False.
    ''' </summary>
    Dim flagMatPreview As Boolean = False
    Dim flagOutPreview As Boolean = False

    ''' <summary>
    ''' Field initialisers have already run when this body starts, so InitializeComponent sees them
    ''' set.
    ''' </summary>
    Public Sub New()

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

    End Sub

End Class
End Namespace
