<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoExport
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
        Me.btnPecas = New System.Windows.Forms.Button()
        Me.btnRelatorio = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnPecas
        '
        Me.btnPecas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPecas.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnPecas.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPecas.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPecas.Location = New System.Drawing.Point(34, 12)
        Me.btnPecas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnPecas.Name = "btnPecas"
        Me.btnPecas.Size = New System.Drawing.Size(63, 60)
        Me.btnPecas.TabIndex = 36
        Me.btnPecas.Text = "Peças"
        Me.btnPecas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPecas.UseVisualStyleBackColor = True
        '
        'btnRelatorio
        '
        Me.btnRelatorio.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnRelatorio.Font = New System.Drawing.Font("Eras Medium ITC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRelatorio.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRelatorio.Location = New System.Drawing.Point(105, 12)
        Me.btnRelatorio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnRelatorio.Name = "btnRelatorio"
        Me.btnRelatorio.Size = New System.Drawing.Size(63, 60)
        Me.btnRelatorio.TabIndex = 35
        Me.btnRelatorio.Text = "Relatório"
        Me.btnRelatorio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRelatorio.UseVisualStyleBackColor = True
        '
        'FrmTipoExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(201, 81)
        Me.Controls.Add(Me.btnPecas)
        Me.Controls.Add(Me.btnRelatorio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoExport"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tipo de exportação"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPecas As System.Windows.Forms.Button
    Friend WithEvents btnRelatorio As System.Windows.Forms.Button
End Class
