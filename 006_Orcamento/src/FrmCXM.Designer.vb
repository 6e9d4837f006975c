<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCXM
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
        Me.btnPrat = New System.Windows.Forms.Button()
        Me.btnLat = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnPrat
        '
        Me.btnPrat.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrat.Location = New System.Drawing.Point(27, 82)
        Me.btnPrat.Name = "btnPrat"
        Me.btnPrat.Size = New System.Drawing.Size(211, 50)
        Me.btnPrat.TabIndex = 5
        Me.btnPrat.Text = "Prateleiras da caixa moltura"
        Me.btnPrat.UseVisualStyleBackColor = True
        '
        'btnLat
        '
        Me.btnLat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLat.Location = New System.Drawing.Point(27, 28)
        Me.btnLat.Name = "btnLat"
        Me.btnLat.Size = New System.Drawing.Size(211, 48)
        Me.btnLat.TabIndex = 4
        Me.btnLat.Text = "Laterais da Caixa moldura"
        Me.btnLat.UseVisualStyleBackColor = True
        '
        'FrmCXM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(265, 161)
        Me.Controls.Add(Me.btnPrat)
        Me.Controls.Add(Me.btnLat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCXM"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Peças da caixa moldura"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPrat As System.Windows.Forms.Button
    Friend WithEvents btnLat As System.Windows.Forms.Button
End Class
