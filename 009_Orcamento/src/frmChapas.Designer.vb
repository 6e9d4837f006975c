<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChapas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChapas))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnAdicionar = New System.Windows.Forms.Button()
        Me.lblRevestimentos = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CodigoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AlturaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EspessuraDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesperdicioDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GrupoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubgrupoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlContasDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VeioDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TexturaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FitaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChapasBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me._C__Orcamento_Orcamento_mdfDataSet = New Orcamento._C__Orcamento_Orcamento_mdfDataSet()
        Me.ChapasTableAdapter = New Orcamento._C__Orcamento_Orcamento_mdfDataSetTableAdapters.ChapasTableAdapter()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChapasBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._C__Orcamento_Orcamento_mdfDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.Orcamento.My.Resources.Resources.logo_transp
        Me.PictureBox2.Location = New System.Drawing.Point(680, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(192, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        '
        'btnEditar
        '
        Me.btnEditar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditar.Location = New System.Drawing.Point(109, 85)
        Me.btnEditar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(97, 26)
        Me.btnEditar.TabIndex = 12
        Me.btnEditar.Text = "Editar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar.Location = New System.Drawing.Point(210, 85)
        Me.btnEliminar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(96, 26)
        Me.btnEliminar.TabIndex = 13
        Me.btnEliminar.Text = "Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Location = New System.Drawing.Point(749, 85)
        Me.btnSair.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(124, 26)
        Me.btnSair.TabIndex = 14
        Me.btnSair.Text = "Sair"
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'btnAdicionar
        '
        Me.btnAdicionar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Location = New System.Drawing.Point(16, 85)
        Me.btnAdicionar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(89, 26)
        Me.btnAdicionar.TabIndex = 11
        Me.btnAdicionar.Text = "Adicionar"
        Me.btnAdicionar.UseVisualStyleBackColor = True
        '
        'lblRevestimentos
        '
        Me.lblRevestimentos.AutoSize = True
        Me.lblRevestimentos.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevestimentos.Location = New System.Drawing.Point(12, 9)
        Me.lblRevestimentos.Name = "lblRevestimentos"
        Me.lblRevestimentos.Size = New System.Drawing.Size(213, 24)
        Me.lblRevestimentos.TabIndex = 10
        Me.lblRevestimentos.Text = "Cadastro de chapas"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoDataGridViewTextBoxColumn, Me.DescricaoDataGridViewTextBoxColumn, Me.BaseDataGridViewTextBoxColumn, Me.AlturaDataGridViewTextBoxColumn, Me.EspessuraDataGridViewTextBoxColumn, Me.PrecoDataGridViewTextBoxColumn, Me.DesperdicioDataGridViewTextBoxColumn, Me.GrupoDataGridViewTextBoxColumn, Me.SubgrupoDataGridViewTextBoxColumn, Me.PlContasDataGridViewTextBoxColumn, Me.VeioDataGridViewCheckBoxColumn, Me.TexturaDataGridViewTextBoxColumn, Me.TipoDataGridViewTextBoxColumn, Me.FitaDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.ChapasBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(0, 116)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(884, 546)
        Me.DataGridView1.TabIndex = 16
        '
        'CodigoDataGridViewTextBoxColumn
        '
        Me.CodigoDataGridViewTextBoxColumn.DataPropertyName = "Codigo"
        Me.CodigoDataGridViewTextBoxColumn.HeaderText = "Codigo"
        Me.CodigoDataGridViewTextBoxColumn.Name = "CodigoDataGridViewTextBoxColumn"
        Me.CodigoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DescricaoDataGridViewTextBoxColumn
        '
        Me.DescricaoDataGridViewTextBoxColumn.DataPropertyName = "Descricao"
        Me.DescricaoDataGridViewTextBoxColumn.HeaderText = "Descricao"
        Me.DescricaoDataGridViewTextBoxColumn.Name = "DescricaoDataGridViewTextBoxColumn"
        Me.DescricaoDataGridViewTextBoxColumn.ReadOnly = True
        Me.DescricaoDataGridViewTextBoxColumn.Width = 250
        '
        'BaseDataGridViewTextBoxColumn
        '
        Me.BaseDataGridViewTextBoxColumn.DataPropertyName = "Base"
        Me.BaseDataGridViewTextBoxColumn.HeaderText = "Base"
        Me.BaseDataGridViewTextBoxColumn.Name = "BaseDataGridViewTextBoxColumn"
        Me.BaseDataGridViewTextBoxColumn.ReadOnly = True
        '
        'AlturaDataGridViewTextBoxColumn
        '
        Me.AlturaDataGridViewTextBoxColumn.DataPropertyName = "Altura"
        Me.AlturaDataGridViewTextBoxColumn.HeaderText = "Altura"
        Me.AlturaDataGridViewTextBoxColumn.Name = "AlturaDataGridViewTextBoxColumn"
        Me.AlturaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'EspessuraDataGridViewTextBoxColumn
        '
        Me.EspessuraDataGridViewTextBoxColumn.DataPropertyName = "Espessura"
        Me.EspessuraDataGridViewTextBoxColumn.HeaderText = "Espessura"
        Me.EspessuraDataGridViewTextBoxColumn.Name = "EspessuraDataGridViewTextBoxColumn"
        Me.EspessuraDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PrecoDataGridViewTextBoxColumn
        '
        Me.PrecoDataGridViewTextBoxColumn.DataPropertyName = "Preco"
        Me.PrecoDataGridViewTextBoxColumn.HeaderText = "Preco"
        Me.PrecoDataGridViewTextBoxColumn.Name = "PrecoDataGridViewTextBoxColumn"
        Me.PrecoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DesperdicioDataGridViewTextBoxColumn
        '
        Me.DesperdicioDataGridViewTextBoxColumn.DataPropertyName = "Desperdicio"
        Me.DesperdicioDataGridViewTextBoxColumn.HeaderText = "Desperdicio"
        Me.DesperdicioDataGridViewTextBoxColumn.Name = "DesperdicioDataGridViewTextBoxColumn"
        Me.DesperdicioDataGridViewTextBoxColumn.ReadOnly = True
        '
        'GrupoDataGridViewTextBoxColumn
        '
        Me.GrupoDataGridViewTextBoxColumn.DataPropertyName = "Grupo"
        Me.GrupoDataGridViewTextBoxColumn.HeaderText = "Grupo"
        Me.GrupoDataGridViewTextBoxColumn.Name = "GrupoDataGridViewTextBoxColumn"
        Me.GrupoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SubgrupoDataGridViewTextBoxColumn
        '
        Me.SubgrupoDataGridViewTextBoxColumn.DataPropertyName = "Subgrupo"
        Me.SubgrupoDataGridViewTextBoxColumn.HeaderText = "Subgrupo"
        Me.SubgrupoDataGridViewTextBoxColumn.Name = "SubgrupoDataGridViewTextBoxColumn"
        Me.SubgrupoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PlContasDataGridViewTextBoxColumn
        '
        Me.PlContasDataGridViewTextBoxColumn.DataPropertyName = "PlContas"
        Me.PlContasDataGridViewTextBoxColumn.HeaderText = "PlContas"
        Me.PlContasDataGridViewTextBoxColumn.Name = "PlContasDataGridViewTextBoxColumn"
        Me.PlContasDataGridViewTextBoxColumn.ReadOnly = True
        '
        'VeioDataGridViewCheckBoxColumn
        '
        Me.VeioDataGridViewCheckBoxColumn.DataPropertyName = "Veio"
        Me.VeioDataGridViewCheckBoxColumn.HeaderText = "Veio"
        Me.VeioDataGridViewCheckBoxColumn.Name = "VeioDataGridViewCheckBoxColumn"
        Me.VeioDataGridViewCheckBoxColumn.ReadOnly = True
        '
        'TexturaDataGridViewTextBoxColumn
        '
        Me.TexturaDataGridViewTextBoxColumn.DataPropertyName = "Textura"
        Me.TexturaDataGridViewTextBoxColumn.HeaderText = "Textura"
        Me.TexturaDataGridViewTextBoxColumn.Name = "TexturaDataGridViewTextBoxColumn"
        Me.TexturaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TipoDataGridViewTextBoxColumn
        '
        Me.TipoDataGridViewTextBoxColumn.DataPropertyName = "Tipo"
        Me.TipoDataGridViewTextBoxColumn.HeaderText = "Tipo"
        Me.TipoDataGridViewTextBoxColumn.Name = "TipoDataGridViewTextBoxColumn"
        Me.TipoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'FitaDataGridViewTextBoxColumn
        '
        Me.FitaDataGridViewTextBoxColumn.DataPropertyName = "Fita"
        Me.FitaDataGridViewTextBoxColumn.HeaderText = "Fita"
        Me.FitaDataGridViewTextBoxColumn.Name = "FitaDataGridViewTextBoxColumn"
        Me.FitaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ChapasBindingSource
        '
        Me.ChapasBindingSource.DataMember = "Chapas"
        Me.ChapasBindingSource.DataSource = Me._C__Orcamento_Orcamento_mdfDataSet
        '
        '_C__Orcamento_Orcamento_mdfDataSet
        '
        Me._C__Orcamento_Orcamento_mdfDataSet.DataSetName = "_C__Orcamento_Orcamento_mdfDataSet"
        Me._C__Orcamento_Orcamento_mdfDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ChapasTableAdapter
        '
        Me.ChapasTableAdapter.ClearBeforeFill = True
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDuplicar.Location = New System.Drawing.Point(310, 85)
        Me.btnDuplicar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(96, 26)
        Me.btnDuplicar.TabIndex = 17
        Me.btnDuplicar.Text = "Duplicar"
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(408, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Filtrar lista"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(411, 91)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(174, 20)
        Me.TextBox1.TabIndex = 18
        '
        'frmChapas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(884, 662)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnEditar)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.lblRevestimentos)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChapas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tela de chapas"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChapasBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._C__Orcamento_Orcamento_mdfDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnAdicionar As System.Windows.Forms.Button
    Friend WithEvents lblRevestimentos As System.Windows.Forms.Label
    Friend WithEvents PlanoContasDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents _C__Orcamento_Orcamento_mdfDataSet As Orcamento._C__Orcamento_Orcamento_mdfDataSet
    Friend WithEvents ChapasBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ChapasTableAdapter As Orcamento._C__Orcamento_Orcamento_mdfDataSetTableAdapters.ChapasTableAdapter
    Friend WithEvents CodigoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescricaoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AlturaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EspessuraDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DesperdicioDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GrupoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SubgrupoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlContasDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VeioDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TexturaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FitaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnDuplicar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
