<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoPorta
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
        Me.btnAbrir = New System.Windows.Forms.Button()
        Me.btnBasc = New System.Windows.Forms.Button()
        Me.btnGaveta = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAbrir
        '
        Me.btnAbrir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbrir.Location = New System.Drawing.Point(12, 12)
        Me.btnAbrir.Name = "btnAbrir"
        Me.btnAbrir.Size = New System.Drawing.Size(232, 37)
        Me.btnAbrir.TabIndex = 0
        Me.btnAbrir.Text = "Porta de Abrir"
        Me.btnAbrir.UseVisualStyleBackColor = True
        '
        'btnBasc
        '
        Me.btnBasc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBasc.Location = New System.Drawing.Point(12, 55)
        Me.btnBasc.Name = "btnBasc"
        Me.btnBasc.Size = New System.Drawing.Size(232, 37)
        Me.btnBasc.TabIndex = 1
        Me.btnBasc.Text = "Porta Basculante"
        Me.btnBasc.UseVisualStyleBackColor = True
        '
        'btnGaveta
        '
        Me.btnGaveta.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGaveta.Location = New System.Drawing.Point(12, 98)
        Me.btnGaveta.Name = "btnGaveta"
        Me.btnGaveta.Size = New System.Drawing.Size(232, 37)
        Me.btnGaveta.TabIndex = 2
        Me.btnGaveta.Text = "Frente de Gaveta"
        Me.btnGaveta.UseVisualStyleBackColor = True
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
        'FrmTipoPorta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton = Me.btnSair
        Me.ClientSize = New System.Drawing.Size(256, 194)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnGaveta)
        Me.Controls.Add(Me.btnBasc)
        Me.Controls.Add(Me.btnAbrir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoPorta"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tipo de porta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAbrir As System.Windows.Forms.Button
    Friend WithEvents btnBasc As System.Windows.Forms.Button
    Friend WithEvents btnGaveta As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
End Class
