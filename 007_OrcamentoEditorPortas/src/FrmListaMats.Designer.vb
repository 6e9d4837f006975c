<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmListaMats
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.DtvMats = New System.Windows.Forms.DataGridView()
        Me.btnFechar = New System.Windows.Forms.Button()
        CType(Me.DtvMats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DtvMats
        '
        Me.DtvMats.AllowUserToAddRows = False
        Me.DtvMats.AllowUserToDeleteRows = False
        Me.DtvMats.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtvMats.ColumnCount = 7
        Me.DtvMats.Columns(0).HeaderText = "Código"
        Me.DtvMats.Columns(1).HeaderText = "Descrição"
        Me.DtvMats.Columns(2).HeaderText = "Tipo"
        Me.DtvMats.Columns(3).HeaderText = "Base"
        Me.DtvMats.Columns(4).HeaderText = "Altura"
        Me.DtvMats.Columns(5).HeaderText = "Espessura"
        Me.DtvMats.Columns(6).HeaderText = "Textura"
        Me.DtvMats.Location = New System.Drawing.Point(12, 12)
        Me.DtvMats.Name = "DtvMats"
        Me.DtvMats.ReadOnly = True
        Me.DtvMats.Size = New System.Drawing.Size(660, 300)
        Me.DtvMats.TabIndex = 0
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnFechar.Location = New System.Drawing.Point(597, 320)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(75, 25)
        Me.btnFechar.TabIndex = 1
        Me.btnFechar.Text = "Fechar"
        '
        'FrmListaMats
        '
        Me.CancelButton = Me.btnFechar
        Me.ClientSize = New System.Drawing.Size(684, 354)
        Me.Controls.Add(Me.DtvMats)
        Me.Controls.Add(Me.btnFechar)
        Me.Name = "FrmListaMats"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Materiais lidos"
        CType(Me.DtvMats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DtvMats As System.Windows.Forms.DataGridView
    Friend WithEvents btnFechar As System.Windows.Forms.Button
End Class
