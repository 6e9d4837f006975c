' Holds the designer-side half of a Windows Forms form that edits material. It declares the
' controls: tabs, group boxes, a grid with typed columns, picture boxes, combo boxes and buttons.
' It also declares public fields that callers can read or set, drawing state, and material
' selections kept as strings. A single SQL Server connection is declared Shared, so it is common
' to every instance. On disposal, the form releases its designer component container before the
' base form.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws, so the
        ' form's own resources are still released.
        Try
            ' A False disposing means the call came from finalization, when other managed objects
            ' may already be gone, so the container is touched only on explicit disposal.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DtvOutros As DataGridView
    Friend WithEvents btnAddOutros As Button
    Friend WithEvents btnDelOutros As Button
    Friend WithEvents GrPreview As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents btnPlaca As PictureBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents btnRevInt As PictureBox
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents btnRevExt As PictureBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtFitaSel As TextBox
    Friend WithEvents LbFitaSel As Label
    Friend WithEvents btnDeleteFita As Button
    Friend WithEvents btnAddFita As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents CbFitas As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CbTabelas As ComboBox
    Friend WithEvents btnDelChapa As Button
    Friend WithEvents btnDelRevin As Button
    Friend WithEvents btnDelRevex As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Codigo As DataGridViewButtonColumn
    Friend WithEvents Descricao As DataGridViewTextBoxColumn
    Friend WithEvents Valor As DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As DataGridViewTextBoxColumn
    Friend WithEvents TipoFix As DataGridViewComboBoxColumn
    Friend WithEvents Dist1 As DataGridViewTextBoxColumn
    Friend WithEvents Dist2 As DataGridViewTextBoxColumn
    Friend WithEvents Dist3 As DataGridViewTextBoxColumn
    Friend WithEvents InvLado As DataGridViewCheckBoxColumn
    Friend WithEvents cDiam As DataGridViewTextBoxColumn
    Friend WithEvents cProf As DataGridViewTextBoxColumn

    'mesa
    Public KK As Integer
    ''' <summary>
    ''' These public fields have no initializers: integers start at 0, booleans at False and strings
    ''' at Nothing, so readers must accept those defaults.
    ''' </summary>
    Public jjj As Integer
    Public Dimensao As String
    Public NomePeca1 As String
    Public Peca As String
    Public NomeTabela As String
    Public Tipo As String
    'armários
    Public porta As Integer
    Public gaveta As Integer
    Public CodigoPeca As String
    Public PecaAtual As String
    Public GvTipo As Integer
    Public FGvTipo As Integer
    Public VisibFrm1 As Boolean
    Public Tpp As Integer

    ''' <summary>
    ''' Integrated Security signs in with the Windows account running the program, so no user or
    ''' password sits in the string; (local) targets the default instance on this machine.
    ''' </summary>
    Public Shared ConnString As String =
       "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Shared fields initialize in declaration order, so ConnString must stay above this line or
    ''' the connection gets Nothing. Opening or closing it from one form affects all instances.
    ''' </summary>
    Public Shared conexão As New SqlConnection(ConnString)
    ' Criar uma conexao (com o nome Conexão)

    'Desenho

    Private wChapa As Single 'Largura da chapa desenhada
    Private hChapa As Single 'Altura da chapa desenhada
    Private b As SolidBrush

    Private Bsup As Rectangle
    Private Binf As Rectangle
    Private BEsq As Rectangle
    Private Bdir As Rectangle
    Private Bcen As Rectangle
    Private Bcur As String


    Public imgLoc As String
    Private _rect As Rectangle
    Private _rectC As Rectangle
    Private _pt As Point
    Private _sz As Size
    Private _cor As Brush

    Private PecaObj As Peca
    ''' <summary>
    ''' ListaFitas and Outros stay Nothing until assigned, so iterating them earlier raises
    ''' NullReferenceException.
    ''' </summary>
    Private ListaFitas As List(Of Fitas)
    Private Chapa As String
    Private RevestimentoExt As String
    Private RevestimentoInt As String
    Private FitaEsq As String
    Private FitaSup As String
    Private FitaDir As String
    Private FitaInf As String
    Private Outros() As String

    ''' <summary>
    ''' Being Shared, a value set through one instance is seen by all and outlives the form; it
    ''' starts at 0.
    ''' </summary>
    Public Shared Espessura As Double = 0

End Class
