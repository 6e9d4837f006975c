<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoInterno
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
        Me.btnLateral = New System.Windows.Forms.Button()
        Me.btnPrateleira = New System.Windows.Forms.Button()
        Me.btnFundo = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnLateral
        '
        Me.btnLateral.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLateral.Location = New System.Drawing.Point(12, 12)
        Me.btnLateral.Name = "btnLateral"
        Me.btnLateral.Size = New System.Drawing.Size(232, 37)
        Me.btnLateral.TabIndex = 0
        Me.btnLateral.Text = "Laterais internas"
        Me.btnLateral.UseVisualStyleBackColor = True
        '
        'btnPrateleira
        '
        Me.btnPrateleira.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrateleira.Location = New System.Drawing.Point(12, 55)
        Me.btnPrateleira.Name = "btnPrateleira"
        Me.btnPrateleira.Size = New System.Drawing.Size(232, 37)
        Me.btnPrateleira.TabIndex = 1
        Me.btnPrateleira.Text = "Prateleiras internas"
        Me.btnPrateleira.UseVisualStyleBackColor = True
        '
        'btnFundo
        '
        Me.btnFundo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFundo.Location = New System.Drawing.Point(12, 98)
        Me.btnFundo.Name = "btnFundo"
        Me.btnFundo.Size = New System.Drawing.Size(232, 37)
        Me.btnFundo.TabIndex = 2
        Me.btnFundo.Text = "Fundo interno"
        Me.btnFundo.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSair.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Location = New System.Drawing.Point(12, 141)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(232, 37)
        Me.btnSair.TabIndex = 3
        Me.btnSair.Text = "Cancelar"
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'FrmTipoInterno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton = Me.btnSair
        Me.ClientSize = New System.Drawing.Size(256, 194)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnFundo)
        Me.Controls.Add(Me.btnPrateleira)
        Me.Controls.Add(Me.btnLateral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoInterno"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Peças do armário interno"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLateral As System.Windows.Forms.Button
    Friend WithEvents btnPrateleira As System.Windows.Forms.Button
    Friend WithEvents btnFundo As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
