<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DadosMarca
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DadosMarca))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnOkm = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.btnRemoveImage = New System.Windows.Forms.Button()
        Me.PicTex = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LbDiret = New System.Windows.Forms.Label()
        CType(Me.PicTex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(168, 152)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 48)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Cancelar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnOkm
        '
        Me.btnOkm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOkm.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkm.Location = New System.Drawing.Point(79, 152)
        Me.btnOkm.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOkm.Name = "btnOkm"
        Me.btnOkm.Size = New System.Drawing.Size(85, 48)
        Me.btnOkm.TabIndex = 12
        Me.btnOkm.Text = "OK"
        Me.btnOkm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOkm.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 51)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Nome:"
        '
        'txtNome
        '
        Me.txtNome.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.Location = New System.Drawing.Point(79, 48)
        Me.txtNome.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(191, 22)
        Me.txtNome.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 19)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Id:"
        '
        'lbId
        '
        Me.lbId.AutoSize = True
        Me.lbId.BackColor = System.Drawing.Color.Transparent
        Me.lbId.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbId.Location = New System.Drawing.Point(76, 19)
        Me.lbId.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(20, 16)
        Me.lbId.TabIndex = 18
        Me.lbId.Text = "..."
        '
        'btnRemoveImage
        '
        Me.btnRemoveImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemoveImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemoveImage.Location = New System.Drawing.Point(251, 77)
        Me.btnRemoveImage.Name = "btnRemoveImage"
        Me.btnRemoveImage.Size = New System.Drawing.Size(19, 21)
        Me.btnRemoveImage.TabIndex = 37
        Me.btnRemoveImage.UseVisualStyleBackColor = True
        '
        'PicTex
        '
        Me.PicTex.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicTex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicTex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicTex.Location = New System.Drawing.Point(79, 77)
        Me.PicTex.Name = "PicTex"
        Me.PicTex.Size = New System.Drawing.Size(191, 69)
        Me.PicTex.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTex.TabIndex = 36
        Me.PicTex.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Imagem"
        Me.OpenFileDialog1.Title = "Arquivo de imagem"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 82)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Logo:"
        '
        'LbDiret
        '
        Me.LbDiret.AutoSize = True
        Me.LbDiret.BackColor = System.Drawing.Color.Transparent
        Me.LbDiret.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDiret.Location = New System.Drawing.Point(250, 19)
        Me.LbDiret.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbDiret.Name = "LbDiret"
        Me.LbDiret.Size = New System.Drawing.Size(20, 16)
        Me.LbDiret.TabIndex = 39
        Me.LbDiret.Text = ""
        Me.LbDiret.Visible = False
        '
        'DadosMarca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 213)
        Me.Controls.Add(Me.LbDiret)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnRemoveImage)
        Me.Controls.Add(Me.PicTex)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOkm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDadosMarca"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dados da Marca"
        CType(Me.PicTex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button2 As Button
    Friend WithEvents btnOkm As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNome As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lbId As Label
    Friend WithEvents btnRemoveImage As Button
    Friend WithEvents PicTex As PictureBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label3 As Label
    Friend WithEvents LbDiret As Label
End Class
