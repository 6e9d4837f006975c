<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CabinetMeasuresForm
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.valor05 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.valor04 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.valor03 = New System.Windows.Forms.TextBox()
        Me.valor02 = New System.Windows.Forms.TextBox()
        Me.valor01 = New System.Windows.Forms.TextBox()
        Me.check01 = New System.Windows.Forms.CheckBox()
        Me.imagem1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.check06 = New System.Windows.Forms.CheckBox()
        Me.check05 = New System.Windows.Forms.CheckBox()
        Me.check04 = New System.Windows.Forms.CheckBox()
        Me.check03 = New System.Windows.Forms.CheckBox()
        Me.check02 = New System.Windows.Forms.CheckBox()
        Me.nometabela = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imagem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(247, 228)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(229, 48)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(101, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(8, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = vbCrLf
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(101, 142)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 16)
        Me.Label7.TabIndex = 14
        '
        'valor05
        '
        Me.valor05.Location = New System.Drawing.Point(6, 110)
        Me.valor05.Name = "valor05"
        Me.valor05.Size = New System.Drawing.Size(89, 20)
        Me.valor05.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.valor05)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.valor04)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.valor03)
        Me.GroupBox1.Controls.Add(Me.valor02)
        Me.GroupBox1.Controls.Add(Me.valor01)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(229, 210)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Medidas"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(101, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Qtd de Gavetas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(101, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Base"
        '
        'valor04
        '
        Me.valor04.Location = New System.Drawing.Point(6, 141)
        Me.valor04.Name = "valor04"
        Me.valor04.Size = New System.Drawing.Size(89, 20)
        Me.valor04.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(101, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Altura"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(101, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Profundidade"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(101, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Largura"
        '
        'valor03
        '
        Me.valor03.Location = New System.Drawing.Point(6, 73)
        Me.valor03.Name = "valor03"
        Me.valor03.Size = New System.Drawing.Size(89, 20)
        Me.valor03.TabIndex = 2
        '
        'valor02
        '
        Me.valor02.Location = New System.Drawing.Point(6, 45)
        Me.valor02.Name = "valor02"
        Me.valor02.Size = New System.Drawing.Size(89, 20)
        Me.valor02.TabIndex = 1
        '
        'valor01
        '
        Me.valor01.Location = New System.Drawing.Point(6, 19)
        Me.valor01.Name = "valor01"
        Me.valor01.Size = New System.Drawing.Size(89, 20)
        Me.valor01.TabIndex = 0
        '
        'check01
        '
        Me.check01.AutoSize = True
        Me.check01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check01.Location = New System.Drawing.Point(6, 22)
        Me.check01.Name = "check01"
        Me.check01.Size = New System.Drawing.Size(126, 19)
        Me.check01.TabIndex = 7
        Me.check01.Text = "Gavetas Especiais"
        Me.check01.UseVisualStyleBackColor = True
        '
        'imagem1
        '
        Me.imagem1.Location = New System.Drawing.Point(486, 12)
        Me.imagem1.Name = "imagem1"
        Me.imagem1.Size = New System.Drawing.Size(229, 210)
        Me.imagem1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imagem1.TabIndex = 17
        Me.imagem1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 260)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Tabela Atual:"
        '
        'check06
        '
        Me.check06.AutoSize = True
        Me.check06.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check06.Location = New System.Drawing.Point(6, 131)
        Me.check06.Name = "check06"
        Me.check06.Size = New System.Drawing.Size(115, 19)
        Me.check06.TabIndex = 12
        Me.check06.Text = "Com Pingadeira"
        Me.check06.UseVisualStyleBackColor = True
        '
        'check05
        '
        Me.check05.AutoSize = True
        Me.check05.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check05.Location = New System.Drawing.Point(6, 110)
        Me.check05.Name = "check05"
        Me.check05.Size = New System.Drawing.Size(194, 19)
        Me.check05.TabIndex = 11
        Me.check05.Text = "Gavetas com alturas diferentes"
        Me.check05.UseVisualStyleBackColor = True
        '
        'check04
        '
        Me.check04.AutoSize = True
        Me.check04.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check04.Location = New System.Drawing.Point(6, 87)
        Me.check04.Name = "check04"
        Me.check04.Size = New System.Drawing.Size(46, 19)
        Me.check04.TabIndex = 10
        Me.check04.Text = "Ilha"
        Me.check04.UseVisualStyleBackColor = True
        '
        'check03
        '
        Me.check03.AutoSize = True
        Me.check03.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check03.Location = New System.Drawing.Point(6, 66)
        Me.check03.Name = "check03"
        Me.check03.Size = New System.Drawing.Size(92, 19)
        Me.check03.TabIndex = 9
        Me.check03.Text = "Inserir Cuba"
        Me.check03.UseVisualStyleBackColor = True
        '
        'check02
        '
        Me.check02.AutoSize = True
        Me.check02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.check02.Location = New System.Drawing.Point(6, 43)
        Me.check02.Name = "check02"
        Me.check02.Size = New System.Drawing.Size(152, 19)
        Me.check02.TabIndex = 8
        Me.check02.Text = "Inserir Rodízios ou Pés"
        Me.check02.UseVisualStyleBackColor = True
        '
        'nometabela
        '
        Me.nometabela.AutoSize = True
        Me.nometabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nometabela.Location = New System.Drawing.Point(109, 260)
        Me.nometabela.Name = "nometabela"
        Me.nometabela.Size = New System.Drawing.Size(64, 16)
        Me.nometabela.TabIndex = 22
        Me.nometabela.Text = "tabelanet"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.check06)
        Me.GroupBox2.Controls.Add(Me.check05)
        Me.GroupBox2.Controls.Add(Me.check04)
        Me.GroupBox2.Controls.Add(Me.check03)
        Me.GroupBox2.Controls.Add(Me.check02)
        Me.GroupBox2.Controls.Add(Me.check01)
        Me.GroupBox2.Location = New System.Drawing.Point(247, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(229, 210)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detalhes"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(486, 228)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(229, 48)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CabinetMeasuresForm
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(730, 290)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.imagem1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nometabela)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fgav"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Quadro de medidas - CyneVex"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imagem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents valor05 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents valor04 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents valor03 As System.Windows.Forms.TextBox
    Friend WithEvents valor02 As System.Windows.Forms.TextBox
    Friend WithEvents valor01 As System.Windows.Forms.TextBox
    Friend WithEvents check01 As System.Windows.Forms.CheckBox
    Friend WithEvents imagem1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents check06 As System.Windows.Forms.CheckBox
    Friend WithEvents check05 As System.Windows.Forms.CheckBox
    Friend WithEvents check04 As System.Windows.Forms.CheckBox
    Friend WithEvents check03 As System.Windows.Forms.CheckBox
    Friend WithEvents check02 As System.Windows.Forms.CheckBox
    Friend WithEvents nometabela As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
