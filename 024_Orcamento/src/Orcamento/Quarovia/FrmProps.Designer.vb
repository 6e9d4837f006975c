Namespace Orcamento.Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmProps
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtTabela = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodigoPeca = New System.Windows.Forms.TextBox()
        Me.txtDescriPeca = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAltura = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEsp = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LbTipo = New System.Windows.Forms.Label()
        Me.btnAplicarMat = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnUpdate2 = New System.Windows.Forms.Button()
        Me.LbInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtTabela
        '
        Me.txtTabela.BackColor = System.Drawing.SystemColors.Control
        Me.txtTabela.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTabela.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabela.Location = New System.Drawing.Point(133, 39)
        Me.txtTabela.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTabela.Name = "txtTabela"
        Me.txtTabela.ReadOnly = True
        Me.txtTabela.Size = New System.Drawing.Size(159, 22)
        Me.txtTabela.TabIndex = 86
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 74)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Codigo da peça"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Nome da Tabela"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 107)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Descrição da peça"
        '
        'txtCodigoPeca
        '
        Me.txtCodigoPeca.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoPeca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigoPeca.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoPeca.Location = New System.Drawing.Point(133, 73)
        Me.txtCodigoPeca.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCodigoPeca.Name = "txtCodigoPeca"
        Me.txtCodigoPeca.ReadOnly = True
        Me.txtCodigoPeca.Size = New System.Drawing.Size(159, 22)
        Me.txtCodigoPeca.TabIndex = 83
        '
        'txtDescriPeca
        '
        Me.txtDescriPeca.BackColor = System.Drawing.Color.White
        Me.txtDescriPeca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescriPeca.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriPeca.Location = New System.Drawing.Point(133, 106)
        Me.txtDescriPeca.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescriPeca.Name = "txtDescriPeca"
        Me.txtDescriPeca.Size = New System.Drawing.Size(246, 22)
        Me.txtDescriPeca.TabIndex = 84
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 150)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 16)
        Me.Label1.TabIndex = 87
        Me.Label1.Text = "Comprimento"
        '
        'txtBase
        '
        Me.txtBase.BackColor = System.Drawing.Color.White
        Me.txtBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBase.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBase.Location = New System.Drawing.Point(133, 149)
        Me.txtBase.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(79, 22)
        Me.txtBase.TabIndex = 88
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 186)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Largura"
        '
        'txtAltura
        '
        Me.txtAltura.BackColor = System.Drawing.Color.White
        Me.txtAltura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAltura.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltura.Location = New System.Drawing.Point(133, 185)
        Me.txtAltura.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAltura.Name = "txtAltura"
        Me.txtAltura.Size = New System.Drawing.Size(79, 22)
        Me.txtAltura.TabIndex = 90
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 221)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 16)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "Espessura"
        '
        'txtEsp
        '
        Me.txtEsp.BackColor = System.Drawing.SystemColors.Control
        Me.txtEsp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEsp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsp.Location = New System.Drawing.Point(133, 220)
        Me.txtEsp.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEsp.Name = "txtEsp"
        Me.txtEsp.ReadOnly = True
        Me.txtEsp.Size = New System.Drawing.Size(79, 22)
        Me.txtEsp.TabIndex = 92
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 16)
        Me.Label7.TabIndex = 93
        Me.Label7.Text = "Tipo de Objeto: "
        '
        'LbTipo
        '
        Me.LbTipo.AutoSize = True
        Me.LbTipo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTipo.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbTipo.Location = New System.Drawing.Point(130, 9)
        Me.LbTipo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbTipo.Name = "LbTipo"
        Me.LbTipo.Size = New System.Drawing.Size(23, 18)
        Me.LbTipo.TabIndex = 94
        Me.LbTipo.Text = "..."
        '
        'btnAplicarMat
        '
        Me.btnAplicarMat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAplicarMat.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAplicarMat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAplicarMat.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnAplicarMat.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAplicarMat.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnAplicarMat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAplicarMat.Location = New System.Drawing.Point(193, 257)
        Me.btnAplicarMat.Name = "btnAplicarMat"
        Me.btnAplicarMat.Size = New System.Drawing.Size(101, 50)
        Me.btnAplicarMat.TabIndex = 95
        Me.btnAplicarMat.Text = "Aplicar"
        Me.btnAplicarMat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAplicarMat.UseVisualStyleBackColor = False
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSair.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnSair.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(296, 257)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(83, 50)
        Me.btnSair.TabIndex = 96
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'btnUpdate2
        '
        Me.btnUpdate2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnUpdate2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate2.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnUpdate2.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnUpdate2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate2.Location = New System.Drawing.Point(15, 257)
        Me.btnUpdate2.Name = "btnUpdate2"
        Me.btnUpdate2.Size = New System.Drawing.Size(172, 50)
        Me.btnUpdate2.TabIndex = 97
        Me.btnUpdate2.Text = "Editar Materiais"
        Me.btnUpdate2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUpdate2.UseVisualStyleBackColor = False
        '
        'LbInfo
        '
        Me.LbInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbInfo.Location = New System.Drawing.Point(216, 149)
        Me.LbInfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbInfo.Name = "LbInfo"
        Me.LbInfo.Size = New System.Drawing.Size(163, 93)
        Me.LbInfo.TabIndex = 98
        Me.LbInfo.Text = "..."
        '
        'FrmProps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 319)
        Me.Controls.Add(Me.LbInfo)
        Me.Controls.Add(Me.btnUpdate2)
        Me.Controls.Add(Me.btnAplicarMat)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.LbTipo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEsp)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAltura)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBase)
        Me.Controls.Add(Me.txtTabela)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCodigoPeca)
        Me.Controls.Add(Me.txtDescriPeca)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProps"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Propiedades da Peça"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTabela As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCodigoPeca As TextBox
    Friend WithEvents txtDescriPeca As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBase As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtAltura As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEsp As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents LbTipo As Label
    Friend WithEvents btnAplicarMat As Button
    Friend WithEvents btnSair As Button
    Friend WithEvents btnUpdate2 As Button
    Friend WithEvents LbInfo As Label
End Class
End Namespace
