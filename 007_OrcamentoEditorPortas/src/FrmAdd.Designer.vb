<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdd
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnProcurarDwg = New System.Windows.Forms.Button()
        Me.txtDwg = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnProcurar = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtImg = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDescr = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.RdEspecial = New System.Windows.Forms.RadioButton()
        Me.RdVidro = New System.Windows.Forms.RadioButton()
        Me.RdComum = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnProcurarDwg
        '
        Me.btnProcurarDwg.Location = New System.Drawing.Point(335, 177)
        Me.btnProcurarDwg.Name = "btnProcurarDwg"
        Me.btnProcurarDwg.Size = New System.Drawing.Size(55, 23)
        Me.btnProcurarDwg.TabIndex = 46
        Me.btnProcurarDwg.Text = "..."
        Me.btnProcurarDwg.UseVisualStyleBackColor = True
        '
        'txtDwg
        '
        Me.txtDwg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDwg.Location = New System.Drawing.Point(13, 180)
        Me.txtDwg.Name = "txtDwg"
        Me.txtDwg.Size = New System.Drawing.Size(316, 20)
        Me.txtDwg.TabIndex = 44
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Dwg "
        '
        'btnProcurar
        '
        Me.btnProcurar.Location = New System.Drawing.Point(335, 133)
        Me.btnProcurar.Name = "btnProcurar"
        Me.btnProcurar.Size = New System.Drawing.Size(55, 23)
        Me.btnProcurar.TabIndex = 43
        Me.btnProcurar.Text = "..."
        Me.btnProcurar.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(315, 215)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 46)
        Me.btnCancel.TabIndex = 42
        Me.btnCancel.Text = "Cancelar"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOk.Location = New System.Drawing.Point(205, 215)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(104, 46)
        Me.btnOk.TabIndex = 41
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Imagem"
        '
        'txtImg
        '
        Me.txtImg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtImg.Location = New System.Drawing.Point(13, 135)
        Me.txtImg.Name = "txtImg"
        Me.txtImg.Size = New System.Drawing.Size(316, 20)
        Me.txtImg.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Código"
        '
        'txtDescr
        '
        Me.txtDescr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescr.Location = New System.Drawing.Point(98, 90)
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Size = New System.Drawing.Size(211, 20)
        Me.txtDescr.TabIndex = 36
        '
        'txtCodigo
        '
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Location = New System.Drawing.Point(13, 90)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(79, 20)
        Me.txtCodigo.TabIndex = 35
        '
        'RdEspecial
        '
        Me.RdEspecial.AutoSize = True
        Me.RdEspecial.Location = New System.Drawing.Point(280, 19)
        Me.RdEspecial.Name = "RdEspecial"
        Me.RdEspecial.Size = New System.Drawing.Size(65, 17)
        Me.RdEspecial.TabIndex = 2
        Me.RdEspecial.TabStop = True
        Me.RdEspecial.Text = "Especial"
        Me.RdEspecial.UseVisualStyleBackColor = True
        '
        'RdVidro
        '
        Me.RdVidro.AutoSize = True
        Me.RdVidro.Location = New System.Drawing.Point(155, 19)
        Me.RdVidro.Name = "RdVidro"
        Me.RdVidro.Size = New System.Drawing.Size(48, 17)
        Me.RdVidro.TabIndex = 1
        Me.RdVidro.TabStop = True
        Me.RdVidro.Text = "Perfil"
        Me.RdVidro.UseVisualStyleBackColor = True
        '
        'RdComum
        '
        Me.RdComum.AutoSize = True
        Me.RdComum.Location = New System.Drawing.Point(28, 19)
        Me.RdComum.Name = "RdComum"
        Me.RdComum.Size = New System.Drawing.Size(52, 17)
        Me.RdComum.TabIndex = 0
        Me.RdComum.TabStop = True
        Me.RdComum.Text = "Placa"
        Me.RdComum.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(95, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Descrição"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RdEspecial)
        Me.GroupBox1.Controls.Add(Me.RdVidro)
        Me.GroupBox1.Controls.Add(Me.RdComum)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 50)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo de Frente"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(309, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Valor m²"
        '
        'txtValor
        '
        Me.txtValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValor.Location = New System.Drawing.Point(312, 90)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(79, 20)
        Me.txtValor.TabIndex = 47
        '
        'FrmAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 272)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.btnProcurarDwg)
        Me.Controls.Add(Me.txtDwg)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnProcurar)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtImg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescr)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAdd"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adicionar Frente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProcurarDwg As Button
    Friend WithEvents txtDwg As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label4 As Label
    Friend WithEvents btnProcurar As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtImg As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtDescr As TextBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents RdEspecial As RadioButton
    Friend WithEvents RdVidro As RadioButton
    Friend WithEvents RdComum As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtValor As TextBox
End Class
