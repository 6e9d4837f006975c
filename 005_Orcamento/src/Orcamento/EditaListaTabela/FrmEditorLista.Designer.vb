Namespace Orcamento.EditaListaTabela
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEditorLista
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditorLista))
        Me.btnSair = New System.Windows.Forms.Button()
        Me.DtvPecas = New System.Windows.Forms.DataGridView()
        Me.btnAlocar = New System.Windows.Forms.Button()
        Me.CbTipos = New System.Windows.Forms.ComboBox()
        Me.CbTabelas = New System.Windows.Forms.ComboBox()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.TxtFiltro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.lbAvisoContent = New System.Windows.Forms.Label()
        Me.btnDelTab = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cModulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPreview = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cChapa = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cRevex = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cRevin = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cFitaAci = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cFitaAba = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cFitaEsq = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cFitaDir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cOutros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(1045, 44)
        Me.btnSair.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(63, 60)
        Me.btnSair.TabIndex = 46
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'DtvPecas
        '
        Me.DtvPecas.AllowUserToAddRows = False
        Me.DtvPecas.AllowUserToDeleteRows = False
        Me.DtvPecas.AllowUserToResizeRows = False
        Me.DtvPecas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvPecas.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DtvPecas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvPecas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cModulo, Me.cTipo, Me.cID, Me.DataGridViewTextBoxColumn37, Me.cPreview, Me.cChapa, Me.cRevex, Me.cRevin, Me.cFitaAci, Me.cFitaAba, Me.cFitaEsq, Me.cFitaDir, Me.cOutros})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.DefaultCellStyle = DataGridViewCellStyle2
        Me.DtvPecas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DtvPecas.Location = New System.Drawing.Point(3, 110)
        Me.DtvPecas.MultiSelect = False
        Me.DtvPecas.Name = "DtvPecas"
        Me.DtvPecas.ReadOnly = True
        Me.DtvPecas.RowHeadersWidth = 10
        Me.DtvPecas.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DtvPecas.RowTemplate.Height = 30
        Me.DtvPecas.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvPecas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvPecas.Size = New System.Drawing.Size(1118, 600)
        Me.DtvPecas.TabIndex = 52
        '
        'btnAlocar
        '
        Me.btnAlocar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAlocar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlocar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAlocar.Location = New System.Drawing.Point(367, 52)
        Me.btnAlocar.Name = "btnAlocar"
        Me.btnAlocar.Size = New System.Drawing.Size(65, 55)
        Me.btnAlocar.TabIndex = 63
        Me.btnAlocar.Text = "Alocar"
        Me.btnAlocar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAlocar.UseVisualStyleBackColor = True
        Me.btnAlocar.Visible = False
        '
        'CbTipos
        '
        Me.CbTipos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTipos.FormattingEnabled = True
        Me.CbTipos.Location = New System.Drawing.Point(609, 84)
        Me.CbTipos.Name = "CbTipos"
        Me.CbTipos.Size = New System.Drawing.Size(175, 21)
        Me.CbTipos.TabIndex = 60
        '
        'CbTabelas
        '
        Me.CbTabelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTabelas.FormattingEnabled = True
        Me.CbTabelas.Location = New System.Drawing.Point(441, 83)
        Me.CbTabelas.Name = "CbTabelas"
        Me.CbTabelas.Size = New System.Drawing.Size(162, 21)
        Me.CbTabelas.TabIndex = 59
        '
        'btnDuplicar
        '
        Me.btnDuplicar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDuplicar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDuplicar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDuplicar.Location = New System.Drawing.Point(225, 52)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(65, 55)
        Me.btnDuplicar.TabIndex = 58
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
        Me.btnDel.Location = New System.Drawing.Point(154, 51)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(65, 55)
        Me.btnDel.TabIndex = 57
        Me.btnDel.Text = "Del peça"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEditar.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEditar.Location = New System.Drawing.Point(83, 51)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(65, 55)
        Me.btnEditar.TabIndex = 56
        Me.btnEditar.Text = "Editar"
        Me.btnEditar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAdd.Location = New System.Drawing.Point(12, 51)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(65, 55)
        Me.btnAdd.TabIndex = 55
        Me.btnAdd.Text = "Adicionar"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'TxtFiltro
        '
        Me.TxtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFiltro.Location = New System.Drawing.Point(790, 84)
        Me.TxtFiltro.Name = "TxtFiltro"
        Me.TxtFiltro.Size = New System.Drawing.Size(129, 20)
        Me.TxtFiltro.TabIndex = 53
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(439, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "TABELA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(605, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "TIPO DE MÒVEL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(786, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "FILTRAR:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.logo_new
        Me.PictureBox2.Location = New System.Drawing.Point(12, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(185, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 64
        Me.PictureBox2.TabStop = False
        '
        'lbAviso
        '
        Me.lbAviso.AutoSize = True
        Me.lbAviso.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.Location = New System.Drawing.Point(439, 20)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(51, 15)
        Me.lbAviso.TabIndex = 65
        Me.lbAviso.Text = "Aviso: "
        Me.lbAviso.Visible = False
        '
        'lbAvisoContent
        '
        Me.lbAvisoContent.AutoSize = True
        Me.lbAvisoContent.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvisoContent.Location = New System.Drawing.Point(495, 20)
        Me.lbAvisoContent.Name = "lbAvisoContent"
        Me.lbAvisoContent.Size = New System.Drawing.Size(16, 15)
        Me.lbAvisoContent.TabIndex = 66
        Me.lbAvisoContent.Text = "..."
        Me.lbAvisoContent.Visible = False
        '
        'btnDelTab
        '
        Me.btnDelTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelTab.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelTab.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelTab.Location = New System.Drawing.Point(296, 52)
        Me.btnDelTab.Name = "btnDelTab"
        Me.btnDelTab.Size = New System.Drawing.Size(65, 55)
        Me.btnDelTab.TabIndex = 67
        Me.btnDelTab.Text = "Del Tab"
        Me.btnDelTab.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelTab.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'cModulo
        '
        Me.cModulo.HeaderText = "Tabela"
        Me.cModulo.Name = "cModulo"
        Me.cModulo.ReadOnly = True
        Me.cModulo.Width = 120
        '
        'cTipo
        '
        Me.cTipo.HeaderText = "Tipo"
        Me.cTipo.Name = "cTipo"
        Me.cTipo.ReadOnly = True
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
        Me.DataGridViewTextBoxColumn37.HeaderText = "Nome peça"
        Me.DataGridViewTextBoxColumn37.MaxInputLength = 500
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        Me.DataGridViewTextBoxColumn37.Width = 200
        '
        'cPreview
        '
        Me.cPreview.HeaderText = "Prev."
        Me.cPreview.Name = "cPreview"
        Me.cPreview.ReadOnly = True
        Me.cPreview.Width = 35
        '
        'cChapa
        '
        Me.cChapa.HeaderText = "Chapa"
        Me.cChapa.Name = "cChapa"
        Me.cChapa.ReadOnly = True
        Me.cChapa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cChapa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cRevex
        '
        Me.cRevex.HeaderText = "Revest Externo"
        Me.cRevex.Name = "cRevex"
        Me.cRevex.ReadOnly = True
        Me.cRevex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRevex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cRevin
        '
        Me.cRevin.HeaderText = "Revest Interno"
        Me.cRevin.Name = "cRevin"
        Me.cRevin.ReadOnly = True
        Me.cRevin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRevin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cFitaAci
        '
        Me.cFitaAci.HeaderText = "Fita Acima"
        Me.cFitaAci.Name = "cFitaAci"
        Me.cFitaAci.ReadOnly = True
        Me.cFitaAci.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaAci.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cFitaAba
        '
        Me.cFitaAba.HeaderText = "Fita Abaixo"
        Me.cFitaAba.Name = "cFitaAba"
        Me.cFitaAba.ReadOnly = True
        Me.cFitaAba.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaAba.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cFitaEsq
        '
        Me.cFitaEsq.HeaderText = "Fita Esquerda"
        Me.cFitaEsq.Name = "cFitaEsq"
        Me.cFitaEsq.ReadOnly = True
        Me.cFitaEsq.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaEsq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cFitaDir
        '
        Me.cFitaDir.HeaderText = "Fita Direita"
        Me.cFitaDir.Name = "cFitaDir"
        Me.cFitaDir.ReadOnly = True
        Me.cFitaDir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFitaDir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cOutros
        '
        Me.cOutros.HeaderText = "Rotaciona"
        Me.cOutros.Name = "cOutros"
        Me.cOutros.ReadOnly = True
        Me.cOutros.Visible = False
        Me.cOutros.Width = 50
        '
        'FrmEditorLista
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1121, 714)
        Me.Controls.Add(Me.btnDelTab)
        Me.Controls.Add(Me.lbAvisoContent)
        Me.Controls.Add(Me.lbAviso)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnAlocar)
        Me.Controls.Add(Me.CbTipos)
        Me.Controls.Add(Me.CbTabelas)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnEditar)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.TxtFiltro)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtvPecas)
        Me.Controls.Add(Me.btnSair)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmEditorLista"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor de Peças da Tabela"
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSair As Button
    Friend WithEvents DtvPecas As DataGridView
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents btnAlocar As Button
    Friend WithEvents CbTipos As ComboBox
    Friend WithEvents CbTabelas As ComboBox
    Friend WithEvents btnDuplicar As Button
    Friend WithEvents btnDel As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents TxtFiltro As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents lbAvisoContent As Label
    Friend WithEvents btnDelTab As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents cModulo As DataGridViewTextBoxColumn
    Friend WithEvents cTipo As DataGridViewTextBoxColumn
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn37 As DataGridViewTextBoxColumn
    Friend WithEvents cPreview As DataGridViewImageColumn
    Friend WithEvents cChapa As DataGridViewButtonColumn
    Friend WithEvents cRevex As DataGridViewButtonColumn
    Friend WithEvents cRevin As DataGridViewButtonColumn
    Friend WithEvents cFitaAci As DataGridViewButtonColumn
    Friend WithEvents cFitaAba As DataGridViewButtonColumn
    Friend WithEvents cFitaEsq As DataGridViewButtonColumn
    Friend WithEvents cFitaDir As DataGridViewButtonColumn
    Friend WithEvents cOutros As DataGridViewTextBoxColumn
End Class
End Namespace
