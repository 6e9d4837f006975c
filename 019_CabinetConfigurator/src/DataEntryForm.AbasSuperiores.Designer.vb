Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'Label403
        '
        Me.Label403.Name = "Label403"
        Me.Label403.Size = New System.Drawing.Size(91, 13)
        Me.Label403.TabIndex = 38
        Me.Label403.Text = "9- Código Lat. Int."
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(386, 376)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(185, 28)
        Me.Button47.TabIndex = 11
        Me.Button47.Text = "11- Material 34 Lateral Interna"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'TextBox281
        '
        Me.TextBox281.Location = New System.Drawing.Point(417, 15)
        Me.TextBox281.Name = "TextBox281"
        Me.TextBox281.Size = New System.Drawing.Size(100, 20)
        Me.TextBox281.TabIndex = 8
        '
        'Label370
        '
        Me.Label370.AutoSize = True
        Me.Label370.Location = New System.Drawing.Point(317, 18)
        Me.Label370.Name = "Label370"
        Me.Label370.Size = New System.Drawing.Size(94, 13)
        Me.Label370.TabIndex = 35
        Me.Label370.Text = "8- Código Lat. Ext."
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(386, 342)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(185, 28)
        Me.Button28.TabIndex = 10
        Me.Button28.Text = "10- Material Lateral Externa"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Label320
        '
        Me.Label320.AutoSize = True
        Me.Label320.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label320.Location = New System.Drawing.Point(575, 386)
        Me.Label320.Name = "Label320"
        Me.Label320.Size = New System.Drawing.Size(68, 20)
        Me.Label320.TabIndex = 33
        Me.Label320.Text = "Tela 09"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(12, 391)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(278, 13)
        Me.Label51.TabIndex = 32
        Me.Label51.Text = "Ajustes válidos somente para os Agrupados dos Inferiores"
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(191, 178)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(127, 17)
        Me.RadioButton7.TabIndex = 7
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "7- Lateral interna total"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(15, 178)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(153, 17)
        Me.RadioButton8.TabIndex = 6
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "6- Lateral interna rebaixada"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 135)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(132, 13)
        Me.Label49.TabIndex = 23
        Me.Label49.Text = "5- Recuo da lateral interna"
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(213, 132)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(68, 20)
        Me.TextBox41.TabIndex = 5
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(12, 107)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(133, 13)
        Me.Label48.TabIndex = 21
        Me.Label48.Text = "4- Porta com lateral interna"
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(213, 104)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(68, 20)
        Me.TextBox40.TabIndex = 4
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(12, 78)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(136, 13)
        Me.Label47.TabIndex = 19
        Me.Label47.Text = "3- Porta com lateral externa"
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(213, 75)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(68, 20)
        Me.TextBox39.TabIndex = 3
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 49)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(149, 13)
        Me.Label46.TabIndex = 17
        Me.Label46.Text = "2- Espessura da lateral interna"
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(213, 46)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(68, 20)
        Me.TextBox38.TabIndex = 2
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(12, 18)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(152, 13)
        Me.Label45.TabIndex = 15
        Me.Label45.Text = "1- Espessura da lateral externa"
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(213, 15)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(68, 20)
        Me.TextBox37.TabIndex = 1
        '
        'infpuxadores
        '
        Me.infpuxadores.Controls.Add(Me.Label321)
        Me.infpuxadores.Controls.Add(Me.GroupBox6)
        Me.infpuxadores.Controls.Add(Me.Label53)
        Me.infpuxadores.Controls.Add(Me.TextBox42)
        Me.infpuxadores.Controls.Add(Me.Label54)
        Me.infpuxadores.Controls.Add(Me.TextBox43)
        Me.infpuxadores.Controls.Add(Me.Label52)
        Me.infpuxadores.Location = New System.Drawing.Point(4, 22)
        Me.infpuxadores.Name = "infpuxadores"
        Me.infpuxadores.Size = New System.Drawing.Size(661, 415)
        Me.infpuxadores.TabIndex = 9
        Me.infpuxadores.Text = "10 Puxadores"
        Me.infpuxadores.UseVisualStyleBackColor = True
        '
        'Label321
        '
        Me.Label321.AutoSize = True
        Me.Label321.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label321.Location = New System.Drawing.Point(575, 386)
        Me.Label321.Name = "Label321"
        Me.Label321.Size = New System.Drawing.Size(68, 20)
        Me.Label321.TabIndex = 39
        Me.Label321.Text = "Tela 10"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton10)
        Me.GroupBox6.Controls.Add(Me.RadioButton9)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 83)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(338, 80)
        Me.GroupBox6.TabIndex = 38
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Puxadores nas gavetas"
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(20, 44)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(111, 17)
        Me.RadioButton10.TabIndex = 3
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "3- Meio da gaveta"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(152, 42)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(128, 17)
        Me.RadioButton9.TabIndex = 4
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "4- Seguindo as portas"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(12, 46)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(209, 13)
        Me.Label53.TabIndex = 35
        Me.Label53.Text = "2- Distância do Puxador com topo da porta"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(254, 41)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(90, 20)
        Me.TextBox42.TabIndex = 2
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(12, 18)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(216, 13)
        Me.Label54.TabIndex = 33
        Me.Label54.Text = "1- Distância do Puxador com lateral da porta"
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(254, 15)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(90, 20)
        Me.TextBox43.TabIndex = 1
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(12, 391)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(277, 13)
        Me.Label52.TabIndex = 27
        Me.Label52.Text = "Ajustes válidos somente para os Puxadores dos Inferiores"
        '
        'superiores
        '
        Me.superiores.Controls.Add(Me.TabControl3)
        Me.superiores.Location = New System.Drawing.Point(4, 22)
        Me.superiores.Name = "superiores"
        Me.superiores.Padding = New System.Windows.Forms.Padding(3)
        Me.superiores.Size = New System.Drawing.Size(661, 437)
        Me.superiores.TabIndex = 1
        Me.superiores.Text = "Superiores"
        Me.superiores.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.supportas)
        Me.TabControl3.Controls.Add(Me.supfundos)
        Me.TabControl3.Controls.Add(Me.supbase)
        Me.TabControl3.Controls.Add(Me.suptampa)
        Me.TabControl3.Controls.Add(Me.suplaterais)
        Me.TabControl3.Controls.Add(Me.supréguas)
        Me.TabControl3.Controls.Add(Me.supprateleiras)
        Me.TabControl3.Controls.Add(Me.supagrupados)
        Me.TabControl3.Controls.Add(Me.suppuxadores)
        Me.TabControl3.Controls.Add(Me.suprodateto)
        Me.TabControl3.Location = New System.Drawing.Point(-4, 0)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(669, 441)
        Me.TabControl3.TabIndex = 0
        '
        'supportas
        '
        Me.supportas.Controls.Add(Me.Button49)
        Me.supportas.Controls.Add(Me.Button48)
        Me.supportas.Controls.Add(Me.Button30)
        Me.supportas.Controls.Add(Me.Label322)
        Me.supportas.Controls.Add(Me.Button2)
        Me.supportas.Controls.Add(Me.Label55)
        Me.supportas.Controls.Add(Me.GroupBox7)
        Me.supportas.Controls.Add(Me.GroupBox8)
        Me.supportas.Controls.Add(Me.GroupBox9)
        Me.supportas.Controls.Add(Me.GroupBox10)
        Me.supportas.Location = New System.Drawing.Point(4, 22)
        Me.supportas.Name = "supportas"
        Me.supportas.Padding = New System.Windows.Forms.Padding(3)
        Me.supportas.Size = New System.Drawing.Size(661, 415)
        Me.supportas.TabIndex = 0
        Me.supportas.Text = "11 Portas"
        Me.supportas.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(436, 314)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(200, 28)
        Me.Button49.TabIndex = 25
        Me.Button49.Text = "25- Material 36 Porta C"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(219, 314)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(200, 28)
        Me.Button48.TabIndex = 24
        Me.Button48.Text = "24- Material 35 Porta B"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(6, 314)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(200, 28)
        Me.Button30.TabIndex = 23
        Me.Button30.Text = "23- Material Porta A"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Label322
        '
        Me.Label322.AutoSize = True
        Me.Label322.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label322.Location = New System.Drawing.Point(575, 386)
        Me.Label322.Name = "Label322"
        Me.Label322.Size = New System.Drawing.Size(68, 20)
        Me.Label322.TabIndex = 21
        Me.Label322.Text = "Tela 11"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 351)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 28)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "Importar valores dos Inferiores"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(12, 391)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(264, 13)
        Me.Label55.TabIndex = 19
        Me.Label55.Text = "Ajustes válidos somente para as Portas dos Superiores"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RadioButton11)
        Me.GroupBox7.Controls.Add(Me.RadioButton12)
        Me.GroupBox7.Controls.Add(Me.RadioButton13)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 247)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(630, 54)
        Me.GroupBox7.TabIndex = 18
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tipo de Porta Inicial"
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(18, 21)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(129, 17)
        Me.RadioButton11.TabIndex = 20
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "20- Porta de Sobrepor"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(436, 21)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(150, 17)
        Me.RadioButton12.TabIndex = 22
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "22- Porta de Correr Interna"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(215, 19)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(121, 17)
        Me.RadioButton13.TabIndex = 21
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "21- Porta de Embutir"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TextBox314)
        Me.GroupBox8.Controls.Add(Me.Label406)
        Me.GroupBox8.Controls.Add(Me.TextBox313)
        Me.GroupBox8.Controls.Add(Me.Label405)
        Me.GroupBox8.Controls.Add(Me.TextBox45)
        Me.GroupBox8.Controls.Add(Me.Label56)
        Me.GroupBox8.Controls.Add(Me.TextBox46)
        Me.GroupBox8.Controls.Add(Me.Label57)
        Me.GroupBox8.Controls.Add(Me.TextBox47)
        Me.GroupBox8.Controls.Add(Me.Label58)
        Me.GroupBox8.Controls.Add(Me.Label59)
        Me.GroupBox8.Controls.Add(Me.TextBox48)
        Me.GroupBox8.Controls.Add(Me.Label60)
        Me.GroupBox8.Controls.Add(Me.TextBox49)
        Me.GroupBox8.Location = New System.Drawing.Point(436, 22)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(200, 216)
        Me.GroupBox8.TabIndex = 15
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Porta de Correr Internas - C"
        '
        'TextBox314
        '
        Me.TextBox314.Location = New System.Drawing.Point(94, 191)
        Me.TextBox314.Name = "TextBox314"
        Me.TextBox314.Size = New System.Drawing.Size(100, 20)
        Me.TextBox314.TabIndex = 19
        '
        'Label406
        '
        Me.Label406.AutoSize = True
        Me.Label406.Location = New System.Drawing.Point(6, 194)
        Me.Label406.Name = "Label406"
        Me.Label406.Size = New System.Drawing.Size(61, 13)
        Me.Label406.TabIndex = 21
        Me.Label406.Text = "19- Código "
        '
        'TextBox313
        '
        Me.TextBox313.Location = New System.Drawing.Point(132, 136)
        Me.TextBox313.Name = "TextBox313"
        Me.TextBox313.Size = New System.Drawing.Size(60, 20)
        Me.TextBox313.TabIndex = 17
        '
        'Label405
        '
        Me.Label405.AutoSize = True
        Me.Label405.Location = New System.Drawing.Point(6, 139)
        Me.Label405.Name = "Label405"
        Me.Label405.Size = New System.Drawing.Size(89, 13)
        Me.Label405.TabIndex = 19
        Me.Label405.Text = "16- Esp. da Porta"
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(132, 165)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(60, 20)
        Me.TextBox45.TabIndex = 18
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 168)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(109, 13)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "13- Distância do trilho"
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(132, 106)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(60, 20)
        Me.TextBox46.TabIndex = 16
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 109)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(103, 13)
        Me.Label57.TabIndex = 7
        Me.Label57.Text = "12- Sobr. das Portas"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(132, 77)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(60, 20)
        Me.TextBox47.TabIndex = 15
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 80)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(113, 13)
        Me.Label58.TabIndex = 5
        Me.Label58.Text = "11- Porta com Chapéu"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(6, 22)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(102, 13)
        Me.Label59.TabIndex = 1
        Me.Label59.Text = "9- Porta com Lateral"
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(132, 46)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(60, 20)
        Me.TextBox48.TabIndex = 14
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(6, 48)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(100, 13)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "10- Porta com Base"
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(132, 20)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(60, 20)
        Me.TextBox49.TabIndex = 13
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TextBox274)
        Me.GroupBox9.Controls.Add(Me.Label363)
        Me.GroupBox9.Controls.Add(Me.TextBox312)
        Me.GroupBox9.Controls.Add(Me.Label404)
        Me.GroupBox9.Controls.Add(Me.TextBox50)
        Me.GroupBox9.Controls.Add(Me.Label62)
        Me.GroupBox9.Controls.Add(Me.TextBox51)
        Me.GroupBox9.Controls.Add(Me.Label63)
        Me.GroupBox9.Controls.Add(Me.Label64)
        Me.GroupBox9.Controls.Add(Me.TextBox52)
        Me.GroupBox9.Controls.Add(Me.Label65)
        Me.GroupBox9.Controls.Add(Me.TextBox53)
        Me.GroupBox9.Location = New System.Drawing.Point(219, 19)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(200, 219)
        Me.GroupBox9.TabIndex = 14
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Porta de Embutir - B"
        '
        'TextBox274
        '
        Me.TextBox274.Location = New System.Drawing.Point(88, 194)
        Me.TextBox274.Name = "TextBox274"
        Me.TextBox274.Size = New System.Drawing.Size(100, 20)
        Me.TextBox274.TabIndex = 12
        '
        'Label363
        '
        Me.Label363.AutoSize = True
        Me.Label363.Location = New System.Drawing.Point(6, 197)
        Me.Label363.Name = "Label363"
        Me.Label363.Size = New System.Drawing.Size(61, 13)
        Me.Label363.TabIndex = 21
        Me.Label363.Text = "18- Código "
        '
        'TextBox312
        '
        Me.TextBox312.Location = New System.Drawing.Point(128, 139)
        Me.TextBox312.Name = "TextBox312"
        Me.TextBox312.Size = New System.Drawing.Size(60, 20)
        Me.TextBox312.TabIndex = 11
        '
        'Label404
        '
        Me.Label404.AutoSize = True
        Me.Label404.Location = New System.Drawing.Point(6, 143)
        Me.Label404.Name = "Label404"
        Me.Label404.Size = New System.Drawing.Size(89, 13)
        Me.Label404.TabIndex = 19
        Me.Label404.Text = "15- Esp. da Porta"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(128, 106)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(60, 20)
        Me.TextBox50.TabIndex = 10
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(6, 109)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(91, 13)
        Me.Label62.TabIndex = 7
        Me.Label62.Text = "8- Entre as Portas"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(128, 77)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(60, 20)
        Me.TextBox51.TabIndex = 9
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(6, 80)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(107, 13)
        Me.Label63.TabIndex = 5
        Me.Label63.Text = "7- Porta com Chapéu"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(6, 26)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(102, 13)
        Me.Label64.TabIndex = 1
        Me.Label64.Text = "5- Porta com Lateral"
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(128, 49)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(60, 20)
        Me.TextBox52.TabIndex = 8
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(6, 52)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(94, 13)
        Me.Label65.TabIndex = 3
        Me.Label65.Text = "6- Porta com Base"
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(128, 23)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(60, 20)
        Me.TextBox53.TabIndex = 7
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TextBox272)
        Me.GroupBox10.Controls.Add(Me.Label361)
        Me.GroupBox10.Controls.Add(Me.TextBox54)
        Me.GroupBox10.Controls.Add(Me.Label66)
        Me.GroupBox10.Controls.Add(Me.TextBox55)
        Me.GroupBox10.Controls.Add(Me.Label67)
        Me.GroupBox10.Controls.Add(Me.Label68)
        Me.GroupBox10.Controls.Add(Me.TextBox44)
        Me.GroupBox10.Controls.Add(Me.TextBox56)
        Me.GroupBox10.Controls.Add(Me.Label69)
        Me.GroupBox10.Controls.Add(Me.Label61)
        Me.GroupBox10.Controls.Add(Me.TextBox57)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(200, 220)
        Me.GroupBox10.TabIndex = 13
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Porta de Sobrepor - A"
        '
        'TextBox272
        '
        Me.TextBox272.Location = New System.Drawing.Point(88, 195)
        Me.TextBox272.Name = "TextBox272"
        Me.TextBox272.Size = New System.Drawing.Size(100, 20)
        Me.TextBox272.TabIndex = 6
        '
        'Label361
        '
        Me.Label361.AutoSize = True
        Me.Label361.Location = New System.Drawing.Point(8, 198)
        Me.Label361.Name = "Label361"
        Me.Label361.Size = New System.Drawing.Size(61, 13)
        Me.Label361.TabIndex = 20
        Me.Label361.Text = "17- Código "
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(128, 106)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(60, 20)
        Me.TextBox54.TabIndex = 4
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(6, 109)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(91, 13)
        Me.Label66.TabIndex = 7
        Me.Label66.Text = "4- Entre as Portas"
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(128, 77)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(60, 20)
        Me.TextBox55.TabIndex = 3
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(6, 80)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(107, 13)
        Me.Label67.TabIndex = 5
        Me.Label67.Text = "3- Porta com Chapéu"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(6, 26)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(102, 13)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "1- Porta com Lateral"
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(128, 140)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(60, 20)
        Me.TextBox44.TabIndex = 5
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(128, 50)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(60, 20)
        Me.TextBox56.TabIndex = 2
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 52)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(94, 13)
        Me.Label69.TabIndex = 3
        Me.Label69.Text = "2- Porta com Base"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(8, 143)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(89, 13)
        Me.Label61.TabIndex = 17
        Me.Label61.Text = "14- Esp. da Porta"
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(128, 23)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(60, 20)
        Me.TextBox57.TabIndex = 1
        '
        'supfundos
        '
        Me.supfundos.Controls.Add(Me.TextBox283)
        Me.supfundos.Controls.Add(Me.Label372)
        Me.supfundos.Controls.Add(Me.Button31)
        Me.supfundos.Controls.Add(Me.Label323)
        Me.supfundos.Controls.Add(Me.Button3)
        Me.supfundos.Controls.Add(Me.Label70)
        Me.supfundos.Controls.Add(Me.Label71)
        Me.supfundos.Controls.Add(Me.TextBox58)
        Me.supfundos.Controls.Add(Me.CheckBox8)
        Me.supfundos.Controls.Add(Me.Label72)
        Me.supfundos.Controls.Add(Me.TextBox59)
        Me.supfundos.Controls.Add(Me.Label73)
        Me.supfundos.Controls.Add(Me.TextBox60)
        Me.supfundos.Controls.Add(Me.Label74)
        Me.supfundos.Controls.Add(Me.TextBox61)
        Me.supfundos.Controls.Add(Me.Label75)
        Me.supfundos.Controls.Add(Me.TextBox62)
        Me.supfundos.Controls.Add(Me.Label76)
        Me.supfundos.Controls.Add(Me.TextBox63)
        Me.supfundos.Location = New System.Drawing.Point(4, 22)
        Me.supfundos.Name = "supfundos"
        Me.supfundos.Padding = New System.Windows.Forms.Padding(3)
        Me.supfundos.Size = New System.Drawing.Size(661, 415)
        Me.supfundos.TabIndex = 1
        Me.supfundos.Text = "12 Fundos"
        Me.supfundos.UseVisualStyleBackColor = True
        '
        'TextBox283
        '
        Me.TextBox283.Location = New System.Drawing.Point(471, 348)
        Me.TextBox283.Name = "TextBox283"
        Me.TextBox283.Size = New System.Drawing.Size(100, 20)
        Me.TextBox283.TabIndex = 8
        '
        'Label372
        '
        Me.Label372.AutoSize = True
        Me.Label372.Location = New System.Drawing.Point(383, 351)
        Me.Label372.Name = "Label372"
        Me.Label372.Size = New System.Drawing.Size(55, 13)
        Me.Label372.TabIndex = 33
        Me.Label372.Text = "8- Código "
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(386, 376)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(185, 28)
        Me.Button31.TabIndex = 9
        Me.Button31.Text = "9- Material"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Label323
        '
        Me.Label323.AutoSize = True
        Me.Label323.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label323.Location = New System.Drawing.Point(575, 386)
        Me.Label323.Name = "Label323"
        Me.Label323.Size = New System.Drawing.Size(68, 20)
        Me.Label323.TabIndex = 31
        Me.Label323.Text = "Tela 12"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(15, 351)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(200, 28)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Importar valores dos Inferiores"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(12, 391)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(259, 13)
        Me.Label70.TabIndex = 30
        Me.Label70.Text = "Ajustes válidos somente para o Fundo dos Superiores"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(12, 153)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(194, 13)
        Me.Label71.TabIndex = 29
        Me.Label71.Text = "6- Afastamento do Fundo com a parede"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(222, 150)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(90, 20)
        Me.TextBox58.TabIndex = 6
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(15, 189)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(248, 17)
        Me.CheckBox8.TabIndex = 7
        Me.CheckBox8.Text = "7- Desconsiderar ajustes do Fundo e fazer total"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(12, 124)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(171, 13)
        Me.Label72.TabIndex = 26
        Me.Label72.Text = "5- Espessura do Fundo nos cantos"
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(222, 121)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(90, 20)
        Me.TextBox59.TabIndex = 5
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(12, 98)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(116, 13)
        Me.Label73.TabIndex = 24
        Me.Label73.Text = "4- Espessura do Fundo"
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(222, 95)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(90, 20)
        Me.TextBox60.TabIndex = 4
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 70)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(174, 13)
        Me.Label74.TabIndex = 22
        Me.Label74.Text = "3- Ajuste na altura do Fundo abaixo"
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(222, 67)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(90, 20)
        Me.TextBox61.TabIndex = 3
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 44)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(171, 13)
        Me.Label75.TabIndex = 20
        Me.Label75.Text = "2- Ajuste na altura do Fundo acima"
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(222, 41)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(90, 20)
        Me.TextBox62.TabIndex = 2
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(12, 18)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(107, 13)
        Me.Label76.TabIndex = 18
        Me.Label76.Text = "1- Fundo com Lateral"
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(222, 15)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(90, 20)
        Me.TextBox63.TabIndex = 1
        '
        'supbase
        '
        Me.supbase.Controls.Add(Me.TextBox284)
        Me.supbase.Controls.Add(Me.Label373)
        Me.supbase.Controls.Add(Me.Button32)
        Me.supbase.Controls.Add(Me.Label324)
        Me.supbase.Controls.Add(Me.Button4)
        Me.supbase.Controls.Add(Me.Label77)
        Me.supbase.Controls.Add(Me.RadioButton14)
        Me.supbase.Controls.Add(Me.RadioButton15)
        Me.supbase.Controls.Add(Me.Label78)
        Me.supbase.Controls.Add(Me.TextBox64)
        Me.supbase.Controls.Add(Me.Label79)
        Me.supbase.Controls.Add(Me.TextBox65)
        Me.supbase.Controls.Add(Me.Label80)
        Me.supbase.Controls.Add(Me.TextBox66)
        Me.supbase.Location = New System.Drawing.Point(4, 22)
        Me.supbase.Name = "supbase"
        Me.supbase.Size = New System.Drawing.Size(661, 415)
        Me.supbase.TabIndex = 2
        Me.supbase.Text = "13 Base"
        Me.supbase.UseVisualStyleBackColor = True
        '
        'TextBox284
        '
        Me.TextBox284.Location = New System.Drawing.Point(471, 348)
        Me.TextBox284.Name = "TextBox284"
        Me.TextBox284.Size = New System.Drawing.Size(100, 20)
        Me.TextBox284.TabIndex = 6
        '
        'Label373
        '
        Me.Label373.AutoSize = True
        Me.Label373.Location = New System.Drawing.Point(383, 351)
        Me.Label373.Name = "Label373"
        Me.Label373.Size = New System.Drawing.Size(55, 13)
        Me.Label373.TabIndex = 29
        Me.Label373.Text = "6- Código "
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(386, 376)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(185, 28)
        Me.Button32.TabIndex = 7
        Me.Button32.Text = "7- Material"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Label324
        '
        Me.Label324.AutoSize = True
        Me.Label324.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label324.Location = New System.Drawing.Point(575, 386)
        Me.Label324.Name = "Label324"
        Me.Label324.Size = New System.Drawing.Size(68, 20)
        Me.Label324.TabIndex = 27
        Me.Label324.Text = "Tela 13"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(15, 351)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(200, 28)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Importar valores dos Inferiores"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(12, 391)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(253, 13)
        Me.Label77.TabIndex = 26
        Me.Label77.Text = "Ajustes válidos somente para a Base dos Superiores"
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(142, 120)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(88, 17)
        Me.RadioButton14.TabIndex = 5
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "5- Base Total"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(15, 120)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(97, 17)
        Me.RadioButton15.TabIndex = 4
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "4- Base Interna"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(12, 80)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(98, 13)
        Me.Label78.TabIndex = 23
        Me.Label78.Text = "3- Avanço da Base"
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(213, 77)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(90, 20)
        Me.TextBox64.TabIndex = 3
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(12, 49)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(110, 13)
        Me.Label79.TabIndex = 21
        Me.Label79.Text = "2- Espessura da Base"
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(213, 46)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(90, 20)
        Me.TextBox65.TabIndex = 2
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(12, 18)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(161, 13)
        Me.Label80.TabIndex = 1
        Me.Label80.Text = "1- Recuo da Base com a parede"
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(213, 15)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(90, 20)
        Me.TextBox66.TabIndex = 1
        '
        'suptampa
        '
        Me.suptampa.Controls.Add(Me.TextBox285)
        Me.suptampa.Controls.Add(Me.Label374)
        Me.suptampa.Controls.Add(Me.Button33)
        Me.suptampa.Controls.Add(Me.Label325)
        Me.suptampa.Controls.Add(Me.Button5)
        Me.suptampa.Controls.Add(Me.Label85)
        Me.suptampa.Controls.Add(Me.RadioButton18)
        Me.suptampa.Controls.Add(Me.RadioButton19)
        Me.suptampa.Controls.Add(Me.Label86)
        Me.suptampa.Controls.Add(Me.TextBox70)
        Me.suptampa.Controls.Add(Me.Label87)
        Me.suptampa.Controls.Add(Me.TextBox71)
        Me.suptampa.Controls.Add(Me.Label88)
        Me.suptampa.Controls.Add(Me.TextBox72)
        Me.suptampa.Location = New System.Drawing.Point(4, 22)
        Me.suptampa.Name = "suptampa"
        Me.suptampa.Size = New System.Drawing.Size(661, 415)
        Me.suptampa.TabIndex = 3
        Me.suptampa.Text = "14 Chapéu"
        Me.suptampa.UseVisualStyleBackColor = True
        '
        'TextBox285
        '
        Me.TextBox285.Location = New System.Drawing.Point(471, 348)
        Me.TextBox285.Name = "TextBox285"
        Me.TextBox285.Size = New System.Drawing.Size(100, 20)
        Me.TextBox285.TabIndex = 6
        '
        'Label374
        '
        Me.Label374.AutoSize = True
        Me.Label374.Location = New System.Drawing.Point(383, 351)
        Me.Label374.Name = "Label374"
        Me.Label374.Size = New System.Drawing.Size(55, 13)
        Me.Label374.TabIndex = 38
        Me.Label374.Text = "6- Código "
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(386, 376)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(185, 28)
        Me.Button33.TabIndex = 7
        Me.Button33.Text = "7- Material"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Label325
        '
        Me.Label325.AutoSize = True
        Me.Label325.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label325.Location = New System.Drawing.Point(575, 386)
        Me.Label325.Name = "Label325"
        Me.Label325.Size = New System.Drawing.Size(68, 20)
        Me.Label325.TabIndex = 36
        Me.Label325.Text = "Tela 14"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(15, 351)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(200, 28)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Importar valores dos Inferiores"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(12, 391)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(262, 13)
        Me.Label85.TabIndex = 35
        Me.Label85.Text = "Ajustes válidos somente para a Tampa dos Superiores"
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(142, 120)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(101, 17)
        Me.RadioButton18.TabIndex = 5
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "5- Chapéu Total"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(15, 120)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(109, 17)
        Me.RadioButton19.TabIndex = 4
        Me.RadioButton19.TabStop = True
        Me.RadioButton19.Text = "4- Chapéu interna"
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(12, 80)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(107, 13)
        Me.Label86.TabIndex = 32
        Me.Label86.Text = "3- Avanço da Tampa"
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(213, 77)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(90, 20)
        Me.TextBox70.TabIndex = 3
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(12, 49)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(119, 13)
        Me.Label87.TabIndex = 30
        Me.Label87.Text = "2- Espessura da Tampa"
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(213, 46)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(90, 20)
        Me.TextBox71.TabIndex = 2
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(12, 18)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(170, 13)
        Me.Label88.TabIndex = 28
        Me.Label88.Text = "1- Recuo da Tampa com a parede"
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(213, 15)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(90, 20)
        Me.TextBox72.TabIndex = 1
        '
        'suplaterais
        '
        Me.suplaterais.Controls.Add(Me.TextBox315)
        Me.suplaterais.Controls.Add(Me.Label408)
        Me.suplaterais.Controls.Add(Me.Button34)
        Me.suplaterais.Controls.Add(Me.Label326)
        Me.suplaterais.Controls.Add(Me.Button6)
        Me.suplaterais.Controls.Add(Me.Label89)
        Me.suplaterais.Controls.Add(Me.Label90)
        Me.suplaterais.Controls.Add(Me.TextBox73)
        Me.suplaterais.Controls.Add(Me.RadioButton20)
        Me.suplaterais.Controls.Add(Me.RadioButton21)
        Me.suplaterais.Controls.Add(Me.Label91)
        Me.suplaterais.Controls.Add(Me.TextBox74)
        Me.suplaterais.Controls.Add(Me.Label92)
        Me.suplaterais.Controls.Add(Me.TextBox75)
        Me.suplaterais.Location = New System.Drawing.Point(4, 22)
        Me.suplaterais.Name = "suplaterais"
        Me.suplaterais.Size = New System.Drawing.Size(661, 415)
        Me.suplaterais.TabIndex = 4
        Me.suplaterais.Text = "15 Laterais"
        Me.suplaterais.UseVisualStyleBackColor = True
        '
        'TextBox315
        '
        Me.TextBox315.Location = New System.Drawing.Point(481, 349)
        Me.TextBox315.Name = "TextBox315"
        Me.TextBox315.Size = New System.Drawing.Size(90, 20)
        Me.TextBox315.TabIndex = 6
        '
        'Label408
        '
        Me.Label408.AutoSize = True
        Me.Label408.Location = New System.Drawing.Point(383, 352)
        Me.Label408.Name = "Label408"
        Me.Label408.Size = New System.Drawing.Size(92, 13)
        Me.Label408.TabIndex = 33
        Me.Label408.Text = "6- Código Lat. Dir."
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(386, 376)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(185, 28)
        Me.Button34.TabIndex = 8
        Me.Button34.Text = "8- Material"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Label326
        '
        Me.Label326.AutoSize = True
        Me.Label326.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label326.Location = New System.Drawing.Point(575, 386)
        Me.Label326.Name = "Label326"
        Me.Label326.Size = New System.Drawing.Size(68, 20)
        Me.Label326.TabIndex = 30
        Me.Label326.Text = "Tela 15"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(15, 351)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(200, 28)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "Importar valores dos Inferiores"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(12, 391)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(271, 13)
        Me.Label89.TabIndex = 29
        Me.Label89.Text = "Ajustes válidos somente para as Laterais dos Superiores"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(12, 83)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(106, 13)
        Me.Label90.TabIndex = 28
        Me.Label90.Text = "3- Avanço da Lateral"
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(213, 80)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(90, 20)
        Me.TextBox73.TabIndex = 3
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(142, 118)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(117, 17)
        Me.RadioButton20.TabIndex = 5
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.Text = "5- Lateral até o teto"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(15, 118)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(118, 17)
        Me.RadioButton21.TabIndex = 4
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.Text = "4- Lateral rebaixada"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(12, 49)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(181, 13)
        Me.Label91.TabIndex = 24
        Me.Label91.Text = "2- Distância da Lateral com a parede"
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(213, 46)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(90, 20)
        Me.TextBox74.TabIndex = 2
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(12, 18)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(128, 13)
        Me.Label92.TabIndex = 22
        Me.Label92.Text = "1- Espessura das Laterais"
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(213, 15)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(90, 20)
        Me.TextBox75.TabIndex = 1
        '
        'supréguas
        '
        Me.supréguas.Controls.Add(Me.TextBox287)
        Me.supréguas.Controls.Add(Me.Label376)
        Me.supréguas.Controls.Add(Me.Button35)
        Me.supréguas.Controls.Add(Me.Label327)
        Me.supréguas.Controls.Add(Me.Label93)
        Me.supréguas.Controls.Add(Me.Label94)
        Me.supréguas.Controls.Add(Me.TextBox76)
        Me.supréguas.Controls.Add(Me.RadioButton22)
        Me.supréguas.Controls.Add(Me.RadioButton23)
        Me.supréguas.Controls.Add(Me.Label95)
        Me.supréguas.Controls.Add(Me.TextBox77)
        Me.supréguas.Location = New System.Drawing.Point(4, 22)
        Me.supréguas.Name = "supréguas"
        Me.supréguas.Size = New System.Drawing.Size(661, 415)
        Me.supréguas.TabIndex = 5
        Me.supréguas.Text = "16 Réguas"
        Me.supréguas.UseVisualStyleBackColor = True
        '
        'TextBox287
        '
        Me.TextBox287.Location = New System.Drawing.Point(471, 348)
        Me.TextBox287.Name = "TextBox287"
        Me.TextBox287.Size = New System.Drawing.Size(100, 20)
        Me.TextBox287.TabIndex = 5
        '
        'Label376
        '
        Me.Label376.AutoSize = True
        Me.Label376.Location = New System.Drawing.Point(383, 351)
        Me.Label376.Name = "Label376"
        Me.Label376.Size = New System.Drawing.Size(55, 13)
        Me.Label376.TabIndex = 39
        Me.Label376.Text = "5- Código "
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(386, 376)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(185, 28)
        Me.Button35.TabIndex = 6
        Me.Button35.Text = "Material"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Label327
        '
        Me.Label327.AutoSize = True
        Me.Label327.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label327.Location = New System.Drawing.Point(575, 386)
        Me.Label327.Name = "Label327"
        Me.Label327.Size = New System.Drawing.Size(68, 20)
        Me.Label327.TabIndex = 37
        Me.Label327.Text = "Tela 16"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(12, 391)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(271, 13)
        Me.Label93.TabIndex = 36
        Me.Label93.Text = "Ajustes válidos somente para as Réguas dos Superiores"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(12, 52)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(91, 13)
        Me.Label94.TabIndex = 35
        Me.Label94.Text = "2- Altura da régua"
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(169, 49)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(90, 20)
        Me.TextBox76.TabIndex = 2
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Location = New System.Drawing.Point(142, 87)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(117, 17)
        Me.RadioButton22.TabIndex = 4
        Me.RadioButton22.TabStop = True
        Me.RadioButton22.Text = "4- Não inserir régua"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Location = New System.Drawing.Point(15, 87)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton23.TabIndex = 3
        Me.RadioButton23.TabStop = True
        Me.RadioButton23.Text = "3- inserir régua"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(12, 18)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(113, 13)
        Me.Label95.TabIndex = 31
        Me.Label95.Text = "1- Espessura da régua"
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(169, 15)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(90, 20)
        Me.TextBox77.TabIndex = 1
        '
        'supprateleiras
        '
        Me.supprateleiras.Controls.Add(Me.TextBox288)
        Me.supprateleiras.Controls.Add(Me.Label377)
        Me.supprateleiras.Controls.Add(Me.Button36)
        Me.supprateleiras.Controls.Add(Me.Label328)
        Me.supprateleiras.Controls.Add(Me.Button7)
        Me.supprateleiras.Controls.Add(Me.Label96)
        Me.supprateleiras.Controls.Add(Me.Label97)
        Me.supprateleiras.Controls.Add(Me.TextBox78)
        Me.supprateleiras.Controls.Add(Me.Label98)
        Me.supprateleiras.Controls.Add(Me.TextBox79)
        Me.supprateleiras.Controls.Add(Me.Label99)
        Me.supprateleiras.Controls.Add(Me.TextBox80)
        Me.supprateleiras.Location = New System.Drawing.Point(4, 22)
        Me.supprateleiras.Name = "supprateleiras"
        Me.supprateleiras.Size = New System.Drawing.Size(661, 415)
        Me.supprateleiras.TabIndex = 6
        Me.supprateleiras.Text = "17 Prateleiras"
        Me.supprateleiras.UseVisualStyleBackColor = True
        '
        'TextBox288
        '
        Me.TextBox288.Location = New System.Drawing.Point(471, 348)
        Me.TextBox288.Name = "TextBox288"
        Me.TextBox288.Size = New System.Drawing.Size(100, 20)
        Me.TextBox288.TabIndex = 4
        '
        'Label377
        '
        Me.Label377.AutoSize = True
        Me.Label377.Location = New System.Drawing.Point(383, 351)
        Me.Label377.Name = "Label377"
        Me.Label377.Size = New System.Drawing.Size(55, 13)
        Me.Label377.TabIndex = 36
        Me.Label377.Text = "4- Código "
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(386, 376)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(185, 28)
        Me.Button36.TabIndex = 5
        Me.Button36.Text = "5- Material"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Label328
        '
        Me.Label328.AutoSize = True
        Me.Label328.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label328.Location = New System.Drawing.Point(575, 386)
        Me.Label328.Name = "Label328"
        Me.Label328.Size = New System.Drawing.Size(68, 20)
        Me.Label328.TabIndex = 34
        Me.Label328.Text = "Tela 17"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(15, 351)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(200, 28)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Importar valores dos Inferiores"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(12, 391)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(283, 13)
        Me.Label96.TabIndex = 33
        Me.Label96.Text = "Ajustes válidos somente para as Prateleiras dos Superiores"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(12, 83)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(190, 13)
        Me.Label97.TabIndex = 32
        Me.Label97.Text = "3- Folga total na largura das Prateleiras"
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(217, 80)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(90, 20)
        Me.TextBox78.TabIndex = 3
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(12, 49)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(123, 13)
        Me.Label98.TabIndex = 30
        Me.Label98.Text = "2- Recuo das Prateleiras"
        '
        'TextBox79
        '
        Me.TextBox79.Location = New System.Drawing.Point(217, 46)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(90, 20)
        Me.TextBox79.TabIndex = 2
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(12, 18)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(140, 13)
        Me.Label99.TabIndex = 28
        Me.Label99.Text = "1- Espessura das Prateleiras"
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(217, 15)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Size = New System.Drawing.Size(90, 20)
        Me.TextBox80.TabIndex = 1
        '
        'supagrupados
        '
        Me.supagrupados.Controls.Add(Me.Label448)
        Me.supagrupados.Controls.Add(Me.TextBox316)
        Me.supagrupados.Controls.Add(Me.Label383)
        Me.supagrupados.Controls.Add(Me.Button51)
        Me.supagrupados.Controls.Add(Me.TextBox317)
        Me.supagrupados.Controls.Add(Me.Label410)
        Me.supagrupados.Controls.Add(Me.Button52)
        Me.supagrupados.Controls.Add(Me.Label329)
        Me.supagrupados.Controls.Add(Me.Button8)
        Me.supagrupados.Controls.Add(Me.Label106)
        Me.supagrupados.Controls.Add(Me.Label107)
        Me.supagrupados.Controls.Add(Me.TextBox86)
        Me.supagrupados.Controls.Add(Me.Label108)
        Me.supagrupados.Controls.Add(Me.TextBox87)
        Me.supagrupados.Controls.Add(Me.Label109)
        Me.supagrupados.Controls.Add(Me.TextBox88)
        Me.supagrupados.Controls.Add(Me.Label110)
        Me.supagrupados.Controls.Add(Me.TextBox89)
        Me.supagrupados.Controls.Add(Me.Label111)
        Me.supagrupados.Controls.Add(Me.TextBox90)
        Me.supagrupados.Location = New System.Drawing.Point(4, 22)
        Me.supagrupados.Name = "supagrupados"
        Me.supagrupados.Size = New System.Drawing.Size(661, 415)
        Me.supagrupados.TabIndex = 7
        Me.supagrupados.Text = "18Agrupados"
        Me.supagrupados.UseVisualStyleBackColor = True
        '
        'Label448
        '
        Me.Label448.AutoSize = True
        Me.Label448.Location = New System.Drawing.Point(12, 270)
        Me.Label448.Name = "Label448"
        Me.Label448.Size = New System.Drawing.Size(237, 39)
        Me.Label448.TabIndex = 54
        Me.Label448.Text = "Obs:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Se na tela 11 estiver a opção de porta embutida," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "os v" & _
    "alores dos ítens 3 e 4 não terão efeito" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TextBox316
        '
        Me.TextBox316.Location = New System.Drawing.Point(422, 50)
        Me.TextBox316.Name = "TextBox316"
        Me.TextBox316.Size = New System.Drawing.Size(100, 20)
        Me.TextBox316.TabIndex = 7
        '
        'Label383
        '
        Me.Label383.AutoSize = True
        Me.Label383.Location = New System.Drawing.Point(322, 53)
        Me.Label383.Name = "Label383"
        Me.Label383.Size = New System.Drawing.Size(91, 13)
        Me.Label383.TabIndex = 53
        Me.Label383.Text = "7- Código Lat. Int."
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(386, 376)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(185, 28)
        Me.Button51.TabIndex = 9
        Me.Button51.Text = "9- Material 37 Lateral Interna"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'TextBox317
        '
        Me.TextBox317.Location = New System.Drawing.Point(422, 15)
        Me.TextBox317.Name = "TextBox317"
        Me.TextBox317.Size = New System.Drawing.Size(100, 20)
        Me.TextBox317.TabIndex = 6
        '
        'Label410
        '
        Me.Label410.AutoSize = True
        Me.Label410.Location = New System.Drawing.Point(322, 18)
        Me.Label410.Name = "Label410"
        Me.Label410.Size = New System.Drawing.Size(94, 13)
        Me.Label410.TabIndex = 52
        Me.Label410.Text = "6- Código Lat. Ext."
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(386, 342)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(185, 28)
        Me.Button52.TabIndex = 8
        Me.Button52.Text = "8- Material Lateral Externa"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Label329
        '
        Me.Label329.AutoSize = True
        Me.Label329.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label329.Location = New System.Drawing.Point(575, 386)
        Me.Label329.Name = "Label329"
        Me.Label329.Size = New System.Drawing.Size(68, 20)
        Me.Label329.TabIndex = 44
        Me.Label329.Text = "Tela 18"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(15, 351)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(200, 28)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Importar valores dos Inferiores"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(12, 391)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(285, 13)
        Me.Label106.TabIndex = 43
        Me.Label106.Text = "Ajustes válidos somente para os Agrupados dos Superiores"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(12, 135)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(132, 13)
        Me.Label107.TabIndex = 42
        Me.Label107.Text = "5- Recuo da lateral interna"
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(213, 132)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(90, 20)
        Me.TextBox86.TabIndex = 5
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(12, 107)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(133, 13)
        Me.Label108.TabIndex = 40
        Me.Label108.Text = "4- Porta com lateral interna"
        '
        'TextBox87
        '
        Me.TextBox87.Location = New System.Drawing.Point(213, 104)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(90, 20)
        Me.TextBox87.TabIndex = 4
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(12, 78)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(136, 13)
        Me.Label109.TabIndex = 38
        Me.Label109.Text = "3- Porta com lateral externa"
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(213, 75)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(90, 20)
    End Sub
End Class
