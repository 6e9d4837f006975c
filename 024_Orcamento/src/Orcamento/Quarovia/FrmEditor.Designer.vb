Namespace Orcamento.Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditor))
        Me.cqtrav = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDwg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GrTrav = New System.Windows.Forms.GroupBox()
        Me.btnTrav = New System.Windows.Forms.Panel()
        Me.btnDelTravess = New System.Windows.Forms.PictureBox()
        Me.GrBordas = New System.Windows.Forms.GroupBox()
        Me.btnBordaPta = New System.Windows.Forms.Panel()
        Me.btnDelBordaPta = New System.Windows.Forms.PictureBox()
        Me.GrPlaca = New System.Windows.Forms.GroupBox()
        Me.btnPlacaPta = New System.Windows.Forms.Panel()
        Me.btnDelPlacaPta = New System.Windows.Forms.PictureBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.LbCarregando = New System.Windows.Forms.Label()
        Me.pcLoading3 = New System.Windows.Forms.PictureBox()
        Me.lbPorta = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PicImg = New System.Windows.Forms.PictureBox()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.cpostrav = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.cposs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GrPux = New System.Windows.Forms.GroupBox()
        Me.btnPux = New System.Windows.Forms.Panel()
        Me.btnDelPux = New System.Windows.Forms.PictureBox()
        Me.GrPosicao = New System.Windows.Forms.GroupBox()
        Me.rdCen = New System.Windows.Forms.RadioButton()
        Me.rdSup = New System.Windows.Forms.RadioButton()
        Me.rdEsq = New System.Windows.Forms.RadioButton()
        Me.rdInf = New System.Windows.Forms.RadioButton()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.rdDir = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.cPreviewPorta = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cValorp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImgp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cborda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctrav = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtvFrentes = New System.Windows.Forms.DataGridView()
        Me.cpuxx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GrTrav.SuspendLayout()
        Me.btnTrav.SuspendLayout()
        CType(Me.btnDelTravess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrBordas.SuspendLayout()
        Me.btnBordaPta.SuspendLayout()
        CType(Me.btnDelBordaPta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrPlaca.SuspendLayout()
        Me.btnPlacaPta.SuspendLayout()
        CType(Me.btnDelPlacaPta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcLoading3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrPux.SuspendLayout()
        Me.btnPux.SuspendLayout()
        CType(Me.btnDelPux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrPosicao.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cqtrav
        '
        Me.cqtrav.HeaderText = "qtrav"
        Me.cqtrav.Name = "cqtrav"
        Me.cqtrav.ReadOnly = True
        '
        'cDwg
        '
        Me.cDwg.HeaderText = "Dwg"
        Me.cDwg.Name = "cDwg"
        Me.cDwg.ReadOnly = True
        '
        'GrTrav
        '
        Me.GrTrav.BackColor = System.Drawing.Color.Transparent
        Me.GrTrav.Controls.Add(Me.btnTrav)
        Me.GrTrav.Location = New System.Drawing.Point(323, 263)
        Me.GrTrav.Name = "GrTrav"
        Me.GrTrav.Size = New System.Drawing.Size(267, 106)
        Me.GrTrav.TabIndex = 144
        Me.GrTrav.TabStop = False
        Me.GrTrav.Text = "Travessas"
        Me.GrTrav.Visible = False
        '
        'btnTrav
        '
        Me.btnTrav.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnTrav.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnTrav.Controls.Add(Me.btnDelTravess)
        Me.btnTrav.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTrav.Location = New System.Drawing.Point(15, 20)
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
        'GrBordas
        '
        Me.GrBordas.BackColor = System.Drawing.Color.Transparent
        Me.GrBordas.Controls.Add(Me.btnBordaPta)
        Me.GrBordas.Location = New System.Drawing.Point(323, 151)
        Me.GrBordas.Name = "GrBordas"
        Me.GrBordas.Size = New System.Drawing.Size(267, 106)
        Me.GrBordas.TabIndex = 143
        Me.GrBordas.TabStop = False
        Me.GrBordas.Text = "Bordas"
        '
        'btnBordaPta
        '
        Me.btnBordaPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnBordaPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnBordaPta.Controls.Add(Me.btnDelBordaPta)
        Me.btnBordaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBordaPta.Location = New System.Drawing.Point(15, 22)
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
        'GrPlaca
        '
        Me.GrPlaca.BackColor = System.Drawing.Color.Transparent
        Me.GrPlaca.Controls.Add(Me.btnPlacaPta)
        Me.GrPlaca.Location = New System.Drawing.Point(323, 32)
        Me.GrPlaca.Name = "GrPlaca"
        Me.GrPlaca.Size = New System.Drawing.Size(267, 113)
        Me.GrPlaca.TabIndex = 142
        Me.GrPlaca.TabStop = False
        Me.GrPlaca.Text = "Placa/Vidro"
        '
        'btnPlacaPta
        '
        Me.btnPlacaPta.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPlacaPta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPlacaPta.Controls.Add(Me.btnDelPlacaPta)
        Me.btnPlacaPta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlacaPta.Location = New System.Drawing.Point(15, 22)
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
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnCancelar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCancelar.Location = New System.Drawing.Point(596, 515)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(265, 40)
        Me.btnCancelar.TabIndex = 135
        Me.btnCancelar.Text = "Sair"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnAplicar
        '
        Me.btnAplicar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAplicar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAplicar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnAplicar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAplicar.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnAplicar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAplicar.Location = New System.Drawing.Point(596, 439)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(265, 70)
        Me.btnAplicar.TabIndex = 129
        Me.btnAplicar.Text = "Aplicar"
        Me.btnAplicar.UseVisualStyleBackColor = False
        '
        'LbCarregando
        '
        Me.LbCarregando.AutoSize = True
        Me.LbCarregando.Location = New System.Drawing.Point(663, 263)
        Me.LbCarregando.Name = "LbCarregando"
        Me.LbCarregando.Size = New System.Drawing.Size(71, 13)
        Me.LbCarregando.TabIndex = 136
        Me.LbCarregando.Text = "Carregando..."
        Me.LbCarregando.Visible = False
        '
        'pcLoading3
        '
        Me.pcLoading3.BackColor = System.Drawing.Color.Transparent
        Me.pcLoading3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pcLoading3.Location = New System.Drawing.Point(607, 246)
        Me.pcLoading3.Name = "pcLoading3"
        Me.pcLoading3.Size = New System.Drawing.Size(52, 45)
        Me.pcLoading3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pcLoading3.TabIndex = 137
        Me.pcLoading3.TabStop = False
        Me.pcLoading3.Visible = False
        '
        'lbPorta
        '
        Me.lbPorta.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbPorta.Location = New System.Drawing.Point(697, 220)
        Me.lbPorta.Name = "lbPorta"
        Me.lbPorta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbPorta.Size = New System.Drawing.Size(164, 37)
        Me.lbPorta.TabIndex = 141
        Me.lbPorta.Text = "..."
        Me.lbPorta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(604, 221)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 140
        Me.Label7.Text = "Modelo da porta:"
        '
        'PicImg
        '
        Me.PicImg.BackColor = System.Drawing.Color.Transparent
        Me.PicImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicImg.Location = New System.Drawing.Point(607, 21)
        Me.PicImg.Name = "PicImg"
        Me.PicImg.Size = New System.Drawing.Size(254, 196)
        Me.PicImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicImg.TabIndex = 139
        Me.PicImg.TabStop = False
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSalvar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalvar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnSalvar.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.btnSalvar.Location = New System.Drawing.Point(198, 500)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(50, 50)
        Me.btnSalvar.TabIndex = 138
        Me.btnSalvar.UseVisualStyleBackColor = False
        Me.btnSalvar.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnDelete.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.btnDelete.Location = New System.Drawing.Point(142, 500)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(50, 50)
        Me.btnDelete.TabIndex = 134
        Me.btnDelete.UseVisualStyleBackColor = False
        Me.btnDelete.Visible = False
        '
        'cpostrav
        '
        Me.cpostrav.HeaderText = "postrav"
        Me.cpostrav.Name = "cpostrav"
        Me.cpostrav.ReadOnly = True
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnAdd.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.btnAdd.Location = New System.Drawing.Point(30, 500)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(50, 50)
        Me.btnAdd.TabIndex = 132
        Me.btnAdd.UseVisualStyleBackColor = False
        Me.btnAdd.Visible = False
        '
        'cposs
        '
        Me.cposs.HeaderText = "pos"
        Me.cposs.Name = "cposs"
        Me.cposs.ReadOnly = True
        '
        'GrPux
        '
        Me.GrPux.BackColor = System.Drawing.Color.Transparent
        Me.GrPux.Controls.Add(Me.btnPux)
        Me.GrPux.Controls.Add(Me.GrPosicao)
        Me.GrPux.Location = New System.Drawing.Point(323, 375)
        Me.GrPux.Name = "GrPux"
        Me.GrPux.Size = New System.Drawing.Size(267, 180)
        Me.GrPux.TabIndex = 145
        Me.GrPux.TabStop = False
        Me.GrPux.Text = "Puxador"
        '
        'btnPux
        '
        Me.btnPux.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPux.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnPux.Controls.Add(Me.btnDelPux)
        Me.btnPux.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPux.Location = New System.Drawing.Point(15, 19)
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
        'GrPosicao
        '
        Me.GrPosicao.Controls.Add(Me.rdCen)
        Me.GrPosicao.Controls.Add(Me.rdSup)
        Me.GrPosicao.Controls.Add(Me.rdEsq)
        Me.GrPosicao.Controls.Add(Me.rdInf)
        Me.GrPosicao.Controls.Add(Me.PictureBox6)
        Me.GrPosicao.Controls.Add(Me.rdDir)
        Me.GrPosicao.Location = New System.Drawing.Point(15, 95)
        Me.GrPosicao.Name = "GrPosicao"
        Me.GrPosicao.Size = New System.Drawing.Size(240, 75)
        Me.GrPosicao.TabIndex = 55
        Me.GrPosicao.TabStop = False
        Me.GrPosicao.Text = "Posição"
        '
        'rdCen
        '
        Me.rdCen.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdCen.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rdCen.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rdCen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdCen.Location = New System.Drawing.Point(187, 37)
        Me.rdCen.Name = "rdCen"
        Me.rdCen.Size = New System.Drawing.Size(16, 8)
        Me.rdCen.TabIndex = 30
        Me.rdCen.TabStop = True
        Me.rdCen.UseVisualStyleBackColor = True
        '
        'rdSup
        '
        Me.rdSup.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdSup.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rdSup.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rdSup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdSup.Location = New System.Drawing.Point(175, 14)
        Me.rdSup.Name = "rdSup"
        Me.rdSup.Size = New System.Drawing.Size(40, 8)
        Me.rdSup.TabIndex = 25
        Me.rdSup.TabStop = True
        Me.rdSup.UseVisualStyleBackColor = True
        '
        'rdEsq
        '
        Me.rdEsq.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rdEsq.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rdEsq.Location = New System.Drawing.Point(12, 24)
        Me.rdEsq.Name = "rdEsq"
        Me.rdEsq.Size = New System.Drawing.Size(157, 32)
        Me.rdEsq.TabIndex = 28
        Me.rdEsq.TabStop = True
        Me.rdEsq.Text = "Lado esquerdo e direito"
        Me.rdEsq.UseVisualStyleBackColor = True
        '
        'rdInf
        '
        Me.rdInf.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdInf.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rdInf.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rdInf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdInf.Location = New System.Drawing.Point(175, 60)
        Me.rdInf.Name = "rdInf"
        Me.rdInf.Size = New System.Drawing.Size(40, 8)
        Me.rdInf.TabIndex = 27
        Me.rdInf.TabStop = True
        Me.rdInf.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.BurlyWood
        Me.PictureBox6.Location = New System.Drawing.Point(175, 21)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox6.TabIndex = 26
        Me.PictureBox6.TabStop = False
        '
        'rdDir
        '
        Me.rdDir.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdDir.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.rdDir.FlatAppearance.CheckedBackColor = System.Drawing.Color.Blue
        Me.rdDir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdDir.Location = New System.Drawing.Point(214, 21)
        Me.rdDir.Name = "rdDir"
        Me.rdDir.Size = New System.Drawing.Size(8, 40)
        Me.rdDir.TabIndex = 29
        Me.rdDir.TabStop = True
        Me.rdDir.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Frentes cadastradas"
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEdit.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnEdit.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.btnEdit.Location = New System.Drawing.Point(86, 500)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(50, 50)
        Me.btnEdit.TabIndex = 133
        Me.btnEdit.UseVisualStyleBackColor = False
        Me.btnEdit.Visible = False
        '
        'cPreviewPorta
        '
        Me.cPreviewPorta.HeaderText = "Prev"
        Me.cPreviewPorta.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cPreviewPorta.Name = "cPreviewPorta"
        Me.cPreviewPorta.ReadOnly = True
        Me.cPreviewPorta.Width = 40
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Codigo"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 45
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 12
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'cTipop
        '
        Me.cTipop.HeaderText = "Tipo"
        Me.cTipop.Name = "cTipop"
        Me.cTipop.ReadOnly = True
        '
        'cValorp
        '
        Me.cValorp.HeaderText = "Valor"
        Me.cValorp.Name = "cValorp"
        Me.cValorp.ReadOnly = True
        '
        'cImgp
        '
        Me.cImgp.HeaderText = "Imagem"
        Me.cImgp.Name = "cImgp"
        Me.cImgp.ReadOnly = True
        '
        'ch
        '
        Me.ch.HeaderText = "ch"
        Me.ch.Name = "ch"
        Me.ch.ReadOnly = True
        '
        'cborda
        '
        Me.cborda.HeaderText = "borda"
        Me.cborda.Name = "cborda"
        Me.cborda.ReadOnly = True
        '
        'ctrav
        '
        Me.ctrav.HeaderText = "trav"
        Me.ctrav.Name = "ctrav"
        Me.ctrav.ReadOnly = True
        '
        'DtvFrentes
        '
        Me.DtvFrentes.AllowUserToAddRows = False
        Me.DtvFrentes.AllowUserToDeleteRows = False
        Me.DtvFrentes.AllowUserToResizeRows = False
        Me.DtvFrentes.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvFrentes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DtvFrentes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvFrentes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cPreviewPorta, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn1, Me.cTipop, Me.cValorp, Me.cImgp, Me.ch, Me.cborda, Me.ctrav, Me.cpuxx, Me.cposs, Me.cqtrav, Me.cpostrav, Me.cDwg})
        Me.DtvFrentes.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvFrentes.Location = New System.Drawing.Point(30, 39)
        Me.DtvFrentes.MultiSelect = False
        Me.DtvFrentes.Name = "DtvFrentes"
        Me.DtvFrentes.ReadOnly = True
        Me.DtvFrentes.RowHeadersWidth = 5
        Me.DtvFrentes.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvFrentes.RowTemplate.Height = 35
        Me.DtvFrentes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvFrentes.Size = New System.Drawing.Size(287, 455)
        Me.DtvFrentes.TabIndex = 131
        '
        'cpuxx
        '
        Me.cpuxx.HeaderText = "pux"
        Me.cpuxx.Name = "cpuxx"
        Me.cpuxx.ReadOnly = True
        '
        'Timer1
        '
        '
        'FrmEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 576)
        Me.Controls.Add(Me.GrTrav)
        Me.Controls.Add(Me.GrBordas)
        Me.Controls.Add(Me.GrPlaca)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAplicar)
        Me.Controls.Add(Me.LbCarregando)
        Me.Controls.Add(Me.pcLoading3)
        Me.Controls.Add(Me.lbPorta)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PicImg)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GrPux)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.DtvFrentes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor de porta"
        Me.GrTrav.ResumeLayout(False)
        Me.btnTrav.ResumeLayout(False)
        CType(Me.btnDelTravess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrBordas.ResumeLayout(False)
        Me.btnBordaPta.ResumeLayout(False)
        CType(Me.btnDelBordaPta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrPlaca.ResumeLayout(False)
        Me.btnPlacaPta.ResumeLayout(False)
        CType(Me.btnDelPlacaPta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcLoading3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrPux.ResumeLayout(False)
        Me.btnPux.ResumeLayout(False)
        CType(Me.btnDelPux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrPosicao.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvFrentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cqtrav As DataGridViewTextBoxColumn
    Friend WithEvents cDwg As DataGridViewTextBoxColumn
    Friend WithEvents GrTrav As GroupBox
    Friend WithEvents btnTrav As Panel
    Friend WithEvents btnDelTravess As PictureBox
    Friend WithEvents GrBordas As GroupBox
    Friend WithEvents btnBordaPta As Panel
    Friend WithEvents btnDelBordaPta As PictureBox
    Friend WithEvents GrPlaca As GroupBox
    Friend WithEvents btnPlacaPta As Panel
    Friend WithEvents btnDelPlacaPta As PictureBox
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnAplicar As Button
    Friend WithEvents LbCarregando As Label
    Friend WithEvents pcLoading3 As PictureBox
    Friend WithEvents lbPorta As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents PicImg As PictureBox
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents cpostrav As DataGridViewTextBoxColumn
    Friend WithEvents btnAdd As Button
    Friend WithEvents cposs As DataGridViewTextBoxColumn
    Friend WithEvents GrPux As GroupBox
    Friend WithEvents btnPux As Panel
    Friend WithEvents btnDelPux As PictureBox
    Friend WithEvents GrPosicao As GroupBox
    Friend WithEvents rdCen As RadioButton
    Friend WithEvents rdSup As RadioButton
    Friend WithEvents rdEsq As RadioButton
    Friend WithEvents rdInf As RadioButton
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents rdDir As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents btnEdit As Button
    Friend WithEvents cPreviewPorta As DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents cTipop As DataGridViewTextBoxColumn
    Friend WithEvents cValorp As DataGridViewTextBoxColumn
    Friend WithEvents cImgp As DataGridViewTextBoxColumn
    Friend WithEvents ch As DataGridViewTextBoxColumn
    Friend WithEvents cborda As DataGridViewTextBoxColumn
    Friend WithEvents ctrav As DataGridViewTextBoxColumn
    Friend WithEvents DtvFrentes As DataGridView
    Friend WithEvents cpuxx As DataGridViewTextBoxColumn
    Friend WithEvents Timer1 As Timer
End Class
End Namespace
