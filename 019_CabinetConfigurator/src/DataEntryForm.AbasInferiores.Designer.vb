Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.Icantos.Controls.Add(Me.Inffundos)
        Me.Icantos.Controls.Add(Me.infbase)
        Me.Icantos.Controls.Add(Me.inftampos)
        Me.Icantos.Controls.Add(Me.inflaterais)
        Me.Icantos.Controls.Add(Me.inftopo)
        Me.Icantos.Controls.Add(Me.infprateleiras)
        Me.Icantos.Controls.Add(Me.infrodapé)
        Me.Icantos.Controls.Add(Me.infagrupados)
        Me.Icantos.Controls.Add(Me.infpuxadores)
        Me.Icantos.Location = New System.Drawing.Point(-4, 0)
        Me.Icantos.Name = "Icantos"
        Me.Icantos.SelectedIndex = 0
        Me.Icantos.Size = New System.Drawing.Size(669, 441)
        Me.Icantos.TabIndex = 0
        '
        'infportas
        '
        Me.infportas.Controls.Add(Me.Button38)
        Me.infportas.Controls.Add(Me.Button29)
        Me.infportas.Controls.Add(Me.Button18)
        Me.infportas.Controls.Add(Me.Label312)
        Me.infportas.Controls.Add(Me.Label22)
        Me.infportas.Controls.Add(Me.GroupBox4)
        Me.infportas.Controls.Add(Me.GroupBox3)
        Me.infportas.Controls.Add(Me.GroupBox2)
        Me.infportas.Controls.Add(Me.GroupBox1)
        Me.infportas.Location = New System.Drawing.Point(4, 22)
        Me.infportas.Name = "infportas"
        Me.infportas.Padding = New System.Windows.Forms.Padding(3)
        Me.infportas.Size = New System.Drawing.Size(661, 415)
        Me.infportas.TabIndex = 0
        Me.infportas.Text = "1 Portas"
        Me.infportas.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(443, 317)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(200, 28)
        Me.Button38.TabIndex = 26
        Me.Button38.Text = "26 - Material 33 - Porta C"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(226, 317)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(200, 28)
        Me.Button29.TabIndex = 25
        Me.Button29.Text = "25 - Material 32 - Porta B"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(9, 317)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(200, 28)
        Me.Button18.TabIndex = 24
        Me.Button18.Text = "24 - Material - Porta A"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Label312
        '
        Me.Label312.AutoSize = True
        Me.Label312.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label312.Location = New System.Drawing.Point(575, 386)
        Me.Label312.Name = "Label312"
        Me.Label312.Size = New System.Drawing.Size(68, 20)
        Me.Label312.TabIndex = 20
        Me.Label312.Text = "Tela 01"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 391)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(257, 13)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "Ajustes válidos somente para as Portas dos Inferiores"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.infportasob)
        Me.GroupBox4.Controls.Add(Me.infportacorrer)
        Me.GroupBox4.Controls.Add(Me.infportaemb)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 244)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(634, 60)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tipo de Porta Inicial"
        '
        'infportasob
        '
        Me.infportasob.AutoSize = True
        Me.infportasob.Location = New System.Drawing.Point(6, 24)
        Me.infportasob.Name = "infportasob"
        Me.infportasob.Size = New System.Drawing.Size(132, 17)
        Me.infportasob.TabIndex = 21
        Me.infportasob.TabStop = True
        Me.infportasob.Text = "21 - Porta de Sobrepor"
        Me.infportasob.UseVisualStyleBackColor = True
        '
        'infportacorrer
        '
        Me.infportacorrer.AutoSize = True
        Me.infportacorrer.Location = New System.Drawing.Point(443, 24)
        Me.infportacorrer.Name = "infportacorrer"
        Me.infportacorrer.Size = New System.Drawing.Size(153, 17)
        Me.infportacorrer.TabIndex = 23
        Me.infportacorrer.TabStop = True
        Me.infportacorrer.Text = "23 - Porta de Correr Interna"
        Me.infportacorrer.UseVisualStyleBackColor = True
        '
        'infportaemb
        '
        Me.infportaemb.AutoSize = True
        Me.infportaemb.Location = New System.Drawing.Point(226, 24)
        Me.infportaemb.Name = "infportaemb"
        Me.infportaemb.Size = New System.Drawing.Size(124, 17)
        Me.infportaemb.TabIndex = 22
        Me.infportaemb.TabStop = True
        Me.infportaemb.Text = "22 - Porta de Embutir"
        Me.infportaemb.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox275)
        Me.GroupBox3.Controls.Add(Me.Label364)
        Me.GroupBox3.Controls.Add(Me.TextBox268)
        Me.GroupBox3.Controls.Add(Me.Label357)
        Me.GroupBox3.Controls.Add(Me.TextBox20)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.TextBox9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TextBox10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TextBox11)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TextBox12)
        Me.GroupBox3.Location = New System.Drawing.Point(443, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 220)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Porta de Correr Internas - C"
        '
        'TextBox275
        '
        Me.TextBox275.Location = New System.Drawing.Point(124, 135)
        Me.TextBox275.Name = "TextBox275"
        Me.TextBox275.Size = New System.Drawing.Size(60, 20)
        Me.TextBox275.TabIndex = 18
        '
        'Label364
        '
        Me.Label364.AutoSize = True
        Me.Label364.Location = New System.Drawing.Point(6, 138)
        Me.Label364.Name = "Label364"
        Me.Label364.Size = New System.Drawing.Size(89, 13)
        Me.Label364.TabIndex = 20
        Me.Label364.Text = "17- Esp. da Porta"
        '
        'TextBox268
        '
        Me.TextBox268.Location = New System.Drawing.Point(84, 187)
        Me.TextBox268.Name = "TextBox268"
        Me.TextBox268.Size = New System.Drawing.Size(100, 20)
        Me.TextBox268.TabIndex = 20
        '
        'Label357
        '
        Me.Label357.AutoSize = True
        Me.Label357.Location = New System.Drawing.Point(6, 194)
        Me.Label357.Name = "Label357"
        Me.Label357.Size = New System.Drawing.Size(61, 13)
        Me.Label357.TabIndex = 14
        Me.Label357.Text = "20- Código "
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(124, 161)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(60, 20)
        Me.TextBox20.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 164)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(109, 13)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "13- Distância do trilho"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(124, 106)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(60, 20)
        Me.TextBox9.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "12- Sobrep. das Portas"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(124, 77)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(60, 20)
        Me.TextBox10.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "11- Porta com Topo"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "9- Porta com Lateral"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(124, 49)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(60, 20)
        Me.TextBox11.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "10- Porta com Base"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(124, 23)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(60, 20)
        Me.TextBox12.TabIndex = 14
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox273)
        Me.GroupBox2.Controls.Add(Me.Label362)
        Me.GroupBox2.Controls.Add(Me.TextBox269)
        Me.GroupBox2.Controls.Add(Me.Label358)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TextBox7)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TextBox8)
        Me.GroupBox2.Location = New System.Drawing.Point(226, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 220)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Porta de Embutir - B"
        '
        'TextBox273
        '
        Me.TextBox273.Location = New System.Drawing.Point(128, 135)
        Me.TextBox273.Name = "TextBox273"
        Me.TextBox273.Size = New System.Drawing.Size(60, 20)
        Me.TextBox273.TabIndex = 12
        '
        'Label362
        '
        Me.Label362.AutoSize = True
        Me.Label362.Location = New System.Drawing.Point(6, 138)
        Me.Label362.Name = "Label362"
        Me.Label362.Size = New System.Drawing.Size(89, 13)
        Me.Label362.TabIndex = 20
        Me.Label362.Text = "16- Esp. da Porta"
        '
        'TextBox269
        '
        Me.TextBox269.Location = New System.Drawing.Point(88, 187)
        Me.TextBox269.Name = "TextBox269"
        Me.TextBox269.Size = New System.Drawing.Size(100, 20)
        Me.TextBox269.TabIndex = 13
        '
        'Label358
        '
        Me.Label358.AutoSize = True
        Me.Label358.Location = New System.Drawing.Point(7, 190)
        Me.Label358.Name = "Label358"
        Me.Label358.Size = New System.Drawing.Size(61, 13)
        Me.Label358.TabIndex = 16
        Me.Label358.Text = "19- Código "
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(128, 106)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 20)
        Me.TextBox5.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "8- Entre as Portas"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(128, 77)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(60, 20)
        Me.TextBox6.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "7- Porta com Topo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "5- Porta com Lateral"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(128, 49)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        Me.TextBox7.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "6- Porta com Base"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(128, 23)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(60, 20)
        Me.TextBox8.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox267)
        Me.GroupBox1.Controls.Add(Me.Label356)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TextBox205)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label245)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox13)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 220)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Porta de Sobrepor - A"
        '
        'TextBox267
        '
        Me.TextBox267.Location = New System.Drawing.Point(87, 187)
        Me.TextBox267.Name = "TextBox267"
        Me.TextBox267.Size = New System.Drawing.Size(100, 20)
        Me.TextBox267.TabIndex = 7
        '
        'Label356
        '
        Me.Label356.AutoSize = True
        Me.Label356.Location = New System.Drawing.Point(6, 190)
        Me.Label356.Name = "Label356"
        Me.Label356.Size = New System.Drawing.Size(61, 13)
        Me.Label356.TabIndex = 18
        Me.Label356.Text = "18- Código "
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(127, 106)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(60, 20)
        Me.TextBox4.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "4- Entre as Portas"
        '
        'TextBox205
        '
        Me.TextBox205.Location = New System.Drawing.Point(126, 161)
        Me.TextBox205.Name = "TextBox205"
        Me.TextBox205.Size = New System.Drawing.Size(60, 20)
        Me.TextBox205.TabIndex = 6
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(127, 77)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 3
        '
        'Label245
        '
        Me.Label245.AutoSize = True
        Me.Label245.Location = New System.Drawing.Point(6, 164)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(112, 13)
        Me.Label245.TabIndex = 14
        Me.Label245.Text = "15- Entre ptas na vert."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "3- Porta com Topo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "1- Porta com Lateral"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(127, 49)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(127, 135)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(60, 20)
        Me.TextBox13.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "2- Porta com Base"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(127, 23)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "14- Esp. da Porta"
        '
        'Inffundos
        '
        Me.Inffundos.Controls.Add(Me.TextBox270)
        Me.Inffundos.Controls.Add(Me.Label359)
        Me.Inffundos.Controls.Add(Me.Button20)
        Me.Inffundos.Controls.Add(Me.Label313)
        Me.Inffundos.Controls.Add(Me.Label23)
        Me.Inffundos.Controls.Add(Me.CheckBox2)
        Me.Inffundos.Controls.Add(Me.Label20)
        Me.Inffundos.Controls.Add(Me.TextBox19)
        Me.Inffundos.Controls.Add(Me.CheckBox1)
        Me.Inffundos.Controls.Add(Me.Label19)
        Me.Inffundos.Controls.Add(Me.TextBox18)
        Me.Inffundos.Controls.Add(Me.Label18)
        Me.Inffundos.Controls.Add(Me.TextBox17)
        Me.Inffundos.Controls.Add(Me.Label17)
        Me.Inffundos.Controls.Add(Me.TextBox16)
        Me.Inffundos.Controls.Add(Me.Label16)
        Me.Inffundos.Controls.Add(Me.TextBox15)
        Me.Inffundos.Controls.Add(Me.Label15)
        Me.Inffundos.Controls.Add(Me.TextBox14)
        Me.Inffundos.Location = New System.Drawing.Point(4, 22)
        Me.Inffundos.Name = "Inffundos"
        Me.Inffundos.Padding = New System.Windows.Forms.Padding(3)
        Me.Inffundos.Size = New System.Drawing.Size(661, 415)
        Me.Inffundos.TabIndex = 1
        Me.Inffundos.Text = "2 Fundos"
        Me.Inffundos.UseVisualStyleBackColor = True
        '
        'TextBox270
        '
        Me.TextBox270.Location = New System.Drawing.Point(471, 348)
        Me.TextBox270.Name = "TextBox270"
        Me.TextBox270.Size = New System.Drawing.Size(100, 20)
        Me.TextBox270.TabIndex = 9
        '
        'Label359
        '
        Me.Label359.AutoSize = True
        Me.Label359.Location = New System.Drawing.Point(383, 351)
        Me.Label359.Name = "Label359"
        Me.Label359.Size = New System.Drawing.Size(55, 13)
        Me.Label359.TabIndex = 23
        Me.Label359.Text = "9- Código "
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(386, 376)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(185, 28)
        Me.Button20.TabIndex = 10
        Me.Button20.Text = "10- Material"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Label313
        '
        Me.Label313.AutoSize = True
        Me.Label313.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label313.Location = New System.Drawing.Point(575, 386)
        Me.Label313.Name = "Label313"
        Me.Label313.Size = New System.Drawing.Size(68, 20)
        Me.Label313.TabIndex = 21
        Me.Label313.Text = "Tela 02"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 391)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(252, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Ajustes válidos somente para o Fundo dos Inferiores"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(14, 218)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(189, 17)
        Me.CheckBox2.TabIndex = 8
        Me.CheckBox2.Text = "8- Não utilizar Fundo nos Inferiores"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 153)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(194, 13)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "6- Afastamento do Fundo com a parede"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(225, 150)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(90, 20)
        Me.TextBox19.TabIndex = 6
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(14, 189)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(248, 17)
        Me.CheckBox1.TabIndex = 7
        Me.CheckBox1.Text = "7- Desconsiderar ajustes do Fundo e fazer total"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(171, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "5- Espessura do Fundo nos cantos"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(225, 121)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(90, 20)
        Me.TextBox18.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(11, 98)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(116, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "4- Espessura do Fundo"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(225, 95)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(90, 20)
        Me.TextBox17.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 70)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(174, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "3- Ajuste na altura do Fundo abaixo"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(225, 67)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(90, 20)
        Me.TextBox16.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(11, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(171, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "2- Ajuste na altura do Fundo acima"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(225, 41)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(90, 20)
        Me.TextBox15.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "1- Fundo com Lateral"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(225, 15)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(90, 20)
        Me.TextBox14.TabIndex = 1
        '
        'infbase
        '
        Me.infbase.Controls.Add(Me.TextBox271)
        Me.infbase.Controls.Add(Me.Label360)
        Me.infbase.Controls.Add(Me.Button22)
        Me.infbase.Controls.Add(Me.Label314)
        Me.infbase.Controls.Add(Me.Label27)
        Me.infbase.Controls.Add(Me.RadioButton2)
        Me.infbase.Controls.Add(Me.RadioButton1)
        Me.infbase.Controls.Add(Me.Label26)
        Me.infbase.Controls.Add(Me.TextBox23)
        Me.infbase.Controls.Add(Me.Label25)
        Me.infbase.Controls.Add(Me.TextBox22)
        Me.infbase.Controls.Add(Me.Label24)
        Me.infbase.Controls.Add(Me.TextBox21)
        Me.infbase.Location = New System.Drawing.Point(4, 22)
        Me.infbase.Name = "infbase"
        Me.infbase.Size = New System.Drawing.Size(661, 415)
        Me.infbase.TabIndex = 2
        Me.infbase.Text = "3 Base"
        Me.infbase.UseVisualStyleBackColor = True
        '
        'TextBox271
        '
        Me.TextBox271.Location = New System.Drawing.Point(471, 348)
        Me.TextBox271.Name = "TextBox271"
        Me.TextBox271.Size = New System.Drawing.Size(100, 20)
        Me.TextBox271.TabIndex = 6
        '
        'Label360
        '
        Me.Label360.AutoSize = True
        Me.Label360.Location = New System.Drawing.Point(383, 351)
        Me.Label360.Name = "Label360"
        Me.Label360.Size = New System.Drawing.Size(55, 13)
        Me.Label360.TabIndex = 25
        Me.Label360.Text = "6- Código "
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(386, 376)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(185, 28)
        Me.Button22.TabIndex = 7
        Me.Button22.Text = "7- Material"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Label314
        '
        Me.Label314.AutoSize = True
        Me.Label314.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label314.Location = New System.Drawing.Point(575, 386)
        Me.Label314.Name = "Label314"
        Me.Label314.Size = New System.Drawing.Size(68, 20)
        Me.Label314.TabIndex = 21
        Me.Label314.Text = "Tela 03"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 391)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(246, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "Ajustes válidos somente para a Base dos Inferiores"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(142, 120)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(88, 17)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "5- Base Total"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(15, 120)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(97, 17)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "4- Base Interna"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 80)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "3- Avanço da Base"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(213, 77)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(90, 20)
        Me.TextBox23.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 49)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 13)
        Me.Label25.TabIndex = 7
        Me.Label25.Text = "2- Espessura da Base"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(213, 46)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(90, 20)
        Me.TextBox22.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 18)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(161, 13)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "1- Recuo da Base com a parede"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(213, 15)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(90, 20)
        Me.TextBox21.TabIndex = 1
        '
        'inftampos
        '
        Me.inftampos.Controls.Add(Me.TextBox276)
        Me.inftampos.Controls.Add(Me.Label365)
        Me.inftampos.Controls.Add(Me.Button23)
        Me.inftampos.Controls.Add(Me.Label315)
        Me.inftampos.Controls.Add(Me.Label33)
        Me.inftampos.Controls.Add(Me.Label30)
        Me.inftampos.Controls.Add(Me.TextBox26)
        Me.inftampos.Controls.Add(Me.Label29)
        Me.inftampos.Controls.Add(Me.TextBox25)
        Me.inftampos.Controls.Add(Me.Label28)
        Me.inftampos.Controls.Add(Me.TextBox24)
        Me.inftampos.Location = New System.Drawing.Point(4, 22)
        Me.inftampos.Name = "inftampos"
        Me.inftampos.Size = New System.Drawing.Size(661, 415)
        Me.inftampos.TabIndex = 3
        Me.inftampos.Text = "4 Tampos"
        Me.inftampos.UseVisualStyleBackColor = True
        '
        'TextBox276
        '
        Me.TextBox276.Location = New System.Drawing.Point(471, 348)
        Me.TextBox276.Name = "TextBox276"
        Me.TextBox276.Size = New System.Drawing.Size(100, 20)
        Me.TextBox276.TabIndex = 4
        '
        'Label365
        '
        Me.Label365.AutoSize = True
        Me.Label365.Location = New System.Drawing.Point(383, 350)
        Me.Label365.Name = "Label365"
        Me.Label365.Size = New System.Drawing.Size(55, 13)
        Me.Label365.TabIndex = 25
        Me.Label365.Text = "4- Código "
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(386, 376)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(185, 28)
        Me.Button23.TabIndex = 5
        Me.Button23.Text = "5- Material"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Label315
        '
        Me.Label315.AutoSize = True
        Me.Label315.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label315.Location = New System.Drawing.Point(575, 386)
        Me.Label315.Name = "Label315"
        Me.Label315.Size = New System.Drawing.Size(68, 20)
        Me.Label315.TabIndex = 21
        Me.Label315.Text = "Tela 04"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 391)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(255, 13)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "Ajustes válidos somente para o Tampo dos Inferiores"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(12, 88)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(153, 13)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "3- Altura do Espelho no Tampo"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(171, 85)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(90, 20)
        Me.TextBox26.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 52)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(119, 13)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "2- Espessura do Tampo"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(171, 49)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(90, 20)
        Me.TextBox25.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(107, 13)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "1- Avanço do Tampo"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(171, 15)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(90, 20)
        Me.TextBox24.TabIndex = 1
        '
        'inflaterais
        '
        Me.inflaterais.Controls.Add(Me.TextBox298)
        Me.inflaterais.Controls.Add(Me.Label387)
        Me.inflaterais.Controls.Add(Me.Button24)
        Me.inflaterais.Controls.Add(Me.Label316)
        Me.inflaterais.Controls.Add(Me.Label37)
        Me.inflaterais.Controls.Add(Me.Label34)
        Me.inflaterais.Controls.Add(Me.TextBox29)
        Me.inflaterais.Controls.Add(Me.RadioButton3)
        Me.inflaterais.Controls.Add(Me.RadioButton4)
        Me.inflaterais.Controls.Add(Me.Label31)
        Me.inflaterais.Controls.Add(Me.TextBox27)
        Me.inflaterais.Controls.Add(Me.Label32)
        Me.inflaterais.Controls.Add(Me.TextBox28)
        Me.inflaterais.Location = New System.Drawing.Point(4, 22)
        Me.inflaterais.Name = "inflaterais"
        Me.inflaterais.Size = New System.Drawing.Size(661, 415)
        Me.inflaterais.TabIndex = 4
        Me.inflaterais.Text = "5 Laterais"
        Me.inflaterais.UseVisualStyleBackColor = True
        '
        'TextBox298
        '
        Me.TextBox298.Location = New System.Drawing.Point(486, 349)
        Me.TextBox298.Name = "TextBox298"
        Me.TextBox298.Size = New System.Drawing.Size(85, 20)
        Me.TextBox298.TabIndex = 6
        '
        'Label387
        '
        Me.Label387.AutoSize = True
        Me.Label387.Location = New System.Drawing.Point(383, 352)
        Me.Label387.Name = "Label387"
        Me.Label387.Size = New System.Drawing.Size(92, 13)
        Me.Label387.TabIndex = 27
        Me.Label387.Text = "6- Código Lat. Dir."
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(386, 376)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(185, 28)
        Me.Button24.TabIndex = 8
        Me.Button24.Text = "8- Material"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Label316
        '
        Me.Label316.AutoSize = True
        Me.Label316.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label316.Location = New System.Drawing.Point(575, 386)
        Me.Label316.Name = "Label316"
        Me.Label316.Size = New System.Drawing.Size(68, 20)
        Me.Label316.TabIndex = 21
        Me.Label316.Text = "Tela 05"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 391)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(264, 13)
        Me.Label37.TabIndex = 20
        Me.Label37.Text = "Ajustes válidos somente para as Laterais dos Inferiores"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 83)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(106, 13)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "3- Avanço da Lateral"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(213, 80)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(90, 20)
        Me.TextBox29.TabIndex = 3
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(142, 118)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(107, 17)
        Me.RadioButton3.TabIndex = 5
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "5- Lateral no Piso"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(15, 118)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(119, 17)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "4- Lateral Suspensa"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 49)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(181, 13)
        Me.Label31.TabIndex = 15
        Me.Label31.Text = "2- Distância da Lateral com a parede"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(213, 46)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(90, 20)
        Me.TextBox27.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(12, 18)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(128, 13)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "1- Espessura das Laterais"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(213, 15)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(90, 20)
        Me.TextBox28.TabIndex = 1
        '
        'inftopo
        '
        Me.inftopo.Controls.Add(Me.Button68)
        Me.inftopo.Controls.Add(Me.Button67)
        Me.inftopo.Controls.Add(Me.Button66)
        Me.inftopo.Controls.Add(Me.Button65)
        Me.inftopo.Controls.Add(Me.Button25)
        Me.inftopo.Controls.Add(Me.Label317)
        Me.inftopo.Controls.Add(Me.Label38)
        Me.inftopo.Controls.Add(Me.GroupBox5)
        Me.inftopo.Location = New System.Drawing.Point(4, 22)
        Me.inftopo.Name = "inftopo"
        Me.inftopo.Size = New System.Drawing.Size(661, 415)
        Me.inftopo.TabIndex = 5
        Me.inftopo.Text = "6 Topo"
        Me.inftopo.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(490, 168)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(153, 20)
        Me.Button68.TabIndex = 25
        Me.Button68.Text = "55- Material"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(490, 138)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(153, 20)
        Me.Button67.TabIndex = 24
        Me.Button67.Text = "54- Material"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(488, 111)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(153, 20)
        Me.Button66.TabIndex = 23
        Me.Button66.Text = "53- Material"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(488, 81)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(153, 20)
        Me.Button65.TabIndex = 22
        Me.Button65.Text = "52- Material"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(490, 54)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(153, 20)
        Me.Button25.TabIndex = 21
        Me.Button25.Text = "21- Material"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Label317
        '
        Me.Label317.AutoSize = True
        Me.Label317.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label317.Location = New System.Drawing.Point(575, 386)
        Me.Label317.Name = "Label317"
        Me.Label317.Size = New System.Drawing.Size(68, 20)
        Me.Label317.TabIndex = 23
        Me.Label317.Text = "Tela 06"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(12, 391)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(257, 13)
        Me.Label38.TabIndex = 22
        Me.Label38.Text = "Ajustes válidos somente para os Topos dos Inferiores"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label400)
        Me.GroupBox5.Controls.Add(Me.Label401)
        Me.GroupBox5.Controls.Add(Me.Label402)
        Me.GroupBox5.Controls.Add(Me.Label397)
        Me.GroupBox5.Controls.Add(Me.Label398)
        Me.GroupBox5.Controls.Add(Me.Label399)
        Me.GroupBox5.Controls.Add(Me.Label394)
        Me.GroupBox5.Controls.Add(Me.Label395)
        Me.GroupBox5.Controls.Add(Me.Label396)
        Me.GroupBox5.Controls.Add(Me.Label391)
        Me.GroupBox5.Controls.Add(Me.Label390)
        Me.GroupBox5.Controls.Add(Me.Label392)
        Me.GroupBox5.Controls.Add(Me.Label389)
        Me.GroupBox5.Controls.Add(Me.Label393)
        Me.GroupBox5.Controls.Add(Me.Label388)
        Me.GroupBox5.Controls.Add(Me.TextBox308)
        Me.GroupBox5.Controls.Add(Me.TextBox309)
        Me.GroupBox5.Controls.Add(Me.TextBox310)
        Me.GroupBox5.Controls.Add(Me.TextBox305)
        Me.GroupBox5.Controls.Add(Me.TextBox306)
        Me.GroupBox5.Controls.Add(Me.TextBox307)
        Me.GroupBox5.Controls.Add(Me.TextBox302)
        Me.GroupBox5.Controls.Add(Me.TextBox303)
        Me.GroupBox5.Controls.Add(Me.TextBox304)
        Me.GroupBox5.Controls.Add(Me.TextBox299)
        Me.GroupBox5.Controls.Add(Me.TextBox300)
        Me.GroupBox5.Controls.Add(Me.TextBox301)
        Me.GroupBox5.Controls.Add(Me.TextBox278)
        Me.GroupBox5.Controls.Add(Me.CheckBox7)
        Me.GroupBox5.Controls.Add(Me.Label367)
        Me.GroupBox5.Controls.Add(Me.CheckBox6)
        Me.GroupBox5.Controls.Add(Me.CheckBox5)
        Me.GroupBox5.Controls.Add(Me.CheckBox4)
        Me.GroupBox5.Controls.Add(Me.CheckBox3)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.TextBox31)
        Me.GroupBox5.Controls.Add(Me.TextBox30)
        Me.GroupBox5.Location = New System.Drawing.Point(15, 18)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(460, 185)
        Me.GroupBox5.TabIndex = 21
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Posição dos Topos"
        '
        'Label400
        '
        Me.Label400.AutoSize = True
        Me.Label400.Location = New System.Drawing.Point(353, 150)
        Me.Label400.Name = "Label400"
        Me.Label400.Size = New System.Drawing.Size(22, 13)
        Me.Label400.TabIndex = 64
        Me.Label400.Text = "20-"
        '
        'Label401
        '
        Me.Label401.AutoSize = True
        Me.Label401.Location = New System.Drawing.Point(255, 150)
        Me.Label401.Name = "Label401"
        Me.Label401.Size = New System.Drawing.Size(22, 13)
        Me.Label401.TabIndex = 63
        Me.Label401.Text = "19-"
        '
        'Label402
        '
        Me.Label402.AutoSize = True
        Me.Label402.Location = New System.Drawing.Point(157, 151)
        Me.Label402.Name = "Label402"
        Me.Label402.Size = New System.Drawing.Size(22, 13)
        Me.Label402.TabIndex = 62
        Me.Label402.Text = "18-"
        '
        'Label397
        '
        Me.Label397.AutoSize = True
        Me.Label397.Location = New System.Drawing.Point(353, 122)
        Me.Label397.Name = "Label397"
        Me.Label397.Size = New System.Drawing.Size(22, 13)
        Me.Label397.TabIndex = 61
        Me.Label397.Text = "16-"
        '
        'Label398
        '
        Me.Label398.AutoSize = True
        Me.Label398.Location = New System.Drawing.Point(255, 122)
        Me.Label398.Name = "Label398"
        Me.Label398.Size = New System.Drawing.Size(22, 13)
        Me.Label398.TabIndex = 60
        Me.Label398.Text = "15-"
        '
        'Label399
        '
        Me.Label399.AutoSize = True
        Me.Label399.Location = New System.Drawing.Point(158, 94)
        Me.Label399.Name = "Label399"
        Me.Label399.Size = New System.Drawing.Size(22, 13)
        Me.Label399.TabIndex = 59
        Me.Label399.Text = "10-"
        '
        'Label394
        '
        Me.Label394.AutoSize = True
        Me.Label394.Location = New System.Drawing.Point(353, 94)
        Me.Label394.Name = "Label394"
        Me.Label394.Size = New System.Drawing.Size(22, 13)
        Me.Label394.TabIndex = 58
        Me.Label394.Text = "12-"
        '
        'Label395
        '
        Me.Label395.AutoSize = True
        Me.Label395.Location = New System.Drawing.Point(255, 94)
        Me.Label395.Name = "Label395"
        Me.Label395.Size = New System.Drawing.Size(22, 13)
        Me.Label395.TabIndex = 57
        Me.Label395.Text = "11-"
        '
        'Label396
        '
        Me.Label396.AutoSize = True
        Me.Label396.Location = New System.Drawing.Point(157, 123)
        Me.Label396.Name = "Label396"
        Me.Label396.Size = New System.Drawing.Size(22, 13)
        Me.Label396.TabIndex = 56
        Me.Label396.Text = "14-"
        '
        'Label391
        '
        Me.Label391.AutoSize = True
        Me.Label391.Location = New System.Drawing.Point(353, 66)
        Me.Label391.Name = "Label391"
        Me.Label391.Size = New System.Drawing.Size(16, 13)
        Me.Label391.TabIndex = 55
        Me.Label391.Text = "8-"
        '
        'Label390
        '
        Me.Label390.AutoSize = True
        Me.Label390.Location = New System.Drawing.Point(353, 39)
        Me.Label390.Name = "Label390"
        Me.Label390.Size = New System.Drawing.Size(16, 13)
        Me.Label390.TabIndex = 52
        Me.Label390.Text = "4-"
        '
        'Label392
        '
        Me.Label392.AutoSize = True
        Me.Label392.Location = New System.Drawing.Point(255, 66)
        Me.Label392.Name = "Label392"
        Me.Label392.Size = New System.Drawing.Size(16, 13)
        Me.Label392.TabIndex = 54
        Me.Label392.Text = "7-"
        '
        'Label389
        '
        Me.Label389.AutoSize = True
        Me.Label389.Location = New System.Drawing.Point(255, 39)
        Me.Label389.Name = "Label389"
        Me.Label389.Size = New System.Drawing.Size(16, 13)
        Me.Label389.TabIndex = 51
        Me.Label389.Text = "3-"
        '
        'Label393
        '
        Me.Label393.AutoSize = True
        Me.Label393.Location = New System.Drawing.Point(158, 66)
        Me.Label393.Name = "Label393"
        Me.Label393.Size = New System.Drawing.Size(16, 13)
        Me.Label393.TabIndex = 53
        Me.Label393.Text = "6-"
        '
        'Label388
        '
        Me.Label388.AutoSize = True
        Me.Label388.Location = New System.Drawing.Point(158, 39)
        Me.Label388.Name = "Label388"
        Me.Label388.Size = New System.Drawing.Size(16, 13)
        Me.Label388.TabIndex = 25
        Me.Label388.Text = "2-"
        '
        'TextBox308
        '
        Me.TextBox308.Location = New System.Drawing.Point(377, 147)
        Me.TextBox308.Name = "TextBox308"
        Me.TextBox308.Size = New System.Drawing.Size(63, 20)
        Me.TextBox308.TabIndex = 20
        '
        'TextBox309
        '
        Me.TextBox309.Location = New System.Drawing.Point(182, 147)
        Me.TextBox309.Name = "TextBox309"
        Me.TextBox309.Size = New System.Drawing.Size(63, 20)
        Me.TextBox309.TabIndex = 18
        '
        'TextBox310
        '
        Me.TextBox310.Location = New System.Drawing.Point(278, 147)
        Me.TextBox310.Name = "TextBox310"
        Me.TextBox310.Size = New System.Drawing.Size(63, 20)
        Me.TextBox310.TabIndex = 19
        '
        'TextBox305
        '
        Me.TextBox305.Location = New System.Drawing.Point(377, 120)
        Me.TextBox305.Name = "TextBox305"
        Me.TextBox305.Size = New System.Drawing.Size(63, 20)
        Me.TextBox305.TabIndex = 16
        '
        'TextBox306
        '
        Me.TextBox306.Location = New System.Drawing.Point(182, 120)
        Me.TextBox306.Name = "TextBox306"
        Me.TextBox306.Size = New System.Drawing.Size(63, 20)
        Me.TextBox306.TabIndex = 14
        '
        'TextBox307
        '
        Me.TextBox307.Location = New System.Drawing.Point(278, 120)
        Me.TextBox307.Name = "TextBox307"
        Me.TextBox307.Size = New System.Drawing.Size(63, 20)
        Me.TextBox307.TabIndex = 15
        '
        'TextBox302
        '
        Me.TextBox302.Location = New System.Drawing.Point(377, 93)
        Me.TextBox302.Name = "TextBox302"
        Me.TextBox302.Size = New System.Drawing.Size(63, 20)
        Me.TextBox302.TabIndex = 12
        '
        'TextBox303
        '
        Me.TextBox303.Location = New System.Drawing.Point(182, 91)
        Me.TextBox303.Name = "TextBox303"
        Me.TextBox303.Size = New System.Drawing.Size(63, 20)
        Me.TextBox303.TabIndex = 10
        '
        'TextBox304
        '
        Me.TextBox304.Location = New System.Drawing.Point(278, 93)
        Me.TextBox304.Name = "TextBox304"
        Me.TextBox304.Size = New System.Drawing.Size(63, 20)
        Me.TextBox304.TabIndex = 11
        '
        'TextBox299
        '
        Me.TextBox299.Location = New System.Drawing.Point(377, 63)
        Me.TextBox299.Name = "TextBox299"
        Me.TextBox299.Size = New System.Drawing.Size(63, 20)
        Me.TextBox299.TabIndex = 8
        '
        'TextBox300
        '
        Me.TextBox300.Location = New System.Drawing.Point(182, 63)
        Me.TextBox300.Name = "TextBox300"
        Me.TextBox300.Size = New System.Drawing.Size(63, 20)
        Me.TextBox300.TabIndex = 6
        '
        'TextBox301
        '
        Me.TextBox301.Location = New System.Drawing.Point(278, 63)
        Me.TextBox301.Name = "TextBox301"
        Me.TextBox301.Size = New System.Drawing.Size(63, 20)
        Me.TextBox301.TabIndex = 7
        '
        'TextBox278
        '
        Me.TextBox278.Location = New System.Drawing.Point(377, 36)
        Me.TextBox278.Name = "TextBox278"
        Me.TextBox278.Size = New System.Drawing.Size(63, 20)
        Me.TextBox278.TabIndex = 4
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(6, 149)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(145, 17)
        Me.CheckBox7.TabIndex = 17
        Me.CheckBox7.Text = "17- Topo atrás abaixo - E"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Label367
        '
        Me.Label367.AutoSize = True
        Me.Label367.Location = New System.Drawing.Point(389, 16)
        Me.Label367.Name = "Label367"
        Me.Label367.Size = New System.Drawing.Size(40, 13)
        Me.Label367.TabIndex = 25
        Me.Label367.Text = "Código"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(6, 122)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(137, 17)
        Me.CheckBox6.TabIndex = 13
        Me.CheckBox6.Text = "13- Topo atrás meio - D"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(6, 93)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(136, 17)
        Me.CheckBox5.TabIndex = 9
        Me.CheckBox5.Text = "9- Topo atrás acima - C"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(6, 65)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(105, 17)
        Me.CheckBox4.TabIndex = 5
        Me.CheckBox4.Text = "5- Topo Meio - B"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(6, 38)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox3.TabIndex = 1
        Me.CheckBox3.Text = "1- Topo frontal - A"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(189, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 13)
        Me.Label36.TabIndex = 17
        Me.Label36.Text = "Espessura"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(292, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(34, 13)
        Me.Label35.TabIndex = 19
        Me.Label35.Text = "Altura"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(182, 36)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(63, 20)
        Me.TextBox31.TabIndex = 2
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(278, 36)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(63, 20)
        Me.TextBox30.TabIndex = 3
        '
        'infprateleiras
        '
        Me.infprateleiras.Controls.Add(Me.TextBox279)
        Me.infprateleiras.Controls.Add(Me.Label368)
        Me.infprateleiras.Controls.Add(Me.Button26)
        Me.infprateleiras.Controls.Add(Me.Label318)
        Me.infprateleiras.Controls.Add(Me.Label42)
        Me.infprateleiras.Controls.Add(Me.Label39)
        Me.infprateleiras.Controls.Add(Me.TextBox32)
        Me.infprateleiras.Controls.Add(Me.Label40)
        Me.infprateleiras.Controls.Add(Me.TextBox33)
        Me.infprateleiras.Controls.Add(Me.Label41)
        Me.infprateleiras.Controls.Add(Me.TextBox34)
        Me.infprateleiras.Location = New System.Drawing.Point(4, 22)
        Me.infprateleiras.Name = "infprateleiras"
        Me.infprateleiras.Size = New System.Drawing.Size(661, 415)
        Me.infprateleiras.TabIndex = 6
        Me.infprateleiras.Text = "7 Prateleiras"
        Me.infprateleiras.UseVisualStyleBackColor = True
        '
        'TextBox279
        '
        Me.TextBox279.Location = New System.Drawing.Point(471, 348)
        Me.TextBox279.Name = "TextBox279"
        Me.TextBox279.Size = New System.Drawing.Size(100, 20)
        Me.TextBox279.TabIndex = 4
        '
        'Label368
        '
        Me.Label368.AutoSize = True
        Me.Label368.Location = New System.Drawing.Point(383, 351)
        Me.Label368.Name = "Label368"
        Me.Label368.Size = New System.Drawing.Size(55, 13)
        Me.Label368.TabIndex = 29
        Me.Label368.Text = "4- Código "
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(386, 376)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(185, 28)
        Me.Button26.TabIndex = 5
        Me.Button26.Text = "5- Material"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Label318
        '
        Me.Label318.AutoSize = True
        Me.Label318.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label318.Location = New System.Drawing.Point(575, 386)
        Me.Label318.Name = "Label318"
        Me.Label318.Size = New System.Drawing.Size(68, 20)
        Me.Label318.TabIndex = 27
        Me.Label318.Text = "Tela 07"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(12, 391)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(276, 13)
        Me.Label42.TabIndex = 26
        Me.Label42.Text = "Ajustes válidos somente para as Prateleiras dos Inferiores"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(12, 83)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(190, 13)
        Me.Label39.TabIndex = 25
        Me.Label39.Text = "3- Folga total na largura das Prateleiras"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(227, 80)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(90, 20)
        Me.TextBox32.TabIndex = 3
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 49)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(123, 13)
        Me.Label40.TabIndex = 23
        Me.Label40.Text = "2- Recuo das Prateleiras"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(227, 46)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(90, 20)
        Me.TextBox33.TabIndex = 2
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(140, 13)
        Me.Label41.TabIndex = 21
        Me.Label41.Text = "1- Espessura das Prateleiras"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(227, 15)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(90, 20)
        Me.TextBox34.TabIndex = 1
        '
        'infrodapé
        '
        Me.infrodapé.Controls.Add(Me.TextBox280)
        Me.infrodapé.Controls.Add(Me.Label369)
        Me.infrodapé.Controls.Add(Me.Button27)
        Me.infrodapé.Controls.Add(Me.Label319)
        Me.infrodapé.Controls.Add(Me.Label50)
        Me.infrodapé.Controls.Add(Me.RadioButton5)
        Me.infrodapé.Controls.Add(Me.RadioButton6)
        Me.infrodapé.Controls.Add(Me.Label43)
        Me.infrodapé.Controls.Add(Me.TextBox35)
        Me.infrodapé.Controls.Add(Me.Label44)
        Me.infrodapé.Controls.Add(Me.TextBox36)
        Me.infrodapé.Location = New System.Drawing.Point(4, 22)
        Me.infrodapé.Name = "infrodapé"
        Me.infrodapé.Size = New System.Drawing.Size(661, 415)
        Me.infrodapé.TabIndex = 7
        Me.infrodapé.Text = "8 Rodapé"
        Me.infrodapé.UseVisualStyleBackColor = True
        '
        'TextBox280
        '
        Me.TextBox280.Location = New System.Drawing.Point(471, 348)
        Me.TextBox280.Name = "TextBox280"
        Me.TextBox280.Size = New System.Drawing.Size(100, 20)
        Me.TextBox280.TabIndex = 5
        '
        'Label369
        '
        Me.Label369.AutoSize = True
        Me.Label369.Location = New System.Drawing.Point(383, 351)
        Me.Label369.Name = "Label369"
        Me.Label369.Size = New System.Drawing.Size(55, 13)
        Me.Label369.TabIndex = 33
        Me.Label369.Text = "5- Código "
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(386, 376)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(185, 28)
        Me.Button27.TabIndex = 6
        Me.Button27.Text = "6- Material"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Label319
        '
        Me.Label319.AutoSize = True
        Me.Label319.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label319.Location = New System.Drawing.Point(575, 386)
        Me.Label319.Name = "Label319"
        Me.Label319.Size = New System.Drawing.Size(68, 20)
        Me.Label319.TabIndex = 31
        Me.Label319.Text = "Tela 08"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(12, 391)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(260, 13)
        Me.Label50.TabIndex = 30
        Me.Label50.Text = "Ajustes válidos somente para o Rodapé dos Inferiores"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(152, 97)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(136, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "4- Rodapé de alvenaria"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(15, 97)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(131, 17)
        Me.RadioButton6.TabIndex = 3
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "3- Rodapé estruturado"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 49)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(107, 13)
        Me.Label43.TabIndex = 27
        Me.Label43.Text = "2- Recuo do Rodapé"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(213, 46)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(90, 20)
        Me.TextBox35.TabIndex = 2
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(12, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(124, 13)
        Me.Label44.TabIndex = 25
        Me.Label44.Text = "1- Espessura do Rodapé"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(213, 15)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(90, 20)
        Me.TextBox36.TabIndex = 1
        '
        'infagrupados
        '
        Me.infagrupados.Controls.Add(Me.Label447)
        Me.infagrupados.Controls.Add(Me.TextBox311)
        Me.infagrupados.Controls.Add(Me.Label403)
        Me.infagrupados.Controls.Add(Me.Button47)
        Me.infagrupados.Controls.Add(Me.TextBox281)
        Me.infagrupados.Controls.Add(Me.Label370)
        Me.infagrupados.Controls.Add(Me.Button28)
        Me.infagrupados.Controls.Add(Me.Label320)
        Me.infagrupados.Controls.Add(Me.Label51)
        Me.infagrupados.Controls.Add(Me.RadioButton7)
        Me.infagrupados.Controls.Add(Me.RadioButton8)
        Me.infagrupados.Controls.Add(Me.Label49)
        Me.infagrupados.Controls.Add(Me.TextBox41)
        Me.infagrupados.Controls.Add(Me.Label48)
        Me.infagrupados.Controls.Add(Me.TextBox40)
        Me.infagrupados.Controls.Add(Me.Label47)
        Me.infagrupados.Controls.Add(Me.TextBox39)
        Me.infagrupados.Controls.Add(Me.Label46)
        Me.infagrupados.Controls.Add(Me.TextBox38)
        Me.infagrupados.Controls.Add(Me.Label45)
        Me.infagrupados.Controls.Add(Me.TextBox37)
        Me.infagrupados.Location = New System.Drawing.Point(4, 22)
        Me.infagrupados.Name = "infagrupados"
        Me.infagrupados.Size = New System.Drawing.Size(661, 415)
        Me.infagrupados.TabIndex = 8
        Me.infagrupados.Text = "9 Agrupados"
        Me.infagrupados.UseVisualStyleBackColor = True
        '
        'Label447
        '
        Me.Label447.AutoSize = True
        Me.Label447.Location = New System.Drawing.Point(12, 312)
        Me.Label447.Name = "Label447"
        Me.Label447.Size = New System.Drawing.Size(237, 39)
        Me.Label447.TabIndex = 39
        Me.Label447.Text = "Obs:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Se na tela 01 estiver a opção de porta embutida," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nos ítens 3 e 4 coloque" &
    " valor negativo." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TextBox311
        '
        Me.TextBox311.Location = New System.Drawing.Point(417, 50)
        Me.TextBox311.Name = "TextBox311"
        Me.TextBox311.Size = New System.Drawing.Size(100, 20)
        Me.TextBox311.TabIndex = 9
        '
        'Label403
        '
        Me.Label403.AutoSize = True
        Me.Label403.Location = New System.Drawing.Point(317, 53)
    End Sub

End Class
