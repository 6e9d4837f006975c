<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMateriais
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMateriais))
        Me.DtvMateriais = New System.Windows.Forms.DataGridView()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descrição = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMarca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Preço = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCodExt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Enab = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unidade = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.chkOcultos2 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbPercent = New System.Windows.Forms.Label()
        Me.Prog1 = New System.Windows.Forms.ProgressBar()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAdd = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnDel = New System.Windows.Forms.ToolStripButton()
        Me.btnDuplicar = New System.Windows.Forms.ToolStripButton()
        Me.btnImport = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripButton()
        Me.btnPrecos = New System.Windows.Forms.ToolStripButton()
        Me.btnOpc = New System.Windows.Forms.ToolStripButton()
        Me.btnRelacoes = New System.Windows.Forms.ToolStripButton()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.CbFornecedor = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.CbCategoria = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.TxtFiltro = New System.Windows.Forms.ToolStripTextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.DtvMateriais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DtvMateriais
        '
        Me.DtvMateriais.AllowUserToAddRows = False
        Me.DtvMateriais.AllowUserToDeleteRows = False
        Me.DtvMateriais.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvMateriais.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvMateriais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvMateriais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codigo, Me.Descrição, Me.cMarca, Me.cTipo, Me.Preço, Me.cCodExt, Me.Enab, Me.Unidade})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvMateriais.DefaultCellStyle = DataGridViewCellStyle6
        Me.DtvMateriais.Location = New System.Drawing.Point(0, 41)
        Me.DtvMateriais.Name = "DtvMateriais"
        Me.DtvMateriais.RowHeadersWidth = 10
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtvMateriais.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DtvMateriais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvMateriais.Size = New System.Drawing.Size(1062, 610)
        Me.DtvMateriais.TabIndex = 7
        '
        'Codigo
        '
        Me.Codigo.HeaderText = "Codigo"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.ReadOnly = True
        Me.Codigo.Width = 150
        '
        'Descrição
        '
        Me.Descrição.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Descrição.HeaderText = "Descrição"
        Me.Descrição.Name = "Descrição"
        Me.Descrição.ReadOnly = True
        '
        'cMarca
        '
        Me.cMarca.HeaderText = "Marca"
        Me.cMarca.Name = "cMarca"
        Me.cMarca.ReadOnly = True
        '
        'cTipo
        '
        Me.cTipo.HeaderText = "Tipo"
        Me.cTipo.Name = "cTipo"
        Me.cTipo.ReadOnly = True
        '
        'Preço
        '
        Me.Preço.HeaderText = "Preço"
        Me.Preço.Name = "Preço"
        Me.Preço.ReadOnly = True
        '
        'cCodExt
        '
        Me.cCodExt.HeaderText = "CodExt"
        Me.cCodExt.Name = "cCodExt"
        Me.cCodExt.ReadOnly = True
        Me.cCodExt.Visible = False
        '
        'Enab
        '
        Me.Enab.HeaderText = "Enable"
        Me.Enab.Name = "Enab"
        Me.Enab.Visible = False
        '
        'Unidade
        '
        Me.Unidade.HeaderText = "Select"
        Me.Unidade.Name = "Unidade"
        Me.Unidade.ReadOnly = True
        Me.Unidade.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Unidade.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Unidade.Visible = False
        Me.Unidade.Width = 70
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Title = "Importar Materiais"
        '
        'Timer1
        '
        '
        'chkOcultos2
        '
        Me.chkOcultos2.AutoSize = True
        Me.chkOcultos2.Location = New System.Drawing.Point(935, 9)
        Me.chkOcultos2.Name = "chkOcultos2"
        Me.chkOcultos2.Size = New System.Drawing.Size(102, 20)
        Me.chkOcultos2.TabIndex = 25
        Me.chkOcultos2.Text = "Mostrar desabil."
        Me.chkOcultos2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbPercent)
        Me.Panel1.Controls.Add(Me.Prog1)
        Me.Panel1.Controls.Add(Me.Picture1)
        Me.Panel1.Location = New System.Drawing.Point(401, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(261, 120)
        Me.Panel1.TabIndex = 26
        Me.Panel1.Visible = False
        '
        'lbPercent
        '
        Me.lbPercent.Location = New System.Drawing.Point(17, 65)
        Me.lbPercent.Name = "lbPercent"
        Me.lbPercent.Size = New System.Drawing.Size(225, 23)
        Me.lbPercent.TabIndex = 7
        Me.lbPercent.Text = "0%"
        Me.lbPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Prog1
        '
        Me.Prog1.Location = New System.Drawing.Point(17, 94)
        Me.Prog1.Name = "Prog1"
        Me.Prog1.Size = New System.Drawing.Size(225, 13)
        Me.Prog1.TabIndex = 6
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.Image = My.Resources.Resources.ajax_loader
        Me.Picture1.Location = New System.Drawing.Point(101, 5)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(54, 54)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 5
        Me.Picture1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAdd, Me.btnEditar, Me.btnDel, Me.btnDuplicar, Me.btnImport, Me.btnExport, Me.btnPrecos, Me.btnOpc, Me.btnRelacoes, Me.btnSair, Me.ToolStripSeparator2, Me.ToolStripLabel1, Me.CbFornecedor, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.CbCategoria, Me.ToolStripSeparator3, Me.ToolStripLabel3, Me.TxtFiltro})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1064, 38)
        Me.ToolStrip1.TabIndex = 38
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAdd
        '
        Me.btnAdd.AutoSize = False
        Me.btnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(35, 35)
        Me.btnAdd.Text = "Adicionar Material"
        '
        'btnEditar
        '
        Me.btnEditar.AutoSize = False
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(35, 35)
        Me.btnEditar.Text = "Editar Material"
        '
        'btnDel
        '
        Me.btnDel.AutoSize = False
        Me.btnDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDel.Image = CType(resources.GetObject("btnDel.Image"), System.Drawing.Image)
        Me.btnDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(35, 35)
        Me.btnDel.Text = "Excluir Material"
        '
        'btnDuplicar
        '
        Me.btnDuplicar.AutoSize = False
        Me.btnDuplicar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDuplicar.Image = CType(resources.GetObject("btnDuplicar.Image"), System.Drawing.Image)
        Me.btnDuplicar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(35, 35)
        Me.btnDuplicar.Text = "Duplicar Material"
        '
        'btnImport
        '
        Me.btnImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImport.Image = CType(resources.GetObject("btnImport.Image"), System.Drawing.Image)
        Me.btnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(34, 35)
        Me.btnImport.Text = "Importar"
        '
        'btnExport
        '
        Me.btnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(34, 35)
        Me.btnExport.Text = "Exportar"
        '
        'btnPrecos
        '
        Me.btnPrecos.AutoSize = False
        Me.btnPrecos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrecos.Image = CType(resources.GetObject("btnPrecos.Image"), System.Drawing.Image)
        Me.btnPrecos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrecos.Name = "btnPrecos"
        Me.btnPrecos.Size = New System.Drawing.Size(35, 35)
        Me.btnPrecos.Text = "Alterar Preços"
        '
        'btnOpc
        '
        Me.btnOpc.AutoSize = False
        Me.btnOpc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOpc.Image = CType(resources.GetObject("btnOpc.Image"), System.Drawing.Image)
        Me.btnOpc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpc.Name = "btnOpc"
        Me.btnOpc.Size = New System.Drawing.Size(35, 35)
        Me.btnOpc.Text = "Opções de Materiais"
        '
        'btnRelacoes
        '
        Me.btnRelacoes.AutoSize = False
        Me.btnRelacoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRelacoes.Image = CType(resources.GetObject("btnRelacoes.Image"), System.Drawing.Image)
        Me.btnRelacoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRelacoes.Name = "btnRelacoes"
        Me.btnRelacoes.Size = New System.Drawing.Size(35, 35)
        Me.btnRelacoes.Text = "Relações entre Materiais"
        '
        'btnSair
        '
        Me.btnSair.AutoSize = False
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(35, 35)
        Me.btnSair.Text = "Sair"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(45, 35)
        Me.ToolStripLabel1.Text = "Marcas"
        '
        'CbFornecedor
        '
        Me.CbFornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbFornecedor.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.CbFornecedor.Name = "CbFornecedor"
        Me.CbFornecedor.Size = New System.Drawing.Size(121, 38)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(35, 35)
        Me.ToolStripLabel2.Text = "Tipos"
        '
        'CbCategoria
        '
        Me.CbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbCategoria.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.CbCategoria.Name = "CbCategoria"
        Me.CbCategoria.Size = New System.Drawing.Size(200, 38)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(37, 35)
        Me.ToolStripLabel3.Text = "Filtrar"
        '
        'TxtFiltro
        '
        Me.TxtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFiltro.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TxtFiltro.Name = "TxtFiltro"
        Me.TxtFiltro.Size = New System.Drawing.Size(100, 38)
        '
        'FrmMateriais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(1064, 655)
        Me.Controls.Add(Me.chkOcultos2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DtvMateriais)
        Me.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMateriais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cadastro de Materia prima"
        CType(Me.DtvMateriais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents DtvMateriais As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chkOcultos2 As System.Windows.Forms.CheckBox
    Friend WithEvents Codigo As DataGridViewTextBoxColumn
    Friend WithEvents Descrição As DataGridViewTextBoxColumn
    Friend WithEvents cMarca As DataGridViewTextBoxColumn
    Friend WithEvents cTipo As DataGridViewTextBoxColumn
    Friend WithEvents Preço As DataGridViewTextBoxColumn
    Friend WithEvents cCodExt As DataGridViewTextBoxColumn
    Friend WithEvents Enab As DataGridViewTextBoxColumn
    Friend WithEvents Unidade As DataGridViewCheckBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Prog1 As ProgressBar
    Friend WithEvents lbPercent As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAdd As ToolStripButton
    Friend WithEvents btnEditar As ToolStripButton
    Friend WithEvents btnDel As ToolStripButton
    Friend WithEvents btnDuplicar As ToolStripButton
    Friend WithEvents btnImport As ToolStripButton
    Friend WithEvents btnPrecos As ToolStripButton
    Friend WithEvents btnExport As ToolStripButton
    Friend WithEvents btnOpc As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents CbFornecedor As ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents CbCategoria As ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents TxtFiltro As ToolStripTextBox
    Friend WithEvents btnSair As ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents btnRelacoes As ToolStripButton
End Class
