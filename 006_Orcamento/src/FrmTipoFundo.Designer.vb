<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoFundo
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
        Me.btnFundoExt = New System.Windows.Forms.Button()
        Me.btnFundoInt = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnFundoExt
        '
        Me.btnFundoExt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFundoExt.Location = New System.Drawing.Point(12, 12)
        Me.btnFundoExt.Name = "btnFundoExt"
        Me.btnFundoExt.Size = New System.Drawing.Size(232, 37)
        Me.btnFundoExt.TabIndex = 0
        Me.btnFundoExt.Text = "Fundo da gaveta externa"
        Me.btnFundoExt.UseVisualStyleBackColor = True
        '
        'btnFundoInt
        '
        Me.btnFundoInt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFundoInt.Location = New System.Drawing.Point(12, 55)
        Me.btnFundoInt.Name = "btnFundoInt"
        Me.btnFundoInt.Size = New System.Drawing.Size(232, 37)
        Me.btnFundoInt.TabIndex = 1
        Me.btnFundoInt.Text = "Fundo da gaveta interna"
        Me.btnFundoInt.UseVisualStyleBackColor = True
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
        'FrmTipoFundo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton = Me.btnSair
        Me.ClientSize = New System.Drawing.Size(256, 151)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnFundoInt)
        Me.Controls.Add(Me.btnFundoExt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoFundo"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fundo da gaveta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnFundoExt As System.Windows.Forms.Button
    Friend WithEvents btnFundoInt As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
