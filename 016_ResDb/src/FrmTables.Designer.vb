<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTables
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
        Me.DtvItens = New System.Windows.Forms.DataGridView()
        Me.cSelect1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cTbs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.ChkSelect = New System.Windows.Forms.CheckBox()
        CType(Me.DtvItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DtvItens
        '
        Me.DtvItens.AllowUserToAddRows = False
        Me.DtvItens.AllowUserToDeleteRows = False
        Me.DtvItens.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cSelect1, Me.cTbs})
        Me.DtvItens.Location = New System.Drawing.Point(12, 55)
        Me.DtvItens.Name = "DtvItens"
        Me.DtvItens.ReadOnly = True
        Me.DtvItens.RowHeadersWidth = 5
        Me.DtvItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvItens.Size = New System.Drawing.Size(311, 167)
        Me.DtvItens.TabIndex = 13
        '
        'cSelect1
        '
        Me.cSelect1.HeaderText = "Select"
        Me.cSelect1.Name = "cSelect1"
        Me.cSelect1.ReadOnly = True
        Me.cSelect1.Width = 50
        '
        'cTbs
        '
        Me.cTbs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cTbs.HeaderText = "Itens a resgatar"
        Me.cTbs.Name = "cTbs"
        Me.cTbs.ReadOnly = True
        Me.cTbs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Selecione os itens que deseja importar do cadastro anterior"
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnNext.Font = New System.Drawing.Font("Microsoft YaHei UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnNext.Location = New System.Drawing.Point(12, 228)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(311, 56)
        Me.btnNext.TabIndex = 14
        Me.btnNext.Text = "Avançar >"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'ChkSelect
        '
        Me.ChkSelect.AutoSize = True
        Me.ChkSelect.Location = New System.Drawing.Point(25, 32)
        Me.ChkSelect.Name = "ChkSelect"
        Me.ChkSelect.Size = New System.Drawing.Size(100, 17)
        Me.ChkSelect.TabIndex = 17
        Me.ChkSelect.Text = "Selecionar tudo"
        Me.ChkSelect.UseVisualStyleBackColor = True
        '
        'FrmTables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(335, 292)
        Me.Controls.Add(Me.ChkSelect)
        Me.Controls.Add(Me.DtvItens)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTables"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tabelas para importar"
        CType(Me.DtvItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DtvItens As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents ChkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents cSelect1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cTbs As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
