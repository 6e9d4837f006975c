<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrcamento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrcamento))
        Me.btnGerar = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnCustos = New System.Windows.Forms.Button()
        Me.DtvOrca = New System.Windows.Forms.DataGridView()
        Me.preview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Precototal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Img = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.GrFaturamento = New System.Windows.Forms.GroupBox()
        Me.btnEditEnd = New System.Windows.Forms.Button()
        Me.LbUF = New System.Windows.Forms.Label()
        Me.LbCidade = New System.Windows.Forms.Label()
        Me.LbNumero = New System.Windows.Forms.Label()
        Me.LbCEP = New System.Windows.Forms.Label()
        Me.LbBairro = New System.Windows.Forms.Label()
        Me.LbEndereco = New System.Windows.Forms.Label()
        Me.chkcobranca = New System.Windows.Forms.CheckBox()
        Me.chkentrega = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbProjeto = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LbVendedor = New System.Windows.Forms.Label()
        Me.LbData = New System.Windows.Forms.Label()
        Me.TxtPedido = New System.Windows.Forms.TextBox()
        Me.chkFaturamento = New System.Windows.Forms.CheckBox()
        Me.GrObs = New System.Windows.Forms.GroupBox()
        Me.BtnSalvarObs = New System.Windows.Forms.Button()
        Me.BtnEditObs = New System.Windows.Forms.Button()
        Me.TxtObs = New System.Windows.Forms.RichTextBox()
        Me.GrValor = New System.Windows.Forms.GroupBox()
        Me.LbTotal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.LbFrete = New System.Windows.Forms.Label()
        Me.LbDesconto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LbValor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrEntrega = New System.Windows.Forms.GroupBox()
        Me.btnEditEnd2 = New System.Windows.Forms.Button()
        Me.LbUf2 = New System.Windows.Forms.Label()
        Me.LbCidade2 = New System.Windows.Forms.Label()
        Me.LbNumero2 = New System.Windows.Forms.Label()
        Me.LbCEP2 = New System.Windows.Forms.Label()
        Me.LbBairro2 = New System.Windows.Forms.Label()
        Me.LbEndereco2 = New System.Windows.Forms.Label()
        Me.GrCobranca = New System.Windows.Forms.GroupBox()
        Me.btnEditEnd3 = New System.Windows.Forms.Button()
        Me.LbUf3 = New System.Windows.Forms.Label()
        Me.LbCidade3 = New System.Windows.Forms.Label()
        Me.LbNumero3 = New System.Windows.Forms.Label()
        Me.LbCEP3 = New System.Windows.Forms.Label()
        Me.LbBairro3 = New System.Windows.Forms.Label()
        Me.LbEndereco3 = New System.Windows.Forms.Label()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOrdComp = New System.Windows.Forms.TextBox()
        Me.txtNfe = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GrCliente = New System.Windows.Forms.GroupBox()
        Me.lbPais = New System.Windows.Forms.Label()
        Me.LbCodClient = New System.Windows.Forms.Label()
        Me.LbEmail = New System.Windows.Forms.Label()
        Me.LbTel = New System.Windows.Forms.Label()
        Me.LbContato = New System.Windows.Forms.Label()
        Me.LbIe = New System.Windows.Forms.Label()
        Me.LbCnpj = New System.Windows.Forms.Label()
        Me.LbFantasia = New System.Windows.Forms.Label()
        Me.LbNomeCliente = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.DtvOrca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrFaturamento.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GrObs.SuspendLayout()
        Me.GrValor.SuspendLayout()
        Me.GrEntrega.SuspendLayout()
        Me.GrCobranca.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrCliente.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGerar
        '
        Me.btnGerar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnGerar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGerar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGerar.Location = New System.Drawing.Point(528, 12)
        Me.btnGerar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnGerar.Name = "btnGerar"
        Me.btnGerar.Size = New System.Drawing.Size(63, 60)
        Me.btnGerar.TabIndex = 29
        Me.btnGerar.Text = "Salvar"
        Me.btnGerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGerar.UseVisualStyleBackColor = True
        Me.btnGerar.Visible = False
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(835, 12)
        Me.btnSair.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(63, 60)
        Me.btnSair.TabIndex = 28
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'btnCustos
        '
        Me.btnCustos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCustos.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCustos.Location = New System.Drawing.Point(386, 12)
        Me.btnCustos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCustos.Name = "btnCustos"
        Me.btnCustos.Size = New System.Drawing.Size(63, 60)
        Me.btnCustos.TabIndex = 27
        Me.btnCustos.Text = "Custos"
        Me.btnCustos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCustos.UseVisualStyleBackColor = True
        Me.btnCustos.Visible = False
        '
        'DtvOrca
        '
        Me.DtvOrca.AllowUserToAddRows = False
        Me.DtvOrca.AllowUserToDeleteRows = False
        Me.DtvOrca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DtvOrca.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvOrca.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvOrca.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.preview, Me.Codigo, Me.Descricao, Me.Quant, Me.PrecoUnit, Me.Precototal, Me.Img})
        Me.DtvOrca.Location = New System.Drawing.Point(1, 325)
        Me.DtvOrca.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DtvOrca.MultiSelect = False
        Me.DtvOrca.Name = "DtvOrca"
        Me.DtvOrca.ReadOnly = True
        Me.DtvOrca.RowHeadersWidth = 10
        Me.DtvOrca.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DtvOrca.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DtvOrca.RowTemplate.Height = 70
        Me.DtvOrca.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvOrca.ShowCellErrors = False
        Me.DtvOrca.ShowRowErrors = False
        Me.DtvOrca.Size = New System.Drawing.Size(901, 296)
        Me.DtvOrca.TabIndex = 22
        '
        'preview
        '
        Me.preview.Description = "Modificar imagem manualmente"
        Me.preview.Frozen = True
        Me.preview.HeaderText = "Preview"
        Me.preview.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.preview.Name = "preview"
        Me.preview.ReadOnly = True
        Me.preview.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.preview.ToolTipText = "Modificar imagem manualmente"
        Me.preview.Visible = False
        Me.preview.Width = 90
        '
        'Codigo
        '
        Me.Codigo.Frozen = True
        Me.Codigo.HeaderText = "Codigo"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.ReadOnly = True
        Me.Codigo.Width = 150
        '
        'Descricao
        '
        Me.Descricao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        '
        'Quant
        '
        Me.Quant.HeaderText = "Quant"
        Me.Quant.Name = "Quant"
        Me.Quant.ReadOnly = True
        Me.Quant.Width = 70
        '
        'PrecoUnit
        '
        Me.PrecoUnit.HeaderText = "Preço Unit."
        Me.PrecoUnit.Name = "PrecoUnit"
        Me.PrecoUnit.ReadOnly = True
        '
        'Precototal
        '
        Me.Precototal.HeaderText = "Preço Total"
        Me.Precototal.Name = "Precototal"
        Me.Precototal.ReadOnly = True
        Me.Precototal.Width = 140
        '
        'Img
        '
        Me.Img.HeaderText = "Img"
        Me.Img.Name = "Img"
        Me.Img.ReadOnly = True
        Me.Img.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnImprimir.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnImprimir.Location = New System.Drawing.Point(315, 12)
        Me.btnImprimir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(63, 60)
        Me.btnImprimir.TabIndex = 26
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnCliente
        '
        Me.btnCliente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCliente.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCliente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCliente.Location = New System.Drawing.Point(244, 12)
        Me.btnCliente.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(63, 60)
        Me.btnCliente.TabIndex = 30
        Me.btnCliente.Text = "Cliente"
        Me.btnCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'GrFaturamento
        '
        Me.GrFaturamento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrFaturamento.BackColor = System.Drawing.Color.Transparent
        Me.GrFaturamento.Controls.Add(Me.btnEditEnd)
        Me.GrFaturamento.Controls.Add(Me.LbUF)
        Me.GrFaturamento.Controls.Add(Me.LbCidade)
        Me.GrFaturamento.Controls.Add(Me.LbNumero)
        Me.GrFaturamento.Controls.Add(Me.LbCEP)
        Me.GrFaturamento.Controls.Add(Me.LbBairro)
        Me.GrFaturamento.Controls.Add(Me.LbEndereco)
        Me.GrFaturamento.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrFaturamento.Location = New System.Drawing.Point(453, 3)
        Me.GrFaturamento.Name = "GrFaturamento"
        Me.GrFaturamento.Size = New System.Drawing.Size(445, 74)
        Me.GrFaturamento.TabIndex = 34
        Me.GrFaturamento.TabStop = False
        Me.GrFaturamento.Text = "Endereço Faturamento"
        '
        'btnEditEnd
        '
        Me.btnEditEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd.Location = New System.Drawing.Point(381, 18)
        Me.btnEditEnd.Name = "btnEditEnd"
        Me.btnEditEnd.Size = New System.Drawing.Size(50, 39)
        Me.btnEditEnd.TabIndex = 12
        Me.btnEditEnd.UseVisualStyleBackColor = True
        '
        'LbUF
        '
        Me.LbUF.AutoSize = True
        Me.LbUF.Location = New System.Drawing.Point(247, 33)
        Me.LbUF.Name = "LbUF"
        Me.LbUF.Size = New System.Drawing.Size(16, 14)
        Me.LbUF.TabIndex = 11
        Me.LbUF.Text = "..."
        '
        'LbCidade
        '
        Me.LbCidade.AutoSize = True
        Me.LbCidade.Location = New System.Drawing.Point(115, 33)
        Me.LbCidade.Name = "LbCidade"
        Me.LbCidade.Size = New System.Drawing.Size(16, 14)
        Me.LbCidade.TabIndex = 10
        Me.LbCidade.Text = "..."
        '
        'LbNumero
        '
        Me.LbNumero.AutoSize = True
        Me.LbNumero.Location = New System.Drawing.Point(334, 18)
        Me.LbNumero.Name = "LbNumero"
        Me.LbNumero.Size = New System.Drawing.Size(16, 14)
        Me.LbNumero.TabIndex = 9
        Me.LbNumero.Text = "..."
        '
        'LbCEP
        '
        Me.LbCEP.AutoSize = True
        Me.LbCEP.Location = New System.Drawing.Point(19, 48)
        Me.LbCEP.Name = "LbCEP"
        Me.LbCEP.Size = New System.Drawing.Size(16, 14)
        Me.LbCEP.TabIndex = 6
        Me.LbCEP.Text = "..."
        '
        'LbBairro
        '
        Me.LbBairro.AutoSize = True
        Me.LbBairro.Location = New System.Drawing.Point(19, 33)
        Me.LbBairro.Name = "LbBairro"
        Me.LbBairro.Size = New System.Drawing.Size(16, 14)
        Me.LbBairro.TabIndex = 3
        Me.LbBairro.Text = "..."
        '
        'LbEndereco
        '
        Me.LbEndereco.Location = New System.Drawing.Point(19, 18)
        Me.LbEndereco.Name = "LbEndereco"
        Me.LbEndereco.Size = New System.Drawing.Size(301, 15)
        Me.LbEndereco.TabIndex = 2
        Me.LbEndereco.Text = "..."
        '
        'chkcobranca
        '
        Me.chkcobranca.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcobranca.ForeColor = System.Drawing.Color.Black
        Me.chkcobranca.Location = New System.Drawing.Point(4, 51)
        Me.chkcobranca.Name = "chkcobranca"
        Me.chkcobranca.Size = New System.Drawing.Size(74, 20)
        Me.chkcobranca.TabIndex = 8
        Me.chkcobranca.Text = "Cobrança"
        Me.chkcobranca.UseVisualStyleBackColor = True
        '
        'chkentrega
        '
        Me.chkentrega.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkentrega.Location = New System.Drawing.Point(4, 35)
        Me.chkentrega.Name = "chkentrega"
        Me.chkentrega.Size = New System.Drawing.Size(74, 18)
        Me.chkentrega.TabIndex = 7
        Me.chkentrega.Text = "Entrega"
        Me.chkentrega.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.lbProjeto)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.LbVendedor)
        Me.GroupBox3.Controls.Add(Me.LbData)
        Me.GroupBox3.Controls.Add(Me.TxtPedido)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(775, 75)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pedido"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(163, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 14)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Projeto:"
        '
        'lbProjeto
        '
        Me.lbProjeto.Location = New System.Drawing.Point(218, 44)
        Me.lbProjeto.Name = "lbProjeto"
        Me.lbProjeto.Size = New System.Drawing.Size(316, 15)
        Me.lbProjeto.TabIndex = 4
        Me.lbProjeto.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Usuário:"
        '
        'LbVendedor
        '
        Me.LbVendedor.AutoSize = True
        Me.LbVendedor.Location = New System.Drawing.Point(218, 21)
        Me.LbVendedor.Name = "LbVendedor"
        Me.LbVendedor.Size = New System.Drawing.Size(16, 14)
        Me.LbVendedor.TabIndex = 2
        Me.LbVendedor.Text = "..."
        '
        'LbData
        '
        Me.LbData.AutoSize = True
        Me.LbData.Location = New System.Drawing.Point(17, 44)
        Me.LbData.Name = "LbData"
        Me.LbData.Size = New System.Drawing.Size(16, 14)
        Me.LbData.TabIndex = 1
        Me.LbData.Text = "..."
        '
        'TxtPedido
        '
        Me.TxtPedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPedido.Font = New System.Drawing.Font("Eras Demi ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPedido.Location = New System.Drawing.Point(20, 26)
        Me.TxtPedido.Name = "TxtPedido"
        Me.TxtPedido.ReadOnly = True
        Me.TxtPedido.Size = New System.Drawing.Size(107, 15)
        Me.TxtPedido.TabIndex = 0
        Me.TxtPedido.WordWrap = False
        '
        'chkFaturamento
        '
        Me.chkFaturamento.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFaturamento.Location = New System.Drawing.Point(4, 18)
        Me.chkFaturamento.Name = "chkFaturamento"
        Me.chkFaturamento.Size = New System.Drawing.Size(95, 18)
        Me.chkFaturamento.TabIndex = 9
        Me.chkFaturamento.Text = "Faturamento"
        Me.chkFaturamento.UseVisualStyleBackColor = True
        '
        'GrObs
        '
        Me.GrObs.BackColor = System.Drawing.Color.Transparent
        Me.GrObs.Controls.Add(Me.BtnSalvarObs)
        Me.GrObs.Controls.Add(Me.BtnEditObs)
        Me.GrObs.Controls.Add(Me.TxtObs)
        Me.GrObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrObs.Location = New System.Drawing.Point(3, 3)
        Me.GrObs.Name = "GrObs"
        Me.GrObs.Size = New System.Drawing.Size(599, 105)
        Me.GrObs.TabIndex = 36
        Me.GrObs.TabStop = False
        Me.GrObs.Text = "Observações"
        '
        'BtnSalvarObs
        '
        Me.BtnSalvarObs.Enabled = False
        Me.BtnSalvarObs.Location = New System.Drawing.Point(535, 60)
        Me.BtnSalvarObs.Name = "BtnSalvarObs"
        Me.BtnSalvarObs.Size = New System.Drawing.Size(50, 39)
        Me.BtnSalvarObs.TabIndex = 5
        Me.BtnSalvarObs.UseVisualStyleBackColor = True
        '
        'BtnEditObs
        '
        Me.BtnEditObs.Location = New System.Drawing.Point(535, 18)
        Me.BtnEditObs.Name = "BtnEditObs"
        Me.BtnEditObs.Size = New System.Drawing.Size(50, 39)
        Me.BtnEditObs.TabIndex = 4
        Me.BtnEditObs.UseVisualStyleBackColor = True
        '
        'TxtObs
        '
        Me.TxtObs.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtObs.Location = New System.Drawing.Point(15, 21)
        Me.TxtObs.Name = "TxtObs"
        Me.TxtObs.ReadOnly = True
        Me.TxtObs.Size = New System.Drawing.Size(514, 78)
        Me.TxtObs.TabIndex = 3
        Me.TxtObs.Text = ""
        '
        'GrValor
        '
        Me.GrValor.BackColor = System.Drawing.Color.Transparent
        Me.GrValor.Controls.Add(Me.LbTotal)
        Me.GrValor.Controls.Add(Me.Label5)
        Me.GrValor.Controls.Add(Me.TxtDesconto)
        Me.GrValor.Controls.Add(Me.LbFrete)
        Me.GrValor.Controls.Add(Me.LbDesconto)
        Me.GrValor.Controls.Add(Me.Label3)
        Me.GrValor.Controls.Add(Me.LbValor)
        Me.GrValor.Controls.Add(Me.Label1)
        Me.GrValor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrValor.Location = New System.Drawing.Point(608, 3)
        Me.GrValor.Name = "GrValor"
        Me.GrValor.Size = New System.Drawing.Size(290, 105)
        Me.GrValor.TabIndex = 37
        Me.GrValor.TabStop = False
        Me.GrValor.Text = "Valor"
        '
        'LbTotal
        '
        Me.LbTotal.AutoSize = True
        Me.LbTotal.Location = New System.Drawing.Point(129, 18)
        Me.LbTotal.Name = "LbTotal"
        Me.LbTotal.Size = New System.Drawing.Size(14, 15)
        Me.LbTotal.TabIndex = 9
        Me.LbTotal.Text = "0"
        Me.LbTotal.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(190, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "%"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Location = New System.Drawing.Point(132, 38)
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(52, 22)
        Me.TxtDesconto.TabIndex = 7
        '
        'LbFrete
        '
        Me.LbFrete.AutoSize = True
        Me.LbFrete.Location = New System.Drawing.Point(72, 18)
        Me.LbFrete.Name = "LbFrete"
        Me.LbFrete.Size = New System.Drawing.Size(14, 15)
        Me.LbFrete.TabIndex = 5
        Me.LbFrete.Text = "0"
        Me.LbFrete.Visible = False
        '
        'LbDesconto
        '
        Me.LbDesconto.AutoSize = True
        Me.LbDesconto.Location = New System.Drawing.Point(72, 44)
        Me.LbDesconto.Name = "LbDesconto"
        Me.LbDesconto.Size = New System.Drawing.Size(14, 15)
        Me.LbDesconto.TabIndex = 6
        Me.LbDesconto.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Desconto:"
        '
        'LbValor
        '
        Me.LbValor.AutoSize = True
        Me.LbValor.Font = New System.Drawing.Font("Eras Demi ITC", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbValor.Location = New System.Drawing.Point(159, 78)
        Me.LbValor.Name = "LbValor"
        Me.LbValor.Size = New System.Drawing.Size(23, 24)
        Me.LbValor.TabIndex = 3
        Me.LbValor.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Eras Demi ITC", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Valor Total: R$"
        '
        'GrEntrega
        '
        Me.GrEntrega.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrEntrega.BackColor = System.Drawing.Color.Transparent
        Me.GrEntrega.Controls.Add(Me.btnEditEnd2)
        Me.GrEntrega.Controls.Add(Me.LbUf2)
        Me.GrEntrega.Controls.Add(Me.LbCidade2)
        Me.GrEntrega.Controls.Add(Me.LbNumero2)
        Me.GrEntrega.Controls.Add(Me.LbCEP2)
        Me.GrEntrega.Controls.Add(Me.LbBairro2)
        Me.GrEntrega.Controls.Add(Me.LbEndereco2)
        Me.GrEntrega.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrEntrega.Location = New System.Drawing.Point(3, 83)
        Me.GrEntrega.Name = "GrEntrega"
        Me.GrEntrega.Size = New System.Drawing.Size(444, 74)
        Me.GrEntrega.TabIndex = 39
        Me.GrEntrega.TabStop = False
        Me.GrEntrega.Text = "Endereço de Entrega"
        '
        'btnEditEnd2
        '
        Me.btnEditEnd2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd2.Location = New System.Drawing.Point(382, 21)
        Me.btnEditEnd2.Name = "btnEditEnd2"
        Me.btnEditEnd2.Size = New System.Drawing.Size(50, 39)
        Me.btnEditEnd2.TabIndex = 18
        Me.btnEditEnd2.UseVisualStyleBackColor = True
        '
        'LbUf2
        '
        Me.LbUf2.AutoSize = True
        Me.LbUf2.Location = New System.Drawing.Point(250, 33)
        Me.LbUf2.Name = "LbUf2"
        Me.LbUf2.Size = New System.Drawing.Size(16, 14)
        Me.LbUf2.TabIndex = 17
        Me.LbUf2.Text = "..."
        '
        'LbCidade2
        '
        Me.LbCidade2.AutoSize = True
        Me.LbCidade2.Location = New System.Drawing.Point(118, 33)
        Me.LbCidade2.Name = "LbCidade2"
        Me.LbCidade2.Size = New System.Drawing.Size(16, 14)
        Me.LbCidade2.TabIndex = 16
        Me.LbCidade2.Text = "..."
        '
        'LbNumero2
        '
        Me.LbNumero2.AutoSize = True
        Me.LbNumero2.Location = New System.Drawing.Point(341, 18)
        Me.LbNumero2.Name = "LbNumero2"
        Me.LbNumero2.Size = New System.Drawing.Size(16, 14)
        Me.LbNumero2.TabIndex = 15
        Me.LbNumero2.Text = "..."
        '
        'LbCEP2
        '
        Me.LbCEP2.AutoSize = True
        Me.LbCEP2.Location = New System.Drawing.Point(22, 48)
        Me.LbCEP2.Name = "LbCEP2"
        Me.LbCEP2.Size = New System.Drawing.Size(16, 14)
        Me.LbCEP2.TabIndex = 14
        Me.LbCEP2.Text = "..."
        '
        'LbBairro2
        '
        Me.LbBairro2.AutoSize = True
        Me.LbBairro2.Location = New System.Drawing.Point(22, 33)
        Me.LbBairro2.Name = "LbBairro2"
        Me.LbBairro2.Size = New System.Drawing.Size(16, 14)
        Me.LbBairro2.TabIndex = 13
        Me.LbBairro2.Text = "..."
        '
        'LbEndereco2
        '
        Me.LbEndereco2.Location = New System.Drawing.Point(22, 18)
        Me.LbEndereco2.Name = "LbEndereco2"
        Me.LbEndereco2.Size = New System.Drawing.Size(313, 15)
        Me.LbEndereco2.TabIndex = 12
        Me.LbEndereco2.Text = "..."
        '
        'GrCobranca
        '
        Me.GrCobranca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrCobranca.BackColor = System.Drawing.Color.Transparent
        Me.GrCobranca.Controls.Add(Me.btnEditEnd3)
        Me.GrCobranca.Controls.Add(Me.LbUf3)
        Me.GrCobranca.Controls.Add(Me.LbCidade3)
        Me.GrCobranca.Controls.Add(Me.LbNumero3)
        Me.GrCobranca.Controls.Add(Me.LbCEP3)
        Me.GrCobranca.Controls.Add(Me.LbBairro3)
        Me.GrCobranca.Controls.Add(Me.LbEndereco3)
        Me.GrCobranca.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrCobranca.Location = New System.Drawing.Point(453, 83)
        Me.GrCobranca.Name = "GrCobranca"
        Me.GrCobranca.Size = New System.Drawing.Size(445, 74)
        Me.GrCobranca.TabIndex = 35
        Me.GrCobranca.TabStop = False
        Me.GrCobranca.Text = "Endereço de Cobrança"
        '
        'btnEditEnd3
        '
        Me.btnEditEnd3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd3.Location = New System.Drawing.Point(381, 21)
        Me.btnEditEnd3.Name = "btnEditEnd3"
        Me.btnEditEnd3.Size = New System.Drawing.Size(50, 39)
        Me.btnEditEnd3.TabIndex = 18
        Me.btnEditEnd3.UseVisualStyleBackColor = True
        '
        'LbUf3
        '
        Me.LbUf3.AutoSize = True
        Me.LbUf3.Location = New System.Drawing.Point(252, 33)
        Me.LbUf3.Name = "LbUf3"
        Me.LbUf3.Size = New System.Drawing.Size(16, 14)
        Me.LbUf3.TabIndex = 17
        Me.LbUf3.Text = "..."
        '
        'LbCidade3
        '
        Me.LbCidade3.AutoSize = True
        Me.LbCidade3.Location = New System.Drawing.Point(120, 33)
        Me.LbCidade3.Name = "LbCidade3"
        Me.LbCidade3.Size = New System.Drawing.Size(16, 14)
        Me.LbCidade3.TabIndex = 16
        Me.LbCidade3.Text = "..."
        '
        'LbNumero3
        '
        Me.LbNumero3.AutoSize = True
        Me.LbNumero3.Location = New System.Drawing.Point(337, 18)
        Me.LbNumero3.Name = "LbNumero3"
        Me.LbNumero3.Size = New System.Drawing.Size(16, 14)
        Me.LbNumero3.TabIndex = 15
        Me.LbNumero3.Text = "..."
        '
        'LbCEP3
        '
        Me.LbCEP3.AutoSize = True
        Me.LbCEP3.Location = New System.Drawing.Point(24, 48)
        Me.LbCEP3.Name = "LbCEP3"
        Me.LbCEP3.Size = New System.Drawing.Size(16, 14)
        Me.LbCEP3.TabIndex = 14
        Me.LbCEP3.Text = "..."
        '
        'LbBairro3
        '
        Me.LbBairro3.AutoSize = True
        Me.LbBairro3.Location = New System.Drawing.Point(24, 33)
        Me.LbBairro3.Name = "LbBairro3"
        Me.LbBairro3.Size = New System.Drawing.Size(16, 14)
        Me.LbBairro3.TabIndex = 13
        Me.LbBairro3.Text = "..."
        '
        'LbEndereco3
        '
        Me.LbEndereco3.Location = New System.Drawing.Point(24, 18)
        Me.LbEndereco3.Name = "LbEndereco3"
        Me.LbEndereco3.Size = New System.Drawing.Size(307, 15)
        Me.LbEndereco3.TabIndex = 12
        Me.LbEndereco3.Text = "..."
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowCurrentPage = True
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.UseEXDialog = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkcobranca)
        Me.GroupBox2.Controls.Add(Me.chkFaturamento)
        Me.GroupBox2.Controls.Add(Me.chkentrega)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(784, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(98, 75)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Endereços"
        '
        'btnDuplicar
        '
        Me.btnDuplicar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDuplicar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDuplicar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDuplicar.Location = New System.Drawing.Point(457, 12)
        Me.btnDuplicar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(63, 60)
        Me.btnDuplicar.TabIndex = 44
        Me.btnDuplicar.Text = "Duplicar"
        Me.btnDuplicar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDuplicar.UseVisualStyleBackColor = True
        Me.btnDuplicar.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.txtOrdComp)
        Me.GroupBox5.Controls.Add(Me.txtNfe)
        Me.GroupBox5.Location = New System.Drawing.Point(888, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(10, 65)
        Me.GroupBox5.TabIndex = 45
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Faturamento"
        Me.GroupBox5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 14)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Nfe"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 14)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ord. Compra"
        '
        'txtOrdComp
        '
        Me.txtOrdComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOrdComp.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdComp.Location = New System.Drawing.Point(95, 17)
        Me.txtOrdComp.Name = "txtOrdComp"
        Me.txtOrdComp.Size = New System.Drawing.Size(114, 21)
        Me.txtOrdComp.TabIndex = 0
        '
        'txtNfe
        '
        Me.txtNfe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNfe.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNfe.Location = New System.Drawing.Point(41, 39)
        Me.txtNfe.Name = "txtNfe"
        Me.txtNfe.Size = New System.Drawing.Size(168, 21)
        Me.txtNfe.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.logo_new
        Me.PictureBox1.Location = New System.Drawing.Point(7, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(230, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'GrCliente
        '
        Me.GrCliente.BackColor = System.Drawing.Color.Transparent
        Me.GrCliente.Controls.Add(Me.lbPais)
        Me.GrCliente.Controls.Add(Me.LbCodClient)
        Me.GrCliente.Controls.Add(Me.LbEmail)
        Me.GrCliente.Controls.Add(Me.LbTel)
        Me.GrCliente.Controls.Add(Me.LbContato)
        Me.GrCliente.Controls.Add(Me.LbIe)
        Me.GrCliente.Controls.Add(Me.LbCnpj)
        Me.GrCliente.Controls.Add(Me.LbFantasia)
        Me.GrCliente.Controls.Add(Me.LbNomeCliente)
        Me.GrCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrCliente.Font = New System.Drawing.Font("Eras Medium ITC", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrCliente.Location = New System.Drawing.Point(3, 3)
        Me.GrCliente.Name = "GrCliente"
        Me.GrCliente.Size = New System.Drawing.Size(444, 74)
        Me.GrCliente.TabIndex = 47
        Me.GrCliente.TabStop = False
        Me.GrCliente.Text = "Cliente"
        '
        'lbPais
        '
        Me.lbPais.AutoSize = True
        Me.lbPais.Location = New System.Drawing.Point(369, 33)
        Me.lbPais.Name = "lbPais"
        Me.lbPais.Size = New System.Drawing.Size(16, 14)
        Me.lbPais.TabIndex = 8
        Me.lbPais.Text = "..."
        '
        'LbCodClient
        '
        Me.LbCodClient.AutoSize = True
        Me.LbCodClient.Location = New System.Drawing.Point(405, 18)
        Me.LbCodClient.Name = "LbCodClient"
        Me.LbCodClient.Size = New System.Drawing.Size(16, 14)
        Me.LbCodClient.TabIndex = 7
        Me.LbCodClient.Text = "..."
        '
        'LbEmail
        '
        Me.LbEmail.AutoSize = True
        Me.LbEmail.Location = New System.Drawing.Point(246, 48)
        Me.LbEmail.Name = "LbEmail"
        Me.LbEmail.Size = New System.Drawing.Size(16, 14)
        Me.LbEmail.TabIndex = 6
        Me.LbEmail.Text = "..."
        '
        'LbTel
        '
        Me.LbTel.AutoSize = True
        Me.LbTel.Location = New System.Drawing.Point(142, 48)
        Me.LbTel.Name = "LbTel"
        Me.LbTel.Size = New System.Drawing.Size(16, 14)
        Me.LbTel.TabIndex = 5
        Me.LbTel.Text = "..."
        '
        'LbContato
        '
        Me.LbContato.AutoSize = True
        Me.LbContato.Location = New System.Drawing.Point(17, 48)
        Me.LbContato.Name = "LbContato"
        Me.LbContato.Size = New System.Drawing.Size(16, 14)
        Me.LbContato.TabIndex = 4
        Me.LbContato.Text = "..."
        '
        'LbIe
        '
        Me.LbIe.AutoSize = True
        Me.LbIe.Location = New System.Drawing.Point(225, 33)
        Me.LbIe.Name = "LbIe"
        Me.LbIe.Size = New System.Drawing.Size(16, 14)
        Me.LbIe.TabIndex = 3
        Me.LbIe.Text = "..."
        '
        'LbCnpj
        '
        Me.LbCnpj.AutoSize = True
        Me.LbCnpj.Location = New System.Drawing.Point(260, 18)
        Me.LbCnpj.Name = "LbCnpj"
        Me.LbCnpj.Size = New System.Drawing.Size(16, 14)
        Me.LbCnpj.TabIndex = 2
        Me.LbCnpj.Text = "..."
        '
        'LbFantasia
        '
        Me.LbFantasia.AutoSize = True
        Me.LbFantasia.Location = New System.Drawing.Point(17, 33)
        Me.LbFantasia.Name = "LbFantasia"
        Me.LbFantasia.Size = New System.Drawing.Size(16, 14)
        Me.LbFantasia.TabIndex = 1
        Me.LbFantasia.Text = "..."
        '
        'LbNomeCliente
        '
        Me.LbNomeCliente.AutoSize = True
        Me.LbNomeCliente.Location = New System.Drawing.Point(17, 18)
        Me.LbNomeCliente.Name = "LbNomeCliente"
        Me.LbNomeCliente.Size = New System.Drawing.Size(16, 14)
        Me.LbNomeCliente.TabIndex = 0
        Me.LbNomeCliente.Text = "..."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 88.15419!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.84581!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 78)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(901, 81)
        Me.TableLayoutPanel1.TabIndex = 48
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GrCliente, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GrFaturamento, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GrEntrega, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GrCobranca, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 162)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(901, 160)
        Me.TableLayoutPanel2.TabIndex = 49
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.21514!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 32.78486!))
        Me.TableLayoutPanel3.Controls.Add(Me.GrValor, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GrObs, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(1, 627)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(901, 111)
        Me.TableLayoutPanel3.TabIndex = 50
        '
        'FrmOrcamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(902, 750)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.btnCliente)
        Me.Controls.Add(Me.btnGerar)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnCustos)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.DtvOrca)
        Me.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(918, 716)
        Me.Name = "FrmOrcamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerar Orçamento"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DtvOrca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrFaturamento.ResumeLayout(False)
        Me.GrFaturamento.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GrObs.ResumeLayout(False)
        Me.GrValor.ResumeLayout(False)
        Me.GrValor.PerformLayout()
        Me.GrEntrega.ResumeLayout(False)
        Me.GrEntrega.PerformLayout()
        Me.GrCobranca.ResumeLayout(False)
        Me.GrCobranca.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrCliente.ResumeLayout(False)
        Me.GrCliente.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGerar As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnCustos As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCliente As System.Windows.Forms.Button
    Friend WithEvents GrFaturamento As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GrObs As System.Windows.Forms.GroupBox
    Friend WithEvents GrValor As System.Windows.Forms.GroupBox
    Friend WithEvents LbData As System.Windows.Forms.Label
    Friend WithEvents TxtPedido As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LbVendedor As System.Windows.Forms.Label
    Friend WithEvents LbEndereco As System.Windows.Forms.Label
    Friend WithEvents LbCEP As System.Windows.Forms.Label
    Friend WithEvents LbBairro As System.Windows.Forms.Label
    Friend WithEvents LbValor As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtvOrca As System.Windows.Forms.DataGridView
    Friend WithEvents LbDesconto As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents GrEntrega As System.Windows.Forms.GroupBox
    Friend WithEvents GrCobranca As System.Windows.Forms.GroupBox
    Friend WithEvents chkentrega As System.Windows.Forms.CheckBox
    Friend WithEvents chkcobranca As System.Windows.Forms.CheckBox
    Friend WithEvents LbNumero As System.Windows.Forms.Label
    Friend WithEvents LbUF As System.Windows.Forms.Label
    Friend WithEvents LbCidade As System.Windows.Forms.Label
    Friend WithEvents TxtObs As System.Windows.Forms.RichTextBox
    Friend WithEvents BtnSalvarObs As System.Windows.Forms.Button
    Friend WithEvents BtnEditObs As System.Windows.Forms.Button
    Friend WithEvents LbFrete As System.Windows.Forms.Label
    Friend WithEvents LbUf2 As System.Windows.Forms.Label
    Friend WithEvents LbCidade2 As System.Windows.Forms.Label
    Friend WithEvents LbNumero2 As System.Windows.Forms.Label
    Friend WithEvents LbCEP2 As System.Windows.Forms.Label
    Friend WithEvents LbBairro2 As System.Windows.Forms.Label
    Friend WithEvents LbEndereco2 As System.Windows.Forms.Label
    Friend WithEvents LbUf3 As System.Windows.Forms.Label
    Friend WithEvents LbCidade3 As System.Windows.Forms.Label
    Friend WithEvents LbNumero3 As System.Windows.Forms.Label
    Friend WithEvents LbCEP3 As System.Windows.Forms.Label
    Friend WithEvents LbBairro3 As System.Windows.Forms.Label
    Friend WithEvents LbEndereco3 As System.Windows.Forms.Label
    Friend WithEvents chkFaturamento As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditEnd As System.Windows.Forms.Button
    Friend WithEvents btnEditEnd2 As System.Windows.Forms.Button
    Friend WithEvents btnEditEnd3 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents LbTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDuplicar As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOrdComp As System.Windows.Forms.TextBox
    Friend WithEvents txtNfe As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbProjeto As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GrCliente As System.Windows.Forms.GroupBox
    Friend WithEvents lbPais As System.Windows.Forms.Label
    Friend WithEvents LbCodClient As System.Windows.Forms.Label
    Friend WithEvents LbEmail As System.Windows.Forms.Label
    Friend WithEvents LbTel As System.Windows.Forms.Label
    Friend WithEvents LbContato As System.Windows.Forms.Label
    Friend WithEvents LbIe As System.Windows.Forms.Label
    Friend WithEvents LbCnpj As System.Windows.Forms.Label
    Friend WithEvents LbFantasia As System.Windows.Forms.Label
    Friend WithEvents LbNomeCliente As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents preview As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precototal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Img As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
