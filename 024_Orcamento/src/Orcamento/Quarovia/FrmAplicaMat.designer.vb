Namespace Orcamento.Quarovia
Partial Class FrmAplicaMat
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAplicaMat))
        Me.btnAplicarMat = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnUpdate2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkBordas = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnBordaFront = New System.Windows.Forms.Panel()
        Me.btnDelBordaFront = New System.Windows.Forms.PictureBox()
        Me.ChkBorda2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBorda = New System.Windows.Forms.Panel()
        Me.btnDelBorda = New System.Windows.Forms.PictureBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnPlaca = New System.Windows.Forms.Panel()
        Me.btnDelChapa = New System.Windows.Forms.PictureBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnRevInt = New System.Windows.Forms.Panel()
        Me.btnDelRevin = New System.Windows.Forms.PictureBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnRevExt = New System.Windows.Forms.Panel()
        Me.btnDelRevex = New System.Windows.Forms.PictureBox()
        Me.DtvEstrutura = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ch_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rex_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rin_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.f1_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.f2_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRevBordas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBorda2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.estesdited = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ChkBordasPt = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.btnPux = New System.Windows.Forms.Panel()
        Me.btnDelPux = New System.Windows.Forms.PictureBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.btnTrav = New System.Windows.Forms.Panel()
        Me.btnDelTravess = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBordaPta = New System.Windows.Forms.Panel()
        Me.btnDelBordaPta = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnPlacaPta = New System.Windows.Forms.Panel()
        Me.btnDelPlacaPta = New System.Windows.Forms.PictureBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnRevIntPta = New System.Windows.Forms.Panel()
        Me.btnDelRevinPta = New System.Windows.Forms.PictureBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnRevExtPta = New System.Windows.Forms.Panel()
        Me.btnDelRevexPta = New System.Windows.Forms.PictureBox()
        Me.lbPorta = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DtvFrentes = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.porta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRevBordasPt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fredited = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GrFerragens = New System.Windows.Forms.GroupBox()
        Me.lbLoading3 = New System.Windows.Forms.Label()
        Me.pctLoading3 = New System.Windows.Forms.Panel()
        Me.chkPreview = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.DtvModulos = New System.Windows.Forms.DataGridView()
        Me.cCodigoMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CDescriMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDescr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtvPecas = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHandle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPreview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cChapa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRevex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRevin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFitaAci = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFitaAba = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFitaEsq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFitaDir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cOutros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.crotap = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPosX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPosY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPosZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTodos = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cRota = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.btnBordaFront.SuspendLayout()
        CType(Me.btnDelBordaFront, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.btnBorda.SuspendLayout()
        CType(Me.btnDelBorda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.btnPlaca.SuspendLayout()
        CType(Me.btnDelChapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.btnRevInt.SuspendLayout()
        CType(Me.btnDelRevin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.btnRevExt.SuspendLayout()
        CType(Me.btnDelRevex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvEstrutura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.btnPux.SuspendLayout()
        CType(Me.btnDelPux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.btnTrav.SuspendLayout()
        CType(Me.btnDelTravess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.btnBordaPta.SuspendLayout()
        CType(Me.btnDelBordaPta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.btnPlacaPta.SuspendLayout()
        CType(Me.btnDelPlacaPta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.btnRevIntPta.SuspendLayout()
        CType(Me.btnDelRevinPta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.btnRevExtPta.SuspendLayout()
        CType(Me.btnDelRevexPta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GrFerragens.SuspendLayout()
        CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnAplicarMat.Location = New System.Drawing.Point(656, 13)
        Me.btnAplicarMat.Name = "btnAplicarMat"
        Me.btnAplicarMat.Size = New System.Drawing.Size(101, 50)
        Me.btnAplicarMat.TabIndex = 0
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
        Me.btnSair.Location = New System.Drawing.Point(759, 13)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(83, 50)
        Me.btnSair.TabIndex = 2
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
        Me.btnUpdate2.Location = New System.Drawing.Point(534, 13)
        Me.btnUpdate2.Name = "btnUpdate2"
        Me.btnUpdate2.Size = New System.Drawing.Size(120, 50)
        Me.btnUpdate2.TabIndex = 24
        Me.btnUpdate2.Text = "Restaurar"
        Me.btnUpdate2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUpdate2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Lista de Elementos"
        '
        'ChkBordas
        '
        Me.ChkBordas.AutoSize = True
        Me.ChkBordas.Location = New System.Drawing.Point(274, 243)
        Me.ChkBordas.Name = "ChkBordas"
        Me.ChkBordas.Size = New System.Drawing.Size(185, 17)
        Me.ChkBordas.TabIndex = 25
        Me.ChkBordas.Text = "Aplicar o revestimento nas bordas"
        Me.ChkBordas.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.ImageList = Me.ImageList3
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(836, 546)
        Me.TabControl1.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnBordaFront)
        Me.TabPage1.Controls.Add(Me.ChkBorda2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.ChkBordas)
        Me.TabPage1.Controls.Add(Me.DtvEstrutura)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 57)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(828, 485)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Estrutura dos Móveis"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnBordaFront
        '
        Me.btnBordaFront.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnBordaFront.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnBordaFront.Controls.Add(Me.btnDelBordaFront)
        Me.btnBordaFront.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBordaFront.Location = New System.Drawing.Point(535, 153)
        Me.btnBordaFront.Name = "btnBordaFront"
        Me.btnBordaFront.Size = New System.Drawing.Size(240, 70)
        Me.btnBordaFront.TabIndex = 44
        '
        'btnDelBordaFront
        '
        Me.btnDelBordaFront.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelBordaFront.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelBordaFront.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelBordaFront.Location = New System.Drawing.Point(220, 3)
        Me.btnDelBordaFront.Name = "btnDelBordaFront"
        Me.btnDelBordaFront.Size = New System.Drawing.Size(15, 15)
        Me.btnDelBordaFront.TabIndex = 45
        Me.btnDelBordaFront.TabStop = False
        '
        'ChkBorda2
        '
        Me.ChkBorda2.Location = New System.Drawing.Point(535, 131)
        Me.ChkBorda2.Name = "ChkBorda2"
        Me.ChkBorda2.Size = New System.Drawing.Size(219, 17)
        Me.ChkBorda2.TabIndex = 111
        Me.ChkBorda2.Text = "Aplicar fita diferente nas bordas da frente"
        Me.ChkBorda2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnBorda)
        Me.GroupBox1.Location = New System.Drawing.Point(263, 131)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(266, 106)
        Me.GroupBox1.TabIndex = 109
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bordas"
        '
        'btnBorda
        '
        Me.btnBorda.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnBorda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnBorda.Controls.Add(Me.btnDelBorda)
        Me.btnBorda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBorda.Location = New System.Drawing.Point(11, 22)
        Me.btnBorda.Name = "btnBorda"
        Me.btnBorda.Size = New System.Drawing.Size(240, 70)
        Me.btnBorda.TabIndex = 44
        '
        'btnDelBorda
        '
        Me.btnDelBorda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelBorda.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelBorda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelBorda.Location = New System.Drawing.Point(220, 3)
        Me.btnDelBorda.Name = "btnDelBorda"
        Me.btnDelBorda.Size = New System.Drawing.Size(15, 15)
        Me.btnDelBorda.TabIndex = 45
        Me.btnDelBorda.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.btnPlaca)
        Me.GroupBox5.Location = New System.Drawing.Point(263, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(265, 106)
        Me.GroupBox5.TabIndex = 106
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Placa"
        '
        'btnPlaca
        '
        Me.btnPlaca.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPlaca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPlaca.Controls.Add(Me.btnDelChapa)
        Me.btnPlaca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlaca.Location = New System.Drawing.Point(11, 24)
        Me.btnPlaca.Name = "btnPlaca"
        Me.btnPlaca.Size = New System.Drawing.Size(240, 70)
        Me.btnPlaca.TabIndex = 43
        '
        'btnDelChapa
        '
        Me.btnDelChapa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelChapa.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelChapa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelChapa.Location = New System.Drawing.Point(220, 3)
        Me.btnDelChapa.Name = "btnDelChapa"
        Me.btnDelChapa.Size = New System.Drawing.Size(15, 15)
        Me.btnDelChapa.TabIndex = 44
        Me.btnDelChapa.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.btnRevInt)
        Me.GroupBox6.Location = New System.Drawing.Point(263, 264)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(266, 101)
        Me.GroupBox6.TabIndex = 107
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Revestimento Interno"
        '
        'btnRevInt
        '
        Me.btnRevInt.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevInt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevInt.Controls.Add(Me.btnDelRevin)
        Me.btnRevInt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevInt.Location = New System.Drawing.Point(11, 22)
        Me.btnRevInt.Name = "btnRevInt"
        Me.btnRevInt.Size = New System.Drawing.Size(240, 70)
        Me.btnRevInt.TabIndex = 44
        '
        'btnDelRevin
        '
        Me.btnDelRevin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelRevin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelRevin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevin.Location = New System.Drawing.Point(220, 3)
        Me.btnDelRevin.Name = "btnDelRevin"
        Me.btnDelRevin.Size = New System.Drawing.Size(15, 15)
        Me.btnDelRevin.TabIndex = 45
        Me.btnDelRevin.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.btnRevExt)
        Me.GroupBox7.Location = New System.Drawing.Point(263, 366)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(266, 101)
        Me.GroupBox7.TabIndex = 108
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Revestimento Externo"
        '
        'btnRevExt
        '
        Me.btnRevExt.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevExt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevExt.Controls.Add(Me.btnDelRevex)
        Me.btnRevExt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevExt.Location = New System.Drawing.Point(11, 22)
        Me.btnRevExt.Name = "btnRevExt"
        Me.btnRevExt.Size = New System.Drawing.Size(240, 70)
        Me.btnRevExt.TabIndex = 44
        '
        'btnDelRevex
        '
        Me.btnDelRevex.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelRevex.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelRevex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevex.Location = New System.Drawing.Point(220, 3)
        Me.btnDelRevex.Name = "btnDelRevex"
        Me.btnDelRevex.Size = New System.Drawing.Size(15, 15)
        Me.btnDelRevex.TabIndex = 45
        Me.btnDelRevex.TabStop = False
        '
        'DtvEstrutura
        '
        Me.DtvEstrutura.AllowUserToAddRows = False
        Me.DtvEstrutura.AllowUserToDeleteRows = False
        Me.DtvEstrutura.AllowUserToResizeRows = False
        Me.DtvEstrutura.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvEstrutura.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DtvEstrutura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvEstrutura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn1, Me.ch_col, Me.rex_col, Me.rin_col, Me.f1_col, Me.f2_col, Me.cRevBordas, Me.cBorda2, Me.estesdited})
        Me.DtvEstrutura.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvEstrutura.Location = New System.Drawing.Point(9, 19)
        Me.DtvEstrutura.MultiSelect = False
        Me.DtvEstrutura.Name = "DtvEstrutura"
        Me.DtvEstrutura.ReadOnly = True
        Me.DtvEstrutura.RowHeadersWidth = 5
        Me.DtvEstrutura.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvEstrutura.RowTemplate.Height = 20
        Me.DtvEstrutura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvEstrutura.Size = New System.Drawing.Size(248, 448)
        Me.DtvEstrutura.TabIndex = 26
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Esp."
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Layer"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 12
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'ch_col
        '
        Me.ch_col.HeaderText = "ch"
        Me.ch_col.Name = "ch_col"
        Me.ch_col.ReadOnly = True
        Me.ch_col.Visible = False
        '
        'rex_col
        '
        Me.rex_col.HeaderText = "rex"
        Me.rex_col.Name = "rex_col"
        Me.rex_col.ReadOnly = True
        Me.rex_col.Visible = False
        '
        'rin_col
        '
        Me.rin_col.HeaderText = "rin"
        Me.rin_col.Name = "rin_col"
        Me.rin_col.ReadOnly = True
        Me.rin_col.Visible = False
        '
        'f1_col
        '
        Me.f1_col.HeaderText = "f1"
        Me.f1_col.Name = "f1_col"
        Me.f1_col.ReadOnly = True
        Me.f1_col.Visible = False
        '
        'f2_col
        '
        Me.f2_col.HeaderText = "f2"
        Me.f2_col.Name = "f2_col"
        Me.f2_col.ReadOnly = True
        Me.f2_col.Visible = False
        '
        'cRevBordas
        '
        Me.cRevBordas.HeaderText = "RevBordas"
        Me.cRevBordas.Name = "cRevBordas"
        Me.cRevBordas.ReadOnly = True
        Me.cRevBordas.Visible = False
        '
        'cBorda2
        '
        Me.cBorda2.HeaderText = "Borda2"
        Me.cBorda2.Name = "cBorda2"
        Me.cBorda2.ReadOnly = True
        Me.cBorda2.Visible = False
        '
        'estesdited
        '
        Me.estesdited.HeaderText = "..."
        Me.estesdited.Name = "estesdited"
        Me.estesdited.ReadOnly = True
        Me.estesdited.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ChkBordasPt)
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.lbPorta)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.DtvFrentes)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 57)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(828, 485)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Portas/Gavetas"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ChkBordasPt
        '
        Me.ChkBordasPt.AutoSize = True
        Me.ChkBordasPt.Location = New System.Drawing.Point(547, 229)
        Me.ChkBordasPt.Name = "ChkBordasPt"
        Me.ChkBordasPt.Size = New System.Drawing.Size(185, 17)
        Me.ChkBordasPt.TabIndex = 117
        Me.ChkBordasPt.Text = "Aplicar o revestimento nas bordas"
        Me.ChkBordasPt.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox11.Controls.Add(Me.btnPux)
        Me.GroupBox11.Location = New System.Drawing.Point(263, 355)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(267, 99)
        Me.GroupBox11.TabIndex = 116
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Puxador"
        Me.GroupBox11.Visible = False
        '
        'btnPux
        '
        Me.btnPux.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPux.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPux.Controls.Add(Me.btnDelPux)
        Me.btnPux.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPux.Location = New System.Drawing.Point(11, 22)
        Me.btnPux.Name = "btnPux"
        Me.btnPux.Size = New System.Drawing.Size(240, 70)
        Me.btnPux.TabIndex = 44
        '
        'btnDelPux
        '
        Me.btnDelPux.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelPux.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelPux.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelPux.Location = New System.Drawing.Point(220, 3)
        Me.btnDelPux.Name = "btnDelPux"
        Me.btnDelPux.Size = New System.Drawing.Size(15, 15)
        Me.btnDelPux.TabIndex = 45
        Me.btnDelPux.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox10.Controls.Add(Me.btnTrav)
        Me.GroupBox10.Location = New System.Drawing.Point(263, 250)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(267, 99)
        Me.GroupBox10.TabIndex = 115
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Travessas"
        Me.GroupBox10.Visible = False
        '
        'btnTrav
        '
        Me.btnTrav.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnTrav.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnTrav.Controls.Add(Me.btnDelTravess)
        Me.btnTrav.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTrav.Location = New System.Drawing.Point(11, 22)
        Me.btnTrav.Name = "btnTrav"
        Me.btnTrav.Size = New System.Drawing.Size(240, 70)
        Me.btnTrav.TabIndex = 44
        '
        'btnDelTravess
        '
        Me.btnDelTravess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelTravess.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelTravess.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelTravess.Location = New System.Drawing.Point(220, 3)
        Me.btnDelTravess.Name = "btnDelTravess"
        Me.btnDelTravess.Size = New System.Drawing.Size(15, 15)
        Me.btnDelTravess.TabIndex = 45
        Me.btnDelTravess.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btnBordaPta)
        Me.GroupBox3.Location = New System.Drawing.Point(263, 131)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(267, 106)
        Me.GroupBox3.TabIndex = 114
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bordas"
        '
        'btnBordaPta
        '
        Me.btnBordaPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnBordaPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnBordaPta.Controls.Add(Me.btnDelBordaPta)
        Me.btnBordaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBordaPta.Location = New System.Drawing.Point(11, 22)
        Me.btnBordaPta.Name = "btnBordaPta"
        Me.btnBordaPta.Size = New System.Drawing.Size(240, 70)
        Me.btnBordaPta.TabIndex = 44
        '
        'btnDelBordaPta
        '
        Me.btnDelBordaPta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelBordaPta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelBordaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelBordaPta.Location = New System.Drawing.Point(220, 3)
        Me.btnDelBordaPta.Name = "btnDelBordaPta"
        Me.btnDelBordaPta.Size = New System.Drawing.Size(15, 15)
        Me.btnDelBordaPta.TabIndex = 45
        Me.btnDelBordaPta.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.btnPlacaPta)
        Me.GroupBox4.Location = New System.Drawing.Point(263, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(267, 106)
        Me.GroupBox4.TabIndex = 111
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Placa/Vidro"
        '
        'btnPlacaPta
        '
        Me.btnPlacaPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPlacaPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPlacaPta.Controls.Add(Me.btnDelPlacaPta)
        Me.btnPlacaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlacaPta.Location = New System.Drawing.Point(11, 24)
        Me.btnPlacaPta.Name = "btnPlacaPta"
        Me.btnPlacaPta.Size = New System.Drawing.Size(240, 70)
        Me.btnPlacaPta.TabIndex = 43
        '
        'btnDelPlacaPta
        '
        Me.btnDelPlacaPta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelPlacaPta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelPlacaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelPlacaPta.Location = New System.Drawing.Point(220, 3)
        Me.btnDelPlacaPta.Name = "btnDelPlacaPta"
        Me.btnDelPlacaPta.Size = New System.Drawing.Size(15, 15)
        Me.btnDelPlacaPta.TabIndex = 44
        Me.btnDelPlacaPta.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.btnRevIntPta)
        Me.GroupBox8.Location = New System.Drawing.Point(536, 355)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(265, 99)
        Me.GroupBox8.TabIndex = 112
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Revestimento Interno"
        '
        'btnRevIntPta
        '
        Me.btnRevIntPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevIntPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevIntPta.Controls.Add(Me.btnDelRevinPta)
        Me.btnRevIntPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevIntPta.Location = New System.Drawing.Point(11, 22)
        Me.btnRevIntPta.Name = "btnRevIntPta"
        Me.btnRevIntPta.Size = New System.Drawing.Size(240, 70)
        Me.btnRevIntPta.TabIndex = 44
        '
        'btnDelRevinPta
        '
        Me.btnDelRevinPta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelRevinPta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelRevinPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevinPta.Location = New System.Drawing.Point(220, 3)
        Me.btnDelRevinPta.Name = "btnDelRevinPta"
        Me.btnDelRevinPta.Size = New System.Drawing.Size(15, 15)
        Me.btnDelRevinPta.TabIndex = 45
        Me.btnDelRevinPta.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.btnRevExtPta)
        Me.GroupBox9.Location = New System.Drawing.Point(536, 250)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(265, 99)
        Me.GroupBox9.TabIndex = 113
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Revestimento Externo"
        '
        'btnRevExtPta
        '
        Me.btnRevExtPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevExtPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevExtPta.Controls.Add(Me.btnDelRevexPta)
        Me.btnRevExtPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevExtPta.Location = New System.Drawing.Point(11, 22)
        Me.btnRevExtPta.Name = "btnRevExtPta"
        Me.btnRevExtPta.Size = New System.Drawing.Size(240, 70)
        Me.btnRevExtPta.TabIndex = 44
        '
        'btnDelRevexPta
        '
        Me.btnDelRevexPta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelRevexPta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelRevexPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevexPta.Location = New System.Drawing.Point(220, 3)
        Me.btnDelRevexPta.Name = "btnDelRevexPta"
        Me.btnDelRevexPta.Size = New System.Drawing.Size(15, 15)
        Me.btnDelRevexPta.TabIndex = 45
        Me.btnDelRevexPta.TabStop = False
        '
        'lbPorta
        '
        Me.lbPorta.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbPorta.Location = New System.Drawing.Point(640, 187)
        Me.lbPorta.Name = "lbPorta"
        Me.lbPorta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbPorta.Size = New System.Drawing.Size(161, 19)
        Me.lbPorta.TabIndex = 40
        Me.lbPorta.Text = "..."
        Me.lbPorta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(547, 187)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Modelo da porta:"
        '
        'DtvFrentes
        '
        Me.DtvFrentes.AllowUserToAddRows = False
        Me.DtvFrentes.AllowUserToDeleteRows = False
        Me.DtvFrentes.AllowUserToResizeRows = False
        Me.DtvFrentes.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvFrentes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DtvFrentes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvFrentes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.porta, Me.cRevBordasPt, Me.fredited})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvFrentes.DefaultCellStyle = DataGridViewCellStyle1
        Me.DtvFrentes.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvFrentes.Location = New System.Drawing.Point(9, 19)
        Me.DtvFrentes.MultiSelect = False
        Me.DtvFrentes.Name = "DtvFrentes"
        Me.DtvFrentes.ReadOnly = True
        Me.DtvFrentes.RowHeadersWidth = 5
        Me.DtvFrentes.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvFrentes.RowTemplate.Height = 20
        Me.DtvFrentes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvFrentes.Size = New System.Drawing.Size(248, 435)
        Me.DtvFrentes.TabIndex = 38
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Esp."
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "Layer"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 12
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "ch"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "rex"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "rin"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "f1"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "travessa"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "pux"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'porta
        '
        Me.porta.HeaderText = "porta"
        Me.porta.Name = "porta"
        Me.porta.ReadOnly = True
        Me.porta.Visible = False
        '
        'cRevBordasPt
        '
        Me.cRevBordasPt.HeaderText = "RevBordasPt"
        Me.cRevBordasPt.Name = "cRevBordasPt"
        Me.cRevBordasPt.ReadOnly = True
        Me.cRevBordasPt.Visible = False
        '
        'fredited
        '
        Me.fredited.HeaderText = "..."
        Me.fredited.Name = "fredited"
        Me.fredited.ReadOnly = True
        Me.fredited.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Lista de Elementos"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(624, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(177, 165)
        Me.Panel2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Panel2.TabIndex = 31
        Me.Panel2.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GrFerragens)
        Me.TabPage3.ImageIndex = 2
        Me.TabPage3.Location = New System.Drawing.Point(4, 57)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(828, 485)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Lista de Peças"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GrFerragens
        '
        Me.GrFerragens.Controls.Add(Me.lbLoading3)
        Me.GrFerragens.Controls.Add(Me.pctLoading3)
        Me.GrFerragens.Controls.Add(Me.chkPreview)
        Me.GrFerragens.Controls.Add(Me.TextBox3)
        Me.GrFerragens.Controls.Add(Me.DtvModulos)
        Me.GrFerragens.Controls.Add(Me.DtvPecas)
        Me.GrFerragens.Controls.Add(Me.Label8)
        Me.GrFerragens.Controls.Add(Me.Label10)
        Me.GrFerragens.Controls.Add(Me.Label13)
        Me.GrFerragens.Location = New System.Drawing.Point(6, 0)
        Me.GrFerragens.Name = "GrFerragens"
        Me.GrFerragens.Size = New System.Drawing.Size(813, 479)
        Me.GrFerragens.TabIndex = 43
        Me.GrFerragens.TabStop = False
        Me.GrFerragens.Text = "..."
        '
        'lbLoading3
        '
        Me.lbLoading3.AutoSize = True
        Me.lbLoading3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lbLoading3.Location = New System.Drawing.Point(489, 294)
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
        Me.pctLoading3.Location = New System.Drawing.Point(492, 223)
        Me.pctLoading3.Name = "pctLoading3"
        Me.pctLoading3.Size = New System.Drawing.Size(72, 68)
        Me.pctLoading3.TabIndex = 117
        Me.pctLoading3.Visible = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(9, 21)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 119
        Me.chkPreview.Text = "Visualizar peças no projeto"
        Me.chkPreview.UseVisualStyleBackColor = True
        Me.chkPreview.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Location = New System.Drawing.Point(384, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(138, 20)
        Me.TextBox3.TabIndex = 114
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
        Me.DtvModulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cCodigoMod, Me.CDescriMod, Me.cDescr, Me.colTipo})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvModulos.DefaultCellStyle = DataGridViewCellStyle2
        Me.DtvModulos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvModulos.Location = New System.Drawing.Point(9, 72)
        Me.DtvModulos.MultiSelect = False
        Me.DtvModulos.Name = "DtvModulos"
        Me.DtvModulos.RowHeadersWidth = 5
        Me.DtvModulos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvModulos.RowTemplate.Height = 28
        Me.DtvModulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvModulos.Size = New System.Drawing.Size(233, 389)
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
        Me.CDescriMod.HeaderText = "Descrição"
        Me.CDescriMod.Name = "CDescriMod"
        Me.CDescriMod.ReadOnly = True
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
        'colTipo
        '
        Me.colTipo.HeaderText = "Tipo"
        Me.colTipo.Name = "colTipo"
        '
        'DtvPecas
        '
        Me.DtvPecas.AllowUserToAddRows = False
        Me.DtvPecas.AllowUserToDeleteRows = False
        Me.DtvPecas.AllowUserToResizeRows = False
        Me.DtvPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DtvPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.cHandle, Me.cPreview, Me.cChapa, Me.cRevex, Me.cRevin, Me.cFitaAci, Me.cFitaAba, Me.cFitaEsq, Me.cFitaDir, Me.cOutros, Me.crotap, Me.cTipop, Me.cPosX, Me.cPosY, Me.cPosZ, Me.cTodos, Me.cRota})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.DefaultCellStyle = DataGridViewCellStyle3
        Me.DtvPecas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvPecas.Location = New System.Drawing.Point(248, 72)
        Me.DtvPecas.MultiSelect = False
        Me.DtvPecas.Name = "DtvPecas"
        Me.DtvPecas.ReadOnly = True
        Me.DtvPecas.RowHeadersWidth = 10
        Me.DtvPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.RowTemplate.Height = 30
        Me.DtvPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvPecas.ShowCellErrors = False
        Me.DtvPecas.ShowCellToolTips = False
        Me.DtvPecas.ShowEditingIcon = False
        Me.DtvPecas.ShowRowErrors = False
        Me.DtvPecas.Size = New System.Drawing.Size(562, 389)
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
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridViewTextBoxColumn37.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn37.HeaderText = "Nome peça"
        Me.DataGridViewTextBoxColumn37.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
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
        Me.DataGridViewTextBoxColumn40.Width = 60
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
        Me.cPreview.HeaderText = "..."
        Me.cPreview.Name = "cPreview"
        Me.cPreview.ReadOnly = True
        Me.cPreview.Width = 35
        '
        'cChapa
        '
        Me.cChapa.HeaderText = "Chapa"
        Me.cChapa.Name = "cChapa"
        Me.cChapa.ReadOnly = True
        Me.cChapa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cChapa.ToolTipText = "Editar placa utilizada"
        Me.cChapa.Visible = False
        Me.cChapa.Width = 80
        '
        'cRevex
        '
        Me.cRevex.HeaderText = "Revest Externo"
        Me.cRevex.Name = "cRevex"
        Me.cRevex.ReadOnly = True
        Me.cRevex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRevex.ToolTipText = "Editar Revestimento externo"
        Me.cRevex.Visible = False
        Me.cRevex.Width = 80
        '
        'cRevin
        '
        Me.cRevin.HeaderText = "Revest Interno"
        Me.cRevin.Name = "cRevin"
        Me.cRevin.ReadOnly = True
        Me.cRevin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRevin.ToolTipText = "Editar Revestimento interno"
        Me.cRevin.Visible = False
        Me.cRevin.Width = 80
        '
        'cFitaAci
        '
        Me.cFitaAci.HeaderText = "Fita Acima"
        Me.cFitaAci.Name = "cFitaAci"
        Me.cFitaAci.ReadOnly = True
        Me.cFitaAci.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaAci.ToolTipText = "Editar borda acima"
        Me.cFitaAci.Visible = False
        Me.cFitaAci.Width = 80
        '
        'cFitaAba
        '
        Me.cFitaAba.HeaderText = "Fita Abaixo"
        Me.cFitaAba.Name = "cFitaAba"
        Me.cFitaAba.ReadOnly = True
        Me.cFitaAba.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaAba.ToolTipText = "Editar borda  abaixo"
        Me.cFitaAba.Visible = False
        Me.cFitaAba.Width = 80
        '
        'cFitaEsq
        '
        Me.cFitaEsq.HeaderText = "Fita Esquerda"
        Me.cFitaEsq.Name = "cFitaEsq"
        Me.cFitaEsq.ReadOnly = True
        Me.cFitaEsq.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaEsq.ToolTipText = "Editar borda esquerda"
        Me.cFitaEsq.Visible = False
        Me.cFitaEsq.Width = 80
        '
        'cFitaDir
        '
        Me.cFitaDir.HeaderText = "Fita Direita"
        Me.cFitaDir.Name = "cFitaDir"
        Me.cFitaDir.ReadOnly = True
        Me.cFitaDir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaDir.ToolTipText = "Editar borda direita"
        Me.cFitaDir.Visible = False
        Me.cFitaDir.Width = 80
        '
        'cOutros
        '
        Me.cOutros.HeaderText = "Outros"
        Me.cOutros.Name = "cOutros"
        Me.cOutros.ReadOnly = True
        Me.cOutros.Visible = False
        Me.cOutros.Width = 50
        '
        'crotap
        '
        Me.crotap.HeaderText = "Rota"
        Me.crotap.Name = "crotap"
        Me.crotap.ReadOnly = True
        Me.crotap.Visible = False
        Me.crotap.Width = 60
        '
        'cTipop
        '
        Me.cTipop.HeaderText = "Tipo"
        Me.cTipop.Name = "cTipop"
        Me.cTipop.ReadOnly = True
        Me.cTipop.Visible = False
        Me.cTipop.Width = 60
        '
        'cPosX
        '
        Me.cPosX.HeaderText = "PosX"
        Me.cPosX.Name = "cPosX"
        Me.cPosX.ReadOnly = True
        Me.cPosX.Visible = False
        Me.cPosX.Width = 80
        '
        'cPosY
        '
        Me.cPosY.HeaderText = "PosY"
        Me.cPosY.Name = "cPosY"
        Me.cPosY.ReadOnly = True
        Me.cPosY.Visible = False
        Me.cPosY.Width = 80
        '
        'cPosZ
        '
        Me.cPosZ.HeaderText = "PosZ"
        Me.cPosZ.Name = "cPosZ"
        Me.cPosZ.ReadOnly = True
        Me.cPosZ.Visible = False
        Me.cPosZ.Width = 80
        '
        'cTodos
        '
        Me.cTodos.HeaderText = "Edit"
        Me.cTodos.Name = "cTodos"
        Me.cTodos.ReadOnly = True
        Me.cTodos.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cTodos.Text = "Edit"
        Me.cTodos.ToolTipText = "Editar Materiais da peça"
        Me.cTodos.Width = 30
        '
        'cRota
        '
        Me.cRota.HeaderText = "Rota"
        Me.cRota.Name = "cRota"
        Me.cRota.ReadOnly = True
        Me.cRota.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRota.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cRota.Text = "Rota"
        Me.cRota.ToolTipText = "Rotacionar Veio da peça"
        Me.cRota.Width = 30
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 15)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Lista de Módulos"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(245, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 15)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Peças do Módulo"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(245, 21)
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
        Me.DataGridViewImageColumn2.Width = 60
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = "All"
        Me.DataGridViewImageColumn3.Image = My.Resources.Resources.grafico
        Me.DataGridViewImageColumn3.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.Width = 40
        '
        'FrmAplicaMat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(859, 570)
        Me.Controls.Add(Me.btnAplicarMat)
        Me.Controls.Add(Me.btnUpdate2)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAplicaMat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aplicação de Materiais para Orçamento"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.btnBordaFront.ResumeLayout(False)
        CType(Me.btnDelBordaFront, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.btnBorda.ResumeLayout(False)
        CType(Me.btnDelBorda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.btnPlaca.ResumeLayout(False)
        CType(Me.btnDelChapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.btnRevInt.ResumeLayout(False)
        CType(Me.btnDelRevin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.btnRevExt.ResumeLayout(False)
        CType(Me.btnDelRevex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvEstrutura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.btnPux.ResumeLayout(False)
        CType(Me.btnDelPux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.btnTrav.ResumeLayout(False)
        CType(Me.btnDelTravess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.btnBordaPta.ResumeLayout(False)
        CType(Me.btnDelBordaPta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.btnPlacaPta.ResumeLayout(False)
        CType(Me.btnDelPlacaPta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.btnRevIntPta.ResumeLayout(False)
        CType(Me.btnDelRevinPta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.btnRevExtPta.ResumeLayout(False)
        CType(Me.btnDelRevexPta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GrFerragens.ResumeLayout(False)
        Me.GrFerragens.PerformLayout()
        CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
