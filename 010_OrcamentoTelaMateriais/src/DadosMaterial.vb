' Holds the state of a Windows Forms window: its controls, the fields that receive events from
' them, and public fields that other code can read or set on an instance. Creating an instance
' first sets the field initialisers and then builds the controls through InitializeComponent.
' Dispose releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DadosMaterial
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' components stays Nothing when no container was created. When disposing is False the
            ' call comes from finalisation, and other managed objects must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always runs last, so the form's own handle and its child controls are released after
            ' the container.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events with Handles clauses,
    ''' and reattaches them whenever a field is given a new control.
    ''' </summary>
    Friend WithEvents CheckColor As CheckBox
    Friend WithEvents btnColor As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents GrSuperficie As GroupBox
    Friend WithEvents GrImagem As GroupBox
    Friend WithEvents TxtBritness As TextBox
    Friend WithEvents PicBritness As PictureBox
    Friend WithEvents TrackBritness As TrackBar
    Friend WithEvents CheckBump As CheckBox
    Friend WithEvents TxtBump As TextBox
    Friend WithEvents PicBump As PictureBox
    Friend WithEvents TrackBump As TrackBar
    Friend WithEvents TxtTransparecy As TextBox
    Friend WithEvents PicTransparecy As PictureBox
    Friend WithEvents TrackTransparecy As TrackBar
    Friend WithEvents TxtReflection As TextBox
    Friend WithEvents PicReflection As PictureBox
    Friend WithEvents TrackReflection As TrackBar
    Friend WithEvents TxtGlossness As TextBox
    Friend WithEvents PicGlossness As PictureBox
    Friend WithEvents TrackGlossness As TrackBar
    Friend WithEvents GrDwg As GroupBox
    Friend WithEvents Picdwg As PictureBox
    Friend WithEvents TxtAltdwg As MaskedTextBox
    Friend WithEvents TxtRotdwg As MaskedTextBox
    Friend WithEvents TxtLargdwg As MaskedTextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtProfdwg As MaskedTextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents CbMarca As ComboBox
    Friend WithEvents LbDiret As Label
    Friend WithEvents LbDiretDwg As Label
    Friend WithEvents DtvTipo As DataGridView
    Friend WithEvents cPreview As DataGridViewImageColumn
    Friend WithEvents cCod As DataGridViewTextBoxColumn
    Friend WithEvents cCodigo As DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label17 As Label
    Friend WithEvents txtLink3 As MaskedTextBox
    Friend WithEvents txtLink2 As MaskedTextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtLink1 As MaskedTextBox
    Friend WithEvents btnRemoveImage As Button
    Friend WithEvents btnRemoveDwg As Button

    ''' <summary>
    ''' Public fields are visible to any code holding the form, so their values can be read after
    ''' the window closes.
    ''' </summary>
    Public vl As Integer
    Public imgLoc As String
    Public bumploc As String
    Public dwgloc As String
    Public valatual As Double
    Public tipoMat As Integer = 0
    ''' <summary>
    ''' These Single fields and tipoFile begin at 0 by language default, because they have no
    ''' initialiser.
    ''' </summary>
    Dim m2 As Single
    Dim ml As Single
    Dim unit As Single
    Dim area As Single

    Dim tipoFile As Integer

    Dim flagSelect As Boolean = False

    ''' <summary>
    ''' These are declared without New, so each stays Nothing until assigned, and using a member
    ''' before then throws NullReferenceException.
    ''' </summary>
    Dim ctPerfilMold As PerfisMolduras
    Dim ctPuxadorBarr As PuxadoresEmBarras
    Dim ctPuxadorCom As PuxadoresComuns
    Dim ctTrilhos As PerfisTrilhos
    Dim ctParafusos As ParafusosCavilhas
    Dim ctDispositivos As DispositivosMontagem
    Dim ctDobradicas As Dobradicas
    Dim ctCorredicas As Corredicas


    Public aa As String = "0"
    Public bb As String = "0"
    Public cc As String = "0"
    Public dd As String = "0"
    Public ee As String = "0"
    Public ff As String = "0"


    Public gg As String = "0"
    Public hh As String = "0"
    Public ii As String = "0"
    Public jj As String = "0"
    Public kk As String = "0"
    Public ll As String = "0"

    Public mm As String = "0"
    Public nn As String = "0"
    Public oo As String = "0"
    Public pp As String = "0"
    Public qq As String = "0"
    Public rr As String = "0"

    Public ss As String = "0"
    Public tt As String = "0"
    Public uu As String = "0"
    Public vv As String = "0"
    Public ww As String = "0"
    Public xx As String = "0"

    Public yy As String = "0"
    Public zz As String = "0"

    Public mat1 As String = ""
    Public mat2 As String = ""
    Public mat3 As String = ""

    Public iMarca As Integer = 0

    ''' <summary>
    ''' Field initialisers such as the "0" strings run before this body, and InitializeComponent
    ''' must complete before any control field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
