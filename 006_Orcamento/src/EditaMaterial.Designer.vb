Partial Class EditaMaterial
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditaMaterial))
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescriPeca = New System.Windows.Forms.TextBox()
        Me.txtCodigoPeca = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEspessura = New System.Windows.Forms.TextBox()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnAltera = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CbTabelas = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDeleteFita = New System.Windows.Forms.Button()
        Me.btnAddFita = New System.Windows.Forms.Button()
        Me.CbFitas = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LbFitaSel = New System.Windows.Forms.Label()
        Me.txtFitaSel = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnDelChapa = New System.Windows.Forms.Button()
        Me.btnPlaca = New System.Windows.Forms.PictureBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnDelRevin = New System.Windows.Forms.Button()
        Me.btnRevInt = New System.Windows.Forms.PictureBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnDelRevex = New System.Windows.Forms.Button()
        Me.btnRevExt = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GrPreview = New System.Windows.Forms.GroupBox()
        Me.DtvOutros = New System.Windows.Forms.DataGridView()
        Me.Codigo = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoFix = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Dist1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dist2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dist3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvLado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cDiam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cProf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddOutros = New System.Windows.Forms.Button()
        Me.btnDelOutros = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.btnPlaca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.btnRevInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.btnRevExt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTipo
        '
        Me.txtTipo.BackColor = System.Drawing.Color.White
        Me.txtTipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipo.Location = New System.Drawing.Point(454, 22)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.ReadOnly = True
        Me.txtTipo.Size = New System.Drawing.Size(64, 22)
        Me.txtTipo.TabIndex = 56
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(362, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Tipo de Móvel"
        '
        'txtDescriPeca
        '
        Me.txtDescriPeca.BackColor = System.Drawing.Color.White
        Me.txtDescriPeca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescriPeca.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriPeca.Location = New System.Drawing.Point(142, 88)
        Me.txtDescriPeca.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescriPeca.Name = "txtDescriPeca"
        Me.txtDescriPeca.Size = New System.Drawing.Size(246, 22)
        Me.txtDescriPeca.TabIndex = 52
        '
        'txtCodigoPeca
        '
        Me.txtCodigoPeca.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoPeca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigoPeca.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoPeca.Location = New System.Drawing.Point(142, 55)
        Me.txtCodigoPeca.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCodigoPeca.Name = "txtCodigoPeca"
        Me.txtCodigoPeca.ReadOnly = True
        Me.txtCodigoPeca.Size = New System.Drawing.Size(186, 22)
        Me.txtCodigoPeca.TabIndex = 51
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(353, 56)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 16)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Espessura Peça"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(21, 89)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Descrição da peça"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 25)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Nome da Tabela"
        '
        'txtEspessura
        '
        Me.txtEspessura.BackColor = System.Drawing.Color.White
        Me.txtEspessura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEspessura.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspessura.Location = New System.Drawing.Point(454, 55)
        Me.txtEspessura.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEspessura.Name = "txtEspessura"
        Me.txtEspessura.ReadOnly = True
        Me.txtEspessura.Size = New System.Drawing.Size(64, 22)
        Me.txtEspessura.TabIndex = 57
        Me.txtEspessura.Visible = False
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(990, 22)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(74, 50)
        Me.btnSair.TabIndex = 78
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'btnAltera
        '
        Me.btnAltera.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAltera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltera.Location = New System.Drawing.Point(841, 22)
        Me.btnAltera.Name = "btnAltera"
        Me.btnAltera.Size = New System.Drawing.Size(143, 50)
        Me.btnAltera.TabIndex = 79
        Me.btnAltera.Text = "Salvar Alterações"
        Me.btnAltera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltera.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnAltera)
        Me.GroupBox1.Controls.Add(Me.btnSair)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CbTabelas)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCodigoPeca)
        Me.GroupBox1.Controls.Add(Me.txtDescriPeca)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtTipo)
        Me.GroupBox1.Controls.Add(Me.txtEspessura)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1078, 122)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados da Peça"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(21, 56)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Codigo da peça"
        '
        'CbTabelas
        '
        Me.CbTabelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTabelas.FormattingEnabled = True
        Me.CbTabelas.Location = New System.Drawing.Point(142, 22)
        Me.CbTabelas.Name = "CbTabelas"
        Me.CbTabelas.Size = New System.Drawing.Size(186, 24)
        Me.CbTabelas.TabIndex = 58
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(11, 140)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1078, 438)
        Me.TabControl1.TabIndex = 102
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 37)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1070, 397)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Materiais"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.Panel1)
        Me.GroupBox8.Controls.Add(Me.btnDeleteFita)
        Me.GroupBox8.Controls.Add(Me.btnAddFita)
        Me.GroupBox8.Controls.Add(Me.CbFitas)
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.LbFitaSel)
        Me.GroupBox8.Controls.Add(Me.txtFitaSel)
        Me.GroupBox8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(419, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(545, 316)
        Me.GroupBox8.TabIndex = 106
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Fitas de Bordas"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(315, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(187, 50)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Clique nos lados do retangulo para aplicar a fita"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(20, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(289, 224)
        Me.Panel1.TabIndex = 19
        '
        'btnDeleteFita
        '
        Me.btnDeleteFita.Location = New System.Drawing.Point(70, 22)
        Me.btnDeleteFita.Name = "btnDeleteFita"
        Me.btnDeleteFita.Size = New System.Drawing.Size(44, 38)
        Me.btnDeleteFita.TabIndex = 16
        Me.btnDeleteFita.UseVisualStyleBackColor = True
        '
        'btnAddFita
        '
        Me.btnAddFita.Location = New System.Drawing.Point(20, 22)
        Me.btnAddFita.Name = "btnAddFita"
        Me.btnAddFita.Size = New System.Drawing.Size(44, 38)
        Me.btnAddFita.TabIndex = 15
        Me.btnAddFita.UseVisualStyleBackColor = True
        '
        'CbFitas
        '
        Me.CbFitas.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.CbFitas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbFitas.FormattingEnabled = True
        Me.CbFitas.Location = New System.Drawing.Point(123, 35)
        Me.CbFitas.Name = "CbFitas"
        Me.CbFitas.Size = New System.Drawing.Size(186, 24)
        Me.CbFitas.TabIndex = 13
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(120, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(143, 16)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Fita de borda para aplicação"
        '
        'LbFitaSel
        '
        Me.LbFitaSel.AutoSize = True
        Me.LbFitaSel.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbFitaSel.Location = New System.Drawing.Point(17, 63)
        Me.LbFitaSel.Name = "LbFitaSel"
        Me.LbFitaSel.Size = New System.Drawing.Size(67, 16)
        Me.LbFitaSel.TabIndex = 17
        Me.LbFitaSel.Text = "Descrição: "
        '
        'txtFitaSel
        '
        Me.txtFitaSel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFitaSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFitaSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFitaSel.Location = New System.Drawing.Point(90, 66)
        Me.txtFitaSel.Name = "txtFitaSel"
        Me.txtFitaSel.ReadOnly = True
        Me.txtFitaSel.Size = New System.Drawing.Size(200, 13)
        Me.txtFitaSel.TabIndex = 18
        Me.txtFitaSel.WordWrap = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.btnDelChapa)
        Me.GroupBox5.Controls.Add(Me.btnPlaca)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(407, 106)
        Me.GroupBox5.TabIndex = 103
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Placa/Vidro"
        '
        'btnDelChapa
        '
        Me.btnDelChapa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelChapa.FlatAppearance.BorderSize = 0
        Me.btnDelChapa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelChapa.Location = New System.Drawing.Point(364, 28)
        Me.btnDelChapa.Name = "btnDelChapa"
        Me.btnDelChapa.Size = New System.Drawing.Size(20, 20)
        Me.btnDelChapa.TabIndex = 44
        Me.btnDelChapa.UseVisualStyleBackColor = True
        '
        'btnPlaca
        '
        Me.btnPlaca.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPlaca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPlaca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlaca.Location = New System.Drawing.Point(11, 24)
        Me.btnPlaca.Name = "btnPlaca"
        Me.btnPlaca.Size = New System.Drawing.Size(377, 70)
        Me.btnPlaca.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnPlaca.TabIndex = 43
        Me.btnPlaca.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.btnDelRevin)
        Me.GroupBox6.Controls.Add(Me.btnRevInt)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 223)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(407, 99)
        Me.GroupBox6.TabIndex = 104
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Revestimento Interno"
        '
        'btnDelRevin
        '
        Me.btnDelRevin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevin.FlatAppearance.BorderSize = 0
        Me.btnDelRevin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelRevin.Location = New System.Drawing.Point(364, 27)
        Me.btnDelRevin.Name = "btnDelRevin"
        Me.btnDelRevin.Size = New System.Drawing.Size(20, 20)
        Me.btnDelRevin.TabIndex = 45
        Me.btnDelRevin.UseVisualStyleBackColor = True
        '
        'btnRevInt
        '
        Me.btnRevInt.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevInt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevInt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevInt.Location = New System.Drawing.Point(11, 22)
        Me.btnRevInt.Name = "btnRevInt"
        Me.btnRevInt.Size = New System.Drawing.Size(377, 70)
        Me.btnRevInt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnRevInt.TabIndex = 44
        Me.btnRevInt.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.btnDelRevex)
        Me.GroupBox7.Controls.Add(Me.btnRevExt)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 118)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(407, 99)
        Me.GroupBox7.TabIndex = 105
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Revestimento Externo"
        '
        'btnDelRevex
        '
        Me.btnDelRevex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelRevex.FlatAppearance.BorderSize = 0
        Me.btnDelRevex.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelRevex.Location = New System.Drawing.Point(364, 27)
        Me.btnDelRevex.Name = "btnDelRevex"
        Me.btnDelRevex.Size = New System.Drawing.Size(20, 20)
        Me.btnDelRevex.TabIndex = 45
        Me.btnDelRevex.UseVisualStyleBackColor = True
        '
        'btnRevExt
        '
        Me.btnRevExt.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRevExt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnRevExt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRevExt.Location = New System.Drawing.Point(11, 22)
        Me.btnRevExt.Name = "btnRevExt"
        Me.btnRevExt.Size = New System.Drawing.Size(377, 70)
        Me.btnRevExt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnRevExt.TabIndex = 44
        Me.btnRevExt.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 37)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1070, 397)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ferragens"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GrPreview)
        Me.GroupBox2.Controls.Add(Me.DtvOutros)
        Me.GroupBox2.Controls.Add(Me.btnAddOutros)
        Me.GroupBox2.Controls.Add(Me.btnDelOutros)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1058, 385)
        Me.GroupBox2.TabIndex = 101
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ferragens/Fixação"
        '
        'GrPreview
        '
        Me.GrPreview.Location = New System.Drawing.Point(705, 96)
        Me.GrPreview.Name = "GrPreview"
        Me.GrPreview.Size = New System.Drawing.Size(347, 276)
        Me.GrPreview.TabIndex = 99
        Me.GrPreview.TabStop = False
        Me.GrPreview.Text = "Preview"
        '
        'DtvOutros
        '
        Me.DtvOutros.AllowUserToAddRows = False
        Me.DtvOutros.AllowUserToDeleteRows = False
        Me.DtvOutros.AllowUserToResizeColumns = False
        Me.DtvOutros.AllowUserToResizeRows = False
        Me.DtvOutros.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvOutros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DtvOutros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvOutros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codigo, Me.Descricao, Me.Valor, Me.Quantidade, Me.TipoFix, Me.Dist1, Me.Dist2, Me.Dist3, Me.InvLado, Me.cDiam, Me.cProf})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvOutros.DefaultCellStyle = DataGridViewCellStyle4
        Me.DtvOutros.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DtvOutros.Location = New System.Drawing.Point(6, 212)
        Me.DtvOutros.Name = "DtvOutros"
        Me.DtvOutros.RowHeadersWidth = 10
        Me.DtvOutros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtvOutros.RowTemplate.Height = 28
        Me.DtvOutros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvOutros.ShowCellErrors = False
        Me.DtvOutros.ShowCellToolTips = False
        Me.DtvOutros.ShowEditingIcon = False
        Me.DtvOutros.ShowRowErrors = False
        Me.DtvOutros.Size = New System.Drawing.Size(693, 160)
        Me.DtvOutros.TabIndex = 92
        '
        'Codigo
        '
        Me.Codigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Codigo.DataPropertyName = "Codigo"
        Me.Codigo.HeaderText = "Código"
        Me.Codigo.MinimumWidth = 60
        Me.Codigo.Name = "Codigo"
        Me.Codigo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Codigo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Descricao
        '
        Me.Descricao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Descricao.DataPropertyName = "Descricao"
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.MinimumWidth = 2
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        Me.Descricao.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Descricao.Visible = False
        '
        'Valor
        '
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        Me.Valor.ReadOnly = True
        Me.Valor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Valor.Visible = False
        Me.Valor.Width = 70
        '
        'Quantidade
        '
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = "0"
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle5
        Me.Quantidade.HeaderText = "Quant."
        Me.Quantidade.MinimumWidth = 70
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Quantidade.Width = 70
        '
        'TipoFix
        '
        Me.TipoFix.HeaderText = "Tipo de Fixação"
        Me.TipoFix.Items.AddRange(New Object() {"NENHUM", "SOMENTE DIREITA", "SOMENTE ESQUERDA", "DIREITA E ESQUERDA", "SOMENTE ACIMA", "SOMENTE ABAIXO", "ACIMA E ABAIXO", "FACE X", "FACE X ESPELHADA", "FACE Y", "FACE Y ESPELHADA"})
        Me.TipoFix.Name = "TipoFix"
        Me.TipoFix.Width = 150
        '
        'Dist1
        '
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist1.DefaultCellStyle = DataGridViewCellStyle6
        Me.Dist1.HeaderText = "Dist. 1"
        Me.Dist1.Name = "Dist1"
        Me.Dist1.Width = 60
        '
        'Dist2
        '
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist2.DefaultCellStyle = DataGridViewCellStyle8
        Me.Dist2.HeaderText = "Dist. 2"
        Me.Dist2.Name = "Dist2"
        Me.Dist2.Width = 60
        '
        'Dist3
        '
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist3.DefaultCellStyle = DataGridViewCellStyle12
        Me.Dist3.HeaderText = "Dist. 3"
        Me.Dist3.Name = "Dist3"
        Me.Dist3.Width = 60
        '
        'InvLado
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = "0"
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Maroon
        Me.InvLado.DefaultCellStyle = DataGridViewCellStyle7
        Me.InvLado.FalseValue = "0"
        Me.InvLado.HeaderText = "Invert."
        Me.InvLado.IndeterminateValue = "0"
        Me.InvLado.Name = "InvLado"
        Me.InvLado.TrueValue = "1"
        Me.InvLado.Width = 50
        '
        'cDiam
        '
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Maroon
        Me.cDiam.DefaultCellStyle = DataGridViewCellStyle9
        Me.cDiam.HeaderText = "Diam."
        Me.cDiam.Name = "cDiam"
        Me.cDiam.Width = 50
        '
        'cProf
        '
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Maroon
        Me.cProf.DefaultCellStyle = DataGridViewCellStyle10
        Me.cProf.HeaderText = "Prof."
        Me.cProf.Name = "cProf"
        Me.cProf.Width = 50
        '
        'btnAddOutros
        '
        Me.btnAddOutros.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddOutros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddOutros.Location = New System.Drawing.Point(7, 163)
        Me.btnAddOutros.Name = "btnAddOutros"
        Me.btnAddOutros.Size = New System.Drawing.Size(100, 43)
        Me.btnAddOutros.TabIndex = 93
        Me.btnAddOutros.Text = "Adicionar"
        Me.btnAddOutros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddOutros.UseVisualStyleBackColor = True
        '
        'btnDelOutros
        '
        Me.btnDelOutros.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelOutros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelOutros.Location = New System.Drawing.Point(113, 163)
        Me.btnDelOutros.Name = "btnDelOutros"
        Me.btnDelOutros.Size = New System.Drawing.Size(100, 43)
        Me.btnDelOutros.TabIndex = 94
        Me.btnDelOutros.Text = "Deletar"
        Me.btnDelOutros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelOutros.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "sr_pta_mat.png")
        Me.ImageList1.Images.SetKeyName(1, "sc_clocks_3.png")
        '
        'EditaMaterial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1101, 596)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EditaMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor de Material"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.btnPlaca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.btnRevInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.btnRevExt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
