' Shows a small fixed dialog with an animated image and three labels, and uses it to start
' Atualizando. Load clears the shared mEsc flag and starts a 100 ms timer. The first tick stops
' that timer and calls Atualizando with mo. Releasing Escape while the form has focus sets mEsc to
' True.
Imports System.ComponentModel
Imports Acad_Base_Quarovia
Imports Acad_Base_Quarovia.Constantes
Imports Alerta_Personalizado
Imports Alerta_Personalizado.frmAlerta
Imports Acad_Base_Quarovia.Funcoes
Imports Acad_Base_Quarovia.A_Executar

Namespace Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoading
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Argument passed to Atualizando on the first tick. It is public so it can be assigned before
    ''' the form loads; if it is never set, it stays 0.
    ''' </summary>
    Public mo As Integer = 0
    Dim loadd As Integer
    Dim frmv2 As Integer
    Dim contlista() As String
    Dim contlista2() As String
    Dim contlista3() As String
    Dim log As System.IO.StreamWriter
    Dim ModuloAtual As String = Nothing

    Private Const XDOMUS As String = "(1001,DOMUS)(1000,"
    Private Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"
    Private Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"
    Private Const XTIPOAJU As String = "(1001,tipoaju)(1000,"
    Private Const XFERRAGENS As String = "(1001,FERRAGENS)(1000,"
    Private Const XCORR As String = "(1001,CORR)(1000,"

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
            ' Runs in Finally so the base form is disposed even if disposing the component
            ' container throws.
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LbCarregando = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LbPercent = New System.Windows.Forms.Label()
        Me.Lbdescri = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ajax_loader
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LbCarregando
        '
        Me.LbCarregando.AutoSize = True
        Me.LbCarregando.Location = New System.Drawing.Point(70, 26)
        Me.LbCarregando.Name = "LbCarregando"
        Me.LbCarregando.Size = New System.Drawing.Size(16, 13)
        Me.LbCarregando.TabIndex = 1
        Me.LbCarregando.Text = "..."
        '
        'LbPercent
        '
        Me.LbPercent.AutoSize = True
        Me.LbPercent.Location = New System.Drawing.Point(12, 57)
        Me.LbPercent.Name = "LbPercent"
        Me.LbPercent.Size = New System.Drawing.Size(16, 13)
        Me.LbPercent.TabIndex = 2
        Me.LbPercent.Text = "..."
        '
        'Lbdescri
        '
        Me.Lbdescri.Location = New System.Drawing.Point(70, 57)
        Me.Lbdescri.Name = "Lbdescri"
        Me.Lbdescri.Size = New System.Drawing.Size(227, 18)
        Me.Lbdescri.TabIndex = 3
        Me.Lbdescri.Text = "..."
        '
        'FrmLoading
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(309, 79)
        Me.Controls.Add(Me.Lbdescri)
        Me.Controls.Add(Me.LbPercent)
        Me.Controls.Add(Me.LbCarregando)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLoading"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Carregando..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents LbCarregando As System.Windows.Forms.Label
    Friend WithEvents LbPercent As System.Windows.Forms.Label
    Friend WithEvents Lbdescri As System.Windows.Forms.Label

    Private Sub FrmLoading_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Checked on key release rather than key press. This is the only place after Load where
        ' the form sets mEsc.
        If e.KeyValue = Keys.Escape Then
            mEsc = True

        End If
    End Sub

    Private Sub FrmLoading_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reset so that an Escape left over from an earlier run does not carry into this one.
        mEsc = False
        Timer1.Enabled = True
        Timer1.Interval = 100
        ' Deferring the work to a timer means Atualizando runs from the message loop after Load
        ' returns, rather than inside Load itself.
        Timer1.Start()

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled before calling Atualizando so the timer acts as a one-shot. Otherwise a tick
        ' every 100 ms could start Atualizando again.
        Timer1.Enabled = False
        Atualizando(mo)

    End Sub

End Class
End Namespace
