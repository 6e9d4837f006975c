<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoGv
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
        Me.btnGvExterna = New System.Windows.Forms.Button()
        Me.btnGvInterna = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnGvExterna
        '
        Me.btnGvExterna.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGvExterna.Location = New System.Drawing.Point(12, 12)
        Me.btnGvExterna.Name = "btnGvExterna"
        Me.btnGvExterna.Size = New System.Drawing.Size(232, 37)
        Me.btnGvExterna.TabIndex = 0
        Me.btnGvExterna.Text = "Gavetas externas"
        Me.btnGvExterna.UseVisualStyleBackColor = True
        '
        'btnGvInterna
        '
        Me.btnGvInterna.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGvInterna.Location = New System.Drawing.Point(12, 55)
        Me.btnGvInterna.Name = "btnGvInterna"
        Me.btnGvInterna.Size = New System.Drawing.Size(232, 37)
        Me.btnGvInterna.TabIndex = 1
        Me.btnGvInterna.Text = "Gavetas internas"
        Me.btnGvInterna.UseVisualStyleBackColor = True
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
        'FrmTipoGv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton = Me.btnSair
        Me.ClientSize = New System.Drawing.Size(256, 151)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnGvInterna)
        Me.Controls.Add(Me.btnGvExterna)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoGv"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tipo de gaveta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGvExterna As System.Windows.Forms.Button
    Friend WithEvents btnGvInterna As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
