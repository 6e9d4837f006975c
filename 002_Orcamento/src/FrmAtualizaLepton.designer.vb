<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAtualizaLepton
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAtualizaLepton))
        Me.Progbar = New System.Windows.Forms.ProgressBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbPercent = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LbRegistro = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Progbar
        '
        Me.Progbar.Location = New System.Drawing.Point(14, 83)
        Me.Progbar.Name = "Progbar"
        Me.Progbar.Size = New System.Drawing.Size(281, 13)
        Me.Progbar.Step = 1
        Me.Progbar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Progbar.TabIndex = 17
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Orcamento.My.Resources.Resources.ajax_loader
        Me.PictureBox1.Location = New System.Drawing.Point(126, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(49, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'lbPercent
        '
        Me.lbPercent.AutoSize = True
        Me.lbPercent.Location = New System.Drawing.Point(267, 64)
        Me.lbPercent.Name = "lbPercent"
        Me.lbPercent.Size = New System.Drawing.Size(16, 13)
        Me.lbPercent.TabIndex = 15
        Me.lbPercent.Text = "..."
        '
        'Timer1
        '
        '
        'LbRegistro
        '
        Me.LbRegistro.AutoSize = True
        Me.LbRegistro.Location = New System.Drawing.Point(70, 64)
        Me.LbRegistro.Name = "LbRegistro"
        Me.LbRegistro.Size = New System.Drawing.Size(16, 13)
        Me.LbRegistro.TabIndex = 19
        Me.LbRegistro.Text = "..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Registro: "
        '
        'FrmAtualizaLepton
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 105)
        Me.Controls.Add(Me.LbRegistro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Progbar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbPercent)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAtualizaLepton"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Atualizar cadastro"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Progbar As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents lbPercent As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents LbRegistro As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
