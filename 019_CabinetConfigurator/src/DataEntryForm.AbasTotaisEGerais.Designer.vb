Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Me.Label338.AutoSize = True
        Me.Label338.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label338.Location = New System.Drawing.Point(575, 386)
        Me.Label338.Name = "Label338"
        Me.Label338.Size = New System.Drawing.Size(68, 20)
        Me.Label338.TabIndex = 64
        Me.Label338.Text = "Tela 27"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(15, 351)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(200, 28)
        Me.Button16.TabIndex = 26
        Me.Button16.Text = "Importar valores dos Inferiores"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.RadioButton48)
        Me.GroupBox20.Controls.Add(Me.RadioButton49)
        Me.GroupBox20.Location = New System.Drawing.Point(294, 239)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(277, 41)
        Me.GroupBox20.TabIndex = 18
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Base"
        '
        'RadioButton48
        '
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(7, 19)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton48.TabIndex = 18
        Me.RadioButton48.TabStop = True
        Me.RadioButton48.Text = "16- Única"
        Me.RadioButton48.UseVisualStyleBackColor = True
        '
        'RadioButton49
        '
        Me.RadioButton49.AutoSize = True
        Me.RadioButton49.Location = New System.Drawing.Point(115, 19)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton49.TabIndex = 19
        Me.RadioButton49.TabStop = True
        Me.RadioButton49.Text = "17- Separadas"
        Me.RadioButton49.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.RadioButton46)
        Me.GroupBox19.Controls.Add(Me.RadioButton47)
        Me.GroupBox19.Location = New System.Drawing.Point(294, 288)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(277, 41)
        Me.GroupBox19.TabIndex = 24
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Maleiro"
        '
        'RadioButton46
        '
        Me.RadioButton46.AutoSize = True
        Me.RadioButton46.Location = New System.Drawing.Point(7, 19)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton46.TabIndex = 22
        Me.RadioButton46.TabStop = True
        Me.RadioButton46.Text = "20- Única"
        Me.RadioButton46.UseVisualStyleBackColor = True
        '
        'RadioButton47
        '
        Me.RadioButton47.AutoSize = True
        Me.RadioButton47.Location = New System.Drawing.Point(115, 19)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton47.TabIndex = 23
        Me.RadioButton47.TabStop = True
        Me.RadioButton47.Text = "21- Separadas"
        Me.RadioButton47.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.RadioButton44)
        Me.GroupBox18.Controls.Add(Me.RadioButton45)
        Me.GroupBox18.Location = New System.Drawing.Point(14, 288)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(262, 41)
        Me.GroupBox18.TabIndex = 21
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Fechamento Superior"
        '
        'RadioButton44
        '
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(7, 19)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton44.TabIndex = 20
        Me.RadioButton44.TabStop = True
        Me.RadioButton44.Text = "18- Única"
        Me.RadioButton44.UseVisualStyleBackColor = True
        '
        'RadioButton45
        '
        Me.RadioButton45.AutoSize = True
        Me.RadioButton45.Location = New System.Drawing.Point(140, 18)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton45.TabIndex = 21
        Me.RadioButton45.TabStop = True
        Me.RadioButton45.Text = "19- Separadas"
        Me.RadioButton45.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.RadioButton50)
        Me.GroupBox17.Controls.Add(Me.RadioButton43)
        Me.GroupBox17.Controls.Add(Me.RadioButton42)
        Me.GroupBox17.Location = New System.Drawing.Point(15, 187)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(556, 41)
        Me.GroupBox17.TabIndex = 11
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Altura da lateral Interna"
        '
        'RadioButton50
        '
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(408, 19)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.Size = New System.Drawing.Size(105, 17)
        Me.RadioButton50.TabIndex = 15
        Me.RadioButton50.TabStop = True
        Me.RadioButton50.Text = "13- Até o Maleiro"
        Me.RadioButton50.UseVisualStyleBackColor = True
        '
        'RadioButton43
        '
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Location = New System.Drawing.Point(6, 18)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(106, 17)
        Me.RadioButton43.TabIndex = 13
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = "11- Altura Interna"
        Me.RadioButton43.UseVisualStyleBackColor = True
        '
        'RadioButton42
        '
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(208, 18)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(109, 17)
        Me.RadioButton42.TabIndex = 14
        Me.RadioButton42.TabStop = True
        Me.RadioButton42.Text = "12- Altura Externa"
        Me.RadioButton42.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.RadioButton41)
        Me.GroupBox16.Controls.Add(Me.RadioButton40)
        Me.GroupBox16.Location = New System.Drawing.Point(15, 239)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(261, 41)
        Me.GroupBox16.TabIndex = 15
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Lateral Interna"
        '
        'RadioButton41
        '
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(7, 19)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton41.TabIndex = 16
        Me.RadioButton41.TabStop = True
        Me.RadioButton41.Text = "14- Única"
        Me.RadioButton41.UseVisualStyleBackColor = True
        '
        'RadioButton40
        '
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(140, 18)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton40.TabIndex = 17
        Me.RadioButton40.TabStop = True
        Me.RadioButton40.Text = "15- Dupla"
        Me.RadioButton40.UseVisualStyleBackColor = True
        '
        'TextBox145
        '
        Me.TextBox145.Location = New System.Drawing.Point(497, 158)
        Me.TextBox145.Name = "TextBox145"
        Me.TextBox145.Size = New System.Drawing.Size(74, 20)
        Me.TextBox145.TabIndex = 12
        '
        'TextBox144
        '
        Me.TextBox144.Location = New System.Drawing.Point(497, 132)
        Me.TextBox144.Name = "TextBox144"
        Me.TextBox144.Size = New System.Drawing.Size(74, 20)
        Me.TextBox144.TabIndex = 11
        '
        'TextBox143
        '
        Me.TextBox143.Location = New System.Drawing.Point(497, 100)
        Me.TextBox143.Name = "TextBox143"
        Me.TextBox143.Size = New System.Drawing.Size(74, 20)
        Me.TextBox143.TabIndex = 10
        '
        'TextBox142
        '
        Me.TextBox142.Location = New System.Drawing.Point(497, 71)
        Me.TextBox142.Name = "TextBox142"
        Me.TextBox142.Size = New System.Drawing.Size(74, 20)
        Me.TextBox142.TabIndex = 9
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(300, 161)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(141, 13)
        Me.Label176.TabIndex = 63
        Me.Label176.Text = "10- fundo com lateral interna"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(300, 135)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(141, 13)
        Me.Label175.TabIndex = 61
        Me.Label175.Text = "9- Fundo com lateral externa"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(300, 107)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(174, 13)
        Me.Label174.TabIndex = 59
        Me.Label174.Text = "8- Comprimento da Chapa do fundo"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(300, 78)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(122, 13)
        Me.Label173.TabIndex = 57
        Me.Label173.Text = "7- Largura Chapa Fundo"
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(11, 161)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(135, 13)
        Me.Label172.TabIndex = 47
        Me.Label172.Text = "6- Recuo da lateral externa"
        '
        'TextBox141
        '
        Me.TextBox141.Location = New System.Drawing.Point(187, 158)
        Me.TextBox141.Name = "TextBox141"
        Me.TextBox141.Size = New System.Drawing.Size(74, 20)
        Me.TextBox141.TabIndex = 6
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(12, 391)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(264, 13)
        Me.Label166.TabIndex = 45
        Me.Label166.Text = "Ajustes válidos somente para os Agrupados dos Totais"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(12, 135)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(132, 13)
        Me.Label167.TabIndex = 42
        Me.Label167.Text = "5- Recuo da lateral interna"
        '
        'TextBox136
        '
        Me.TextBox136.Location = New System.Drawing.Point(187, 132)
        Me.TextBox136.Name = "TextBox136"
        Me.TextBox136.Size = New System.Drawing.Size(74, 20)
        Me.TextBox136.TabIndex = 5
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(11, 107)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(133, 13)
        Me.Label168.TabIndex = 40
        Me.Label168.Text = "4- Porta com lateral interna"
        '
        'TextBox137
        '
        Me.TextBox137.Location = New System.Drawing.Point(188, 100)
        Me.TextBox137.Name = "TextBox137"
        Me.TextBox137.Size = New System.Drawing.Size(74, 20)
        Me.TextBox137.TabIndex = 4
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(11, 78)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(136, 13)
        Me.Label169.TabIndex = 38
        Me.Label169.Text = "3- Porta com lateral externa"
        '
        'TextBox138
        '
        Me.TextBox138.Location = New System.Drawing.Point(188, 71)
        Me.TextBox138.Name = "TextBox138"
        Me.TextBox138.Size = New System.Drawing.Size(74, 20)
        Me.TextBox138.TabIndex = 3
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(12, 45)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(149, 13)
        Me.Label170.TabIndex = 36
        Me.Label170.Text = "2- Espessura da lateral interna"
        '
        'TextBox139
        '
        Me.TextBox139.Location = New System.Drawing.Point(188, 42)
        Me.TextBox139.Name = "TextBox139"
        Me.TextBox139.Size = New System.Drawing.Size(74, 20)
        Me.TextBox139.TabIndex = 2
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(12, 18)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(152, 13)
        Me.Label171.TabIndex = 34
        Me.Label171.Text = "1- Espessura da lateral externa"
        '
        'TextBox140
        '
        Me.TextBox140.Location = New System.Drawing.Point(188, 11)
        Me.TextBox140.Name = "TextBox140"
        Me.TextBox140.Size = New System.Drawing.Size(74, 20)
        Me.TextBox140.TabIndex = 1
        '
        'totinternos
        '
        Me.totinternos.Controls.Add(Me.Label446)
        Me.totinternos.Controls.Add(Me.TextBox355)
        Me.totinternos.Controls.Add(Me.Label445)
        Me.totinternos.Controls.Add(Me.TextBox354)
        Me.totinternos.Controls.Add(Me.TextBox331)
        Me.totinternos.Controls.Add(Me.Label423)
        Me.totinternos.Controls.Add(Me.TextBox330)
        Me.totinternos.Controls.Add(Me.Label422)
        Me.totinternos.Controls.Add(Me.Button56)
        Me.totinternos.Controls.Add(Me.Button57)
        Me.totinternos.Controls.Add(Me.Label339)
        Me.totinternos.Controls.Add(Me.TextBox329)
        Me.totinternos.Controls.Add(Me.Label196)
        Me.totinternos.Controls.Add(Me.Label421)
        Me.totinternos.Controls.Add(Me.Label194)
        Me.totinternos.Controls.Add(Me.Label193)
        Me.totinternos.Controls.Add(Me.TextBox328)
        Me.totinternos.Controls.Add(Me.TextBox159)
        Me.totinternos.Controls.Add(Me.Label420)
        Me.totinternos.Controls.Add(Me.Label192)
        Me.totinternos.Controls.Add(Me.TextBox158)
        Me.totinternos.Controls.Add(Me.Label191)
        Me.totinternos.Controls.Add(Me.TextBox157)
        Me.totinternos.Controls.Add(Me.Label188)
        Me.totinternos.Controls.Add(Me.TextBox155)
        Me.totinternos.Controls.Add(Me.GroupBox21)
        Me.totinternos.Location = New System.Drawing.Point(4, 22)
        Me.totinternos.Name = "totinternos"
        Me.totinternos.Size = New System.Drawing.Size(661, 415)
        Me.totinternos.TabIndex = 7
        Me.totinternos.Text = "28 Internos"
        Me.totinternos.UseVisualStyleBackColor = True
        '
        'Label446
        '
        Me.Label446.AutoSize = True
        Me.Label446.Location = New System.Drawing.Point(386, 48)
        Me.Label446.Name = "Label446"
        Me.Label446.Size = New System.Drawing.Size(136, 13)
        Me.Label446.TabIndex = 57
        Me.Label446.Text = "16- Distância gaveta acima"
        '
        'TextBox355
        '
        Me.TextBox355.Location = New System.Drawing.Point(537, 45)
        Me.TextBox355.Name = "TextBox355"
        Me.TextBox355.Size = New System.Drawing.Size(70, 20)
        Me.TextBox355.TabIndex = 56
        '
        'Label445
        '
        Me.Label445.AutoSize = True
        Me.Label445.Location = New System.Drawing.Point(386, 76)
        Me.Label445.Name = "Label445"
        Me.Label445.Size = New System.Drawing.Size(139, 13)
        Me.Label445.TabIndex = 55
        Me.Label445.Text = "15- Distância gaveta abaixo"
        '
        'TextBox354
        '
        Me.TextBox354.Location = New System.Drawing.Point(537, 73)
        Me.TextBox354.Name = "TextBox354"
        Me.TextBox354.Size = New System.Drawing.Size(70, 20)
        Me.TextBox354.TabIndex = 54
        '
        'TextBox331
        '
        Me.TextBox331.Location = New System.Drawing.Point(533, 302)
        Me.TextBox331.Name = "TextBox331"
        Me.TextBox331.Size = New System.Drawing.Size(100, 20)
        Me.TextBox331.TabIndex = 14
        '
        'Label423
        '
        Me.Label423.AutoSize = True
        Me.Label423.Location = New System.Drawing.Point(383, 305)
        Me.Label423.Name = "Label423"
        Me.Label423.Size = New System.Drawing.Size(119, 13)
        Me.Label423.TabIndex = 53
        Me.Label423.Text = "14- Código da prateleira"
        '
        'TextBox330
        '
        Me.TextBox330.Location = New System.Drawing.Point(533, 277)
        Me.TextBox330.Name = "TextBox330"
        Me.TextBox330.Size = New System.Drawing.Size(100, 20)
        Me.TextBox330.TabIndex = 13
        '
        'Label422
        '
        Me.Label422.AutoSize = True
        Me.Label422.Location = New System.Drawing.Point(383, 280)
        Me.Label422.Name = "Label422"
        Me.Label422.Size = New System.Drawing.Size(148, 13)
        Me.Label422.TabIndex = 51
        Me.Label422.Text = "13- Código do tampo da caixa"
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(386, 342)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(185, 28)
        Me.Button56.TabIndex = 15
        Me.Button56.Text = "15- Material da caixa"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(386, 376)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(185, 28)
        Me.Button57.TabIndex = 16
        Me.Button57.Text = "16- Material 42 prateleiras"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Label339
        '
        Me.Label339.AutoSize = True
        Me.Label339.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label339.Location = New System.Drawing.Point(575, 386)
        Me.Label339.Name = "Label339"
        Me.Label339.Size = New System.Drawing.Size(68, 20)
        Me.Label339.TabIndex = 49
        Me.Label339.Text = "Tela 28"
        '
        'TextBox329
        '
        Me.TextBox329.Location = New System.Drawing.Point(173, 306)
        Me.TextBox329.Name = "TextBox329"
        Me.TextBox329.Size = New System.Drawing.Size(100, 20)
        Me.TextBox329.TabIndex = 12
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(12, 351)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(212, 26)
        Me.Label196.TabIndex = 48
        Me.Label196.Text = "Determine a estrutura internas das gavetas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "no ítem Gavetas"
        '
        'Label421
        '
        Me.Label421.AutoSize = True
        Me.Label421.Location = New System.Drawing.Point(23, 309)
        Me.Label421.Name = "Label421"
        Me.Label421.Size = New System.Drawing.Size(101, 13)
        Me.Label421.TabIndex = 45
        Me.Label421.Text = "12- Código da caixa"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(12, 391)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(251, 13)
        Me.Label194.TabIndex = 47
        Me.Label194.Text = "Ajustes válidos somente para os Internos dos Totais"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(386, 186)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(109, 13)
        Me.Label193.TabIndex = 46
        Me.Label193.Text = "10- Recuo do armário"
        '
        'TextBox328
        '
        Me.TextBox328.Location = New System.Drawing.Point(173, 277)
        Me.TextBox328.Name = "TextBox328"
        Me.TextBox328.Size = New System.Drawing.Size(100, 20)
        Me.TextBox328.TabIndex = 11
        '
        'TextBox159
        '
        Me.TextBox159.Location = New System.Drawing.Point(537, 183)
        Me.TextBox159.Name = "TextBox159"
        Me.TextBox159.Size = New System.Drawing.Size(70, 20)
        Me.TextBox159.TabIndex = 10
        '
        'Label420
        '
        Me.Label420.AutoSize = True
        Me.Label420.Location = New System.Drawing.Point(23, 280)
        Me.Label420.Name = "Label420"
        Me.Label420.Size = New System.Drawing.Size(120, 13)
        Me.Label420.TabIndex = 42
        Me.Label420.Text = "11- Código do arremate "
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(386, 159)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(136, 13)
        Me.Label192.TabIndex = 44
        Me.Label192.Text = "9- Desconto para corrediça"
        '
        'TextBox158
        '
        Me.TextBox158.Location = New System.Drawing.Point(537, 156)
        Me.TextBox158.Name = "TextBox158"
        Me.TextBox158.Size = New System.Drawing.Size(70, 20)
        Me.TextBox158.TabIndex = 9
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(386, 129)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(139, 13)
        Me.Label191.TabIndex = 42
        Me.Label191.Text = "8- Espessura das prateleiras"
        '
        'TextBox157
        '
        Me.TextBox157.Location = New System.Drawing.Point(537, 127)
        Me.TextBox157.Name = "TextBox157"
        Me.TextBox157.Size = New System.Drawing.Size(70, 20)
        Me.TextBox157.TabIndex = 8
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(386, 104)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(145, 13)
        Me.Label188.TabIndex = 39
        Me.Label188.Text = "7- Distância entre as gavetas"
        '
        'TextBox155
        '
        Me.TextBox155.Location = New System.Drawing.Point(537, 101)
        Me.TextBox155.Name = "TextBox155"
        Me.TextBox155.Size = New System.Drawing.Size(70, 20)
        Me.TextBox155.TabIndex = 7
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label189)
        Me.GroupBox21.Controls.Add(Me.TextBox156)
        Me.GroupBox21.Controls.Add(Me.Label187)
        Me.GroupBox21.Controls.Add(Me.TextBox154)
        Me.GroupBox21.Controls.Add(Me.Label186)
        Me.GroupBox21.Controls.Add(Me.TextBox153)
        Me.GroupBox21.Controls.Add(Me.Label185)
        Me.GroupBox21.Controls.Add(Me.Label190)
        Me.GroupBox21.Controls.Add(Me.TextBox152)
        Me.GroupBox21.Controls.Add(Me.Label184)
        Me.GroupBox21.Controls.Add(Me.TextBox151)
        Me.GroupBox21.Controls.Add(Me.Label183)
        Me.GroupBox21.Controls.Add(Me.TextBox150)
        Me.GroupBox21.Location = New System.Drawing.Point(15, 18)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(248, 210)
        Me.GroupBox21.TabIndex = 0
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Caixa dos gaveteiros e sapateiras"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(10, 166)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(118, 13)
        Me.Label189.TabIndex = 34
        Me.Label189.Text = "6- Gaveta com a caixa*"
        '
        'TextBox156
        '
        Me.TextBox156.Location = New System.Drawing.Point(161, 163)
        Me.TextBox156.Name = "TextBox156"
        Me.TextBox156.Size = New System.Drawing.Size(70, 20)
        Me.TextBox156.TabIndex = 6
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.Location = New System.Drawing.Point(10, 138)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(146, 13)
        Me.Label187.TabIndex = 32
        Me.Label187.Text = "5- Avanço do tampo da caixa"
        '
        'TextBox154
        '
        Me.TextBox154.Location = New System.Drawing.Point(161, 135)
        Me.TextBox154.Name = "TextBox154"
        Me.TextBox154.Size = New System.Drawing.Size(70, 20)
        Me.TextBox154.TabIndex = 5
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(10, 109)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(111, 13)
        Me.Label186.TabIndex = 30
        Me.Label186.Text = "4- Espessura da caixa"
        '
        'TextBox153
        '
        Me.TextBox153.Location = New System.Drawing.Point(161, 106)
        Me.TextBox153.Name = "TextBox153"
        Me.TextBox153.Size = New System.Drawing.Size(70, 20)
        Me.TextBox153.TabIndex = 4
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(10, 84)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(94, 13)
        Me.Label185.TabIndex = 28
        Me.Label185.Text = "3- Recuo da caixa"
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(28, 186)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(172, 13)
        Me.Label190.TabIndex = 40
        Me.Label190.Text = "* valor negativo = gaveta embutida"
        '
        'TextBox152
        '
        Me.TextBox152.Location = New System.Drawing.Point(161, 80)
        Me.TextBox152.Name = "TextBox152"
        Me.TextBox152.Size = New System.Drawing.Size(70, 20)
        Me.TextBox152.TabIndex = 3
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(10, 58)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(127, 13)
        Me.Label184.TabIndex = 26
        Me.Label184.Text = "2- Espessura do arremate"
        '
        'TextBox151
        '
        Me.TextBox151.Location = New System.Drawing.Point(161, 54)
        Me.TextBox151.Name = "TextBox151"
        Me.TextBox151.Size = New System.Drawing.Size(70, 20)
        Me.TextBox151.TabIndex = 2
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(10, 30)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(114, 13)
        Me.Label183.TabIndex = 24
        Me.Label183.Text = "1- Largura do arremate"
        '
        'TextBox150
        '
        Me.TextBox150.Location = New System.Drawing.Point(161, 26)
        Me.TextBox150.Name = "TextBox150"
        Me.TextBox150.Size = New System.Drawing.Size(70, 20)
        Me.TextBox150.TabIndex = 1
        '
        'totgavetas
        '
        Me.totgavetas.Controls.Add(Me.TextBox339)
        Me.totgavetas.Controls.Add(Me.TextBox338)
        Me.totgavetas.Controls.Add(Me.TextBox337)
        Me.totgavetas.Controls.Add(Me.TextBox336)
        Me.totgavetas.Controls.Add(Me.Button58)
        Me.totgavetas.Controls.Add(Me.Button59)
        Me.totgavetas.Controls.Add(Me.Label424)
        Me.totgavetas.Controls.Add(Me.Label340)
        Me.totgavetas.Controls.Add(Me.Label249)
        Me.totgavetas.Controls.Add(Me.GroupBox22)
        Me.totgavetas.Controls.Add(Me.Label247)
        Me.totgavetas.Controls.Add(Me.Label425)
        Me.totgavetas.Controls.Add(Me.GroupBox24)
        Me.totgavetas.Controls.Add(Me.Label210)
        Me.totgavetas.Controls.Add(Me.Label211)
        Me.totgavetas.Controls.Add(Me.TextBox174)
        Me.totgavetas.Controls.Add(Me.Label426)
        Me.totgavetas.Controls.Add(Me.TextBox175)
        Me.totgavetas.Controls.Add(Me.Label213)
        Me.totgavetas.Controls.Add(Me.Label427)
        Me.totgavetas.Location = New System.Drawing.Point(4, 22)
        Me.totgavetas.Name = "totgavetas"
        Me.totgavetas.Size = New System.Drawing.Size(661, 415)
        Me.totgavetas.TabIndex = 10
        Me.totgavetas.Text = "29 Gav."
        Me.totgavetas.UseVisualStyleBackColor = True
        '
        'TextBox339
        '
        Me.TextBox339.Location = New System.Drawing.Point(508, 319)
        Me.TextBox339.Name = "TextBox339"
        Me.TextBox339.Size = New System.Drawing.Size(100, 20)
        Me.TextBox339.TabIndex = 24
        '
        'TextBox338
        '
        Me.TextBox338.Location = New System.Drawing.Point(508, 293)
        Me.TextBox338.Name = "TextBox338"
        Me.TextBox338.Size = New System.Drawing.Size(100, 20)
        Me.TextBox338.TabIndex = 23
        '
        'TextBox337
        '
        Me.TextBox337.Location = New System.Drawing.Point(508, 267)
        Me.TextBox337.Name = "TextBox337"
        Me.TextBox337.Size = New System.Drawing.Size(100, 20)
        Me.TextBox337.TabIndex = 22
        '
        'TextBox336
        '
        Me.TextBox336.Location = New System.Drawing.Point(508, 241)
        Me.TextBox336.Name = "TextBox336"
        Me.TextBox336.Size = New System.Drawing.Size(100, 20)
        Me.TextBox336.TabIndex = 21
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(367, 346)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(185, 28)
        Me.Button58.TabIndex = 25
        Me.Button58.Text = "25- Material da gaveta"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(367, 380)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(185, 28)
        Me.Button59.TabIndex = 26
        Me.Button59.Text = "26- Material 43 fundo da gaveta"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Label424
        '
        Me.Label424.AutoSize = True
        Me.Label424.Location = New System.Drawing.Point(321, 296)
        Me.Label424.Name = "Label424"
        Me.Label424.Size = New System.Drawing.Size(110, 13)
        Me.Label424.TabIndex = 66
        Me.Label424.Text = "23- Código da traseira"
        '
        'Label340
        '
        Me.Label340.AutoSize = True
        Me.Label340.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label340.Location = New System.Drawing.Point(575, 386)
        Me.Label340.Name = "Label340"
        Me.Label340.Size = New System.Drawing.Size(68, 20)
        Me.Label340.TabIndex = 56
        Me.Label340.Text = "Tela 29"
        '
        'Label249
        '
        Me.Label249.AutoSize = True
        Me.Label249.Location = New System.Drawing.Point(12, 354)
        Me.Label249.Name = "Label249"
        Me.Label249.Size = New System.Drawing.Size(221, 13)
        Me.Label249.TabIndex = 55
        Me.Label249.Text = "Defina no ítem 10 a altura seguindo a gaveta"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.TextBox332)
        Me.GroupBox22.Controls.Add(Me.Label309)
        Me.GroupBox22.Controls.Add(Me.TextBox257)
        Me.GroupBox22.Controls.Add(Me.TextBox333)
        Me.GroupBox22.Controls.Add(Me.Label308)
        Me.GroupBox22.Controls.Add(Me.TextBox256)
        Me.GroupBox22.Controls.Add(Me.TextBox334)
        Me.GroupBox22.Controls.Add(Me.Label197)
        Me.GroupBox22.Controls.Add(Me.Label205)
        Me.GroupBox22.Controls.Add(Me.TextBox335)
        Me.GroupBox22.Controls.Add(Me.TextBox173)
        Me.GroupBox22.Controls.Add(Me.TextBox170)
        Me.GroupBox22.Controls.Add(Me.Label209)
        Me.GroupBox22.Controls.Add(Me.Label206)
        Me.GroupBox22.Controls.Add(Me.Label208)
        Me.GroupBox22.Controls.Add(Me.TextBox162)
        Me.GroupBox22.Controls.Add(Me.TextBox172)
        Me.GroupBox22.Controls.Add(Me.Label207)
        Me.GroupBox22.Controls.Add(Me.TextBox169)
        Me.GroupBox22.Controls.Add(Me.TextBox171)
        Me.GroupBox22.Location = New System.Drawing.Point(317, 7)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(305, 222)
        Me.GroupBox22.TabIndex = 53
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Contra Frente, Traseira e Fundo"
        '
        'TextBox332
        '
        Me.TextBox332.Location = New System.Drawing.Point(350, 177)
        Me.TextBox332.Name = "TextBox332"
        Me.TextBox332.Size = New System.Drawing.Size(100, 20)
        Me.TextBox332.TabIndex = 62
        '
        'Label309
        '
        Me.Label309.AutoSize = True
        Me.Label309.Location = New System.Drawing.Point(4, 199)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(145, 13)
        Me.Label309.TabIndex = 47
        Me.Label309.Text = "18- Ajuste Abaixo da Traseira"
        '
        'TextBox257
        '
        Me.TextBox257.Location = New System.Drawing.Point(221, 196)
        Me.TextBox257.Name = "TextBox257"
        Me.TextBox257.Size = New System.Drawing.Size(70, 20)
        Me.TextBox257.TabIndex = 18
        '
        'TextBox333
        '
        Me.TextBox333.Location = New System.Drawing.Point(350, 203)
        Me.TextBox333.Name = "TextBox333"
        Me.TextBox333.Size = New System.Drawing.Size(100, 20)
        Me.TextBox333.TabIndex = 61
        '
        'Label308
        '
        Me.Label308.AutoSize = True
        Me.Label308.Location = New System.Drawing.Point(4, 173)
        Me.Label308.Name = "Label308"
        Me.Label308.Size = New System.Drawing.Size(170, 13)
        Me.Label308.TabIndex = 45
        Me.Label308.Text = "17- Ajuste abaixo da Contra Frente"
        '
        'TextBox256
        '
        Me.TextBox256.Location = New System.Drawing.Point(221, 170)
        Me.TextBox256.Name = "TextBox256"
        Me.TextBox256.Size = New System.Drawing.Size(70, 20)
        Me.TextBox256.TabIndex = 17
        '
        'TextBox334
        '
        Me.TextBox334.Location = New System.Drawing.Point(350, 151)
        Me.TextBox334.Name = "TextBox334"
        Me.TextBox334.Size = New System.Drawing.Size(100, 20)
        Me.TextBox334.TabIndex = 60
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(4, 21)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(165, 13)
        Me.Label197.TabIndex = 26
        Me.Label197.Text = "11- Ajuste altura da Contra Frente"
        '
        'Label205
        '
        Me.Label205.AutoSize = True
        Me.Label205.Location = New System.Drawing.Point(4, 43)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(150, 13)
        Me.Label205.TabIndex = 37
        Me.Label205.Text = "12- Ajuste na altura da traseira"
        '
        'TextBox335
        '
        Me.TextBox335.Location = New System.Drawing.Point(350, 125)
        Me.TextBox335.Name = "TextBox335"
        Me.TextBox335.Size = New System.Drawing.Size(100, 20)
        Me.TextBox335.TabIndex = 59
        '
        'TextBox173
        '
        Me.TextBox173.Location = New System.Drawing.Point(221, 93)
        Me.TextBox173.Name = "TextBox173"
        Me.TextBox173.Size = New System.Drawing.Size(70, 20)
        Me.TextBox173.TabIndex = 14
        '
        'TextBox170
        '
        Me.TextBox170.Location = New System.Drawing.Point(221, 66)
        Me.TextBox170.Name = "TextBox170"
        Me.TextBox170.Size = New System.Drawing.Size(70, 20)
        Me.TextBox170.TabIndex = 13
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(4, 95)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(152, 13)
        Me.Label209.TabIndex = 38
        Me.Label209.Text = "14- Ajuste na largura do Fundo"
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(4, 69)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(165, 13)
        Me.Label206.TabIndex = 43
        Me.Label206.Text = "13- Ajuste na posição da Traseira"
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(4, 121)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(179, 13)
        Me.Label208.TabIndex = 39
        Me.Label208.Text = "15- Ajuste na profundidade do fundo"
        '
        'TextBox162
        '
        Me.TextBox162.Location = New System.Drawing.Point(221, 14)
        Me.TextBox162.Name = "TextBox162"
        Me.TextBox162.Size = New System.Drawing.Size(70, 20)
        Me.TextBox162.TabIndex = 11
        '
        'TextBox172
        '
        Me.TextBox172.Location = New System.Drawing.Point(221, 118)
        Me.TextBox172.Name = "TextBox172"
        Me.TextBox172.Size = New System.Drawing.Size(70, 20)
        Me.TextBox172.TabIndex = 15
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(4, 147)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(157, 13)
        Me.Label207.TabIndex = 42
        Me.Label207.Text = "16- Ajuste na posição do Fundo"
        '
        'TextBox169
        '
        Me.TextBox169.Location = New System.Drawing.Point(221, 40)
        Me.TextBox169.Name = "TextBox169"
        Me.TextBox169.Size = New System.Drawing.Size(70, 20)
        Me.TextBox169.TabIndex = 12
        '
        'TextBox171
        '
        Me.TextBox171.Location = New System.Drawing.Point(221, 144)
        Me.TextBox171.Name = "TextBox171"
        Me.TextBox171.Size = New System.Drawing.Size(70, 20)
        Me.TextBox171.TabIndex = 16
        '
        'Label247
        '
        Me.Label247.AutoSize = True
        Me.Label247.Location = New System.Drawing.Point(12, 371)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(235, 13)
        Me.Label247.TabIndex = 54
        Me.Label247.Text = "Defina nos ítens 5,6,7,8 e 9 a altura pré definida"
        '
        'Label425
        '
        Me.Label425.AutoSize = True
        Me.Label425.Location = New System.Drawing.Point(321, 322)
        Me.Label425.Name = "Label425"
        Me.Label425.Size = New System.Drawing.Size(103, 13)
        Me.Label425.TabIndex = 65
        Me.Label425.Text = "24- Código do fundo"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label414)
        Me.GroupBox24.Controls.Add(Me.Label409)
        Me.GroupBox24.Controls.Add(Me.Label407)
        Me.GroupBox24.Controls.Add(Me.Label366)
        Me.GroupBox24.Controls.Add(Me.TextBox321)
        Me.GroupBox24.Controls.Add(Me.TextBox294)
        Me.GroupBox24.Controls.Add(Me.TextBox286)
        Me.GroupBox24.Controls.Add(Me.TextBox277)
        Me.GroupBox24.Controls.Add(Me.Label230)
        Me.GroupBox24.Controls.Add(Me.TextBox191)
        Me.GroupBox24.Controls.Add(Me.Label204)
        Me.GroupBox24.Controls.Add(Me.TextBox168)
        Me.GroupBox24.Controls.Add(Me.Label203)
        Me.GroupBox24.Controls.Add(Me.TextBox167)
        Me.GroupBox24.Controls.Add(Me.Label198)
        Me.GroupBox24.Controls.Add(Me.TextBox161)
        Me.GroupBox24.Controls.Add(Me.RadioButton52)
        Me.GroupBox24.Controls.Add(Me.RadioButton51)
        Me.GroupBox24.Controls.Add(Me.Label201)
        Me.GroupBox24.Controls.Add(Me.Label202)
        Me.GroupBox24.Controls.Add(Me.TextBox165)
        Me.GroupBox24.Controls.Add(Me.TextBox166)
        Me.GroupBox24.Controls.Add(Me.Label199)
        Me.GroupBox24.Controls.Add(Me.TextBox164)
        Me.GroupBox24.Controls.Add(Me.Label200)
        Me.GroupBox24.Controls.Add(Me.TextBox163)
        Me.GroupBox24.Location = New System.Drawing.Point(15, 7)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(279, 284)
        Me.GroupBox24.TabIndex = 4
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Lateral da Gaveta"
        '
        'Label414
        '
        Me.Label414.AutoSize = True
        Me.Label414.Location = New System.Drawing.Point(152, 205)
        Me.Label414.Name = "Label414"
        Me.Label414.Size = New System.Drawing.Size(48, 13)
        Me.Label414.TabIndex = 53
        Me.Label414.Text = "Lat. com"
        '
        'Label409
        '
        Me.Label409.AutoSize = True
        Me.Label409.Location = New System.Drawing.Point(152, 180)
        Me.Label409.Name = "Label409"
        Me.Label409.Size = New System.Drawing.Size(48, 13)
        Me.Label409.TabIndex = 52
        Me.Label409.Text = "Lat. com"
        '
        'Label407
        '
        Me.Label407.AutoSize = True
        Me.Label407.Location = New System.Drawing.Point(152, 154)
        Me.Label407.Name = "Label407"
        Me.Label407.Size = New System.Drawing.Size(48, 13)
        Me.Label407.TabIndex = 51
        Me.Label407.Text = "Lat. com"
        '
        'Label366
        '
        Me.Label366.AutoSize = True
        Me.Label366.Location = New System.Drawing.Point(152, 127)
        Me.Label366.Name = "Label366"
        Me.Label366.Size = New System.Drawing.Size(48, 13)
        Me.Label366.TabIndex = 50
        Me.Label366.Text = "Lat. com"
        '
        'TextBox321
        '
        Me.TextBox321.Location = New System.Drawing.Point(89, 203)
        Me.TextBox321.Name = "TextBox321"
        Me.TextBox321.Size = New System.Drawing.Size(57, 20)
        Me.TextBox321.TabIndex = 49
        '
        'TextBox294
        '
        Me.TextBox294.Location = New System.Drawing.Point(89, 177)
        Me.TextBox294.Name = "TextBox294"
        Me.TextBox294.Size = New System.Drawing.Size(57, 20)
        Me.TextBox294.TabIndex = 48
        '
        'TextBox286
        '
        Me.TextBox286.Location = New System.Drawing.Point(89, 151)
        Me.TextBox286.Name = "TextBox286"
        Me.TextBox286.Size = New System.Drawing.Size(57, 20)
        Me.TextBox286.TabIndex = 47
        '
        'TextBox277
        '
        Me.TextBox277.Location = New System.Drawing.Point(89, 124)
        Me.TextBox277.Name = "TextBox277"
        Me.TextBox277.Size = New System.Drawing.Size(57, 20)
        Me.TextBox277.TabIndex = 46
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.Location = New System.Drawing.Point(6, 257)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(157, 13)
        Me.Label230.TabIndex = 45
        Me.Label230.Text = "10- Ajustar pela altura da Frente"
        '
        'TextBox191
        '
        Me.TextBox191.Location = New System.Drawing.Point(206, 254)
        Me.TextBox191.Name = "TextBox191"
        Me.TextBox191.Size = New System.Drawing.Size(57, 20)
        Me.TextBox191.TabIndex = 10
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(6, 231)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(98, 13)
        Me.Label204.TabIndex = 43
        Me.Label204.Text = "9- Gavetas maiores"
        '
        'TextBox168
        '
        Me.TextBox168.Location = New System.Drawing.Point(206, 228)
        Me.TextBox168.Name = "TextBox168"
        Me.TextBox168.Size = New System.Drawing.Size(57, 20)
        Me.TextBox168.TabIndex = 9
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(6, 205)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(75, 13)
        Me.Label203.TabIndex = 41
        Me.Label203.Text = "8- Gaveta até:"
        '
        'TextBox167
        '
        Me.TextBox167.Location = New System.Drawing.Point(206, 202)
        Me.TextBox167.Name = "TextBox167"
        Me.TextBox167.Size = New System.Drawing.Size(57, 20)
        Me.TextBox167.TabIndex = 8
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(6, 179)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(75, 13)
        Me.Label198.TabIndex = 39
        Me.Label198.Text = "7- Gaveta até:"
        '
        'TextBox161
        '
        Me.TextBox161.Location = New System.Drawing.Point(206, 176)
        Me.TextBox161.Name = "TextBox161"
        Me.TextBox161.Size = New System.Drawing.Size(57, 20)
        Me.TextBox161.TabIndex = 7
        '
        'RadioButton52
        '
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(9, 78)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton52.TabIndex = 3
        Me.RadioButton52.TabStop = True
        Me.RadioButton52.Text = "3- Altura pré definida"
        Me.RadioButton52.UseVisualStyleBackColor = True
        '
        'RadioButton51
        '
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(9, 101)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton51.TabIndex = 4
        Me.RadioButton51.TabStop = True
        Me.RadioButton51.Text = "4- Altura seguir Gaveta*"
        Me.RadioButton51.UseVisualStyleBackColor = True
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(6, 153)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(75, 13)
        Me.Label201.TabIndex = 35
        Me.Label201.Text = "6- Gaveta até:"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(6, 127)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(75, 13)
        Me.Label202.TabIndex = 34
        Me.Label202.Text = "5- Gaveta até:"
        '
        'TextBox165
        '
        Me.TextBox165.Location = New System.Drawing.Point(206, 150)
        Me.TextBox165.Name = "TextBox165"
        Me.TextBox165.Size = New System.Drawing.Size(57, 20)
        Me.TextBox165.TabIndex = 6
        '
        'TextBox166
        '
        Me.TextBox166.Location = New System.Drawing.Point(206, 124)
        Me.TextBox166.Name = "TextBox166"
        Me.TextBox166.Size = New System.Drawing.Size(57, 20)
        Me.TextBox166.TabIndex = 5
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(6, 53)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(122, 13)
        Me.Label199.TabIndex = 31
        Me.Label199.Text = "2- Ajuste posição abaixo"
        '
        'TextBox164
        '
        Me.TextBox164.Location = New System.Drawing.Point(193, 25)
        Me.TextBox164.Name = "TextBox164"
        Me.TextBox164.Size = New System.Drawing.Size(70, 20)
        Me.TextBox164.TabIndex = 1
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(6, 28)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(119, 13)
        Me.Label200.TabIndex = 30
        Me.Label200.Text = "1- Ajuste posição lateral"
        '
        'TextBox163
        '
        Me.TextBox163.Location = New System.Drawing.Point(193, 50)
        Me.TextBox163.Name = "TextBox163"
        Me.TextBox163.Size = New System.Drawing.Size(70, 20)
        Me.TextBox163.TabIndex = 2
        '
        'Label210
        '
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(21, 329)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(170, 13)
        Me.Label210.TabIndex = 52
        Me.Label210.Text = "20- Espessura do fundo da gaveta"
        '
        'Label211
        '
        Me.Label211.AutoSize = True
        Me.Label211.Location = New System.Drawing.Point(20, 303)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(178, 13)
        Me.Label211.TabIndex = 51
        Me.Label211.Text = "19 - Espessura do interno da gaveta"
        '
        'TextBox174
        '
        Me.TextBox174.Location = New System.Drawing.Point(208, 326)
        Me.TextBox174.Name = "TextBox174"
        Me.TextBox174.Size = New System.Drawing.Size(70, 20)
        Me.TextBox174.TabIndex = 20
        '
        'Label426
        '
        Me.Label426.AutoSize = True
        Me.Label426.Location = New System.Drawing.Point(321, 270)
        Me.Label426.Name = "Label426"
        Me.Label426.Size = New System.Drawing.Size(136, 13)
        Me.Label426.TabIndex = 64
        Me.Label426.Text = "22- Código da contra frente"
        '
        'TextBox175
        '
        Me.TextBox175.Location = New System.Drawing.Point(208, 300)
        Me.TextBox175.Name = "TextBox175"
        Me.TextBox175.Size = New System.Drawing.Size(70, 20)
        Me.TextBox175.TabIndex = 19
        '
        'Label213
        '
        Me.Label213.AutoSize = True
        Me.Label213.Location = New System.Drawing.Point(12, 391)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(312, 13)
        Me.Label213.TabIndex = 48
        Me.Label213.Text = "Ajustes válidos somente para as gavetas nos Internos dos Totais"
        '
        'Label427
        '
        Me.Label427.AutoSize = True
        Me.Label427.Location = New System.Drawing.Point(321, 242)
        Me.Label427.Name = "Label427"
        Me.Label427.Size = New System.Drawing.Size(104, 13)
        Me.Label427.TabIndex = 63
        Me.Label427.Text = "21- Código da lateral"
        '
        'totpuxadores
        '
        Me.totpuxadores.Controls.Add(Me.Label341)
        Me.totpuxadores.Controls.Add(Me.Button17)
        Me.totpuxadores.Controls.Add(Me.Label177)
        Me.totpuxadores.Controls.Add(Me.TextBox146)
        Me.totpuxadores.Controls.Add(Me.Label178)
        Me.totpuxadores.Controls.Add(Me.TextBox147)
        Me.totpuxadores.Controls.Add(Me.Label179)
        Me.totpuxadores.Location = New System.Drawing.Point(4, 22)
        Me.totpuxadores.Name = "totpuxadores"
        Me.totpuxadores.Size = New System.Drawing.Size(661, 415)
        Me.totpuxadores.TabIndex = 8
        Me.totpuxadores.Text = "30 Pux."
        Me.totpuxadores.UseVisualStyleBackColor = True
        '
        'Label341
        '
        Me.Label341.AutoSize = True
        Me.Label341.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label341.Location = New System.Drawing.Point(575, 386)
        Me.Label341.Name = "Label341"
        Me.Label341.Size = New System.Drawing.Size(68, 20)
        Me.Label341.TabIndex = 47
        Me.Label341.Text = "Tela 30"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(15, 351)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(200, 28)
        Me.Button17.TabIndex = 3
        Me.Button17.Text = "Importar valores dos Inferiores"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(12, 46)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(169, 13)
        Me.Label177.TabIndex = 45
        Me.Label177.Text = "2- Distância do Puxador até o piso"
        '
        'TextBox146
        '
        Me.TextBox146.Location = New System.Drawing.Point(248, 41)
        Me.TextBox146.Name = "TextBox146"
        Me.TextBox146.Size = New System.Drawing.Size(90, 20)
        Me.TextBox146.TabIndex = 2
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(12, 18)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(216, 13)
        Me.Label178.TabIndex = 43
        Me.Label178.Text = "1- Distância do Puxador com lateral da porta"
        '
        'TextBox147
        '
        Me.TextBox147.Location = New System.Drawing.Point(248, 15)
        Me.TextBox147.Name = "TextBox147"
        Me.TextBox147.Size = New System.Drawing.Size(90, 20)
        Me.TextBox147.TabIndex = 1
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(12, 391)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(263, 13)
        Me.Label179.TabIndex = 41
        Me.Label179.Text = "Ajustes válidos somente para os Puxadores dos Totais"
        '
        'totmaleiro
        '
        Me.totmaleiro.Controls.Add(Me.TextBox290)
        Me.totmaleiro.Controls.Add(Me.Label379)
        Me.totmaleiro.Controls.Add(Me.Label355)
        Me.totmaleiro.Controls.Add(Me.TextBox266)
        Me.totmaleiro.Controls.Add(Me.Button50)
        Me.totmaleiro.Controls.Add(Me.Label342)
        Me.totmaleiro.Controls.Add(Me.Label180)
        Me.totmaleiro.Controls.Add(Me.Label181)
        Me.totmaleiro.Controls.Add(Me.TextBox148)
        Me.totmaleiro.Controls.Add(Me.Label182)
        Me.totmaleiro.Controls.Add(Me.TextBox149)
        Me.totmaleiro.Location = New System.Drawing.Point(4, 22)
        Me.totmaleiro.Name = "totmaleiro"
        Me.totmaleiro.Size = New System.Drawing.Size(661, 415)
        Me.totmaleiro.TabIndex = 9
        Me.totmaleiro.Text = "31 Maleiro"
        Me.totmaleiro.UseVisualStyleBackColor = True
        '
        'TextBox290
        '
        Me.TextBox290.Location = New System.Drawing.Point(471, 348)
        Me.TextBox290.Name = "TextBox290"
        Me.TextBox290.Size = New System.Drawing.Size(100, 20)
        Me.TextBox290.TabIndex = 4
        '
        'Label379
        '
        Me.Label379.AutoSize = True
        Me.Label379.Location = New System.Drawing.Point(383, 351)
        Me.Label379.Name = "Label379"
        Me.Label379.Size = New System.Drawing.Size(55, 13)
        Me.Label379.TabIndex = 43
        Me.Label379.Text = "4- Código "
        '
        'Label355
        '
        Me.Label355.AutoSize = True
        Me.Label355.Location = New System.Drawing.Point(12, 80)
        Me.Label355.Name = "Label355"
        Me.Label355.Size = New System.Drawing.Size(136, 13)
        Me.Label355.TabIndex = 42
        Me.Label355.Text = "3 - Altura interna do Maleiro"
        '
        'TextBox266
        '
        Me.TextBox266.Location = New System.Drawing.Point(213, 77)
        Me.TextBox266.Name = "TextBox266"
        Me.TextBox266.Size = New System.Drawing.Size(90, 20)
        Me.TextBox266.TabIndex = 3
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(386, 376)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(185, 28)
        Me.Button50.TabIndex = 5
        Me.Button50.Text = "Material"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Label342
        '
        Me.Label342.AutoSize = True
        Me.Label342.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label342.Location = New System.Drawing.Point(575, 386)
        Me.Label342.Name = "Label342"
        Me.Label342.Size = New System.Drawing.Size(68, 20)
        Me.Label342.TabIndex = 39
        Me.Label342.Text = "Tela 31"
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Location = New System.Drawing.Point(12, 391)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(309, 13)
        Me.Label180.TabIndex = 38
        Me.Label180.Text = "Ajustes válidos somente para as Prateleira do Maleiro dos Totais"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(12, 49)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(103, 13)
        Me.Label181.TabIndex = 37
        Me.Label181.Text = "2- Recuo do Maleiro"
        '
        'TextBox148
        '
        Me.TextBox148.Location = New System.Drawing.Point(213, 46)
        Me.TextBox148.Name = "TextBox148"
        Me.TextBox148.Size = New System.Drawing.Size(90, 20)
        Me.TextBox148.TabIndex = 2
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(12, 18)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(120, 13)
        Me.Label182.TabIndex = 35
        Me.Label182.Text = "1- Espessura do Maleiro"
        '
        'TextBox149
        '
        Me.TextBox149.Location = New System.Drawing.Point(213, 15)
        Me.TextBox149.Name = "TextBox149"
        Me.TextBox149.Size = New System.Drawing.Size(90, 20)
        Me.TextBox149.TabIndex = 1
        '
        'gerais
        '
        Me.gerais.Controls.Add(Me.TabControl5)
        Me.gerais.Location = New System.Drawing.Point(4, 22)
        Me.gerais.Name = "gerais"
        Me.gerais.Padding = New System.Windows.Forms.Padding(3)
        Me.gerais.Size = New System.Drawing.Size(661, 437)
        Me.gerais.TabIndex = 4
        Me.gerais.Text = "Gerais"
        Me.gerais.UseVisualStyleBackColor = True
        '
        'TabControl5
        '
        Me.TabControl5.Controls.Add(Me.geralcxmoldura)
        Me.TabControl5.Controls.Add(Me.geprincipais)
        Me.TabControl5.Controls.Add(Me.geintegav)
        Me.TabControl5.Controls.Add(Me.TabPage1)
        Me.TabControl5.Controls.Add(Me.TabPage2)
        Me.TabControl5.Location = New System.Drawing.Point(-4, 0)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(669, 441)
        Me.TabControl5.TabIndex = 0
        '
        'geralcxmoldura
        '
        Me.geralcxmoldura.Controls.Add(Me.Label429)
        Me.geralcxmoldura.Controls.Add(Me.TextBox340)
        Me.geralcxmoldura.Controls.Add(Me.Label428)
        Me.geralcxmoldura.Controls.Add(Me.Button60)
        Me.geralcxmoldura.Controls.Add(Me.TextBox297)
        Me.geralcxmoldura.Controls.Add(Me.Label343)
        Me.geralcxmoldura.Controls.Add(Me.Label243)
        Me.geralcxmoldura.Controls.Add(Me.Label238)
        Me.geralcxmoldura.Controls.Add(Me.TextBox200)
        Me.geralcxmoldura.Controls.Add(Me.Label239)
        Me.geralcxmoldura.Controls.Add(Me.TextBox201)
        Me.geralcxmoldura.Controls.Add(Me.Label240)
        Me.geralcxmoldura.Controls.Add(Me.TextBox202)
        Me.geralcxmoldura.Controls.Add(Me.Label241)
        Me.geralcxmoldura.Controls.Add(Me.TextBox203)
        Me.geralcxmoldura.Controls.Add(Me.Label242)
        Me.geralcxmoldura.Controls.Add(Me.TextBox204)
        Me.geralcxmoldura.Location = New System.Drawing.Point(4, 22)
        Me.geralcxmoldura.Name = "geralcxmoldura"
        Me.geralcxmoldura.Padding = New System.Windows.Forms.Padding(3)
        Me.geralcxmoldura.Size = New System.Drawing.Size(661, 415)
        Me.geralcxmoldura.TabIndex = 0
        Me.geralcxmoldura.Text = "32 Caixa Moldura"
        Me.geralcxmoldura.UseVisualStyleBackColor = True
        '
        'Label429
        '
        Me.Label429.AutoSize = True
        Me.Label429.Location = New System.Drawing.Point(13, 176)
        Me.Label429.Name = "Label429"
        Me.Label429.Size = New System.Drawing.Size(112, 13)
        Me.Label429.TabIndex = 42
        Me.Label429.Text = "7- Código das Laterais"
        '
        'TextBox340
        '
        Me.TextBox340.Location = New System.Drawing.Point(208, 147)
        Me.TextBox340.Name = "TextBox340"
        Me.TextBox340.Size = New System.Drawing.Size(116, 20)
        Me.TextBox340.TabIndex = 41
        '
        'Label428
        '
        Me.Label428.AutoSize = True
        Me.Label428.Location = New System.Drawing.Point(12, 150)
        Me.Label428.Name = "Label428"
        Me.Label428.Size = New System.Drawing.Size(123, 13)
        Me.Label428.TabIndex = 40
        Me.Label428.Text = "6- Código das prateleiras"
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(384, 374)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(185, 28)
        Me.Button60.TabIndex = 39
        Me.Button60.Text = "Material"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'TextBox297
        '
        Me.TextBox297.Location = New System.Drawing.Point(208, 173)
        Me.TextBox297.Name = "TextBox297"
        Me.TextBox297.Size = New System.Drawing.Size(116, 20)
        Me.TextBox297.TabIndex = 38
        '
        'Label343
        '
        Me.Label343.AutoSize = True
        Me.Label343.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label343.Location = New System.Drawing.Point(575, 386)
        Me.Label343.Name = "Label343"
        Me.Label343.Size = New System.Drawing.Size(68, 20)
        Me.Label343.TabIndex = 36
        Me.Label343.Text = "Tela 32"
        '
        'Label243
        '
        Me.Label243.AutoSize = True
        Me.Label243.Location = New System.Drawing.Point(12, 391)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(269, 13)
        Me.Label243.TabIndex = 35
        Me.Label243.Text = "Ajustes válidos somente para o comando Caixa moldura"
        '
        'Label238
        '
        Me.Label238.AutoSize = True
        Me.Label238.Location = New System.Drawing.Point(12, 124)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(203, 13)
        Me.Label238.TabIndex = 34
        Me.Label238.Text = "5- Profundidade da prateleira no roda teto"
        '
        'TextBox200
        '
        Me.TextBox200.Location = New System.Drawing.Point(255, 121)
        Me.TextBox200.Name = "TextBox200"
        Me.TextBox200.Size = New System.Drawing.Size(69, 20)
        Me.TextBox200.TabIndex = 33
        '
        'Label239
        '
        Me.Label239.AutoSize = True
        Me.Label239.Location = New System.Drawing.Point(12, 98)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(111, 13)
        Me.Label239.TabIndex = 32
        Me.Label239.Text = "4- Recuo do roda teto"
        '
        'TextBox201
        '
        Me.TextBox201.Location = New System.Drawing.Point(255, 95)
        Me.TextBox201.Name = "TextBox201"
        Me.TextBox201.Size = New System.Drawing.Size(69, 20)
        Me.TextBox201.TabIndex = 31
        '
        'Label240
        '
        Me.Label240.AutoSize = True
        Me.Label240.Location = New System.Drawing.Point(12, 70)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(117, 13)
        Me.Label240.TabIndex = 30
        Me.Label240.Text = "3- Avanço da prateleira"
        '
        'TextBox202
        '
        Me.TextBox202.Location = New System.Drawing.Point(255, 67)
        Me.TextBox202.Name = "TextBox202"
        Me.TextBox202.Size = New System.Drawing.Size(69, 20)
        Me.TextBox202.TabIndex = 29
        '
        'Label241
        '
        Me.Label241.AutoSize = True
        Me.Label241.Location = New System.Drawing.Point(12, 44)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(124, 13)
        Me.Label241.TabIndex = 28
        Me.Label241.Text = "2- Espessura das laterais"
        '
        'TextBox203
        '
        Me.TextBox203.Location = New System.Drawing.Point(255, 41)
        Me.TextBox203.Name = "TextBox203"
        Me.TextBox203.Size = New System.Drawing.Size(69, 20)
        Me.TextBox203.TabIndex = 27
        '
        'Label242
        '
        Me.Label242.AutoSize = True
        Me.Label242.Location = New System.Drawing.Point(12, 18)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(139, 13)
        Me.Label242.TabIndex = 26
        Me.Label242.Text = "1- Espessura das prateleiras"
        '
        'TextBox204
        '
        Me.TextBox204.Location = New System.Drawing.Point(255, 15)
        Me.TextBox204.Name = "TextBox204"
        Me.TextBox204.Size = New System.Drawing.Size(69, 20)
        Me.TextBox204.TabIndex = 25
        '
        'geprincipais
        '
        Me.geprincipais.Controls.Add(Me.Label347)
        Me.geprincipais.Controls.Add(Me.Label346)
        Me.geprincipais.Controls.Add(Me.TextBox260)
        Me.geprincipais.Controls.Add(Me.Label344)
        Me.geprincipais.Controls.Add(Me.Label246)
        Me.geprincipais.Controls.Add(Me.TextBox206)
        Me.geprincipais.Controls.Add(Me.Label244)
        Me.geprincipais.Controls.Add(Me.Label237)
        Me.geprincipais.Controls.Add(Me.TextBox199)
        Me.geprincipais.Controls.Add(Me.Label231)
        Me.geprincipais.Controls.Add(Me.TextBox193)
        Me.geprincipais.Controls.Add(Me.Label232)
        Me.geprincipais.Controls.Add(Me.TextBox194)
        Me.geprincipais.Controls.Add(Me.Label233)
        Me.geprincipais.Controls.Add(Me.TextBox195)
        Me.geprincipais.Controls.Add(Me.Label234)
        Me.geprincipais.Controls.Add(Me.TextBox196)
        Me.geprincipais.Controls.Add(Me.Label235)
        Me.geprincipais.Controls.Add(Me.TextBox197)
        Me.geprincipais.Controls.Add(Me.Label236)
        Me.geprincipais.Controls.Add(Me.TextBox198)
        Me.geprincipais.Location = New System.Drawing.Point(4, 22)
        Me.geprincipais.Name = "geprincipais"
        Me.geprincipais.Size = New System.Drawing.Size(661, 415)
        Me.geprincipais.TabIndex = 3
        Me.geprincipais.Text = "33 Medidas Principais"
        Me.geprincipais.UseVisualStyleBackColor = True
        '
        'Label347
        '
        Me.Label347.AutoSize = True
        Me.Label347.Location = New System.Drawing.Point(19, 267)
        Me.Label347.Name = "Label347"
        Me.Label347.Size = New System.Drawing.Size(188, 13)
        Me.Label347.TabIndex = 38
        Me.Label347.Text = "*Coloque valor 0 para rodateto flexível"
        '
        'Label346
        '
        Me.Label346.AutoSize = True
        Me.Label346.Location = New System.Drawing.Point(16, 233)
        Me.Label346.Name = "Label346"
        Me.Label346.Size = New System.Drawing.Size(166, 13)
        Me.Label346.TabIndex = 37
        Me.Label346.Text = "9- Fixar Rota Teto para os Totais*"
        '
        'TextBox260
        '
        Me.TextBox260.Location = New System.Drawing.Point(217, 230)
        Me.TextBox260.Name = "TextBox260"
        Me.TextBox260.Size = New System.Drawing.Size(90, 20)
        Me.TextBox260.TabIndex = 36
        '
        'Label344
        '
        Me.Label344.AutoSize = True
        Me.Label344.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label344.Location = New System.Drawing.Point(575, 386)
        Me.Label344.Name = "Label344"
        Me.Label344.Size = New System.Drawing.Size(68, 20)
        Me.Label344.TabIndex = 35
        Me.Label344.Text = "Tela 33"
        '
        'Label246
        '
        Me.Label246.AutoSize = True
        Me.Label246.Location = New System.Drawing.Point(16, 207)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(98, 13)
        Me.Label246.TabIndex = 31
        Me.Label246.Text = "8- Altura dos Totais"
        '
    End Sub
End Class
