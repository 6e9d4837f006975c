Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DadosRelacoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DadosRelacoes))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSearch1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaterial = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnOkm = New System.Windows.Forms.Button()
        Me.txtRelacao = New System.Windows.Forms.TextBox()
        Me.txtQt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSearch2 = New System.Windows.Forms.Button()
        Me.lbId = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 60)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 16)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Codigo Material relacionado:"
        '
        'btnSearch1
        '
        Me.btnSearch1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSearch1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch1.Location = New System.Drawing.Point(352, 23)
        Me.btnSearch1.Name = "btnSearch1"
        Me.btnSearch1.Size = New System.Drawing.Size(24, 24)
        Me.btnSearch1.TabIndex = 44
        Me.btnSearch1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 27)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Codigo Material principal:"
        '
        'txtMaterial
        '
        Me.txtMaterial.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterial.Location = New System.Drawing.Point(185, 25)
        Me.txtMaterial.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtMaterial.Name = "txtMaterial"
        Me.txtMaterial.Size = New System.Drawing.Size(160, 22)
        Me.txtMaterial.TabIndex = 41
        '
        'Button2
        '
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(274, 141)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 48)
        Me.Button2.TabIndex = 40
        Me.Button2.Text = "Cancelar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnOkm
        '
        Me.btnOkm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOkm.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkm.Location = New System.Drawing.Point(174, 141)
        Me.btnOkm.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOkm.Name = "btnOkm"
        Me.btnOkm.Size = New System.Drawing.Size(96, 48)
        Me.btnOkm.TabIndex = 39
        Me.btnOkm.Text = "OK"
        Me.btnOkm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOkm.UseVisualStyleBackColor = True
        '
        'txtRelacao
        '
        Me.txtRelacao.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRelacao.Location = New System.Drawing.Point(185, 57)
        Me.txtRelacao.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtRelacao.Name = "txtRelacao"
        Me.txtRelacao.Size = New System.Drawing.Size(160, 22)
        Me.txtRelacao.TabIndex = 46
        '
        'txtQt
        '
        Me.txtQt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQt.Location = New System.Drawing.Point(185, 92)
        Me.txtQt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtQt.Name = "txtQt"
        Me.txtQt.Size = New System.Drawing.Size(78, 22)
        Me.txtQt.TabIndex = 48
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(101, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Quantidade:"
        '
        'btnSearch2
        '
        Me.btnSearch2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSearch2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch2.Location = New System.Drawing.Point(352, 55)
        Me.btnSearch2.Name = "btnSearch2"
        Me.btnSearch2.Size = New System.Drawing.Size(24, 24)
        Me.btnSearch2.TabIndex = 49
        Me.btnSearch2.UseVisualStyleBackColor = True
        '
        'lbId
        '
        Me.lbId.AutoSize = True
        Me.lbId.BackColor = System.Drawing.Color.Transparent
        Me.lbId.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbId.Location = New System.Drawing.Point(25, 157)
        Me.lbId.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(20, 16)
        Me.lbId.TabIndex = 50
        Me.lbId.Text = "..."
        Me.lbId.Visible = False
        '
        'DadosRelacoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 200)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.btnSearch2)
        Me.Controls.Add(Me.txtQt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRelacao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSearch1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMaterial)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOkm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DadosRelacoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dados Relações"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As Label
    Friend WithEvents btnSearch1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtMaterial As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents btnOkm As Button
    Friend WithEvents txtRelacao As TextBox
    Friend WithEvents txtQt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnSearch2 As Button
    Friend WithEvents lbId As Label
End Class
