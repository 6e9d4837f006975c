Namespace Quarovia
Partial Class frmLM
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

            Me.components = New System.ComponentModel.Container()
            Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLM))
            Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me.Button3 = New System.Windows.Forms.Button()
            Me.DtvChapasEst = New System.Windows.Forms.DataGridView()
            Me.Preview = New System.Windows.Forms.DataGridViewImageColumn()
            Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Base = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Altura = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Espessura = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Preco = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Desperdicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Grupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Subgrupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.PlContas = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Veio = New System.Windows.Forms.DataGridViewCheckBoxColumn()
            Me.Textura = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Fita = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
            Me.cbrevin = New System.Windows.Forms.ComboBox()
            Me.chkrevin = New System.Windows.Forms.CheckBox()
            Me.chkrevex = New System.Windows.Forms.CheckBox()
            Me.cbrevex = New System.Windows.Forms.ComboBox()
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
            Me.ChkBordas = New System.Windows.Forms.CheckBox()
            Me.TabControl1 = New System.Windows.Forms.TabControl()
            Me.TabPage1 = New System.Windows.Forms.TabPage()
            Me.CbBordaFrontal = New System.Windows.Forms.ComboBox()
            Me.ChkFrontal = New System.Windows.Forms.CheckBox()
            Me.Label14 = New System.Windows.Forms.Label()
            Me.Cbfitas = New System.Windows.Forms.ComboBox()
            Me.DtvEstrutura = New System.Windows.Forms.DataGridView()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.TextBox1 = New System.Windows.Forms.TextBox()
            Me.TabPage2 = New System.Windows.Forms.TabPage()
            Me.lbModulo = New System.Windows.Forms.Label()
            Me.Label9 = New System.Windows.Forms.Label()
            Me.lbPorta = New System.Windows.Forms.Label()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.DtvChapasFre = New System.Windows.Forms.DataGridView()
            Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
            Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
            Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DtvFrentes = New System.Windows.Forms.DataGridView()
            Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.porta = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.modulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cRevBordasPt = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cEditedpt = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.TextBox2 = New System.Windows.Forms.TextBox()
            Me.GroupBox3 = New System.Windows.Forms.GroupBox()
            Me.chkptf1 = New System.Windows.Forms.CheckBox()
            Me.cbptf1 = New System.Windows.Forms.ComboBox()
            Me.chkptf2 = New System.Windows.Forms.CheckBox()
            Me.cbptf2 = New System.Windows.Forms.ComboBox()
            Me.cbptf4 = New System.Windows.Forms.ComboBox()
            Me.chkptf3 = New System.Windows.Forms.CheckBox()
            Me.chkptf4 = New System.Windows.Forms.CheckBox()
            Me.cbptf3 = New System.Windows.Forms.ComboBox()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.GroupBox4 = New System.Windows.Forms.GroupBox()
            Me.ChkBordasPt = New System.Windows.Forms.CheckBox()
            Me.cbptrevex = New System.Windows.Forms.ComboBox()
            Me.chkptrevex = New System.Windows.Forms.CheckBox()
            Me.chkptrevin = New System.Windows.Forms.CheckBox()
            Me.cbptrevin = New System.Windows.Forms.ComboBox()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.pctLoading1 = New System.Windows.Forms.PictureBox()
            Me.PictureBox2 = New System.Windows.Forms.PictureBox()
            Me.TabPage3 = New System.Windows.Forms.TabPage()
            Me.GrFerragens = New System.Windows.Forms.GroupBox()
            Me.lbLoading3 = New System.Windows.Forms.Label()
            Me.pctLoading3 = New System.Windows.Forms.PictureBox()
            Me.chkPreview = New System.Windows.Forms.CheckBox()
            Me.ChkRotar = New System.Windows.Forms.CheckBox()
            Me.TextBox3 = New System.Windows.Forms.TextBox()
            Me.GrFerr = New System.Windows.Forms.GroupBox()
            Me.Label12 = New System.Windows.Forms.Label()
            Me.Label11 = New System.Windows.Forms.Label()
            Me.CbOutros = New System.Windows.Forms.ComboBox()
            Me.Button6 = New System.Windows.Forms.Button()
            Me.txtQtde = New System.Windows.Forms.TextBox()
            Me.Button5 = New System.Windows.Forms.Button()
            Me.DtvOutros = New System.Windows.Forms.DataGridView()
            Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.TipoFix = New System.Windows.Forms.DataGridViewComboBoxColumn()
            Me.Dist1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Dist2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.rdfitaba = New System.Windows.Forms.RadioButton()
            Me.rdfitdir = New System.Windows.Forms.RadioButton()
            Me.rdfitaci = New System.Windows.Forms.RadioButton()
            Me.rdfitesq = New System.Windows.Forms.RadioButton()
            Me.rdrevint = New System.Windows.Forms.RadioButton()
            Me.rdrevext = New System.Windows.Forms.RadioButton()
            Me.rdchapa = New System.Windows.Forms.RadioButton()
            Me.DtvModulos = New System.Windows.Forms.DataGridView()
            Me.cCodigoMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.CDescriMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cDescr = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DtvPecas = New System.Windows.Forms.DataGridView()
            Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cHandle = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cPreview = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cTexChapa = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cChapa = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexRevex = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cRevex = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexRevin = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cRevin = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexFitaAci = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cFitaAci = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexFitaAba = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cFitaAba = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexFitaEsq = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cFitaEsq = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cTexFitaDir = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cFitaDir = New System.Windows.Forms.DataGridViewButtonColumn()
            Me.cOutros = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cTodos = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cDelete = New System.Windows.Forms.DataGridViewImageColumn()
            Me.cRota = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.pRevBo = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.Label8 = New System.Windows.Forms.Label()
            Me.Label10 = New System.Windows.Forms.Label()
            Me.Label13 = New System.Windows.Forms.Label()
            Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
            Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
            Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
            Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn()
            Me.btnAplicar = New System.Windows.Forms.Button()
            Me.btnUpdate2 = New System.Windows.Forms.Button()
            Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.ch = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.rex = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.rin = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.f1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.f2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.f3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.f4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cRevBordas = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cBorda2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.cEdited = New System.Windows.Forms.DataGridViewTextBoxColumn()
            CType(Me.DtvChapasEst, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GroupBox1.SuspendLayout()
            Me.TabControl1.SuspendLayout()
            Me.TabPage1.SuspendLayout()
            CType(Me.DtvEstrutura, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TabPage2.SuspendLayout()
            CType(Me.DtvChapasFre, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GroupBox3.SuspendLayout()
            Me.GroupBox4.SuspendLayout()
            CType(Me.pctLoading1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TabPage3.SuspendLayout()
            Me.GrFerragens.SuspendLayout()
            CType(Me.pctLoading3, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GrFerr.SuspendLayout()
            CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'Button3
            '
            Me.Button3.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.Gray
            Me.Button3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button3.ForeColor = System.Drawing.SystemColors.WindowFrame
            Me.Button3.Location = New System.Drawing.Point(911, 10)
            Me.Button3.Name = "Button3"
            Me.Button3.Size = New System.Drawing.Size(111, 40)
            Me.Button3.TabIndex = 2
            Me.Button3.Text = "Sair"
            Me.Button3.UseVisualStyleBackColor = False
            '
            'DtvChapasEst
            '
            Me.DtvChapasEst.AllowUserToAddRows = False
            Me.DtvChapasEst.AllowUserToDeleteRows = False
            Me.DtvChapasEst.AllowUserToResizeRows = False
            Me.DtvChapasEst.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvChapasEst.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            Me.DtvChapasEst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvChapasEst.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Preview, Me.Codigo, Me.Descricao, Me.Base, Me.Altura, Me.Espessura, Me.Preco, Me.Desperdicio, Me.Grupo, Me.Subgrupo, Me.PlContas, Me.Veio, Me.Textura, Me.Tipo, Me.Fita})
            Me.DtvChapasEst.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvChapasEst.Location = New System.Drawing.Point(213, 37)
            Me.DtvChapasEst.MultiSelect = False
            Me.DtvChapasEst.Name = "DtvChapasEst"
            Me.DtvChapasEst.ReadOnly = True
            Me.DtvChapasEst.RowHeadersWidth = 10
            Me.DtvChapasEst.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvChapasEst.RowTemplate.Height = 80
            Me.DtvChapasEst.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvChapasEst.Size = New System.Drawing.Size(457, 424)
            Me.DtvChapasEst.TabIndex = 5
            '
            'Preview
            '
            Me.Preview.HeaderText = "Preview"
            Me.Preview.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
            Me.Preview.Name = "Preview"
            Me.Preview.ReadOnly = True
            Me.Preview.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.Preview.Width = 80
            '
            'Codigo
            '
            Me.Codigo.HeaderText = "Codigo"
            Me.Codigo.MaxInputLength = 12
            Me.Codigo.Name = "Codigo"
            Me.Codigo.ReadOnly = True
            Me.Codigo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.Codigo.Width = 80
            '
            'Descricao
            '
            Me.Descricao.HeaderText = "Descricao"
            Me.Descricao.MaxInputLength = 500
            Me.Descricao.Name = "Descricao"
            Me.Descricao.ReadOnly = True
            Me.Descricao.Width = 300
            '
            'Base
            '
            Me.Base.HeaderText = "Base"
            Me.Base.MaxInputLength = 10
            Me.Base.Name = "Base"
            Me.Base.ReadOnly = True
            '
            'Altura
            '
            Me.Altura.HeaderText = "Altura"
            Me.Altura.MaxInputLength = 10
            Me.Altura.Name = "Altura"
            Me.Altura.ReadOnly = True
            '
            'Espessura
            '
            Me.Espessura.HeaderText = "Espessura"
            Me.Espessura.MaxInputLength = 10
            Me.Espessura.Name = "Espessura"
            Me.Espessura.ReadOnly = True
            '
            'Preco
            '
            Me.Preco.HeaderText = "Preco"
            Me.Preco.MaxInputLength = 10
            Me.Preco.Name = "Preco"
            Me.Preco.ReadOnly = True
            '
            'Desperdicio
            '
            Me.Desperdicio.HeaderText = "Desperdicio"
            Me.Desperdicio.MaxInputLength = 10
            Me.Desperdicio.Name = "Desperdicio"
            Me.Desperdicio.ReadOnly = True
            '
            'Grupo
            '
            Me.Grupo.HeaderText = "Grupo"
            Me.Grupo.MaxInputLength = 20
            Me.Grupo.Name = "Grupo"
            Me.Grupo.ReadOnly = True
            '
            'Subgrupo
            '
            Me.Subgrupo.HeaderText = "Subgrupo"
            Me.Subgrupo.MaxInputLength = 20
            Me.Subgrupo.Name = "Subgrupo"
            Me.Subgrupo.ReadOnly = True
            '
            'PlContas
            '
            Me.PlContas.HeaderText = "PlContas"
            Me.PlContas.MaxInputLength = 50
            Me.PlContas.Name = "PlContas"
            Me.PlContas.ReadOnly = True
            '
            'Veio
            '
            Me.Veio.HeaderText = "Veio"
            Me.Veio.Name = "Veio"
            Me.Veio.ReadOnly = True
            '
            'Textura
            '
            Me.Textura.HeaderText = "Textura"
            Me.Textura.Name = "Textura"
            Me.Textura.ReadOnly = True
            '
            'Tipo
            '
            Me.Tipo.HeaderText = "Tipo"
            Me.Tipo.Name = "Tipo"
            Me.Tipo.ReadOnly = True
            '
            'Fita
            '
            Me.Fita.HeaderText = "Fita"
            Me.Fita.Name = "Fita"
            Me.Fita.ReadOnly = True
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Location = New System.Drawing.Point(210, 20)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(86, 13)
            Me.Label1.TabIndex = 6
            Me.Label1.Text = "Material / Chapa"
            '
            'Label2
            '
            Me.Label2.AutoSize = True
            Me.Label2.Location = New System.Drawing.Point(6, 20)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(96, 13)
            Me.Label2.TabIndex = 20
            Me.Label2.Text = "Lista de Elementos"
            '
            'ImageList1
            '
            Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
            Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
            Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
            '
            'cbrevin
            '
            Me.cbrevin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            Me.cbrevin.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbrevin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbrevin.ItemHeight = 13
            Me.cbrevin.Location = New System.Drawing.Point(17, 102)
            Me.cbrevin.Name = "cbrevin"
            Me.cbrevin.Size = New System.Drawing.Size(276, 21)
            Me.cbrevin.TabIndex = 10
            '
            'chkrevin
            '
            Me.chkrevin.AutoSize = True
            Me.chkrevin.Location = New System.Drawing.Point(17, 79)
            Me.chkrevin.Name = "chkrevin"
            Me.chkrevin.Size = New System.Drawing.Size(127, 17)
            Me.chkrevin.TabIndex = 8
            Me.chkrevin.Text = "Revestimento Interno"
            Me.chkrevin.UseVisualStyleBackColor = True
            '
            'chkrevex
            '
            Me.chkrevex.AutoSize = True
            Me.chkrevex.Location = New System.Drawing.Point(17, 29)
            Me.chkrevex.Name = "chkrevex"
            Me.chkrevex.Size = New System.Drawing.Size(130, 17)
            Me.chkrevex.TabIndex = 7
            Me.chkrevex.Text = "Revestimento Externo"
            Me.chkrevex.UseVisualStyleBackColor = True
            '
            'cbrevex
            '
            Me.cbrevex.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            Me.cbrevex.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbrevex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbrevex.ItemHeight = 13
            Me.cbrevex.Location = New System.Drawing.Point(17, 52)
            Me.cbrevex.Name = "cbrevex"
            Me.cbrevex.Size = New System.Drawing.Size(276, 21)
            Me.cbrevex.TabIndex = 9
            '
            'GroupBox1
            '
            Me.GroupBox1.BackColor = System.Drawing.Color.White
            Me.GroupBox1.Controls.Add(Me.ChkBordas)
            Me.GroupBox1.Controls.Add(Me.cbrevex)
            Me.GroupBox1.Controls.Add(Me.chkrevex)
            Me.GroupBox1.Controls.Add(Me.chkrevin)
            Me.GroupBox1.Controls.Add(Me.cbrevin)
            Me.GroupBox1.Location = New System.Drawing.Point(676, 11)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Size = New System.Drawing.Size(311, 171)
            Me.GroupBox1.TabIndex = 21
            Me.GroupBox1.TabStop = False
            Me.GroupBox1.Text = "Revestimentos"
            '
            'ChkBordas
            '
            Me.ChkBordas.AutoSize = True
            Me.ChkBordas.Enabled = False
            Me.ChkBordas.Location = New System.Drawing.Point(17, 138)
            Me.ChkBordas.Name = "ChkBordas"
            Me.ChkBordas.Size = New System.Drawing.Size(113, 17)
            Me.ChkBordas.TabIndex = 25
            Me.ChkBordas.Text = "Aplicar nas bordas"
            Me.ChkBordas.UseVisualStyleBackColor = True
            '
            'TabControl1
            '
            Me.TabControl1.Controls.Add(Me.TabPage1)
            Me.TabControl1.Controls.Add(Me.TabPage2)
            Me.TabControl1.Controls.Add(Me.TabPage3)
            Me.TabControl1.ImageList = Me.ImageList3
            Me.TabControl1.Location = New System.Drawing.Point(12, 10)
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl1.Size = New System.Drawing.Size(1011, 581)
            Me.TabControl1.TabIndex = 23
            '
            'TabPage1
            '
            Me.TabPage1.Controls.Add(Me.CbBordaFrontal)
            Me.TabPage1.Controls.Add(Me.ChkFrontal)
            Me.TabPage1.Controls.Add(Me.Label14)
            Me.TabPage1.Controls.Add(Me.Cbfitas)
            Me.TabPage1.Controls.Add(Me.DtvEstrutura)
            Me.TabPage1.Controls.Add(Me.Label3)
            Me.TabPage1.Controls.Add(Me.TextBox1)
            Me.TabPage1.Controls.Add(Me.Label2)
            Me.TabPage1.Controls.Add(Me.GroupBox1)
            Me.TabPage1.Controls.Add(Me.Label1)
            Me.TabPage1.Controls.Add(Me.DtvChapasEst)
            Me.TabPage1.ImageIndex = 0
            Me.TabPage1.Location = New System.Drawing.Point(4, 57)
            Me.TabPage1.Name = "TabPage1"
            Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
            Me.TabPage1.Size = New System.Drawing.Size(1003, 520)
            Me.TabPage1.TabIndex = 0
            Me.TabPage1.Text = "Estrutura dos Móveis"
            Me.TabPage1.UseVisualStyleBackColor = True
            '
            'CbBordaFrontal
            '
            Me.CbBordaFrontal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            Me.CbBordaFrontal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.CbBordaFrontal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.CbBordaFrontal.ItemHeight = 13
            Me.CbBordaFrontal.Location = New System.Drawing.Point(694, 284)
            Me.CbBordaFrontal.Name = "CbBordaFrontal"
            Me.CbBordaFrontal.Size = New System.Drawing.Size(274, 21)
            Me.CbBordaFrontal.TabIndex = 33
            '
            'ChkFrontal
            '
            Me.ChkFrontal.AutoSize = True
            Me.ChkFrontal.Location = New System.Drawing.Point(694, 261)
            Me.ChkFrontal.Name = "ChkFrontal"
            Me.ChkFrontal.Size = New System.Drawing.Size(120, 17)
            Me.ChkFrontal.TabIndex = 32
            Me.ChkFrontal.Text = "Fita de borda frontal"
            Me.ChkFrontal.UseVisualStyleBackColor = True
            '
            'Label14
            '
            Me.Label14.AutoSize = True
            Me.Label14.Location = New System.Drawing.Point(691, 195)
            Me.Label14.Name = "Label14"
            Me.Label14.Size = New System.Drawing.Size(122, 13)
            Me.Label14.TabIndex = 31
            Me.Label14.Text = "Fita de Borda Associada"
            '
            'Cbfitas
            '
            Me.Cbfitas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            Me.Cbfitas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.Cbfitas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Cbfitas.ItemHeight = 13
            Me.Cbfitas.Location = New System.Drawing.Point(693, 220)
            Me.Cbfitas.Name = "Cbfitas"
            Me.Cbfitas.Size = New System.Drawing.Size(275, 21)
            Me.Cbfitas.TabIndex = 30
            '
            'DtvEstrutura
            '
            Me.DtvEstrutura.AllowUserToAddRows = False
            Me.DtvEstrutura.AllowUserToDeleteRows = False
            Me.DtvEstrutura.AllowUserToResizeRows = False
            Me.DtvEstrutura.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvEstrutura.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            Me.DtvEstrutura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvEstrutura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn1, Me.ch, Me.rex, Me.rin, Me.f1, Me.f2, Me.f3, Me.f4, Me.cRevBordas, Me.cBorda2, Me.cEdited})
            Me.DtvEstrutura.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvEstrutura.Location = New System.Drawing.Point(9, 36)
            Me.DtvEstrutura.MultiSelect = False
            Me.DtvEstrutura.Name = "DtvEstrutura"
            Me.DtvEstrutura.ReadOnly = True
            Me.DtvEstrutura.RowHeadersWidth = 5
            Me.DtvEstrutura.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvEstrutura.RowTemplate.Height = 20
            Me.DtvEstrutura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvEstrutura.Size = New System.Drawing.Size(198, 425)
            Me.DtvEstrutura.TabIndex = 26
            '
            'Label3
            '
            Me.Label3.AutoSize = True
            Me.Label3.Location = New System.Drawing.Point(480, 14)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(35, 13)
            Me.Label3.TabIndex = 25
            Me.Label3.Text = "Filtrar:"
            '
            'TextBox1
            '
            Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.TextBox1.Location = New System.Drawing.Point(521, 11)
            Me.TextBox1.Name = "TextBox1"
            Me.TextBox1.Size = New System.Drawing.Size(149, 20)
            Me.TextBox1.TabIndex = 24
            '
            'TabPage2
            '
            Me.TabPage2.Controls.Add(Me.lbModulo)
            Me.TabPage2.Controls.Add(Me.Label9)
            Me.TabPage2.Controls.Add(Me.lbPorta)
            Me.TabPage2.Controls.Add(Me.Label7)
            Me.TabPage2.Controls.Add(Me.DtvChapasFre)
            Me.TabPage2.Controls.Add(Me.DtvFrentes)
            Me.TabPage2.Controls.Add(Me.Label4)
            Me.TabPage2.Controls.Add(Me.TextBox2)
            Me.TabPage2.Controls.Add(Me.GroupBox3)
            Me.TabPage2.Controls.Add(Me.Label5)
            Me.TabPage2.Controls.Add(Me.GroupBox4)
            Me.TabPage2.Controls.Add(Me.Label6)
            Me.TabPage2.Controls.Add(Me.pctLoading1)
            Me.TabPage2.Controls.Add(Me.PictureBox2)
            Me.TabPage2.ImageIndex = 1
            Me.TabPage2.Location = New System.Drawing.Point(4, 57)
            Me.TabPage2.Name = "TabPage2"
            Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
            Me.TabPage2.Size = New System.Drawing.Size(1003, 520)
            Me.TabPage2.TabIndex = 1
            Me.TabPage2.Text = "Portas/Gavetas"
            Me.TabPage2.UseVisualStyleBackColor = True
            '
            'lbModulo
            '
            Me.lbModulo.AutoSize = True
            Me.lbModulo.Location = New System.Drawing.Point(676, 92)
            Me.lbModulo.Name = "lbModulo"
            Me.lbModulo.Size = New System.Drawing.Size(16, 13)
            Me.lbModulo.TabIndex = 42
            Me.lbModulo.Text = "..."
            Me.lbModulo.Visible = False
            '
            'Label9
            '
            Me.Label9.AutoSize = True
            Me.Label9.Location = New System.Drawing.Point(676, 79)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(96, 13)
            Me.Label9.TabIndex = 41
            Me.Label9.Text = "Código do Módulo:"
            Me.Label9.Visible = False
            '
            'lbPorta
            '
            Me.lbPorta.AutoSize = True
            Me.lbPorta.Location = New System.Drawing.Point(676, 49)
            Me.lbPorta.Name = "lbPorta"
            Me.lbPorta.Size = New System.Drawing.Size(16, 13)
            Me.lbPorta.TabIndex = 40
            Me.lbPorta.Text = "..."
            '
            'Label7
            '
            Me.Label7.AutoSize = True
            Me.Label7.Location = New System.Drawing.Point(676, 36)
            Me.Label7.Name = "Label7"
            Me.Label7.Size = New System.Drawing.Size(87, 13)
            Me.Label7.TabIndex = 39
            Me.Label7.Text = "Modelo da porta:"
            '
            'DtvChapasFre
            '
            Me.DtvChapasFre.AllowUserToAddRows = False
            Me.DtvChapasFre.AllowUserToDeleteRows = False
            Me.DtvChapasFre.AllowUserToResizeRows = False
            Me.DtvChapasFre.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvChapasFre.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            Me.DtvChapasFre.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvChapasFre.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn1, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24})
            DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
            DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DtvChapasFre.DefaultCellStyle = DataGridViewCellStyle18
            Me.DtvChapasFre.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvChapasFre.Location = New System.Drawing.Point(213, 35)
            Me.DtvChapasFre.MultiSelect = False
            Me.DtvChapasFre.Name = "DtvChapasFre"
            Me.DtvChapasFre.ReadOnly = True
            Me.DtvChapasFre.RowHeadersWidth = 10
            Me.DtvChapasFre.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvChapasFre.RowTemplate.Height = 80
            Me.DtvChapasFre.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvChapasFre.Size = New System.Drawing.Size(457, 343)
            Me.DtvChapasFre.TabIndex = 29
            '
            'DataGridViewImageColumn1
            '
            Me.DataGridViewImageColumn1.HeaderText = "Preview"
            Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
            Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
            Me.DataGridViewImageColumn1.ReadOnly = True
            Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DataGridViewImageColumn1.Width = 80
            '
            'DataGridViewTextBoxColumn12
            '
            Me.DataGridViewTextBoxColumn12.HeaderText = "Codigo"
            Me.DataGridViewTextBoxColumn12.MaxInputLength = 12
            Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
            Me.DataGridViewTextBoxColumn12.ReadOnly = True
            Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DataGridViewTextBoxColumn12.Width = 80
            '
            'DataGridViewTextBoxColumn13
            '
            Me.DataGridViewTextBoxColumn13.HeaderText = "Descricao"
            Me.DataGridViewTextBoxColumn13.MaxInputLength = 500
            Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
            Me.DataGridViewTextBoxColumn13.ReadOnly = True
            Me.DataGridViewTextBoxColumn13.Width = 300
            '
            'DataGridViewTextBoxColumn14
            '
            Me.DataGridViewTextBoxColumn14.HeaderText = "Base"
            Me.DataGridViewTextBoxColumn14.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
            Me.DataGridViewTextBoxColumn14.ReadOnly = True
            '
            'DataGridViewTextBoxColumn15
            '
            Me.DataGridViewTextBoxColumn15.HeaderText = "Altura"
            Me.DataGridViewTextBoxColumn15.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
            Me.DataGridViewTextBoxColumn15.ReadOnly = True
            '
            'DataGridViewTextBoxColumn16
            '
            Me.DataGridViewTextBoxColumn16.HeaderText = "Espessura"
            Me.DataGridViewTextBoxColumn16.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
            Me.DataGridViewTextBoxColumn16.ReadOnly = True
            '
            'DataGridViewTextBoxColumn17
            '
            Me.DataGridViewTextBoxColumn17.HeaderText = "Preco"
            Me.DataGridViewTextBoxColumn17.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
            Me.DataGridViewTextBoxColumn17.ReadOnly = True
            '
            'DataGridViewTextBoxColumn18
            '
            Me.DataGridViewTextBoxColumn18.HeaderText = "Desperdicio"
            Me.DataGridViewTextBoxColumn18.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
            Me.DataGridViewTextBoxColumn18.ReadOnly = True
            '
            'DataGridViewTextBoxColumn19
            '
            Me.DataGridViewTextBoxColumn19.HeaderText = "Grupo"
            Me.DataGridViewTextBoxColumn19.MaxInputLength = 20
            Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
            Me.DataGridViewTextBoxColumn19.ReadOnly = True
            '
            'DataGridViewTextBoxColumn20
            '
            Me.DataGridViewTextBoxColumn20.HeaderText = "Subgrupo"
            Me.DataGridViewTextBoxColumn20.MaxInputLength = 20
            Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
            Me.DataGridViewTextBoxColumn20.ReadOnly = True
            '
            'DataGridViewTextBoxColumn21
            '
            Me.DataGridViewTextBoxColumn21.HeaderText = "PlContas"
            Me.DataGridViewTextBoxColumn21.MaxInputLength = 50
            Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
            Me.DataGridViewTextBoxColumn21.ReadOnly = True
            '
            'DataGridViewCheckBoxColumn1
            '
            Me.DataGridViewCheckBoxColumn1.HeaderText = "Veio"
            Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
            Me.DataGridViewCheckBoxColumn1.ReadOnly = True
            '
            'DataGridViewTextBoxColumn22
            '
            Me.DataGridViewTextBoxColumn22.HeaderText = "Textura"
            Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
            Me.DataGridViewTextBoxColumn22.ReadOnly = True
            '
            'DataGridViewTextBoxColumn23
            '
            Me.DataGridViewTextBoxColumn23.HeaderText = "Tipo"
            Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
            Me.DataGridViewTextBoxColumn23.ReadOnly = True
            '
            'DataGridViewTextBoxColumn24
            '
            Me.DataGridViewTextBoxColumn24.HeaderText = "Fita"
            Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
            Me.DataGridViewTextBoxColumn24.ReadOnly = True
            '
            'DtvFrentes
            '
            Me.DtvFrentes.AllowUserToAddRows = False
            Me.DtvFrentes.AllowUserToDeleteRows = False
            Me.DtvFrentes.AllowUserToResizeRows = False
            Me.DtvFrentes.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvFrentes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            Me.DtvFrentes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvFrentes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.porta, Me.modulo, Me.cRevBordasPt, Me.cEditedpt})
            DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
            DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DtvFrentes.DefaultCellStyle = DataGridViewCellStyle1
            Me.DtvFrentes.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvFrentes.Location = New System.Drawing.Point(9, 36)
            Me.DtvFrentes.MultiSelect = False
            Me.DtvFrentes.Name = "DtvFrentes"
            Me.DtvFrentes.ReadOnly = True
            Me.DtvFrentes.RowHeadersWidth = 5
            Me.DtvFrentes.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvFrentes.RowTemplate.Height = 20
            Me.DtvFrentes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvFrentes.Size = New System.Drawing.Size(198, 475)
            Me.DtvFrentes.TabIndex = 38
            '
            'DataGridViewTextBoxColumn2
            '
            Me.DataGridViewTextBoxColumn2.HeaderText = "Esp."
            Me.DataGridViewTextBoxColumn2.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
            Me.DataGridViewTextBoxColumn2.ReadOnly = True
            Me.DataGridViewTextBoxColumn2.Width = 40
            '
            'DataGridViewTextBoxColumn3
            '
            Me.DataGridViewTextBoxColumn3.HeaderText = "Layer"
            Me.DataGridViewTextBoxColumn3.MaxInputLength = 12
            Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
            Me.DataGridViewTextBoxColumn3.ReadOnly = True
            Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DataGridViewTextBoxColumn3.Width = 150
            '
            'DataGridViewTextBoxColumn4
            '
            Me.DataGridViewTextBoxColumn4.HeaderText = "ch"
            Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
            Me.DataGridViewTextBoxColumn4.ReadOnly = True
            '
            'DataGridViewTextBoxColumn6
            '
            Me.DataGridViewTextBoxColumn6.HeaderText = "rex"
            Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
            Me.DataGridViewTextBoxColumn6.ReadOnly = True
            '
            'DataGridViewTextBoxColumn7
            '
            Me.DataGridViewTextBoxColumn7.HeaderText = "rin"
            Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
            Me.DataGridViewTextBoxColumn7.ReadOnly = True
            '
            'DataGridViewTextBoxColumn8
            '
            Me.DataGridViewTextBoxColumn8.HeaderText = "f1"
            Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
            Me.DataGridViewTextBoxColumn8.ReadOnly = True
            '
            'DataGridViewTextBoxColumn9
            '
            Me.DataGridViewTextBoxColumn9.HeaderText = "f2"
            Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
            Me.DataGridViewTextBoxColumn9.ReadOnly = True
            '
            'DataGridViewTextBoxColumn10
            '
            Me.DataGridViewTextBoxColumn10.HeaderText = "f3"
            Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
            Me.DataGridViewTextBoxColumn10.ReadOnly = True
            '
            'DataGridViewTextBoxColumn11
            '
            Me.DataGridViewTextBoxColumn11.HeaderText = "f4"
            Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
            Me.DataGridViewTextBoxColumn11.ReadOnly = True
            '
            'porta
            '
            Me.porta.HeaderText = "porta"
            Me.porta.Name = "porta"
            Me.porta.ReadOnly = True
            '
            'modulo
            '
            Me.modulo.HeaderText = "modulo"
            Me.modulo.Name = "modulo"
            Me.modulo.ReadOnly = True
            '
            'cRevBordasPt
            '
            Me.cRevBordasPt.HeaderText = "RevBordasPt"
            Me.cRevBordasPt.Name = "cRevBordasPt"
            Me.cRevBordasPt.ReadOnly = True
            '
            'cEditedpt
            '
            Me.cEditedpt.HeaderText = "..."
            Me.cEditedpt.Name = "cEditedpt"
            Me.cEditedpt.ReadOnly = True
            Me.cEditedpt.Visible = False
            '
            'Label4
            '
            Me.Label4.AutoSize = True
            Me.Label4.Location = New System.Drawing.Point(480, 15)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(35, 13)
            Me.Label4.TabIndex = 37
            Me.Label4.Text = "Filtrar:"
            '
            'TextBox2
            '
            Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.TextBox2.Location = New System.Drawing.Point(521, 12)
            Me.TextBox2.Name = "TextBox2"
            Me.TextBox2.Size = New System.Drawing.Size(149, 20)
            Me.TextBox2.TabIndex = 36
            '
            'GroupBox3
            '
            Me.GroupBox3.BackColor = System.Drawing.Color.White
            Me.GroupBox3.Controls.Add(Me.chkptf1)
            Me.GroupBox3.Controls.Add(Me.cbptf1)
            Me.GroupBox3.Controls.Add(Me.chkptf2)
            Me.GroupBox3.Controls.Add(Me.cbptf2)
            Me.GroupBox3.Controls.Add(Me.cbptf4)
            Me.GroupBox3.Controls.Add(Me.chkptf3)
            Me.GroupBox3.Controls.Add(Me.chkptf4)
            Me.GroupBox3.Controls.Add(Me.cbptf3)
            Me.GroupBox3.Location = New System.Drawing.Point(213, 384)
            Me.GroupBox3.Name = "GroupBox3"
            Me.GroupBox3.Size = New System.Drawing.Size(607, 127)
            Me.GroupBox3.TabIndex = 34
            Me.GroupBox3.TabStop = False
            Me.GroupBox3.Text = "Bordas/Perfis"
            '
            'chkptf1
            '
            Me.chkptf1.AutoSize = True
            Me.chkptf1.Location = New System.Drawing.Point(18, 19)
            Me.chkptf1.Name = "chkptf1"
            Me.chkptf1.Size = New System.Drawing.Size(99, 17)
            Me.chkptf1.TabIndex = 11
            Me.chkptf1.Text = "Bordas superior"
            Me.chkptf1.UseVisualStyleBackColor = True
            '
            'cbptf1
            '
            Me.cbptf1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptf1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptf1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptf1.FormattingEnabled = True
            Me.cbptf1.ItemHeight = 13
            Me.cbptf1.Location = New System.Drawing.Point(18, 42)
            Me.cbptf1.Name = "cbptf1"
            Me.cbptf1.Size = New System.Drawing.Size(275, 21)
            Me.cbptf1.TabIndex = 12
            '
            'chkptf2
            '
            Me.chkptf2.AutoSize = True
            Me.chkptf2.Location = New System.Drawing.Point(313, 19)
            Me.chkptf2.Name = "chkptf2"
            Me.chkptf2.Size = New System.Drawing.Size(88, 17)
            Me.chkptf2.TabIndex = 13
            Me.chkptf2.Text = "Borda inferior"
            Me.chkptf2.UseVisualStyleBackColor = True
            '
            'cbptf2
            '
            Me.cbptf2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptf2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptf2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptf2.FormattingEnabled = True
            Me.cbptf2.ItemHeight = 13
            Me.cbptf2.Location = New System.Drawing.Point(313, 42)
            Me.cbptf2.Name = "cbptf2"
            Me.cbptf2.Size = New System.Drawing.Size(275, 21)
            Me.cbptf2.TabIndex = 14
            '
            'cbptf4
            '
            Me.cbptf4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptf4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptf4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptf4.FormattingEnabled = True
            Me.cbptf4.ItemHeight = 13
            Me.cbptf4.Location = New System.Drawing.Point(313, 92)
            Me.cbptf4.Name = "cbptf4"
            Me.cbptf4.Size = New System.Drawing.Size(275, 21)
            Me.cbptf4.TabIndex = 18
            '
            'chkptf3
            '
            Me.chkptf3.AutoSize = True
            Me.chkptf3.Location = New System.Drawing.Point(18, 69)
            Me.chkptf3.Name = "chkptf3"
            Me.chkptf3.Size = New System.Drawing.Size(101, 17)
            Me.chkptf3.TabIndex = 15
            Me.chkptf3.Text = "Borda esquerda"
            Me.chkptf3.UseVisualStyleBackColor = True
            '
            'chkptf4
            '
            Me.chkptf4.AutoSize = True
            Me.chkptf4.Location = New System.Drawing.Point(313, 69)
            Me.chkptf4.Name = "chkptf4"
            Me.chkptf4.Size = New System.Drawing.Size(85, 17)
            Me.chkptf4.TabIndex = 17
            Me.chkptf4.Text = "Borda direita"
            Me.chkptf4.UseVisualStyleBackColor = True
            '
            'cbptf3
            '
            Me.cbptf3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptf3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptf3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptf3.FormattingEnabled = True
            Me.cbptf3.ItemHeight = 13
            Me.cbptf3.Location = New System.Drawing.Point(18, 92)
            Me.cbptf3.Name = "cbptf3"
            Me.cbptf3.Size = New System.Drawing.Size(275, 21)
            Me.cbptf3.TabIndex = 16
            '
            'Label5
            '
            Me.Label5.AutoSize = True
            Me.Label5.Location = New System.Drawing.Point(6, 19)
            Me.Label5.Name = "Label5"
            Me.Label5.Size = New System.Drawing.Size(96, 13)
            Me.Label5.TabIndex = 32
            Me.Label5.Text = "Lista de Elementos"
            '
            'GroupBox4
            '
            Me.GroupBox4.BackColor = System.Drawing.Color.White
            Me.GroupBox4.Controls.Add(Me.ChkBordasPt)
            Me.GroupBox4.Controls.Add(Me.cbptrevex)
            Me.GroupBox4.Controls.Add(Me.chkptrevex)
            Me.GroupBox4.Controls.Add(Me.chkptrevin)
            Me.GroupBox4.Controls.Add(Me.cbptrevin)
            Me.GroupBox4.Location = New System.Drawing.Point(676, 203)
            Me.GroupBox4.Name = "GroupBox4"
            Me.GroupBox4.Size = New System.Drawing.Size(311, 175)
            Me.GroupBox4.TabIndex = 33
            Me.GroupBox4.TabStop = False
            Me.GroupBox4.Text = "Revestimentos/Pinturas"
            '
            'ChkBordasPt
            '
            Me.ChkBordasPt.AutoSize = True
            Me.ChkBordasPt.Enabled = False
            Me.ChkBordasPt.Location = New System.Drawing.Point(17, 138)
            Me.ChkBordasPt.Name = "ChkBordasPt"
            Me.ChkBordasPt.Size = New System.Drawing.Size(113, 17)
            Me.ChkBordasPt.TabIndex = 26
            Me.ChkBordasPt.Text = "Aplicar nas bordas"
            Me.ChkBordasPt.UseVisualStyleBackColor = True
            '
            'cbptrevex
            '
            Me.cbptrevex.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptrevex.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptrevex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptrevex.FormattingEnabled = True
            Me.cbptrevex.ItemHeight = 13
            Me.cbptrevex.Location = New System.Drawing.Point(17, 52)
            Me.cbptrevex.Name = "cbptrevex"
            Me.cbptrevex.Size = New System.Drawing.Size(276, 21)
            Me.cbptrevex.TabIndex = 9
            '
            'chkptrevex
            '
            Me.chkptrevex.AutoSize = True
            Me.chkptrevex.Location = New System.Drawing.Point(17, 29)
            Me.chkptrevex.Name = "chkptrevex"
            Me.chkptrevex.Size = New System.Drawing.Size(62, 17)
            Me.chkptrevex.TabIndex = 7
            Me.chkptrevex.Text = "Externo"
            Me.chkptrevex.UseVisualStyleBackColor = True
            '
            'chkptrevin
            '
            Me.chkptrevin.AutoSize = True
            Me.chkptrevin.Location = New System.Drawing.Point(17, 79)
            Me.chkptrevin.Name = "chkptrevin"
            Me.chkptrevin.Size = New System.Drawing.Size(59, 17)
            Me.chkptrevin.TabIndex = 8
            Me.chkptrevin.Text = "Interno"
            Me.chkptrevin.UseVisualStyleBackColor = True
            '
            'cbptrevin
            '
            Me.cbptrevin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            Me.cbptrevin.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            Me.cbptrevin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cbptrevin.FormattingEnabled = True
            Me.cbptrevin.ItemHeight = 13
            Me.cbptrevin.Location = New System.Drawing.Point(17, 102)
            Me.cbptrevin.Name = "cbptrevin"
            Me.cbptrevin.Size = New System.Drawing.Size(276, 21)
            Me.cbptrevin.TabIndex = 10
            '
            'Label6
            '
            Me.Label6.AutoSize = True
            Me.Label6.Location = New System.Drawing.Point(210, 19)
            Me.Label6.Name = "Label6"
            Me.Label6.Size = New System.Drawing.Size(86, 13)
            Me.Label6.TabIndex = 30
            Me.Label6.Text = "Material / Chapa"
            '
            'pctLoading1
            '
            Me.pctLoading1.BackColor = System.Drawing.Color.WhiteSmoke
            Me.pctLoading1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
            Me.pctLoading1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pctLoading1.Image = My.Resources.Resources.ajax_loader
            Me.pctLoading1.Location = New System.Drawing.Point(378, 170)
            Me.pctLoading1.Name = "pctLoading1"
            Me.pctLoading1.Size = New System.Drawing.Size(243, 111)
            Me.pctLoading1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
            Me.pctLoading1.TabIndex = 30
            Me.pctLoading1.TabStop = False
            Me.pctLoading1.Visible = False
            '
            'PictureBox2
            '
            Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
            Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.PictureBox2.Location = New System.Drawing.Point(802, 11)
            Me.PictureBox2.Name = "PictureBox2"
            Me.PictureBox2.Size = New System.Drawing.Size(185, 186)
            Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.PictureBox2.TabIndex = 31
            Me.PictureBox2.TabStop = False
            '
            'TabPage3
            '
            Me.TabPage3.Controls.Add(Me.GrFerragens)
            Me.TabPage3.ImageIndex = 2
            Me.TabPage3.Location = New System.Drawing.Point(4, 57)
            Me.TabPage3.Name = "TabPage3"
            Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
            Me.TabPage3.Size = New System.Drawing.Size(1003, 520)
            Me.TabPage3.TabIndex = 2
            Me.TabPage3.Text = "Lista de Peças"
            Me.TabPage3.UseVisualStyleBackColor = True
            '
            'GrFerragens
            '
            Me.GrFerragens.Controls.Add(Me.lbLoading3)
            Me.GrFerragens.Controls.Add(Me.pctLoading3)
            Me.GrFerragens.Controls.Add(Me.chkPreview)
            Me.GrFerragens.Controls.Add(Me.ChkRotar)
            Me.GrFerragens.Controls.Add(Me.TextBox3)
            Me.GrFerragens.Controls.Add(Me.GrFerr)
            Me.GrFerragens.Controls.Add(Me.rdfitaba)
            Me.GrFerragens.Controls.Add(Me.rdfitdir)
            Me.GrFerragens.Controls.Add(Me.rdfitaci)
            Me.GrFerragens.Controls.Add(Me.rdfitesq)
            Me.GrFerragens.Controls.Add(Me.rdrevint)
            Me.GrFerragens.Controls.Add(Me.rdrevext)
            Me.GrFerragens.Controls.Add(Me.rdchapa)
            Me.GrFerragens.Controls.Add(Me.DtvModulos)
            Me.GrFerragens.Controls.Add(Me.DtvPecas)
            Me.GrFerragens.Controls.Add(Me.Label8)
            Me.GrFerragens.Controls.Add(Me.Label10)
            Me.GrFerragens.Controls.Add(Me.Label13)
            Me.GrFerragens.Location = New System.Drawing.Point(6, 0)
            Me.GrFerragens.Name = "GrFerragens"
            Me.GrFerragens.Size = New System.Drawing.Size(991, 514)
            Me.GrFerragens.TabIndex = 43
            Me.GrFerragens.TabStop = False
            Me.GrFerragens.Text = "..."
            '
            'lbLoading3
            '
            Me.lbLoading3.AutoSize = True
            Me.lbLoading3.BackColor = System.Drawing.Color.WhiteSmoke
            Me.lbLoading3.Location = New System.Drawing.Point(584, 243)
            Me.lbLoading3.Name = "lbLoading3"
            Me.lbLoading3.Size = New System.Drawing.Size(92, 13)
            Me.lbLoading3.TabIndex = 118
            Me.lbLoading3.Text = "Carregando lista..."
            Me.lbLoading3.Visible = False
            '
            'pctLoading3
            '
            Me.pctLoading3.BackColor = System.Drawing.Color.WhiteSmoke
            Me.pctLoading3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
            Me.pctLoading3.Image = My.Resources.Resources.ajax_loader
            Me.pctLoading3.Location = New System.Drawing.Point(606, 199)
            Me.pctLoading3.Name = "pctLoading3"
            Me.pctLoading3.Size = New System.Drawing.Size(44, 41)
            Me.pctLoading3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.pctLoading3.TabIndex = 117
            Me.pctLoading3.TabStop = False
            Me.pctLoading3.Visible = False
            '
            'chkPreview
            '
            Me.chkPreview.AutoSize = True
            Me.chkPreview.Location = New System.Drawing.Point(9, 32)
            Me.chkPreview.Name = "chkPreview"
            Me.chkPreview.Size = New System.Drawing.Size(152, 17)
            Me.chkPreview.TabIndex = 119
            Me.chkPreview.Text = "Visualizar peças no projeto"
            Me.chkPreview.UseVisualStyleBackColor = True
            '
            'ChkRotar
            '
            Me.ChkRotar.AutoSize = True
            Me.ChkRotar.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ChkRotar.Location = New System.Drawing.Point(705, 328)
            Me.ChkRotar.Name = "ChkRotar"
            Me.ChkRotar.Size = New System.Drawing.Size(280, 19)
            Me.ChkRotar.TabIndex = 116
            Me.ChkRotar.Text = "Rotacionar Peça em 90 graus (Sentido do veio)"
            Me.ChkRotar.UseVisualStyleBackColor = True
            '
            'TextBox3
            '
            Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.TextBox3.Location = New System.Drawing.Point(282, 30)
            Me.TextBox3.Name = "TextBox3"
            Me.TextBox3.Size = New System.Drawing.Size(138, 20)
            Me.TextBox3.TabIndex = 114
            '
            'GrFerr
            '
            Me.GrFerr.Controls.Add(Me.Label12)
            Me.GrFerr.Controls.Add(Me.Label11)
            Me.GrFerr.Controls.Add(Me.CbOutros)
            Me.GrFerr.Controls.Add(Me.Button6)
            Me.GrFerr.Controls.Add(Me.txtQtde)
            Me.GrFerr.Controls.Add(Me.Button5)
            Me.GrFerr.Controls.Add(Me.DtvOutros)
            Me.GrFerr.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.GrFerr.Location = New System.Drawing.Point(9, 328)
            Me.GrFerr.Name = "GrFerr"
            Me.GrFerr.Size = New System.Drawing.Size(523, 180)
            Me.GrFerr.TabIndex = 113
            Me.GrFerr.TabStop = False
            Me.GrFerr.Text = "Ferragens Associadas"
            '
            'Label12
            '
            Me.Label12.AutoSize = True
            Me.Label12.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label12.Location = New System.Drawing.Point(5, 15)
            Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
            Me.Label12.Name = "Label12"
            Me.Label12.Size = New System.Drawing.Size(215, 15)
            Me.Label12.TabIndex = 103
            Me.Label12.Text = "Selecione o item que deseja adicionar"
            '
            'Label11
            '
            Me.Label11.AutoSize = True
            Me.Label11.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label11.Location = New System.Drawing.Point(321, 18)
            Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
            Me.Label11.Name = "Label11"
            Me.Label11.Size = New System.Drawing.Size(36, 15)
            Me.Label11.TabIndex = 105
            Me.Label11.Text = "Qtde."
            '
            'CbOutros
            '
            Me.CbOutros.DisplayMember = "Codigo"
            Me.CbOutros.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.CbOutros.FormattingEnabled = True
            Me.CbOutros.Location = New System.Drawing.Point(9, 38)
            Me.CbOutros.Name = "CbOutros"
            Me.CbOutros.Size = New System.Drawing.Size(310, 23)
            Me.CbOutros.TabIndex = 102
            Me.CbOutros.ValueMember = "Codigo"
            '
            'Button6
            '
            Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button6.Location = New System.Drawing.Point(457, 36)
            Me.Button6.Name = "Button6"
            Me.Button6.Size = New System.Drawing.Size(59, 23)
            Me.Button6.TabIndex = 101
            Me.Button6.Text = "Deletar"
            Me.Button6.UseVisualStyleBackColor = True
            '
            'txtQtde
            '
            Me.txtQtde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.txtQtde.Location = New System.Drawing.Point(325, 39)
            Me.txtQtde.Name = "txtQtde"
            Me.txtQtde.Size = New System.Drawing.Size(52, 23)
            Me.txtQtde.TabIndex = 104
            '
            'Button5
            '
            Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button5.Location = New System.Drawing.Point(383, 36)
            Me.Button5.Name = "Button5"
            Me.Button5.Size = New System.Drawing.Size(68, 23)
            Me.Button5.TabIndex = 100
            Me.Button5.Text = "Adicionar"
            Me.Button5.UseVisualStyleBackColor = True
            '
            'DtvOutros
            '
            Me.DtvOutros.AllowUserToAddRows = False
            Me.DtvOutros.AllowUserToDeleteRows = False
            Me.DtvOutros.AllowUserToResizeColumns = False
            Me.DtvOutros.AllowUserToResizeRows = False
            Me.DtvOutros.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
            Me.DtvOutros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvOutros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.Valor, Me.Quantidade, Me.TipoFix, Me.Dist1, Me.Dist2})
            Me.DtvOutros.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            Me.DtvOutros.Location = New System.Drawing.Point(9, 65)
            Me.DtvOutros.Name = "DtvOutros"
            Me.DtvOutros.RowHeadersWidth = 10
            Me.DtvOutros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.DtvOutros.RowTemplate.Height = 28
            Me.DtvOutros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvOutros.Size = New System.Drawing.Size(507, 103)
            Me.DtvOutros.TabIndex = 99
            '
            'DataGridViewTextBoxColumn25
            '
            Me.DataGridViewTextBoxColumn25.DataPropertyName = "Codigo"
            Me.DataGridViewTextBoxColumn25.HeaderText = "Código"
            Me.DataGridViewTextBoxColumn25.MinimumWidth = 60
            Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
            Me.DataGridViewTextBoxColumn25.ReadOnly = True
            Me.DataGridViewTextBoxColumn25.Width = 70
            '
            'DataGridViewTextBoxColumn26
            '
            Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
            Me.DataGridViewTextBoxColumn26.DataPropertyName = "Descricao"
            Me.DataGridViewTextBoxColumn26.HeaderText = "Descrição"
            Me.DataGridViewTextBoxColumn26.MinimumWidth = 200
            Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
            Me.DataGridViewTextBoxColumn26.ReadOnly = True
            Me.DataGridViewTextBoxColumn26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            '
            'Valor
            '
            Me.Valor.HeaderText = "Valor"
            Me.Valor.Name = "Valor"
            Me.Valor.ReadOnly = True
            Me.Valor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Me.Valor.Width = 70
            '
            'Quantidade
            '
            DataGridViewCellStyle3.Format = "N0"
            DataGridViewCellStyle3.NullValue = Nothing
            DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.MenuHighlight
            DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
            Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle3
            Me.Quantidade.HeaderText = "Quant."
            Me.Quantidade.MinimumWidth = 70
            Me.Quantidade.Name = "Quantidade"
            Me.Quantidade.ReadOnly = True
            Me.Quantidade.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Me.Quantidade.Width = 70
            '
            'TipoFix
            '
            Me.TipoFix.HeaderText = "Tipo de Fixação"
            Me.TipoFix.Items.AddRange(New Object() {"NENHUM", "SOMENTE DIREITA", "SOMENTE ESQUERDA", "DIREITA E ESQUERDA", "SOMENTE ACIMA", "SOMENTE ABAIXO", "ACIMA E ABAIXO", "SOMENTE FUNDO", "SOMENTE FRENTE", "FRENTE E FUNDO"})
            Me.TipoFix.Name = "TipoFix"
            Me.TipoFix.Visible = False
            Me.TipoFix.Width = 180
            '
            'Dist1
            '
            Me.Dist1.HeaderText = "Dist. 1"
            Me.Dist1.Name = "Dist1"
            Me.Dist1.Visible = False
            '
            'Dist2
            '
            Me.Dist2.HeaderText = "Dist. 2"
            Me.Dist2.Name = "Dist2"
            Me.Dist2.Visible = False
            '
            'rdfitaba
            '
            Me.rdfitaba.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdfitaba.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdfitaba.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
            Me.rdfitaba.Image = CType(resources.GetObject("rdfitaba.Image"), System.Drawing.Image)
            Me.rdfitaba.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdfitaba.Location = New System.Drawing.Point(790, 9)
            Me.rdfitaba.Name = "rdfitaba"
            Me.rdfitaba.Size = New System.Drawing.Size(61, 57)
            Me.rdfitaba.TabIndex = 112
            Me.rdfitaba.TabStop = True
            Me.rdfitaba.Text = "Fita Aba."
            Me.rdfitaba.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdfitaba.UseVisualStyleBackColor = True
            '
            'rdfitdir
            '
            Me.rdfitdir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdfitdir.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdfitdir.Image = CType(resources.GetObject("rdfitdir.Image"), System.Drawing.Image)
            Me.rdfitdir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdfitdir.Location = New System.Drawing.Point(919, 9)
            Me.rdfitdir.Name = "rdfitdir"
            Me.rdfitdir.Size = New System.Drawing.Size(61, 57)
            Me.rdfitdir.TabIndex = 111
            Me.rdfitdir.TabStop = True
            Me.rdfitdir.Text = "Fita Dir."
            Me.rdfitdir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdfitdir.UseVisualStyleBackColor = True
            '
            'rdfitaci
            '
            Me.rdfitaci.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdfitaci.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdfitaci.Image = CType(resources.GetObject("rdfitaci.Image"), System.Drawing.Image)
            Me.rdfitaci.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdfitaci.Location = New System.Drawing.Point(724, 9)
            Me.rdfitaci.Name = "rdfitaci"
            Me.rdfitaci.Size = New System.Drawing.Size(62, 57)
            Me.rdfitaci.TabIndex = 110
            Me.rdfitaci.TabStop = True
            Me.rdfitaci.Text = "Fita Aci."
            Me.rdfitaci.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdfitaci.UseVisualStyleBackColor = True
            '
            'rdfitesq
            '
            Me.rdfitesq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdfitesq.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdfitesq.Image = CType(resources.GetObject("rdfitesq.Image"), System.Drawing.Image)
            Me.rdfitesq.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdfitesq.Location = New System.Drawing.Point(854, 9)
            Me.rdfitesq.Name = "rdfitesq"
            Me.rdfitesq.Size = New System.Drawing.Size(61, 57)
            Me.rdfitesq.TabIndex = 109
            Me.rdfitesq.TabStop = True
            Me.rdfitesq.Text = "Fita Esq."
            Me.rdfitesq.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdfitesq.UseVisualStyleBackColor = True
            '
            'rdrevint
            '
            Me.rdrevint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdrevint.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdrevint.Image = CType(resources.GetObject("rdrevint.Image"), System.Drawing.Image)
            Me.rdrevint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdrevint.Location = New System.Drawing.Point(656, 9)
            Me.rdrevint.Name = "rdrevint"
            Me.rdrevint.Size = New System.Drawing.Size(62, 57)
            Me.rdrevint.TabIndex = 108
            Me.rdrevint.TabStop = True
            Me.rdrevint.Text = "Rev. Int"
            Me.rdrevint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdrevint.UseVisualStyleBackColor = True
            '
            'rdrevext
            '
            Me.rdrevext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdrevext.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdrevext.Image = CType(resources.GetObject("rdrevext.Image"), System.Drawing.Image)
            Me.rdrevext.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdrevext.Location = New System.Drawing.Point(587, 9)
            Me.rdrevext.Name = "rdrevext"
            Me.rdrevext.Size = New System.Drawing.Size(63, 57)
            Me.rdrevext.TabIndex = 107
            Me.rdrevext.TabStop = True
            Me.rdrevext.Text = "Rev. Ext"
            Me.rdrevext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdrevext.UseVisualStyleBackColor = True
            '
            'rdchapa
            '
            Me.rdchapa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.rdchapa.Appearance = System.Windows.Forms.Appearance.Button
            Me.rdchapa.Image = CType(resources.GetObject("rdchapa.Image"), System.Drawing.Image)
            Me.rdchapa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
            Me.rdchapa.Location = New System.Drawing.Point(517, 9)
            Me.rdchapa.Name = "rdchapa"
            Me.rdchapa.Size = New System.Drawing.Size(64, 57)
            Me.rdchapa.TabIndex = 106
            Me.rdchapa.TabStop = True
            Me.rdchapa.Text = "Chapa"
            Me.rdchapa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            Me.rdchapa.UseVisualStyleBackColor = True
            '
            'DtvModulos
            '
            Me.DtvModulos.AllowUserToAddRows = False
            Me.DtvModulos.AllowUserToDeleteRows = False
            Me.DtvModulos.AllowUserToOrderColumns = True
            Me.DtvModulos.AllowUserToResizeRows = False
            Me.DtvModulos.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvModulos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            Me.DtvModulos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvModulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cCodigoMod, Me.CDescriMod, Me.cDescr})
            DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
            DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DtvModulos.DefaultCellStyle = DataGridViewCellStyle15
            Me.DtvModulos.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvModulos.Location = New System.Drawing.Point(9, 72)
            Me.DtvModulos.MultiSelect = False
            Me.DtvModulos.Name = "DtvModulos"
            Me.DtvModulos.RowHeadersWidth = 5
            Me.DtvModulos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvModulos.RowTemplate.Height = 28
            Me.DtvModulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvModulos.Size = New System.Drawing.Size(267, 250)
            Me.DtvModulos.TabIndex = 42
            '
            'cCodigoMod
            '
            Me.cCodigoMod.HeaderText = "Codigo"
            Me.cCodigoMod.MaxInputLength = 10
            Me.cCodigoMod.Name = "cCodigoMod"
            Me.cCodigoMod.ReadOnly = True
            '
            'CDescriMod
            '
            DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
            DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.Black
            Me.CDescriMod.DefaultCellStyle = DataGridViewCellStyle13
            Me.CDescriMod.HeaderText = "Descrição"
            Me.CDescriMod.Name = "CDescriMod"
            Me.CDescriMod.Width = 200
            '
            'cDescr
            '
            Me.cDescr.HeaderText = "Tabela"
            Me.cDescr.MaxInputLength = 12
            Me.cDescr.Name = "cDescr"
            Me.cDescr.ReadOnly = True
            Me.cDescr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.cDescr.Width = 200
            '
            'DtvPecas
            '
            Me.DtvPecas.AllowUserToAddRows = False
            Me.DtvPecas.AllowUserToDeleteRows = False
            Me.DtvPecas.AllowUserToOrderColumns = True
            Me.DtvPecas.AllowUserToResizeRows = False
            Me.DtvPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
            DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
            DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DtvPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
            Me.DtvPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.DtvPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.cHandle, Me.cPreview, Me.cTexChapa, Me.cChapa, Me.cTexRevex, Me.cRevex, Me.cTexRevin, Me.cRevin, Me.cTexFitaAci, Me.cFitaAci, Me.cTexFitaAba, Me.cFitaAba, Me.cTexFitaEsq, Me.cFitaEsq, Me.cTexFitaDir, Me.cFitaDir, Me.cOutros, Me.cTodos, Me.cDelete, Me.cRota, Me.pRevBo})
            DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
            DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DtvPecas.DefaultCellStyle = DataGridViewCellStyle16
            Me.DtvPecas.GridColor = System.Drawing.SystemColors.ControlLight
            Me.DtvPecas.Location = New System.Drawing.Point(282, 72)
            Me.DtvPecas.MultiSelect = False
            Me.DtvPecas.Name = "DtvPecas"
            Me.DtvPecas.RowHeadersWidth = 10
            Me.DtvPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.DtvPecas.RowTemplate.Height = 30
            Me.DtvPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DtvPecas.Size = New System.Drawing.Size(705, 250)
            Me.DtvPecas.TabIndex = 39
            '
            'cID
            '
            Me.cID.HeaderText = "Codigo"
            Me.cID.MaxInputLength = 12
            Me.cID.Name = "cID"
            Me.cID.ReadOnly = True
            Me.cID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.cID.Width = 80
            '
            'DataGridViewTextBoxColumn37
            '
            Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
            DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
            DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
            Me.DataGridViewTextBoxColumn37.DefaultCellStyle = DataGridViewCellStyle2
            Me.DataGridViewTextBoxColumn37.HeaderText = "Nome peça"
            Me.DataGridViewTextBoxColumn37.MaxInputLength = 500
            Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
            '
            'DataGridViewTextBoxColumn38
            '
            Me.DataGridViewTextBoxColumn38.HeaderText = "Base"
            Me.DataGridViewTextBoxColumn38.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
            Me.DataGridViewTextBoxColumn38.ReadOnly = True
            Me.DataGridViewTextBoxColumn38.Width = 80
            '
            'DataGridViewTextBoxColumn39
            '
            Me.DataGridViewTextBoxColumn39.HeaderText = "Altura"
            Me.DataGridViewTextBoxColumn39.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
            Me.DataGridViewTextBoxColumn39.ReadOnly = True
            Me.DataGridViewTextBoxColumn39.Width = 80
            '
            'DataGridViewTextBoxColumn40
            '
            Me.DataGridViewTextBoxColumn40.HeaderText = "Espessura"
            Me.DataGridViewTextBoxColumn40.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
            Me.DataGridViewTextBoxColumn40.ReadOnly = True
            Me.DataGridViewTextBoxColumn40.Width = 80
            '
            'cHandle
            '
            Me.cHandle.HeaderText = "ID"
            Me.cHandle.Name = "cHandle"
            Me.cHandle.ReadOnly = True
            Me.cHandle.Visible = False
            '
            'cPreview
            '
            Me.cPreview.HeaderText = "Prev."
            Me.cPreview.Name = "cPreview"
            Me.cPreview.Width = 35
            '
            'cTexChapa
            '
            Me.cTexChapa.HeaderText = "Tex Chapa"
            Me.cTexChapa.Name = "cTexChapa"
            Me.cTexChapa.Visible = False
            Me.cTexChapa.Width = 40
            '
            'cChapa
            '
            Me.cChapa.HeaderText = "Chapa"
            Me.cChapa.Name = "cChapa"
            Me.cChapa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cChapa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cChapa.ToolTipText = "Editar placa utilizada"
            Me.cChapa.Visible = False
            Me.cChapa.Width = 80
            '
            'cTexRevex
            '
            Me.cTexRevex.HeaderText = "Tex Revest Externo"
            Me.cTexRevex.Name = "cTexRevex"
            Me.cTexRevex.Visible = False
            Me.cTexRevex.Width = 40
            '
            'cRevex
            '
            Me.cRevex.HeaderText = "Revest Externo"
            Me.cRevex.Name = "cRevex"
            Me.cRevex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cRevex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cRevex.ToolTipText = "Editar Revestimento externo"
            Me.cRevex.Visible = False
            Me.cRevex.Width = 80
            '
            'cTexRevin
            '
            Me.cTexRevin.HeaderText = "Tex Revest Interno"
            Me.cTexRevin.Name = "cTexRevin"
            Me.cTexRevin.Visible = False
            Me.cTexRevin.Width = 40
            '
            'cRevin
            '
            Me.cRevin.HeaderText = "Revest Interno"
            Me.cRevin.Name = "cRevin"
            Me.cRevin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cRevin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cRevin.ToolTipText = "Editar Revestimento interno"
            Me.cRevin.Visible = False
            Me.cRevin.Width = 80
            '
            'cTexFitaAci
            '
            Me.cTexFitaAci.HeaderText = "Tex Fita Acima"
            Me.cTexFitaAci.Name = "cTexFitaAci"
            Me.cTexFitaAci.Visible = False
            Me.cTexFitaAci.Width = 40
            '
            'cFitaAci
            '
            Me.cFitaAci.HeaderText = "Fita Acima"
            Me.cFitaAci.Name = "cFitaAci"
            Me.cFitaAci.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cFitaAci.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cFitaAci.ToolTipText = "Editar borda acima"
            Me.cFitaAci.Visible = False
            Me.cFitaAci.Width = 80
            '
            'cTexFitaAba
            '
            Me.cTexFitaAba.HeaderText = "Tex Fita Abaixo"
            Me.cTexFitaAba.Name = "cTexFitaAba"
            Me.cTexFitaAba.Visible = False
            Me.cTexFitaAba.Width = 40
            '
            'cFitaAba
            '
            Me.cFitaAba.HeaderText = "Fita Abaixo"
            Me.cFitaAba.Name = "cFitaAba"
            Me.cFitaAba.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cFitaAba.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cFitaAba.ToolTipText = "Editar borda  abaixo"
            Me.cFitaAba.Visible = False
            Me.cFitaAba.Width = 80
            '
            'cTexFitaEsq
            '
            Me.cTexFitaEsq.HeaderText = "Tex Fita Esquerda"
            Me.cTexFitaEsq.Name = "cTexFitaEsq"
            Me.cTexFitaEsq.Visible = False
            Me.cTexFitaEsq.Width = 40
            '
            'cFitaEsq
            '
            Me.cFitaEsq.HeaderText = "Fita Esquerda"
            Me.cFitaEsq.Name = "cFitaEsq"
            Me.cFitaEsq.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cFitaEsq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cFitaEsq.ToolTipText = "Editar borda esquerda"
            Me.cFitaEsq.Visible = False
            Me.cFitaEsq.Width = 80
            '
            'cTexFitaDir
            '
            Me.cTexFitaDir.HeaderText = "Tex Fita Direita"
            Me.cTexFitaDir.Name = "cTexFitaDir"
            Me.cTexFitaDir.Visible = False
            Me.cTexFitaDir.Width = 40
            '
            'cFitaDir
            '
            Me.cFitaDir.HeaderText = "Fita Direita"
            Me.cFitaDir.Name = "cFitaDir"
            Me.cFitaDir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cFitaDir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.cFitaDir.ToolTipText = "Editar borda direita"
            Me.cFitaDir.Visible = False
            Me.cFitaDir.Width = 80
            '
            'cOutros
            '
            Me.cOutros.HeaderText = "Outros"
            Me.cOutros.Name = "cOutros"
            Me.cOutros.Visible = False
            Me.cOutros.Width = 50
            '
            'cTodos
            '
            Me.cTodos.HeaderText = "All"
            Me.cTodos.Image = My.Resources.Resources.grafico
            Me.cTodos.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
            Me.cTodos.Name = "cTodos"
            Me.cTodos.ToolTipText = "Aplicar Fitas em todos os lados"
            Me.cTodos.Width = 40
            '
            'cDelete
            '
            Me.cDelete.HeaderText = "Del"
            Me.cDelete.Image = My.Resources.Resources.redcross
            Me.cDelete.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
            Me.cDelete.Name = "cDelete"
            Me.cDelete.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.cDelete.ToolTipText = "Excluir borda selecionada"
            Me.cDelete.Width = 40
            '
            'cRota
            '
            Me.cRota.HeaderText = "Rota"
            Me.cRota.Name = "cRota"
            Me.cRota.Visible = False
            '
            'pRevBo
            '
            Me.pRevBo.HeaderText = "RevBordas"
            Me.pRevBo.Name = "pRevBo"
            Me.pRevBo.Visible = False
            '
            'Label8
            '
            Me.Label8.AutoSize = True
            Me.Label8.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label8.Location = New System.Drawing.Point(6, 54)
            Me.Label8.Name = "Label8"
            Me.Label8.Size = New System.Drawing.Size(101, 15)
            Me.Label8.TabIndex = 41
            Me.Label8.Text = "Lista de Módulos"
            '
            'Label10
            '
            Me.Label10.AutoSize = True
            Me.Label10.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label10.Location = New System.Drawing.Point(279, 54)
            Me.Label10.Name = "Label10"
            Me.Label10.Size = New System.Drawing.Size(102, 15)
            Me.Label10.TabIndex = 40
            Me.Label10.Text = "Peças do Módulo"
            '
            'Label13
            '
            Me.Label13.AutoSize = True
            Me.Label13.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label13.Location = New System.Drawing.Point(279, 12)
            Me.Label13.Name = "Label13"
            Me.Label13.Size = New System.Drawing.Size(121, 15)
            Me.Label13.TabIndex = 115
            Me.Label13.Text = "Filtrar lista de peças"
            '
            'ImageList3
            '
            Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
            Me.ImageList3.Images.SetKeyName(0, "estrutura.png")
            Me.ImageList3.Images.SetKeyName(1, "frentes.png")
            Me.ImageList3.Images.SetKeyName(2, "icon_list.png")
            '
            'ImageList2
            '
            Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
            Me.ImageList2.Images.SetKeyName(0, "icon_list.png")
            Me.ImageList2.Images.SetKeyName(1, "icon_cortes.png")
            '
            'DataGridViewImageColumn2
            '
            Me.DataGridViewImageColumn2.HeaderText = "Del"
            Me.DataGridViewImageColumn2.Image = My.Resources.Resources.redcross
            Me.DataGridViewImageColumn2.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
            Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
            Me.DataGridViewImageColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.DataGridViewImageColumn2.ToolTipText = "Aplicar Fitas em todos os lados"
            Me.DataGridViewImageColumn2.Width = 60
            '
            'DataGridViewImageColumn3
            '
            Me.DataGridViewImageColumn3.HeaderText = "All"
            Me.DataGridViewImageColumn3.Image = My.Resources.Resources.grafico
            Me.DataGridViewImageColumn3.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
            Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
            Me.DataGridViewImageColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
            Me.DataGridViewImageColumn3.ToolTipText = "Excluir borda selecionada"
            Me.DataGridViewImageColumn3.Width = 40
            '
            'btnAplicar
            '
            Me.btnAplicar.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.btnAplicar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
            Me.btnAplicar.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.btnAplicar.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
            Me.btnAplicar.Image = My.Resources.Resources.checkmark
            Me.btnAplicar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.btnAplicar.Location = New System.Drawing.Point(802, 10)
            Me.btnAplicar.Name = "btnAplicar"
            Me.btnAplicar.Size = New System.Drawing.Size(107, 40)
            Me.btnAplicar.TabIndex = 25
            Me.btnAplicar.Text = "Aplicar"
            Me.btnAplicar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.btnAplicar.UseVisualStyleBackColor = False
            '
            'btnUpdate2
            '
            Me.btnUpdate2.BackColor = System.Drawing.SystemColors.ButtonFace
            Me.btnUpdate2.FlatAppearance.BorderColor = System.Drawing.Color.Gray
            Me.btnUpdate2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.btnUpdate2.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
            Me.btnUpdate2.Image = My.Resources.Resources.update
            Me.btnUpdate2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.btnUpdate2.Location = New System.Drawing.Point(681, 10)
            Me.btnUpdate2.Name = "btnUpdate2"
            Me.btnUpdate2.Size = New System.Drawing.Size(119, 40)
            Me.btnUpdate2.TabIndex = 24
            Me.btnUpdate2.Text = "Restaurar"
            Me.btnUpdate2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.btnUpdate2.UseVisualStyleBackColor = False
            '
            'DataGridViewTextBoxColumn5
            '
            Me.DataGridViewTextBoxColumn5.HeaderText = "Esp."
            Me.DataGridViewTextBoxColumn5.MaxInputLength = 10
            Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
            Me.DataGridViewTextBoxColumn5.ReadOnly = True
            Me.DataGridViewTextBoxColumn5.Width = 40
            '
            'DataGridViewTextBoxColumn1
            '
            Me.DataGridViewTextBoxColumn1.HeaderText = "Layer"
            Me.DataGridViewTextBoxColumn1.MaxInputLength = 12
            Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
            Me.DataGridViewTextBoxColumn1.ReadOnly = True
            Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DataGridViewTextBoxColumn1.Width = 150
            '
            'ch
            '
            Me.ch.HeaderText = "ch"
            Me.ch.Name = "ch"
            Me.ch.ReadOnly = True
            '
            'rex
            '
            Me.rex.HeaderText = "rex"
            Me.rex.Name = "rex"
            Me.rex.ReadOnly = True
            '
            'rin
            '
            Me.rin.HeaderText = "rin"
            Me.rin.Name = "rin"
            Me.rin.ReadOnly = True
            '
            'f1
            '
            Me.f1.HeaderText = "bordas"
            Me.f1.Name = "f1"
            Me.f1.ReadOnly = True
            '
            'f2
            '
            Me.f2.HeaderText = "borda frontal"
            Me.f2.Name = "f2"
            Me.f2.ReadOnly = True
            '
            'f3
            '
            Me.f3.HeaderText = "..."
            Me.f3.Name = "f3"
            Me.f3.ReadOnly = True
            '
            'f4
            '
            Me.f4.HeaderText = "..."
            Me.f4.Name = "f4"
            Me.f4.ReadOnly = True
            '
            'cRevBordas
            '
            Me.cRevBordas.HeaderText = "RevBordas"
            Me.cRevBordas.Name = "cRevBordas"
            Me.cRevBordas.ReadOnly = True
            '
            'cBorda2
            '
            Me.cBorda2.HeaderText = "Borda2"
            Me.cBorda2.Name = "cBorda2"
            Me.cBorda2.ReadOnly = True
            '
            'cEdited
            '
            Me.cEdited.HeaderText = "..."
            Me.cEdited.Name = "cEdited"
            Me.cEdited.ReadOnly = True
            Me.cEdited.Visible = False
            '
            'frmLM
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.SystemColors.ControlLight
            Me.ClientSize = New System.Drawing.Size(1035, 602)
            Me.Controls.Add(Me.btnAplicar)
            Me.Controls.Add(Me.btnUpdate2)
            Me.Controls.Add(Me.Button3)
            Me.Controls.Add(Me.TabControl1)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MaximizeBox = False
            Me.Name = "frmLM"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Aplicação de Materiais para Orçamento"
            CType(Me.DtvChapasEst, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GroupBox1.ResumeLayout(False)
            Me.GroupBox1.PerformLayout()
            Me.TabControl1.ResumeLayout(False)
            Me.TabPage1.ResumeLayout(False)
            Me.TabPage1.PerformLayout()
            CType(Me.DtvEstrutura, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TabPage2.ResumeLayout(False)
            Me.TabPage2.PerformLayout()
            CType(Me.DtvChapasFre, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GroupBox3.ResumeLayout(False)
            Me.GroupBox3.PerformLayout()
            Me.GroupBox4.ResumeLayout(False)
            Me.GroupBox4.PerformLayout()
            CType(Me.pctLoading1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TabPage3.ResumeLayout(False)
            Me.GrFerragens.ResumeLayout(False)
            Me.GrFerragens.PerformLayout()
            CType(Me.pctLoading3, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GrFerr.ResumeLayout(False)
            Me.GrFerr.PerformLayout()
            CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

End Class
End Namespace
