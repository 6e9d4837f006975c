<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TelaListagem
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAtualizar = New System.Windows.Forms.ToolStripButton()
        Me.btnExportar = New System.Windows.Forms.ToolStripButton()
        Me.btnFechar = New System.Windows.Forms.ToolStripButton()
        Me.lbTotal = New System.Windows.Forms.ToolStripLabel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DtvPecas = New System.Windows.Forms.DataGridView()
        Me.DtvCorte = New System.Windows.Forms.DataGridView()
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvCorte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAtualizar, Me.btnExportar, Me.btnFechar, Me.lbTotal})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.btnAtualizar.Name = "btnAtualizar"
        Me.btnAtualizar.Text = "Atualizar"
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Text = "Exportar listagem"
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Text = "Fechar"
        Me.lbTotal.Name = "lbTotal"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabPage1.Controls.Add(Me.DtvPecas)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Peças"
        Me.TabPage2.Controls.Add(Me.DtvCorte)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Lista de corte"
        '
        'DtvPecas
        '
        Me.DtvPecas.AllowUserToAddRows = False
        Me.DtvPecas.AllowUserToDeleteRows = False
        Me.DtvPecas.ReadOnly = True
        Me.DtvPecas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvPecas.Name = "DtvPecas"
        Me.DtvPecas.RowHeadersWidth = 10
        For Each t As String In {"Módulo", "Peça", "Descrição", "Qtd", "Base", "Altura", "Esp.", "Chapa", "Rev. ext.", "Rev. int.", "Borda S", "Borda I", "Borda E", "Borda D"}
            Me.DtvPecas.Columns.Add(t, t)
        Next
        '
        'DtvCorte
        '
        Me.DtvCorte.AllowUserToAddRows = False
        Me.DtvCorte.AllowUserToDeleteRows = False
        Me.DtvCorte.ReadOnly = True
        Me.DtvCorte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtvCorte.Name = "DtvCorte"
        Me.DtvCorte.RowHeadersWidth = 10
        For Each t As String In {"Qtd", "Descrição", "Chapa", "Base", "Altura", "Esp.", "Borda S", "Borda I", "Borda E", "Borda D", "Rotaciona", "Módulos"}
            Me.DtvCorte.Columns.Add(t, t)
        Next
        '
        'TelaListagem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TelaListagem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listagem de peças"
        CType(Me.DtvPecas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvCorte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAtualizar As ToolStripButton
    Friend WithEvents btnExportar As ToolStripButton
    Friend WithEvents btnFechar As ToolStripButton
    Friend WithEvents lbTotal As ToolStripLabel
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents DtvPecas As DataGridView
    Friend WithEvents DtvCorte As DataGridView
End Class
