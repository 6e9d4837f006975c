<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRefilarMateriais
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
        Me.ChkSelectOtimiz = New System.Windows.Forms.CheckBox
        Me.DtvSobras = New System.Windows.Forms.DataGridView
        Me.cSelect1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.cSelect2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.cCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cMatS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cBaseS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cAlturaS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cBaseRx = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cAlturaRY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.ChkSelectRef = New System.Windows.Forms.CheckBox
        CType(Me.DtvSobras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkSelectOtimiz
        '
        Me.ChkSelectOtimiz.AutoSize = True
        Me.ChkSelectOtimiz.Location = New System.Drawing.Point(15, 32)
        Me.ChkSelectOtimiz.Name = "ChkSelectOtimiz"
        Me.ChkSelectOtimiz.Size = New System.Drawing.Size(154, 17)
        Me.ChkSelectOtimiz.TabIndex = 21
        Me.ChkSelectOtimiz.Text = "Selecionar tudo p/ Otimizar"
        Me.ChkSelectOtimiz.UseVisualStyleBackColor = True
        '
        'DtvSobras
        '
        Me.DtvSobras.AllowUserToAddRows = False
        Me.DtvSobras.AllowUserToDeleteRows = False
        Me.DtvSobras.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvSobras.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvSobras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvSobras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cSelect1, Me.cSelect2, Me.cCodigo, Me.cMatS, Me.cBaseS, Me.cAlturaS, Me.cBaseRx, Me.cAlturaRY})
        Me.DtvSobras.Location = New System.Drawing.Point(5, 55)
        Me.DtvSobras.Name = "DtvSobras"
        Me.DtvSobras.ReadOnly = True
        Me.DtvSobras.RowHeadersWidth = 5
        Me.DtvSobras.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvSobras.Size = New System.Drawing.Size(679, 298)
        Me.DtvSobras.TabIndex = 18
        '
        'cSelect1
        '
        Me.cSelect1.FalseValue = "0"
        Me.cSelect1.HeaderText = "Otimizar"
        Me.cSelect1.IndeterminateValue = "0"
        Me.cSelect1.Name = "cSelect1"
        Me.cSelect1.ReadOnly = True
        Me.cSelect1.TrueValue = "1"
        Me.cSelect1.Width = 50
        '
        'cSelect2
        '
        Me.cSelect2.FalseValue = "0"
        Me.cSelect2.HeaderText = "Refilar"
        Me.cSelect2.IndeterminateValue = "0"
        Me.cSelect2.Name = "cSelect2"
        Me.cSelect2.ReadOnly = True
        Me.cSelect2.TrueValue = "1"
        Me.cSelect2.Width = 50
        '
        'cCodigo
        '
        Me.cCodigo.HeaderText = "Codigo"
        Me.cCodigo.Name = "cCodigo"
        Me.cCodigo.ReadOnly = True
        '
        'cMatS
        '
        Me.cMatS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cMatS.HeaderText = "Material"
        Me.cMatS.Name = "cMatS"
        Me.cMatS.ReadOnly = True
        '
        'cBaseS
        '
        Me.cBaseS.HeaderText = "Base"
        Me.cBaseS.Name = "cBaseS"
        Me.cBaseS.ReadOnly = True
        Me.cBaseS.Width = 70
        '
        'cAlturaS
        '
        Me.cAlturaS.HeaderText = "Altura"
        Me.cAlturaS.Name = "cAlturaS"
        Me.cAlturaS.ReadOnly = True
        Me.cAlturaS.Width = 70
        '
        'cBaseRx
        '
        Me.cBaseRx.HeaderText = "Base-RX"
        Me.cBaseRx.Name = "cBaseRx"
        Me.cBaseRx.ReadOnly = True
        Me.cBaseRx.Width = 70
        '
        'cAlturaRY
        '
        Me.cAlturaRY.HeaderText = "Altura-RY"
        Me.cAlturaRY.Name = "cAlturaRY"
        Me.cAlturaRY.ReadOnly = True
        Me.cAlturaRY.Width = 70
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(290, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Selecione os materiais que serão refilados no plano de corte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnNext.Location = New System.Drawing.Point(5, 359)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(679, 40)
        Me.btnNext.TabIndex = 19
        Me.btnNext.Text = "Avançar >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'ChkSelectRef
        '
        Me.ChkSelectRef.AutoSize = True
        Me.ChkSelectRef.Location = New System.Drawing.Point(202, 32)
        Me.ChkSelectRef.Name = "ChkSelectRef"
        Me.ChkSelectRef.Size = New System.Drawing.Size(147, 17)
        Me.ChkSelectRef.TabIndex = 22
        Me.ChkSelectRef.Text = "Selecionar tudo p/ Refilar"
        Me.ChkSelectRef.UseVisualStyleBackColor = True
        '
        'FrmRefilarMateriais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 411)
        Me.Controls.Add(Me.ChkSelectRef)
        Me.Controls.Add(Me.ChkSelectOtimiz)
        Me.Controls.Add(Me.DtvSobras)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRefilarMateriais"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Refilar Materiais"
        CType(Me.DtvSobras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkSelectOtimiz As System.Windows.Forms.CheckBox
    Friend WithEvents DtvSobras As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents cSelect1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cSelect2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cCodigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMatS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBaseS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cAlturaS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBaseRx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cAlturaRY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChkSelectRef As System.Windows.Forms.CheckBox
End Class
