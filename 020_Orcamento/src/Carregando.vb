' Shows a small fixed-size waiting form and defines the AutoCAD commands that open it. NORC and
' RELM check for a logged-in user in the LISP symbol mUser, may show a login dialog, and then open
' this form modally with modo set to 0 or 1. On load, a 500 ms timer fires once. Its tick reads
' configuration and category markups into variables declared outside this class, resets totals and
' report grids, and compares the recorded project name with the active drawing. It then opens the
' quote form (modo 0) or the report form (modo 1), and the form closes itself when that dialog
' returns. HMAR starts a help executable if it exists.
Imports System.Math
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Microsoft.VisualBasic.FileIO
Imports Autodesk.AutoCAD.ApplicationServices
Imports System
Imports System.IO
Imports System.Diagnostics

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the controls only; modo keeps its default of 0 until the calling command sets it
    ''' before ShowDialog.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base disposal still runs if disposing the component container
            ' throws.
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
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(99, 48)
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
        Me.PictureBox1.Location = New System.Drawing.Point(241, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(37, 38)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Carregando
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(388, 111)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Carregando"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The Tick handler of this timer does all the loading work, so the timer must fire only once.
    ''' </summary>
    Public WithEvents Timer1 As System.Windows.Forms.Timer

    '=================== Variáveis
    Private modo As Integer = 0
    Public mo As Integer
    Dim ltaPeça As String = Nothing
    Dim ltaNomePeca As String = Nothing
    Dim ltaEspessura As Single = Nothing
    Dim ltaBase As Single = Nothing
    Dim ltaAltura As Single = Nothing
    Dim ltaOutros As String = Nothing
    Dim A As Single = Nothing
    Dim B As Single = Nothing
    Dim C As Single = Nothing
    Dim AA As Single = Nothing
    Dim BB As Single = Nothing
    Dim CC As Single = Nothing
    Dim conteudoLista2() As String
    Dim FlagTipo As Object
    Dim FlagTampos As Object
    Dim FlagMontagem As Object
    Dim nproj As String
    '===================
    Dim ltpValorChapa As Single = Nothing
    ''' <summary>
    ''' These per-load accumulators, with ltpValorChapa above, are reset to zero at the start of
    ''' every tick.
    ''' </summary>
    Dim ltpValorFita As Single = Nothing
    Dim ltpValorRevest As Single = Nothing
    Dim ltpValorAcc As Single = Nothing
    Dim StrExtents As String = Nothing
    '======================
    Public Shared Function ObterVar(ByVal Variavel As String) As String
        '#################################################################################
        ' ObterVar
        ' Função para leitura de variáveis do sistema e de dicionários de Desenho.
        '#################################################################################
        Dim editor As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' An AutoCAD exception while reading the symbol is turned into Nothing, so callers test
        ' both DBNull and Nothing.
        Try
            ObterVar = editor.Document.GetLispSymbol(Variavel)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ObterVar = Nothing
        End Try
    End Function
    ' ======= Loading Login
    <CommandMethod("NORC")> _
    Public Sub meload()
        ' Or evaluates both sides, so the symbol is read twice. A login is asked for only when no
        ' user is recorded and the Usuarios table has rows. If that table is empty, loading starts
        ' without a login. If the login is cancelled, nothing opens.
        If IsDBNull(ObterVar("mUser")) Or ObterVar("mUser") = Nothing Then
            If UsuariosDS.Tables("Usuarios").Rows.Count > 0 Then
                Dim FormLogin As New Login.LoginForm1
                FormLogin.ShowDialog()
                If FormLogin.DialogResult = Windows.Forms.DialogResult.OK Then
                    frmCalc = New Carregando
                    frmCalc.modo = 0
                    frmCalc.ShowDialog()
                End If
            Else
                frmCalc = New Carregando
                frmCalc.modo = 0
                frmCalc.ShowDialog()
            End If
        Else
            frmCalc = New Carregando
            frmCalc.modo = 0
            frmCalc.ShowDialog()
        End If
    End Sub
    ' ======= Loading Reload 
    <CommandMethod("RELM")> _
    Public Sub reload()
        ' Same flow as NORC, but modo 1 makes the tick open the report form instead of the quote
        ' form.
        If IsDBNull(ObterVar("mUser")) Or ObterVar("mUser") = Nothing Then
            If UsuariosDS.Tables("Usuarios").Rows.Count > 0 Then
                Dim FormLogin As New Login.LoginForm1
                FormLogin.ShowDialog()
                If FormLogin.DialogResult = Windows.Forms.DialogResult.OK Then
                    frmCalc = New Carregando
                    frmCalc.modo = 1
                    frmCalc.ShowDialog()
                End If
            Else
                frmCalc = New Carregando
                frmCalc.modo = 1
                frmCalc.ShowDialog()
            End If
        Else
            frmCalc = New Carregando
            frmCalc.modo = 1
            frmCalc.ShowDialog()
        End If
    End Sub
    ' ======= Loading Ajuda
    <CommandMethod("HMAR")>
    Public Sub Help()

        ' The path is built from the assembly's directory; when the file is absent the command
        ' does nothing and shows no message.
        If File.Exists(My.Application.Info.DirectoryPath & "\Help\HelpOrca.exe") Then

            Process.Start(My.Application.Info.DirectoryPath & "\Help\HelpOrca.exe")

        End If


    End Sub
    '=========================================================================
    '=========================================================================
    '                     CARREGANDO VALORES DO FORM
    '=========================================================================

    Public Sub Carregando_Load(sender As Object, e As EventArgs) Handles Me.Load
        '============== Iniciando Timer
        tipoexp = GetConfig("expmed")
        ' The 500 ms delay lets the form and its animated image paint before the blocking work in
        ' the tick begins.
        Timer1.Enabled = True
        Timer1.Interval = 500
        Timer1.Start()
        '====================================================================================

    End Sub
    '=================================================================================================================

    Public Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' New quote and report forms are created on every load, replacing the ones from the
        ' previous run.
        Try
            frmOrc = New FrmOrcamento
            frmRel = New FrmRelatorios
            ' Stopped before any dialog opens; otherwise the modal message loop could raise
            ' another tick and start a second load.
            Timer1.Stop()
            Timer1.Enabled = False

            FlagTampos = GetConfig("Tampos")
            Markup = GetConfig("multiplicador")
            imposto = GetConfig("imposto")
            montagem = GetConfig("montagem")
            comissao = GetConfig("comissao")
            rt = GetConfig("rt")
            adicional = GetConfig("adicional")
            desconto = GetConfig("desconto")

            ' The second argument is always 2 here; only the category code changes for each markup
            ' read.
            markPlaca = GetValorCateg("0", 2)
            markVidro = GetValorCateg("1", 2)
            markborda = GetValorCateg("3", 2)
            markAcc = GetValorCateg("10", 2)
            markRevest = GetValorCateg("16", 2)

            ' Customer and order fields are cleared so each load starts a fresh quote.
            arqclient = Nothing
            arqped = Nothing
            arqcontato = Nothing
            arqobs = Nothing
            arqempresa = Nothing
            arqendereco = Nothing
            arqendereco2 = Nothing
            arqendereco3 = Nothing

            ltpValorChapa = 0
            ltpValorFita = 0
            ltpValorRevest = 0
            ltpValorAcc = 0

            CustoTotal = 0
            ValorTotal = 0
            ValorFinal = 0
            Totalcomissao = 0
            Totalmontagem = 0
            Totalimposto = 0
            Totalrt = 0
            Totaladicional = 0

            ' The grids are emptied before btn_RelOrca runs, so it starts from empty grids and
            ' zero totals.
            frmRel.DtvResumo.Rows.Clear()
            frmRel.DtvModulos.Rows.Clear()
            frmRel.DtvChapas.Rows.Clear()
            frmRel.DtvFitas.Rows.Clear()
            frmRel.DtvRevestimentos.Rows.Clear()
            frmRel.DtvAcessorios.Rows.Clear()

            btn_RelOrca()
            ' The form is hidden rather than closed because this handler still has to run; Close
            ' comes at the end.
            Me.Hide()

            '' ===== Verificando se aquivo novo
            Dim ArquivoTexto As StreamReader

            ' The stored name has its line breaks stripped before comparison. For example,
            ' "CozinhaA.dwg" plus CrLf becomes "CozinhaA.dwg". If the active drawing is
            ' CozinhaB.dwg, the names differ, so nproj takes the drawing's name and LimpaTudo
            ' runs.
            If File.Exists(My.Application.Info.DirectoryPath & "\projetoatual.txt") Then
                ArquivoTexto = New StreamReader(My.Application.Info.DirectoryPath & "\projetoatual.txt")
                nproj = ArquivoTexto.ReadToEnd
                nproj = nproj.Replace(vbCrLf, "").Replace(vbLf, "")
                ArquivoTexto.Close()

                Dim Db As Database
                Db = Core.Application.DocumentManager.MdiActiveDocument.Database
                If nproj <> Path.GetFileName(Db.Filename).ToString Then
                    nproj = Path.GetFileName(Db.Filename).ToString
                    LimpaTudo()
                End If
                frmOrc.lbProjeto.Text = nproj
                frmRel.lbProjeto.Text = nproj
            Else
                ' Without the file, nproj has not been set on this new instance, so both labels
                ' show no project name.
                frmOrc.lbProjeto.Text = nproj
                frmRel.lbProjeto.Text = nproj
            End If

            frmOrc.LbVendedor.Text = ObterVar("mUser")
            ' Overwrites the Nothing assigned above with a newly generated order code.
            arqped = GerarCodigo()

            If modo = 1 Then
                frmRel.ShowDialog()
            Else
                frmOrc.ShowDialog()
            End If
        Catch ex As System.Exception
            ' The message and stack trace are shown, and then execution continues to Close.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

        End Try
        ' Runs once the quote or report dialog closes, or after any exception is caught and
        ' reported above.
        Close()

    End Sub

End Class
