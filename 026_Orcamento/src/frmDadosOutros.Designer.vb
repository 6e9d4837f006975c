<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDadosOutros
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDadosOutros))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtPreco = New System.Windows.Forms.TextBox()
        Me.btnSair1 = New System.Windows.Forms.Button()
        Me.txtGrupo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSubGrupo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtContas = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.rDLinear = New System.Windows.Forms.RadioButton()
        Me.rdPes = New System.Windows.Forms.RadioButton()
        Me.rdAcessorio = New System.Windows.Forms.RadioButton()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdParafuso = New System.Windows.Forms.RadioButton()
        Me.rdMinifix = New System.Windows.Forms.RadioButton()
        Me.rdPuxador = New System.Windows.Forms.RadioButton()
        Me.rdCorredica = New System.Windows.Forms.RadioButton()
        Me.rdDobradica = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GrMedidas = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnProx = New System.Windows.Forms.Button()
        Me.btnAnte = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtO = New System.Windows.Forms.TextBox()
        Me.txtN = New System.Windows.Forms.TextBox()
        Me.txtM = New System.Windows.Forms.TextBox()
        Me.txtL = New System.Windows.Forms.TextBox()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtJ = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.txtF = New System.Windows.Forms.TextBox()
        Me.txtE = New System.Windows.Forms.TextBox()
        Me.txtD = New System.Windows.Forms.TextBox()
        Me.txtC = New System.Windows.Forms.TextBox()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.txtA = New System.Windows.Forms.TextBox()
        Me.PbxDispositivo = New System.Windows.Forms.PictureBox()
        Me.lbDwg2 = New System.Windows.Forms.Label()
        Me.txtDwg = New System.Windows.Forms.TextBox()
        Me.lbDwg = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GrMedidas.SuspendLayout()
        CType(Me.PbxDispositivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tela de Dados Outros"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Código"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(112, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Descrição"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Preço"
        '
        'txtCodigo
        '
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Location = New System.Drawing.Point(18, 145)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(88, 20)
        Me.txtCodigo.TabIndex = 4
        '
        'txtDescricao
        '
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Location = New System.Drawing.Point(112, 145)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(252, 20)
        Me.txtDescricao.TabIndex = 5
        '
        'txtPreco
        '
        Me.txtPreco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPreco.Location = New System.Drawing.Point(18, 189)
        Me.txtPreco.Name = "txtPreco"
        Me.txtPreco.Size = New System.Drawing.Size(88, 20)
        Me.txtPreco.TabIndex = 6
        '
        'btnSair1
        '
        Me.btnSair1.Location = New System.Drawing.Point(781, 12)
        Me.btnSair1.Name = "btnSair1"
        Me.btnSair1.Size = New System.Drawing.Size(87, 28)
        Me.btnSair1.TabIndex = 7
        Me.btnSair1.Text = "Sair"
        Me.btnSair1.UseVisualStyleBackColor = True
        '
        'txtGrupo
        '
        Me.txtGrupo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGrupo.Location = New System.Drawing.Point(15, 248)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Size = New System.Drawing.Size(91, 20)
        Me.txtGrupo.TabIndex = 9
        Me.txtGrupo.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 232)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Grupo"
        Me.Label5.Visible = False
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSubGrupo.Location = New System.Drawing.Point(112, 248)
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Size = New System.Drawing.Size(99, 20)
        Me.txtSubGrupo.TabIndex = 11
        Me.txtSubGrupo.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(109, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "SubGrupo"
        Me.Label6.Visible = False
        '
        'txtContas
        '
        Me.txtContas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContas.Location = New System.Drawing.Point(217, 248)
        Me.txtContas.Name = "txtContas"
        Me.txtContas.Size = New System.Drawing.Size(138, 20)
        Me.txtContas.TabIndex = 13
        Me.txtContas.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Plano de Contas"
        Me.Label7.Visible = False
        '
        'btnSalvar
        '
        Me.btnSalvar.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnSalvar.Location = New System.Drawing.Point(767, 547)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(97, 44)
        Me.btnSalvar.TabIndex = 14
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 43)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(856, 498)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.rDLinear)
        Me.TabPage1.Controls.Add(Me.rdPes)
        Me.TabPage1.Controls.Add(Me.rdAcessorio)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.rdParafuso)
        Me.TabPage1.Controls.Add(Me.rdMinifix)
        Me.TabPage1.Controls.Add(Me.rdPuxador)
        Me.TabPage1.Controls.Add(Me.rdCorredica)
        Me.TabPage1.Controls.Add(Me.rdDobradica)
        Me.TabPage1.Controls.Add(Me.txtDescricao)
        Me.TabPage1.Controls.Add(Me.txtContas)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtSubGrupo)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtCodigo)
        Me.TabPage1.Controls.Add(Me.txtGrupo)
        Me.TabPage1.Controls.Add(Me.txtPreco)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(848, 472)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dados do material"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rDLinear
        '
        Me.rDLinear.Appearance = System.Windows.Forms.Appearance.Button
        Me.rDLinear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rDLinear.Location = New System.Drawing.Point(522, 6)
        Me.rDLinear.Name = "rDLinear"
        Me.rDLinear.Size = New System.Drawing.Size(80, 75)
        Me.rDLinear.TabIndex = 25
        Me.rDLinear.TabStop = True
        Me.rDLinear.Text = "Linear"
        Me.rDLinear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rDLinear.UseVisualStyleBackColor = True
        '
        'rdPes
        '
        Me.rdPes.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdPes.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdPes.Location = New System.Drawing.Point(436, 6)
        Me.rdPes.Name = "rdPes"
        Me.rdPes.Size = New System.Drawing.Size(80, 75)
        Me.rdPes.TabIndex = 24
        Me.rdPes.TabStop = True
        Me.rdPes.Text = "Pés/Rodizio"
        Me.rdPes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdPes.UseVisualStyleBackColor = True
        '
        'rdAcessorio
        '
        Me.rdAcessorio.AutoSize = True
        Me.rdAcessorio.Location = New System.Drawing.Point(6, 87)
        Me.rdAcessorio.Name = "rdAcessorio"
        Me.rdAcessorio.Size = New System.Drawing.Size(108, 17)
        Me.rdAcessorio.TabIndex = 22
        Me.rdAcessorio.TabStop = True
        Me.rdAcessorio.Text = "Acessorio comum"
        Me.rdAcessorio.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(115, 188)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(163, 21)
        Me.ComboBox1.TabIndex = 20
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(370, 145)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(94, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'rdParafuso
        '
        Me.rdParafuso.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdParafuso.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdParafuso.Location = New System.Drawing.Point(350, 6)
        Me.rdParafuso.Name = "rdParafuso"
        Me.rdParafuso.Size = New System.Drawing.Size(80, 75)
        Me.rdParafuso.TabIndex = 18
        Me.rdParafuso.TabStop = True
        Me.rdParafuso.Text = "Cav/Paraf"
        Me.rdParafuso.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdParafuso.UseVisualStyleBackColor = True
        '
        'rdMinifix
        '
        Me.rdMinifix.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdMinifix.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdMinifix.Location = New System.Drawing.Point(264, 6)
        Me.rdMinifix.Name = "rdMinifix"
        Me.rdMinifix.Size = New System.Drawing.Size(80, 75)
        Me.rdMinifix.TabIndex = 17
        Me.rdMinifix.TabStop = True
        Me.rdMinifix.Text = "Minifix/Vb"
        Me.rdMinifix.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdMinifix.UseVisualStyleBackColor = True
        '
        'rdPuxador
        '
        Me.rdPuxador.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdPuxador.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdPuxador.Location = New System.Drawing.Point(178, 6)
        Me.rdPuxador.Name = "rdPuxador"
        Me.rdPuxador.Size = New System.Drawing.Size(80, 75)
        Me.rdPuxador.TabIndex = 16
        Me.rdPuxador.TabStop = True
        Me.rdPuxador.Text = "Puxador"
        Me.rdPuxador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdPuxador.UseVisualStyleBackColor = True
        '
        'rdCorredica
        '
        Me.rdCorredica.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdCorredica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdCorredica.Location = New System.Drawing.Point(92, 6)
        Me.rdCorredica.Name = "rdCorredica"
        Me.rdCorredica.Size = New System.Drawing.Size(80, 75)
        Me.rdCorredica.TabIndex = 15
        Me.rdCorredica.TabStop = True
        Me.rdCorredica.Text = "Corrediça"
        Me.rdCorredica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdCorredica.UseVisualStyleBackColor = True
        '
        'rdDobradica
        '
        Me.rdDobradica.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdDobradica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rdDobradica.Location = New System.Drawing.Point(6, 6)
        Me.rdDobradica.Name = "rdDobradica"
        Me.rdDobradica.Size = New System.Drawing.Size(80, 75)
        Me.rdDobradica.TabIndex = 14
        Me.rdDobradica.TabStop = True
        Me.rdDobradica.Text = "Dobradiça"
        Me.rdDobradica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rdDobradica.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(367, 129)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Preview"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(112, 173)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Marca"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GrMedidas)
        Me.TabPage2.Controls.Add(Me.txtDwg)
        Me.TabPage2.Controls.Add(Me.lbDwg)
        Me.TabPage2.Controls.Add(Me.lbDwg2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(848, 472)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Parâmetros"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GrMedidas
        '
        Me.GrMedidas.Controls.Add(Me.Label29)
        Me.GrMedidas.Controls.Add(Me.TextBox5)
        Me.GrMedidas.Controls.Add(Me.Label28)
        Me.GrMedidas.Controls.Add(Me.TextBox4)
        Me.GrMedidas.Controls.Add(Me.Label27)
        Me.GrMedidas.Controls.Add(Me.TextBox3)
        Me.GrMedidas.Controls.Add(Me.Label26)
        Me.GrMedidas.Controls.Add(Me.TextBox2)
        Me.GrMedidas.Controls.Add(Me.Label25)
        Me.GrMedidas.Controls.Add(Me.TextBox1)
        Me.GrMedidas.Controls.Add(Me.btnProx)
        Me.GrMedidas.Controls.Add(Me.btnAnte)
        Me.GrMedidas.Controls.Add(Me.Label13)
        Me.GrMedidas.Controls.Add(Me.Label14)
        Me.GrMedidas.Controls.Add(Me.Label15)
        Me.GrMedidas.Controls.Add(Me.Label11)
        Me.GrMedidas.Controls.Add(Me.Label12)
        Me.GrMedidas.Controls.Add(Me.txtO)
        Me.GrMedidas.Controls.Add(Me.txtN)
        Me.GrMedidas.Controls.Add(Me.txtM)
        Me.GrMedidas.Controls.Add(Me.txtL)
        Me.GrMedidas.Controls.Add(Me.txtK)
        Me.GrMedidas.Controls.Add(Me.Label10)
        Me.GrMedidas.Controls.Add(Me.txtJ)
        Me.GrMedidas.Controls.Add(Me.Label16)
        Me.GrMedidas.Controls.Add(Me.Label17)
        Me.GrMedidas.Controls.Add(Me.Label18)
        Me.GrMedidas.Controls.Add(Me.Label19)
        Me.GrMedidas.Controls.Add(Me.Label20)
        Me.GrMedidas.Controls.Add(Me.Label21)
        Me.GrMedidas.Controls.Add(Me.Label22)
        Me.GrMedidas.Controls.Add(Me.Label23)
        Me.GrMedidas.Controls.Add(Me.Label24)
        Me.GrMedidas.Controls.Add(Me.txtI)
        Me.GrMedidas.Controls.Add(Me.txtH)
        Me.GrMedidas.Controls.Add(Me.txtG)
        Me.GrMedidas.Controls.Add(Me.txtF)
        Me.GrMedidas.Controls.Add(Me.txtE)
        Me.GrMedidas.Controls.Add(Me.txtD)
        Me.GrMedidas.Controls.Add(Me.txtC)
        Me.GrMedidas.Controls.Add(Me.txtB)
        Me.GrMedidas.Controls.Add(Me.txtA)
        Me.GrMedidas.Controls.Add(Me.PbxDispositivo)
        Me.GrMedidas.Location = New System.Drawing.Point(18, 74)
        Me.GrMedidas.Name = "GrMedidas"
        Me.GrMedidas.Size = New System.Drawing.Size(824, 392)
        Me.GrMedidas.TabIndex = 32
        Me.GrMedidas.TabStop = False
        Me.GrMedidas.Text = "Medidas do Dispositivo"
        Me.GrMedidas.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(668, 256)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(14, 13)
        Me.Label29.TabIndex = 98
        Me.Label29.Text = "T"
        Me.Label29.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(688, 254)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(52, 20)
        Me.TextBox5.TabIndex = 97
        Me.TextBox5.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(668, 230)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(14, 13)
        Me.Label28.TabIndex = 96
        Me.Label28.Text = "S"
        Me.Label28.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Location = New System.Drawing.Point(688, 228)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(52, 20)
        Me.TextBox4.TabIndex = 95
        Me.TextBox4.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(668, 204)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(15, 13)
        Me.Label27.TabIndex = 94
        Me.Label27.Text = "R"
        Me.Label27.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Location = New System.Drawing.Point(688, 202)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(52, 20)
        Me.TextBox3.TabIndex = 93
        Me.TextBox3.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(668, 180)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(15, 13)
        Me.Label26.TabIndex = 92
        Me.Label26.Text = "Q"
        Me.Label26.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Location = New System.Drawing.Point(688, 176)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(52, 20)
        Me.TextBox2.TabIndex = 91
        Me.TextBox2.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(668, 153)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 13)
        Me.Label25.TabIndex = 90
        Me.Label25.Text = "P"
        Me.Label25.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(688, 151)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(52, 20)
        Me.TextBox1.TabIndex = 89
        Me.TextBox1.Visible = False
        '
        'btnProx
        '
        Me.btnProx.Location = New System.Drawing.Point(656, 375)
        Me.btnProx.Name = "btnProx"
        Me.btnProx.Size = New System.Drawing.Size(67, 23)
        Me.btnProx.TabIndex = 88
        Me.btnProx.Text = "Próx. >"
        Me.btnProx.UseVisualStyleBackColor = True
        '
        'btnAnte
        '
        Me.btnAnte.Location = New System.Drawing.Point(583, 375)
        Me.btnAnte.Name = "btnAnte"
        Me.btnAnte.Size = New System.Drawing.Size(67, 23)
        Me.btnAnte.TabIndex = 87
        Me.btnAnte.Text = "< Ant."
        Me.btnAnte.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(668, 125)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(15, 13)
        Me.Label13.TabIndex = 86
        Me.Label13.Text = "O"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(668, 99)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(15, 13)
        Me.Label14.TabIndex = 85
        Me.Label14.Text = "N"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(668, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 13)
        Me.Label15.TabIndex = 84
        Me.Label15.Text = "M"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(668, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 83
        Me.Label11.Text = "L"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(668, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 13)
        Me.Label12.TabIndex = 82
        Me.Label12.Text = "K"
        '
        'txtO
        '
        Me.txtO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtO.Location = New System.Drawing.Point(688, 123)
        Me.txtO.Name = "txtO"
        Me.txtO.Size = New System.Drawing.Size(52, 20)
        Me.txtO.TabIndex = 81
        '
        'txtN
        '
        Me.txtN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtN.Location = New System.Drawing.Point(688, 97)
        Me.txtN.Name = "txtN"
        Me.txtN.Size = New System.Drawing.Size(52, 20)
        Me.txtN.TabIndex = 80
        '
        'txtM
        '
        Me.txtM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtM.Location = New System.Drawing.Point(688, 71)
        Me.txtM.Name = "txtM"
        Me.txtM.Size = New System.Drawing.Size(52, 20)
        Me.txtM.TabIndex = 79
        '
        'txtL
        '
        Me.txtL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtL.Location = New System.Drawing.Point(688, 45)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(52, 20)
        Me.txtL.TabIndex = 78
        '
        'txtK
        '
        Me.txtK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK.Location = New System.Drawing.Point(688, 19)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(52, 20)
        Me.txtK.TabIndex = 77
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(582, 261)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 13)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "J"
        '
        'txtJ
        '
        Me.txtJ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtJ.Location = New System.Drawing.Point(600, 254)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(52, 20)
        Me.txtJ.TabIndex = 75
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(584, 230)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(10, 13)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "I"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(580, 204)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(15, 13)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "H"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(580, 178)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 13)
        Me.Label18.TabIndex = 72
        Me.Label18.Text = "G"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(580, 151)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 71
        Me.Label19.Text = "F"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(580, 125)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(14, 13)
        Me.Label20.TabIndex = 70
        Me.Label20.Text = "E"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(580, 99)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(15, 13)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "D"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(580, 73)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 13)
        Me.Label22.TabIndex = 68
        Me.Label22.Text = "C"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(580, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 13)
        Me.Label23.TabIndex = 67
        Me.Label23.Text = "B"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(580, 21)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 13)
        Me.Label24.TabIndex = 66
        Me.Label24.Text = "A"
        '
        'txtI
        '
        Me.txtI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtI.Location = New System.Drawing.Point(600, 228)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(52, 20)
        Me.txtI.TabIndex = 65
        '
        'txtH
        '
        Me.txtH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtH.Location = New System.Drawing.Point(600, 202)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(52, 20)
        Me.txtH.TabIndex = 64
        '
        'txtG
        '
        Me.txtG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG.Location = New System.Drawing.Point(600, 176)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(52, 20)
        Me.txtG.TabIndex = 63
        '
        'txtF
        '
        Me.txtF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtF.Location = New System.Drawing.Point(600, 149)
        Me.txtF.Name = "txtF"
        Me.txtF.Size = New System.Drawing.Size(52, 20)
        Me.txtF.TabIndex = 62
        '
        'txtE
        '
        Me.txtE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtE.Location = New System.Drawing.Point(600, 123)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(52, 20)
        Me.txtE.TabIndex = 61
        '
        'txtD
        '
        Me.txtD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtD.Location = New System.Drawing.Point(600, 97)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(52, 20)
        Me.txtD.TabIndex = 60
        '
        'txtC
        '
        Me.txtC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtC.Location = New System.Drawing.Point(600, 71)
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(52, 20)
        Me.txtC.TabIndex = 59
        '
        'txtB
        '
        Me.txtB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtB.Location = New System.Drawing.Point(600, 45)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(52, 20)
        Me.txtB.TabIndex = 58
        '
        'txtA
        '
        Me.txtA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtA.Location = New System.Drawing.Point(600, 19)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(52, 20)
        Me.txtA.TabIndex = 57
        '
        'PbxDispositivo
        '
        Me.PbxDispositivo.Location = New System.Drawing.Point(7, 19)
        Me.PbxDispositivo.Name = "PbxDispositivo"
        Me.PbxDispositivo.Size = New System.Drawing.Size(553, 379)
        Me.PbxDispositivo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PbxDispositivo.TabIndex = 56
        Me.PbxDispositivo.TabStop = False
        '
        'lbDwg2
        '
        Me.lbDwg2.AutoSize = True
        Me.lbDwg2.Location = New System.Drawing.Point(379, 14)
        Me.lbDwg2.Name = "lbDwg2"
        Me.lbDwg2.Size = New System.Drawing.Size(38, 13)
        Me.lbDwg2.TabIndex = 31
        Me.lbDwg2.Text = "Nome:"
        Me.lbDwg2.Visible = False
        '
        'txtDwg
        '
        Me.txtDwg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDwg.Location = New System.Drawing.Point(382, 30)
        Me.txtDwg.Name = "txtDwg"
        Me.txtDwg.Size = New System.Drawing.Size(178, 20)
        Me.txtDwg.TabIndex = 30
        Me.txtDwg.Visible = False
        '
        'lbDwg
        '
        Me.lbDwg.Location = New System.Drawing.Point(22, 14)
        Me.lbDwg.Name = "lbDwg"
        Me.lbDwg.Size = New System.Drawing.Size(304, 45)
        Me.lbDwg.TabIndex = 29
        Me.lbDwg.Text = "Associe blocos a este cadastro, ex: puxador1 - Quando houver mais de um bloco que " & _
    "possa ser associado ao mesmo cadastro separe cada nome por ;"
        Me.lbDwg.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmDadosOutros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(880, 603)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.btnSair1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDadosOutros"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GrMedidas.ResumeLayout(False)
        Me.GrMedidas.PerformLayout()
        CType(Me.PbxDispositivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents txtPreco As System.Windows.Forms.TextBox
    Friend WithEvents btnSair1 As System.Windows.Forms.Button
    Friend WithEvents txtGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtContas As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rdDobradica As System.Windows.Forms.RadioButton
    Friend WithEvents rdParafuso As System.Windows.Forms.RadioButton
    Friend WithEvents rdMinifix As System.Windows.Forms.RadioButton
    Friend WithEvents rdPuxador As System.Windows.Forms.RadioButton
    Friend WithEvents rdCorredica As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents rdAcessorio As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rdPes As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbDwg As System.Windows.Forms.Label
    Friend WithEvents txtDwg As System.Windows.Forms.TextBox
    Friend WithEvents lbDwg2 As System.Windows.Forms.Label
    Friend WithEvents GrMedidas As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtO As System.Windows.Forms.TextBox
    Friend WithEvents txtN As System.Windows.Forms.TextBox
    Friend WithEvents txtM As System.Windows.Forms.TextBox
    Friend WithEvents txtL As System.Windows.Forms.TextBox
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtJ As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents txtE As System.Windows.Forms.TextBox
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents PbxDispositivo As System.Windows.Forms.PictureBox
    Friend WithEvents btnProx As System.Windows.Forms.Button
    Friend WithEvents btnAnte As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents rDLinear As System.Windows.Forms.RadioButton

End Class
