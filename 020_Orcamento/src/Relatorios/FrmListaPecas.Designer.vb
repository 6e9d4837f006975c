Namespace Relatorios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmListaPecas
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
  'Ele pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmListaPecas))
    Me.chkPreview = New System.Windows.Forms.CheckBox()
    Me.DtvModulos = New System.Windows.Forms.DataGridView()
    Me.cCodigoMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.CDescriMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.cDescr = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DtvPecas = New System.Windows.Forms.DataGridView()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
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
    Me.cBlockName = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.cCodPta = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.cTipoPta = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.cVPta = New System.Windows.Forms.DataGridViewTextBoxColumn()
    CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'chkPreview
    '
    Me.chkPreview.AutoSize = True
    Me.chkPreview.Location = New System.Drawing.Point(12, 33)
    Me.chkPreview.Name = "chkPreview"
    Me.chkPreview.Size = New System.Drawing.Size(152, 17)
    Me.chkPreview.TabIndex = 124
    Me.chkPreview.Text = "Visualizar peças no projeto"
    Me.chkPreview.UseVisualStyleBackColor = True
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
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DtvModulos.DefaultCellStyle = DataGridViewCellStyle1
    Me.DtvModulos.GridColor = System.Drawing.SystemColors.ControlLight
    Me.DtvModulos.Location = New System.Drawing.Point(12, 82)
    Me.DtvModulos.MultiSelect = False
    Me.DtvModulos.Name = "DtvModulos"
    Me.DtvModulos.RowHeadersWidth = 5
    Me.DtvModulos.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.DtvModulos.RowTemplate.Height = 28
    Me.DtvModulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DtvModulos.Size = New System.Drawing.Size(233, 389)
    Me.DtvModulos.TabIndex = 123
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
    Me.DtvPecas.AllowUserToResizeRows = False
    Me.DtvPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
    Me.DtvPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DtvPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.DtvPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DtvPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.cHandle, Me.cPreview, Me.cChapa, Me.cRevex, Me.cRevin, Me.cFitaAci, Me.cFitaAba, Me.cFitaEsq, Me.cFitaDir, Me.cOutros, Me.crotap, Me.cTipop, Me.cPosX, Me.cPosY, Me.cPosZ, Me.cTodos, Me.cRota, Me.cBlockName, Me.cCodPta, Me.cTipoPta, Me.cVPta})
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DtvPecas.DefaultCellStyle = DataGridViewCellStyle3
    Me.DtvPecas.GridColor = System.Drawing.SystemColors.ControlLight
    Me.DtvPecas.Location = New System.Drawing.Point(251, 82)
    Me.DtvPecas.MultiSelect = False
    Me.DtvPecas.Name = "DtvPecas"
    Me.DtvPecas.RowHeadersWidth = 10
    Me.DtvPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.DtvPecas.RowTemplate.Height = 30
    Me.DtvPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DtvPecas.Size = New System.Drawing.Size(562, 389)
    Me.DtvPecas.TabIndex = 120
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.Location = New System.Drawing.Point(9, 62)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(101, 15)
    Me.Label8.TabIndex = 122
    Me.Label8.Text = "Lista de Módulos"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.Location = New System.Drawing.Point(248, 62)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(102, 15)
    Me.Label10.TabIndex = 121
    Me.Label10.Text = "Peças do Módulo"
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
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
    Me.DataGridViewTextBoxColumn37.DefaultCellStyle = DataGridViewCellStyle4
    Me.DataGridViewTextBoxColumn37.HeaderText = "Nome peça"
    Me.DataGridViewTextBoxColumn37.MaxInputLength = 500
    Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
    Me.DataGridViewTextBoxColumn37.Width = 130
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
    Me.cPreview.Width = 35
    '
    'cChapa
    '
    Me.cChapa.HeaderText = "Chapa"
    Me.cChapa.Name = "cChapa"
    Me.cChapa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cChapa.ToolTipText = "Editar placa utilizada"
    Me.cChapa.Visible = False
    Me.cChapa.Width = 80
    '
    'cRevex
    '
    Me.cRevex.HeaderText = "Revest Externo"
    Me.cRevex.Name = "cRevex"
    Me.cRevex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cRevex.ToolTipText = "Editar Revestimento externo"
    Me.cRevex.Visible = False
    Me.cRevex.Width = 80
    '
    'cRevin
    '
    Me.cRevin.HeaderText = "Revest Interno"
    Me.cRevin.Name = "cRevin"
    Me.cRevin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cRevin.ToolTipText = "Editar Revestimento interno"
    Me.cRevin.Visible = False
    Me.cRevin.Width = 80
    '
    'cFitaAci
    '
    Me.cFitaAci.HeaderText = "Fita Acima"
    Me.cFitaAci.Name = "cFitaAci"
    Me.cFitaAci.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cFitaAci.ToolTipText = "Editar borda acima"
    Me.cFitaAci.Visible = False
    Me.cFitaAci.Width = 80
    '
    'cFitaAba
    '
    Me.cFitaAba.HeaderText = "Fita Abaixo"
    Me.cFitaAba.Name = "cFitaAba"
    Me.cFitaAba.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cFitaAba.ToolTipText = "Editar borda  abaixo"
    Me.cFitaAba.Visible = False
    Me.cFitaAba.Width = 80
    '
    'cFitaEsq
    '
    Me.cFitaEsq.HeaderText = "Fita Esquerda"
    Me.cFitaEsq.Name = "cFitaEsq"
    Me.cFitaEsq.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cFitaEsq.ToolTipText = "Editar borda esquerda"
    Me.cFitaEsq.Visible = False
    Me.cFitaEsq.Width = 80
    '
    'cFitaDir
    '
    Me.cFitaDir.HeaderText = "Fita Direita"
    Me.cFitaDir.Name = "cFitaDir"
    Me.cFitaDir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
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
    'crotap
    '
    Me.crotap.HeaderText = "Rota"
    Me.crotap.Name = "crotap"
    Me.crotap.Visible = False
    Me.crotap.Width = 60
    '
    'cTipop
    '
    Me.cTipop.HeaderText = "Tipo"
    Me.cTipop.Name = "cTipop"
    Me.cTipop.Width = 60
    '
    'cPosX
    '
    Me.cPosX.HeaderText = "PosX"
    Me.cPosX.Name = "cPosX"
    Me.cPosX.Width = 80
    '
    'cPosY
    '
    Me.cPosY.HeaderText = "PosY"
    Me.cPosY.Name = "cPosY"
    Me.cPosY.Width = 80
    '
    'cPosZ
    '
    Me.cPosZ.HeaderText = "PosZ"
    Me.cPosZ.Name = "cPosZ"
    Me.cPosZ.Width = 80
    '
    'cTodos
    '
    Me.cTodos.HeaderText = "Edit"
    Me.cTodos.Name = "cTodos"
    Me.cTodos.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cTodos.Text = "Edit"
    Me.cTodos.ToolTipText = "Editar Materiais da peça"
    Me.cTodos.Width = 30
    '
    'cRota
    '
    Me.cRota.HeaderText = "Rota"
    Me.cRota.Name = "cRota"
    Me.cRota.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.cRota.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    Me.cRota.Text = "Rota"
    Me.cRota.ToolTipText = "Rotacionar Veio da peça"
    Me.cRota.Width = 30
    '
    'cBlockName
    '
    Me.cBlockName.HeaderText = "BlockName"
    Me.cBlockName.Name = "cBlockName"
    '
    'cCodPta
    '
    Me.cCodPta.HeaderText = "Cod Porta"
    Me.cCodPta.Name = "cCodPta"
    '
    'cTipoPta
    '
    Me.cTipoPta.HeaderText = "Tipo Pta"
    Me.cTipoPta.Name = "cTipoPta"
    '
    'cVPta
    '
    Me.cVPta.HeaderText = "Val. Pta"
    Me.cVPta.Name = "cVPta"
    '
    'FrmListaPecas
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(819, 484)
    Me.Controls.Add(Me.chkPreview)
    Me.Controls.Add(Me.DtvModulos)
    Me.Controls.Add(Me.DtvPecas)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label10)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrmListaPecas"
    Me.ShowIcon = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Lista de Modulos e peças"
    CType(Me.DtvModulos, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents chkPreview As CheckBox
  Friend WithEvents DtvModulos As DataGridView
  Friend WithEvents cCodigoMod As DataGridViewTextBoxColumn
  Friend WithEvents CDescriMod As DataGridViewTextBoxColumn
  Friend WithEvents cDescr As DataGridViewTextBoxColumn
  Friend WithEvents DtvPecas As DataGridView
  Friend WithEvents Label8 As Label
  Friend WithEvents Label10 As Label
  Friend WithEvents cID As DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn37 As DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn38 As DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn39 As DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn40 As DataGridViewTextBoxColumn
  Friend WithEvents cHandle As DataGridViewTextBoxColumn
  Friend WithEvents cPreview As DataGridViewImageColumn
  Friend WithEvents cChapa As DataGridViewTextBoxColumn
  Friend WithEvents cRevex As DataGridViewTextBoxColumn
  Friend WithEvents cRevin As DataGridViewTextBoxColumn
  Friend WithEvents cFitaAci As DataGridViewTextBoxColumn
  Friend WithEvents cFitaAba As DataGridViewTextBoxColumn
  Friend WithEvents cFitaEsq As DataGridViewTextBoxColumn
  Friend WithEvents cFitaDir As DataGridViewTextBoxColumn
  Friend WithEvents cOutros As DataGridViewTextBoxColumn
  Friend WithEvents crotap As DataGridViewTextBoxColumn
  Friend WithEvents cTipop As DataGridViewTextBoxColumn
  Friend WithEvents cPosX As DataGridViewTextBoxColumn
  Friend WithEvents cPosY As DataGridViewTextBoxColumn
  Friend WithEvents cPosZ As DataGridViewTextBoxColumn
  Friend WithEvents cTodos As DataGridViewButtonColumn
  Friend WithEvents cRota As DataGridViewButtonColumn
  Friend WithEvents cBlockName As DataGridViewTextBoxColumn
  Friend WithEvents cCodPta As DataGridViewTextBoxColumn
  Friend WithEvents cTipoPta As DataGridViewTextBoxColumn
  Friend WithEvents cVPta As DataGridViewTextBoxColumn
End Class
End Namespace
