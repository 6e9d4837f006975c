Partial Class DadosMaterial
    Inherits System.Windows.Forms.Form

    'A declara??o do procedimento ? necess?ria para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'N?o o modifique usando o editor de c?digo.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.txtDesp = New System.Windows.Forms.TextBox()
        Me.txtMarkup = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUnidade = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LbPar1 = New System.Windows.Forms.Label()
        Me.LbPar2 = New System.Windows.Forms.Label()
        Me.btnOkm = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtPar1 = New System.Windows.Forms.MaskedTextBox()
        Me.txtPar2 = New System.Windows.Forms.MaskedTextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.CbFornecedor = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GrTipoCalculo = New System.Windows.Forms.GroupBox()
        Me.RdUnidTotal = New System.Windows.Forms.RadioButton()
        Me.RdUnidIndividual = New System.Windows.Forms.RadioButton()
        Me.txtPar8 = New System.Windows.Forms.MaskedTextBox()
        Me.LbPar7 = New System.Windows.Forms.Label()
        Me.LbPar8 = New System.Windows.Forms.Label()
        Me.txtPar7 = New System.Windows.Forms.MaskedTextBox()
        Me.LbPar6 = New System.Windows.Forms.Label()
        Me.txtPar6 = New System.Windows.Forms.MaskedTextBox()
        Me.txtPar5 = New System.Windows.Forms.MaskedTextBox()
        Me.LbPar4 = New System.Windows.Forms.Label()
        Me.LbPar5 = New System.Windows.Forms.Label()
        Me.txtPar4 = New System.Windows.Forms.MaskedTextBox()
        Me.chkVeio = New System.Windows.Forms.CheckBox()
        Me.LbPar3 = New System.Windows.Forms.Label()
        Me.txtPar3 = New System.Windows.Forms.MaskedTextBox()
        Me.txtValorFinal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TxtCodFornecedor = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DtvTipo = New System.Windows.Forms.DataGridView()
        Me.cPreview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cCod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtLink3 = New System.Windows.Forms.MaskedTextBox()
        Me.txtLink2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtLink1 = New System.Windows.Forms.MaskedTextBox()
        Me.CbMarca = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MaskedTextBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GrSuperficie = New System.Windows.Forms.GroupBox()
        Me.CheckBump = New System.Windows.Forms.CheckBox()
        Me.TxtBump = New System.Windows.Forms.TextBox()
        Me.PicBump = New System.Windows.Forms.PictureBox()
        Me.TrackBump = New System.Windows.Forms.TrackBar()
        Me.TxtTransparecy = New System.Windows.Forms.TextBox()
        Me.PicTransparecy = New System.Windows.Forms.PictureBox()
        Me.TrackTransparecy = New System.Windows.Forms.TrackBar()
        Me.TxtReflection = New System.Windows.Forms.TextBox()
        Me.PicReflection = New System.Windows.Forms.PictureBox()
        Me.TrackReflection = New System.Windows.Forms.TrackBar()
        Me.TxtGlossness = New System.Windows.Forms.TextBox()
        Me.PicGlossness = New System.Windows.Forms.PictureBox()
        Me.TrackGlossness = New System.Windows.Forms.TrackBar()
        Me.TxtBritness = New System.Windows.Forms.TextBox()
        Me.PicBritness = New System.Windows.Forms.PictureBox()
        Me.TrackBritness = New System.Windows.Forms.TrackBar()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.CheckColor = New System.Windows.Forms.CheckBox()
        Me.GrImagem = New System.Windows.Forms.GroupBox()
        Me.btnRemoveImage = New System.Windows.Forms.Button()
        Me.LbDiret = New System.Windows.Forms.Label()
        Me.PicTex = New System.Windows.Forms.PictureBox()
        Me.txtAlturaTex = New System.Windows.Forms.MaskedTextBox()
        Me.txtRotaTex = New System.Windows.Forms.MaskedTextBox()
        Me.txtLarguraTex = New System.Windows.Forms.MaskedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GrDwg = New System.Windows.Forms.GroupBox()
        Me.btnRemoveDwg = New System.Windows.Forms.Button()
        Me.LbDiretDwg = New System.Windows.Forms.Label()
        Me.TxtProfdwg = New System.Windows.Forms.MaskedTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Picdwg = New System.Windows.Forms.PictureBox()
        Me.TxtAltdwg = New System.Windows.Forms.MaskedTextBox()
        Me.TxtRotdwg = New System.Windows.Forms.MaskedTextBox()
        Me.TxtLargdwg = New System.Windows.Forms.MaskedTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GrTipoCalculo.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DtvTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GrSuperficie.SuspendLayout()
        CType(Me.PicBump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicTransparecy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackTransparecy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicReflection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackReflection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicGlossness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackGlossness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBritness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBritness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrImagem.SuspendLayout()
        CType(Me.PicTex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GrDwg.SuspendLayout()
        CType(Me.Picdwg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDescricao
        '
        Me.txtDescricao.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(115, 73)
        Me.txtDescricao.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(310, 22)
        Me.txtDescricao.TabIndex = 3
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(115, 116)
        Me.txtValor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(85, 22)
        Me.txtValor.TabIndex = 5
        '
        'txtDesp
        '
        Me.txtDesp.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesp.Location = New System.Drawing.Point(298, 116)
        Me.txtDesp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDesp.Name = "txtDesp"
        Me.txtDesp.Size = New System.Drawing.Size(70, 22)
        Me.txtDesp.TabIndex = 6
        '
        'txtMarkup
        '
        Me.txtMarkup.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMarkup.Location = New System.Drawing.Point(298, 150)
        Me.txtMarkup.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtMarkup.Name = "txtMarkup"
        Me.txtMarkup.Size = New System.Drawing.Size(70, 22)
        Me.txtMarkup.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Código:"
        '
        'lblUnidade
        '
        Me.lblUnidade.AutoSize = True
        Me.lblUnidade.BackColor = System.Drawing.Color.Transparent
        Me.lblUnidade.Font = New System.Drawing.Font("Eras Medium ITC", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidade.Location = New System.Drawing.Point(573, 154)
        Me.lblUnidade.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblUnidade.Name = "lblUnidade"
        Me.lblUnidade.Size = New System.Drawing.Size(21, 19)
        Me.lblUnidade.TabIndex = 9
        Me.lblUnidade.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 76)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Descrição"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(428, 17)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Fornecedor/Marca"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 118)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Valor"
        '
        'LbPar1
        '
        Me.LbPar1.AutoSize = True
        Me.LbPar1.BackColor = System.Drawing.Color.Transparent
        Me.LbPar1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar1.Location = New System.Drawing.Point(5, 29)
        Me.LbPar1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar1.Name = "LbPar1"
        Me.LbPar1.Size = New System.Drawing.Size(17, 16)
        Me.LbPar1.TabIndex = 15
        Me.LbPar1.Text = "..."
        '
        'LbPar2
        '
        Me.LbPar2.AutoSize = True
        Me.LbPar2.BackColor = System.Drawing.Color.Transparent
        Me.LbPar2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar2.Location = New System.Drawing.Point(5, 60)
        Me.LbPar2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar2.Name = "LbPar2"
        Me.LbPar2.Size = New System.Drawing.Size(17, 16)
        Me.LbPar2.TabIndex = 16
        Me.LbPar2.Text = "..."
        '
        'btnOkm
        '
        Me.btnOkm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOkm.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOkm.Location = New System.Drawing.Point(580, 6)
        Me.btnOkm.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOkm.Name = "btnOkm"
        Me.btnOkm.Size = New System.Drawing.Size(108, 56)
        Me.btnOkm.TabIndex = 10
        Me.btnOkm.Text = "OK"
        Me.btnOkm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOkm.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(692, 6)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 56)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Cancelar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtPar1
        '
        Me.txtPar1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar1.Location = New System.Drawing.Point(91, 27)
        Me.txtPar1.Name = "txtPar1"
        Me.txtPar1.Size = New System.Drawing.Size(76, 22)
        Me.txtPar1.TabIndex = 1
        '
        'txtPar2
        '
        Me.txtPar2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar2.Location = New System.Drawing.Point(91, 57)
        Me.txtPar2.Name = "txtPar2"
        Me.txtPar2.Size = New System.Drawing.Size(76, 22)
        Me.txtPar2.TabIndex = 2
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(115, 40)
        Me.txtCodigo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(145, 22)
        Me.txtCodigo.TabIndex = 1
        '
        'CbFornecedor
        '
        Me.CbFornecedor.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbFornecedor.FormattingEnabled = True
        Me.CbFornecedor.Location = New System.Drawing.Point(432, 71)
        Me.CbFornecedor.Name = "CbFornecedor"
        Me.CbFornecedor.Size = New System.Drawing.Size(153, 24)
        Me.CbFornecedor.TabIndex = 2
        Me.CbFornecedor.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.GrTipoCalculo)
        Me.GroupBox1.Controls.Add(Me.txtPar8)
        Me.GroupBox1.Controls.Add(Me.LbPar7)
        Me.GroupBox1.Controls.Add(Me.LbPar8)
        Me.GroupBox1.Controls.Add(Me.txtPar7)
        Me.GroupBox1.Controls.Add(Me.LbPar6)
        Me.GroupBox1.Controls.Add(Me.txtPar6)
        Me.GroupBox1.Controls.Add(Me.txtPar5)
        Me.GroupBox1.Controls.Add(Me.LbPar4)
        Me.GroupBox1.Controls.Add(Me.LbPar5)
        Me.GroupBox1.Controls.Add(Me.txtPar4)
        Me.GroupBox1.Controls.Add(Me.chkVeio)
        Me.GroupBox1.Controls.Add(Me.LbPar3)
        Me.GroupBox1.Controls.Add(Me.txtPar3)
        Me.GroupBox1.Controls.Add(Me.txtPar2)
        Me.GroupBox1.Controls.Add(Me.LbPar1)
        Me.GroupBox1.Controls.Add(Me.LbPar2)
        Me.GroupBox1.Controls.Add(Me.txtPar1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(33, 193)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 177)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'GrTipoCalculo
        '
        Me.GrTipoCalculo.Controls.Add(Me.RdUnidTotal)
        Me.GrTipoCalculo.Controls.Add(Me.RdUnidIndividual)
        Me.GrTipoCalculo.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrTipoCalculo.Location = New System.Drawing.Point(183, 117)
        Me.GrTipoCalculo.Name = "GrTipoCalculo"
        Me.GrTipoCalculo.Size = New System.Drawing.Size(334, 44)
        Me.GrTipoCalculo.TabIndex = 46
        Me.GrTipoCalculo.TabStop = False
        Me.GrTipoCalculo.Text = "Tipo de Calculo"
        '
        'RdUnidTotal
        '
        Me.RdUnidTotal.AutoSize = True
        Me.RdUnidTotal.Location = New System.Drawing.Point(149, 19)
        Me.RdUnidTotal.Name = "RdUnidTotal"
        Me.RdUnidTotal.Size = New System.Drawing.Size(35, 20)
        Me.RdUnidTotal.TabIndex = 1
        Me.RdUnidTotal.TabStop = True
        Me.RdUnidTotal.Text = "..."
        Me.RdUnidTotal.UseVisualStyleBackColor = True
        '
        'RdUnidIndividual
        '
        Me.RdUnidIndividual.AutoSize = True
        Me.RdUnidIndividual.Location = New System.Drawing.Point(21, 19)
        Me.RdUnidIndividual.Name = "RdUnidIndividual"
        Me.RdUnidIndividual.Size = New System.Drawing.Size(35, 20)
        Me.RdUnidIndividual.TabIndex = 0
        Me.RdUnidIndividual.TabStop = True
        Me.RdUnidIndividual.Text = "..."
        Me.RdUnidIndividual.UseVisualStyleBackColor = True
        '
        'txtPar8
        '
        Me.txtPar8.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar8.Location = New System.Drawing.Point(442, 56)
        Me.txtPar8.Name = "txtPar8"
        Me.txtPar8.Size = New System.Drawing.Size(76, 22)
        Me.txtPar8.TabIndex = 41
        '
        'LbPar7
        '
        Me.LbPar7.AutoSize = True
        Me.LbPar7.BackColor = System.Drawing.Color.Transparent
        Me.LbPar7.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar7.Location = New System.Drawing.Point(356, 28)
        Me.LbPar7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar7.Name = "LbPar7"
        Me.LbPar7.Size = New System.Drawing.Size(17, 16)
        Me.LbPar7.TabIndex = 43
        Me.LbPar7.Text = "..."
        '
        'LbPar8
        '
        Me.LbPar8.AutoSize = True
        Me.LbPar8.BackColor = System.Drawing.Color.Transparent
        Me.LbPar8.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar8.Location = New System.Drawing.Point(356, 59)
        Me.LbPar8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar8.Name = "LbPar8"
        Me.LbPar8.Size = New System.Drawing.Size(17, 16)
        Me.LbPar8.TabIndex = 44
        Me.LbPar8.Text = "..."
        '
        'txtPar7
        '
        Me.txtPar7.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar7.Location = New System.Drawing.Point(442, 26)
        Me.txtPar7.Name = "txtPar7"
        Me.txtPar7.Size = New System.Drawing.Size(76, 22)
        Me.txtPar7.TabIndex = 40
        '
        'LbPar6
        '
        Me.LbPar6.AutoSize = True
        Me.LbPar6.BackColor = System.Drawing.Color.Transparent
        Me.LbPar6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar6.Location = New System.Drawing.Point(179, 90)
        Me.LbPar6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar6.Name = "LbPar6"
        Me.LbPar6.Size = New System.Drawing.Size(17, 16)
        Me.LbPar6.TabIndex = 39
        Me.LbPar6.Text = "..."
        '
        'txtPar6
        '
        Me.txtPar6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar6.Location = New System.Drawing.Point(265, 87)
        Me.txtPar6.Name = "txtPar6"
        Me.txtPar6.Size = New System.Drawing.Size(76, 22)
        Me.txtPar6.TabIndex = 36
        '
        'txtPar5
        '
        Me.txtPar5.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar5.Location = New System.Drawing.Point(265, 57)
        Me.txtPar5.Name = "txtPar5"
        Me.txtPar5.Size = New System.Drawing.Size(76, 22)
        Me.txtPar5.TabIndex = 35
        '
        'LbPar4
        '
        Me.LbPar4.AutoSize = True
        Me.LbPar4.BackColor = System.Drawing.Color.Transparent
        Me.LbPar4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar4.Location = New System.Drawing.Point(179, 29)
        Me.LbPar4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar4.Name = "LbPar4"
        Me.LbPar4.Size = New System.Drawing.Size(17, 16)
        Me.LbPar4.TabIndex = 37
        Me.LbPar4.Text = "..."
        '
        'LbPar5
        '
        Me.LbPar5.AutoSize = True
        Me.LbPar5.BackColor = System.Drawing.Color.Transparent
        Me.LbPar5.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar5.Location = New System.Drawing.Point(179, 60)
        Me.LbPar5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar5.Name = "LbPar5"
        Me.LbPar5.Size = New System.Drawing.Size(17, 16)
        Me.LbPar5.TabIndex = 38
        Me.LbPar5.Text = "..."
        '
        'txtPar4
        '
        Me.txtPar4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar4.Location = New System.Drawing.Point(265, 27)
        Me.txtPar4.Name = "txtPar4"
        Me.txtPar4.Size = New System.Drawing.Size(76, 22)
        Me.txtPar4.TabIndex = 34
        '
        'chkVeio
        '
        Me.chkVeio.AutoSize = True
        Me.chkVeio.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVeio.Location = New System.Drawing.Point(91, 127)
        Me.chkVeio.Name = "chkVeio"
        Me.chkVeio.Size = New System.Drawing.Size(71, 20)
        Me.chkVeio.TabIndex = 19
        Me.chkVeio.Text = "Tem veio"
        Me.chkVeio.UseVisualStyleBackColor = True
        '
        'LbPar3
        '
        Me.LbPar3.AutoSize = True
        Me.LbPar3.BackColor = System.Drawing.Color.Transparent
        Me.LbPar3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPar3.Location = New System.Drawing.Point(5, 90)
        Me.LbPar3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbPar3.Name = "LbPar3"
        Me.LbPar3.Size = New System.Drawing.Size(17, 16)
        Me.LbPar3.TabIndex = 18
        Me.LbPar3.Text = "..."
        '
        'txtPar3
        '
        Me.txtPar3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPar3.Location = New System.Drawing.Point(91, 87)
        Me.txtPar3.Name = "txtPar3"
        Me.txtPar3.Size = New System.Drawing.Size(76, 22)
        Me.txtPar3.TabIndex = 3
        '
        'txtValorFinal
        '
        Me.txtValorFinal.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFinal.Location = New System.Drawing.Point(115, 150)
        Me.txtValorFinal.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtValorFinal.Name = "txtValorFinal"
        Me.txtValorFinal.ReadOnly = True
        Me.txtValorFinal.Size = New System.Drawing.Size(85, 22)
        Me.txtValorFinal.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 156)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Valor Calc."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Imagem"
        Me.OpenFileDialog1.Title = "Arquivo de imagem"
        '
        'TxtCodFornecedor
        '
        Me.TxtCodFornecedor.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodFornecedor.Location = New System.Drawing.Point(268, 40)
        Me.TxtCodFornecedor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtCodFornecedor.Name = "TxtCodFornecedor"
        Me.TxtCodFornecedor.Size = New System.Drawing.Size(157, 22)
        Me.TxtCodFornecedor.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(264, 17)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 16)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "Cod Externo"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 45)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(783, 561)
        Me.TabControl1.TabIndex = 34
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.DtvTipo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(775, 532)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tipo de Material"
        '
        'DtvTipo
        '
        Me.DtvTipo.AllowUserToAddRows = False
        Me.DtvTipo.AllowUserToDeleteRows = False
        Me.DtvTipo.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvTipo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvTipo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cPreview, Me.cCod, Me.cCodigo})
        Me.DtvTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvTipo.Location = New System.Drawing.Point(3, 3)
        Me.DtvTipo.MultiSelect = False
        Me.DtvTipo.Name = "DtvTipo"
        Me.DtvTipo.ReadOnly = True
        Me.DtvTipo.RowHeadersWidth = 5
        Me.DtvTipo.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtvTipo.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtvTipo.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DtvTipo.RowTemplate.Height = 80
        Me.DtvTipo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvTipo.Size = New System.Drawing.Size(769, 526)
        Me.DtvTipo.TabIndex = 0
        '
        'cPreview
        '
        Me.cPreview.HeaderText = "Preview"
        Me.cPreview.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.cPreview.Name = "cPreview"
        Me.cPreview.ReadOnly = True
        Me.cPreview.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cPreview.Width = 80
        '
        'cCod
        '
        Me.cCod.HeaderText = "Id"
        Me.cCod.Name = "cCod"
        Me.cCod.ReadOnly = True
        Me.cCod.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cCod.Visible = False
        '
        'cCodigo
        '
        Me.cCodigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cCodigo.HeaderText = "Tipo de Material"
        Me.cCodigo.Name = "cCodigo"
        Me.cCodigo.ReadOnly = True
        Me.cCodigo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.txtLink3)
        Me.TabPage2.Controls.Add(Me.txtLink2)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.txtLink1)
        Me.TabPage2.Controls.Add(Me.CbMarca)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.MaskedTextBox4)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.txtDescricao)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.txtValor)
        Me.TabPage2.Controls.Add(Me.TxtCodFornecedor)
        Me.TabPage2.Controls.Add(Me.txtDesp)
        Me.TabPage2.Controls.Add(Me.txtMarkup)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtValorFinal)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.txtCodigo)
        Me.TabPage2.Controls.Add(Me.CbFornecedor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(775, 532)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Dados Gerais"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(38, 439)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 16)
        Me.Label17.TabIndex = 52
        Me.Label17.Text = "Link 3"
        '
        'txtLink3
        '
        Me.txtLink3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLink3.Location = New System.Drawing.Point(124, 436)
        Me.txtLink3.Name = "txtLink3"
        Me.txtLink3.Size = New System.Drawing.Size(76, 22)
        Me.txtLink3.TabIndex = 49
        '
        'txtLink2
        '
        Me.txtLink2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLink2.Location = New System.Drawing.Point(124, 406)
        Me.txtLink2.Name = "txtLink2"
        Me.txtLink2.Size = New System.Drawing.Size(76, 22)
        Me.txtLink2.TabIndex = 48
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(38, 378)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 16)
        Me.Label18.TabIndex = 50
        Me.Label18.Text = "Link 1"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(38, 409)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 16)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "Link 2"
        '
        'txtLink1
        '
        Me.txtLink1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLink1.Location = New System.Drawing.Point(124, 376)
        Me.txtLink1.Name = "txtLink1"
        Me.txtLink1.Size = New System.Drawing.Size(76, 22)
        Me.txtLink1.TabIndex = 47
        '
        'CbMarca
        '
        Me.CbMarca.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbMarca.FormattingEnabled = True
        Me.CbMarca.Location = New System.Drawing.Point(432, 38)
        Me.CbMarca.Name = "CbMarca"
        Me.CbMarca.Size = New System.Drawing.Size(153, 24)
        Me.CbMarca.TabIndex = 46
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(374, 121)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 16)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Valor Final"
        Me.Label15.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(206, 153)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 16)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Mark-up %"
        '
        'MaskedTextBox4
        '
        Me.MaskedTextBox4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBox4.Location = New System.Drawing.Point(467, 116)
        Me.MaskedTextBox4.Name = "MaskedTextBox4"
        Me.MaskedTextBox4.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBox4.TabIndex = 42
        Me.MaskedTextBox4.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(218, 118)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 16)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Desp. %"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TabControl2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(775, 532)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Visualização"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Location = New System.Drawing.Point(3, 3)
        Me.TabControl2.Multiline = True
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(769, 486)
        Me.TabControl2.TabIndex = 23
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GrSuperficie)
        Me.TabPage5.Controls.Add(Me.GrImagem)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(761, 457)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Superficie"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GrSuperficie
        '
        Me.GrSuperficie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrSuperficie.Controls.Add(Me.CheckBump)
        Me.GrSuperficie.Controls.Add(Me.TxtBump)
        Me.GrSuperficie.Controls.Add(Me.PicBump)
        Me.GrSuperficie.Controls.Add(Me.TrackBump)
        Me.GrSuperficie.Controls.Add(Me.TxtTransparecy)
        Me.GrSuperficie.Controls.Add(Me.PicTransparecy)
        Me.GrSuperficie.Controls.Add(Me.TrackTransparecy)
        Me.GrSuperficie.Controls.Add(Me.TxtReflection)
        Me.GrSuperficie.Controls.Add(Me.PicReflection)
        Me.GrSuperficie.Controls.Add(Me.TrackReflection)
        Me.GrSuperficie.Controls.Add(Me.TxtGlossness)
        Me.GrSuperficie.Controls.Add(Me.PicGlossness)
        Me.GrSuperficie.Controls.Add(Me.TrackGlossness)
        Me.GrSuperficie.Controls.Add(Me.TxtBritness)
        Me.GrSuperficie.Controls.Add(Me.PicBritness)
        Me.GrSuperficie.Controls.Add(Me.TrackBritness)
        Me.GrSuperficie.Controls.Add(Me.btnColor)
        Me.GrSuperficie.Controls.Add(Me.CheckColor)
        Me.GrSuperficie.Location = New System.Drawing.Point(267, 6)
        Me.GrSuperficie.Name = "GrSuperficie"
        Me.GrSuperficie.Size = New System.Drawing.Size(518, 446)
        Me.GrSuperficie.TabIndex = 32
        Me.GrSuperficie.TabStop = False
        Me.GrSuperficie.Text = "Dados de superficie"
        '
        'CheckBump
        '
        Me.CheckBump.AutoSize = True
        Me.CheckBump.Location = New System.Drawing.Point(173, 14)
        Me.CheckBump.Name = "CheckBump"
        Me.CheckBump.Size = New System.Drawing.Size(163, 20)
        Me.CheckBump.TabIndex = 51
        Me.CheckBump.Text = "Usar mascara de relevo"
        Me.CheckBump.UseVisualStyleBackColor = True
        Me.CheckBump.Visible = False
        '
        'TxtBump
        '
        Me.TxtBump.Location = New System.Drawing.Point(399, 42)
        Me.TxtBump.Name = "TxtBump"
        Me.TxtBump.Size = New System.Drawing.Size(59, 22)
        Me.TxtBump.TabIndex = 50
        Me.TxtBump.Visible = False
        '
        'PicBump
        '
        Me.PicBump.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicBump.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicBump.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBump.Location = New System.Drawing.Point(173, 42)
        Me.PicBump.Name = "PicBump"
        Me.PicBump.Size = New System.Drawing.Size(59, 49)
        Me.PicBump.TabIndex = 48
        Me.PicBump.TabStop = False
        Me.PicBump.Visible = False
        '
        'TrackBump
        '
        Me.TrackBump.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TrackBump.Location = New System.Drawing.Point(236, 42)
        Me.TrackBump.Maximum = 1000
        Me.TrackBump.Minimum = -1000
        Me.TrackBump.Name = "TrackBump"
        Me.TrackBump.Size = New System.Drawing.Size(159, 45)
        Me.TrackBump.TabIndex = 49
        Me.TrackBump.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBump.Visible = False
        '
        'TxtTransparecy
        '
        Me.TxtTransparecy.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.TxtTransparecy.Location = New System.Drawing.Point(222, 315)
        Me.TxtTransparecy.Name = "TxtTransparecy"
        Me.TxtTransparecy.Size = New System.Drawing.Size(59, 22)
        Me.TxtTransparecy.TabIndex = 47
        '
        'PicTransparecy
        '
        Me.PicTransparecy.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicTransparecy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicTransparecy.Location = New System.Drawing.Point(6, 305)
        Me.PicTransparecy.Name = "PicTransparecy"
        Me.PicTransparecy.Size = New System.Drawing.Size(45, 43)
        Me.PicTransparecy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTransparecy.TabIndex = 45
        Me.PicTransparecy.TabStop = False
        '
        'TrackTransparecy
        '
        Me.TrackTransparecy.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TrackTransparecy.Location = New System.Drawing.Point(57, 315)
        Me.TrackTransparecy.Maximum = 100
        Me.TrackTransparecy.Name = "TrackTransparecy"
        Me.TrackTransparecy.Size = New System.Drawing.Size(159, 45)
        Me.TrackTransparecy.TabIndex = 46
        Me.TrackTransparecy.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TxtReflection
        '
        Me.TxtReflection.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.TxtReflection.Location = New System.Drawing.Point(222, 265)
        Me.TxtReflection.Name = "TxtReflection"
        Me.TxtReflection.Size = New System.Drawing.Size(59, 22)
        Me.TxtReflection.TabIndex = 44
        '
        'PicReflection
        '
        Me.PicReflection.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicReflection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicReflection.Location = New System.Drawing.Point(6, 256)
        Me.PicReflection.Name = "PicReflection"
        Me.PicReflection.Size = New System.Drawing.Size(45, 43)
        Me.PicReflection.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicReflection.TabIndex = 42
        Me.PicReflection.TabStop = False
        '
        'TrackReflection
        '
        Me.TrackReflection.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TrackReflection.Location = New System.Drawing.Point(57, 266)
        Me.TrackReflection.Maximum = 100
        Me.TrackReflection.Name = "TrackReflection"
        Me.TrackReflection.Size = New System.Drawing.Size(159, 45)
        Me.TrackReflection.TabIndex = 43
        Me.TrackReflection.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TxtGlossness
        '
        Me.TxtGlossness.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.TxtGlossness.Location = New System.Drawing.Point(222, 217)
        Me.TxtGlossness.Name = "TxtGlossness"
        Me.TxtGlossness.Size = New System.Drawing.Size(59, 22)
        Me.TxtGlossness.TabIndex = 41
        '
        'PicGlossness
        '
        Me.PicGlossness.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicGlossness.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicGlossness.Location = New System.Drawing.Point(6, 207)
        Me.PicGlossness.Name = "PicGlossness"
        Me.PicGlossness.Size = New System.Drawing.Size(45, 43)
        Me.PicGlossness.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicGlossness.TabIndex = 39
        Me.PicGlossness.TabStop = False
        '
        'TrackGlossness
        '
        Me.TrackGlossness.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TrackGlossness.Location = New System.Drawing.Point(57, 218)
        Me.TrackGlossness.Maximum = 100
        Me.TrackGlossness.Name = "TrackGlossness"
        Me.TrackGlossness.Size = New System.Drawing.Size(159, 45)
        Me.TrackGlossness.TabIndex = 40
        Me.TrackGlossness.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TxtBritness
        '
        Me.TxtBritness.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.TxtBritness.Location = New System.Drawing.Point(222, 169)
        Me.TxtBritness.Name = "TxtBritness"
        Me.TxtBritness.Size = New System.Drawing.Size(59, 22)
        Me.TxtBritness.TabIndex = 38
        Me.TxtBritness.Visible = False
        '
        'PicBritness
        '
        Me.PicBritness.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicBritness.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBritness.Location = New System.Drawing.Point(6, 159)
        Me.PicBritness.Name = "PicBritness"
        Me.PicBritness.Size = New System.Drawing.Size(45, 43)
        Me.PicBritness.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicBritness.TabIndex = 30
        Me.PicBritness.TabStop = False
        Me.PicBritness.Visible = False
        '
        'TrackBritness
        '
        Me.TrackBritness.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TrackBritness.Location = New System.Drawing.Point(57, 170)
        Me.TrackBritness.Maximum = 100
        Me.TrackBritness.Name = "TrackBritness"
        Me.TrackBritness.Size = New System.Drawing.Size(159, 45)
        Me.TrackBritness.TabIndex = 33
        Me.TrackBritness.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBritness.Visible = False
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(6, 51)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(90, 30)
        Me.btnColor.TabIndex = 31
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'CheckColor
        '
        Me.CheckColor.AutoSize = True
        Me.CheckColor.Location = New System.Drawing.Point(6, 24)
        Me.CheckColor.Name = "CheckColor"
        Me.CheckColor.Size = New System.Drawing.Size(78, 20)
        Me.CheckColor.TabIndex = 30
        Me.CheckColor.Text = "Usar Cor"
        Me.CheckColor.UseVisualStyleBackColor = True
        '
        'GrImagem
        '
        Me.GrImagem.Controls.Add(Me.btnRemoveImage)
        Me.GrImagem.Controls.Add(Me.LbDiret)
        Me.GrImagem.Controls.Add(Me.PicTex)
        Me.GrImagem.Controls.Add(Me.txtAlturaTex)
        Me.GrImagem.Controls.Add(Me.txtRotaTex)
        Me.GrImagem.Controls.Add(Me.txtLarguraTex)
        Me.GrImagem.Controls.Add(Me.Label8)
        Me.GrImagem.Controls.Add(Me.Label4)
        Me.GrImagem.Controls.Add(Me.Label9)
        Me.GrImagem.Location = New System.Drawing.Point(6, 6)
        Me.GrImagem.Name = "GrImagem"
        Me.GrImagem.Size = New System.Drawing.Size(255, 412)
        Me.GrImagem.TabIndex = 32
        Me.GrImagem.TabStop = False
        Me.GrImagem.Text = "Imagem"
        '
        'btnRemoveImage
        '
        Me.btnRemoveImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemoveImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemoveImage.Location = New System.Drawing.Point(220, 24)
        Me.btnRemoveImage.Name = "btnRemoveImage"
        Me.btnRemoveImage.Size = New System.Drawing.Size(20, 20)
        Me.btnRemoveImage.TabIndex = 35
        Me.btnRemoveImage.UseVisualStyleBackColor = True
        '
        'LbDiret
        '
        Me.LbDiret.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDiret.Location = New System.Drawing.Point(13, 220)
        Me.LbDiret.Name = "LbDiret"
        Me.LbDiret.Size = New System.Drawing.Size(227, 34)
        Me.LbDiret.TabIndex = 30
        Me.LbDiret.Text = ""
        '
        'PicTex
        '
        Me.PicTex.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PicTex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicTex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicTex.Location = New System.Drawing.Point(17, 24)
        Me.PicTex.Name = "PicTex"
        Me.PicTex.Size = New System.Drawing.Size(223, 187)
        Me.PicTex.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicTex.TabIndex = 23
        Me.PicTex.TabStop = False
        '
        'txtAlturaTex
        '
        Me.txtAlturaTex.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlturaTex.Location = New System.Drawing.Point(99, 296)
        Me.txtAlturaTex.Name = "txtAlturaTex"
        Me.txtAlturaTex.Size = New System.Drawing.Size(76, 22)
        Me.txtAlturaTex.TabIndex = 25
        '
        'txtRotaTex
        '
        Me.txtRotaTex.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRotaTex.Location = New System.Drawing.Point(99, 326)
        Me.txtRotaTex.Name = "txtRotaTex"
        Me.txtRotaTex.Size = New System.Drawing.Size(76, 22)
        Me.txtRotaTex.TabIndex = 26
        '
        'txtLarguraTex
        '
        Me.txtLarguraTex.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLarguraTex.Location = New System.Drawing.Point(99, 265)
        Me.txtLarguraTex.Name = "txtLarguraTex"
        Me.txtLarguraTex.Size = New System.Drawing.Size(76, 22)
        Me.txtLarguraTex.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 268)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 16)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Largura"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 329)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 16)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Rotação"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 298)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 16)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Altura"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GrDwg)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(761, 457)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Modelo 3D"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GrDwg
        '
        Me.GrDwg.Controls.Add(Me.btnRemoveDwg)
        Me.GrDwg.Controls.Add(Me.LbDiretDwg)
        Me.GrDwg.Controls.Add(Me.TxtProfdwg)
        Me.GrDwg.Controls.Add(Me.Label16)
        Me.GrDwg.Controls.Add(Me.Picdwg)
        Me.GrDwg.Controls.Add(Me.TxtAltdwg)
        Me.GrDwg.Controls.Add(Me.TxtRotdwg)
        Me.GrDwg.Controls.Add(Me.TxtLargdwg)
        Me.GrDwg.Controls.Add(Me.Label11)
        Me.GrDwg.Controls.Add(Me.Label13)
        Me.GrDwg.Controls.Add(Me.Label14)
        Me.GrDwg.Location = New System.Drawing.Point(6, 6)
        Me.GrDwg.Name = "GrDwg"
        Me.GrDwg.Size = New System.Drawing.Size(255, 412)
        Me.GrDwg.TabIndex = 33
        Me.GrDwg.TabStop = False
        Me.GrDwg.Text = "Modelo 3D"
        '
        'btnRemoveDwg
        '
        Me.btnRemoveDwg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemoveDwg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemoveDwg.Location = New System.Drawing.Point(220, 24)
        Me.btnRemoveDwg.Name = "btnRemoveDwg"
        Me.btnRemoveDwg.Size = New System.Drawing.Size(20, 20)
        Me.btnRemoveDwg.TabIndex = 36
        Me.btnRemoveDwg.UseVisualStyleBackColor = True
        '
        'LbDiretDwg
        '
        Me.LbDiretDwg.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDiretDwg.Location = New System.Drawing.Point(13, 214)
        Me.LbDiretDwg.Name = "LbDiretDwg"
        Me.LbDiretDwg.Size = New System.Drawing.Size(227, 34)
        Me.LbDiretDwg.TabIndex = 32
        Me.LbDiretDwg.Text = ""
        '
        'TxtProfdwg
        '
        Me.TxtProfdwg.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProfdwg.Location = New System.Drawing.Point(126, 293)
        Me.TxtProfdwg.Name = "TxtProfdwg"
        Me.TxtProfdwg.Size = New System.Drawing.Size(76, 22)
        Me.TxtProfdwg.TabIndex = 30
        Me.TxtProfdwg.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(13, 296)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 16)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Profundidade"
        Me.Label16.Visible = False
        '
        'Picdwg
        '
        Me.Picdwg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Picdwg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picdwg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Picdwg.Location = New System.Drawing.Point(17, 24)
        Me.Picdwg.Name = "Picdwg"
        Me.Picdwg.Size = New System.Drawing.Size(223, 187)
        Me.Picdwg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Picdwg.TabIndex = 23
        Me.Picdwg.TabStop = False
        '
        'TxtAltdwg
        '
        Me.TxtAltdwg.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAltdwg.Location = New System.Drawing.Point(126, 323)
        Me.TxtAltdwg.Name = "TxtAltdwg"
        Me.TxtAltdwg.Size = New System.Drawing.Size(76, 22)
        Me.TxtAltdwg.TabIndex = 25
        Me.TxtAltdwg.Visible = False
        '
        'TxtRotdwg
        '
        Me.TxtRotdwg.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRotdwg.Location = New System.Drawing.Point(126, 353)
        Me.TxtRotdwg.Name = "TxtRotdwg"
        Me.TxtRotdwg.Size = New System.Drawing.Size(76, 22)
        Me.TxtRotdwg.TabIndex = 26
        Me.TxtRotdwg.Visible = False
        '
        'TxtLargdwg
        '
        Me.TxtLargdwg.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLargdwg.Location = New System.Drawing.Point(126, 261)
        Me.TxtLargdwg.Name = "TxtLargdwg"
        Me.TxtLargdwg.Size = New System.Drawing.Size(76, 22)
        Me.TxtLargdwg.TabIndex = 24
        Me.TxtLargdwg.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(13, 264)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 16)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Largura"
        Me.Label11.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 356)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 16)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Rotação"
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(13, 326)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Altura"
        Me.Label14.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(775, 532)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Ajutes/Detalhamento"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DadosMaterial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(807, 612)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOkm)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblUnidade)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "DadosMaterial"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados do Material"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrTipoCalculo.ResumeLayout(False)
        Me.GrTipoCalculo.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DtvTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GrSuperficie.ResumeLayout(False)
        Me.GrSuperficie.PerformLayout()
        CType(Me.PicBump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicTransparecy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackTransparecy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicReflection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackReflection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicGlossness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackGlossness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBritness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBritness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrImagem.ResumeLayout(False)
        Me.GrImagem.PerformLayout()
        CType(Me.PicTex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GrDwg.ResumeLayout(False)
        Me.GrDwg.PerformLayout()
        CType(Me.Picdwg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
