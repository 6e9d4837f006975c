Namespace Orcamento.EditaListaTabela
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditorModulos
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditorModulos))
        Me.lbAvisoContent = New System.Windows.Forms.Label()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.CbTipos = New System.Windows.Forms.ComboBox()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.TxtFiltro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtvPecas = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbAvisoContent
        '
        Me.lbAvisoContent.AutoSize = True
        Me.lbAvisoContent.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvisoContent.Location = New System.Drawing.Point(493, 20)
        Me.lbAvisoContent.Name = "lbAvisoContent"
        Me.lbAvisoContent.Size = New System.Drawing.Size(16, 15)
        Me.lbAvisoContent.TabIndex = 83
        Me.lbAvisoContent.Text = "..."
        Me.lbAvisoContent.Visible = False
        '
        'lbAviso
        '
        Me.lbAviso.AutoSize = True
        Me.lbAviso.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.Location = New System.Drawing.Point(437, 20)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(51, 15)
        Me.lbAviso.TabIndex = 82
        Me.lbAviso.Text = "Aviso: "
        Me.lbAviso.Visible = False
        '
        'CbTipos
        '
        Me.CbTipos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTipos.FormattingEnabled = True
        Me.CbTipos.Location = New System.Drawing.Point(294, 83)
        Me.CbTipos.Name = "CbTipos"
        Me.CbTipos.Size = New System.Drawing.Size(175, 21)
        Me.CbTipos.TabIndex = 77
        '
        'btnDuplicar
        '
        Me.btnDuplicar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDuplicar.Enabled = False
        Me.btnDuplicar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDuplicar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDuplicar.Location = New System.Drawing.Point(223, 52)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(65, 55)
        Me.btnDuplicar.TabIndex = 75
        Me.btnDuplicar.Text = "Duplicar"
        Me.btnDuplicar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Enabled = False
        Me.btnDel.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDel.Location = New System.Drawing.Point(152, 51)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(65, 55)
        Me.btnDel.TabIndex = 74
        Me.btnDel.Text = "Deletar"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEditar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEditar.Location = New System.Drawing.Point(81, 51)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(65, 55)
        Me.btnEditar.TabIndex = 73
        Me.btnEditar.Text = "Editar"
        Me.btnEditar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAdd.Location = New System.Drawing.Point(10, 51)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(65, 55)
        Me.btnAdd.TabIndex = 72
        Me.btnAdd.Text = "Adicionar"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'TxtFiltro
        '
        Me.TxtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFiltro.Location = New System.Drawing.Point(475, 83)
        Me.TxtFiltro.Name = "TxtFiltro"
        Me.TxtFiltro.Size = New System.Drawing.Size(129, 20)
        Me.TxtFiltro.TabIndex = 70
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(290, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "TIPO DE MÒVEL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(471, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "FILTRAR:"
        '
        'DtvPecas
        '
        Me.DtvPecas.AllowUserToAddRows = False
        Me.DtvPecas.AllowUserToDeleteRows = False
        Me.DtvPecas.AllowUserToResizeRows = False
        Me.DtvPecas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DtvPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DtvPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cTipo, Me.DataGridViewTextBoxColumn37})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.DefaultCellStyle = DataGridViewCellStyle15
        Me.DtvPecas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvPecas.Location = New System.Drawing.Point(1, 110)
        Me.DtvPecas.MultiSelect = False
        Me.DtvPecas.Name = "DtvPecas"
        Me.DtvPecas.ReadOnly = True
        Me.DtvPecas.RowHeadersWidth = 10
        Me.DtvPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.RowTemplate.Height = 30
        Me.DtvPecas.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvPecas.Size = New System.Drawing.Size(1118, 600)
        Me.DtvPecas.TabIndex = 69
        '
        'cID
        '
        Me.cID.HeaderText = "Codigo"
        Me.cID.MaxInputLength = 12
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cID.Width = 150
        '
        'cTipo
        '
        Me.cTipo.HeaderText = "Tipo"
        Me.cTipo.Name = "cTipo"
        Me.cTipo.ReadOnly = True
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn37.HeaderText = "Descrição do Módulo"
        Me.DataGridViewTextBoxColumn37.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(1043, 44)
        Me.btnSair.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(63, 60)
        Me.btnSair.TabIndex = 68
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.My.Resources.Resources.logo_new
        Me.PictureBox2.Location = New System.Drawing.Point(10, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(185, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 81
        Me.PictureBox2.TabStop = False
        '
        'Timer1
        '
        '
        'FrmEditorModulos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1121, 714)
        Me.Controls.Add(Me.lbAvisoContent)
        Me.Controls.Add(Me.lbAviso)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.CbTipos)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnEditar)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.TxtFiltro)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtvPecas)
        Me.Controls.Add(Me.btnSair)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmEditorModulos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmEditorModulos"
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbAvisoContent As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents CbTipos As ComboBox
    Friend WithEvents btnDuplicar As Button
    Friend WithEvents btnDel As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents TxtFiltro As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DtvPecas As DataGridView
    Friend WithEvents btnSair As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cTipo As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn37 As DataGridViewTextBoxColumn
End Class
End Namespace
