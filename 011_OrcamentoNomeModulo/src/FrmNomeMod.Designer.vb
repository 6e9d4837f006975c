<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNomeMod
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescri = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RdInf = New System.Windows.Forms.RadioButton()
        Me.RdSup = New System.Windows.Forms.RadioButton()
        Me.RdTot = New System.Windows.Forms.RadioButton()
        Me.RdIrr = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CbTabelas = New System.Windows.Forms.ComboBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Código do módulo"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(130, 12)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(220, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Descrição"
        '
        'txtDescri
        '
        Me.txtDescri.Location = New System.Drawing.Point(130, 38)
        Me.txtDescri.Name = "txtDescri"
        Me.txtDescri.Size = New System.Drawing.Size(220, 20)
        Me.txtDescri.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RdInf)
        Me.GroupBox1.Controls.Add(Me.RdSup)
        Me.GroupBox1.Controls.Add(Me.RdTot)
        Me.GroupBox1.Controls.Add(Me.RdIrr)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 48)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo"
        '
        'RdInf
        '
        Me.RdInf.AutoSize = True
        Me.RdInf.Location = New System.Drawing.Point(10, 20)
        Me.RdInf.Name = "RdInf"
        Me.RdInf.Size = New System.Drawing.Size(75, 17)
        Me.RdInf.Text = "Inferior"
        '
        'RdSup
        '
        Me.RdSup.AutoSize = True
        Me.RdSup.Location = New System.Drawing.Point(90, 20)
        Me.RdSup.Name = "RdSup"
        Me.RdSup.Size = New System.Drawing.Size(75, 17)
        Me.RdSup.Text = "Superior"
        '
        'RdTot
        '
        Me.RdTot.AutoSize = True
        Me.RdTot.Location = New System.Drawing.Point(170, 20)
        Me.RdTot.Name = "RdTot"
        Me.RdTot.Size = New System.Drawing.Size(75, 17)
        Me.RdTot.Text = "Total"
        '
        'RdIrr
        '
        Me.RdIrr.AutoSize = True
        Me.RdIrr.Location = New System.Drawing.Point(250, 20)
        Me.RdIrr.Name = "RdIrr"
        Me.RdIrr.Size = New System.Drawing.Size(75, 17)
        Me.RdIrr.Text = "Irregular"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Tabela"
        '
        'CbTabelas
        '
        Me.CbTabelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTabelas.Location = New System.Drawing.Point(130, 122)
        Me.CbTabelas.Name = "CbTabelas"
        Me.CbTabelas.Size = New System.Drawing.Size(220, 21)
        Me.CbTabelas.TabIndex = 3
        '
        'BtnOk
        '
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(194, 156)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 23)
        Me.BtnOk.TabIndex = 4
        Me.BtnOk.Text = "OK"
        '
        'BtnCancelar
        '
        Me.BtnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancelar.Location = New System.Drawing.Point(275, 156)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancelar.TabIndex = 5
        Me.BtnCancelar.Text = "Cancelar"
        '
        'FrmNomeMod
        '
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.BtnCancelar
        Me.ClientSize = New System.Drawing.Size(362, 191)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescri)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CbTabelas)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNomeMod"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nomear módulo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDescri As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents RdInf As System.Windows.Forms.RadioButton
    Public WithEvents RdSup As System.Windows.Forms.RadioButton
    Public WithEvents RdTot As System.Windows.Forms.RadioButton
    Public WithEvents RdIrr As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents CbTabelas As System.Windows.Forms.ComboBox
    Public WithEvents BtnOk As System.Windows.Forms.Button
    Public WithEvents BtnCancelar As System.Windows.Forms.Button
End Class
