<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTampo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnTampo = New System.Windows.Forms.Button()
        Me.btnEspelho = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnTampo
        '
        Me.btnTampo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTampo.Location = New System.Drawing.Point(12, 12)
        Me.btnTampo.Name = "btnTampo"
        Me.btnTampo.Size = New System.Drawing.Size(232, 37)
        Me.btnTampo.TabIndex = 0
        Me.btnTampo.Text = "Tampo"
        Me.btnTampo.UseVisualStyleBackColor = True
        '
        'btnEspelho
        '
        Me.btnEspelho.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEspelho.Location = New System.Drawing.Point(12, 55)
        Me.btnEspelho.Name = "btnEspelho"
        Me.btnEspelho.Size = New System.Drawing.Size(232, 37)
        Me.btnEspelho.TabIndex = 1
        Me.btnEspelho.Text = "Espelho"
        Me.btnEspelho.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSair.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Location = New System.Drawing.Point(12, 98)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(232, 37)
        Me.btnSair.TabIndex = 2
        Me.btnSair.Text = "Cancelar"
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'FrmTampo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton = Me.btnSair
        Me.ClientSize = New System.Drawing.Size(256, 151)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnEspelho)
        Me.Controls.Add(Me.btnTampo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTampo"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Peças da base"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnTampo As System.Windows.Forms.Button
    Friend WithEvents btnEspelho As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
