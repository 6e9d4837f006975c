<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportCadastro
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDescricao = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtBase = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAltura = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtEsp = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtMarca = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtTipo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtPreco = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtMarkup = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtVeio = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtImg = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCod2 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtBaseMin = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtAlturaMin = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtDesp = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtTipoCalc = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkPontoVirg = New System.Windows.Forms.CheckBox()
        Me.ChkVirgula = New System.Windows.Forms.CheckBox()
        Me.ChkTAB = New System.Windows.Forms.CheckBox()
        Me.ChkPrimeiraLinha = New System.Windows.Forms.CheckBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtCodigo.FormattingEnabled = True
        Me.TxtCodigo.Location = New System.Drawing.Point(115, 15)
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(180, 21)
        Me.TxtCodigo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descrição"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtDescricao.FormattingEnabled = True
        Me.TxtDescricao.Location = New System.Drawing.Point(115, 45)
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(180, 21)
        Me.TxtDescricao.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Base"
        '
        'TxtBase
        '
        Me.TxtBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtBase.FormattingEnabled = True
        Me.TxtBase.Location = New System.Drawing.Point(115, 75)
        Me.TxtBase.Name = "TxtBase"
        Me.TxtBase.Size = New System.Drawing.Size(180, 21)
        Me.TxtBase.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Altura"
        '
        'TxtAltura
        '
        Me.TxtAltura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtAltura.FormattingEnabled = True
        Me.TxtAltura.Location = New System.Drawing.Point(115, 105)
        Me.TxtAltura.Name = "TxtAltura"
        Me.TxtAltura.Size = New System.Drawing.Size(180, 21)
        Me.TxtAltura.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Espessura"
        '
        'TxtEsp
        '
        Me.TxtEsp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtEsp.FormattingEnabled = True
        Me.TxtEsp.Location = New System.Drawing.Point(115, 135)
        Me.TxtEsp.Name = "TxtEsp"
        Me.TxtEsp.Size = New System.Drawing.Size(180, 21)
        Me.TxtEsp.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Marca"
        '
        'TxtMarca
        '
        Me.TxtMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtMarca.FormattingEnabled = True
        Me.TxtMarca.Location = New System.Drawing.Point(115, 165)
        Me.TxtMarca.Name = "TxtMarca"
        Me.TxtMarca.Size = New System.Drawing.Size(180, 21)
        Me.TxtMarca.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 198)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Tipo"
        '
        'TxtTipo
        '
        Me.TxtTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtTipo.FormattingEnabled = True
        Me.TxtTipo.Location = New System.Drawing.Point(115, 195)
        Me.TxtTipo.Name = "TxtTipo"
        Me.TxtTipo.Size = New System.Drawing.Size(180, 21)
        Me.TxtTipo.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Preço"
        '
        'TxtPreco
        '
        Me.TxtPreco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtPreco.FormattingEnabled = True
        Me.TxtPreco.Location = New System.Drawing.Point(115, 225)
        Me.TxtPreco.Name = "TxtPreco"
        Me.TxtPreco.Size = New System.Drawing.Size(180, 21)
        Me.TxtPreco.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(315, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Mark-up"
        '
        'TxtMarkup
        '
        Me.TxtMarkup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtMarkup.FormattingEnabled = True
        Me.TxtMarkup.Location = New System.Drawing.Point(415, 15)
        Me.TxtMarkup.Name = "TxtMarkup"
        Me.TxtMarkup.Size = New System.Drawing.Size(180, 21)
        Me.TxtMarkup.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(315, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Veio"
        '
        'TxtVeio
        '
        Me.TxtVeio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtVeio.FormattingEnabled = True
        Me.TxtVeio.Location = New System.Drawing.Point(415, 45)
        Me.TxtVeio.Name = "TxtVeio"
        Me.TxtVeio.Size = New System.Drawing.Size(180, 21)
        Me.TxtVeio.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(315, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Imagem"
        '
        'TxtImg
        '
        Me.TxtImg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtImg.FormattingEnabled = True
        Me.TxtImg.Location = New System.Drawing.Point(415, 75)
        Me.TxtImg.Name = "TxtImg"
        Me.TxtImg.Size = New System.Drawing.Size(180, 21)
        Me.TxtImg.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(315, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Código externo"
        '
        'TxtCod2
        '
        Me.TxtCod2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtCod2.FormattingEnabled = True
        Me.TxtCod2.Location = New System.Drawing.Point(415, 105)
        Me.TxtCod2.Name = "TxtCod2"
        Me.TxtCod2.Size = New System.Drawing.Size(180, 21)
        Me.TxtCod2.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(315, 138)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Base mínima"
        '
        'TxtBaseMin
        '
        Me.TxtBaseMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtBaseMin.FormattingEnabled = True
        Me.TxtBaseMin.Location = New System.Drawing.Point(415, 135)
        Me.TxtBaseMin.Name = "TxtBaseMin"
        Me.TxtBaseMin.Size = New System.Drawing.Size(180, 21)
        Me.TxtBaseMin.TabIndex = 25
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(315, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Altura mínima"
        '
        'TxtAlturaMin
        '
        Me.TxtAlturaMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtAlturaMin.FormattingEnabled = True
        Me.TxtAlturaMin.Location = New System.Drawing.Point(415, 165)
        Me.TxtAlturaMin.Name = "TxtAlturaMin"
        Me.TxtAlturaMin.Size = New System.Drawing.Size(180, 21)
        Me.TxtAlturaMin.TabIndex = 27
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(315, 198)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Desperdício"
        '
        'TxtDesp
        '
        Me.TxtDesp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtDesp.FormattingEnabled = True
        Me.TxtDesp.Location = New System.Drawing.Point(415, 195)
        Me.TxtDesp.Name = "TxtDesp"
        Me.TxtDesp.Size = New System.Drawing.Size(180, 21)
        Me.TxtDesp.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(315, 228)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Tipo de cálculo"
        '
        'TxtTipoCalc
        '
        Me.TxtTipoCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtTipoCalc.FormattingEnabled = True
        Me.TxtTipoCalc.Location = New System.Drawing.Point(415, 225)
        Me.TxtTipoCalc.Name = "TxtTipoCalc"
        Me.TxtTipoCalc.Size = New System.Drawing.Size(180, 21)
        Me.TxtTipoCalc.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkPontoVirg)
        Me.GroupBox1.Controls.Add(Me.ChkVirgula)
        Me.GroupBox1.Controls.Add(Me.ChkTAB)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 262)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 48)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Separador"
        Me.GroupBox1.Visible = False
        '
        'ChkPontoVirg
        '
        Me.ChkPontoVirg.AutoSize = True
        Me.ChkPontoVirg.Location = New System.Drawing.Point(10, 20)
        Me.ChkPontoVirg.Name = "ChkPontoVirg"
        Me.ChkPontoVirg.Size = New System.Drawing.Size(90, 17)
        Me.ChkPontoVirg.TabIndex = 0
        Me.ChkPontoVirg.Text = "Ponto e vírgula"
        Me.ChkPontoVirg.UseVisualStyleBackColor = True
        '
        'ChkVirgula
        '
        Me.ChkVirgula.AutoSize = True
        Me.ChkVirgula.Location = New System.Drawing.Point(130, 20)
        Me.ChkVirgula.Name = "ChkVirgula"
        Me.ChkVirgula.Size = New System.Drawing.Size(90, 17)
        Me.ChkVirgula.TabIndex = 1
        Me.ChkVirgula.Text = "Vírgula"
        Me.ChkVirgula.UseVisualStyleBackColor = True
        '
        'ChkTAB
        '
        Me.ChkTAB.AutoSize = True
        Me.ChkTAB.Location = New System.Drawing.Point(230, 20)
        Me.ChkTAB.Name = "ChkTAB"
        Me.ChkTAB.Size = New System.Drawing.Size(90, 17)
        Me.ChkTAB.TabIndex = 2
        Me.ChkTAB.Text = "TAB"
        Me.ChkTAB.UseVisualStyleBackColor = True
        '
        'ChkPrimeiraLinha
        '
        Me.ChkPrimeiraLinha.AutoSize = True
        Me.ChkPrimeiraLinha.Location = New System.Drawing.Point(360, 280)
        Me.ChkPrimeiraLinha.Name = "ChkPrimeiraLinha"
        Me.ChkPrimeiraLinha.Size = New System.Drawing.Size(200, 17)
        Me.ChkPrimeiraLinha.TabIndex = 33
        Me.ChkPrimeiraLinha.Text = "A primeira linha é o cabeçalho"
        Me.ChkPrimeiraLinha.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(430, 320)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 28)
        Me.btnOk.TabIndex = 34
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(515, 320)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(80, 28)
        Me.btnCancelar.TabIndex = 34
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'FrmImportCadastro
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(610, 360)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCodigo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtBase)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtAltura)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtEsp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtMarca)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtTipo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtPreco)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtMarkup)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtVeio)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtImg)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtCod2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtBaseMin)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtAlturaMin)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtDesp)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtTipoCalc)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChkPrimeiraLinha)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImportCadastro"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importar cadastro - colunas do arquivo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtCodigo As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtDescricao As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtBase As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtAltura As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TxtEsp As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtMarca As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtTipo As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtPreco As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtMarkup As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TxtVeio As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TxtImg As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TxtCod2 As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents TxtBaseMin As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtAlturaMin As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TxtDesp As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents TxtTipoCalc As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ChkPontoVirg As CheckBox
    Friend WithEvents ChkVirgula As CheckBox
    Friend WithEvents ChkTAB As CheckBox
    Friend WithEvents ChkPrimeiraLinha As CheckBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancelar As Button
End Class
