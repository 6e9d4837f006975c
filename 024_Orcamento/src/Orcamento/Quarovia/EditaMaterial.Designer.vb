Namespace Orcamento.Quarovia
Partial Class EditaMaterial
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditaMaterial))
        Me.txtDescriPeca = New System.Windows.Forms.TextBox()
        Me.txtCodigoPeca = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnAltera = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbTipo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LbInfo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEsp = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAltura = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.txtTabela = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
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
        Me.btnPlaca = New System.Windows.Forms.Panel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnDelRevin = New System.Windows.Forms.Button()
        Me.btnRevInt = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnDelRevex = New System.Windows.Forms.Button()
        Me.btnRevExt = New System.Windows.Forms.Panel()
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
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDescriPeca
        '
        Me.txtDescriPeca.BackColor = System.Drawing.Color.White
        Me.txtDescriPeca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescriPeca.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriPeca.Location = New System.Drawing.Point(142, 88)
        Me.txtDescriPeca.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescriPeca.Name = "txtDescriPeca"
        Me.txtDescriPeca.Size = New System.Drawing.Size(186, 22)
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
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(990, 22)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(74, 50)
        Me.btnSair.TabIndex = 78
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'btnAltera
        '
        Me.btnAltera.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAltera.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAltera.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAltera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltera.Location = New System.Drawing.Point(841, 22)
        Me.btnAltera.Name = "btnAltera"
        Me.btnAltera.Size = New System.Drawing.Size(143, 50)
        Me.btnAltera.TabIndex = 79
        Me.btnAltera.Text = "Salvar Alterações"
        Me.btnAltera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltera.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.LbTipo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.LbInfo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtEsp)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtAltura)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtBase)
        Me.GroupBox1.Controls.Add(Me.txtTabela)
        Me.GroupBox1.Controls.Add(Me.btnAltera)
        Me.GroupBox1.Controls.Add(Me.btnSair)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCodigoPeca)
        Me.GroupBox1.Controls.Add(Me.txtDescriPeca)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1078, 122)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados da Peça"
        '
        'LbTipo
        '
        Me.LbTipo.AutoSize = True
        Me.LbTipo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTipo.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbTipo.Location = New System.Drawing.Point(610, 22)
        Me.LbTipo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbTipo.Name = "LbTipo"
        Me.LbTipo.Size = New System.Drawing.Size(23, 18)
        Me.LbTipo.TabIndex = 107
        Me.LbTipo.Text = "..."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(504, 25)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 16)
        Me.Label8.TabIndex = 106
        Me.Label8.Text = "Tipo de Objeto: "
        '
        'LbInfo
        '
        Me.LbInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbInfo.Location = New System.Drawing.Point(504, 55)
        Me.LbInfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbInfo.Name = "LbInfo"
        Me.LbInfo.Size = New System.Drawing.Size(298, 56)
        Me.LbInfo.TabIndex = 105
        Me.LbInfo.Text = "..."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(332, 90)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 16)
        Me.Label6.TabIndex = 103
        Me.Label6.Text = "Espessura"
        '
        'txtEsp
        '
        Me.txtEsp.BackColor = System.Drawing.SystemColors.Control
        Me.txtEsp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEsp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsp.Location = New System.Drawing.Point(421, 88)
        Me.txtEsp.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEsp.Name = "txtEsp"
        Me.txtEsp.ReadOnly = True
        Me.txtEsp.Size = New System.Drawing.Size(79, 22)
        Me.txtEsp.TabIndex = 104
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(332, 55)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Largura"
        '
        'txtAltura
        '
        Me.txtAltura.BackColor = System.Drawing.Color.White
        Me.txtAltura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAltura.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltura.Location = New System.Drawing.Point(421, 55)
        Me.txtAltura.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAltura.Name = "txtAltura"
        Me.txtAltura.Size = New System.Drawing.Size(79, 22)
        Me.txtAltura.TabIndex = 102
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(332, 25)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 16)
        Me.Label7.TabIndex = 99
        Me.Label7.Text = "Comprimento"
        '
        'txtBase
        '
        Me.txtBase.BackColor = System.Drawing.Color.White
        Me.txtBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBase.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBase.Location = New System.Drawing.Point(421, 21)
        Me.txtBase.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(79, 22)
        Me.txtBase.TabIndex = 100
        '
        'txtTabela
        '
        Me.txtTabela.BackColor = System.Drawing.SystemColors.Control
        Me.txtTabela.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTabela.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabela.Location = New System.Drawing.Point(142, 21)
        Me.txtTabela.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTabela.Name = "txtTabela"
        Me.txtTabela.ReadOnly = True
        Me.txtTabela.Size = New System.Drawing.Size(186, 22)
        Me.txtTabela.TabIndex = 80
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
        Me.GroupBox8.Size = New System.Drawing.Size(280, 330)
        Me.GroupBox8.TabIndex = 106
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Fitas de Bordas"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 282)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(251, 34)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Clique nos lados do retangulo para aplicar a fita"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(20, 86)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(243, 193)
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
        Me.CbFitas.Size = New System.Drawing.Size(140, 24)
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
        Me.LbFitaSel.Size = New System.Drawing.Size(64, 16)
        Me.LbFitaSel.TabIndex = 17
        Me.LbFitaSel.Text = "Descrição:"
        '
        'txtFitaSel
        '
        Me.txtFitaSel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFitaSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFitaSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFitaSel.Location = New System.Drawing.Point(84, 65)
        Me.txtFitaSel.Multiline = True
        Me.txtFitaSel.Name = "txtFitaSel"
        Me.txtFitaSel.ReadOnly = True
        Me.txtFitaSel.Size = New System.Drawing.Size(186, 15)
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
        Me.btnPlaca.TabIndex = 43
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
        Me.btnRevInt.TabIndex = 44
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
        Me.btnRevExt.TabIndex = 44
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
        Me.GrPreview.Location = New System.Drawing.Point(831, 176)
        Me.GrPreview.Name = "GrPreview"
        Me.GrPreview.Size = New System.Drawing.Size(221, 196)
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvOutros.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DtvOutros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvOutros.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codigo, Me.Descricao, Me.Valor, Me.Quantidade, Me.TipoFix, Me.Dist1, Me.Dist2, Me.Dist3, Me.InvLado, Me.cDiam, Me.cProf})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvOutros.DefaultCellStyle = DataGridViewCellStyle2
        Me.DtvOutros.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DtvOutros.Location = New System.Drawing.Point(6, 212)
        Me.DtvOutros.Name = "DtvOutros"
        Me.DtvOutros.RowHeadersWidth = 10
        Me.DtvOutros.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtvOutros.RowTemplate.Height = 28
        Me.DtvOutros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvOutros.ShowCellErrors = False
        Me.DtvOutros.ShowCellToolTips = False
        Me.DtvOutros.ShowRowErrors = False
        Me.DtvOutros.Size = New System.Drawing.Size(819, 160)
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
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = "0"
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle3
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
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist1.DefaultCellStyle = DataGridViewCellStyle4
        Me.Dist1.HeaderText = "Dist. 1"
        Me.Dist1.Name = "Dist1"
        Me.Dist1.Width = 60
        '
        'Dist2
        '
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Dist2.HeaderText = "Dist. 2"
        Me.Dist2.Name = "Dist2"
        Me.Dist2.Width = 60
        '
        'Dist3
        '
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Dist3.DefaultCellStyle = DataGridViewCellStyle6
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
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Maroon
        Me.cDiam.DefaultCellStyle = DataGridViewCellStyle8
        Me.cDiam.HeaderText = "Diam."
        Me.cDiam.Name = "cDiam"
        Me.cDiam.Width = 50
        '
        'cProf
        '
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Maroon
        Me.cProf.DefaultCellStyle = DataGridViewCellStyle9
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
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DtvOutros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
