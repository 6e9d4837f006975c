Namespace Relatorios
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrcamento))
        Me.DtvOrca = New System.Windows.Forms.DataGridView()
        Me.preview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Precototal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Img = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GrFaturamento = New System.Windows.Forms.GroupBox()
        Me.btnEditEnd = New System.Windows.Forms.Button()
        Me.LbUF = New System.Windows.Forms.Label()
        Me.LbCidade = New System.Windows.Forms.Label()
        Me.chkFaturamento = New System.Windows.Forms.CheckBox()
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
        Me.GrObs = New System.Windows.Forms.GroupBox()
        Me.GrFreteDesc = New System.Windows.Forms.GroupBox()
        Me.txtNumFretes = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.txtDistancia = New System.Windows.Forms.TextBox()
        Me.LbDesconto = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LbFrete = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnSalvarObs = New System.Windows.Forms.Button()
        Me.BtnEditObs = New System.Windows.Forms.Button()
        Me.TxtObs = New System.Windows.Forms.RichTextBox()
        Me.GrValor = New System.Windows.Forms.GroupBox()
        Me.LbTotal = New System.Windows.Forms.Label()
        Me.LbValor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrEntrega = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LbCEP2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LbUf2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LbCidade2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LbBairro2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LbNumero2 = New System.Windows.Forms.TextBox()
        Me.LbEndereco2 = New System.Windows.Forms.TextBox()
        Me.btnEditEnd2 = New System.Windows.Forms.Button()
        Me.GrCobranca = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LbCEP3 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LbUf3 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.LbCidade3 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LbBairro3 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.LbNumero3 = New System.Windows.Forms.TextBox()
        Me.LbEndereco3 = New System.Windows.Forms.TextBox()
        Me.btnEditEnd3 = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOrdComp = New System.Windows.Forms.TextBox()
        Me.txtNfe = New System.Windows.Forms.TextBox()
        Me.GrCliente = New System.Windows.Forms.GroupBox()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.LbCodCliente = New System.Windows.Forms.Label()
        Me.LbEmail = New System.Windows.Forms.TextBox()
        Me.LbTel = New System.Windows.Forms.TextBox()
        Me.LbNomeCliente = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LbCodClient = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolBtnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnCliente = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnSair = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGerar = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnDuplicar = New System.Windows.Forms.ToolStripButton()
        CType(Me.DtvOrca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrFaturamento.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GrObs.SuspendLayout()
        Me.GrFreteDesc.SuspendLayout()
        CType(Me.txtNumFretes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrValor.SuspendLayout()
        Me.GrEntrega.SuspendLayout()
        Me.GrCobranca.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GrCliente.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DtvOrca
        '
        Me.DtvOrca.AllowUserToAddRows = False
        Me.DtvOrca.AllowUserToDeleteRows = False
        Me.DtvOrca.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvOrca.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DtvOrca.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DtvOrca.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DtvOrca.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvOrca.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.preview, Me.Codigo, Me.Descricao, Me.Quant, Me.PrecoUnit, Me.Precototal, Me.Img})
        Me.DtvOrca.Location = New System.Drawing.Point(2, 0)
        Me.DtvOrca.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DtvOrca.MultiSelect = False
        Me.DtvOrca.Name = "DtvOrca"
        Me.DtvOrca.ReadOnly = True
        Me.DtvOrca.RowHeadersWidth = 10
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DtvOrca.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DtvOrca.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DtvOrca.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DtvOrca.RowTemplate.Height = 35
        Me.DtvOrca.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvOrca.ShowCellErrors = False
        Me.DtvOrca.ShowRowErrors = False
        Me.DtvOrca.Size = New System.Drawing.Size(891, 368)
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
        'GrFaturamento
        '
        Me.GrFaturamento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrFaturamento.BackColor = System.Drawing.Color.Transparent
        Me.GrFaturamento.Controls.Add(Me.btnEditEnd)
        Me.GrFaturamento.Controls.Add(Me.LbUF)
        Me.GrFaturamento.Controls.Add(Me.LbCidade)
        Me.GrFaturamento.Controls.Add(Me.chkFaturamento)
        Me.GrFaturamento.Controls.Add(Me.LbNumero)
        Me.GrFaturamento.Controls.Add(Me.LbCEP)
        Me.GrFaturamento.Controls.Add(Me.LbBairro)
        Me.GrFaturamento.Controls.Add(Me.LbEndereco)
        Me.GrFaturamento.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrFaturamento.Location = New System.Drawing.Point(521, 87)
        Me.GrFaturamento.Name = "GrFaturamento"
        Me.GrFaturamento.Size = New System.Drawing.Size(363, 74)
        Me.GrFaturamento.TabIndex = 34
        Me.GrFaturamento.TabStop = False
        Me.GrFaturamento.Text = "Endereço de Faturamento"
        Me.GrFaturamento.Visible = False
        '
        'btnEditEnd
        '
        Me.btnEditEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd.Location = New System.Drawing.Point(307, 22)
        Me.btnEditEnd.Name = "btnEditEnd"
        Me.btnEditEnd.Size = New System.Drawing.Size(42, 39)
        Me.btnEditEnd.TabIndex = 12
        Me.btnEditEnd.UseVisualStyleBackColor = True
        '
        'LbUF
        '
        Me.LbUF.AutoSize = True
        Me.LbUF.Location = New System.Drawing.Point(247, 33)
        Me.LbUF.Name = "LbUF"
        Me.LbUF.Size = New System.Drawing.Size(0, 15)
        Me.LbUF.TabIndex = 11
        '
        'LbCidade
        '
        Me.LbCidade.AutoSize = True
        Me.LbCidade.Location = New System.Drawing.Point(115, 33)
        Me.LbCidade.Name = "LbCidade"
        Me.LbCidade.Size = New System.Drawing.Size(0, 15)
        Me.LbCidade.TabIndex = 10
        '
        'chkFaturamento
        '
        Me.chkFaturamento.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFaturamento.Location = New System.Drawing.Point(97, 50)
        Me.chkFaturamento.Name = "chkFaturamento"
        Me.chkFaturamento.Size = New System.Drawing.Size(145, 18)
        Me.chkFaturamento.TabIndex = 9
        Me.chkFaturamento.Text = "Faturamento"
        Me.chkFaturamento.UseVisualStyleBackColor = True
        '
        'LbNumero
        '
        Me.LbNumero.AutoSize = True
        Me.LbNumero.Location = New System.Drawing.Point(334, 18)
        Me.LbNumero.Name = "LbNumero"
        Me.LbNumero.Size = New System.Drawing.Size(16, 15)
        Me.LbNumero.TabIndex = 9
        Me.LbNumero.Text = "..."
        '
        'LbCEP
        '
        Me.LbCEP.AutoSize = True
        Me.LbCEP.Location = New System.Drawing.Point(19, 48)
        Me.LbCEP.Name = "LbCEP"
        Me.LbCEP.Size = New System.Drawing.Size(0, 15)
        Me.LbCEP.TabIndex = 6
        '
        'LbBairro
        '
        Me.LbBairro.AutoSize = True
        Me.LbBairro.Location = New System.Drawing.Point(19, 33)
        Me.LbBairro.Name = "LbBairro"
        Me.LbBairro.Size = New System.Drawing.Size(0, 15)
        Me.LbBairro.TabIndex = 3
        '
        'LbEndereco
        '
        Me.LbEndereco.Location = New System.Drawing.Point(19, 18)
        Me.LbEndereco.Name = "LbEndereco"
        Me.LbEndereco.Size = New System.Drawing.Size(301, 15)
        Me.LbEndereco.TabIndex = 2
        '
        'chkcobranca
        '
        Me.chkcobranca.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcobranca.ForeColor = System.Drawing.Color.Black
        Me.chkcobranca.Location = New System.Drawing.Point(8, 161)
        Me.chkcobranca.Name = "chkcobranca"
        Me.chkcobranca.Size = New System.Drawing.Size(98, 20)
        Me.chkcobranca.TabIndex = 8
        Me.chkcobranca.Text = "Cobrança"
        Me.chkcobranca.UseVisualStyleBackColor = True
        '
        'chkentrega
        '
        Me.chkentrega.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkentrega.Location = New System.Drawing.Point(8, 22)
        Me.chkentrega.Name = "chkentrega"
        Me.chkentrega.Size = New System.Drawing.Size(98, 18)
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
        Me.GroupBox3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(495, 75)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Orçamento"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(163, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Projeto:"
        '
        'lbProjeto
        '
        Me.lbProjeto.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProjeto.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbProjeto.Location = New System.Drawing.Point(218, 44)
        Me.lbProjeto.Name = "lbProjeto"
        Me.lbProjeto.Size = New System.Drawing.Size(271, 19)
        Me.lbProjeto.TabIndex = 4
        Me.lbProjeto.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Usuário:"
        '
        'LbVendedor
        '
        Me.LbVendedor.AutoSize = True
        Me.LbVendedor.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbVendedor.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbVendedor.Location = New System.Drawing.Point(218, 21)
        Me.LbVendedor.Name = "LbVendedor"
        Me.LbVendedor.Size = New System.Drawing.Size(16, 15)
        Me.LbVendedor.TabIndex = 2
        Me.LbVendedor.Text = "..."
        '
        'LbData
        '
        Me.LbData.AutoSize = True
        Me.LbData.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbData.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbData.Location = New System.Drawing.Point(17, 44)
        Me.LbData.Name = "LbData"
        Me.LbData.Size = New System.Drawing.Size(16, 15)
        Me.LbData.TabIndex = 1
        Me.LbData.Text = "..."
        '
        'TxtPedido
        '
        Me.TxtPedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPedido.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPedido.Location = New System.Drawing.Point(20, 26)
        Me.TxtPedido.Name = "TxtPedido"
        Me.TxtPedido.ReadOnly = True
        Me.TxtPedido.Size = New System.Drawing.Size(107, 16)
        Me.TxtPedido.TabIndex = 0
        Me.TxtPedido.Visible = False
        Me.TxtPedido.WordWrap = False
        '
        'GrObs
        '
        Me.GrObs.BackColor = System.Drawing.Color.Transparent
        Me.GrObs.Controls.Add(Me.GrFreteDesc)
        Me.GrObs.Controls.Add(Me.BtnSalvarObs)
        Me.GrObs.Controls.Add(Me.BtnEditObs)
        Me.GrObs.Controls.Add(Me.TxtObs)
        Me.GrObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrObs.Location = New System.Drawing.Point(3, 3)
        Me.GrObs.Name = "GrObs"
        Me.GrObs.Size = New System.Drawing.Size(595, 112)
        Me.GrObs.TabIndex = 36
        Me.GrObs.TabStop = False
        Me.GrObs.Text = "Observações"
        '
        'GrFreteDesc
        '
        Me.GrFreteDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrFreteDesc.Controls.Add(Me.txtNumFretes)
        Me.GrFreteDesc.Controls.Add(Me.Label10)
        Me.GrFreteDesc.Controls.Add(Me.TxtDesconto)
        Me.GrFreteDesc.Controls.Add(Me.txtDistancia)
        Me.GrFreteDesc.Controls.Add(Me.LbDesconto)
        Me.GrFreteDesc.Controls.Add(Me.Label9)
        Me.GrFreteDesc.Controls.Add(Me.LbFrete)
        Me.GrFreteDesc.Controls.Add(Me.Label8)
        Me.GrFreteDesc.Controls.Add(Me.Label3)
        Me.GrFreteDesc.Controls.Add(Me.Label5)
        Me.GrFreteDesc.Location = New System.Drawing.Point(287, 13)
        Me.GrFreteDesc.Name = "GrFreteDesc"
        Me.GrFreteDesc.Size = New System.Drawing.Size(246, 93)
        Me.GrFreteDesc.TabIndex = 13
        Me.GrFreteDesc.TabStop = False
        Me.GrFreteDesc.Text = "Frete e Desconto"
        '
        'txtNumFretes
        '
        Me.txtNumFretes.Location = New System.Drawing.Point(87, 43)
        Me.txtNumFretes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtNumFretes.Name = "txtNumFretes"
        Me.txtNumFretes.Size = New System.Drawing.Size(52, 23)
        Me.txtNumFretes.TabIndex = 15
        Me.txtNumFretes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 15)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Fretes:"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Location = New System.Drawing.Point(188, 16)
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(52, 23)
        Me.TxtDesconto.TabIndex = 7
        Me.TxtDesconto.Text = "0"
        '
        'txtDistancia
        '
        Me.txtDistancia.Location = New System.Drawing.Point(87, 16)
        Me.txtDistancia.Name = "txtDistancia"
        Me.txtDistancia.Size = New System.Drawing.Size(52, 23)
        Me.txtDistancia.TabIndex = 11
        Me.txtDistancia.Text = "0"
        '
        'LbDesconto
        '
        Me.LbDesconto.AutoSize = True
        Me.LbDesconto.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbDesconto.Location = New System.Drawing.Point(193, 72)
        Me.LbDesconto.Name = "LbDesconto"
        Me.LbDesconto.Size = New System.Drawing.Size(14, 15)
        Me.LbDesconto.TabIndex = 6
        Me.LbDesconto.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 15)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Dist. Km:"
        '
        'LbFrete
        '
        Me.LbFrete.AutoSize = True
        Me.LbFrete.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbFrete.Location = New System.Drawing.Point(84, 72)
        Me.LbFrete.Name = "LbFrete"
        Me.LbFrete.Size = New System.Drawing.Size(14, 15)
        Me.LbFrete.TabIndex = 5
        Me.LbFrete.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 15)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Valor $/Km:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(145, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Des. %:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(145, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Des. $:"
        '
        'BtnSalvarObs
        '
        Me.BtnSalvarObs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSalvarObs.Enabled = False
        Me.BtnSalvarObs.Location = New System.Drawing.Point(539, 64)
        Me.BtnSalvarObs.Name = "BtnSalvarObs"
        Me.BtnSalvarObs.Size = New System.Drawing.Size(42, 39)
        Me.BtnSalvarObs.TabIndex = 5
        Me.BtnSalvarObs.UseVisualStyleBackColor = True
        '
        'BtnEditObs
        '
        Me.BtnEditObs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnEditObs.Location = New System.Drawing.Point(539, 22)
        Me.BtnEditObs.Name = "BtnEditObs"
        Me.BtnEditObs.Size = New System.Drawing.Size(42, 39)
        Me.BtnEditObs.TabIndex = 4
        Me.BtnEditObs.UseVisualStyleBackColor = True
        '
        'TxtObs
        '
        Me.TxtObs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObs.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtObs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtObs.Location = New System.Drawing.Point(15, 21)
        Me.TxtObs.Name = "TxtObs"
        Me.TxtObs.ReadOnly = True
        Me.TxtObs.Size = New System.Drawing.Size(264, 85)
        Me.TxtObs.TabIndex = 3
        Me.TxtObs.Text = ""
        '
        'GrValor
        '
        Me.GrValor.BackColor = System.Drawing.Color.Transparent
        Me.GrValor.Controls.Add(Me.LbTotal)
        Me.GrValor.Controls.Add(Me.LbValor)
        Me.GrValor.Controls.Add(Me.Label1)
        Me.GrValor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrValor.Location = New System.Drawing.Point(604, 3)
        Me.GrValor.Name = "GrValor"
        Me.GrValor.Size = New System.Drawing.Size(294, 112)
        Me.GrValor.TabIndex = 37
        Me.GrValor.TabStop = False
        Me.GrValor.Text = "Valor"
        '
        'LbTotal
        '
        Me.LbTotal.AutoSize = True
        Me.LbTotal.Location = New System.Drawing.Point(7, 19)
        Me.LbTotal.Name = "LbTotal"
        Me.LbTotal.Size = New System.Drawing.Size(14, 15)
        Me.LbTotal.TabIndex = 9
        Me.LbTotal.Text = "0"
        Me.LbTotal.Visible = False
        '
        'LbValor
        '
        Me.LbValor.AutoSize = True
        Me.LbValor.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbValor.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbValor.Location = New System.Drawing.Point(140, 64)
        Me.LbValor.Name = "LbValor"
        Me.LbValor.Size = New System.Drawing.Size(22, 24)
        Me.LbValor.TabIndex = 3
        Me.LbValor.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Valor Total:"
        '
        'GrEntrega
        '
        Me.GrEntrega.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrEntrega.BackColor = System.Drawing.Color.Transparent
        Me.GrEntrega.Controls.Add(Me.Label19)
        Me.GrEntrega.Controls.Add(Me.LbCEP2)
        Me.GrEntrega.Controls.Add(Me.Label18)
        Me.GrEntrega.Controls.Add(Me.LbUf2)
        Me.GrEntrega.Controls.Add(Me.Label17)
        Me.GrEntrega.Controls.Add(Me.LbCidade2)
        Me.GrEntrega.Controls.Add(Me.Label16)
        Me.GrEntrega.Controls.Add(Me.LbBairro2)
        Me.GrEntrega.Controls.Add(Me.Label15)
        Me.GrEntrega.Controls.Add(Me.Label14)
        Me.GrEntrega.Controls.Add(Me.LbNumero2)
        Me.GrEntrega.Controls.Add(Me.LbEndereco2)
        Me.GrEntrega.Controls.Add(Me.btnEditEnd2)
        Me.GrEntrega.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrEntrega.Location = New System.Drawing.Point(8, 46)
        Me.GrEntrega.Name = "GrEntrega"
        Me.GrEntrega.Size = New System.Drawing.Size(495, 109)
        Me.GrEntrega.TabIndex = 39
        Me.GrEntrega.TabStop = False
        Me.GrEntrega.Text = "Endereço de Entrega"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 78)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 15)
        Me.Label19.TabIndex = 57
        Me.Label19.Text = "CEP:"
        '
        'LbCEP2
        '
        Me.LbCEP2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbCEP2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCEP2.Location = New System.Drawing.Point(72, 76)
        Me.LbCEP2.Name = "LbCEP2"
        Me.LbCEP2.Size = New System.Drawing.Size(110, 23)
        Me.LbCEP2.TabIndex = 56
        Me.LbCEP2.WordWrap = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(347, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 15)
        Me.Label18.TabIndex = 55
        Me.Label18.Text = "Uf:"
        '
        'LbUf2
        '
        Me.LbUf2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbUf2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbUf2.Location = New System.Drawing.Point(388, 48)
        Me.LbUf2.Name = "LbUf2"
        Me.LbUf2.Size = New System.Drawing.Size(53, 23)
        Me.LbUf2.TabIndex = 54
        Me.LbUf2.WordWrap = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(187, 52)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 15)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "Cidade:"
        '
        'LbCidade2
        '
        Me.LbCidade2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbCidade2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCidade2.Location = New System.Drawing.Point(238, 47)
        Me.LbCidade2.Name = "LbCidade2"
        Me.LbCidade2.Size = New System.Drawing.Size(103, 23)
        Me.LbCidade2.TabIndex = 52
        Me.LbCidade2.WordWrap = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(6, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 15)
        Me.Label16.TabIndex = 51
        Me.Label16.Text = "Bairro:"
        '
        'LbBairro2
        '
        Me.LbBairro2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbBairro2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbBairro2.Location = New System.Drawing.Point(72, 48)
        Me.LbBairro2.Name = "LbBairro2"
        Me.LbBairro2.Size = New System.Drawing.Size(110, 23)
        Me.LbBairro2.TabIndex = 50
        Me.LbBairro2.WordWrap = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(347, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 15)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Num:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 15)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "Endereço:"
        '
        'LbNumero2
        '
        Me.LbNumero2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbNumero2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbNumero2.Location = New System.Drawing.Point(388, 21)
        Me.LbNumero2.Name = "LbNumero2"
        Me.LbNumero2.Size = New System.Drawing.Size(53, 23)
        Me.LbNumero2.TabIndex = 47
        Me.LbNumero2.WordWrap = False
        '
        'LbEndereco2
        '
        Me.LbEndereco2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbEndereco2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbEndereco2.Location = New System.Drawing.Point(72, 20)
        Me.LbEndereco2.Name = "LbEndereco2"
        Me.LbEndereco2.Size = New System.Drawing.Size(269, 23)
        Me.LbEndereco2.TabIndex = 46
        Me.LbEndereco2.WordWrap = False
        '
        'btnEditEnd2
        '
        Me.btnEditEnd2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd2.Location = New System.Drawing.Point(447, 20)
        Me.btnEditEnd2.Name = "btnEditEnd2"
        Me.btnEditEnd2.Size = New System.Drawing.Size(42, 39)
        Me.btnEditEnd2.TabIndex = 18
        Me.btnEditEnd2.UseVisualStyleBackColor = True
        '
        'GrCobranca
        '
        Me.GrCobranca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrCobranca.BackColor = System.Drawing.Color.Transparent
        Me.GrCobranca.Controls.Add(Me.Label20)
        Me.GrCobranca.Controls.Add(Me.LbCEP3)
        Me.GrCobranca.Controls.Add(Me.Label21)
        Me.GrCobranca.Controls.Add(Me.LbUf3)
        Me.GrCobranca.Controls.Add(Me.Label22)
        Me.GrCobranca.Controls.Add(Me.LbCidade3)
        Me.GrCobranca.Controls.Add(Me.Label23)
        Me.GrCobranca.Controls.Add(Me.LbBairro3)
        Me.GrCobranca.Controls.Add(Me.Label24)
        Me.GrCobranca.Controls.Add(Me.Label25)
        Me.GrCobranca.Controls.Add(Me.LbNumero3)
        Me.GrCobranca.Controls.Add(Me.LbEndereco3)
        Me.GrCobranca.Controls.Add(Me.btnEditEnd3)
        Me.GrCobranca.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrCobranca.Location = New System.Drawing.Point(8, 187)
        Me.GrCobranca.Name = "GrCobranca"
        Me.GrCobranca.Size = New System.Drawing.Size(495, 105)
        Me.GrCobranca.TabIndex = 35
        Me.GrCobranca.TabStop = False
        Me.GrCobranca.Text = "Endereço de Cobrança"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(6, 76)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 15)
        Me.Label20.TabIndex = 69
        Me.Label20.Text = "CEP:"
        '
        'LbCEP3
        '
        Me.LbCEP3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbCEP3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCEP3.Location = New System.Drawing.Point(72, 74)
        Me.LbCEP3.Name = "LbCEP3"
        Me.LbCEP3.Size = New System.Drawing.Size(110, 23)
        Me.LbCEP3.TabIndex = 68
        Me.LbCEP3.WordWrap = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(347, 51)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(22, 15)
        Me.Label21.TabIndex = 67
        Me.Label21.Text = "Uf:"
        '
        'LbUf3
        '
        Me.LbUf3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbUf3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbUf3.Location = New System.Drawing.Point(388, 46)
        Me.LbUf3.Name = "LbUf3"
        Me.LbUf3.Size = New System.Drawing.Size(53, 23)
        Me.LbUf3.TabIndex = 66
        Me.LbUf3.WordWrap = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(187, 50)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 15)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "Cidade:"
        '
        'LbCidade3
        '
        Me.LbCidade3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbCidade3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCidade3.Location = New System.Drawing.Point(238, 45)
        Me.LbCidade3.Name = "LbCidade3"
        Me.LbCidade3.Size = New System.Drawing.Size(103, 23)
        Me.LbCidade3.TabIndex = 64
        Me.LbCidade3.WordWrap = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(6, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(45, 15)
        Me.Label23.TabIndex = 63
        Me.Label23.Text = "Bairro:"
        '
        'LbBairro3
        '
        Me.LbBairro3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbBairro3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbBairro3.Location = New System.Drawing.Point(72, 46)
        Me.LbBairro3.Name = "LbBairro3"
        Me.LbBairro3.Size = New System.Drawing.Size(110, 23)
        Me.LbBairro3.TabIndex = 62
        Me.LbBairro3.WordWrap = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(347, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 15)
        Me.Label24.TabIndex = 61
        Me.Label24.Text = "Num:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(60, 15)
        Me.Label25.TabIndex = 60
        Me.Label25.Text = "Endereço:"
        '
        'LbNumero3
        '
        Me.LbNumero3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbNumero3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbNumero3.Location = New System.Drawing.Point(388, 19)
        Me.LbNumero3.Name = "LbNumero3"
        Me.LbNumero3.Size = New System.Drawing.Size(53, 23)
        Me.LbNumero3.TabIndex = 59
        Me.LbNumero3.WordWrap = False
        '
        'LbEndereco3
        '
        Me.LbEndereco3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbEndereco3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbEndereco3.Location = New System.Drawing.Point(72, 18)
        Me.LbEndereco3.Name = "LbEndereco3"
        Me.LbEndereco3.Size = New System.Drawing.Size(269, 23)
        Me.LbEndereco3.TabIndex = 58
        Me.LbEndereco3.WordWrap = False
        '
        'btnEditEnd3
        '
        Me.btnEditEnd3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEnd3.Location = New System.Drawing.Point(447, 18)
        Me.btnEditEnd3.Name = "btnEditEnd3"
        Me.btnEditEnd3.Size = New System.Drawing.Size(42, 39)
        Me.btnEditEnd3.TabIndex = 18
        Me.btnEditEnd3.UseVisualStyleBackColor = True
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
        Me.GroupBox2.Controls.Add(Me.GrCobranca)
        Me.GroupBox2.Controls.Add(Me.chkcobranca)
        Me.GroupBox2.Controls.Add(Me.GrEntrega)
        Me.GroupBox2.Controls.Add(Me.chkentrega)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(509, 357)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Incluir endereços"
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
        Me.GroupBox5.Location = New System.Drawing.Point(520, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(364, 75)
        Me.GroupBox5.TabIndex = 45
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Faturamento"
        Me.GroupBox5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Numero da NF"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ord. Compra"
        '
        'txtOrdComp
        '
        Me.txtOrdComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOrdComp.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdComp.Location = New System.Drawing.Point(95, 17)
        Me.txtOrdComp.Name = "txtOrdComp"
        Me.txtOrdComp.Size = New System.Drawing.Size(114, 23)
        Me.txtOrdComp.TabIndex = 0
        '
        'txtNfe
        '
        Me.txtNfe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNfe.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNfe.Location = New System.Drawing.Point(94, 43)
        Me.txtNfe.Name = "txtNfe"
        Me.txtNfe.Size = New System.Drawing.Size(115, 23)
        Me.txtNfe.TabIndex = 1
        '
        'GrCliente
        '
        Me.GrCliente.BackColor = System.Drawing.Color.Transparent
        Me.GrCliente.Controls.Add(Me.btnCliente)
        Me.GrCliente.Controls.Add(Me.LbCodCliente)
        Me.GrCliente.Controls.Add(Me.LbEmail)
        Me.GrCliente.Controls.Add(Me.LbTel)
        Me.GrCliente.Controls.Add(Me.LbNomeCliente)
        Me.GrCliente.Controls.Add(Me.Label13)
        Me.GrCliente.Controls.Add(Me.Label12)
        Me.GrCliente.Controls.Add(Me.Label11)
        Me.GrCliente.Controls.Add(Me.LbCodClient)
        Me.GrCliente.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrCliente.Location = New System.Drawing.Point(504, 3)
        Me.GrCliente.Name = "GrCliente"
        Me.GrCliente.Size = New System.Drawing.Size(394, 74)
        Me.GrCliente.TabIndex = 47
        Me.GrCliente.TabStop = False
        Me.GrCliente.Text = "Dados do Cliente"
        '
        'btnCliente
        '
        Me.btnCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCliente.Location = New System.Drawing.Point(346, 16)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(42, 39)
        Me.btnCliente.TabIndex = 19
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'LbCodCliente
        '
        Me.LbCodCliente.AutoSize = True
        Me.LbCodCliente.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCodCliente.Location = New System.Drawing.Point(370, 22)
        Me.LbCodCliente.Name = "LbCodCliente"
        Me.LbCodCliente.Size = New System.Drawing.Size(18, 15)
        Me.LbCodCliente.TabIndex = 15
        Me.LbCodCliente.Text = "-1"
        Me.LbCodCliente.Visible = False
        '
        'LbEmail
        '
        Me.LbEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbEmail.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbEmail.Location = New System.Drawing.Point(216, 43)
        Me.LbEmail.Name = "LbEmail"
        Me.LbEmail.Size = New System.Drawing.Size(125, 23)
        Me.LbEmail.TabIndex = 14
        Me.LbEmail.WordWrap = False
        '
        'LbTel
        '
        Me.LbTel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbTel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTel.Location = New System.Drawing.Point(60, 44)
        Me.LbTel.Name = "LbTel"
        Me.LbTel.Size = New System.Drawing.Size(103, 23)
        Me.LbTel.TabIndex = 13
        Me.LbTel.WordWrap = False
        '
        'LbNomeCliente
        '
        Me.LbNomeCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbNomeCliente.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbNomeCliente.Location = New System.Drawing.Point(60, 16)
        Me.LbNomeCliente.Name = "LbNomeCliente"
        Me.LbNomeCliente.Size = New System.Drawing.Size(281, 23)
        Me.LbNomeCliente.TabIndex = 12
        Me.LbNomeCliente.WordWrap = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(169, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 15)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Email:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 15)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Telefone:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 15)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Cliente:"
        '
        'LbCodClient
        '
        Me.LbCodClient.AutoSize = True
        Me.LbCodClient.Location = New System.Drawing.Point(405, 18)
        Me.LbCodClient.Name = "LbCodClient"
        Me.LbCodClient.Size = New System.Drawing.Size(16, 15)
        Me.LbCodClient.TabIndex = 7
        Me.LbCodClient.Text = "..."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GrCliente, 1, 0)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 41)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(901, 81)
        Me.TableLayoutPanel1.TabIndex = 48
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GrValor, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GrObs, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(1, 550)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(901, 118)
        Me.TableLayoutPanel3.TabIndex = 50
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(1, 128)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(901, 420)
        Me.TabControl1.TabIndex = 51
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DtvOrca)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 42)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(893, 374)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Orçamento"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GrFaturamento)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 42)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(893, 374)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Informações"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "calc.png")
        Me.ImageList1.Images.SetKeyName(1, "precos_mini.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtnImprimir, Me.ToolBtnCliente, Me.ToolBtnGerar, Me.ToolBtnDuplicar, Me.ToolBtnSair})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(902, 38)
        Me.ToolStrip1.TabIndex = 52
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
        'ToolBtnCliente
        '
        Me.ToolBtnCliente.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnCliente.Image = CType(resources.GetObject("ToolBtnCliente.Image"), System.Drawing.Image)
        Me.ToolBtnCliente.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnCliente.Name = "ToolBtnCliente"
        Me.ToolBtnCliente.Size = New System.Drawing.Size(34, 35)
        Me.ToolBtnCliente.Text = "Selecionar Cliente"
        Me.ToolBtnCliente.Visible = False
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
        'ToolBtnGerar
        '
        Me.ToolBtnGerar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolBtnGerar.Name = "ToolBtnGerar"
        Me.ToolBtnGerar.Text = "Salvar"
        Me.ToolBtnGerar.ToolTipText = "Salvar Pedido"
        '
        'ToolBtnDuplicar
        '
        Me.ToolBtnDuplicar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolBtnDuplicar.Name = "ToolBtnDuplicar"
        Me.ToolBtnDuplicar.Text = "Duplicar"
        Me.ToolBtnDuplicar.ToolTipText = "Copiar para um novo orçamento"
        '
        'FrmOrcamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(902, 677)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(918, 716)
        Me.Name = "FrmOrcamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proposta Orçamento"
        CType(Me.DtvOrca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrFaturamento.ResumeLayout(False)
        Me.GrFaturamento.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GrObs.ResumeLayout(False)
        Me.GrFreteDesc.ResumeLayout(False)
        Me.GrFreteDesc.PerformLayout()
        CType(Me.txtNumFretes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrValor.ResumeLayout(False)
        Me.GrValor.PerformLayout()
        Me.GrEntrega.ResumeLayout(False)
        Me.GrEntrega.PerformLayout()
        Me.GrCobranca.ResumeLayout(False)
        Me.GrCobranca.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GrCliente.ResumeLayout(False)
        Me.GrCliente.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents chkFaturamento As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditEnd As System.Windows.Forms.Button
    Friend WithEvents btnEditEnd2 As System.Windows.Forms.Button
    Friend WithEvents btnEditEnd3 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents LbTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOrdComp As System.Windows.Forms.TextBox
    Friend WithEvents txtNfe As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbProjeto As System.Windows.Forms.Label
    Friend WithEvents GrCliente As System.Windows.Forms.GroupBox
    Friend WithEvents LbCodClient As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents preview As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precototal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Img As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDistancia As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GrFreteDesc As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNumFretes As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolBtnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnCliente As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnSair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGerar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnDuplicar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LbEmail As System.Windows.Forms.TextBox
    Friend WithEvents LbTel As System.Windows.Forms.TextBox
    Friend WithEvents LbNomeCliente As System.Windows.Forms.TextBox
    Friend WithEvents LbCodCliente As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LbUf2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LbCidade2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LbBairro2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LbNumero2 As System.Windows.Forms.TextBox
    Friend WithEvents LbEndereco2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LbCEP2 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LbCEP3 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LbUf3 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents LbCidade3 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LbBairro3 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents LbNumero3 As System.Windows.Forms.TextBox
    Friend WithEvents LbEndereco3 As System.Windows.Forms.TextBox
    Friend WithEvents btnCliente As System.Windows.Forms.Button
End Class
End Namespace
