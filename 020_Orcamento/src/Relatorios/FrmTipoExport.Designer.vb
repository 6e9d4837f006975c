Namespace Relatorios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoExport
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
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
        Me.btnPecas.Location = New System.Drawing.Point(13, 12)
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
        Me.btnRelatorio.Location = New System.Drawing.Point(84, 12)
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
        Me.ClientSize = New System.Drawing.Size(159, 81)
        Me.Controls.Add(Me.btnPecas)
        Me.Controls.Add(Me.btnRelatorio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTipoExport"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tipo de exportação"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnPecas As Button
    Friend WithEvents btnRelatorio As Button
End Class
End Namespace
