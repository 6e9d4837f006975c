<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVetores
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbQtPecas = New System.Windows.Forms.Label()
        Me.lbIndex = New System.Windows.Forms.Label()
        Me.lbQtdPeca = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbAreaS = New System.Windows.Forms.Label()
        Me.lbMaiorS = New System.Windows.Forms.Label()
        Me.lbFaseMax = New System.Windows.Forms.Label()
        Me.lbPecasFalt = New System.Windows.Forms.Label()
        Me.lbQtdS = New System.Windows.Forms.Label()
        Me.lbQtdCortes = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbMaiorPeca = New System.Windows.Forms.Label()
        Me.lbMaiorCompr = New System.Windows.Forms.Label()
        Me.LbVetorSelect = New System.Windows.Forms.Label()
        Me.LbAreafalt = New System.Windows.Forms.Label()
        Me.LbDuplicatas = New System.Windows.Forms.Label()
        Me.lbDescr = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DtvListaVetores = New System.Windows.Forms.DataGridView()
        Me.cId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDescr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtvListaVetores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbQtPecas
        '
        Me.lbQtPecas.AutoSize = True
        Me.lbQtPecas.Location = New System.Drawing.Point(182, 40)
        Me.lbQtPecas.Name = "lbQtPecas"
        Me.lbQtPecas.Size = New System.Drawing.Size(16, 13)
        Me.lbQtPecas.TabIndex = 1
        Me.lbQtPecas.Text = "..."
        '
        'lbIndex
        '
        Me.lbIndex.AutoSize = True
        Me.lbIndex.Location = New System.Drawing.Point(315, 40)
        Me.lbIndex.Name = "lbIndex"
        Me.lbIndex.Size = New System.Drawing.Size(16, 13)
        Me.lbIndex.TabIndex = 2
        Me.lbIndex.Text = "..."
        '
        'lbQtdPeca
        '
        Me.lbQtdPeca.AutoSize = True
        Me.lbQtdPeca.Location = New System.Drawing.Point(433, 40)
        Me.lbQtdPeca.Name = "lbQtdPeca"
        Me.lbQtdPeca.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdPeca.TabIndex = 3
        Me.lbQtdPeca.Text = "..."
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(825, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 61)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Sair"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lbAreaS
        '
        Me.lbAreaS.AutoSize = True
        Me.lbAreaS.Location = New System.Drawing.Point(182, 63)
        Me.lbAreaS.Name = "lbAreaS"
        Me.lbAreaS.Size = New System.Drawing.Size(16, 13)
        Me.lbAreaS.TabIndex = 5
        Me.lbAreaS.Text = "..."
        '
        'lbMaiorS
        '
        Me.lbMaiorS.AutoSize = True
        Me.lbMaiorS.Location = New System.Drawing.Point(315, 63)
        Me.lbMaiorS.Name = "lbMaiorS"
        Me.lbMaiorS.Size = New System.Drawing.Size(16, 13)
        Me.lbMaiorS.TabIndex = 6
        Me.lbMaiorS.Text = "..."
        '
        'lbFaseMax
        '
        Me.lbFaseMax.AutoSize = True
        Me.lbFaseMax.Location = New System.Drawing.Point(433, 63)
        Me.lbFaseMax.Name = "lbFaseMax"
        Me.lbFaseMax.Size = New System.Drawing.Size(16, 13)
        Me.lbFaseMax.TabIndex = 7
        Me.lbFaseMax.Text = "..."
        '
        'lbPecasFalt
        '
        Me.lbPecasFalt.AutoSize = True
        Me.lbPecasFalt.Location = New System.Drawing.Point(433, 16)
        Me.lbPecasFalt.Name = "lbPecasFalt"
        Me.lbPecasFalt.Size = New System.Drawing.Size(16, 13)
        Me.lbPecasFalt.TabIndex = 8
        Me.lbPecasFalt.Text = "..."
        '
        'lbQtdS
        '
        Me.lbQtdS.AutoSize = True
        Me.lbQtdS.Location = New System.Drawing.Point(689, 40)
        Me.lbQtdS.Name = "lbQtdS"
        Me.lbQtdS.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdS.TabIndex = 9
        Me.lbQtdS.Text = "..."
        '
        'lbQtdCortes
        '
        Me.lbQtdCortes.AutoSize = True
        Me.lbQtdCortes.Location = New System.Drawing.Point(563, 40)
        Me.lbQtdCortes.Name = "lbQtdCortes"
        Me.lbQtdCortes.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdCortes.TabIndex = 10
        Me.lbQtdCortes.Text = "..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LbMaiorPeca)
        Me.GroupBox1.Controls.Add(Me.lbMaiorCompr)
        Me.GroupBox1.Controls.Add(Me.LbVetorSelect)
        Me.GroupBox1.Controls.Add(Me.LbAreafalt)
        Me.GroupBox1.Controls.Add(Me.LbDuplicatas)
        Me.GroupBox1.Controls.Add(Me.lbDescr)
        Me.GroupBox1.Controls.Add(Me.lbQtPecas)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lbQtdCortes)
        Me.GroupBox1.Controls.Add(Me.lbIndex)
        Me.GroupBox1.Controls.Add(Me.lbQtdS)
        Me.GroupBox1.Controls.Add(Me.lbQtdPeca)
        Me.GroupBox1.Controls.Add(Me.lbPecasFalt)
        Me.GroupBox1.Controls.Add(Me.lbAreaS)
        Me.GroupBox1.Controls.Add(Me.lbFaseMax)
        Me.GroupBox1.Controls.Add(Me.lbMaiorS)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(882, 85)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informações do vetor"
        '
        'LbMaiorPeca
        '
        Me.LbMaiorPeca.AutoSize = True
        Me.LbMaiorPeca.Location = New System.Drawing.Point(689, 20)
        Me.LbMaiorPeca.Name = "LbMaiorPeca"
        Me.LbMaiorPeca.Size = New System.Drawing.Size(16, 13)
        Me.LbMaiorPeca.TabIndex = 15
        Me.LbMaiorPeca.Text = "..."
        '
        'lbMaiorCompr
        '
        Me.lbMaiorCompr.AutoSize = True
        Me.lbMaiorCompr.Location = New System.Drawing.Point(563, 16)
        Me.lbMaiorCompr.Name = "lbMaiorCompr"
        Me.lbMaiorCompr.Size = New System.Drawing.Size(16, 13)
        Me.lbMaiorCompr.TabIndex = 14
        Me.lbMaiorCompr.Text = "..."
        '
        'LbVetorSelect
        '
        Me.LbVetorSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbVetorSelect.Location = New System.Drawing.Point(6, 35)
        Me.LbVetorSelect.Name = "LbVetorSelect"
        Me.LbVetorSelect.Size = New System.Drawing.Size(159, 34)
        Me.LbVetorSelect.TabIndex = 13
        Me.LbVetorSelect.Text = "Opção Definida: ..."
        '
        'LbAreafalt
        '
        Me.LbAreafalt.AutoSize = True
        Me.LbAreafalt.Location = New System.Drawing.Point(563, 63)
        Me.LbAreafalt.Name = "LbAreafalt"
        Me.LbAreafalt.Size = New System.Drawing.Size(16, 13)
        Me.LbAreafalt.TabIndex = 13
        Me.LbAreafalt.Text = "..."
        '
        'LbDuplicatas
        '
        Me.LbDuplicatas.AutoSize = True
        Me.LbDuplicatas.Location = New System.Drawing.Point(689, 63)
        Me.LbDuplicatas.Name = "LbDuplicatas"
        Me.LbDuplicatas.Size = New System.Drawing.Size(16, 13)
        Me.LbDuplicatas.TabIndex = 12
        Me.LbDuplicatas.Text = "..."
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.Location = New System.Drawing.Point(182, 15)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.Size = New System.Drawing.Size(16, 13)
        Me.lbDescr.TabIndex = 11
        Me.lbDescr.Text = "..."
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Location = New System.Drawing.Point(176, 101)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(718, 475)
        Me.Panel1.TabIndex = 14
        '
        'DtvListaVetores
        '
        Me.DtvListaVetores.AllowUserToAddRows = False
        Me.DtvListaVetores.AllowUserToDeleteRows = False
        Me.DtvListaVetores.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvListaVetores.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvListaVetores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvListaVetores.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cId, Me.cDescr})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvListaVetores.DefaultCellStyle = DataGridViewCellStyle1
        Me.DtvListaVetores.Location = New System.Drawing.Point(12, 101)
        Me.DtvListaVetores.Name = "DtvListaVetores"
        Me.DtvListaVetores.ReadOnly = True
        Me.DtvListaVetores.RowHeadersWidth = 5
        Me.DtvListaVetores.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvListaVetores.Size = New System.Drawing.Size(165, 475)
        Me.DtvListaVetores.TabIndex = 15
        '
        'cId
        '
        Me.cId.HeaderText = "Id"
        Me.cId.Name = "cId"
        Me.cId.ReadOnly = True
        Me.cId.Width = 40
        '
        'cDescr
        '
        Me.cDescr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cDescr.HeaderText = "Descrição"
        Me.cDescr.Name = "cDescr"
        Me.cDescr.ReadOnly = True
        '
        'FrmVetores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(896, 580)
        Me.Controls.Add(Me.DtvListaVetores)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmVetores"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vetores"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtvListaVetores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbQtPecas As System.Windows.Forms.Label
    Friend WithEvents lbIndex As System.Windows.Forms.Label
    Friend WithEvents lbQtdPeca As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbAreaS As System.Windows.Forms.Label
    Friend WithEvents lbMaiorS As System.Windows.Forms.Label
    Friend WithEvents lbFaseMax As System.Windows.Forms.Label
    Friend WithEvents lbPecasFalt As System.Windows.Forms.Label
    Friend WithEvents lbQtdS As System.Windows.Forms.Label
    Friend WithEvents lbQtdCortes As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LbVetorSelect As System.Windows.Forms.Label
    Friend WithEvents lbDescr As System.Windows.Forms.Label
    Friend WithEvents LbDuplicatas As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LbAreafalt As System.Windows.Forms.Label
    Friend WithEvents lbMaiorCompr As System.Windows.Forms.Label
    Friend WithEvents LbMaiorPeca As System.Windows.Forms.Label
    Friend WithEvents DtvListaVetores As System.Windows.Forms.DataGridView
    Friend WithEvents cId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDescr As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
