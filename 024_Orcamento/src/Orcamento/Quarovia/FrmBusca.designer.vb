Namespace Orcamento.Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBusca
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtFiltro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.DtvMateriais = New System.Windows.Forms.DataGridView()
        Me.ChkAplicar = New System.Windows.Forms.CheckBox()
        CType(Me.DtvMateriais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(292, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Buscar:"
        '
        'TxtFiltro
        '
        Me.TxtFiltro.Location = New System.Drawing.Point(341, 14)
        Me.TxtFiltro.Name = "TxtFiltro"
        Me.TxtFiltro.Size = New System.Drawing.Size(185, 20)
        Me.TxtFiltro.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Selecione o material"
        '
        'btnVoltar
        '
        Me.btnVoltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVoltar.Location = New System.Drawing.Point(1, 299)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(255, 40)
        Me.btnVoltar.TabIndex = 3
        Me.btnVoltar.Text = "< Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnNext.Location = New System.Drawing.Point(273, 299)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(267, 40)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Avançar >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'DtvMateriais
        '
        Me.DtvMateriais.AllowUserToAddRows = False
        Me.DtvMateriais.AllowUserToDeleteRows = False
        Me.DtvMateriais.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvMateriais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvMateriais.Location = New System.Drawing.Point(1, 61)
        Me.DtvMateriais.Name = "DtvMateriais"
        Me.DtvMateriais.ReadOnly = True
        Me.DtvMateriais.RowHeadersWidth = 5
        Me.DtvMateriais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtvMateriais.Size = New System.Drawing.Size(539, 232)
        Me.DtvMateriais.TabIndex = 1
        '
        'ChkAplicar
        '
        Me.ChkAplicar.AutoSize = True
        Me.ChkAplicar.Location = New System.Drawing.Point(11, 31)
        Me.ChkAplicar.Name = "ChkAplicar"
        Me.ChkAplicar.Size = New System.Drawing.Size(191, 17)
        Me.ChkAplicar.TabIndex = 12
        Me.ChkAplicar.Text = "Aplicar em todas a linhas seguintes"
        Me.ChkAplicar.UseVisualStyleBackColor = True
        Me.ChkAplicar.Visible = False
        '
        'FrmBusca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 351)
        Me.Controls.Add(Me.ChkAplicar)
        Me.Controls.Add(Me.DtvMateriais)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtFiltro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnVoltar)
        Me.Controls.Add(Me.btnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBusca"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Burcar Material"
        CType(Me.DtvMateriais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtFiltro As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnVoltar As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents DtvMateriais As DataGridView
    Friend WithEvents ChkAplicar As CheckBox
End Class
End Namespace
