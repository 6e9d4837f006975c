Namespace Orcamento.Clientes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmCliente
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblChave = New System.Windows.Forms.Label()
        Me.lbTextRespo = New System.Windows.Forms.Label()
        Me.lbResponsavel = New System.Windows.Forms.Label()
        Me.chkJuridica = New System.Windows.Forms.CheckBox()
        Me.chkFisica = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRazao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFantasia = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtSocio = New System.Windows.Forms.TextBox()
        Me.lbCnpj = New System.Windows.Forms.Label()
        Me.txtCnpj = New System.Windows.Forms.TextBox()
        Me.lbIE = New System.Windows.Forms.Label()
        Me.TxtIE = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CbPais = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtvEnderecos = New System.Windows.Forms.DataGridView()
        Me.TipoEndereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Endereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Numero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bairro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cidade = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.UF = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CEP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Complemento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddEndereco = New System.Windows.Forms.Button()
        Me.btnDelEndereco = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DtvContatos = New System.Windows.Forms.DataGridView()
        Me.NomeContato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cargo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tel1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tel2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddContato = New System.Windows.Forms.Button()
        Me.btnDelContato = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        CType(Me.DtvEnderecos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtvContatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Código:"
        '
        'lblChave
        '
        Me.lblChave.AutoSize = True
        Me.lblChave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblChave.Location = New System.Drawing.Point(70, 12)
        Me.lblChave.Name = "lblChave"
        Me.lblChave.Text = "0"
        '
        'lbTextRespo
        '
        Me.lbTextRespo.AutoSize = True
        Me.lbTextRespo.Location = New System.Drawing.Point(300, 12)
        Me.lbTextRespo.Name = "lbTextRespo"
        Me.lbTextRespo.Text = "Responsável:"
        '
        'lbResponsavel
        '
        Me.lbResponsavel.AutoSize = True
        Me.lbResponsavel.Location = New System.Drawing.Point(390, 12)
        Me.lbResponsavel.Name = "lbResponsavel"
        '
        'chkJuridica
        '
        Me.chkJuridica.AutoSize = True
        Me.chkJuridica.Location = New System.Drawing.Point(560, 10)
        Me.chkJuridica.Name = "chkJuridica"
        Me.chkJuridica.Text = "Pessoa jurídica"
        '
        'chkFisica
        '
        Me.chkFisica.AutoSize = True
        Me.chkFisica.Location = New System.Drawing.Point(680, 10)
        Me.chkFisica.Name = "chkFisica"
        Me.chkFisica.Text = "Pessoa física"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Razão social / Nome:"
        '
        'txtRazao
        '
        Me.txtRazao.Location = New System.Drawing.Point(15, 60)
        Me.txtRazao.MaxLength = 50
        Me.txtRazao.Name = "txtRazao"
        Me.txtRazao.Size = New System.Drawing.Size(380, 21)
        Me.txtRazao.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(410, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Nome fantasia:"
        '
        'txtFantasia
        '
        Me.txtFantasia.Location = New System.Drawing.Point(413, 60)
        Me.txtFantasia.MaxLength = 50
        Me.txtFantasia.Name = "txtFantasia"
        Me.txtFantasia.Size = New System.Drawing.Size(380, 21)
        Me.txtFantasia.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Sócio / Contato principal:"
        '
        'TxtSocio
        '
        Me.TxtSocio.Location = New System.Drawing.Point(15, 108)
        Me.TxtSocio.MaxLength = 50
        Me.TxtSocio.Name = "TxtSocio"
        Me.TxtSocio.Size = New System.Drawing.Size(280, 21)
        Me.TxtSocio.TabIndex = 2
        '
        'lbCnpj
        '
        Me.lbCnpj.AutoSize = True
        Me.lbCnpj.Location = New System.Drawing.Point(310, 90)
        Me.lbCnpj.Name = "lbCnpj"
        Me.lbCnpj.Text = "CNPJ:"
        '
        'txtCnpj
        '
        Me.txtCnpj.Location = New System.Drawing.Point(313, 108)
        Me.txtCnpj.MaxLength = 20
        Me.txtCnpj.Name = "txtCnpj"
        Me.txtCnpj.Size = New System.Drawing.Size(160, 21)
        Me.txtCnpj.TabIndex = 3
        '
        'lbIE
        '
        Me.lbIE.AutoSize = True
        Me.lbIE.Location = New System.Drawing.Point(490, 90)
        Me.lbIE.Name = "lbIE"
        Me.lbIE.Text = "Inscrição estadual:"
        '
        'TxtIE
        '
        Me.TxtIE.Location = New System.Drawing.Point(493, 108)
        Me.TxtIE.MaxLength = 20
        Me.TxtIE.Name = "TxtIE"
        Me.TxtIE.Size = New System.Drawing.Size(140, 21)
        Me.TxtIE.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(650, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "País:"
        '
        'CbPais
        '
        Me.CbPais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbPais.Location = New System.Drawing.Point(653, 108)
        Me.CbPais.Name = "CbPais"
        Me.CbPais.Size = New System.Drawing.Size(140, 21)
        Me.CbPais.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Endereços:"
        '
        'DtvEnderecos
        '
        Me.DtvEnderecos.AllowUserToAddRows = False
        Me.DtvEnderecos.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvEnderecos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvEnderecos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TipoEndereco, Me.Endereco, Me.Numero, Me.Bairro, Me.Cidade, Me.UF, Me.CEP, Me.Complemento})
        Me.DtvEnderecos.Location = New System.Drawing.Point(15, 160)
        Me.DtvEnderecos.Name = "DtvEnderecos"
        Me.DtvEnderecos.RowHeadersWidth = 10
        Me.DtvEnderecos.Size = New System.Drawing.Size(778, 150)
        Me.DtvEnderecos.TabIndex = 6
        '
        'TipoEndereco
        '
        Me.TipoEndereco.HeaderText = "Tipo"
        Me.TipoEndereco.MaxInputLength = 15
        Me.TipoEndereco.Name = "TipoEndereco"
        Me.TipoEndereco.Width = 80
        '
        'Endereco
        '
        Me.Endereco.HeaderText = "Endereço"
        Me.Endereco.MaxInputLength = 70
        Me.Endereco.Name = "Endereco"
        Me.Endereco.Width = 180
        '
        'Numero
        '
        Me.Numero.HeaderText = "Número"
        Me.Numero.MaxInputLength = 10
        Me.Numero.Name = "Numero"
        Me.Numero.Width = 60
        '
        'Bairro
        '
        Me.Bairro.HeaderText = "Bairro"
        Me.Bairro.MaxInputLength = 40
        Me.Bairro.Name = "Bairro"
        Me.Bairro.Width = 100
        '
        'Cidade
        '
        Me.Cidade.HeaderText = "Cidade"
        Me.Cidade.Name = "Cidade"
        Me.Cidade.Width = 120
        '
        'UF
        '
        Me.UF.HeaderText = "UF"
        Me.UF.Name = "UF"
        Me.UF.Width = 50
        '
        'CEP
        '
        Me.CEP.HeaderText = "CEP"
        Me.CEP.MaxInputLength = 10
        Me.CEP.Name = "CEP"
        Me.CEP.Width = 70
        '
        'Complemento
        '
        Me.Complemento.HeaderText = "Complemento"
        Me.Complemento.MaxInputLength = 50
        Me.Complemento.Name = "Complemento"
        Me.Complemento.Width = 100
        '
        'btnAddEndereco
        '
        Me.btnAddEndereco.Location = New System.Drawing.Point(15, 314)
        Me.btnAddEndereco.Name = "btnAddEndereco"
        Me.btnAddEndereco.Size = New System.Drawing.Size(130, 25)
        Me.btnAddEndereco.Text = "Adicionar endereço"
        '
        'btnDelEndereco
        '
        Me.btnDelEndereco.Location = New System.Drawing.Point(150, 314)
        Me.btnDelEndereco.Name = "btnDelEndereco"
        Me.btnDelEndereco.Size = New System.Drawing.Size(130, 25)
        Me.btnDelEndereco.Text = "Remover endereço"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 348)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Contatos:"
        '
        'DtvContatos
        '
        Me.DtvContatos.AllowUserToAddRows = False
        Me.DtvContatos.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DtvContatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtvContatos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NomeContato, Me.Cargo, Me.Tel1, Me.Tel2, Me.Email})
        Me.DtvContatos.Location = New System.Drawing.Point(15, 366)
        Me.DtvContatos.Name = "DtvContatos"
        Me.DtvContatos.RowHeadersWidth = 10
        Me.DtvContatos.Size = New System.Drawing.Size(778, 120)
        Me.DtvContatos.TabIndex = 7
        '
        'NomeContato
        '
        Me.NomeContato.HeaderText = "Nome"
        Me.NomeContato.MaxInputLength = 50
        Me.NomeContato.Name = "NomeContato"
        Me.NomeContato.Width = 200
        '
        'Cargo
        '
        Me.Cargo.HeaderText = "Cargo"
        Me.Cargo.MaxInputLength = 30
        Me.Cargo.Name = "Cargo"
        Me.Cargo.Width = 120
        '
        'Tel1
        '
        Me.Tel1.HeaderText = "Telefone 1"
        Me.Tel1.MaxInputLength = 15
        Me.Tel1.Name = "Tel1"
        Me.Tel1.Width = 110
        '
        'Tel2
        '
        Me.Tel2.HeaderText = "Telefone 2"
        Me.Tel2.MaxInputLength = 15
        Me.Tel2.Name = "Tel2"
        Me.Tel2.Width = 110
        '
        'Email
        '
        Me.Email.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Email.HeaderText = "E-mail"
        Me.Email.MaxInputLength = 50
        Me.Email.Name = "Email"
        '
        'btnAddContato
        '
        Me.btnAddContato.Location = New System.Drawing.Point(15, 490)
        Me.btnAddContato.Name = "btnAddContato"
        Me.btnAddContato.Size = New System.Drawing.Size(130, 25)
        Me.btnAddContato.Text = "Adicionar contato"
        '
        'btnDelContato
        '
        Me.btnDelContato.Location = New System.Drawing.Point(150, 490)
        Me.btnDelContato.Name = "btnDelContato"
        Me.btnDelContato.Size = New System.Drawing.Size(130, 25)
        Me.btnDelContato.Text = "Remover contato"
        '
        'btnSalvar
        '
        Me.btnSalvar.Location = New System.Drawing.Point(583, 526)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(100, 30)
        Me.btnSalvar.Text = "Salvar"
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(693, 526)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(100, 30)
        Me.btnCancelar.Text = "Cancelar"
        '
        'FrmCliente
        '
        Me.AcceptButton = Me.btnSalvar
        Me.CancelButton = Me.btnCancelar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 568)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lblChave, Me.lbTextRespo, Me.lbResponsavel, Me.chkJuridica, Me.chkFisica, Me.Label2, Me.txtRazao, Me.Label3, Me.txtFantasia, Me.Label4, Me.TxtSocio, Me.lbCnpj, Me.txtCnpj, Me.lbIE, Me.TxtIE, Me.Label5, Me.CbPais, Me.Label6, Me.DtvEnderecos, Me.btnAddEndereco, Me.btnDelEndereco, Me.Label7, Me.DtvContatos, Me.btnAddContato, Me.btnDelContato, Me.btnSalvar, Me.btnCancelar})
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCliente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cliente"
        CType(Me.DtvEnderecos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtvContatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lblChave As Label
    Friend WithEvents lbTextRespo As Label
    Friend WithEvents lbResponsavel As Label
    Friend WithEvents chkJuridica As CheckBox
    Friend WithEvents chkFisica As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRazao As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFantasia As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtSocio As TextBox
    Friend WithEvents lbCnpj As Label
    Friend WithEvents txtCnpj As TextBox
    Friend WithEvents lbIE As Label
    Friend WithEvents TxtIE As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CbPais As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents DtvEnderecos As DataGridView
    Friend WithEvents TipoEndereco As DataGridViewTextBoxColumn
    Friend WithEvents Endereco As DataGridViewTextBoxColumn
    Friend WithEvents Numero As DataGridViewTextBoxColumn
    Friend WithEvents Bairro As DataGridViewTextBoxColumn
    Friend WithEvents Cidade As DataGridViewComboBoxColumn
    Friend WithEvents UF As DataGridViewComboBoxColumn
    Friend WithEvents CEP As DataGridViewTextBoxColumn
    Friend WithEvents Complemento As DataGridViewTextBoxColumn
    Friend WithEvents btnAddEndereco As Button
    Friend WithEvents btnDelEndereco As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents DtvContatos As DataGridView
    Friend WithEvents NomeContato As DataGridViewTextBoxColumn
    Friend WithEvents Cargo As DataGridViewTextBoxColumn
    Friend WithEvents Tel1 As DataGridViewTextBoxColumn
    Friend WithEvents Tel2 As DataGridViewTextBoxColumn
    Friend WithEvents Email As DataGridViewTextBoxColumn
    Friend WithEvents btnAddContato As Button
    Friend WithEvents btnDelContato As Button
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnCancelar As Button
End Class
End Namespace
