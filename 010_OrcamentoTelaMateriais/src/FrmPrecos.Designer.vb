<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrecos
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RdSomar = New System.Windows.Forms.RadioButton()
        Me.RdPercent = New System.Windows.Forms.RadioButton()
        Me.RdFixo = New System.Windows.Forms.RadioButton()
        Me.ChkGanho = New System.Windows.Forms.CheckBox()
        Me.txtGanho = New System.Windows.Forms.TextBox()
        Me.ChkDesp = New System.Windows.Forms.CheckBox()
        Me.txtDesp = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(90, 15)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(80, 20)
        Me.txtValor.TabIndex = 1
        Me.txtValor.Text = "0"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RdSomar)
        Me.GroupBox1.Controls.Add(Me.RdPercent)
        Me.GroupBox1.Controls.Add(Me.RdFixo)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 95)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alterar o preço"
        '
        'RdSomar
        '
        Me.RdSomar.AutoSize = True
        Me.RdSomar.Checked = True
        Me.RdSomar.Location = New System.Drawing.Point(15, 20)
        Me.RdSomar.Name = "RdSomar"
        Me.RdSomar.Size = New System.Drawing.Size(120, 17)
        Me.RdSomar.TabIndex = 0
        Me.RdSomar.TabStop = True
        Me.RdSomar.Text = "Somar o valor"
        Me.RdSomar.UseVisualStyleBackColor = True
        '
        'RdPercent
        '
        Me.RdPercent.AutoSize = True
        Me.RdPercent.Location = New System.Drawing.Point(15, 45)
        Me.RdPercent.Name = "RdPercent"
        Me.RdPercent.Size = New System.Drawing.Size(120, 17)
        Me.RdPercent.TabIndex = 1
        Me.RdPercent.Text = "Somar o percentual (%)"
        Me.RdPercent.UseVisualStyleBackColor = True
        '
        'RdFixo
        '
        Me.RdFixo.AutoSize = True
        Me.RdFixo.Location = New System.Drawing.Point(15, 70)
        Me.RdFixo.Name = "RdFixo"
        Me.RdFixo.Size = New System.Drawing.Size(120, 17)
        Me.RdFixo.TabIndex = 2
        Me.RdFixo.Text = "Trocar pelo valor"
        Me.RdFixo.UseVisualStyleBackColor = True
        '
        'ChkGanho
        '
        Me.ChkGanho.AutoSize = True
        Me.ChkGanho.Location = New System.Drawing.Point(15, 153)
        Me.ChkGanho.Name = "ChkGanho"
        Me.ChkGanho.Size = New System.Drawing.Size(120, 17)
        Me.ChkGanho.TabIndex = 3
        Me.ChkGanho.Text = "Definir o mark-up"
        Me.ChkGanho.UseVisualStyleBackColor = True
        '
        'txtGanho
        '
        Me.txtGanho.Location = New System.Drawing.Point(180, 150)
        Me.txtGanho.Name = "txtGanho"
        Me.txtGanho.Size = New System.Drawing.Size(80, 20)
        Me.txtGanho.TabIndex = 4
        Me.txtGanho.Text = "1"
        '
        'ChkDesp
        '
        Me.ChkDesp.AutoSize = True
        Me.ChkDesp.Location = New System.Drawing.Point(15, 181)
        Me.ChkDesp.Name = "ChkDesp"
        Me.ChkDesp.Size = New System.Drawing.Size(120, 17)
        Me.ChkDesp.TabIndex = 5
        Me.ChkDesp.Text = "Definir o desperdício (%)"
        Me.ChkDesp.UseVisualStyleBackColor = True
        '
        'txtDesp
        '
        Me.txtDesp.Location = New System.Drawing.Point(180, 178)
        Me.txtDesp.Name = "txtDesp"
        Me.txtDesp.Size = New System.Drawing.Size(80, 20)
        Me.txtDesp.TabIndex = 6
        Me.txtDesp.Text = "0"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(149, 215)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 28)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(230, 215)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 28)
        Me.btnCancelar.TabIndex = 8
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'FrmPrecos
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(320, 255)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChkGanho)
        Me.Controls.Add(Me.txtGanho)
        Me.Controls.Add(Me.ChkDesp)
        Me.Controls.Add(Me.txtDesp)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPrecos"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alterar preços"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtValor As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RdSomar As RadioButton
    Friend WithEvents RdPercent As RadioButton
    Friend WithEvents RdFixo As RadioButton
    Friend WithEvents ChkGanho As CheckBox
    Friend WithEvents txtGanho As TextBox
    Friend WithEvents ChkDesp As CheckBox
    Friend WithEvents txtDesp As TextBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancelar As Button
End Class
