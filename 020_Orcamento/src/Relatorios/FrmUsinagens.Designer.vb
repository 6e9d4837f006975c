Namespace Relatorios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmUsinagens
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUsinagens))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.CbModulos = New System.Windows.Forms.ToolStripComboBox()
        Me.btnAnterior = New System.Windows.Forms.ToolStripButton()
        Me.btnProxima = New System.Windows.Forms.ToolStripButton()
        Me.btnPrintPlanos = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DtvUsinagens = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.x_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip3.SuspendLayout()
        CType(Me.DtvUsinagens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Location = New System.Drawing.Point(0, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(569, 523)
        Me.Panel1.TabIndex = 8
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel6, Me.CbModulos, Me.btnAnterior, Me.btnProxima, Me.btnPrintPlanos, Me.btnExport, Me.ToolStripSeparator2})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(856, 37)
        Me.ToolStrip3.TabIndex = 11
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(55, 34)
        Me.ToolStripLabel6.Text = "Módulo: "
        '
        'CbModulos
        '
        Me.CbModulos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbModulos.DropDownWidth = 250
        Me.CbModulos.Name = "CbModulos"
        Me.CbModulos.Size = New System.Drawing.Size(250, 37)
        '
        'btnAnterior
        '
        Me.btnAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAnterior.Image = CType(resources.GetObject("btnAnterior.Image"), System.Drawing.Image)
        Me.btnAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(34, 34)
        Me.btnAnterior.Text = "Anterior"
        '
        'btnProxima
        '
        Me.btnProxima.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProxima.Image = CType(resources.GetObject("btnProxima.Image"), System.Drawing.Image)
        Me.btnProxima.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProxima.Name = "btnProxima"
        Me.btnProxima.Size = New System.Drawing.Size(34, 34)
        Me.btnProxima.Text = "Próxima"
        '
        'btnPrintPlanos
        '
        Me.btnPrintPlanos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrintPlanos.Image = CType(resources.GetObject("btnPrintPlanos.Image"), System.Drawing.Image)
        Me.btnPrintPlanos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrintPlanos.Name = "btnPrintPlanos"
        Me.btnPrintPlanos.Size = New System.Drawing.Size(34, 34)
        Me.btnPrintPlanos.Text = "Imprimir usinagens"
        '
        'btnExport
        '
        Me.btnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(34, 34)
        Me.btnExport.Text = "Exportar"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 37)
        '
        'DtvUsinagens
        '
        Me.DtvUsinagens.AllowUserToAddRows = False
        Me.DtvUsinagens.AllowUserToDeleteRows = False
        Me.DtvUsinagens.AllowUserToResizeRows = False
        Me.DtvUsinagens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvUsinagens.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvUsinagens.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DtvUsinagens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvUsinagens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn1, Me.x_col})
        Me.DtvUsinagens.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvUsinagens.Location = New System.Drawing.Point(569, 40)
        Me.DtvUsinagens.MultiSelect = False
        Me.DtvUsinagens.Name = "DtvUsinagens"
        Me.DtvUsinagens.ReadOnly = True
        Me.DtvUsinagens.RowHeadersWidth = 5
        Me.DtvUsinagens.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvUsinagens.RowTemplate.Height = 20
        Me.DtvUsinagens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvUsinagens.Size = New System.Drawing.Size(286, 523)
        Me.DtvUsinagens.TabIndex = 28
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "F"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 12
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 30
        '
        'x_col
        '
        Me.x_col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.x_col.HeaderText = "Dados"
        Me.x_col.Name = "x_col"
        Me.x_col.ReadOnly = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Title = "Salvar plano"
        '
        'FrmUsinagens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 563)
        Me.Controls.Add(Me.DtvUsinagens)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmUsinagens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Usinagens das peças"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        CType(Me.DtvUsinagens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Public WithEvents ToolStrip3 As ToolStrip
    Public WithEvents CbModulos As ToolStripComboBox
    Friend WithEvents btnAnterior As ToolStripButton
    Friend WithEvents btnProxima As ToolStripButton
    Friend WithEvents btnPrintPlanos As ToolStripButton
    Friend WithEvents btnExport As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel6 As ToolStripLabel
    Friend WithEvents DtvUsinagens As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents x_col As DataGridViewTextBoxColumn
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
End Class
End Namespace
