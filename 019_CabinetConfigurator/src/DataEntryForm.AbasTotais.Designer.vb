Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    'ATENÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()


        TextBox88.TabIndex = 3

        Label110.AutoSize = True
        Label110.Location = New System.Drawing.Point(12, 49)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(149, 13)
        Label110.TabIndex = 36
        Label110.Text = "2- Espessura da lateral interna"

        TextBox89.Location = New System.Drawing.Point(213, 46)
        TextBox89.Name = "TextBox89"
        TextBox89.Size = New System.Drawing.Size(90, 20)
        TextBox89.TabIndex = 2

        Label111.AutoSize = True
        Label111.Location = New System.Drawing.Point(12, 18)
        Label111.Name = "Label111"
        Label111.Size = New System.Drawing.Size(152, 13)
        Label111.TabIndex = 34
        Label111.Text = "1- Espessura da lateral externa"

        TextBox90.Location = New System.Drawing.Point(213, 15)
        TextBox90.Name = "TextBox90"
        TextBox90.Size = New System.Drawing.Size(90, 20)
        TextBox90.TabIndex = 1

        suppuxadores.Controls.Add(Me.Label330)
        suppuxadores.Controls.Add(Me.Button9)
        suppuxadores.Controls.Add(Me.Label112)
        suppuxadores.Controls.Add(Me.TextBox91)
        suppuxadores.Controls.Add(Me.Label113)
        suppuxadores.Controls.Add(Me.TextBox92)
        suppuxadores.Controls.Add(Me.Label114)
        suppuxadores.Location = New System.Drawing.Point(4, 22)
        suppuxadores.Name = "suppuxadores"
        suppuxadores.Size = New System.Drawing.Size(661, 415)
        suppuxadores.TabIndex = 8
        suppuxadores.Text = "19 Puxadores"
        suppuxadores.UseVisualStyleBackColor = True

        Label330.AutoSize = True
        Label330.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label330.Location = New System.Drawing.Point(575, 386)
        Label330.Name = "Label330"
        Label330.Size = New System.Drawing.Size(68, 20)
        Label330.TabIndex = 41
        Label330.Text = "Tela 19"

        Button9.Location = New System.Drawing.Point(15, 351)
        Button9.Name = "Button9"
        Button9.Size = New System.Drawing.Size(200, 28)
        Button9.TabIndex = 3
        Button9.Text = "Importar valores dos Inferiores"
        Button9.UseVisualStyleBackColor = True
        Label112.AutoSize = True
        Label112.Location = New System.Drawing.Point(12, 46)
        Label112.Name = "Label112"
        Label112.Size = New System.Drawing.Size(209, 13)
        Label112.TabIndex = 40
        Label112.Text = "2- Distância do Puxador com topo da porta"
        TextBox91.Location = New System.Drawing.Point(248, 41)
        TextBox91.Name = "TextBox91"
        TextBox91.Size = New System.Drawing.Size(90, 20)
        TextBox91.TabIndex = 2
        Label113.AutoSize = True
        Label113.Location = New System.Drawing.Point(12, 18)
        Label113.Name = "Label113"
        Label113.Size = New System.Drawing.Size(216, 13)
        Label113.TabIndex = 38
        Label113.Text = "1- Distância do Puxador com lateral da porta"
        TextBox92.Location = New System.Drawing.Point(248, 15)
        TextBox92.Name = "TextBox92"
        TextBox92.Size = New System.Drawing.Size(90, 20)
        TextBox92.TabIndex = 1
        Label114.AutoSize = True
        Label114.Location = New System.Drawing.Point(12, 391)
        Label114.Name = "Label114"
        Label114.Size = New System.Drawing.Size(284, 13)
        Label114.TabIndex = 36
        Label114.Text = "Ajustes válidos somente para os Puxadores dos Superiores"
        suprodateto.Controls.Add(TextBox282)
        suprodateto.Controls.Add(Label371)
        suprodateto.Controls.Add(Button39)
        suprodateto.Controls.Add(Label331)
        suprodateto.Controls.Add(Label115)
        suprodateto.Controls.Add(Label116)
        suprodateto.Controls.Add(TextBox93)
        suprodateto.Controls.Add(Label117)
        suprodateto.Controls.Add(TextBox94)
        suprodateto.Location = New System.Drawing.Point(4, 22)
        suprodateto.Name = "suprodateto"
        suprodateto.Size = New System.Drawing.Size(661, 415)
        suprodateto.TabIndex = 9
        suprodateto.Text = "20 Rodateto"
        suprodateto.UseVisualStyleBackColor = True
        TextBox282.Location = New System.Drawing.Point(471, 348)
        TextBox282.Name = "TextBox282"
        TextBox282.Size = New System.Drawing.Size(100, 20)
        TextBox282.TabIndex = 3
        Label371.AutoSize = True
        Label371.Location = New System.Drawing.Point(383, 351)
        Label371.Name = "Label371"
        Label371.Size = New System.Drawing.Size(55, 13)
        Label371.TabIndex = 38
        Label371.Text = "3- Código "
        Button39.Location = New System.Drawing.Point(386, 376)
        Button39.Name = "Button39"
        Button39.Size = New System.Drawing.Size(185, 28)
        Button39.TabIndex = 4
        Button39.Text = "4- Material"
        Button39.UseVisualStyleBackColor = True
        Label331.AutoSize = True
        Label331.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label331.Location = New System.Drawing.Point(575, 386)
        Label331.Name = "Label331"
        Label331.Size = New System.Drawing.Size(68, 20)
        Label331.TabIndex = 36
        Label331.Text = "Tela 20"
        Label115.AutoSize = True
        Label115.Location = New System.Drawing.Point(12, 391)
        Label115.Name = "Label115"
        Label115.Size = New System.Drawing.Size(267, 13)
        Label115.TabIndex = 35
        Label115.Text = "Ajustes válidos somente para o Rodapé dos Superiores"
        Label116.AutoSize = True
        Label116.Location = New System.Drawing.Point(12, 49)
        Label116.Name = "Label116"
        Label116.Size = New System.Drawing.Size(113, 13)
        Label116.TabIndex = 34
        Label116.Text = "2- Recuo do Rodateto"
        TextBox93.Location = New System.Drawing.Point(213, 46)
        TextBox93.Name = "TextBox93"
        TextBox93.Size = New System.Drawing.Size(90, 20)
        TextBox93.TabIndex = 2
        Label117.AutoSize = True
        Label117.Location = New System.Drawing.Point(12, 18)
        Label117.Name = "Label117"
        Label117.Size = New System.Drawing.Size(130, 13)
        Label117.TabIndex = 32
        Label117.Text = "1- Espessura do Rodateto"
        TextBox94.Location = New System.Drawing.Point(213, 15)
        TextBox94.Name = "TextBox94"
        TextBox94.Size = New System.Drawing.Size(90, 20)
        TextBox94.TabIndex = 1
        totais.Controls.Add(Me.TabControl4)
        totais.Location = New System.Drawing.Point(4, 22)
        totais.Name = "totais"
        totais.Padding = New System.Windows.Forms.Padding(3)
        totais.Size = New System.Drawing.Size(661, 437)
        totais.TabIndex = 3
        totais.Text = "Totais"
        totais.UseVisualStyleBackColor = True
        TabControl4.Controls.Add(Me.totportas)
        TabControl4.Controls.Add(Me.totfundos)
        TabControl4.Controls.Add(Me.totbase)
        TabControl4.Controls.Add(Me.tottampa)
        TabControl4.Controls.Add(Me.totlaterais)
        TabControl4.Controls.Add(Me.totrodapé)
        TabControl4.Controls.Add(Me.totagrupados)
        TabControl4.Controls.Add(Me.totinternos)
        TabControl4.Controls.Add(Me.totgavetas)
        TabControl4.Controls.Add(Me.totpuxadores)
        TabControl4.Controls.Add(Me.totmaleiro)
        TabControl4.Location = New System.Drawing.Point(-4, 0)
        TabControl4.Name = "TabControl4"
        TabControl4.SelectedIndex = 0
        TabControl4.Size = New System.Drawing.Size(669, 441)
        TabControl4.TabIndex = 0
        totportas.Controls.Add(Me.Label332)
        totportas.Controls.Add(Me.Button10)
        totportas.Controls.Add(Me.Label137)
        totportas.Controls.Add(Me.GroupBox12)
        totportas.Controls.Add(Me.GroupBox15)
        totportas.Controls.Add(Me.GroupBox14)
        totportas.Controls.Add(Me.GroupBox11)
        totportas.Controls.Add(Me.GroupBox13)
        totportas.Location = New System.Drawing.Point(4, 22)
        totportas.Name = "totportas"
        totportas.Padding = New System.Windows.Forms.Padding(3)
        totportas.Size = New System.Drawing.Size(661, 415)
        totportas.TabIndex = 0
        totportas.Text = "21 Portas"
        totportas.UseVisualStyleBackColor = True

        Label332.AutoSize = True
        Label332.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label332.Location = New System.Drawing.Point(575, 386)
        Label332.Name = "Label332"
        Label332.Size = New System.Drawing.Size(68, 20)
        Label332.TabIndex = 25
        Label332.Text = "Tela 21"

        Button10.Location = New System.Drawing.Point(442, 341)
        Button10.Name = "Button10"
        Button10.Size = New System.Drawing.Size(201, 28)
        Button10.TabIndex = 36
        Button10.Text = "Importar valores dos Inferiores"
        Button10.UseVisualStyleBackColor = True
        Label137.AutoSize = True
        Label137.Location = New System.Drawing.Point(12, 397)
        Label137.Name = "Label137"
        Label137.Size = New System.Drawing.Size(243, 13)
        Label137.TabIndex = 17
        Label137.Text = "Ajustes válidos somente para as Portas dos Totais"
        GroupBox12.Controls.Add(Me.Label413)
        GroupBox12.Controls.Add(Me.TextBox320)
        GroupBox12.Controls.Add(Me.TextBox318)
        GroupBox12.Controls.Add(Me.Label411)
        GroupBox12.Controls.Add(Me.TextBox100)
        GroupBox12.Controls.Add(Me.Button40)
        GroupBox12.Controls.Add(Me.Label123)
        GroupBox12.Controls.Add(Me.TextBox101)
        GroupBox12.Controls.Add(Me.Label124)
        GroupBox12.Controls.Add(Me.Label125)
        GroupBox12.Controls.Add(Me.TextBox102)
        GroupBox12.Controls.Add(Me.Label126)
        GroupBox12.Controls.Add(Me.TextBox103)
        GroupBox12.Location = New System.Drawing.Point(222, 6)
        GroupBox12.Name = "GroupBox12"
        GroupBox12.Size = New System.Drawing.Size(200, 243)
        GroupBox12.TabIndex = 11
        GroupBox12.TabStop = False
        GroupBox12.Text = "Porta de Embutir - B"

        Label413.AutoSize = True
        Label413.Location = New System.Drawing.Point(6, 135)
        Label413.Name = "Label413"
        Label413.Size = New System.Drawing.Size(89, 13)
        Label413.TabIndex = 24
        Label413.Text = "21- Esp. da Porta"
        TextBox320.Location = New System.Drawing.Point(123, 128)
        TextBox320.Name = "TextBox320"
        TextBox320.Size = New System.Drawing.Size(60, 20)
        TextBox320.TabIndex = 12
        TextBox318.Location = New System.Drawing.Point(83, 179)
        TextBox318.Name = "TextBox318"
        TextBox318.Size = New System.Drawing.Size(100, 20)
        TextBox318.TabIndex = 13
        Label411.AutoSize = True
        Label411.Location = New System.Drawing.Point(6, 182)
        Label411.Name = "Label411"
        Label411.Size = New System.Drawing.Size(61, 13)
        Label411.TabIndex = 23
        Label411.Text = "22- Código "
        TextBox100.Location = New System.Drawing.Point(123, 102)
        TextBox100.Name = "TextBox100"
        TextBox100.Size = New System.Drawing.Size(60, 20)
        TextBox100.TabIndex = 11
        Button40.Location = New System.Drawing.Point(9, 211)
        Button40.Name = "Button40"
        Button40.Size = New System.Drawing.Size(178, 23)
        Button40.TabIndex = 33
        Button40.Text = "32 - Material 38 - Porta B"
        Button40.UseVisualStyleBackColor = True
        Label123.AutoSize = True
        Label123.Location = New System.Drawing.Point(6, 105)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(91, 13)
        Label123.TabIndex = 7
        Label123.Text = "8- Entre as Portas"
        TextBox101.Location = New System.Drawing.Point(123, 75)
        TextBox101.Name = "TextBox101"
        TextBox101.Size = New System.Drawing.Size(60, 20)
        TextBox101.TabIndex = 10
        Label124.AutoSize = True
        Label124.Location = New System.Drawing.Point(6, 80)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(106, 13)
        Label124.TabIndex = 5
        Label124.Text = "7- Porta com chapéu"
        Label125.AutoSize = True
        Label125.Location = New System.Drawing.Point(6, 26)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(102, 13)
        Label125.TabIndex = 1
        Label125.Text = "5- Porta com Lateral"
        TextBox102.Location = New System.Drawing.Point(123, 49)
        TextBox102.Name = "TextBox102"
        TextBox102.Size = New System.Drawing.Size(60, 20)
        TextBox102.TabIndex = 9
        Label126.AutoSize = True
        Label126.Location = New System.Drawing.Point(6, 52)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(94, 13)
        Label126.TabIndex = 3
        Label126.Text = "6- Porta com Base"
        TextBox103.Location = New System.Drawing.Point(123, 23)
        TextBox103.Name = "TextBox103"
        TextBox103.Size = New System.Drawing.Size(60, 20)
        TextBox103.TabIndex = 8
        GroupBox15.Controls.Add(Me.RadioButton29)
        GroupBox15.Controls.Add(Me.RadioButton28)
        GroupBox15.Controls.Add(Me.RadioButton27)
        GroupBox15.Controls.Add(Me.RadioButton26)
        GroupBox15.Location = New System.Drawing.Point(433, 255)
        GroupBox15.Name = "GroupBox15"
        GroupBox15.Size = New System.Drawing.Size(216, 67)
        GroupBox15.TabIndex = 14
        GroupBox15.TabStop = False
        GroupBox15.Text = "Tipo de Porta inicial"

        RadioButton29.AutoSize = True
        RadioButton29.Location = New System.Drawing.Point(102, 42)
        RadioButton29.Name = "RadioButton29"
        RadioButton29.Size = New System.Drawing.Size(110, 17)
        RadioButton29.TabIndex = 31
        RadioButton29.TabStop = True
        RadioButton29.Text = "30- Correr Externa"
        RadioButton29.UseVisualStyleBackColor = True
        RadioButton28.AutoSize = True
        RadioButton28.Location = New System.Drawing.Point(103, 19)
        RadioButton28.Name = "RadioButton28"
        RadioButton28.Size = New System.Drawing.Size(107, 17)
        RadioButton28.TabIndex = 30
        RadioButton28.TabStop = True
        RadioButton28.Text = "29- Correr Interna"
        RadioButton28.UseVisualStyleBackColor = True
        RadioButton27.AutoSize = True
        RadioButton27.Location = New System.Drawing.Point(9, 42)
        RadioButton27.Name = "RadioButton27"
        RadioButton27.Size = New System.Drawing.Size(78, 17)
        RadioButton27.TabIndex = 29
        RadioButton27.TabStop = True
        RadioButton27.Text = "28- Embutir"
        RadioButton27.UseVisualStyleBackColor = True
        RadioButton26.AutoSize = True
        RadioButton26.Location = New System.Drawing.Point(9, 19)
        RadioButton26.Name = "RadioButton26"
        RadioButton26.Size = New System.Drawing.Size(86, 17)
        RadioButton26.TabIndex = 28
        RadioButton26.TabStop = True
        RadioButton26.Text = "27- Sobrepor"
        RadioButton26.UseVisualStyleBackColor = True
        GroupBox14.Controls.Add(Me.Button54)
        GroupBox14.Controls.Add(Me.Label416)
        GroupBox14.Controls.Add(Me.TextBox323)
        GroupBox14.Controls.Add(Me.TextBox319)
        GroupBox14.Controls.Add(Me.TextBox108)
        GroupBox14.Controls.Add(Me.Label412)
        GroupBox14.Controls.Add(Me.Label131)
        GroupBox14.Controls.Add(Me.TextBox109)
        GroupBox14.Controls.Add(Me.Label132)
        GroupBox14.Controls.Add(Me.TextBox110)
        GroupBox14.Controls.Add(Me.Label133)
        GroupBox14.Controls.Add(Me.Label134)
        GroupBox14.Controls.Add(Me.TextBox111)
        GroupBox14.Controls.Add(Me.Label135)
        GroupBox14.Controls.Add(Me.TextBox112)
        GroupBox14.Location = New System.Drawing.Point(14, 255)
        GroupBox14.Name = "GroupBox14"
        GroupBox14.Size = New System.Drawing.Size(408, 136)
        GroupBox14.TabIndex = 13
        GroupBox14.TabStop = False
        GroupBox14.Text = "Porta de Correr Externas - D"

        Button54.Location = New System.Drawing.Point(217, 102)
        Button54.Name = "Button54"
        Button54.Size = New System.Drawing.Size(178, 23)
        Button54.TabIndex = 35
        Button54.Text = "34 - Material 40 - Porta D"
        Button54.UseVisualStyleBackColor = True
        Label416.AutoSize = True
        Label416.Location = New System.Drawing.Point(218, 26)
        Label416.Name = "Label416"
        Label416.Size = New System.Drawing.Size(89, 13)
        Label416.TabIndex = 28
        Label416.Text = "25- Esp. da Porta"
        TextBox323.Location = New System.Drawing.Point(335, 23)
        TextBox323.Name = "TextBox323"
        TextBox323.Size = New System.Drawing.Size(60, 20)
        TextBox323.TabIndex = 25
        TextBox319.Location = New System.Drawing.Point(295, 77)
        TextBox319.Name = "TextBox319"
        TextBox319.Size = New System.Drawing.Size(100, 20)
        TextBox319.TabIndex = 27
        TextBox108.Location = New System.Drawing.Point(335, 49)
        TextBox108.Name = "TextBox108"
        TextBox108.Size = New System.Drawing.Size(60, 20)
        TextBox108.TabIndex = 26
        Label412.AutoSize = True
        Label412.Location = New System.Drawing.Point(221, 80)
        Label412.Name = "Label412"
        Label412.Size = New System.Drawing.Size(61, 13)
        Label412.TabIndex = 23
        Label412.Text = "26- Código "
        Label131.AutoSize = True
        Label131.Location = New System.Drawing.Point(218, 52)
        Label131.Name = "Label131"
        Label131.Size = New System.Drawing.Size(109, 13)
        Label131.TabIndex = 9
        Label131.Text = "18- Distância do trilho"
        TextBox109.Location = New System.Drawing.Point(128, 102)
        TextBox109.Name = "TextBox109"
        TextBox109.Size = New System.Drawing.Size(60, 20)
        TextBox109.TabIndex = 24
        Label132.AutoSize = True
        Label132.Location = New System.Drawing.Point(6, 105)
        Label132.Name = "Label132"
        Label132.Size = New System.Drawing.Size(103, 13)
        Label132.TabIndex = 7
        Label132.Text = "17- Sobr. das Portas"
        TextBox110.Location = New System.Drawing.Point(128, 77)
        TextBox110.Name = "TextBox110"
        TextBox110.Size = New System.Drawing.Size(60, 20)
        TextBox110.TabIndex = 23
        Label133.AutoSize = True
        Label133.Location = New System.Drawing.Point(6, 80)
        Label133.Name = "Label133"
        Label133.Size = New System.Drawing.Size(112, 13)
        Label133.TabIndex = 5
        Label133.Text = "16- Porta com chapéu"
        Label134.AutoSize = True
        Label134.Location = New System.Drawing.Point(6, 26)
        Label134.Name = "Label134"
        Label134.Size = New System.Drawing.Size(108, 13)
        Label134.TabIndex = 1
        Label134.Text = "14- Porta com Lateral"
        TextBox111.Location = New System.Drawing.Point(128, 51)
        TextBox111.Name = "TextBox111"
        TextBox111.Size = New System.Drawing.Size(60, 20)
        TextBox111.TabIndex = 22
        Label135.AutoSize = True
        Label135.Location = New System.Drawing.Point(6, 52)
        Label135.Name = "Label135"
        Label135.Size = New System.Drawing.Size(100, 13)
        Label135.TabIndex = 3
        Label135.Text = "15- Porta com Base"
        TextBox112.Location = New System.Drawing.Point(128, 23)
        TextBox112.Name = "TextBox112"
        TextBox112.Size = New System.Drawing.Size(60, 20)
        TextBox112.TabIndex = 21
        GroupBox11.Controls.Add(Me.Label417)
        GroupBox11.Controls.Add(Me.TextBox324)
        GroupBox11.Controls.Add(Me.Button37)
        GroupBox11.Controls.Add(Me.Label415)
        GroupBox11.Controls.Add(Me.TextBox322)
        GroupBox11.Controls.Add(Me.TextBox95)
        GroupBox11.Controls.Add(Me.Label118)
        GroupBox11.Controls.Add(Me.TextBox96)
        GroupBox11.Controls.Add(Me.Label119)
        GroupBox11.Controls.Add(Me.TextBox97)
        GroupBox11.Controls.Add(Me.Label120)
        GroupBox11.Controls.Add(Me.Label121)
        GroupBox11.Controls.Add(Me.TextBox98)
        GroupBox11.Controls.Add(Me.Label122)
        GroupBox11.Controls.Add(Me.TextBox99)
        GroupBox11.Location = New System.Drawing.Point(433, 6)
        GroupBox11.Name = "GroupBox11"
        GroupBox11.Size = New System.Drawing.Size(216, 243)
        GroupBox11.TabIndex = 12
        GroupBox11.TabStop = False
        GroupBox11.Text = "Porta de Correr Internas - C"

        Label417.AutoSize = True
        Label417.Location = New System.Drawing.Point(6, 182)
        Label417.Name = "Label417"
        Label417.Size = New System.Drawing.Size(61, 13)
        Label417.TabIndex = 29
        Label417.Text = "24- Código "
        TextBox324.Location = New System.Drawing.Point(100, 179)
        TextBox324.Name = "TextBox324"
        TextBox324.Size = New System.Drawing.Size(100, 20)
        TextBox324.TabIndex = 20
        Button37.Location = New System.Drawing.Point(22, 211)
        Button37.Name = "Button37"
        Button37.Size = New System.Drawing.Size(178, 23)
        Button37.TabIndex = 34
        Button37.Text = "33 - Material 39 - Porta C"
        Button37.UseVisualStyleBackColor = True
        Label415.AutoSize = True
        Label415.Location = New System.Drawing.Point(6, 132)
        Label415.Name = "Label415"
        Label415.Size = New System.Drawing.Size(89, 13)
        Label415.TabIndex = 26
        Label415.Text = "23- Esp. da Porta"
        TextBox322.Location = New System.Drawing.Point(140, 129)
        TextBox322.Name = "TextBox322"
        TextBox322.Size = New System.Drawing.Size(60, 20)
        TextBox322.TabIndex = 18
        TextBox95.Location = New System.Drawing.Point(140, 153)
        TextBox95.Name = "TextBox95"
        TextBox95.Size = New System.Drawing.Size(60, 20)
        TextBox95.TabIndex = 19
        Label118.AutoSize = True
        Label118.Location = New System.Drawing.Point(6, 156)
        Label118.Name = "Label118"
        Label118.Size = New System.Drawing.Size(109, 13)
        Label118.TabIndex = 9
        Label118.Text = "13- Distância do trilho"
        TextBox96.Location = New System.Drawing.Point(140, 103)
        TextBox96.Name = "TextBox96"
        TextBox96.Size = New System.Drawing.Size(60, 20)
        TextBox96.TabIndex = 17
        Label119.AutoSize = True
        Label119.Location = New System.Drawing.Point(5, 106)
        Label119.Name = "Label119"
        Label119.Size = New System.Drawing.Size(103, 13)
        Label119.TabIndex = 7
        Label119.Text = "12- Sobr. das Portas"
        TextBox97.Location = New System.Drawing.Point(140, 77)
        TextBox97.Name = "TextBox97"
        TextBox97.Size = New System.Drawing.Size(60, 20)
        TextBox97.TabIndex = 16
        Label120.AutoSize = True
        Label120.Location = New System.Drawing.Point(6, 80)
        Label120.Name = "Label120"
        Label120.Size = New System.Drawing.Size(112, 13)
        Label120.TabIndex = 5
        Label120.Text = "11- Porta com chapéu"
        Label121.AutoSize = True
        Label121.Location = New System.Drawing.Point(6, 26)
        Label121.Name = "Label121"
        Label121.Size = New System.Drawing.Size(102, 13)
        Label121.TabIndex = 1
        Label121.Text = "9- Porta com Lateral"
        TextBox98.Location = New System.Drawing.Point(140, 49)
        TextBox98.Name = "TextBox98"
        TextBox98.Size = New System.Drawing.Size(60, 20)
        TextBox98.TabIndex = 15
        Label122.AutoSize = True
        Label122.Location = New System.Drawing.Point(6, 52)
        Label122.Name = "Label122"
        Label122.Size = New System.Drawing.Size(100, 13)
        Label122.TabIndex = 3
        Label122.Text = "10- Porta com Base"
        TextBox99.Location = New System.Drawing.Point(140, 23)
        TextBox99.Name = "TextBox99"
        TextBox99.Size = New System.Drawing.Size(60, 20)
        TextBox99.TabIndex = 14
        GroupBox13.Controls.Add(Me.TextBox289)
        GroupBox13.Controls.Add(Me.Label378)
        GroupBox13.Controls.Add(Me.TextBox104)
        GroupBox13.Controls.Add(Me.Label127)
        GroupBox13.Controls.Add(Me.TextBox105)
        GroupBox13.Controls.Add(Me.Label128)
        GroupBox13.Controls.Add(Me.Button53)
        GroupBox13.Controls.Add(Me.Label136)
        GroupBox13.Controls.Add(Me.TextBox113)
        GroupBox13.Controls.Add(Me.Label129)
        GroupBox13.Controls.Add(Me.TextBox106)
        GroupBox13.Controls.Add(Me.Label130)
        GroupBox13.Controls.Add(Me.TextBox107)
        GroupBox13.Location = New System.Drawing.Point(14, 6)
        GroupBox13.Name = "GroupBox13"
        GroupBox13.Size = New System.Drawing.Size(200, 243)
        GroupBox13.TabIndex = 10
        GroupBox13.TabStop = False
        GroupBox13.Text = "Porta de Sobrepor - A"

        TextBox289.Location = New System.Drawing.Point(86, 179)
        TextBox289.Name = "TextBox289"
        TextBox289.Size = New System.Drawing.Size(100, 20)
        TextBox289.TabIndex = 7
        Label378.AutoSize = True
        Label378.Location = New System.Drawing.Point(9, 182)
        Label378.Name = "Label378"
        Label378.Size = New System.Drawing.Size(61, 13)
        Label378.TabIndex = 21
        Label378.Text = "20- Código "
        TextBox104.Location = New System.Drawing.Point(126, 101)
        TextBox104.Name = "TextBox104"
        TextBox104.Size = New System.Drawing.Size(60, 20)
        TextBox104.TabIndex = 4
        Label127.AutoSize = True
        Label127.Location = New System.Drawing.Point(9, 106)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(91, 13)
        Label127.TabIndex = 7
        Label127.Text = "4- Entre as Portas"
        TextBox105.Location = New System.Drawing.Point(126, 75)
        TextBox105.Name = "TextBox105"
        TextBox105.Size = New System.Drawing.Size(60, 20)
        TextBox105.TabIndex = 3
        Label128.AutoSize = True
        Label128.Location = New System.Drawing.Point(6, 80)
        Label128.Name = "Label128"
        Label128.Size = New System.Drawing.Size(106, 13)
        Label128.TabIndex = 5
        Label128.Text = "3- Porta com chapéu"
        Button53.Location = New System.Drawing.Point(8, 211)
        Button53.Name = "Button53"
        Button53.Size = New System.Drawing.Size(178, 23)
        Button53.TabIndex = 32
        Button53.Text = "31 - Material - Porta A"
        Button53.UseVisualStyleBackColor = True
        Label136.AutoSize = True
        Label136.Location = New System.Drawing.Point(8, 130)
        Label136.Name = "Label136"
        Label136.Size = New System.Drawing.Size(89, 13)
        Label136.TabIndex = 16
        Label136.Text = "19- Esp. da Porta"
        TextBox113.Location = New System.Drawing.Point(126, 127)
        TextBox113.Name = "TextBox113"
        TextBox113.Size = New System.Drawing.Size(60, 20)
        TextBox113.TabIndex = 5
        Label129.AutoSize = True
        Label129.Location = New System.Drawing.Point(6, 26)
        Label129.Name = "Label129"
        Label129.Size = New System.Drawing.Size(102, 13)
        Label129.TabIndex = 1
        Label129.Text = "1- Porta com Lateral"
        TextBox106.Location = New System.Drawing.Point(126, 49)
        TextBox106.Name = "TextBox106"
        TextBox106.Size = New System.Drawing.Size(60, 20)
        TextBox106.TabIndex = 2
        Label130.AutoSize = True
        Label130.Location = New System.Drawing.Point(6, 52)
        Label130.Name = "Label130"
        Label130.Size = New System.Drawing.Size(94, 13)
        Label130.TabIndex = 3
        Label130.Text = "2- Porta com Base"
        TextBox107.Location = New System.Drawing.Point(126, 23)
        TextBox107.Name = "TextBox107"
        TextBox107.Size = New System.Drawing.Size(60, 20)
        TextBox107.TabIndex = 1
        totfundos.Controls.Add(Me.TextBox291)
        totfundos.Controls.Add(Me.Label380)
        totfundos.Controls.Add(Me.Button41)
        totfundos.Controls.Add(Me.Label333)
        totfundos.Controls.Add(Me.Button11)
        totfundos.Controls.Add(Me.Label138)
        totfundos.Controls.Add(Me.Label139)
        totfundos.Controls.Add(Me.TextBox114)
        totfundos.Controls.Add(Me.CheckBox9)
        totfundos.Controls.Add(Me.Label140)
        totfundos.Controls.Add(Me.TextBox115)
        totfundos.Controls.Add(Me.Label141)
        totfundos.Controls.Add(Me.TextBox116)
        totfundos.Controls.Add(Me.Label142)
        totfundos.Controls.Add(Me.TextBox117)
        totfundos.Controls.Add(Me.Label143)
        totfundos.Controls.Add(Me.TextBox118)
        totfundos.Controls.Add(Me.Label144)
        totfundos.Controls.Add(Me.TextBox119)
        totfundos.Location = New System.Drawing.Point(4, 22)
        totfundos.Name = "totfundos"
        totfundos.Padding = New System.Windows.Forms.Padding(3)
        totfundos.Size = New System.Drawing.Size(661, 415)
        totfundos.TabIndex = 1
        totfundos.Text = "22 Fundos"
        totfundos.UseVisualStyleBackColor = True

        TextBox291.Location = New System.Drawing.Point(471, 348)
        TextBox291.Name = "TextBox291"
        TextBox291.Size = New System.Drawing.Size(100, 20)
        TextBox291.TabIndex = 8
        Label380.AutoSize = True
        Label380.Location = New System.Drawing.Point(383, 351)
        Label380.Name = "Label380"
        Label380.Size = New System.Drawing.Size(55, 13)
        Label380.TabIndex = 33
        Label380.Text = "8- Código "
        Button41.Location = New System.Drawing.Point(386, 376)
        Button41.Name = "Button41"
        Button41.Size = New System.Drawing.Size(185, 28)
        Button41.TabIndex = 9
        Button41.Text = "9- Material"
        Button41.UseVisualStyleBackColor = True
        Label333.AutoSize = True
        Label333.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label333.Location = New System.Drawing.Point(575, 386)
        Label333.Name = "Label333"
        Label333.Size = New System.Drawing.Size(68, 20)
        Label333.TabIndex = 31
        Label333.Text = "Tela 22"
        Button11.Location = New System.Drawing.Point(15, 351)
        Button11.Name = "Button11"
        Button11.Size = New System.Drawing.Size(200, 28)
        Button11.TabIndex = 10
        Button11.Text = "Importar valores dos Inferiores"
        Button11.UseVisualStyleBackColor = True
        Label138.AutoSize = True
        Label138.Location = New System.Drawing.Point(6, 389)
        Label138.Name = "Label138"
        Label138.Size = New System.Drawing.Size(238, 13)
        Label138.TabIndex = 30
        Label138.Text = "Ajustes válidos somente para o Fundo dos Totais"
        Label139.AutoSize = True
        Label139.Location = New System.Drawing.Point(6, 153)
        Label139.Name = "Label139"
        Label139.Size = New System.Drawing.Size(194, 13)
        Label139.TabIndex = 29
        Label139.Text = "6- Afastamento do Fundo com a parede"
        TextBox114.Location = New System.Drawing.Point(217, 150)
        TextBox114.Name = "TextBox114"
        TextBox114.Size = New System.Drawing.Size(90, 20)
        TextBox114.TabIndex = 6
        CheckBox9.AutoSize = True
        CheckBox9.Location = New System.Drawing.Point(9, 189)
        CheckBox9.Name = "CheckBox9"
        CheckBox9.Size = New System.Drawing.Size(248, 17)
        CheckBox9.TabIndex = 7
        CheckBox9.Text = "7- Desconsiderar ajustes do Fundo e fazer total"
        CheckBox9.UseVisualStyleBackColor = True
        Label140.AutoSize = True
        Label140.Location = New System.Drawing.Point(6, 124)
        Label140.Name = "Label140"
        Label140.Size = New System.Drawing.Size(171, 13)
        Label140.TabIndex = 26
        Label140.Text = "5- Espessura do Fundo nos cantos"
        TextBox115.Location = New System.Drawing.Point(217, 121)
        TextBox115.Name = "TextBox115"
        TextBox115.Size = New System.Drawing.Size(90, 20)
        TextBox115.TabIndex = 5
        Label141.AutoSize = True
        Label141.Location = New System.Drawing.Point(6, 98)
        Label141.Name = "Label141"
        Label141.Size = New System.Drawing.Size(116, 13)
        Label141.TabIndex = 24
        Label141.Text = "4- Espessura do Fundo"
        TextBox116.Location = New System.Drawing.Point(217, 95)
        TextBox116.Name = "TextBox116"
        TextBox116.Size = New System.Drawing.Size(90, 20)
        TextBox116.TabIndex = 4
        Label142.AutoSize = True
        Label142.Location = New System.Drawing.Point(6, 70)
        Label142.Name = "Label142"
        Label142.Size = New System.Drawing.Size(174, 13)
        Label142.TabIndex = 22
        Label142.Text = "3- Ajuste na altura do Fundo abaixo"
        TextBox117.Location = New System.Drawing.Point(217, 67)
        TextBox117.Name = "TextBox117"
        TextBox117.Size = New System.Drawing.Size(90, 20)
        TextBox117.TabIndex = 3
        Label143.AutoSize = True
        Label143.Location = New System.Drawing.Point(6, 44)
        Label143.Name = "Label143"
        Label143.Size = New System.Drawing.Size(171, 13)
        Label143.TabIndex = 20
        Label143.Text = "2- Ajuste na altura do Fundo acima"
        TextBox118.Location = New System.Drawing.Point(217, 41)
        TextBox118.Name = "TextBox118"
        TextBox118.Size = New System.Drawing.Size(90, 20)
        TextBox118.TabIndex = 2
        Label144.AutoSize = True
        Label144.Location = New System.Drawing.Point(6, 18)
        Label144.Name = "Label144"
        Label144.Size = New System.Drawing.Size(107, 13)
        Label144.TabIndex = 18
        Label144.Text = "1- Fundo com Lateral"
        TextBox119.Location = New System.Drawing.Point(217, 15)
        TextBox119.Name = "TextBox119"
        TextBox119.Size = New System.Drawing.Size(90, 20)
        TextBox119.TabIndex = 1
        totbase.Controls.Add(Me.TextBox292)
        totbase.Controls.Add(Me.Label381)
        totbase.Controls.Add(Me.Button42)
        totbase.Controls.Add(Me.Label334)
        totbase.Controls.Add(Me.Button12)
        totbase.Controls.Add(Me.Label145)
        totbase.Controls.Add(Me.RadioButton30)
        totbase.Controls.Add(Me.RadioButton31)
        totbase.Controls.Add(Me.Label146)
        totbase.Controls.Add(Me.TextBox120)
        totbase.Controls.Add(Me.Label147)
        totbase.Controls.Add(Me.TextBox121)
        totbase.Controls.Add(Me.Label148)
        totbase.Controls.Add(Me.TextBox122)
        totbase.Location = New System.Drawing.Point(4, 22)
        totbase.Name = "totbase"
        totbase.Size = New System.Drawing.Size(661, 415)
        totbase.TabIndex = 2
        totbase.Text = "23 Base"
        totbase.UseVisualStyleBackColor = True
        TextBox292.Location = New System.Drawing.Point(471, 348)
        TextBox292.Name = "TextBox292"
        TextBox292.Size = New System.Drawing.Size(100, 20)
        TextBox292.TabIndex = 6
        Label381.AutoSize = True
        Label381.Location = New System.Drawing.Point(383, 351)
        Label381.Name = "Label381"
        Label381.Size = New System.Drawing.Size(55, 13)
        Label381.TabIndex = 29
        Label381.Text = "6- Código "
        Button42.Location = New System.Drawing.Point(386, 376)
        Button42.Name = "Button42"
        Button42.Size = New System.Drawing.Size(185, 28)
        Button42.TabIndex = 7
        Button42.Text = "7- Material"
        Button42.UseVisualStyleBackColor = True
        Label334.AutoSize = True
        Label334.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label334.Location = New System.Drawing.Point(575, 386)
        Label334.Name = "Label334"
        Label334.Size = New System.Drawing.Size(68, 20)
        Label334.TabIndex = 27
        Label334.Text = "Tela 23"
        Button12.Location = New System.Drawing.Point(15, 351)
        Button12.Name = "Button12"
        Button12.Size = New System.Drawing.Size(200, 28)
        Button12.TabIndex = 8
        Button12.Text = "Importar valores dos Inferiores"
        Button12.UseVisualStyleBackColor = True
        Label145.AutoSize = True
        Label145.Location = New System.Drawing.Point(12, 391)
        Label145.Name = "Label145"
        Label145.Size = New System.Drawing.Size(232, 13)
        Label145.TabIndex = 26
        Label145.Text = "Ajustes válidos somente para a Base dos Totais"
        RadioButton30.AutoSize = True
        RadioButton30.Location = New System.Drawing.Point(142, 120)
        RadioButton30.Name = "RadioButton30"
        RadioButton30.Size = New System.Drawing.Size(88, 17)
        RadioButton30.TabIndex = 5
        RadioButton30.TabStop = True
        RadioButton30.Text = "5- Base Total"
        RadioButton30.UseVisualStyleBackColor = True
        RadioButton31.AutoSize = True
        RadioButton31.Location = New System.Drawing.Point(15, 120)
        RadioButton31.Name = "RadioButton31"
        RadioButton31.Size = New System.Drawing.Size(97, 17)
        RadioButton31.TabIndex = 4
        RadioButton31.TabStop = True
        RadioButton31.Text = "4- Base Interna"
        RadioButton31.UseVisualStyleBackColor = True
        Label146.AutoSize = True
        Label146.Location = New System.Drawing.Point(12, 80)
        Label146.Name = "Label146"
        Label146.Size = New System.Drawing.Size(98, 13)
        Label146.TabIndex = 23
        Label146.Text = "3- Avanço da Base"
        TextBox120.Location = New System.Drawing.Point(213, 77)
        TextBox120.Name = "TextBox120"
        TextBox120.Size = New System.Drawing.Size(90, 20)
        TextBox120.TabIndex = 3
        Label147.AutoSize = True
        Label147.Location = New System.Drawing.Point(12, 49)
        Label147.Name = "Label147"
        Label147.Size = New System.Drawing.Size(110, 13)
        Label147.TabIndex = 21
        Label147.Text = "2- Espessura da Base"
        TextBox121.Location = New System.Drawing.Point(213, 46)
        TextBox121.Name = "TextBox121"
        TextBox121.Size = New System.Drawing.Size(90, 20)
        TextBox121.TabIndex = 2
        Label148.AutoSize = True
        Label148.Location = New System.Drawing.Point(12, 18)
        Label148.Name = "Label148"
        Label148.Size = New System.Drawing.Size(161, 13)
        Label148.TabIndex = 19
        Label148.Text = "1- Recuo da Base com a parede"
        TextBox122.Location = New System.Drawing.Point(213, 15)
        TextBox122.Name = "TextBox122"
        TextBox122.Size = New System.Drawing.Size(90, 20)
        TextBox122.TabIndex = 1
        tottampa.Controls.Add(Me.TextBox293)
        tottampa.Controls.Add(Me.Label382)
        tottampa.Controls.Add(Me.Button43)
        tottampa.Controls.Add(Me.Label335)
        tottampa.Controls.Add(Me.Button13)
        tottampa.Controls.Add(Me.Label149)
        tottampa.Controls.Add(Me.RadioButton32)
        tottampa.Controls.Add(Me.RadioButton33)
        tottampa.Controls.Add(Me.Label150)
        tottampa.Controls.Add(Me.TextBox123)
        tottampa.Controls.Add(Me.Label151)
        tottampa.Controls.Add(Me.TextBox124)
        tottampa.Controls.Add(Me.Label152)
        tottampa.Controls.Add(Me.TextBox125)
        tottampa.Location = New System.Drawing.Point(4, 22)
        tottampa.Name = "tottampa"
        tottampa.Size = New System.Drawing.Size(661, 415)
        tottampa.TabIndex = 3
        tottampa.Text = "24 Chapéu"
        tottampa.UseVisualStyleBackColor = True
        TextBox293.Location = New System.Drawing.Point(471, 348)
        TextBox293.Name = "TextBox293"
        TextBox293.Size = New System.Drawing.Size(100, 20)
        TextBox293.TabIndex = 6
        Label382.AutoSize = True
        Label382.Location = New System.Drawing.Point(383, 351)
        Label382.Name = "Label382"
        Label382.Size = New System.Drawing.Size(55, 13)
        Label382.TabIndex = 47
        Label382.Text = "6- Código "
        Button43.Location = New System.Drawing.Point(386, 376)
        Button43.Name = "Button43"
        Button43.Size = New System.Drawing.Size(185, 28)
        Button43.TabIndex = 7
        Button43.Text = "7- Material"
        Button43.UseVisualStyleBackColor = True
        Label335.AutoSize = True
        Label335.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label335.Location = New System.Drawing.Point(575, 386)
        Label335.Name = "Label335"
        Label335.Size = New System.Drawing.Size(68, 20)
        Label335.TabIndex = 45
        Label335.Text = "Tela 24"
        Button13.Location = New System.Drawing.Point(15, 351)
        Button13.Name = "Button13"
        Button13.Size = New System.Drawing.Size(200, 28)
        Button13.TabIndex = 8
        Button13.Text = "Importar valores dos Inferiores"
        Button13.UseVisualStyleBackColor = True
        Label149.AutoSize = True
        Label149.Location = New System.Drawing.Point(12, 391)
        Label149.Name = "Label149"
        Label149.Size = New System.Drawing.Size(241, 13)
        Label149.TabIndex = 44
        Label149.Text = "Ajustes válidos somente para a Tampa dos Totais"
        RadioButton32.AutoSize = True
        RadioButton32.Location = New System.Drawing.Point(142, 120)
        RadioButton32.Name = "RadioButton32"
        RadioButton32.Size = New System.Drawing.Size(101, 17)
        RadioButton32.TabIndex = 5
        RadioButton32.TabStop = True
        RadioButton32.Text = "5- Chapéu Total"
        RadioButton32.UseVisualStyleBackColor = True
        RadioButton33.AutoSize = True
        RadioButton33.Location = New System.Drawing.Point(15, 120)
        RadioButton33.Name = "RadioButton33"
        RadioButton33.Size = New System.Drawing.Size(109, 17)
        RadioButton33.TabIndex = 4
        RadioButton33.TabStop = True
        RadioButton33.Text = "4- Chapéu interna"
        RadioButton33.UseVisualStyleBackColor = True
        Label150.AutoSize = True
        Label150.Location = New System.Drawing.Point(12, 80)
        Label150.Name = "Label150"
        Label150.Size = New System.Drawing.Size(110, 13)
        Label150.TabIndex = 41
        Label150.Text = "3- Avanço da chapéu"
        TextBox123.Location = New System.Drawing.Point(213, 77)
        TextBox123.Name = "TextBox123"
        TextBox123.Size = New System.Drawing.Size(90, 20)
        TextBox123.TabIndex = 3
        Label151.AutoSize = True
        Label151.Location = New System.Drawing.Point(12, 49)
        Label151.Name = "Label151"
        Label151.Size = New System.Drawing.Size(122, 13)
        Label151.TabIndex = 39
        Label151.Text = "2- Espessura do chapéu"
        TextBox124.Location = New System.Drawing.Point(213, 46)
        TextBox124.Name = "TextBox124"
        TextBox124.Size = New System.Drawing.Size(90, 20)
        TextBox124.TabIndex = 2
        Label152.AutoSize = True
        Label152.Location = New System.Drawing.Point(12, 18)
        Label152.Name = "Label152"
        Label152.Size = New System.Drawing.Size(170, 13)
        Label152.TabIndex = 37
        Label152.Text = "1- Recuo da Tampa com a parede"
        TextBox125.Location = New System.Drawing.Point(213, 15)
        TextBox125.Name = "TextBox125"
        TextBox125.Size = New System.Drawing.Size(90, 20)
        TextBox125.TabIndex = 1
        totlaterais.Controls.Add(Me.TextBox325)
        totlaterais.Controls.Add(Me.Label375)
        totlaterais.Controls.Add(Me.Button44)
        totlaterais.Controls.Add(Me.Label336)
        totlaterais.Controls.Add(Me.GroupBox31)
        totlaterais.Controls.Add(Me.GroupBox30)
        totlaterais.Controls.Add(Me.Button14)
        totlaterais.Controls.Add(Me.Label195)
        totlaterais.Controls.Add(Me.TextBox160)
        totlaterais.Controls.Add(Me.Label153)
        totlaterais.Controls.Add(Me.Label154)
        totlaterais.Controls.Add(Me.TextBox126)
        totlaterais.Controls.Add(Me.Label155)
        totlaterais.Controls.Add(Me.TextBox127)
        totlaterais.Controls.Add(Me.Label156)
        totlaterais.Controls.Add(Me.TextBox128)
        totlaterais.Location = New System.Drawing.Point(4, 22)
        totlaterais.Name = "totlaterais"
        totlaterais.Size = New System.Drawing.Size(661, 415)
        totlaterais.TabIndex = 4
        totlaterais.Text = "25 Laterais"
        totlaterais.UseVisualStyleBackColor = True
        TextBox325.Location = New System.Drawing.Point(485, 348)
        TextBox325.Name = "TextBox325"
        TextBox325.Size = New System.Drawing.Size(86, 20)
        TextBox325.TabIndex = 9
        Label375.AutoSize = True
        Label375.Location = New System.Drawing.Point(383, 351)
        Label375.Name = "Label375"
        Label375.Size = New System.Drawing.Size(92, 13)
        Label375.TabIndex = 39
        Label375.Text = "9- Código Lat. Dir."
        Button44.Location = New System.Drawing.Point(386, 376)
        Button44.Name = "Button44"
        Button44.Size = New System.Drawing.Size(185, 28)
        Button44.TabIndex = 11
        Button44.Text = "11- Material"
        Button44.UseVisualStyleBackColor = True
        Label336.AutoSize = True
        Label336.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label336.Location = New System.Drawing.Point(575, 386)
        Label336.Name = "Label336"
        Label336.Size = New System.Drawing.Size(68, 20)
        Label336.TabIndex = 34
        Label336.Text = "Tela 25"
        GroupBox31.Controls.Add(Me.RadioButton37)
        GroupBox31.Controls.Add(Me.RadioButton36)
        GroupBox31.Location = New System.Drawing.Point(16, 173)
        GroupBox31.Name = "GroupBox31"
        GroupBox31.Size = New System.Drawing.Size(342, 58)
        GroupBox31.TabIndex = 7
        GroupBox31.TabStop = False
        GroupBox31.Text = "Lateral com teto"
        RadioButton37.AutoSize = True
        RadioButton37.Location = New System.Drawing.Point(6, 20)
        RadioButton37.Name = "RadioButton37"
        RadioButton37.Size = New System.Drawing.Size(118, 17)
        RadioButton37.TabIndex = 6
        RadioButton37.TabStop = True
        RadioButton37.Text = "6- Lateral rebaixada"
        RadioButton37.UseVisualStyleBackColor = True
        RadioButton36.AutoSize = True
        RadioButton36.Location = New System.Drawing.Point(143, 20)
        RadioButton36.Name = "RadioButton36"
        RadioButton36.Size = New System.Drawing.Size(117, 17)
        RadioButton36.TabIndex = 7
        RadioButton36.TabStop = True
        RadioButton36.Text = "7- Lateral até o teto"
        RadioButton36.UseVisualStyleBackColor = True
        GroupBox30.Controls.Add(Me.RadioButton35)
        GroupBox30.Controls.Add(Me.RadioButton34)
        GroupBox30.Location = New System.Drawing.Point(16, 109)
        GroupBox30.Name = "GroupBox30"
        GroupBox30.Size = New System.Drawing.Size(342, 58)
        GroupBox30.TabIndex = 4
        GroupBox30.TabStop = False
        GroupBox30.Text = "Lateral com piso"
        RadioButton35.AutoSize = True
        RadioButton35.Location = New System.Drawing.Point(6, 30)
        RadioButton35.Name = "RadioButton35"
        RadioButton35.Size = New System.Drawing.Size(119, 17)
        RadioButton35.TabIndex = 4
        RadioButton35.TabStop = True
        RadioButton35.Text = "4- Lateral Suspensa"
        RadioButton35.UseVisualStyleBackColor = True
        RadioButton34.AutoSize = True
        RadioButton34.Location = New System.Drawing.Point(143, 30)
        RadioButton34.Name = "RadioButton34"
        RadioButton34.Size = New System.Drawing.Size(107, 17)
        RadioButton34.TabIndex = 5
        RadioButton34.TabStop = True
        RadioButton34.Text = "5- Lateral no Piso"
        RadioButton34.UseVisualStyleBackColor = True
        Button14.Location = New System.Drawing.Point(15, 351)
        Button14.Name = "Button14"
        Button14.Size = New System.Drawing.Size(200, 28)
        Button14.TabIndex = 12
        Button14.Text = "Importar valores dos Inferiores"
        Button14.UseVisualStyleBackColor = True
        Label195.AutoSize = True
        Label195.Location = New System.Drawing.Point(13, 252)
        Label195.Name = "Label195"
        Label195.Size = New System.Drawing.Size(147, 13)
        Label195.TabIndex = 33
        Label195.Text = "8- Folga entre o teto e laterais"
        TextBox160.Location = New System.Drawing.Point(214, 249)
        TextBox160.Name = "TextBox160"
        TextBox160.Size = New System.Drawing.Size(90, 20)
        TextBox160.TabIndex = 8
        Label153.AutoSize = True
        Label153.Location = New System.Drawing.Point(12, 391)
        Label153.Name = "Label153"
        Label153.Size = New System.Drawing.Size(250, 13)
        Label153.TabIndex = 29
        Label153.Text = "Ajustes válidos somente para as Laterais dos Totais"
        Label154.AutoSize = True
        Label154.Location = New System.Drawing.Point(12, 83)
        Label154.Name = "Label154"
        Label154.Size = New System.Drawing.Size(106, 13)
        Label154.TabIndex = 28
        Label154.Text = "3- Avanço da Lateral"
        TextBox126.Location = New System.Drawing.Point(213, 80)
        TextBox126.Name = "TextBox126"
        TextBox126.Size = New System.Drawing.Size(90, 20)
        TextBox126.TabIndex = 3
        Label155.AutoSize = True
        Label155.Location = New System.Drawing.Point(12, 49)
        Label155.Name = "Label155"
        Label155.Size = New System.Drawing.Size(181, 13)
        Label155.TabIndex = 24
        Label155.Text = "2- Distância da Lateral com a parede"
        TextBox127.Location = New System.Drawing.Point(213, 46)
        TextBox127.Name = "TextBox127"
        TextBox127.Size = New System.Drawing.Size(90, 20)
        TextBox127.TabIndex = 2
        Label156.AutoSize = True
        Label156.Location = New System.Drawing.Point(12, 18)
        Label156.Name = "Label156"
        Label156.Size = New System.Drawing.Size(128, 13)
        Label156.TabIndex = 22
        Label156.Text = "1- Espessura das Laterais"
        TextBox128.Location = New System.Drawing.Point(213, 15)
        TextBox128.Name = "TextBox128"
        TextBox128.Size = New System.Drawing.Size(90, 20)
        TextBox128.TabIndex = 1
        totrodapé.Controls.Add(Me.TextBox295)
        totrodapé.Controls.Add(Me.Label384)
        totrodapé.Controls.Add(Me.Button45)
        totrodapé.Controls.Add(Me.Label337)
        totrodapé.Controls.Add(Me.Button15)
        totrodapé.Controls.Add(Me.Label157)
        totrodapé.Controls.Add(Me.Label158)
        totrodapé.Controls.Add(Me.TextBox129)
        totrodapé.Controls.Add(Me.Label159)
        totrodapé.Controls.Add(Me.TextBox130)
        totrodapé.Location = New System.Drawing.Point(4, 22)
        totrodapé.Name = "totrodapé"
        totrodapé.Size = New System.Drawing.Size(661, 415)
        totrodapé.TabIndex = 5
        totrodapé.Text = "26 Rodapé"
        totrodapé.UseVisualStyleBackColor = True
        TextBox295.Location = New System.Drawing.Point(471, 348)
        TextBox295.Name = "TextBox295"
        TextBox295.Size = New System.Drawing.Size(100, 20)
        TextBox295.TabIndex = 3
        Label384.AutoSize = True
        Label384.Location = New System.Drawing.Point(383, 351)
        Label384.Name = "Label384"
        Label384.Size = New System.Drawing.Size(55, 13)
        Label384.TabIndex = 38
        Label384.Text = "3- Código "
        Button45.Location = New System.Drawing.Point(386, 376)
        Button45.Name = "Button45"
        Button45.Size = New System.Drawing.Size(185, 28)
        Button45.TabIndex = 4
        Button45.Text = "Material"
        Button45.UseVisualStyleBackColor = True
        Label337.AutoSize = True
        Label337.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label337.Location = New System.Drawing.Point(575, 386)
        Label337.Name = "Label337"
        Label337.Size = New System.Drawing.Size(68, 20)
        Label337.TabIndex = 36
        Label337.Text = "Tela 26"
        Button15.Location = New System.Drawing.Point(15, 351)
        Button15.Name = "Button15"
        Button15.Size = New System.Drawing.Size(200, 28)
        Button15.TabIndex = 5
        Button15.Text = "Importar valores dos Inferiores"
        Button15.UseVisualStyleBackColor = True
        Label157.AutoSize = True
        Label157.Location = New System.Drawing.Point(12, 391)
        Label157.Name = "Label157"
        Label157.Size = New System.Drawing.Size(246, 13)
        Label157.TabIndex = 35
        Label157.Text = "Ajustes válidos somente para o Rodapé dos Totais"
        Label158.AutoSize = True
        Label158.Location = New System.Drawing.Point(12, 49)
        Label158.Name = "Label158"
        Label158.Size = New System.Drawing.Size(107, 13)
        Label158.TabIndex = 34
        Label158.Text = "2- Recuo do Rodapé"
        TextBox129.Location = New System.Drawing.Point(213, 46)
        TextBox129.Name = "TextBox129"
        TextBox129.Size = New System.Drawing.Size(90, 20)
        TextBox129.TabIndex = 2
        Label159.AutoSize = True
        Label159.Location = New System.Drawing.Point(12, 18)
        Label159.Name = "Label159"
        Label159.Size = New System.Drawing.Size(124, 13)
        Label159.TabIndex = 32
        Label159.Text = "1- Espessura do Rodapé"
        TextBox130.Location = New System.Drawing.Point(213, 15)
        TextBox130.Name = "TextBox130"
        TextBox130.Size = New System.Drawing.Size(90, 20)
        TextBox130.TabIndex = 1
        totagrupados.Controls.Add(Me.Button46)
        totagrupados.Controls.Add(Me.Button55)
        totagrupados.Controls.Add(Me.TextBox326)
        totagrupados.Controls.Add(Me.Label418)
        totagrupados.Controls.Add(Me.TextBox327)
        totagrupados.Controls.Add(Me.Label419)
        totagrupados.Controls.Add(Me.Label338)
        totagrupados.Controls.Add(Me.Button16)
        totagrupados.Controls.Add(Me.GroupBox20)
        totagrupados.Controls.Add(Me.GroupBox19)
        totagrupados.Controls.Add(Me.GroupBox18)
        totagrupados.Controls.Add(Me.GroupBox17)
        totagrupados.Controls.Add(Me.GroupBox16)
        totagrupados.Controls.Add(Me.TextBox145)
        totagrupados.Controls.Add(Me.TextBox144)
        totagrupados.Controls.Add(Me.TextBox143)
        totagrupados.Controls.Add(Me.TextBox142)
        totagrupados.Controls.Add(Me.Label176)
        totagrupados.Controls.Add(Me.Label175)
        totagrupados.Controls.Add(Me.Label174)
        totagrupados.Controls.Add(Me.Label173)
        totagrupados.Controls.Add(Me.Label172)
        totagrupados.Controls.Add(Me.TextBox141)
        totagrupados.Controls.Add(Me.Label166)
        totagrupados.Controls.Add(Me.Label167)
        totagrupados.Controls.Add(Me.TextBox136)
        totagrupados.Controls.Add(Me.Label168)
        totagrupados.Controls.Add(Me.TextBox137)
        totagrupados.Controls.Add(Me.Label169)
        totagrupados.Controls.Add(Me.TextBox138)
        totagrupados.Controls.Add(Me.Label170)
        totagrupados.Controls.Add(Me.TextBox139)
        totagrupados.Controls.Add(Me.Label171)
        totagrupados.Controls.Add(Me.TextBox140)
        totagrupados.Location = New System.Drawing.Point(4, 22)
        totagrupados.Name = "totagrupados"
        totagrupados.Size = New System.Drawing.Size(661, 415)
        totagrupados.TabIndex = 6
        totagrupados.Text = "27 Agrupados"
        totagrupados.UseVisualStyleBackColor = True

        Button46.Location = New System.Drawing.Point(386, 376)
        Button46.Name = "Button46"
        Button46.Size = New System.Drawing.Size(185, 28)
        Button46.TabIndex = 25
        Button46.Text = "25- Material 41 Lateral Interna"
        Button46.UseVisualStyleBackColor = True
        Button55.Location = New System.Drawing.Point(386, 340)
        Button55.Name = "Button55"
        Button55.Size = New System.Drawing.Size(185, 28)
        Button55.TabIndex = 24
        Button55.Text = "51- Material Lateral Externa"
        Button55.UseVisualStyleBackColor = True
        TextBox326.Location = New System.Drawing.Point(471, 42)
        TextBox326.Name = "TextBox326"
        TextBox326.Size = New System.Drawing.Size(100, 20)
        TextBox326.TabIndex = 8
        Label418.AutoSize = True
        Label418.Location = New System.Drawing.Point(300, 45)
        Label418.Name = "Label418"
        Label418.Size = New System.Drawing.Size(129, 13)
        Label418.TabIndex = 69
        Label418.Text = "23- Código Lateral Interna"
        TextBox327.Location = New System.Drawing.Point(471, 11)
        TextBox327.Name = "TextBox327"
        TextBox327.Size = New System.Drawing.Size(100, 20)
        TextBox327.TabIndex = 7
        Label419.AutoSize = True
        Label419.Location = New System.Drawing.Point(300, 15)
        Label419.Name = "Label419"
        Label419.Size = New System.Drawing.Size(132, 13)
        Label419.TabIndex = 68
        Label419.Text = "22- Código Lateral Externa"
    End Sub

End Class
