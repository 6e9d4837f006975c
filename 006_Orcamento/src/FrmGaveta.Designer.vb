<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGaveta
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
        Me.btnFrenteGV = New System.Windows.Forms.Button()
        Me.btnCFrenteGV = New System.Windows.Forms.Button()
        Me.btnLateraisGV = New System.Windows.Forms.Button()
        Me.btnTraseiraGV = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnFrenteGV
        '
        Me.btnFrenteGV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFrenteGV.Location = New System.Drawing.Point(12, 12)
        Me.btnFrenteGV.Name = "btnFrenteGV"
        Me.btnFrenteGV.Size = New System.Drawing.Size(232, 37)
        Me.btnFrenteGV.TabIndex = 0
        Me.btnFrenteGV.Text = "Frente da Gaveta"
        Me.btnFrenteGV.UseVisualStyleBackColor = True
        '
        'btnCFrenteGV
        '
        Me.btnCFrenteGV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCFrenteGV.Location = New System.Drawing.Point(12, 55)
        Me.btnCFrenteGV.Name = "btnCFrenteGV"
        Me.btnCFrenteGV.Size = New System.Drawing.Size(232, 37)
        Me.btnCFrenteGV.TabIndex = 1
        Me.btnCFrenteGV.Text = "Contra Frente da Gaveta"
        Me.btnCFrenteGV.UseVisualStyleBackColor = True
        '
        'btnLateraisGV
        '
        Me.btnLateraisGV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLateraisGV.Location = New System.Drawing.Point(12, 98)
        Me.btnLateraisGV.Name = "btnLateraisGV"
        Me.btnLateraisGV.Size = New System.Drawing.Size(232, 37)
        Me.btnLateraisGV.TabIndex = 2
        Me.btnLateraisGV.Text = "Laterais da Gaveta"
        Me.btnLateraisGV.UseVisualStyleBackColor = True
        '
        'btnTraseiraGV
        '
        Me.btnTraseiraGV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTraseiraGV.Location = New System.Drawing.Point(12, 141)
        Me.btnTraseiraGV.Name = "btnTraseiraGV"
        Me.btnTraseiraGV.Size = New System.Drawing.Size(232, 37)
        Me.btnTraseiraGV.TabIndex = 3
        Me.btnTraseiraGV.Text = "Traseira da Gaveta"
        Me.btnTraseiraGV.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSair.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Location = New System.Drawing.Point(12, 184)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(232, 37)
        Me.btnSair.TabIndex = 4
        Me.btnSair.Text = "Cancelar"
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'FrmGaveta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(256, 238)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnTraseiraGV)
        Me.Controls.Add(Me.btnLateraisGV)
        Me.Controls.Add(Me.btnCFrenteGV)
        Me.Controls.Add(Me.btnFrenteGV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGaveta"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Peças da Gaveta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnFrenteGV As System.Windows.Forms.Button
    Friend WithEvents btnCFrenteGV As System.Windows.Forms.Button
    Friend WithEvents btnLateraisGV As System.Windows.Forms.Button
    Friend WithEvents btnTraseiraGV As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
