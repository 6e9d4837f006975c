' Shows a small progress window while a budget session is prepared for the active AutoCAD drawing,
' then opens the chosen screen modally. The constructor stores the document, its editor and
' database, and the SQL connection. Load starts Timer1, and its first tick does the work: it opens
' the connection, creates the three screens and the optimizer, resets the shared lists, totals and
' client fields, loads configuration, and records the project and user. It then closes the
' connection, Modo picks the screen to show, and once that screen closes the form disposes itself.
Imports System.Data.SqlClient
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Collections.Generic

Namespace Relatorios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Carregando
  Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form release its resources even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.Lbdescri = New System.Windows.Forms.Label()
    Me.LbPercent = New System.Windows.Forms.Label()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.View1 = New System.Windows.Forms.Panel()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.View1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(99, 37)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(136, 16)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Reunindo Informações"
    '
    'Timer1
    '
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = My.Resources.Resources.ajax_loading_2x
    Me.PictureBox1.Location = New System.Drawing.Point(46, 28)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(37, 38)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.PictureBox1.TabIndex = 1
    Me.PictureBox1.TabStop = False
    '
    'Lbdescri
    '
    Me.Lbdescri.Location = New System.Drawing.Point(99, 77)
    Me.Lbdescri.Name = "Lbdescri"
    Me.Lbdescri.Size = New System.Drawing.Size(227, 18)
    Me.Lbdescri.TabIndex = 7
    Me.Lbdescri.Text = "..."
    '
    'LbPercent
    '
    Me.LbPercent.AutoSize = True
    Me.LbPercent.Location = New System.Drawing.Point(55, 77)
    Me.LbPercent.Name = "LbPercent"
    Me.LbPercent.Size = New System.Drawing.Size(16, 13)
    Me.LbPercent.TabIndex = 6
    Me.LbPercent.Text = "..."
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(0, 106)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(368, 23)
    Me.ProgressBar1.Step = 1
    Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.ProgressBar1.TabIndex = 8
    '
    'View1
    '
    Me.View1.Controls.Add(Me.PictureBox1)
    Me.View1.Controls.Add(Me.ProgressBar1)
    Me.View1.Controls.Add(Me.Label1)
    Me.View1.Controls.Add(Me.Lbdescri)
    Me.View1.Controls.Add(Me.LbPercent)
    Me.View1.Location = New System.Drawing.Point(0, 1)
    Me.View1.Name = "View1"
    Me.View1.Size = New System.Drawing.Size(368, 131)
    Me.View1.TabIndex = 9
    '
    'Carregando
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ClientSize = New System.Drawing.Size(368, 130)
    Me.ControlBox = False
    Me.Controls.Add(Me.View1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Carregando"
    Me.ShowIcon = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "..."
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.View1.ResumeLayout(False)
    Me.View1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Public WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents Lbdescri As System.Windows.Forms.Label
  Friend WithEvents LbPercent As System.Windows.Forms.Label
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents View1 As System.Windows.Forms.Panel

  ''' <summary>
  ''' Backs Modo, which is read only at the end of the first tick: 1 opens FrmRelatorios, 2 opens
  ''' FrmUsinagens, and any other value, including the default 0, opens FrmOrcamento.
  ''' </summary>
  Private _modo As Integer = 0
  Public mo As Integer
  Private ltaPeça As String = Nothing
  Private ltaNomePeca As String = Nothing
  Private ltaEspessura As Single = 0
  Private ltaBase As Single = 0
  Private ltaAltura As Single = 0
  Private ltaOutros As String = Nothing
  Private A As Single = 0
  Private B As Single = 0
  Private C As Single = 0
  Private AA As Single = 0
  Private BB As Single = 0
  Private CC As Single = 0
  Private conteudoLista2 As String()
  Private nvalxdata As String = String.Empty
  Private FlagTipo As Object
  Private FlagTampos As Object
  Private FlagMontagem As Object
  Private nproj As String
  Private ltpValorChapa As Single = 0
  Private ltpValorFita As Single = 0
  Private ltpValorRevest As Single = 0
  Private ltpValorAcc As Single = 0
  Private StrExtents As String = Nothing
  Private registro As String = String.Empty
  Private flagUCS As Boolean = False
  Private contar As Integer = 0
  Private Prss As Integer = 0
  Private Percent As Integer = 0
  Private Total As Integer = 0
  Private regAcc As String = Nothing
  Private nomeAcc As String = Nothing
  Private codAcc As String = Nothing
  Private descAcc As String = Nothing
  Private tipoAcc As String = Nothing
  Private valorAcc As Single = 0
  Private handleAcc As String = Nothing
  Private layerAcc As String = Nothing
  Private flagTrilhoInf As Boolean = False
  Private flagTrilhoSup As Boolean = False
  Private BaseTrilhoInf As Single = 0
  Private BaseTrilhoSup As Single = 0
  Private CodTrilhoInf As String = Nothing
  Private CodTrilhoSup As String = Nothing
  Private DescriTrilhoInf As String = Nothing
  Private DescriTrilhoSup As String = Nothing
  Private sw1 As StreamWriter
  Private sw3 As StreamWriter
  Private sw4 As StreamWriter
  Private Modcount As Integer = 0
  Private flagCliente As Boolean = False
  Private flagInfoPta As Boolean = False
  Private flagInfoGav As Boolean = False
  Private flagInfoDob As Boolean = False
  Private flagInfoCor As Boolean = False
  Private flagInfoRev As Boolean = False
  Private flagInfoPux As Boolean = False
  Private flagInfoPis As Boolean = False
  Private flagInfoKit As Boolean = False
  Private flagInfoAra As Boolean = False
  Private flagInfoCab As Boolean = False
  Private flagInfoPtaVid As Boolean = False
  Private flagInfoGavVid As Boolean = False
  Private erroLocal As String = ""

  Public Property Modo As Integer
    Get
      Return _modo
    End Get
    Set(ByVal Value As Integer)
      _modo = Value
    End Set
  End Property

  ''' <summary>
  ''' Reads an AutoLISP global from the active drawing as a string. An AutoCAD runtime error while
  ''' reading returns Nothing instead of propagating.
  ''' </summary>
  Public Shared Function ObterVar(ByVal Variavel As String) As String
    Dim oEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

    Try
      Return CStr(oEd.Document.GetLispSymbol(Variavel))

    Catch ex As Autodesk.AutoCAD.Runtime.Exception
      Return Nothing

    End Try
  End Function

  ''' <summary>
  ''' The document, its editor and database, and the connection are kept in doc, ed, db and conexão
  ''' so that the tick handler and the screens it opens can use them.
  ''' </summary>
  Public Sub New(ByRef document As Document, ByRef conexao As SqlConnection)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    doc = document
    ed = doc.Editor
    db = doc.Database
    conexão = conexao

  End Sub

  ''' <summary>
  ''' The 500 ms delay lets the form appear and paint its loading image before the tick runs the
  ''' blocking setup on the UI thread.
  ''' </summary>
  Public Sub Carregando_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Timer1.Enabled = True
    Timer1.Interval = 500
    Timer1.Start()
  End Sub

  ''' <summary>
  ''' Runs its work once per form, because the form disposes itself at the end whether or not an
  ''' error occurred. An exception inside the Try is shown with its stack trace, and no screen is
  ''' opened.
  ''' </summary>
  Public Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    Try
    If conexão.State <> ConnectionState.Open Then
      conexão.Open()
    End If

    frmOrc = New FrmOrcamento
    frmUsi = New FrmUsinagens
    frmRel = New FrmRelatorios
    Opt = New Corte.OtimizadorCtrl
    ' Stopping here keeps further ticks from arriving while the modal screen below is open, since
    ' ShowDialog keeps pumping messages.
    Timer1.Stop()
    Timer1.Enabled = False

    ' Each run starts from empty lists, so nothing from a previous session is carried into the
    ' reloaded configuration and categories.
    ListaEstrutura = New List(Of Estruturas)
    ListaFrentes = New List(Of Frentes)
    ListaModulos = New List(Of Modulos)
    ListaMateriais = New List(Of Materiais)
    ListaFitas = New List(Of Fitas)
    ListaPecas = New List(Of Componentes)
    ListaTrilhos = New List(Of Trilhos)
    ListaServicos = New List(Of Servicos)

    GetAllConfig()
    GetValorCateg()

    ' Cleared client and order fields mean the order-number check below finds arqped empty unless
    ' a call in between fills it.
    arqclient = Nothing
    arqped = Nothing
    arqcontato = Nothing
    arqobs = Nothing
    arqempresa = Nothing
    arqendereco = Nothing
    arqendereco2 = Nothing
    arqendereco3 = Nothing
    arqfrete = Nothing

    ltpValorChapa = 0.0
    ltpValorFita = 0.0
    ltpValorRevest = 0.0
    ltpValorAcc = 0.0

    CustoTotal = 0.0
    ValorTotal = 0.0
    ValorFinal = 0.0
    Totalcomissao = 0.0
    Totalmaodeobra = 0.0
    Totalmontagem = 0.0
    Totalimposto = 0.0
    Totalrt = 0.0
    Totaladicional = 0.0

    frmRel.DtvResumo.Rows.Clear()
    frmRel.DtvModulos.Rows.Clear()
    frmRel.DtvListaPecas.Rows.Clear()
    frmRel.DtvCustos.Rows.Clear()

    Atualizando()

    ' Hidden rather than closed, so the form stays alive until its own Dispose at the end.
    Me.Hide()

    ' Compares nproj with the drawing's file name without its folder. For example,
    ' D:\proj\casa.dwg gives casa.dwg. A different name triggers LimpaTudo, which also happens
    ' when nproj has no value yet.
    If Not nproj = Path.GetFileName(db.Filename).ToString Then

      nproj = Path.GetFileName(db.Filename).ToString
      LimpaTudo()
    End If

    nProjeto = nproj
      frmOrc.lbProjeto.Text = nproj
      frmRel.lbProjeto.Text = nproj

      Dim fullPath As String
    fullPath = My.Application.Info.DirectoryPath & "\projetoatual.txt"

    ' This local writer shadows the sw1 field. Creating it overwrites projetoatual.txt in the
    ' application folder, leaving one line with the project name.
    Dim sw1 As StreamWriter = New StreamWriter(fullPath)

    sw1.WriteLine(nProjeto)
    sw1.Close()

    ' The user name comes from the drawing's mUser LISP variable and is shown on both the budget
    ' and report screens.
    nUsuario = ObterVar("mUser")
    Usuario = nUsuario
    frmOrc.LbVendedor.Text = nUsuario
    frmRel.LbVendedor.Text = nUsuario

    nData = Date.Now.ToString("dd/MM/yyyy HH:mm")
    ' A drawing with no order number of its own gets the next free one.
    If Trim(arqped) = "" Then arqped = GerarCodigo()
    ' Opened at the start of this tick if it was not already open, and closed here before the
    ' modal screen takes over.
    conexão.Close()

    ' ShowDialog blocks, so the self-dispose after the Try waits until the chosen screen closes.
    If Modo = 1 Then
      frmRel.ShowDialog()
    ElseIf Modo = 2 Then
      frmUsi.ShowDialog()
    Else
      frmOrc.ShowDialog()
    End If
    Catch ex As System.Exception
      MsgBox(ex.Message & vbCrLf & ex.StackTrace)
    End Try

    ' ShowDialog blocks until the chosen screen closes, or an error is reported above; only then
    ' does this loading form dispose itself.
    MyBase.Dispose()

  End Sub

End Class
End Namespace
