Namespace Relatorios
Partial Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRelatorios))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabMateriais = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbValorResumo = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DtvResumo = New System.Windows.Forms.DataGridView()
        Me.cMat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDescr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cQtd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctipoM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDife = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabServicos = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbValorServicos = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtvServicos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabDetalhamento = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtvMod = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtvModulos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cMValor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabLista = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DtvListaPecas = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pPreview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cF1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cF2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cF3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cF4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBarcode1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBarcode2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabCustos = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbValorTotalCustos = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.DtvCustos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbDescontoProjeto = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LbFrete = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbGanhoReal = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbGanhoPercent = New System.Windows.Forms.Label()
        Me.lbTributos = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lbLiquido = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbDescontoMax = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.lbValorCApp = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbRelatório = New System.Windows.Forms.Label()
        Me.GrInfo = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbProjeto = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LbVendedor = New System.Windows.Forms.Label()
        Me.LbData = New System.Windows.Forms.Label()
        Me.TxtPedido = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolBtnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnPlanos = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnUsinagens = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnExportar = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOrcamento = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnSair = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabMateriais.SuspendLayout()
        CType(Me.DtvResumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabServicos.SuspendLayout()
        CType(Me.DtvServicos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetalhamento.SuspendLayout()
        CType(Me.DtvMod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabLista.SuspendLayout()
        CType(Me.DtvListaPecas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCustos.SuspendLayout()
        CType(Me.DtvCustos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GrInfo.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabMateriais)
        Me.TabControl1.Controls.Add(Me.TabServicos)
        Me.TabControl1.Controls.Add(Me.TabDetalhamento)
        Me.TabControl1.Controls.Add(Me.TabLista)
        Me.TabControl1.Controls.Add(Me.TabCustos)
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.ItemSize = New System.Drawing.Size(30, 50)
        Me.TabControl1.Location = New System.Drawing.Point(2, 107)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(999, 432)
        Me.TabControl1.TabIndex = 0
        '
        'TabMateriais
        '
        Me.TabMateriais.BackColor = System.Drawing.SystemColors.Control
        Me.TabMateriais.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TabMateriais.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabMateriais.Controls.Add(Me.Label14)
        Me.TabMateriais.Controls.Add(Me.lbValorResumo)
        Me.TabMateriais.Controls.Add(Me.Label13)
        Me.TabMateriais.Controls.Add(Me.DtvResumo)
        Me.TabMateriais.ImageIndex = 0
        Me.TabMateriais.Location = New System.Drawing.Point(4, 54)
        Me.TabMateriais.Name = "TabMateriais"
        Me.TabMateriais.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMateriais.Size = New System.Drawing.Size(991, 374)
        Me.TabMateriais.TabIndex = 0
        Me.TabMateriais.Text = "Custo de Materiais"
        Me.TabMateriais.ToolTipText = "Resumo de Materiais"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 352)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(532, 15)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "* Os materiais (Chapas, Fitas e Revestimentos) já estão com o desperdício defini" &
    "do no cadastro."
        '
        'lbValorResumo
        '
        Me.lbValorResumo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbValorResumo.AutoSize = True
        Me.lbValorResumo.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorResumo.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbValorResumo.Location = New System.Drawing.Point(839, 341)
        Me.lbValorResumo.Name = "lbValorResumo"
        Me.lbValorResumo.Size = New System.Drawing.Size(23, 26)
        Me.lbValorResumo.TabIndex = 43
        Me.lbValorResumo.Text = "0"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(649, 344)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(184, 26)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "Vl. Total desta lista: "
        '
        'DtvResumo
        '
        Me.DtvResumo.AllowUserToAddRows = False
        Me.DtvResumo.AllowUserToDeleteRows = False
        Me.DtvResumo.AllowUserToResizeRows = False
        Me.DtvResumo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvResumo.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvResumo.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvResumo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DtvResumo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvResumo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cMat, Me.cDescr, Me.cQtd, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.ctipoM, Me.cDife})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvResumo.DefaultCellStyle = DataGridViewCellStyle2
        Me.DtvResumo.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvResumo.Location = New System.Drawing.Point(2, 2)
        Me.DtvResumo.MultiSelect = False
        Me.DtvResumo.Name = "DtvResumo"
        Me.DtvResumo.ReadOnly = True
        Me.DtvResumo.RowHeadersWidth = 10
        Me.DtvResumo.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvResumo.RowTemplate.Height = 30
        Me.DtvResumo.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvResumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvResumo.Size = New System.Drawing.Size(981, 336)
        Me.DtvResumo.TabIndex = 41
        '
        'cMat
        '
        Me.cMat.HeaderText = "Material"
        Me.cMat.Name = "cMat"
        Me.cMat.ReadOnly = True
        Me.cMat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'cDescr
        '
        Me.cDescr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cDescr.HeaderText = "Descrição"
        Me.cDescr.Name = "cDescr"
        Me.cDescr.ReadOnly = True
        '
        'cQtd
        '
        DataGridViewCellStyle3.NullValue = "0"
        Me.cQtd.DefaultCellStyle = DataGridViewCellStyle3
        Me.cQtd.HeaderText = "Qtde."
        Me.cQtd.Name = "cQtd"
        Me.cQtd.ReadOnly = True
        Me.cQtd.Width = 150
        '
        'DataGridViewTextBoxColumn38
        '
        DataGridViewCellStyle4.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn38.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn38.HeaderText = "Preço Unid."
        Me.DataGridViewTextBoxColumn38.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        Me.DataGridViewTextBoxColumn38.Width = 150
        '
        'DataGridViewTextBoxColumn39
        '
        DataGridViewCellStyle5.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn39.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn39.HeaderText = "Valor Calculado"
        Me.DataGridViewTextBoxColumn39.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        Me.DataGridViewTextBoxColumn39.Width = 150
        '
        'ctipoM
        '
        Me.ctipoM.HeaderText = "Tipo"
        Me.ctipoM.Name = "ctipoM"
        Me.ctipoM.ReadOnly = True
        Me.ctipoM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.ctipoM.Visible = False
        '
        'cDife
        '
        Me.cDife.HeaderText = "Qtd calc."
        Me.cDife.Name = "cDife"
        Me.cDife.ReadOnly = True
        Me.cDife.Visible = False
        '
        'TabServicos
        '
        Me.TabServicos.Controls.Add(Me.Label2)
        Me.TabServicos.Controls.Add(Me.lbValorServicos)
        Me.TabServicos.Controls.Add(Me.Label5)
        Me.TabServicos.Controls.Add(Me.DtvServicos)
        Me.TabServicos.ImageIndex = 1
        Me.TabServicos.Location = New System.Drawing.Point(4, 54)
        Me.TabServicos.Name = "TabServicos"
        Me.TabServicos.Size = New System.Drawing.Size(991, 374)
        Me.TabServicos.TabIndex = 4
        Me.TabServicos.Text = "Custo de Serviços"
        Me.TabServicos.ToolTipText = "Custo de Serviços"
        Me.TabServicos.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 347)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(480, 15)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "* Somente os serviços com valor superior a 0 definido na configuração serão liste" &
    "dos."
        '
        'lbValorServicos
        '
        Me.lbValorServicos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbValorServicos.AutoSize = True
        Me.lbValorServicos.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorServicos.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbValorServicos.Location = New System.Drawing.Point(842, 339)
        Me.lbValorServicos.Name = "lbValorServicos"
        Me.lbValorServicos.Size = New System.Drawing.Size(23, 26)
        Me.lbValorServicos.TabIndex = 47
        Me.lbValorServicos.Text = "0"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(652, 339)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 26)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Vl. Total desta lista: "
        '
        'DtvServicos
        '
        Me.DtvServicos.AllowUserToAddRows = False
        Me.DtvServicos.AllowUserToDeleteRows = False
        Me.DtvServicos.AllowUserToResizeRows = False
        Me.DtvServicos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvServicos.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvServicos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvServicos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DtvServicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvServicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvServicos.DefaultCellStyle = DataGridViewCellStyle7
        Me.DtvServicos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvServicos.Location = New System.Drawing.Point(5, 3)
        Me.DtvServicos.MultiSelect = False
        Me.DtvServicos.Name = "DtvServicos"
        Me.DtvServicos.ReadOnly = True
        Me.DtvServicos.RowHeadersWidth = 10
        Me.DtvServicos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvServicos.RowTemplate.Height = 30
        Me.DtvServicos.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvServicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvServicos.Size = New System.Drawing.Size(981, 333)
        Me.DtvServicos.TabIndex = 45
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Codigo"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn15.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        '
        'DataGridViewTextBoxColumn16
        '
        DataGridViewCellStyle8.NullValue = "0"
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn16.HeaderText = "Qtde."
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 150
        '
        'DataGridViewTextBoxColumn17
        '
        DataGridViewCellStyle9.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn17.HeaderText = "Preço Unid."
        Me.DataGridViewTextBoxColumn17.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 150
        '
        'DataGridViewTextBoxColumn18
        '
        DataGridViewCellStyle10.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn18.HeaderText = "Valor Calculado"
        Me.DataGridViewTextBoxColumn18.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Width = 150
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn19.Visible = False
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Qtd calc."
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'TabDetalhamento
        '
        Me.TabDetalhamento.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TabDetalhamento.Controls.Add(Me.Label1)
        Me.TabDetalhamento.Controls.Add(Me.DtvMod)
        Me.TabDetalhamento.Controls.Add(Me.DtvModulos)
        Me.TabDetalhamento.ImageIndex = 2
        Me.TabDetalhamento.Location = New System.Drawing.Point(4, 54)
        Me.TabDetalhamento.Name = "TabDetalhamento"
        Me.TabDetalhamento.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDetalhamento.Size = New System.Drawing.Size(991, 374)
        Me.TabDetalhamento.TabIndex = 1
        Me.TabDetalhamento.Text = "Detalhamento Modulos"
        Me.TabDetalhamento.ToolTipText = "Detalhes dos Módulos"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Lista de itens do Módulo selecionado"
        '
        'DtvMod
        '
        Me.DtvMod.AllowUserToAddRows = False
        Me.DtvMod.AllowUserToDeleteRows = False
        Me.DtvMod.AllowUserToResizeRows = False
        Me.DtvMod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvMod.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvMod.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvMod.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DtvMod.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvMod.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn36, Me.DataGridViewTextBoxColumn41, Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn42})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvMod.DefaultCellStyle = DataGridViewCellStyle12
        Me.DtvMod.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvMod.Location = New System.Drawing.Point(3, 6)
        Me.DtvMod.MultiSelect = False
        Me.DtvMod.Name = "DtvMod"
        Me.DtvMod.ReadOnly = True
        Me.DtvMod.RowHeadersWidth = 10
        Me.DtvMod.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvMod.RowTemplate.Height = 30
        Me.DtvMod.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvMod.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvMod.Size = New System.Drawing.Size(982, 161)
        Me.DtvMod.TabIndex = 43
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Modulo"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn36.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.HeaderText = "Tabela de ajustes"
        Me.DataGridViewTextBoxColumn41.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Visible = False
        Me.DataGridViewTextBoxColumn41.Width = 200
        '
        'DataGridViewTextBoxColumn43
        '
        DataGridViewCellStyle13.NullValue = "0"
        Me.DataGridViewTextBoxColumn43.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn43.HeaderText = "Valor Calculado"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        Me.DataGridViewTextBoxColumn42.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn42.Visible = False
        '
        'DtvModulos
        '
        Me.DtvModulos.AllowUserToAddRows = False
        Me.DtvModulos.AllowUserToDeleteRows = False
        Me.DtvModulos.AllowUserToResizeRows = False
        Me.DtvModulos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvModulos.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvModulos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvModulos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DtvModulos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvModulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn7, Me.DataGridViewImageColumn1, Me.cMValor, Me.cTipoItem})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvModulos.DefaultCellStyle = DataGridViewCellStyle15
        Me.DtvModulos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvModulos.Location = New System.Drawing.Point(3, 187)
        Me.DtvModulos.MultiSelect = False
        Me.DtvModulos.Name = "DtvModulos"
        Me.DtvModulos.ReadOnly = True
        Me.DtvModulos.RowHeadersWidth = 10
        Me.DtvModulos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvModulos.RowTemplate.Height = 30
        Me.DtvModulos.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvModulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvModulos.Size = New System.Drawing.Size(982, 178)
        Me.DtvModulos.TabIndex = 42
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Modulo"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Material"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle16.NullValue = "0"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn4.HeaderText = "Qtde."
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Unidades"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 150
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Nome peça"
        Me.DataGridViewTextBoxColumn7.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 200
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "Prev."
        Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Width = 35
        '
        'cMValor
        '
        DataGridViewCellStyle17.NullValue = "0"
        Me.cMValor.DefaultCellStyle = DataGridViewCellStyle17
        Me.cMValor.HeaderText = "Valor Calculado"
        Me.cMValor.Name = "cMValor"
        Me.cMValor.ReadOnly = True
        '
        'cTipoItem
        '
        Me.cTipoItem.HeaderText = "Tipo"
        Me.cTipoItem.Name = "cTipoItem"
        Me.cTipoItem.ReadOnly = True
        Me.cTipoItem.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.cTipoItem.Visible = False
        '
        'TabLista
        '
        Me.TabLista.Controls.Add(Me.Label12)
        Me.TabLista.Controls.Add(Me.DtvListaPecas)
        Me.TabLista.ImageIndex = 3
        Me.TabLista.Location = New System.Drawing.Point(4, 54)
        Me.TabLista.Name = "TabLista"
        Me.TabLista.Size = New System.Drawing.Size(991, 374)
        Me.TabLista.TabIndex = 2
        Me.TabLista.Text = "Peças"
        Me.TabLista.ToolTipText = "Lista de peças para produção"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 348)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(257, 15)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "* Lista de peças para envio ao plano de corte."
        '
        'DtvListaPecas
        '
        Me.DtvListaPecas.AllowUserToAddRows = False
        Me.DtvListaPecas.AllowUserToDeleteRows = False
        Me.DtvListaPecas.AllowUserToResizeRows = False
        Me.DtvListaPecas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvListaPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvListaPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvListaPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DtvListaPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvListaPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.pPreview, Me.cF1, Me.cF2, Me.cF3, Me.cF4, Me.cBarcode1, Me.cBarcode2, Me.cImg})
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvListaPecas.DefaultCellStyle = DataGridViewCellStyle19
        Me.DtvListaPecas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvListaPecas.Location = New System.Drawing.Point(0, 3)
        Me.DtvListaPecas.MultiSelect = False
        Me.DtvListaPecas.Name = "DtvListaPecas"
        Me.DtvListaPecas.ReadOnly = True
        Me.DtvListaPecas.RowHeadersWidth = 10
        Me.DtvListaPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvListaPecas.RowTemplate.Height = 30
        Me.DtvListaPecas.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvListaPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvListaPecas.Size = New System.Drawing.Size(988, 342)
        Me.DtvListaPecas.TabIndex = 42
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Material"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Modulo"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 200
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = "Nome peça"
        Me.DataGridViewTextBoxColumn14.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Qtde."
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 80
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Base"
        Me.DataGridViewTextBoxColumn12.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 80
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Altura"
        Me.DataGridViewTextBoxColumn13.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 80
        '
        'pPreview
        '
        Me.pPreview.HeaderText = "Preview"
        Me.pPreview.Name = "pPreview"
        Me.pPreview.ReadOnly = True
        Me.pPreview.Width = 40
        '
        'cF1
        '
        Me.cF1.HeaderText = "F1"
        Me.cF1.Name = "cF1"
        Me.cF1.ReadOnly = True
        Me.cF1.Visible = False
        '
        'cF2
        '
        Me.cF2.HeaderText = "F2"
        Me.cF2.Name = "cF2"
        Me.cF2.ReadOnly = True
        Me.cF2.Visible = False
        '
        'cF3
        '
        Me.cF3.HeaderText = "F3"
        Me.cF3.Name = "cF3"
        Me.cF3.ReadOnly = True
        Me.cF3.Visible = False
        '
        'cF4
        '
        Me.cF4.HeaderText = "F4"
        Me.cF4.Name = "cF4"
        Me.cF4.ReadOnly = True
        Me.cF4.Visible = False
        '
        'cBarcode1
        '
        Me.cBarcode1.HeaderText = "Barcode 1"
        Me.cBarcode1.Name = "cBarcode1"
        Me.cBarcode1.ReadOnly = True
        Me.cBarcode1.Visible = False
        '
        'cBarcode2
        '
        Me.cBarcode2.HeaderText = "Barcode 2"
        Me.cBarcode2.Name = "cBarcode2"
        Me.cBarcode2.ReadOnly = True
        Me.cBarcode2.Visible = False
        '
        'cImg
        '
        Me.cImg.HeaderText = "Img"
        Me.cImg.Name = "cImg"
        Me.cImg.ReadOnly = True
        Me.cImg.Visible = False
        '
        'TabCustos
        '
        Me.TabCustos.Controls.Add(Me.Label17)
        Me.TabCustos.Controls.Add(Me.lbValorTotalCustos)
        Me.TabCustos.Controls.Add(Me.Label19)
        Me.TabCustos.Controls.Add(Me.DtvCustos)
        Me.TabCustos.ImageIndex = 4
        Me.TabCustos.Location = New System.Drawing.Point(4, 54)
        Me.TabCustos.Name = "TabCustos"
        Me.TabCustos.Size = New System.Drawing.Size(991, 374)
        Me.TabCustos.TabIndex = 3
        Me.TabCustos.Text = "Custos sobre o projeto"
        Me.TabCustos.ToolTipText = "Resumo de custos"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 349)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(293, 15)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "* Lista de custos aplicados ao valor total do projeto"
        '
        'lbValorTotalCustos
        '
        Me.lbValorTotalCustos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbValorTotalCustos.AutoSize = True
        Me.lbValorTotalCustos.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTotalCustos.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbValorTotalCustos.Location = New System.Drawing.Point(821, 338)
        Me.lbValorTotalCustos.Name = "lbValorTotalCustos"
        Me.lbValorTotalCustos.Size = New System.Drawing.Size(23, 26)
        Me.lbValorTotalCustos.TabIndex = 46
        Me.lbValorTotalCustos.Text = "0"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(709, 338)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 26)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "Vl. Total: "
        '
        'DtvCustos
        '
        Me.DtvCustos.AllowUserToAddRows = False
        Me.DtvCustos.AllowUserToDeleteRows = False
        Me.DtvCustos.AllowUserToResizeRows = False
        Me.DtvCustos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvCustos.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvCustos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvCustos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.DtvCustos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvCustos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn30})
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvCustos.DefaultCellStyle = DataGridViewCellStyle21
        Me.DtvCustos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvCustos.Location = New System.Drawing.Point(3, 3)
        Me.DtvCustos.MultiSelect = False
        Me.DtvCustos.Name = "DtvCustos"
        Me.DtvCustos.ReadOnly = True
        Me.DtvCustos.RowHeadersWidth = 10
        Me.DtvCustos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvCustos.RowTemplate.Height = 30
        Me.DtvCustos.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvCustos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvCustos.Size = New System.Drawing.Size(982, 332)
        Me.DtvCustos.TabIndex = 43
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "Codigo"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Visible = False
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn25.HeaderText = "Desscrição"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "Qtde."
        Me.DataGridViewTextBoxColumn26.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.HeaderText = "Valor total"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cadastro.png")
        Me.ImageList1.Images.SetKeyName(1, "calc.png")
        Me.ImageList1.Images.SetKeyName(2, "modulo.png")
        Me.ImageList1.Images.SetKeyName(3, "pecas.png")
        Me.ImageList1.Images.SetKeyName(4, "precos_mini.png")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.LbDescontoProjeto)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.LbFrete)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lbGanhoReal)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.lbGanhoPercent)
        Me.GroupBox1.Controls.Add(Me.lbTributos)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.lbLiquido)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.lbDescontoMax)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.lbTotal)
        Me.GroupBox1.Controls.Add(Me.lbValorCApp)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 545)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(995, 115)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calculo geral do projeto"
        '
        'LbDescontoProjeto
        '
        Me.LbDescontoProjeto.AutoSize = True
        Me.LbDescontoProjeto.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDescontoProjeto.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbDescontoProjeto.Location = New System.Drawing.Point(358, 56)
        Me.LbDescontoProjeto.Name = "LbDescontoProjeto"
        Me.LbDescontoProjeto.Size = New System.Drawing.Size(14, 15)
        Me.LbDescontoProjeto.TabIndex = 29
        Me.LbDescontoProjeto.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(195, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 15)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Desconto s/ Projeto: "
        '
        'LbFrete
        '
        Me.LbFrete.AutoSize = True
        Me.LbFrete.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbFrete.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbFrete.Location = New System.Drawing.Point(93, 40)
        Me.LbFrete.Name = "LbFrete"
        Me.LbFrete.Size = New System.Drawing.Size(14, 15)
        Me.LbFrete.TabIndex = 27
        Me.LbFrete.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 15)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Frete:"
        '
        'lbGanhoReal
        '
        Me.lbGanhoReal.AutoSize = True
        Me.lbGanhoReal.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGanhoReal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbGanhoReal.Location = New System.Drawing.Point(560, 83)
        Me.lbGanhoReal.Name = "lbGanhoReal"
        Me.lbGanhoReal.Size = New System.Drawing.Size(14, 15)
        Me.lbGanhoReal.TabIndex = 25
        Me.lbGanhoReal.Text = "0"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(472, 83)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 15)
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Ganho $ :"
        '
        'lbGanhoPercent
        '
        Me.lbGanhoPercent.AutoSize = True
        Me.lbGanhoPercent.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGanhoPercent.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbGanhoPercent.Location = New System.Drawing.Point(560, 56)
        Me.lbGanhoPercent.Name = "lbGanhoPercent"
        Me.lbGanhoPercent.Size = New System.Drawing.Size(14, 15)
        Me.lbGanhoPercent.TabIndex = 23
        Me.lbGanhoPercent.Text = "0"
        '
        'lbTributos
        '
        Me.lbTributos.AutoSize = True
        Me.lbTributos.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTributos.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbTributos.Location = New System.Drawing.Point(560, 28)
        Me.lbTributos.Name = "lbTributos"
        Me.lbTributos.Size = New System.Drawing.Size(14, 15)
        Me.lbTributos.TabIndex = 22
        Me.lbTributos.Text = "0"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(472, 56)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 15)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "Ganho % :"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(472, 28)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(84, 15)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Total tributos:"
        '
        'lbLiquido
        '
        Me.lbLiquido.AutoSize = True
        Me.lbLiquido.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLiquido.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbLiquido.Location = New System.Drawing.Point(358, 83)
        Me.lbLiquido.Name = "lbLiquido"
        Me.lbLiquido.Size = New System.Drawing.Size(14, 15)
        Me.lbLiquido.TabIndex = 19
        Me.lbLiquido.Text = "0"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(195, 83)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 15)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Total Líquido:"
        '
        'lbDescontoMax
        '
        Me.lbDescontoMax.AutoSize = True
        Me.lbDescontoMax.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescontoMax.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbDescontoMax.Location = New System.Drawing.Point(358, 28)
        Me.lbDescontoMax.Name = "lbDescontoMax"
        Me.lbDescontoMax.Size = New System.Drawing.Size(14, 15)
        Me.lbDescontoMax.TabIndex = 17
        Me.lbDescontoMax.Text = "0"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(195, 28)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(160, 15)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Desconto (Max. Permitido): "
        '
        'lbTotal
        '
        Me.lbTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTotal.AutoSize = True
        Me.lbTotal.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbTotal.Location = New System.Drawing.Point(835, 56)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(23, 26)
        Me.lbTotal.TabIndex = 15
        Me.lbTotal.Text = "0"
        '
        'lbValorCApp
        '
        Me.lbValorCApp.AutoSize = True
        Me.lbValorCApp.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorCApp.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbValorCApp.Location = New System.Drawing.Point(92, 64)
        Me.lbValorCApp.Name = "lbValorCApp"
        Me.lbValorCApp.Size = New System.Drawing.Size(14, 15)
        Me.lbValorCApp.TabIndex = 9
        Me.lbValorCApp.Text = "0"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(697, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 26)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Total projeto: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Total Bruto:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lbRelatório)
        Me.GroupBox2.Location = New System.Drawing.Point(677, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 60)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Relatório selecionado"
        '
        'lbRelatório
        '
        Me.lbRelatório.AutoSize = True
        Me.lbRelatório.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRelatório.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbRelatório.Location = New System.Drawing.Point(8, 21)
        Me.lbRelatório.Name = "lbRelatório"
        Me.lbRelatório.Size = New System.Drawing.Size(27, 26)
        Me.lbRelatório.TabIndex = 8
        Me.lbRelatório.Text = "..."
        '
        'GrInfo
        '
        Me.GrInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrInfo.BackColor = System.Drawing.Color.Transparent
        Me.GrInfo.Controls.Add(Me.Label10)
        Me.GrInfo.Controls.Add(Me.lbProjeto)
        Me.GrInfo.Controls.Add(Me.Label11)
        Me.GrInfo.Controls.Add(Me.LbVendedor)
        Me.GrInfo.Controls.Add(Me.LbData)
        Me.GrInfo.Controls.Add(Me.TxtPedido)
        Me.GrInfo.Location = New System.Drawing.Point(2, 41)
        Me.GrInfo.Name = "GrInfo"
        Me.GrInfo.Size = New System.Drawing.Size(669, 60)
        Me.GrInfo.TabIndex = 33
        Me.GrInfo.TabStop = False
        Me.GrInfo.Text = "Informações do projeto"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(130, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 14)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Projeto:"
        '
        'lbProjeto
        '
        Me.lbProjeto.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbProjeto.Location = New System.Drawing.Point(185, 39)
        Me.lbProjeto.Name = "lbProjeto"
        Me.lbProjeto.Size = New System.Drawing.Size(224, 15)
        Me.lbProjeto.TabIndex = 10
        Me.lbProjeto.Text = "..."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(130, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 14)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Usuário:"
        '
        'LbVendedor
        '
        Me.LbVendedor.AutoSize = True
        Me.LbVendedor.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbVendedor.Location = New System.Drawing.Point(185, 16)
        Me.LbVendedor.Name = "LbVendedor"
        Me.LbVendedor.Size = New System.Drawing.Size(16, 13)
        Me.LbVendedor.TabIndex = 8
        Me.LbVendedor.Text = "..."
        '
        'LbData
        '
        Me.LbData.AutoSize = True
        Me.LbData.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbData.Location = New System.Drawing.Point(14, 37)
        Me.LbData.Name = "LbData"
        Me.LbData.Size = New System.Drawing.Size(16, 13)
        Me.LbData.TabIndex = 7
        Me.LbData.Text = "..."
        '
        'TxtPedido
        '
        Me.TxtPedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPedido.Font = New System.Drawing.Font("Eras Demi ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPedido.Location = New System.Drawing.Point(17, 19)
        Me.TxtPedido.Name = "TxtPedido"
        Me.TxtPedido.ReadOnly = True
        Me.TxtPedido.Size = New System.Drawing.Size(107, 15)
        Me.TxtPedido.TabIndex = 6
        Me.TxtPedido.Visible = False
        Me.TxtPedido.WordWrap = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowCurrentPage = True
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.UseEXDialog = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtnImprimir, Me.ToolBtnPlanos, Me.ToolBtnUsinagens, Me.ToolBtnExportar, Me.ToolBtnOrcamento, Me.ToolBtnSair})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1003, 38)
        Me.ToolStrip1.TabIndex = 36
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolBtnImprimir
        '
        Me.ToolBtnImprimir.AutoSize = False
        Me.ToolBtnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnImprimir.Image = CType(resources.GetObject("ToolBtnImprimir.Image"), System.Drawing.Image)
        Me.ToolBtnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnImprimir.Name = "ToolBtnImprimir"
        Me.ToolBtnImprimir.Size = New System.Drawing.Size(35, 35)
        Me.ToolBtnImprimir.Text = "Imprimir Relatório"
        '
        'ToolBtnPlanos
        '
        Me.ToolBtnPlanos.AutoSize = False
        Me.ToolBtnPlanos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnPlanos.Image = CType(resources.GetObject("ToolBtnPlanos.Image"), System.Drawing.Image)
        Me.ToolBtnPlanos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnPlanos.Name = "ToolBtnPlanos"
        Me.ToolBtnPlanos.Size = New System.Drawing.Size(35, 35)
        Me.ToolBtnPlanos.Text = "Visualizar plano de corte"
        '
        'ToolBtnUsinagens
        '
        Me.ToolBtnUsinagens.AutoSize = False
        Me.ToolBtnUsinagens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnUsinagens.Image = CType(resources.GetObject("ToolBtnUsinagens.Image"), System.Drawing.Image)
        Me.ToolBtnUsinagens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnUsinagens.Name = "ToolBtnUsinagens"
        Me.ToolBtnUsinagens.Size = New System.Drawing.Size(35, 35)
        Me.ToolBtnUsinagens.Text = "Visualizar furações e usinagens"
        '
        'ToolBtnExportar
        '
        Me.ToolBtnExportar.AutoSize = False
        Me.ToolBtnExportar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnExportar.Image = CType(resources.GetObject("ToolBtnExportar.Image"), System.Drawing.Image)
        Me.ToolBtnExportar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnExportar.Name = "ToolBtnExportar"
        Me.ToolBtnExportar.Size = New System.Drawing.Size(35, 35)
        Me.ToolBtnExportar.Text = "Exportar"
        '
        'ToolBtnOrcamento
        '
        Me.ToolBtnOrcamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOrcamento.Image = CType(resources.GetObject("ToolBtnOrcamento.Image"), System.Drawing.Image)
        Me.ToolBtnOrcamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOrcamento.Name = "ToolBtnOrcamento"
        Me.ToolBtnOrcamento.Size = New System.Drawing.Size(34, 35)
        Me.ToolBtnOrcamento.Text = "Visualizar Orçamento /p cliente"
        '
        'ToolBtnSair
        '
        Me.ToolBtnSair.AutoSize = False
        Me.ToolBtnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnSair.Image = CType(resources.GetObject("ToolBtnSair.Image"), System.Drawing.Image)
        Me.ToolBtnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnSair.Name = "ToolBtnSair"
        Me.ToolBtnSair.Size = New System.Drawing.Size(35, 35)
        Me.ToolBtnSair.Text = "Sair"
        '
        'FrmRelatorios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 661)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GrInfo)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmRelatorios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Relatórios"
        Me.TabControl1.ResumeLayout(False)
        Me.TabMateriais.ResumeLayout(False)
        Me.TabMateriais.PerformLayout()
        CType(Me.DtvResumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabServicos.ResumeLayout(False)
        Me.TabServicos.PerformLayout()
        CType(Me.DtvServicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetalhamento.ResumeLayout(False)
        Me.TabDetalhamento.PerformLayout()
        CType(Me.DtvMod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabLista.ResumeLayout(False)
        Me.TabLista.PerformLayout()
        CType(Me.DtvListaPecas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCustos.ResumeLayout(False)
        Me.TabCustos.PerformLayout()
        CType(Me.DtvCustos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrInfo.ResumeLayout(False)
        Me.GrInfo.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
