<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OtimizadorCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbPercent = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 30)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(380, 20)
        Me.ProgressBar1.TabIndex = 0
        '
        'lbPercent
        '
        Me.lbPercent.AutoSize = True
        Me.lbPercent.Location = New System.Drawing.Point(10, 10)
        Me.lbPercent.Name = "lbPercent"
        Me.lbPercent.Size = New System.Drawing.Size(120, 13)
        Me.lbPercent.TabIndex = 1
        Me.lbPercent.Text = "0 % Processado..."
        '
        'OtimizadorCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbPercent)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Name = "OtimizadorCtrl"
        Me.Size = New System.Drawing.Size(400, 60)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbPercent As System.Windows.Forms.Label
End Class
