<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfig
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabParametros = New System.Windows.Forms.TabPage()
        Me.TabUsuarios = New System.Windows.Forms.TabPage()
        Me.DtvParametros = New System.Windows.Forms.DataGridView()
        Me.DtvUsuarios = New System.Windows.Forms.DataGridView()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabParametros)
        Me.TabControl1.Controls.Add(Me.TabUsuarios)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(660, 400)
        '
        'TabParametros
        '
        Me.TabParametros.Controls.Add(Me.DtvParametros)
        Me.TabParametros.Name = "TabParametros"
        Me.TabParametros.Text = "Parâmetros"
        '
        'TabUsuarios
        '
        Me.TabUsuarios.Controls.Add(Me.DtvUsuarios)
        Me.TabUsuarios.Name = "TabUsuarios"
        Me.TabUsuarios.Text = "Usuários e senhas"
        '
        'DtvParametros
        '
        Me.DtvParametros.AllowUserToAddRows = False
        Me.DtvParametros.AllowUserToDeleteRows = False
        Me.DtvParametros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvParametros.Name = "DtvParametros"
        '
        'DtvUsuarios
        '
        Me.DtvUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvUsuarios.Name = "DtvUsuarios"
        '
        'btnSalvar
        '
        Me.btnSalvar.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.btnSalvar.Location = New System.Drawing.Point(516, 420)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(75, 23)
        Me.btnSalvar.Text = "Salvar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(597, 420)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.Text = "Cancelar"
        '
        'FrmConfig
        '
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(684, 455)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Name = "FrmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabParametros As System.Windows.Forms.TabPage
    Friend WithEvents TabUsuarios As System.Windows.Forms.TabPage
    Friend WithEvents DtvParametros As System.Windows.Forms.DataGridView
    Friend WithEvents DtvUsuarios As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
