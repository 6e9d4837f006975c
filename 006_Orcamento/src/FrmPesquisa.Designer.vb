<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPesquisa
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
        Me.components = New System.ComponentModel.Container()
        Me.CbFornecedor = New System.Windows.Forms.ComboBox()
        Me.TxtFiltro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn18 = New System.Windows.Forms.Button()
        Me.btn17 = New System.Windows.Forms.Button()
        Me.btn16 = New System.Windows.Forms.Button()
        Me.btn15 = New System.Windows.Forms.Button()
        Me.btn14 = New System.Windows.Forms.Button()
        Me.btn13 = New System.Windows.Forms.Button()
        Me.btn12 = New System.Windows.Forms.Button()
        Me.btn11 = New System.Windows.Forms.Button()
        Me.btn10 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btnPrevius = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LbPaginas = New System.Windows.Forms.Label()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CbFornecedor
        '
        Me.CbFornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbFornecedor.FormattingEnabled = True
        Me.CbFornecedor.Location = New System.Drawing.Point(366, 499)
        Me.CbFornecedor.Name = "CbFornecedor"
        Me.CbFornecedor.Size = New System.Drawing.Size(148, 21)
        Me.CbFornecedor.TabIndex = 24
        '
        'TxtFiltro
        '
        Me.TxtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFiltro.Location = New System.Drawing.Point(520, 499)
        Me.TxtFiltro.Name = "TxtFiltro"
        Me.TxtFiltro.Size = New System.Drawing.Size(129, 20)
        Me.TxtFiltro.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(364, 482)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "MARCAS"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(516, 482)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "FILTRAR:"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(655, 486)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(128, 34)
        Me.BtnCancel.TabIndex = 29
        Me.BtnCancel.Text = "Sair"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btn18, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn17, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn16, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn15, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn14, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn13, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn12, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn11, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn10, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn9, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn8, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn6, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn5, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn4, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(771, 466)
        Me.TableLayoutPanel1.TabIndex = 30
        Me.TableLayoutPanel1.Visible = False
        '
        'btn18
        '
        Me.btn18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn18.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn18.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn18.Location = New System.Drawing.Point(643, 313)
        Me.btn18.Name = "btn18"
        Me.btn18.Size = New System.Drawing.Size(125, 150)
        Me.btn18.TabIndex = 20
        Me.btn18.Text = "..."
        Me.btn18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn18.UseVisualStyleBackColor = True
        '
        'btn17
        '
        Me.btn17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn17.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn17.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn17.Location = New System.Drawing.Point(515, 313)
        Me.btn17.Name = "btn17"
        Me.btn17.Size = New System.Drawing.Size(122, 150)
        Me.btn17.TabIndex = 19
        Me.btn17.Text = "..."
        Me.btn17.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn17.UseVisualStyleBackColor = True
        '
        'btn16
        '
        Me.btn16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn16.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn16.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn16.Location = New System.Drawing.Point(387, 313)
        Me.btn16.Name = "btn16"
        Me.btn16.Size = New System.Drawing.Size(122, 150)
        Me.btn16.TabIndex = 18
        Me.btn16.Text = "..."
        Me.btn16.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn16.UseVisualStyleBackColor = True
        '
        'btn15
        '
        Me.btn15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn15.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn15.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn15.Location = New System.Drawing.Point(259, 313)
        Me.btn15.Name = "btn15"
        Me.btn15.Size = New System.Drawing.Size(122, 150)
        Me.btn15.TabIndex = 17
        Me.btn15.Text = "..."
        Me.btn15.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn15.UseVisualStyleBackColor = True
        '
        'btn14
        '
        Me.btn14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn14.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn14.Location = New System.Drawing.Point(131, 313)
        Me.btn14.Name = "btn14"
        Me.btn14.Size = New System.Drawing.Size(122, 150)
        Me.btn14.TabIndex = 16
        Me.btn14.Text = "..."
        Me.btn14.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn14.UseVisualStyleBackColor = True
        '
        'btn13
        '
        Me.btn13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn13.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn13.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn13.Location = New System.Drawing.Point(3, 313)
        Me.btn13.Name = "btn13"
        Me.btn13.Size = New System.Drawing.Size(122, 150)
        Me.btn13.TabIndex = 15
        Me.btn13.Text = "..."
        Me.btn13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn13.UseVisualStyleBackColor = True
        '
        'btn12
        '
        Me.btn12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn12.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn12.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn12.Location = New System.Drawing.Point(643, 158)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(125, 149)
        Me.btn12.TabIndex = 13
        Me.btn12.Text = "..."
        Me.btn12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn12.UseVisualStyleBackColor = True
        '
        'btn11
        '
        Me.btn11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn11.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn11.Location = New System.Drawing.Point(515, 158)
        Me.btn11.Name = "btn11"
        Me.btn11.Size = New System.Drawing.Size(122, 149)
        Me.btn11.TabIndex = 12
        Me.btn11.Text = "..."
        Me.btn11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn11.UseVisualStyleBackColor = True
        '
        'btn10
        '
        Me.btn10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn10.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn10.Location = New System.Drawing.Point(387, 158)
        Me.btn10.Name = "btn10"
        Me.btn10.Size = New System.Drawing.Size(122, 149)
        Me.btn10.TabIndex = 11
        Me.btn10.Text = "..."
        Me.btn10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn10.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn9.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn9.Location = New System.Drawing.Point(259, 158)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(122, 149)
        Me.btn9.TabIndex = 10
        Me.btn9.Text = "..."
        Me.btn9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn8.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn8.Location = New System.Drawing.Point(131, 158)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(122, 149)
        Me.btn8.TabIndex = 9
        Me.btn8.Text = "..."
        Me.btn8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn7.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn7.Location = New System.Drawing.Point(3, 158)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(122, 149)
        Me.btn7.TabIndex = 8
        Me.btn7.Text = "..."
        Me.btn7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn6.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn6.Location = New System.Drawing.Point(643, 3)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(125, 149)
        Me.btn6.TabIndex = 6
        Me.btn6.Text = "..."
        Me.btn6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn5.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn5.Location = New System.Drawing.Point(515, 3)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(122, 149)
        Me.btn5.TabIndex = 5
        Me.btn5.Text = "..."
        Me.btn5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn4.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn4.Location = New System.Drawing.Point(387, 3)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(122, 149)
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "..."
        Me.btn4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn3.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn3.Location = New System.Drawing.Point(259, 3)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(122, 149)
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "..."
        Me.btn3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn2.Location = New System.Drawing.Point(131, 3)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(122, 149)
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "..."
        Me.btn2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn1.Location = New System.Drawing.Point(3, 3)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(122, 149)
        Me.btn1.TabIndex = 1
        Me.btn1.Text = "..."
        Me.btn1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btnPrevius
        '
        Me.btnPrevius.Location = New System.Drawing.Point(12, 487)
        Me.btnPrevius.Name = "btnPrevius"
        Me.btnPrevius.Size = New System.Drawing.Size(107, 34)
        Me.btnPrevius.TabIndex = 32
        Me.btnPrevius.Text = "<< Anterior"
        Me.btnPrevius.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(125, 487)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(107, 34)
        Me.btnNext.TabIndex = 31
        Me.btnNext.Text = "Proxima >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(238, 487)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Páginas:"
        '
        'LbPaginas
        '
        Me.LbPaginas.AutoSize = True
        Me.LbPaginas.Location = New System.Drawing.Point(238, 506)
        Me.LbPaginas.Name = "LbPaginas"
        Me.LbPaginas.Size = New System.Drawing.Size(16, 13)
        Me.LbPaginas.TabIndex = 34
        Me.LbPaginas.Text = "..."
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.Color.Transparent
        Me.Pic1.Image = My.Resources.Resources.ajax_loader
        Me.Pic1.Location = New System.Drawing.Point(369, 236)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(54, 54)
        Me.Pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic1.TabIndex = 35
        Me.Pic1.TabStop = False
        '
        'Timer1
        '
        '
        'FrmPesquisa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 527)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.LbPaginas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnPrevius)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.CbFornecedor)
        Me.Controls.Add(Me.TxtFiltro)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPesquisa"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa de Material"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents CbFornecedor As ComboBox
    Friend WithEvents TxtFiltro As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnCancel As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnPrevius As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents btn1 As Button
    Friend WithEvents btn18 As Button
    Friend WithEvents btn17 As Button
    Friend WithEvents btn16 As Button
    Friend WithEvents btn15 As Button
    Friend WithEvents btn14 As Button
    Friend WithEvents btn13 As Button
    Friend WithEvents btn12 As Button
    Friend WithEvents btn11 As Button
    Friend WithEvents btn10 As Button
    Friend WithEvents btn9 As Button
    Friend WithEvents btn8 As Button
    Friend WithEvents btn7 As Button
    Friend WithEvents btn6 As Button
    Friend WithEvents btn5 As Button
    Friend WithEvents btn4 As Button
    Friend WithEvents btn3 As Button
    Friend WithEvents btn2 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents LbPaginas As Label
    Friend WithEvents Pic1 As PictureBox
    Friend WithEvents Timer1 As Timer
End Class
