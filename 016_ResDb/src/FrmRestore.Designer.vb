<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRestore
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRestore))
        Me.DtvDbs = New System.Windows.Forms.DataGridView()
        Me.colDb = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CDirectory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.PanelLoad = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LbStatus = New System.Windows.Forms.Label()
        CType(Me.DtvDbs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLoad.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DtvDbs
        '
        Me.DtvDbs.AllowUserToAddRows = False
        Me.DtvDbs.AllowUserToDeleteRows = False
        Me.DtvDbs.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvDbs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvDbs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDb, Me.CDirectory})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtvDbs.DefaultCellStyle = DataGridViewCellStyle1
        Me.DtvDbs.Location = New System.Drawing.Point(12, 33)
        Me.DtvDbs.MultiSelect = False
        Me.DtvDbs.Name = "DtvDbs"
        Me.DtvDbs.ReadOnly = True
        Me.DtvDbs.RowHeadersWidth = 10
        Me.DtvDbs.RowTemplate.Height = 25
        Me.DtvDbs.Size = New System.Drawing.Size(310, 174)
        Me.DtvDbs.TabIndex = 0
        '
        'colDb
        '
        Me.colDb.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDb.HeaderText = "Banco de dados"
        Me.colDb.Name = "colDb"
        Me.colDb.ReadOnly = True
        Me.colDb.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDb.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CDirectory
        '
        Me.CDirectory.HeaderText = "Directory"
        Me.CDirectory.Name = "CDirectory"
        Me.CDirectory.ReadOnly = True
        Me.CDirectory.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.Location = New System.Drawing.Point(12, 213)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(120, 50)
        Me.btnUpdate.TabIndex = 26
        Me.btnUpdate.Text = "Restaurar"
        Me.btnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUpdate.UseVisualStyleBackColor = False
        '
        'btnSair
        '
        Me.btnSair.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSair.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnSair.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(239, 213)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(83, 50)
        Me.btnSair.TabIndex = 25
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'PanelLoad
        '
        Me.PanelLoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLoad.Controls.Add(Me.PictureBox3)
        Me.PanelLoad.Controls.Add(Me.LbStatus)
        Me.PanelLoad.Location = New System.Drawing.Point(61, 92)
        Me.PanelLoad.Name = "PanelLoad"
        Me.PanelLoad.Size = New System.Drawing.Size(215, 67)
        Me.PanelLoad.TabIndex = 27
        Me.PanelLoad.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.ajax_loader
        Me.PictureBox3.Location = New System.Drawing.Point(17, 21)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(27, 27)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 27
        Me.PictureBox3.TabStop = False
        '
        'LbStatus
        '
        Me.LbStatus.Location = New System.Drawing.Point(50, 9)
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(159, 49)
        Me.LbStatus.TabIndex = 0
        Me.LbStatus.Text = "..."
        Me.LbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(335, 292)
        Me.Controls.Add(Me.PanelLoad)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.DtvDbs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmRestore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resgatar Cadastros da versão anterior"
        CType(Me.DtvDbs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLoad.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DtvDbs As System.Windows.Forms.DataGridView
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents PanelLoad As System.Windows.Forms.Panel
    Friend WithEvents LbStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents colDb As DataGridViewTextBoxColumn
    Friend WithEvents CDirectory As DataGridViewTextBoxColumn
End Class
