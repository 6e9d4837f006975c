<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddPedido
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnOkm = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.LbNomeCliente = New System.Windows.Forms.Label()
        Me.LbValor = New System.Windows.Forms.Label()
        Me.LbDesconto = New System.Windows.Forms.Label()
        Me.LbFrete = New System.Windows.Forms.Label()
        Me.LbCodCliente = New System.Windows.Forms.Label()
        Me.LbData = New System.Windows.Forms.Label()
        Me.LbVendedor = New System.Windows.Forms.Label()
        Me.LbPedido = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrStatus = New System.Windows.Forms.GroupBox()
        Me.RdCancelado = New System.Windows.Forms.RadioButton()
        Me.RdProposta = New System.Windows.Forms.RadioButton()
        Me.RdFechado = New System.Windows.Forms.RadioButton()
        Me.RdAprovado = New System.Windows.Forms.RadioButton()
        Me.RdEntrega = New System.Windows.Forms.RadioButton()
        Me.RdProducao = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        Me.GrStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(536, 302)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 56)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Cancelar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnOkm
        '
        Me.btnOkm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOkm.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkm.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOkm.Location = New System.Drawing.Point(451, 302)
        Me.btnOkm.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOkm.Name = "btnOkm"
        Me.btnOkm.Size = New System.Drawing.Size(81, 56)
        Me.btnOkm.TabIndex = 14
        Me.btnOkm.Text = "OK"
        Me.btnOkm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOkm.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.RichTextBox1)
        Me.GroupBox2.Controls.Add(Me.LbNomeCliente)
        Me.GroupBox2.Controls.Add(Me.LbValor)
        Me.GroupBox2.Controls.Add(Me.LbDesconto)
        Me.GroupBox2.Controls.Add(Me.LbFrete)
        Me.GroupBox2.Controls.Add(Me.LbCodCliente)
        Me.GroupBox2.Controls.Add(Me.LbData)
        Me.GroupBox2.Controls.Add(Me.LbVendedor)
        Me.GroupBox2.Controls.Add(Me.LbPedido)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(601, 177)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dados do pedido"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "ValorTotal:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 15)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Desconto:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Frete:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Cliente:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 15)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Vendedor:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 15)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Pedido:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(353, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Comentários"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.Location = New System.Drawing.Point(356, 35)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(239, 129)
        Me.RichTextBox1.TabIndex = 8
        Me.RichTextBox1.Text = ""
        '
        'LbNomeCliente
        '
        Me.LbNomeCliente.Location = New System.Drawing.Point(82, 71)
        Me.LbNomeCliente.Name = "LbNomeCliente"
        Me.LbNomeCliente.Size = New System.Drawing.Size(268, 15)
        Me.LbNomeCliente.TabIndex = 7
        Me.LbNomeCliente.Text = "Label9"
        '
        'LbValor
        '
        Me.LbValor.AutoSize = True
        Me.LbValor.Location = New System.Drawing.Point(82, 149)
        Me.LbValor.Name = "LbValor"
        Me.LbValor.Size = New System.Drawing.Size(45, 15)
        Me.LbValor.TabIndex = 6
        Me.LbValor.Text = "Label8"
        '
        'LbDesconto
        '
        Me.LbDesconto.AutoSize = True
        Me.LbDesconto.Location = New System.Drawing.Point(82, 123)
        Me.LbDesconto.Name = "LbDesconto"
        Me.LbDesconto.Size = New System.Drawing.Size(45, 15)
        Me.LbDesconto.TabIndex = 5
        Me.LbDesconto.Text = "Label7"
        '
        'LbFrete
        '
        Me.LbFrete.AutoSize = True
        Me.LbFrete.Location = New System.Drawing.Point(82, 97)
        Me.LbFrete.Name = "LbFrete"
        Me.LbFrete.Size = New System.Drawing.Size(45, 15)
        Me.LbFrete.TabIndex = 4
        Me.LbFrete.Text = "Label6"
        '
        'LbCodCliente
        '
        Me.LbCodCliente.AutoSize = True
        Me.LbCodCliente.Location = New System.Drawing.Point(63, 71)
        Me.LbCodCliente.Name = "LbCodCliente"
        Me.LbCodCliente.Size = New System.Drawing.Size(16, 15)
        Me.LbCodCliente.TabIndex = 3
        Me.LbCodCliente.Text = "..."
        '
        'LbData
        '
        Me.LbData.AutoSize = True
        Me.LbData.Location = New System.Drawing.Point(180, 23)
        Me.LbData.Name = "LbData"
        Me.LbData.Size = New System.Drawing.Size(45, 15)
        Me.LbData.TabIndex = 2
        Me.LbData.Text = "Label4"
        '
        'LbVendedor
        '
        Me.LbVendedor.AutoSize = True
        Me.LbVendedor.Location = New System.Drawing.Point(82, 47)
        Me.LbVendedor.Name = "LbVendedor"
        Me.LbVendedor.Size = New System.Drawing.Size(45, 15)
        Me.LbVendedor.TabIndex = 1
        Me.LbVendedor.Text = "Label3"
        '
        'LbPedido
        '
        Me.LbPedido.AutoSize = True
        Me.LbPedido.Location = New System.Drawing.Point(63, 23)
        Me.LbPedido.Name = "LbPedido"
        Me.LbPedido.Size = New System.Drawing.Size(45, 15)
        Me.LbPedido.TabIndex = 0
        Me.LbPedido.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(275, 339)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Deseja salvar este pedido?"
        '
        'GrStatus
        '
        Me.GrStatus.BackColor = System.Drawing.Color.Transparent
        Me.GrStatus.Controls.Add(Me.RdCancelado)
        Me.GrStatus.Controls.Add(Me.RdProposta)
        Me.GrStatus.Controls.Add(Me.RdFechado)
        Me.GrStatus.Controls.Add(Me.RdAprovado)
        Me.GrStatus.Controls.Add(Me.RdEntrega)
        Me.GrStatus.Controls.Add(Me.RdProducao)
        Me.GrStatus.Location = New System.Drawing.Point(45, 12)
        Me.GrStatus.Name = "GrStatus"
        Me.GrStatus.Size = New System.Drawing.Size(527, 86)
        Me.GrStatus.TabIndex = 24
        Me.GrStatus.TabStop = False
        Me.GrStatus.Text = "Status do pedido"
        Me.GrStatus.Visible = False
        '
        'RdCancelado
        '
        Me.RdCancelado.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdCancelado.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdCancelado.Location = New System.Drawing.Point(100, 21)
        Me.RdCancelado.Name = "RdCancelado"
        Me.RdCancelado.Size = New System.Drawing.Size(77, 55)
        Me.RdCancelado.TabIndex = 2
        Me.RdCancelado.TabStop = True
        Me.RdCancelado.Text = "Cancelado"
        Me.RdCancelado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdCancelado.UseVisualStyleBackColor = True
        '
        'RdProposta
        '
        Me.RdProposta.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdProposta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdProposta.Location = New System.Drawing.Point(17, 21)
        Me.RdProposta.Name = "RdProposta"
        Me.RdProposta.Size = New System.Drawing.Size(77, 55)
        Me.RdProposta.TabIndex = 1
        Me.RdProposta.TabStop = True
        Me.RdProposta.Text = "Proposta"
        Me.RdProposta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdProposta.UseVisualStyleBackColor = True
        '
        'RdFechado
        '
        Me.RdFechado.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdFechado.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdFechado.Location = New System.Drawing.Point(432, 21)
        Me.RdFechado.Name = "RdFechado"
        Me.RdFechado.Size = New System.Drawing.Size(77, 55)
        Me.RdFechado.TabIndex = 6
        Me.RdFechado.TabStop = True
        Me.RdFechado.Text = "Fechado"
        Me.RdFechado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdFechado.UseVisualStyleBackColor = True
        '
        'RdAprovado
        '
        Me.RdAprovado.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdAprovado.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdAprovado.Location = New System.Drawing.Point(183, 21)
        Me.RdAprovado.Name = "RdAprovado"
        Me.RdAprovado.Size = New System.Drawing.Size(77, 55)
        Me.RdAprovado.TabIndex = 3
        Me.RdAprovado.TabStop = True
        Me.RdAprovado.Text = "Aprovado"
        Me.RdAprovado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdAprovado.UseVisualStyleBackColor = True
        '
        'RdEntrega
        '
        Me.RdEntrega.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdEntrega.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdEntrega.Location = New System.Drawing.Point(349, 21)
        Me.RdEntrega.Name = "RdEntrega"
        Me.RdEntrega.Size = New System.Drawing.Size(77, 55)
        Me.RdEntrega.TabIndex = 5
        Me.RdEntrega.TabStop = True
        Me.RdEntrega.Text = "Entrega"
        Me.RdEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdEntrega.UseVisualStyleBackColor = True
        '
        'RdProducao
        '
        Me.RdProducao.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdProducao.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RdProducao.Location = New System.Drawing.Point(266, 21)
        Me.RdProducao.Name = "RdProducao"
        Me.RdProducao.Size = New System.Drawing.Size(77, 55)
        Me.RdProducao.TabIndex = 4
        Me.RdProducao.TabStop = True
        Me.RdProducao.Text = "Produção"
        Me.RdProducao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RdProducao.UseVisualStyleBackColor = True
        '
        'FrmAddPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 369)
        Me.Controls.Add(Me.GrStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOkm)
        Me.Font = New System.Drawing.Font("Eras Medium ITC", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddPedido"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adicionar Pedido"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrStatus.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnOkm As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LbNomeCliente As System.Windows.Forms.Label
    Friend WithEvents LbValor As System.Windows.Forms.Label
    Friend WithEvents LbDesconto As System.Windows.Forms.Label
    Friend WithEvents LbFrete As System.Windows.Forms.Label
    Friend WithEvents LbCodCliente As System.Windows.Forms.Label
    Friend WithEvents LbData As System.Windows.Forms.Label
    Friend WithEvents LbVendedor As System.Windows.Forms.Label
    Friend WithEvents LbPedido As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GrStatus As System.Windows.Forms.GroupBox
    Friend WithEvents RdCancelado As System.Windows.Forms.RadioButton
    Friend WithEvents RdProposta As System.Windows.Forms.RadioButton
    Friend WithEvents RdFechado As System.Windows.Forms.RadioButton
    Friend WithEvents RdAprovado As System.Windows.Forms.RadioButton
    Friend WithEvents RdEntrega As System.Windows.Forms.RadioButton
    Friend WithEvents RdProducao As System.Windows.Forms.RadioButton
End Class
