Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'TextBox206
        '
        Me.TextBox206.Location = New System.Drawing.Point(217, 204)
        Me.TextBox206.Name = "TextBox206"
        Me.TextBox206.Size = New System.Drawing.Size(90, 20)
        Me.TextBox206.TabIndex = 30
        '
        'Label244
        '
        Me.Label244.AutoSize = True
        Me.Label244.Location = New System.Drawing.Point(12, 391)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(288, 13)
        Me.Label244.TabIndex = 29
        Me.Label244.Text = "Ajustes válidos para as medidas principais iniciais do projeto"
        '
        'Label237
        '
        Me.Label237.AutoSize = True
        Me.Label237.Location = New System.Drawing.Point(16, 180)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(134, 13)
        Me.Label237.TabIndex = 28
        Me.Label237.Text = "7- Profundidade dos Totais"
        '
        'TextBox199
        '
        Me.TextBox199.Location = New System.Drawing.Point(217, 177)
        Me.TextBox199.Name = "TextBox199"
        Me.TextBox199.Size = New System.Drawing.Size(90, 20)
        Me.TextBox199.TabIndex = 27
        '
        'Label231
        '
        Me.Label231.AutoSize = True
        Me.Label231.Location = New System.Drawing.Point(16, 153)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(155, 13)
        Me.Label231.TabIndex = 26
        Me.Label231.Text = "6- Profundidade dos Superiores"
        '
        'TextBox193
        '
        Me.TextBox193.Location = New System.Drawing.Point(217, 150)
        Me.TextBox193.Name = "TextBox193"
        Me.TextBox193.Size = New System.Drawing.Size(90, 20)
        Me.TextBox193.TabIndex = 25
        '
        'Label232
        '
        Me.Label232.AutoSize = True
        Me.Label232.Location = New System.Drawing.Point(16, 124)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(148, 13)
        Me.Label232.TabIndex = 24
        Me.Label232.Text = "5- Profundidade dos Inferiores"
        '
        'TextBox194
        '
        Me.TextBox194.Location = New System.Drawing.Point(217, 121)
        Me.TextBox194.Name = "TextBox194"
        Me.TextBox194.Size = New System.Drawing.Size(90, 20)
        Me.TextBox194.TabIndex = 23
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.Location = New System.Drawing.Point(16, 98)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(169, 13)
        Me.Label233.TabIndex = 22
        Me.Label233.Text = "4- Distância do piso até o Superior"
        '
        'TextBox195
        '
        Me.TextBox195.Location = New System.Drawing.Point(217, 95)
        Me.TextBox195.Name = "TextBox195"
        Me.TextBox195.Size = New System.Drawing.Size(90, 20)
        Me.TextBox195.TabIndex = 21
        '
        'Label234
        '
        Me.Label234.AutoSize = True
        Me.Label234.Location = New System.Drawing.Point(16, 70)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(119, 13)
        Me.Label234.TabIndex = 20
        Me.Label234.Text = "3- Altura dos Superiores"
        '
        'TextBox196
        '
        Me.TextBox196.Location = New System.Drawing.Point(217, 67)
        Me.TextBox196.Name = "TextBox196"
        Me.TextBox196.Size = New System.Drawing.Size(90, 20)
        Me.TextBox196.TabIndex = 19
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.Location = New System.Drawing.Point(16, 44)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(112, 13)
        Me.Label235.TabIndex = 18
        Me.Label235.Text = "2- Altura dos Inferiores"
        '
        'TextBox197
        '
        Me.TextBox197.Location = New System.Drawing.Point(217, 41)
        Me.TextBox197.Name = "TextBox197"
        Me.TextBox197.Size = New System.Drawing.Size(90, 20)
        Me.TextBox197.TabIndex = 17
        '
        'Label236
        '
        Me.Label236.AutoSize = True
        Me.Label236.Location = New System.Drawing.Point(16, 18)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(102, 13)
        Me.Label236.TabIndex = 16
        Me.Label236.Text = "1- Altura do Rodapé"
        '
        'TextBox198
        '
        Me.TextBox198.Location = New System.Drawing.Point(217, 15)
        Me.TextBox198.Name = "TextBox198"
        Me.TextBox198.Size = New System.Drawing.Size(90, 20)
        Me.TextBox198.TabIndex = 15
        '
        'geintegav
        '
        Me.geintegav.Controls.Add(Me.TextBox342)
        Me.geintegav.Controls.Add(Me.TextBox343)
        Me.geintegav.Controls.Add(Me.TextBox344)
        Me.geintegav.Controls.Add(Me.TextBox345)
        Me.geintegav.Controls.Add(Me.Button63)
        Me.geintegav.Controls.Add(Me.Button64)
        Me.geintegav.Controls.Add(Me.Label430)
        Me.geintegav.Controls.Add(Me.Label431)
        Me.geintegav.Controls.Add(Me.Label432)
        Me.geintegav.Controls.Add(Me.Label433)
        Me.geintegav.Controls.Add(Me.Label304)
        Me.geintegav.Controls.Add(Me.Label345)
        Me.geintegav.Controls.Add(Me.Label306)
        Me.geintegav.Controls.Add(Me.Label305)
        Me.geintegav.Controls.Add(Me.Label307)
        Me.geintegav.Controls.Add(Me.TextBox254)
        Me.geintegav.Controls.Add(Me.TextBox255)
        Me.geintegav.Controls.Add(Me.GroupBox33)
        Me.geintegav.Controls.Add(Me.GroupBox28)
        Me.geintegav.Controls.Add(Me.Button21)
        Me.geintegav.Controls.Add(Me.Label214)
        Me.geintegav.Location = New System.Drawing.Point(4, 22)
        Me.geintegav.Name = "geintegav"
        Me.geintegav.Size = New System.Drawing.Size(661, 415)
        Me.geintegav.TabIndex = 4
        Me.geintegav.Text = "34 Internos das Gavetas"
        Me.geintegav.UseVisualStyleBackColor = True
        '
        'TextBox342
        '
        Me.TextBox342.Location = New System.Drawing.Point(501, 323)
        Me.TextBox342.Name = "TextBox342"
        Me.TextBox342.Size = New System.Drawing.Size(100, 20)
        Me.TextBox342.TabIndex = 24
        '
        'TextBox343
        '
        Me.TextBox343.Location = New System.Drawing.Point(501, 297)
        Me.TextBox343.Name = "TextBox343"
        Me.TextBox343.Size = New System.Drawing.Size(100, 20)
        Me.TextBox343.TabIndex = 23
        '
        'TextBox344
        '
        Me.TextBox344.Location = New System.Drawing.Point(501, 271)
        Me.TextBox344.Name = "TextBox344"
        Me.TextBox344.Size = New System.Drawing.Size(100, 20)
        Me.TextBox344.TabIndex = 22
        '
        'TextBox345
        '
        Me.TextBox345.Location = New System.Drawing.Point(501, 245)
        Me.TextBox345.Name = "TextBox345"
        Me.TextBox345.Size = New System.Drawing.Size(100, 20)
        Me.TextBox345.TabIndex = 21
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(385, 349)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(185, 28)
        Me.Button63.TabIndex = 25
        Me.Button63.Text = "25- Material 44 da gaveta"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(385, 383)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(185, 28)
        Me.Button64.TabIndex = 26
        Me.Button64.Text = "26- Material 45 fundo da gaveta"
        Me.Button64.UseVisualStyleBackColor = True
        '
        'Label430
        '
        Me.Label430.AutoSize = True
        Me.Label430.Location = New System.Drawing.Point(323, 300)
        Me.Label430.Name = "Label430"
        Me.Label430.Size = New System.Drawing.Size(110, 13)
        Me.Label430.TabIndex = 76
        Me.Label430.Text = "23- Código da traseira"
        '
        'Label431
        '
        Me.Label431.AutoSize = True
        Me.Label431.Location = New System.Drawing.Point(323, 326)
        Me.Label431.Name = "Label431"
        Me.Label431.Size = New System.Drawing.Size(103, 13)
        Me.Label431.TabIndex = 75
        Me.Label431.Text = "24- Código do fundo"
        '
        'Label432
        '
        Me.Label432.AutoSize = True
        Me.Label432.Location = New System.Drawing.Point(322, 274)
        Me.Label432.Name = "Label432"
        Me.Label432.Size = New System.Drawing.Size(136, 13)
        Me.Label432.TabIndex = 74
        Me.Label432.Text = "22- Código da contra frente"
        '
        'Label433
        '
        Me.Label433.AutoSize = True
        Me.Label433.Location = New System.Drawing.Point(322, 248)
        Me.Label433.Name = "Label433"
        Me.Label433.Size = New System.Drawing.Size(104, 13)
        Me.Label433.TabIndex = 73
        Me.Label433.Text = "21- Código da lateral"
        '
        'Label304
        '
        Me.Label304.AutoSize = True
        Me.Label304.Location = New System.Drawing.Point(12, 373)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(221, 13)
        Me.Label304.TabIndex = 62
        Me.Label304.Text = "Defina no ítem 10 a altura seguindo a gaveta"
        '
        'Label345
        '
        Me.Label345.AutoSize = True
        Me.Label345.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label345.Location = New System.Drawing.Point(575, 386)
        Me.Label345.Name = "Label345"
        Me.Label345.Size = New System.Drawing.Size(68, 20)
        Me.Label345.TabIndex = 61
        Me.Label345.Text = "Tela 34"
        '
        'Label306
        '
        Me.Label306.AutoSize = True
        Me.Label306.Location = New System.Drawing.Point(24, 325)
        Me.Label306.Name = "Label306"
        Me.Label306.Size = New System.Drawing.Size(170, 13)
        Me.Label306.TabIndex = 60
        Me.Label306.Text = "20- Espessura do fundo da gaveta"
        '
        'Label305
        '
        Me.Label305.AutoSize = True
        Me.Label305.Location = New System.Drawing.Point(12, 358)
        Me.Label305.Name = "Label305"
        Me.Label305.Size = New System.Drawing.Size(235, 13)
        Me.Label305.TabIndex = 61
        Me.Label305.Text = "Defina nos ítens 5,6,7,8 e 9 a altura pré definida"
        '
        'Label307
        '
        Me.Label307.AutoSize = True
        Me.Label307.Location = New System.Drawing.Point(23, 298)
        Me.Label307.Name = "Label307"
        Me.Label307.Size = New System.Drawing.Size(178, 13)
        Me.Label307.TabIndex = 59
        Me.Label307.Text = "19 - Espessura do interno da gaveta"
        '
        'TextBox254
        '
        Me.TextBox254.Location = New System.Drawing.Point(208, 322)
        Me.TextBox254.Name = "TextBox254"
        Me.TextBox254.Size = New System.Drawing.Size(70, 20)
        Me.TextBox254.TabIndex = 20
        '
        'TextBox255
        '
        Me.TextBox255.Location = New System.Drawing.Point(207, 295)
        Me.TextBox255.Name = "TextBox255"
        Me.TextBox255.Size = New System.Drawing.Size(70, 20)
        Me.TextBox255.TabIndex = 19
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.Label311)
        Me.GroupBox33.Controls.Add(Me.TextBox259)
        Me.GroupBox33.Controls.Add(Me.Label310)
        Me.GroupBox33.Controls.Add(Me.TextBox258)
        Me.GroupBox33.Controls.Add(Me.Label298)
        Me.GroupBox33.Controls.Add(Me.Label299)
        Me.GroupBox33.Controls.Add(Me.TextBox248)
        Me.GroupBox33.Controls.Add(Me.TextBox249)
        Me.GroupBox33.Controls.Add(Me.Label300)
        Me.GroupBox33.Controls.Add(Me.Label301)
        Me.GroupBox33.Controls.Add(Me.Label302)
        Me.GroupBox33.Controls.Add(Me.TextBox250)
        Me.GroupBox33.Controls.Add(Me.TextBox251)
        Me.GroupBox33.Controls.Add(Me.Label303)
        Me.GroupBox33.Controls.Add(Me.TextBox252)
        Me.GroupBox33.Controls.Add(Me.TextBox253)
        Me.GroupBox33.Location = New System.Drawing.Point(317, 6)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(297, 232)
        Me.GroupBox33.TabIndex = 56
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "Contra Frente, Traseira e Fundo"
        '
        'Label311
        '
        Me.Label311.AutoSize = True
        Me.Label311.Location = New System.Drawing.Point(3, 208)
        Me.Label311.Name = "Label311"
        Me.Label311.Size = New System.Drawing.Size(145, 13)
        Me.Label311.TabIndex = 47
        Me.Label311.Text = "18- Ajuste Abaixo da Traseira"
        '
        'TextBox259
        '
        Me.TextBox259.Location = New System.Drawing.Point(214, 205)
        Me.TextBox259.Name = "TextBox259"
        Me.TextBox259.Size = New System.Drawing.Size(70, 20)
        Me.TextBox259.TabIndex = 18
        '
        'Label310
        '
        Me.Label310.AutoSize = True
        Me.Label310.Location = New System.Drawing.Point(4, 181)
        Me.Label310.Name = "Label310"
        Me.Label310.Size = New System.Drawing.Size(170, 13)
        Me.Label310.TabIndex = 45
        Me.Label310.Text = "17- Ajuste abaixo da Contra Frente"
        '
        'TextBox258
        '
        Me.TextBox258.Location = New System.Drawing.Point(214, 178)
        Me.TextBox258.Name = "TextBox258"
        Me.TextBox258.Size = New System.Drawing.Size(70, 20)
        Me.TextBox258.TabIndex = 17
        '
        'Label298
        '
        Me.Label298.AutoSize = True
        Me.Label298.Location = New System.Drawing.Point(3, 28)
        Me.Label298.Name = "Label298"
        Me.Label298.Size = New System.Drawing.Size(165, 13)
        Me.Label298.TabIndex = 26
        Me.Label298.Text = "11- Ajuste altura da Contra Frente"
        '
        'Label299
        '
        Me.Label299.AutoSize = True
        Me.Label299.Location = New System.Drawing.Point(5, 50)
        Me.Label299.Name = "Label299"
        Me.Label299.Size = New System.Drawing.Size(150, 13)
        Me.Label299.TabIndex = 37
        Me.Label299.Text = "12- Ajuste na altura da traseira"
        '
        'TextBox248
        '
        Me.TextBox248.Location = New System.Drawing.Point(214, 99)
        Me.TextBox248.Name = "TextBox248"
        Me.TextBox248.Size = New System.Drawing.Size(70, 20)
        Me.TextBox248.TabIndex = 14
        '
        'TextBox249
        '
        Me.TextBox249.Location = New System.Drawing.Point(214, 73)
        Me.TextBox249.Name = "TextBox249"
        Me.TextBox249.Size = New System.Drawing.Size(70, 20)
        Me.TextBox249.TabIndex = 13
        '
        'Label300
        '
        Me.Label300.AutoSize = True
        Me.Label300.Location = New System.Drawing.Point(3, 102)
        Me.Label300.Name = "Label300"
        Me.Label300.Size = New System.Drawing.Size(152, 13)
        Me.Label300.TabIndex = 38
        Me.Label300.Text = "14- Ajuste na largura do Fundo"
        '
        'Label301
        '
        Me.Label301.AutoSize = True
        Me.Label301.Location = New System.Drawing.Point(3, 76)
        Me.Label301.Name = "Label301"
        Me.Label301.Size = New System.Drawing.Size(165, 13)
        Me.Label301.TabIndex = 43
        Me.Label301.Text = "13- Ajuste na posição da Traseira"
        '
        'Label302
        '
        Me.Label302.AutoSize = True
        Me.Label302.Location = New System.Drawing.Point(3, 128)
        Me.Label302.Name = "Label302"
        Me.Label302.Size = New System.Drawing.Size(179, 13)
        Me.Label302.TabIndex = 39
        Me.Label302.Text = "15- Ajuste na profundidade do fundo"
        '
        'TextBox250
        '
        Me.TextBox250.Location = New System.Drawing.Point(214, 23)
        Me.TextBox250.Name = "TextBox250"
        Me.TextBox250.Size = New System.Drawing.Size(70, 20)
        Me.TextBox250.TabIndex = 11
        '
        'TextBox251
        '
        Me.TextBox251.Location = New System.Drawing.Point(214, 125)
        Me.TextBox251.Name = "TextBox251"
        Me.TextBox251.Size = New System.Drawing.Size(70, 20)
        Me.TextBox251.TabIndex = 15
        '
        'Label303
        '
        Me.Label303.AutoSize = True
        Me.Label303.Location = New System.Drawing.Point(3, 154)
        Me.Label303.Name = "Label303"
        Me.Label303.Size = New System.Drawing.Size(157, 13)
        Me.Label303.TabIndex = 42
        Me.Label303.Text = "16- Ajuste na posição do Fundo"
        '
        'TextBox252
        '
        Me.TextBox252.Location = New System.Drawing.Point(214, 47)
        Me.TextBox252.Name = "TextBox252"
        Me.TextBox252.Size = New System.Drawing.Size(70, 20)
        Me.TextBox252.TabIndex = 12
        '
        'TextBox253
        '
        Me.TextBox253.Location = New System.Drawing.Point(214, 151)
        Me.TextBox253.Name = "TextBox253"
        Me.TextBox253.Size = New System.Drawing.Size(70, 20)
        Me.TextBox253.TabIndex = 16
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.Label272)
        Me.GroupBox28.Controls.Add(Me.Label273)
        Me.GroupBox28.Controls.Add(Me.Label274)
        Me.GroupBox28.Controls.Add(Me.Label275)
        Me.GroupBox28.Controls.Add(Me.TextBox346)
        Me.GroupBox28.Controls.Add(Me.TextBox347)
        Me.GroupBox28.Controls.Add(Me.TextBox348)
        Me.GroupBox28.Controls.Add(Me.TextBox349)
        Me.GroupBox28.Controls.Add(Me.Label276)
        Me.GroupBox28.Controls.Add(Me.Label437)
        Me.GroupBox28.Controls.Add(Me.Label438)
        Me.GroupBox28.Controls.Add(Me.Label439)
        Me.GroupBox28.Controls.Add(Me.Label440)
        Me.GroupBox28.Controls.Add(Me.Label271)
        Me.GroupBox28.Controls.Add(Me.TextBox224)
        Me.GroupBox28.Controls.Add(Me.TextBox225)
        Me.GroupBox28.Controls.Add(Me.TextBox226)
        Me.GroupBox28.Controls.Add(Me.TextBox227)
        Me.GroupBox28.Controls.Add(Me.RadioButton57)
        Me.GroupBox28.Controls.Add(Me.RadioButton58)
        Me.GroupBox28.Controls.Add(Me.TextBox228)
        Me.GroupBox28.Controls.Add(Me.TextBox229)
        Me.GroupBox28.Controls.Add(Me.Label277)
        Me.GroupBox28.Controls.Add(Me.TextBox230)
        Me.GroupBox28.Controls.Add(Me.Label278)
        Me.GroupBox28.Controls.Add(Me.TextBox231)
        Me.GroupBox28.Location = New System.Drawing.Point(15, 7)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(279, 279)
        Me.GroupBox28.TabIndex = 55
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "Lateral da Gaveta"
        '
        'Label272
        '
        Me.Label272.AutoSize = True
        Me.Label272.Location = New System.Drawing.Point(154, 195)
        Me.Label272.Name = "Label272"
        Me.Label272.Size = New System.Drawing.Size(48, 13)
        Me.Label272.TabIndex = 66
        Me.Label272.Text = "Lat. com"
        '
        'Label273
        '
        Me.Label273.AutoSize = True
        Me.Label273.Location = New System.Drawing.Point(154, 170)
        Me.Label273.Name = "Label273"
        Me.Label273.Size = New System.Drawing.Size(48, 13)
        Me.Label273.TabIndex = 65
        Me.Label273.Text = "Lat. com"
        '
        'Label274
        '
        Me.Label274.AutoSize = True
        Me.Label274.Location = New System.Drawing.Point(154, 144)
        Me.Label274.Name = "Label274"
        Me.Label274.Size = New System.Drawing.Size(48, 13)
        Me.Label274.TabIndex = 64
        Me.Label274.Text = "Lat. com"
        '
        'Label275
        '
        Me.Label275.AutoSize = True
        Me.Label275.Location = New System.Drawing.Point(154, 117)
        Me.Label275.Name = "Label275"
        Me.Label275.Size = New System.Drawing.Size(48, 13)
        Me.Label275.TabIndex = 63
        Me.Label275.Text = "Lat. com"
        '
        'TextBox346
        '
        Me.TextBox346.Location = New System.Drawing.Point(91, 193)
        Me.TextBox346.Name = "TextBox346"
        Me.TextBox346.Size = New System.Drawing.Size(57, 20)
        Me.TextBox346.TabIndex = 62
        '
        'TextBox347
        '
        Me.TextBox347.Location = New System.Drawing.Point(91, 167)
        Me.TextBox347.Name = "TextBox347"
        Me.TextBox347.Size = New System.Drawing.Size(57, 20)
        Me.TextBox347.TabIndex = 61
        '
        'TextBox348
        '
        Me.TextBox348.Location = New System.Drawing.Point(91, 141)
        Me.TextBox348.Name = "TextBox348"
        Me.TextBox348.Size = New System.Drawing.Size(57, 20)
        Me.TextBox348.TabIndex = 60
        '
        'TextBox349
        '
        Me.TextBox349.Location = New System.Drawing.Point(91, 114)
        Me.TextBox349.Name = "TextBox349"
        Me.TextBox349.Size = New System.Drawing.Size(57, 20)
        Me.TextBox349.TabIndex = 59
        '
        'Label276
        '
        Me.Label276.AutoSize = True
        Me.Label276.Location = New System.Drawing.Point(8, 221)
        Me.Label276.Name = "Label276"
        Me.Label276.Size = New System.Drawing.Size(98, 13)
        Me.Label276.TabIndex = 58
        Me.Label276.Text = "9- Gavetas maiores"
        '
        'Label437
        '
        Me.Label437.AutoSize = True
        Me.Label437.Location = New System.Drawing.Point(8, 195)
        Me.Label437.Name = "Label437"
        Me.Label437.Size = New System.Drawing.Size(75, 13)
        Me.Label437.TabIndex = 57
        Me.Label437.Text = "8- Gaveta até:"
        '
        'Label438
        '
        Me.Label438.AutoSize = True
        Me.Label438.Location = New System.Drawing.Point(8, 169)
        Me.Label438.Name = "Label438"
        Me.Label438.Size = New System.Drawing.Size(75, 13)
        Me.Label438.TabIndex = 56
        Me.Label438.Text = "7- Gaveta até:"
        '
        'Label439
        '
        Me.Label439.AutoSize = True
        Me.Label439.Location = New System.Drawing.Point(8, 143)
        Me.Label439.Name = "Label439"
        Me.Label439.Size = New System.Drawing.Size(75, 13)
        Me.Label439.TabIndex = 55
        Me.Label439.Text = "6- Gaveta até:"
        '
        'Label440
        '
        Me.Label440.AutoSize = True
        Me.Label440.Location = New System.Drawing.Point(8, 117)
        Me.Label440.Name = "Label440"
        Me.Label440.Size = New System.Drawing.Size(75, 13)
        Me.Label440.TabIndex = 54
        Me.Label440.Text = "5- Gaveta até:"
        '
        'Label271
        '
        Me.Label271.AutoSize = True
        Me.Label271.Location = New System.Drawing.Point(6, 250)
        Me.Label271.Name = "Label271"
        Me.Label271.Size = New System.Drawing.Size(157, 13)
        Me.Label271.TabIndex = 45
        Me.Label271.Text = "10- Ajustar pela altura da Frente"
        '
        'TextBox224
        '
        Me.TextBox224.Location = New System.Drawing.Point(192, 247)
        Me.TextBox224.Name = "TextBox224"
        Me.TextBox224.Size = New System.Drawing.Size(70, 20)
        Me.TextBox224.TabIndex = 10
        '
        'TextBox225
        '
        Me.TextBox225.Location = New System.Drawing.Point(205, 218)
        Me.TextBox225.Name = "TextBox225"
        Me.TextBox225.Size = New System.Drawing.Size(58, 20)
        Me.TextBox225.TabIndex = 9
        '
        'TextBox226
        '
        Me.TextBox226.Location = New System.Drawing.Point(205, 192)
        Me.TextBox226.Name = "TextBox226"
        Me.TextBox226.Size = New System.Drawing.Size(58, 20)
        Me.TextBox226.TabIndex = 8
        '
        'TextBox227
        '
        Me.TextBox227.Location = New System.Drawing.Point(205, 166)
        Me.TextBox227.Name = "TextBox227"
        Me.TextBox227.Size = New System.Drawing.Size(57, 20)
        Me.TextBox227.TabIndex = 7
        '
        'RadioButton57
        '
        Me.RadioButton57.AutoSize = True
        Me.RadioButton57.Location = New System.Drawing.Point(9, 69)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton57.TabIndex = 3
        Me.RadioButton57.TabStop = True
        Me.RadioButton57.Text = "3- Altura pré definida"
        Me.RadioButton57.UseVisualStyleBackColor = True
        '
        'RadioButton58
        '
        Me.RadioButton58.AutoSize = True
        Me.RadioButton58.Location = New System.Drawing.Point(9, 92)
        Me.RadioButton58.Name = "RadioButton58"
        Me.RadioButton58.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton58.TabIndex = 4
        Me.RadioButton58.TabStop = True
        Me.RadioButton58.Text = "4- Altura seguir Gaveta*"
        Me.RadioButton58.UseVisualStyleBackColor = True
        '
        'TextBox228
        '
        Me.TextBox228.Location = New System.Drawing.Point(205, 140)
        Me.TextBox228.Name = "TextBox228"
        Me.TextBox228.Size = New System.Drawing.Size(57, 20)
        Me.TextBox228.TabIndex = 6
        '
        'TextBox229
        '
        Me.TextBox229.Location = New System.Drawing.Point(205, 114)
        Me.TextBox229.Name = "TextBox229"
        Me.TextBox229.Size = New System.Drawing.Size(57, 20)
        Me.TextBox229.TabIndex = 5
        '
        'Label277
        '
        Me.Label277.AutoSize = True
        Me.Label277.Location = New System.Drawing.Point(6, 46)
        Me.Label277.Name = "Label277"
        Me.Label277.Size = New System.Drawing.Size(122, 13)
        Me.Label277.TabIndex = 31
        Me.Label277.Text = "2- Ajuste posição abaixo"
        '
        'TextBox230
        '
        Me.TextBox230.Location = New System.Drawing.Point(192, 15)
        Me.TextBox230.Name = "TextBox230"
        Me.TextBox230.Size = New System.Drawing.Size(70, 20)
        Me.TextBox230.TabIndex = 1
        '
        'Label278
        '
        Me.Label278.AutoSize = True
        Me.Label278.Location = New System.Drawing.Point(6, 18)
        Me.Label278.Name = "Label278"
        Me.Label278.Size = New System.Drawing.Size(119, 13)
        Me.Label278.TabIndex = 30
        Me.Label278.Text = "1- Ajuste posição lateral"
        '
        'TextBox231
        '
        Me.TextBox231.Location = New System.Drawing.Point(192, 46)
        Me.TextBox231.Name = "TextBox231"
        Me.TextBox231.Size = New System.Drawing.Size(70, 20)
        Me.TextBox231.TabIndex = 2
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(283, 349)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(96, 62)
        Me.Button21.TabIndex = 27
        Me.Button21.Text = "Importar valores dos Totais"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Label214
        '
        Me.Label214.AutoSize = True
        Me.Label214.Location = New System.Drawing.Point(12, 391)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(265, 13)
        Me.Label214.TabIndex = 54
        Me.Label214.Text = "Ajustes válidos somente para as gavetas dos Inferiores"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox35)
        Me.TabPage1.Controls.Add(Me.GroupBox34)
        Me.TabPage1.Controls.Add(Me.Label349)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(661, 415)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Text = "35 Ajustes Diversos"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.Label444)
        Me.GroupBox35.Controls.Add(Me.TextBox353)
        Me.GroupBox35.Controls.Add(Me.Label443)
        Me.GroupBox35.Controls.Add(Me.TextBox352)
        Me.GroupBox35.Controls.Add(Me.Label442)
        Me.GroupBox35.Controls.Add(Me.TextBox351)
        Me.GroupBox35.Controls.Add(Me.Label441)
        Me.GroupBox35.Controls.Add(Me.TextBox350)
        Me.GroupBox35.Location = New System.Drawing.Point(322, 9)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(333, 118)
        Me.GroupBox35.TabIndex = 64
        Me.GroupBox35.TabStop = False
        Me.GroupBox35.Text = "Cantos Retos"
        '
        'Label444
        '
        Me.Label444.AutoSize = True
        Me.Label444.Location = New System.Drawing.Point(6, 95)
        Me.Label444.Name = "Label444"
        Me.Label444.Size = New System.Drawing.Size(132, 13)
        Me.Label444.TabIndex = 36
        Me.Label444.Text = "12 - Fechamento do canto"
        '
        'TextBox353
        '
        Me.TextBox353.Location = New System.Drawing.Point(257, 92)
        Me.TextBox353.Name = "TextBox353"
        Me.TextBox353.Size = New System.Drawing.Size(70, 20)
        Me.TextBox353.TabIndex = 35
        '
        'Label443
        '
        Me.Label443.AutoSize = True
        Me.Label443.Location = New System.Drawing.Point(6, 72)
        Me.Label443.Name = "Label443"
        Me.Label443.Size = New System.Drawing.Size(116, 13)
        Me.Label443.TabIndex = 34
        Me.Label443.Text = "11- Montante estrutural"
        '
        'TextBox352
        '
        Me.TextBox352.Location = New System.Drawing.Point(257, 69)
        Me.TextBox352.Name = "TextBox352"
        Me.TextBox352.Size = New System.Drawing.Size(70, 20)
        Me.TextBox352.TabIndex = 33
        '
        'Label442
        '
        Me.Label442.AutoSize = True
        Me.Label442.Location = New System.Drawing.Point(6, 49)
        Me.Label442.Name = "Label442"
        Me.Label442.Size = New System.Drawing.Size(122, 13)
        Me.Label442.TabIndex = 32
        Me.Label442.Text = "10 - Afastamento Lateral"
        '
        'TextBox351
        '
        Me.TextBox351.Location = New System.Drawing.Point(257, 46)
        Me.TextBox351.Name = "TextBox351"
        Me.TextBox351.Size = New System.Drawing.Size(70, 20)
        Me.TextBox351.TabIndex = 31
        '
        'Label441
        '
        Me.Label441.AutoSize = True
        Me.Label441.Location = New System.Drawing.Point(10, 26)
        Me.Label441.Name = "Label441"
        Me.Label441.Size = New System.Drawing.Size(121, 13)
        Me.Label441.TabIndex = 30
        Me.Label441.Text = "9 - Arremate Canto Reto"
        '
        'TextBox350
        '
        Me.TextBox350.Location = New System.Drawing.Point(257, 23)
        Me.TextBox350.Name = "TextBox350"
        Me.TextBox350.Size = New System.Drawing.Size(70, 20)
        Me.TextBox350.TabIndex = 29
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.Button62)
        Me.GroupBox34.Controls.Add(Me.Button61)
        Me.GroupBox34.Controls.Add(Me.TextBox341)
        Me.GroupBox34.Controls.Add(Me.Label386)
        Me.GroupBox34.Controls.Add(Me.TextBox296)
        Me.GroupBox34.Controls.Add(Me.Label354)
        Me.GroupBox34.Controls.Add(Me.Label385)
        Me.GroupBox34.Controls.Add(Me.TextBox265)
        Me.GroupBox34.Controls.Add(Me.Label353)
        Me.GroupBox34.Controls.Add(Me.TextBox264)
        Me.GroupBox34.Controls.Add(Me.Label352)
        Me.GroupBox34.Controls.Add(Me.TextBox263)
        Me.GroupBox34.Controls.Add(Me.Label351)
        Me.GroupBox34.Controls.Add(Me.TextBox262)
        Me.GroupBox34.Controls.Add(Me.Label350)
        Me.GroupBox34.Controls.Add(Me.Label348)
        Me.GroupBox34.Controls.Add(Me.TextBox261)
        Me.GroupBox34.Location = New System.Drawing.Point(11, 9)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(305, 270)
        Me.GroupBox34.TabIndex = 63
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "Tamburato"
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(155, 202)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(140, 28)
        Me.Button62.TabIndex = 69
        Me.Button62.Text = "8- Material 47 - Ench."
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(9, 202)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(140, 28)
        Me.Button61.TabIndex = 68
        Me.Button61.Text = "7- Material 46 - Chapa"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'TextBox341
        '
        Me.TextBox341.Location = New System.Drawing.Point(192, 176)
        Me.TextBox341.Name = "TextBox341"
        Me.TextBox341.Size = New System.Drawing.Size(101, 20)
        Me.TextBox341.TabIndex = 67
        '
        'Label386
        '
        Me.Label386.AutoSize = True
        Me.Label386.Location = New System.Drawing.Point(6, 179)
        Me.Label386.Name = "Label386"
        Me.Label386.Size = New System.Drawing.Size(111, 13)
        Me.Label386.TabIndex = 66
        Me.Label386.Text = "6- Código Enchimento"
        '
        'TextBox296
        '
        Me.TextBox296.Location = New System.Drawing.Point(192, 151)
        Me.TextBox296.Name = "TextBox296"
        Me.TextBox296.Size = New System.Drawing.Size(101, 20)
        Me.TextBox296.TabIndex = 65
        '
        'Label354
        '
        Me.Label354.AutoSize = True
        Me.Label354.Location = New System.Drawing.Point(6, 126)
        Me.Label354.Name = "Label354"
        Me.Label354.Size = New System.Drawing.Size(198, 13)
        Me.Label354.TabIndex = 37
        Me.Label354.Text = "4- Ajuste para acabamento - esquadrejar"
        '
        'Label385
        '
        Me.Label385.AutoSize = True
        Me.Label385.Location = New System.Drawing.Point(6, 154)
        Me.Label385.Name = "Label385"
        Me.Label385.Size = New System.Drawing.Size(86, 13)
        Me.Label385.TabIndex = 64
        Me.Label385.Text = "5- Código Chapa"
        '
        'TextBox265
        '
        Me.TextBox265.Location = New System.Drawing.Point(223, 123)
        Me.TextBox265.Name = "TextBox265"
        Me.TextBox265.Size = New System.Drawing.Size(70, 20)
        Me.TextBox265.TabIndex = 36
        '
        'Label353
        '
        Me.Label353.AutoSize = True
        Me.Label353.Location = New System.Drawing.Point(6, 101)
        Me.Label353.Name = "Label353"
        Me.Label353.Size = New System.Drawing.Size(185, 13)
        Me.Label353.TabIndex = 35
        Me.Label353.Text = "3- Distância Máxima dos enchimentos"
        '
        'TextBox264
        '
        Me.TextBox264.Location = New System.Drawing.Point(223, 98)
        Me.TextBox264.Name = "TextBox264"
        Me.TextBox264.Size = New System.Drawing.Size(70, 20)
        Me.TextBox264.TabIndex = 34
        '
        'Label352
        '
        Me.Label352.AutoSize = True
        Me.Label352.Location = New System.Drawing.Point(6, 75)
        Me.Label352.Name = "Label352"
        Me.Label352.Size = New System.Drawing.Size(128, 13)
        Me.Label352.TabIndex = 33
        Me.Label352.Text = "3- Largura do enchimento"
        '
        'TextBox263
        '
        Me.TextBox263.Location = New System.Drawing.Point(223, 72)
        Me.TextBox263.Name = "TextBox263"
        Me.TextBox263.Size = New System.Drawing.Size(70, 20)
        Me.TextBox263.TabIndex = 32
        '
        'Label351
        '
        Me.Label351.AutoSize = True
        Me.Label351.Location = New System.Drawing.Point(6, 49)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(139, 13)
        Me.Label351.TabIndex = 31
        Me.Label351.Text = "2- Espessura chapa externa"
        '
        'TextBox262
        '
        Me.TextBox262.Location = New System.Drawing.Point(223, 46)
        Me.TextBox262.Name = "TextBox262"
        Me.TextBox262.Size = New System.Drawing.Size(70, 20)
        Me.TextBox262.TabIndex = 30
        '
        'Label350
        '
        Me.Label350.AutoSize = True
        Me.Label350.Location = New System.Drawing.Point(6, 240)
        Me.Label350.Name = "Label350"
        Me.Label350.Size = New System.Drawing.Size(287, 13)
        Me.Label350.TabIndex = 29
        Me.Label350.Text = "Estes ajustes são válidos para o Rack, tampos e prateleiras"
        '
        'Label348
        '
        Me.Label348.AutoSize = True
        Me.Label348.Location = New System.Drawing.Point(6, 26)
        Me.Label348.Name = "Label348"
        Me.Label348.Size = New System.Drawing.Size(91, 13)
        Me.Label348.TabIndex = 28
        Me.Label348.Text = "1- Espessura total"
        '
        'TextBox261
        '
        Me.TextBox261.Location = New System.Drawing.Point(223, 23)
        Me.TextBox261.Name = "TextBox261"
        Me.TextBox261.Size = New System.Drawing.Size(70, 20)
        Me.TextBox261.TabIndex = 27
        '
        'Label349
        '
        Me.Label349.AutoSize = True
        Me.Label349.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label349.Location = New System.Drawing.Point(575, 386)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(68, 20)
        Me.Label349.TabIndex = 62
        Me.Label349.Text = "Tela 35"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label484)
        Me.TabPage2.Controls.Add(Me.Label483)
        Me.TabPage2.Controls.Add(Me.Label482)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox10)
        Me.TabPage2.Controls.Add(Me.CodeBox10)
        Me.TabPage2.Controls.Add(Me.Label479)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox10)
        Me.TabPage2.Controls.Add(Me.Label480)
        Me.TabPage2.Controls.Add(Me.Label481)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox9)
        Me.TabPage2.Controls.Add(Me.CodeBox9)
        Me.TabPage2.Controls.Add(Me.Label476)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox9)
        Me.TabPage2.Controls.Add(Me.Label477)
        Me.TabPage2.Controls.Add(Me.Label478)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox8)
        Me.TabPage2.Controls.Add(Me.CodeBox8)
        Me.TabPage2.Controls.Add(Me.Label473)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox8)
        Me.TabPage2.Controls.Add(Me.Label474)
        Me.TabPage2.Controls.Add(Me.Label475)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox7)
        Me.TabPage2.Controls.Add(Me.CodeBox7)
        Me.TabPage2.Controls.Add(Me.Label470)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox7)
        Me.TabPage2.Controls.Add(Me.Label471)
        Me.TabPage2.Controls.Add(Me.Label472)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox6)
        Me.TabPage2.Controls.Add(Me.CodeBox6)
        Me.TabPage2.Controls.Add(Me.Label467)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox6)
        Me.TabPage2.Controls.Add(Me.Label468)
        Me.TabPage2.Controls.Add(Me.Label469)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox5)
        Me.TabPage2.Controls.Add(Me.CodeBox5)
        Me.TabPage2.Controls.Add(Me.Label458)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox5)
        Me.TabPage2.Controls.Add(Me.Label460)
        Me.TabPage2.Controls.Add(Me.Label462)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox4)
        Me.TabPage2.Controls.Add(Me.CodeBox4)
        Me.TabPage2.Controls.Add(Me.Label455)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox4)
        Me.TabPage2.Controls.Add(Me.Label456)
        Me.TabPage2.Controls.Add(Me.Label457)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox3)
        Me.TabPage2.Controls.Add(Me.CodeBox3)
        Me.TabPage2.Controls.Add(Me.Label452)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox3)
        Me.TabPage2.Controls.Add(Me.Label453)
        Me.TabPage2.Controls.Add(Me.Label454)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox2)
        Me.TabPage2.Controls.Add(Me.CodeBox2)
        Me.TabPage2.Controls.Add(Me.Label449)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox2)
        Me.TabPage2.Controls.Add(Me.Label450)
        Me.TabPage2.Controls.Add(Me.Label451)
        Me.TabPage2.Controls.Add(Me.LeftCodeBox1)
        Me.TabPage2.Controls.Add(Me.CodeBox1)
        Me.TabPage2.Controls.Add(Me.Label466)
        Me.TabPage2.Controls.Add(Me.Label465)
        Me.TabPage2.Controls.Add(Me.Label464)
        Me.TabPage2.Controls.Add(Me.Label459)
        Me.TabPage2.Controls.Add(Me.PrevCodeBox1)
        Me.TabPage2.Controls.Add(Me.Label461)
        Me.TabPage2.Controls.Add(Me.Label463)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(661, 415)
        Me.TabPage2.TabIndex = 6
        Me.TabPage2.Text = "36 Corrediças"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label484
        '
        Me.Label484.AutoSize = True
        Me.Label484.Location = New System.Drawing.Point(12, 328)
        Me.Label484.Name = "Label484"
        Me.Label484.Size = New System.Drawing.Size(414, 26)
        Me.Label484.TabIndex = 175
        Me.Label484.Text = "Ajuste na Profuncidade é quanto a corrediça é maior ou menor que a lateral da gav" & _
    "eta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label483
        '
        Me.Label483.AutoSize = True
        Me.Label483.Location = New System.Drawing.Point(12, 302)
        Me.Label483.Name = "Label483"
        Me.Label483.Size = New System.Drawing.Size(378, 13)
        Me.Label483.TabIndex = 174
        Me.Label483.Text = "Ajuste na Lateral é a distância entre a lateral da gavetal com a lateral do móvel" & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label482
        '
        Me.Label482.AutoSize = True
        Me.Label482.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label482.Location = New System.Drawing.Point(580, 384)
        Me.Label482.Name = "Label482"
        Me.Label482.Size = New System.Drawing.Size(68, 20)
        Me.Label482.TabIndex = 173
        Me.Label482.Text = "Tela 36"
        '
        'LeftCodeBox10
        '
        Me.LeftCodeBox10.Location = New System.Drawing.Point(164, 260)
        Me.LeftCodeBox10.Name = "LeftCodeBox10"
        Me.LeftCodeBox10.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox10.TabIndex = 168
        '
        'CodeBox10
        '
        Me.CodeBox10.Location = New System.Drawing.Point(37, 260)
        Me.CodeBox10.Name = "CodeBox10"
        Me.CodeBox10.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox10.TabIndex = 167
        '
        'Label479
        '
        Me.Label479.AutoSize = True
        Me.Label479.Location = New System.Drawing.Point(247, 263)
        Me.Label479.Name = "Label479"
        Me.Label479.Size = New System.Drawing.Size(29, 13)
        Me.Label479.TabIndex = 172
        Me.Label479.Text = "10P-"
        '
        'PrevCodeBox10
        '
        Me.PrevCodeBox10.Location = New System.Drawing.Point(276, 260)
        Me.PrevCodeBox10.Name = "PrevCodeBox10"
        Me.PrevCodeBox10.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox10.TabIndex = 169
        '
        'Label480
        '
        Me.Label480.AutoSize = True
        Me.Label480.Location = New System.Drawing.Point(138, 263)
        Me.Label480.Name = "Label480"
        Me.Label480.Size = New System.Drawing.Size(28, 13)
        Me.Label480.TabIndex = 171
        Me.Label480.Text = "10L-"
        '
        'Label481
        '
        Me.Label481.AutoSize = True
        Me.Label481.Location = New System.Drawing.Point(12, 263)
        Me.Label481.Name = "Label481"
        Me.Label481.Size = New System.Drawing.Size(22, 13)
        Me.Label481.TabIndex = 170
        Me.Label481.Text = "10-"
        '
        'LeftCodeBox9
        '
        Me.LeftCodeBox9.Location = New System.Drawing.Point(164, 234)
        Me.LeftCodeBox9.Name = "LeftCodeBox9"
        Me.LeftCodeBox9.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox9.TabIndex = 162
        '
        'CodeBox9
        '
        Me.CodeBox9.Location = New System.Drawing.Point(37, 234)
        Me.CodeBox9.Name = "CodeBox9"
        Me.CodeBox9.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox9.TabIndex = 161
        '
        'Label476
        '
        Me.Label476.AutoSize = True
        Me.Label476.Location = New System.Drawing.Point(247, 237)
        Me.Label476.Name = "Label476"
        Me.Label476.Size = New System.Drawing.Size(23, 13)
        Me.Label476.TabIndex = 166
        Me.Label476.Text = "9P-"
        '
        'PrevCodeBox9
        '
        Me.PrevCodeBox9.Location = New System.Drawing.Point(276, 234)
        Me.PrevCodeBox9.Name = "PrevCodeBox9"
        Me.PrevCodeBox9.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox9.TabIndex = 163
        '
        'Label477
        '
        Me.Label477.AutoSize = True
        Me.Label477.Location = New System.Drawing.Point(138, 237)
        Me.Label477.Name = "Label477"
        Me.Label477.Size = New System.Drawing.Size(22, 13)
        Me.Label477.TabIndex = 165
        Me.Label477.Text = "9L-"
        '
        'Label478
        '
        Me.Label478.AutoSize = True
        Me.Label478.Location = New System.Drawing.Point(12, 237)
        Me.Label478.Name = "Label478"
        Me.Label478.Size = New System.Drawing.Size(16, 13)
        Me.Label478.TabIndex = 164
        Me.Label478.Text = "9-"
        '
        'LeftCodeBox8
        '
        Me.LeftCodeBox8.Location = New System.Drawing.Point(164, 208)
        Me.LeftCodeBox8.Name = "LeftCodeBox8"
        Me.LeftCodeBox8.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox8.TabIndex = 156
        '
        'CodeBox8
        '
        Me.CodeBox8.Location = New System.Drawing.Point(37, 208)
        Me.CodeBox8.Name = "CodeBox8"
        Me.CodeBox8.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox8.TabIndex = 155
        '
        'Label473
        '
        Me.Label473.AutoSize = True
        Me.Label473.Location = New System.Drawing.Point(247, 211)
        Me.Label473.Name = "Label473"
        Me.Label473.Size = New System.Drawing.Size(23, 13)
        Me.Label473.TabIndex = 160
        Me.Label473.Text = "8P-"
        '
        'PrevCodeBox8
        '
        Me.PrevCodeBox8.Location = New System.Drawing.Point(276, 208)
        Me.PrevCodeBox8.Name = "PrevCodeBox8"
        Me.PrevCodeBox8.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox8.TabIndex = 157
        '
        'Label474
        '
        Me.Label474.AutoSize = True
        Me.Label474.Location = New System.Drawing.Point(138, 211)
        Me.Label474.Name = "Label474"
        Me.Label474.Size = New System.Drawing.Size(19, 13)
        Me.Label474.TabIndex = 159
        Me.Label474.Text = "8L"
        '
        'Label475
        '
        Me.Label475.AutoSize = True
        Me.Label475.Location = New System.Drawing.Point(12, 211)
        Me.Label475.Name = "Label475"
        Me.Label475.Size = New System.Drawing.Size(16, 13)
        Me.Label475.TabIndex = 158
        Me.Label475.Text = "8-"
        '
        'LeftCodeBox7
        '
        Me.LeftCodeBox7.Location = New System.Drawing.Point(164, 183)
        Me.LeftCodeBox7.Name = "LeftCodeBox7"
        Me.LeftCodeBox7.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox7.TabIndex = 150
        '
        'CodeBox7
        '
        Me.CodeBox7.Location = New System.Drawing.Point(37, 183)
        Me.CodeBox7.Name = "CodeBox7"
        Me.CodeBox7.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox7.TabIndex = 149
        '
        'Label470
        '
        Me.Label470.AutoSize = True
        Me.Label470.Location = New System.Drawing.Point(247, 186)
        Me.Label470.Name = "Label470"
        Me.Label470.Size = New System.Drawing.Size(23, 13)
        Me.Label470.TabIndex = 154
        Me.Label470.Text = "7P-"
        '
        'PrevCodeBox7
        '
        Me.PrevCodeBox7.Location = New System.Drawing.Point(276, 183)
        Me.PrevCodeBox7.Name = "PrevCodeBox7"
        Me.PrevCodeBox7.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox7.TabIndex = 151
        '
        'Label471
        '
        Me.Label471.AutoSize = True
        Me.Label471.Location = New System.Drawing.Point(138, 186)
        Me.Label471.Name = "Label471"
        Me.Label471.Size = New System.Drawing.Size(19, 13)
        Me.Label471.TabIndex = 153
        Me.Label471.Text = "7L"
        '
        'Label472
        '
        Me.Label472.AutoSize = True
        Me.Label472.Location = New System.Drawing.Point(12, 186)
        Me.Label472.Name = "Label472"
        Me.Label472.Size = New System.Drawing.Size(16, 13)
        Me.Label472.TabIndex = 152
        Me.Label472.Text = "7-"
        '
        'LeftCodeBox6
        '
        Me.LeftCodeBox6.Location = New System.Drawing.Point(164, 157)
        Me.LeftCodeBox6.Name = "LeftCodeBox6"
        Me.LeftCodeBox6.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox6.TabIndex = 144
        '
        'CodeBox6
        '
        Me.CodeBox6.Location = New System.Drawing.Point(37, 157)
        Me.CodeBox6.Name = "CodeBox6"
        Me.CodeBox6.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox6.TabIndex = 143
        '
        'Label467
        '
        Me.Label467.AutoSize = True
        Me.Label467.Location = New System.Drawing.Point(247, 160)
        Me.Label467.Name = "Label467"
        Me.Label467.Size = New System.Drawing.Size(23, 13)
        Me.Label467.TabIndex = 148
        Me.Label467.Text = "6P-"
        '
        'PrevCodeBox6
        '
        Me.PrevCodeBox6.Location = New System.Drawing.Point(276, 157)
        Me.PrevCodeBox6.Name = "PrevCodeBox6"
        Me.PrevCodeBox6.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox6.TabIndex = 145
        '
        'Label468
        '
        Me.Label468.AutoSize = True
        Me.Label468.Location = New System.Drawing.Point(138, 160)
        Me.Label468.Name = "Label468"
        Me.Label468.Size = New System.Drawing.Size(19, 13)
        Me.Label468.TabIndex = 147
        Me.Label468.Text = "6L"
        '
        'Label469
        '
        Me.Label469.AutoSize = True
        Me.Label469.Location = New System.Drawing.Point(12, 160)
        Me.Label469.Name = "Label469"
        Me.Label469.Size = New System.Drawing.Size(16, 13)
        Me.Label469.TabIndex = 146
        Me.Label469.Text = "6-"
        '
        'LeftCodeBox5
        '
        Me.LeftCodeBox5.Location = New System.Drawing.Point(164, 131)
        Me.LeftCodeBox5.Name = "LeftCodeBox5"
        Me.LeftCodeBox5.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox5.TabIndex = 138
        '
        'CodeBox5
        '
        Me.CodeBox5.Location = New System.Drawing.Point(37, 131)
        Me.CodeBox5.Name = "CodeBox5"
        Me.CodeBox5.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox5.TabIndex = 137
        '
        'Label458
        '
        Me.Label458.AutoSize = True
        Me.Label458.Location = New System.Drawing.Point(247, 134)
        Me.Label458.Name = "Label458"
        Me.Label458.Size = New System.Drawing.Size(23, 13)
        Me.Label458.TabIndex = 142
        Me.Label458.Text = "5P-"
        '
        'PrevCodeBox5
        '
        Me.PrevCodeBox5.Location = New System.Drawing.Point(276, 131)
        Me.PrevCodeBox5.Name = "PrevCodeBox5"
        Me.PrevCodeBox5.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox5.TabIndex = 139
        '
        'Label460
        '
        Me.Label460.AutoSize = True
        Me.Label460.Location = New System.Drawing.Point(138, 134)
        Me.Label460.Name = "Label460"
        Me.Label460.Size = New System.Drawing.Size(22, 13)
        Me.Label460.TabIndex = 141
        Me.Label460.Text = "5L-"
        '
        'Label462
        '
        Me.Label462.AutoSize = True
        Me.Label462.Location = New System.Drawing.Point(12, 134)
        Me.Label462.Name = "Label462"
        Me.Label462.Size = New System.Drawing.Size(16, 13)
        Me.Label462.TabIndex = 140
        Me.Label462.Text = "5-"
        '
        'LeftCodeBox4
        '
        Me.LeftCodeBox4.Location = New System.Drawing.Point(164, 105)
        Me.LeftCodeBox4.Name = "LeftCodeBox4"
        Me.LeftCodeBox4.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox4.TabIndex = 132
        '
        'CodeBox4
        '
        Me.CodeBox4.Location = New System.Drawing.Point(37, 105)
        Me.CodeBox4.Name = "CodeBox4"
        Me.CodeBox4.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox4.TabIndex = 131
        '
        'Label455
        '
        Me.Label455.AutoSize = True
        Me.Label455.Location = New System.Drawing.Point(247, 108)
        Me.Label455.Name = "Label455"
        Me.Label455.Size = New System.Drawing.Size(23, 13)
        Me.Label455.TabIndex = 136
        Me.Label455.Text = "4P-"
        '
        'PrevCodeBox4
        '
        Me.PrevCodeBox4.Location = New System.Drawing.Point(276, 105)
        Me.PrevCodeBox4.Name = "PrevCodeBox4"
        Me.PrevCodeBox4.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox4.TabIndex = 133
        '
        'Label456
        '
        Me.Label456.AutoSize = True
        Me.Label456.Location = New System.Drawing.Point(138, 108)
        Me.Label456.Name = "Label456"
        Me.Label456.Size = New System.Drawing.Size(22, 13)
        Me.Label456.TabIndex = 135
        Me.Label456.Text = "4L-"
        '
        'Label457
        '
        Me.Label457.AutoSize = True
        Me.Label457.Location = New System.Drawing.Point(12, 108)
        Me.Label457.Name = "Label457"
        Me.Label457.Size = New System.Drawing.Size(16, 13)
        Me.Label457.TabIndex = 134
        Me.Label457.Text = "4-"
        '
        'LeftCodeBox3
        '
        Me.LeftCodeBox3.Location = New System.Drawing.Point(164, 79)
        Me.LeftCodeBox3.Name = "LeftCodeBox3"
        Me.LeftCodeBox3.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox3.TabIndex = 126
        '
        'CodeBox3
        '
        Me.CodeBox3.Location = New System.Drawing.Point(37, 79)
        Me.CodeBox3.Name = "CodeBox3"
        Me.CodeBox3.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox3.TabIndex = 125
        '
        'Label452
        '
        Me.Label452.AutoSize = True
        Me.Label452.Location = New System.Drawing.Point(247, 82)
        Me.Label452.Name = "Label452"
        Me.Label452.Size = New System.Drawing.Size(23, 13)
        Me.Label452.TabIndex = 130
        Me.Label452.Text = "3P-"
        '
        'PrevCodeBox3
        '
        Me.PrevCodeBox3.Location = New System.Drawing.Point(276, 79)
        Me.PrevCodeBox3.Name = "PrevCodeBox3"
        Me.PrevCodeBox3.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox3.TabIndex = 127
        '
        'Label453
        '
        Me.Label453.AutoSize = True
        Me.Label453.Location = New System.Drawing.Point(138, 82)
        Me.Label453.Name = "Label453"
        Me.Label453.Size = New System.Drawing.Size(22, 13)
        Me.Label453.TabIndex = 129
        Me.Label453.Text = "3L-"
        '
        'Label454
        '
        Me.Label454.AutoSize = True
        Me.Label454.Location = New System.Drawing.Point(12, 82)
        Me.Label454.Name = "Label454"
        Me.Label454.Size = New System.Drawing.Size(16, 13)
        Me.Label454.TabIndex = 128
        Me.Label454.Text = "3-"
        '
        'LeftCodeBox2
        '
        Me.LeftCodeBox2.Location = New System.Drawing.Point(164, 53)
        Me.LeftCodeBox2.Name = "LeftCodeBox2"
        Me.LeftCodeBox2.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox2.TabIndex = 120
        '
        'CodeBox2
        '
        Me.CodeBox2.Location = New System.Drawing.Point(37, 53)
        Me.CodeBox2.Name = "CodeBox2"
        Me.CodeBox2.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox2.TabIndex = 119
        '
        'Label449
        '
        Me.Label449.AutoSize = True
        Me.Label449.Location = New System.Drawing.Point(247, 56)
        Me.Label449.Name = "Label449"
        Me.Label449.Size = New System.Drawing.Size(23, 13)
        Me.Label449.TabIndex = 124
        Me.Label449.Text = "2P-"
        '
        'PrevCodeBox2
        '
        Me.PrevCodeBox2.Location = New System.Drawing.Point(276, 53)
        Me.PrevCodeBox2.Name = "PrevCodeBox2"
        Me.PrevCodeBox2.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox2.TabIndex = 121
        '
        'Label450
        '
        Me.Label450.AutoSize = True
        Me.Label450.Location = New System.Drawing.Point(138, 56)
        Me.Label450.Name = "Label450"
        Me.Label450.Size = New System.Drawing.Size(22, 13)
        Me.Label450.TabIndex = 123
        Me.Label450.Text = "2L-"
        '
        'Label451
        '
        Me.Label451.AutoSize = True
        Me.Label451.Location = New System.Drawing.Point(12, 56)
        Me.Label451.Name = "Label451"
        Me.Label451.Size = New System.Drawing.Size(16, 13)
        Me.Label451.TabIndex = 122
        Me.Label451.Text = "2-"
        '
        'LeftCodeBox1
        '
        Me.LeftCodeBox1.Location = New System.Drawing.Point(164, 27)
        Me.LeftCodeBox1.Name = "LeftCodeBox1"
        Me.LeftCodeBox1.Size = New System.Drawing.Size(60, 20)
        Me.LeftCodeBox1.TabIndex = 111
        '
        'CodeBox1
        '
        Me.CodeBox1.Location = New System.Drawing.Point(37, 27)
        Me.CodeBox1.Name = "CodeBox1"
        Me.CodeBox1.Size = New System.Drawing.Size(90, 20)
        Me.CodeBox1.TabIndex = 110
        '
        'Label466
        '
        Me.Label466.AutoSize = True
        Me.Label466.Location = New System.Drawing.Point(138, 11)
        Me.Label466.Name = "Label466"
        Me.Label466.Size = New System.Drawing.Size(86, 13)
        Me.Label466.TabIndex = 114
        Me.Label466.Text = "Ajuste na Lateral"
        '
        'Label465
        '
        Me.Label465.AutoSize = True
        Me.Label465.Location = New System.Drawing.Point(12, 10)
        Me.Label465.Name = "Label465"
        Me.Label465.Size = New System.Drawing.Size(91, 13)
        Me.Label465.TabIndex = 113
        Me.Label465.Text = "Tipo da Corrediça"
        '
        'Label464
        '
        Me.Label464.AutoSize = True
        Me.Label464.Location = New System.Drawing.Point(247, 11)
        Me.Label464.Name = "Label464"
        Me.Label464.Size = New System.Drawing.Size(116, 13)
        Me.Label464.TabIndex = 116
        Me.Label464.Text = "Ajuste na profundidade"
        '
        'Label459
        '
        Me.Label459.AutoSize = True
        Me.Label459.Location = New System.Drawing.Point(247, 30)
        Me.Label459.Name = "Label459"
        Me.Label459.Size = New System.Drawing.Size(23, 13)
        Me.Label459.TabIndex = 118
        Me.Label459.Text = "1P-"
        '
        'PrevCodeBox1
        '
        Me.PrevCodeBox1.Location = New System.Drawing.Point(276, 27)
        Me.PrevCodeBox1.Name = "PrevCodeBox1"
        Me.PrevCodeBox1.Size = New System.Drawing.Size(60, 20)
        Me.PrevCodeBox1.TabIndex = 112
        '
        'Label461
        '
        Me.Label461.AutoSize = True
        Me.Label461.Location = New System.Drawing.Point(138, 30)
        Me.Label461.Name = "Label461"
        Me.Label461.Size = New System.Drawing.Size(22, 13)
        Me.Label461.TabIndex = 117
        Me.Label461.Text = "1L-"
        '
        'Label463
        '
        Me.Label463.AutoSize = True
        Me.Label463.Location = New System.Drawing.Point(12, 30)
        Me.Label463.Name = "Label463"
        Me.Label463.Size = New System.Drawing.Size(16, 13)
        Me.Label463.TabIndex = 115
        Me.Label463.Text = "1-"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(682, 65)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(234, 220)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(683, 351)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(233, 28)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Sair"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(52, 337)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(253, 13)
        Me.Label81.TabIndex = 26
        Me.Label81.Text = "Ajustes válidos somente para a Base dos Superiores"
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(182, 148)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(88, 17)
        Me.RadioButton16.TabIndex = 25
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "5- Base Total"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(55, 148)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(97, 17)
        Me.RadioButton17.TabIndex = 24
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "4- Base Interna"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(52, 108)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(98, 13)
        Me.Label82.TabIndex = 23
        Me.Label82.Text = "3- Avanço da Base"
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(253, 105)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(90, 20)
        Me.TextBox67.TabIndex = 22
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(52, 46)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(161, 13)
        Me.Label83.TabIndex = 19
        Me.Label83.Text = "1- Recuo da Base com a parede"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(52, 77)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(110, 13)
        Me.Label84.TabIndex = 21
        Me.Label84.Text = "2- Espessura da Base"
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(253, 74)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(90, 20)
        Me.TextBox68.TabIndex = 20
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(253, 43)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(90, 20)
        Me.TextBox69.TabIndex = 18
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(38, 328)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(278, 13)
        Me.Label100.TabIndex = 32
        Me.Label100.Text = "Ajustes válidos somente para os Agrupados dos Inferiores"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(60, 202)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(132, 13)
        Me.Label101.TabIndex = 23
        Me.Label101.Text = "5- Recuo da lateral interna"
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(261, 199)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(90, 20)
        Me.TextBox81.TabIndex = 22
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(60, 174)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(133, 13)
        Me.Label102.TabIndex = 21
        Me.Label102.Text = "4- Porta com lateral interna"
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(261, 171)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(90, 20)
        Me.TextBox82.TabIndex = 20
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(60, 145)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(136, 13)
        Me.Label103.TabIndex = 19
        Me.Label103.Text = "3- Porta com lateral externa"
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(215, 245)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(167, 17)
        Me.RadioButton24.TabIndex = 31
        Me.RadioButton24.TabStop = True
        Me.RadioButton24.Text = "7- Lateral interna com encaixe"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(63, 245)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(153, 17)
        Me.RadioButton25.TabIndex = 30
        Me.RadioButton25.TabStop = True
        Me.RadioButton25.Text = "6- Lateral interna rebaixada"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(261, 142)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(90, 20)
        Me.TextBox83.TabIndex = 18
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(60, 116)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(149, 13)
        Me.Label104.TabIndex = 17
        Me.Label104.Text = "2- Espessura da lateral interna"
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(261, 113)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(90, 20)
        Me.TextBox84.TabIndex = 16
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(60, 85)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(152, 13)
        Me.Label105.TabIndex = 15
        Me.Label105.Text = "1- Espessura da lateral externa"
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(261, 82)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(90, 20)
        Me.TextBox85.TabIndex = 14
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(38, 328)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(278, 13)
        Me.Label160.TabIndex = 32
        Me.Label160.Text = "Ajustes válidos somente para os Agrupados dos Inferiores"
        '
        'RadioButton38
        '
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(215, 245)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(167, 17)
        Me.RadioButton38.TabIndex = 31
        Me.RadioButton38.TabStop = True
        Me.RadioButton38.Text = "7- Lateral interna com encaixe"
        Me.RadioButton38.UseVisualStyleBackColor = True
        '
        'RadioButton39
        '
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(63, 245)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(153, 17)
        Me.RadioButton39.TabIndex = 30
        Me.RadioButton39.TabStop = True
        Me.RadioButton39.Text = "6- Lateral interna rebaixada"
        Me.RadioButton39.UseVisualStyleBackColor = True
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(60, 202)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(132, 13)
        Me.Label161.TabIndex = 23
        Me.Label161.Text = "5- Recuo da lateral interna"
        '
        'TextBox131
        '
        Me.TextBox131.Location = New System.Drawing.Point(261, 199)
        Me.TextBox131.Name = "TextBox131"
        Me.TextBox131.Size = New System.Drawing.Size(90, 20)
        Me.TextBox131.TabIndex = 22
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(60, 174)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(133, 13)
        Me.Label162.TabIndex = 21
        Me.Label162.Text = "4- Porta com lateral interna"
        '
        'TextBox132
        '
        Me.TextBox132.Location = New System.Drawing.Point(261, 171)
        Me.TextBox132.Name = "TextBox132"
        Me.TextBox132.Size = New System.Drawing.Size(90, 20)
        Me.TextBox132.TabIndex = 20
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(60, 145)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(136, 13)
        Me.Label163.TabIndex = 19
        Me.Label163.Text = "3- Porta com lateral externa"
        '
        'TextBox133
        '
        Me.TextBox133.Location = New System.Drawing.Point(261, 142)
        Me.TextBox133.Name = "TextBox133"
        Me.TextBox133.Size = New System.Drawing.Size(90, 20)
        Me.TextBox133.TabIndex = 18
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(60, 116)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(149, 13)
        Me.Label164.TabIndex = 17
        Me.Label164.Text = "2- Espessura da lateral interna"
        '
        'TextBox134
        '
        Me.TextBox134.Location = New System.Drawing.Point(261, 113)
        Me.TextBox134.Name = "TextBox134"
        Me.TextBox134.Size = New System.Drawing.Size(90, 20)
        Me.TextBox134.TabIndex = 16
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(60, 85)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(152, 13)
        Me.Label165.TabIndex = 15
        Me.Label165.Text = "1- Espessura da lateral externa"
        '
        'TextBox135
        '
        Me.TextBox135.Location = New System.Drawing.Point(261, 82)
        Me.TextBox135.Name = "TextBox135"
        Me.TextBox135.Size = New System.Drawing.Size(90, 20)
        Me.TextBox135.TabIndex = 14
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(798, 449)
        Me.LinkLabel1.Name = "LinkLabel1"
    End Sub

End Class
