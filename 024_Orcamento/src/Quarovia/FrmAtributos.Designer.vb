Namespace Quarovia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAtributos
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
        Me.RdLateral = New System.Windows.Forms.RadioButton()
        Me.RdBase = New System.Windows.Forms.RadioButton()
        Me.RdPrateleira = New System.Windows.Forms.RadioButton()
        Me.RdMontante = New System.Windows.Forms.RadioButton()
        Me.RdFundo = New System.Windows.Forms.RadioButton()
        Me.RdPortaAbrir = New System.Windows.Forms.RadioButton()
        Me.RdGaveta = New System.Windows.Forms.RadioButton()
        Me.RdCtfreGv = New System.Windows.Forms.RadioButton()
        Me.RdTrasGv = New System.Windows.Forms.RadioButton()
        Me.RdLatGv = New System.Windows.Forms.RadioButton()
        Me.RdFundoGv = New System.Windows.Forms.RadioButton()
        Me.RdArremate = New System.Windows.Forms.RadioButton()
        Me.RdPainel = New System.Windows.Forms.RadioButton()
        Me.RdTampo = New System.Windows.Forms.RadioButton()
        Me.RdEspecial = New System.Windows.Forms.RadioButton()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RdPortaBasc = New System.Windows.Forms.RadioButton()
        Me.RdPortaCorrExt = New System.Windows.Forms.RadioButton()
        Me.RdPortaCorrInt = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'RdLateral
        '
        Me.RdLateral.AutoSize = True
        Me.RdLateral.Location = New System.Drawing.Point(23, 22)
        Me.RdLateral.Name = "RdLateral"
        Me.RdLateral.Size = New System.Drawing.Size(57, 17)
        Me.RdLateral.TabIndex = 0
        Me.RdLateral.TabStop = True
        Me.RdLateral.Text = "Lateral"
        Me.RdLateral.UseVisualStyleBackColor = True
        '
        'RdBase
        '
        Me.RdBase.AutoSize = True
        Me.RdBase.Location = New System.Drawing.Point(23, 45)
        Me.RdBase.Name = "RdBase"
        Me.RdBase.Size = New System.Drawing.Size(49, 17)
        Me.RdBase.TabIndex = 1
        Me.RdBase.TabStop = True
        Me.RdBase.Text = "Base"
        Me.RdBase.UseVisualStyleBackColor = True
        '
        'RdPrateleira
        '
        Me.RdPrateleira.AutoSize = True
        Me.RdPrateleira.Location = New System.Drawing.Point(23, 68)
        Me.RdPrateleira.Name = "RdPrateleira"
        Me.RdPrateleira.Size = New System.Drawing.Size(69, 17)
        Me.RdPrateleira.TabIndex = 2
        Me.RdPrateleira.TabStop = True
        Me.RdPrateleira.Text = "Prateleira"
        Me.RdPrateleira.UseVisualStyleBackColor = True
        '
        'RdMontante
        '
        Me.RdMontante.AutoSize = True
        Me.RdMontante.Location = New System.Drawing.Point(23, 91)
        Me.RdMontante.Name = "RdMontante"
        Me.RdMontante.Size = New System.Drawing.Size(106, 17)
        Me.RdMontante.TabIndex = 3
        Me.RdMontante.TabStop = True
        Me.RdMontante.Text = "Topo / Montante"
        Me.RdMontante.UseVisualStyleBackColor = True
        '
        'RdFundo
        '
        Me.RdFundo.AutoSize = True
        Me.RdFundo.Location = New System.Drawing.Point(23, 114)
        Me.RdFundo.Name = "RdFundo"
        Me.RdFundo.Size = New System.Drawing.Size(55, 17)
        Me.RdFundo.TabIndex = 4
        Me.RdFundo.TabStop = True
        Me.RdFundo.Text = "Fundo"
        Me.RdFundo.UseVisualStyleBackColor = True
        '
        'RdPortaAbrir
        '
        Me.RdPortaAbrir.AutoSize = True
        Me.RdPortaAbrir.Location = New System.Drawing.Point(23, 137)
        Me.RdPortaAbrir.Name = "RdPortaAbrir"
        Me.RdPortaAbrir.Size = New System.Drawing.Size(88, 17)
        Me.RdPortaAbrir.TabIndex = 5
        Me.RdPortaAbrir.TabStop = True
        Me.RdPortaAbrir.Text = "Porta de abrir"
        Me.RdPortaAbrir.UseVisualStyleBackColor = True
        '
        'RdGaveta
        '
        Me.RdGaveta.AutoSize = True
        Me.RdGaveta.Location = New System.Drawing.Point(157, 22)
        Me.RdGaveta.Name = "RdGaveta"
        Me.RdGaveta.Size = New System.Drawing.Size(60, 17)
        Me.RdGaveta.TabIndex = 6
        Me.RdGaveta.TabStop = True
        Me.RdGaveta.Text = "Gaveta"
        Me.RdGaveta.UseVisualStyleBackColor = True
        '
        'RdCtfreGv
        '
        Me.RdCtfreGv.AutoSize = True
        Me.RdCtfreGv.Location = New System.Drawing.Point(157, 45)
        Me.RdCtfreGv.Name = "RdCtfreGv"
        Me.RdCtfreGv.Size = New System.Drawing.Size(112, 17)
        Me.RdCtfreGv.TabIndex = 7
        Me.RdCtfreGv.TabStop = True
        Me.RdCtfreGv.Text = "Contra frente Gav."
        Me.RdCtfreGv.UseVisualStyleBackColor = True
        '
        'RdTrasGv
        '
        Me.RdTrasGv.AutoSize = True
        Me.RdTrasGv.Location = New System.Drawing.Point(157, 68)
        Me.RdTrasGv.Name = "RdTrasGv"
        Me.RdTrasGv.Size = New System.Drawing.Size(101, 17)
        Me.RdTrasGv.TabIndex = 8
        Me.RdTrasGv.TabStop = True
        Me.RdTrasGv.Text = "Traseira Gaveta"
        Me.RdTrasGv.UseVisualStyleBackColor = True
        '
        'RdLatGv
        '
        Me.RdLatGv.AutoSize = True
        Me.RdLatGv.Location = New System.Drawing.Point(157, 91)
        Me.RdLatGv.Name = "RdLatGv"
        Me.RdLatGv.Size = New System.Drawing.Size(95, 17)
        Me.RdLatGv.TabIndex = 9
        Me.RdLatGv.TabStop = True
        Me.RdLatGv.Text = "Lateral Gaveta"
        Me.RdLatGv.UseVisualStyleBackColor = True
        '
        'RdFundoGv
        '
        Me.RdFundoGv.AutoSize = True
        Me.RdFundoGv.Location = New System.Drawing.Point(157, 114)
        Me.RdFundoGv.Name = "RdFundoGv"
        Me.RdFundoGv.Size = New System.Drawing.Size(93, 17)
        Me.RdFundoGv.TabIndex = 10
        Me.RdFundoGv.TabStop = True
        Me.RdFundoGv.Text = "Fundo Gaveta"
        Me.RdFundoGv.UseVisualStyleBackColor = True
        '
        'RdArremate
        '
        Me.RdArremate.AutoSize = True
        Me.RdArremate.Location = New System.Drawing.Point(157, 137)
        Me.RdArremate.Name = "RdArremate"
        Me.RdArremate.Size = New System.Drawing.Size(67, 17)
        Me.RdArremate.TabIndex = 11
        Me.RdArremate.TabStop = True
        Me.RdArremate.Text = "Arremate"
        Me.RdArremate.UseVisualStyleBackColor = True
        '
        'RdPainel
        '
        Me.RdPainel.AutoSize = True
        Me.RdPainel.Location = New System.Drawing.Point(157, 160)
        Me.RdPainel.Name = "RdPainel"
        Me.RdPainel.Size = New System.Drawing.Size(54, 17)
        Me.RdPainel.TabIndex = 12
        Me.RdPainel.TabStop = True
        Me.RdPainel.Text = "Painel"
        Me.RdPainel.UseVisualStyleBackColor = True
        '
        'RdTampo
        '
        Me.RdTampo.AutoSize = True
        Me.RdTampo.Location = New System.Drawing.Point(157, 183)
        Me.RdTampo.Name = "RdTampo"
        Me.RdTampo.Size = New System.Drawing.Size(58, 17)
        Me.RdTampo.TabIndex = 13
        Me.RdTampo.TabStop = True
        Me.RdTampo.Text = "Tampo"
        Me.RdTampo.UseVisualStyleBackColor = True
        '
        'RdEspecial
        '
        Me.RdEspecial.AutoSize = True
        Me.RdEspecial.Location = New System.Drawing.Point(157, 206)
        Me.RdEspecial.Name = "RdEspecial"
        Me.RdEspecial.Size = New System.Drawing.Size(140, 17)
        Me.RdEspecial.TabIndex = 14
        Me.RdEspecial.TabStop = True
        Me.RdEspecial.Text = "Especial sem orçamento"
        Me.RdEspecial.UseVisualStyleBackColor = True
        '
        'txtDescricao
        '
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Location = New System.Drawing.Point(123, 243)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(180, 20)
        Me.txtDescricao.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 245)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Descrição da peça"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(23, 269)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 32)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Confirmar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(203, 269)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 32)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RdPortaBasc
        '
        Me.RdPortaBasc.AutoSize = True
        Me.RdPortaBasc.Location = New System.Drawing.Point(23, 160)
        Me.RdPortaBasc.Name = "RdPortaBasc"
        Me.RdPortaBasc.Size = New System.Drawing.Size(105, 17)
        Me.RdPortaBasc.TabIndex = 19
        Me.RdPortaBasc.TabStop = True
        Me.RdPortaBasc.Text = "Porta basculante"
        Me.RdPortaBasc.UseVisualStyleBackColor = True
        '
        'RdPortaCorrExt
        '
        Me.RdPortaCorrExt.AutoSize = True
        Me.RdPortaCorrExt.Location = New System.Drawing.Point(22, 184)
        Me.RdPortaCorrExt.Name = "RdPortaCorrExt"
        Me.RdPortaCorrExt.Size = New System.Drawing.Size(118, 17)
        Me.RdPortaCorrExt.TabIndex = 20
        Me.RdPortaCorrExt.TabStop = True
        Me.RdPortaCorrExt.Text = "Porta correr externa"
        Me.RdPortaCorrExt.UseVisualStyleBackColor = True
        '
        'RdPortaCorrInt
        '
        Me.RdPortaCorrInt.AutoSize = True
        Me.RdPortaCorrInt.Location = New System.Drawing.Point(22, 207)
        Me.RdPortaCorrInt.Name = "RdPortaCorrInt"
        Me.RdPortaCorrInt.Size = New System.Drawing.Size(115, 17)
        Me.RdPortaCorrInt.TabIndex = 21
        Me.RdPortaCorrInt.TabStop = True
        Me.RdPortaCorrInt.Text = "Porta correr interna"
        Me.RdPortaCorrInt.UseVisualStyleBackColor = True
        '
        'FrmAtributos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 320)
        Me.Controls.Add(Me.RdPortaCorrInt)
        Me.Controls.Add(Me.RdPortaCorrExt)
        Me.Controls.Add(Me.RdPortaBasc)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescricao)
        Me.Controls.Add(Me.RdEspecial)
        Me.Controls.Add(Me.RdTampo)
        Me.Controls.Add(Me.RdPainel)
        Me.Controls.Add(Me.RdArremate)
        Me.Controls.Add(Me.RdFundoGv)
        Me.Controls.Add(Me.RdLatGv)
        Me.Controls.Add(Me.RdTrasGv)
        Me.Controls.Add(Me.RdCtfreGv)
        Me.Controls.Add(Me.RdGaveta)
        Me.Controls.Add(Me.RdPortaAbrir)
        Me.Controls.Add(Me.RdFundo)
        Me.Controls.Add(Me.RdMontante)
        Me.Controls.Add(Me.RdPrateleira)
        Me.Controls.Add(Me.RdBase)
        Me.Controls.Add(Me.RdLateral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAtributos"
        Me.ShowIcon = False
        Me.Text = "Selecione o atributo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RdLateral As System.Windows.Forms.RadioButton
    Friend WithEvents RdBase As System.Windows.Forms.RadioButton
    Friend WithEvents RdPrateleira As System.Windows.Forms.RadioButton
    Friend WithEvents RdMontante As System.Windows.Forms.RadioButton
    Friend WithEvents RdFundo As System.Windows.Forms.RadioButton
    Friend WithEvents RdPortaAbrir As System.Windows.Forms.RadioButton
    Friend WithEvents RdGaveta As System.Windows.Forms.RadioButton
    Friend WithEvents RdCtfreGv As System.Windows.Forms.RadioButton
    Friend WithEvents RdTrasGv As System.Windows.Forms.RadioButton
    Friend WithEvents RdLatGv As System.Windows.Forms.RadioButton
    Friend WithEvents RdFundoGv As System.Windows.Forms.RadioButton
    Friend WithEvents RdArremate As System.Windows.Forms.RadioButton
    Friend WithEvents RdPainel As System.Windows.Forms.RadioButton
    Friend WithEvents RdTampo As System.Windows.Forms.RadioButton
    Friend WithEvents RdEspecial As System.Windows.Forms.RadioButton
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RdPortaBasc As System.Windows.Forms.RadioButton
    Friend WithEvents RdPortaCorrExt As System.Windows.Forms.RadioButton
    Friend WithEvents RdPortaCorrInt As System.Windows.Forms.RadioButton
End Class
End Namespace
