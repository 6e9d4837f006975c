Partial Class FrmPreview
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GrInfo = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbMaterialUtil = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbQtdePlacas = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbSobrasUtil = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbAproveita = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbDesperdicio = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbSobrantes = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LbM2 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbQtdePecas = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbQtdeCorte = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbNroPlano = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbPBase = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbPAltura = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbQtdPecasPlacas = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbQtdeCortesPlaca = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LbCorteInit = New System.Windows.Forms.Label()
        Me.lbSUIDText = New System.Windows.Forms.Label()
        Me.lbSobraUtilId = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lbTotalSobrasUtil = New System.Windows.Forms.Label()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolCbxChapas = New System.Windows.Forms.ToolStripComboBox()
        Me.btnAnterior = New System.Windows.Forms.ToolStripButton()
        Me.btnProxima = New System.Windows.Forms.ToolStripButton()
        Me.btnMultiView = New System.Windows.Forms.ToolStripButton()
        Me.btnSequencia = New System.Windows.Forms.ToolStripButton()
        Me.btnPrintPlanos = New System.Windows.Forms.ToolStripButton()
        Me.btnRelatorio = New System.Windows.Forms.ToolStripButton()
        Me.btnEtiquetas = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.LbSerra = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel()
        Me.LbRx = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel11 = New System.Windows.Forms.ToolStripLabel()
        Me.LbRy = New System.Windows.Forms.ToolStripLabel()
        Me.GrCortes = New System.Windows.Forms.GroupBox()
        Me.DtvCortes = New System.Windows.Forms.DataGridView()
        Me.cIdS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipoS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPosS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSindex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GrInfo.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GrCortes.SuspendLayout()
        CType(Me.DtvCortes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 32)
        Me.Panel1.Name = "Panel1"
        ' The handlers invalidate Panel1.Region; a region covering any panel size stands for "all".
        Me.Panel1.Region = New System.Drawing.Region(New System.Drawing.Rectangle(0, 0, 10000, 10000))
        Me.Panel1.Size = New System.Drawing.Size(760, 560)
        Me.Panel1.TabIndex = 0
        '
        'GrInfo
        '
        Me.GrInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrInfo.Controls.Add(Me.lbTotalSobrasUtil)
        Me.GrInfo.Controls.Add(Me.Label34)
        Me.GrInfo.Controls.Add(Me.lbSobraUtilId)
        Me.GrInfo.Controls.Add(Me.lbSUIDText)
        Me.GrInfo.Controls.Add(Me.LbCorteInit)
        Me.GrInfo.Controls.Add(Me.Label26)
        Me.GrInfo.Controls.Add(Me.lbQtdeCortesPlaca)
        Me.GrInfo.Controls.Add(Me.Label21)
        Me.GrInfo.Controls.Add(Me.lbQtdPecasPlacas)
        Me.GrInfo.Controls.Add(Me.Label23)
        Me.GrInfo.Controls.Add(Me.lbPAltura)
        Me.GrInfo.Controls.Add(Me.Label17)
        Me.GrInfo.Controls.Add(Me.lbPBase)
        Me.GrInfo.Controls.Add(Me.Label16)
        Me.GrInfo.Controls.Add(Me.lbNroPlano)
        Me.GrInfo.Controls.Add(Me.Label22)
        Me.GrInfo.Controls.Add(Me.lbQtdeCorte)
        Me.GrInfo.Controls.Add(Me.Label19)
        Me.GrInfo.Controls.Add(Me.lbQtdePecas)
        Me.GrInfo.Controls.Add(Me.Label18)
        Me.GrInfo.Controls.Add(Me.LbM2)
        Me.GrInfo.Controls.Add(Me.Label2)
        Me.GrInfo.Controls.Add(Me.lbSobrantes)
        Me.GrInfo.Controls.Add(Me.Label15)
        Me.GrInfo.Controls.Add(Me.lbDesperdicio)
        Me.GrInfo.Controls.Add(Me.Label14)
        Me.GrInfo.Controls.Add(Me.lbAproveita)
        Me.GrInfo.Controls.Add(Me.Label13)
        Me.GrInfo.Controls.Add(Me.lbSobrasUtil)
        Me.GrInfo.Controls.Add(Me.Label12)
        Me.GrInfo.Controls.Add(Me.lbQtdePlacas)
        Me.GrInfo.Controls.Add(Me.Label11)
        Me.GrInfo.Controls.Add(Me.lbMaterialUtil)
        Me.GrInfo.Controls.Add(Me.Label10)
        Me.GrInfo.Location = New System.Drawing.Point(780, 32)
        Me.GrInfo.Name = "GrInfo"
        Me.GrInfo.Size = New System.Drawing.Size(300, 560)
        Me.GrInfo.TabIndex = 1
        Me.GrInfo.TabStop = False
        Me.GrInfo.Text = "Informações"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Material:"
        '
        'lbMaterialUtil
        '
        Me.lbMaterialUtil.AutoSize = True
        Me.lbMaterialUtil.Location = New System.Drawing.Point(130, 22)
        Me.lbMaterialUtil.Name = "lbMaterialUtil"
        Me.lbMaterialUtil.Size = New System.Drawing.Size(16, 13)
        Me.lbMaterialUtil.TabIndex = 1
        Me.lbMaterialUtil.Text = "..."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Chapas:"
        '
        'lbQtdePlacas
        '
        Me.lbQtdePlacas.AutoSize = True
        Me.lbQtdePlacas.Location = New System.Drawing.Point(130, 50)
        Me.lbQtdePlacas.Name = "lbQtdePlacas"
        Me.lbQtdePlacas.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdePlacas.TabIndex = 3
        Me.lbQtdePlacas.Text = "..."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Sobras úteis:"
        '
        'lbSobrasUtil
        '
        Me.lbSobrasUtil.AutoSize = True
        Me.lbSobrasUtil.Location = New System.Drawing.Point(130, 78)
        Me.lbSobrasUtil.Name = "lbSobrasUtil"
        Me.lbSobrasUtil.Size = New System.Drawing.Size(16, 13)
        Me.lbSobrasUtil.TabIndex = 5
        Me.lbSobrasUtil.Text = "..."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Aproveitamento:"
        '
        'lbAproveita
        '
        Me.lbAproveita.AutoSize = True
        Me.lbAproveita.Location = New System.Drawing.Point(130, 106)
        Me.lbAproveita.Name = "lbAproveita"
        Me.lbAproveita.Size = New System.Drawing.Size(16, 13)
        Me.lbAproveita.TabIndex = 7
        Me.lbAproveita.Text = "..."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 134)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Desperdício:"
        '
        'lbDesperdicio
        '
        Me.lbDesperdicio.AutoSize = True
        Me.lbDesperdicio.Location = New System.Drawing.Point(130, 134)
        Me.lbDesperdicio.Name = "lbDesperdicio"
        Me.lbDesperdicio.Size = New System.Drawing.Size(16, 13)
        Me.lbDesperdicio.TabIndex = 9
        Me.lbDesperdicio.Text = "..."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 162)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Sobrante:"
        '
        'lbSobrantes
        '
        Me.lbSobrantes.AutoSize = True
        Me.lbSobrantes.Location = New System.Drawing.Point(130, 162)
        Me.lbSobrantes.Name = "lbSobrantes"
        Me.lbSobrantes.Size = New System.Drawing.Size(16, 13)
        Me.lbSobrantes.TabIndex = 11
        Me.lbSobrantes.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 190)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Área (m²):"
        '
        'LbM2
        '
        Me.LbM2.AutoSize = True
        Me.LbM2.Location = New System.Drawing.Point(130, 190)
        Me.LbM2.Name = "LbM2"
        Me.LbM2.Size = New System.Drawing.Size(16, 13)
        Me.LbM2.TabIndex = 13
        Me.LbM2.Text = "..."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 218)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Peças:"
        '
        'lbQtdePecas
        '
        Me.lbQtdePecas.AutoSize = True
        Me.lbQtdePecas.Location = New System.Drawing.Point(130, 218)
        Me.lbQtdePecas.Name = "lbQtdePecas"
        Me.lbQtdePecas.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdePecas.TabIndex = 15
        Me.lbQtdePecas.Text = "..."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 246)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Cortes:"
        '
        'lbQtdeCorte
        '
        Me.lbQtdeCorte.AutoSize = True
        Me.lbQtdeCorte.Location = New System.Drawing.Point(130, 246)
        Me.lbQtdeCorte.Name = "lbQtdeCorte"
        Me.lbQtdeCorte.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdeCorte.TabIndex = 17
        Me.lbQtdeCorte.Text = "..."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 274)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 13)
        Me.Label22.TabIndex = 18
        Me.Label22.Text = "Plano:"
        '
        'lbNroPlano
        '
        Me.lbNroPlano.AutoSize = True
        Me.lbNroPlano.Location = New System.Drawing.Point(130, 274)
        Me.lbNroPlano.Name = "lbNroPlano"
        Me.lbNroPlano.Size = New System.Drawing.Size(16, 13)
        Me.lbNroPlano.TabIndex = 19
        Me.lbNroPlano.Text = "..."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 302)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Base:"
        '
        'lbPBase
        '
        Me.lbPBase.AutoSize = True
        Me.lbPBase.Location = New System.Drawing.Point(130, 302)
        Me.lbPBase.Name = "lbPBase"
        Me.lbPBase.Size = New System.Drawing.Size(16, 13)
        Me.lbPBase.TabIndex = 21
        Me.lbPBase.Text = "..."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 330)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Altura:"
        '
        'lbPAltura
        '
        Me.lbPAltura.AutoSize = True
        Me.lbPAltura.Location = New System.Drawing.Point(130, 330)
        Me.lbPAltura.Name = "lbPAltura"
        Me.lbPAltura.Size = New System.Drawing.Size(16, 13)
        Me.lbPAltura.TabIndex = 23
        Me.lbPAltura.Text = "..."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 358)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 13)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Peças na placa:"
        '
        'lbQtdPecasPlacas
        '
        Me.lbQtdPecasPlacas.AutoSize = True
        Me.lbQtdPecasPlacas.Location = New System.Drawing.Point(130, 358)
        Me.lbQtdPecasPlacas.Name = "lbQtdPecasPlacas"
        Me.lbQtdPecasPlacas.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdPecasPlacas.TabIndex = 25
        Me.lbQtdPecasPlacas.Text = "..."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 386)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 13)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Cortes na placa:"
        '
        'lbQtdeCortesPlaca
        '
        Me.lbQtdeCortesPlaca.AutoSize = True
        Me.lbQtdeCortesPlaca.Location = New System.Drawing.Point(130, 386)
        Me.lbQtdeCortesPlaca.Name = "lbQtdeCortesPlaca"
        Me.lbQtdeCortesPlaca.Size = New System.Drawing.Size(16, 13)
        Me.lbQtdeCortesPlaca.TabIndex = 27
        Me.lbQtdeCortesPlaca.Text = "..."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 414)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(120, 13)
        Me.Label26.TabIndex = 28
        Me.Label26.Text = "Corte inicial:"
        '
        'LbCorteInit
        '
        Me.LbCorteInit.AutoSize = True
        Me.LbCorteInit.Location = New System.Drawing.Point(130, 414)
        Me.LbCorteInit.Name = "LbCorteInit"
        Me.LbCorteInit.Size = New System.Drawing.Size(16, 13)
        Me.LbCorteInit.TabIndex = 29
        Me.LbCorteInit.Text = "..."
        '
        'lbSUIDText
        '
        Me.lbSUIDText.AutoSize = True
        Me.lbSUIDText.Location = New System.Drawing.Point(8, 442)
        Me.lbSUIDText.Name = "lbSUIDText"
        Me.lbSUIDText.Size = New System.Drawing.Size(120, 13)
        Me.lbSUIDText.TabIndex = 30
        Me.lbSUIDText.Text = "Retalho (ID):"
        '
        'lbSobraUtilId
        '
        Me.lbSobraUtilId.AutoSize = True
        Me.lbSobraUtilId.Location = New System.Drawing.Point(130, 442)
        Me.lbSobraUtilId.Name = "lbSobraUtilId"
        Me.lbSobraUtilId.Size = New System.Drawing.Size(16, 13)
        Me.lbSobraUtilId.TabIndex = 31
        Me.lbSobraUtilId.Text = "..."
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 470)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(120, 13)
        Me.Label34.TabIndex = 32
        Me.Label34.Text = "Total sobras úteis:"
        '
        'lbTotalSobrasUtil
        '
        Me.lbTotalSobrasUtil.AutoSize = True
        Me.lbTotalSobrasUtil.Location = New System.Drawing.Point(130, 470)
        Me.lbTotalSobrasUtil.Name = "lbTotalSobrasUtil"
        Me.lbTotalSobrasUtil.Size = New System.Drawing.Size(16, 13)
        Me.lbTotalSobrasUtil.TabIndex = 33
        Me.lbTotalSobrasUtil.Text = "..."
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCbxChapas, Me.btnAnterior, Me.btnProxima, Me.btnMultiView, Me.btnSequencia, Me.btnPrintPlanos, Me.btnRelatorio, Me.btnEtiquetas, Me.btnExport, Me.ToolStripSeparator1, Me.ToolStripLabel7, Me.LbSerra, Me.ToolStripLabel9, Me.LbRx, Me.ToolStripLabel11, Me.LbRy})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1092, 25)
        Me.ToolStrip2.TabIndex = 2
        '
        'ToolCbxChapas
        '
        Me.ToolCbxChapas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolCbxChapas.Name = "ToolCbxChapas"
        Me.ToolCbxChapas.Size = New System.Drawing.Size(160, 25)
        '
        'btnAnterior
        '
        Me.btnAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Text = "Anterior"
        '
        'btnProxima
        '
        Me.btnProxima.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnProxima.Name = "btnProxima"
        Me.btnProxima.Text = "Próxima"
        '
        'btnMultiView
        '
        Me.btnMultiView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnMultiView.Name = "btnMultiView"
        Me.btnMultiView.Text = "Multi view"
        '
        'btnSequencia
        '
        Me.btnSequencia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnSequencia.Name = "btnSequencia"
        Me.btnSequencia.Text = "Sequência"
        '
        'btnPrintPlanos
        '
        Me.btnPrintPlanos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnPrintPlanos.Name = "btnPrintPlanos"
        Me.btnPrintPlanos.Text = "Imprimir planos"
        '
        'btnRelatorio
        '
        Me.btnRelatorio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnRelatorio.Name = "btnRelatorio"
        Me.btnRelatorio.Text = "Relatório"
        '
        'btnEtiquetas
        '
        Me.btnEtiquetas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnEtiquetas.Name = "btnEtiquetas"
        Me.btnEtiquetas.Text = "Etiquetas"
        '
        'btnExport
        '
        Me.btnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Text = "Exportar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Text = "Serra:"
        '
        'LbSerra
        '
        Me.LbSerra.Name = "LbSerra"
        Me.LbSerra.Text = "0"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Text = "RX:"
        '
        'LbRx
        '
        Me.LbRx.Name = "LbRx"
        Me.LbRx.Text = "0"
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Text = "RY:"
        '
        'LbRy
        '
        Me.LbRy.Name = "LbRy"
        Me.LbRy.Text = "0"
        '
        'GrCortes
        '
        Me.GrCortes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrCortes.Controls.Add(Me.DtvCortes)
        Me.GrCortes.Location = New System.Drawing.Point(780, 32)
        Me.GrCortes.Name = "GrCortes"
        Me.GrCortes.Size = New System.Drawing.Size(300, 560)
        Me.GrCortes.TabIndex = 3
        Me.GrCortes.TabStop = False
        Me.GrCortes.Text = "Sequência de cortes"
        Me.GrCortes.Visible = False
        '
        'DtvCortes
        '
        Me.DtvCortes.AllowUserToAddRows = False
        Me.DtvCortes.AllowUserToDeleteRows = False
        Me.DtvCortes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cIdS, Me.cTipoS, Me.cPosS, Me.cSindex})
        Me.DtvCortes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvCortes.Name = "DtvCortes"
        Me.DtvCortes.ReadOnly = True
        Me.DtvCortes.RowHeadersVisible = False
        Me.DtvCortes.TabIndex = 0
        '
        'cIdS
        '
        Me.cIdS.HeaderText = "Seq"
        Me.cIdS.Name = "cIdS"
        Me.cIdS.ReadOnly = True
        Me.cIdS.Width = 50
        '
        'cTipoS
        '
        Me.cTipoS.HeaderText = "Corte"
        Me.cTipoS.Name = "cTipoS"
        Me.cTipoS.ReadOnly = True
        Me.cTipoS.Width = 60
        '
        'cPosS
        '
        Me.cPosS.HeaderText = "Posição"
        Me.cPosS.Name = "cPosS"
        Me.cPosS.ReadOnly = True
        Me.cPosS.Width = 90
        '
        'cSindex
        '
        Me.cSindex.HeaderText = "Índice"
        Me.cSindex.Name = "cSindex"
        Me.cSindex.ReadOnly = True
        Me.cSindex.Width = 50
        Me.cSindex.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Title = "Exportar"
        '
        'FrmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1092, 604)
        Me.Controls.Add(Me.GrCortes)
        Me.Controls.Add(Me.GrInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Name = "FrmPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Planos de corte"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GrInfo.ResumeLayout(False)
        Me.GrInfo.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GrCortes.ResumeLayout(False)
        CType(Me.DtvCortes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GrInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LbM2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbTotalSobrasUtil As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lbSobraUtilId As System.Windows.Forms.Label
    Friend WithEvents lbSUIDText As System.Windows.Forms.Label
    Friend WithEvents LbCorteInit As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbQtdPecasPlacas As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbNroPlano As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbQtdeCortesPlaca As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbQtdeCorte As System.Windows.Forms.Label
    Friend WithEvents lbQtdePecas As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbPAltura As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbPBase As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbSobrantes As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbDesperdicio As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbAproveita As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbSobrasUtil As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbQtdePlacas As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbMaterialUtil As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Public WithEvents ToolCbxChapas As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnProxima As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMultiView As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSequencia As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrintPlanos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRelatorio As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEtiquetas As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LbSerra As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LbRx As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LbRy As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GrCortes As System.Windows.Forms.GroupBox
    Friend WithEvents DtvCortes As System.Windows.Forms.DataGridView
    Friend WithEvents cIdS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTipoS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cPosS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSindex As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
