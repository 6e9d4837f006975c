Partial Class DataEntryForm
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataEntryForm))
        Me.LinkLabel1.Size = New System.Drawing.Size(118, 13)
        Me.LinkLabel1.TabIndex = 23
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.cynevex.example"
        Me.TextBox207.HideSelection = False
        Me.TextBox207.Location = New System.Drawing.Point(776, 291)
        Me.TextBox207.Name = "TextBox207"
        Me.TextBox207.Size = New System.Drawing.Size(140, 20)
        Me.TextBox207.TabIndex = 1
        Me.TextBox207.TabStop = False
        Me.Label212.AutoSize = True
        Me.Label212.Location = New System.Drawing.Point(273, 301)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(235, 13)
        Me.Label212.TabIndex = 54
        Me.Label212.Text = "Defina nos ítens 5,6,7,8 e 9 a altura pré definida"
        Me.GroupBox23.Controls.Add(Me.Label215)
        Me.GroupBox23.Controls.Add(Me.TextBox176)
        Me.GroupBox23.Controls.Add(Me.Label216)
        Me.GroupBox23.Controls.Add(Me.TextBox177)
        Me.GroupBox23.Controls.Add(Me.Label217)
        Me.GroupBox23.Controls.Add(Me.TextBox178)
        Me.GroupBox23.Controls.Add(Me.Label218)
        Me.GroupBox23.Controls.Add(Me.TextBox179)
        Me.GroupBox23.Controls.Add(Me.RadioButton53)
        Me.GroupBox23.Controls.Add(Me.RadioButton54)
        Me.GroupBox23.Controls.Add(Me.Label219)
        Me.GroupBox23.Controls.Add(Me.Label220)
        Me.GroupBox23.Controls.Add(Me.TextBox180)
        Me.GroupBox23.Controls.Add(Me.TextBox181)
        Me.GroupBox23.Controls.Add(Me.Label221)
        Me.GroupBox23.Controls.Add(Me.TextBox182)
        Me.GroupBox23.Controls.Add(Me.Label222)
        Me.GroupBox23.Controls.Add(Me.TextBox183)
        Me.GroupBox23.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(261, 340)
        Me.GroupBox23.TabIndex = 4
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Lateral da Gaveta"
        Me.Label215.AutoSize = True
        Me.Label215.Location = New System.Drawing.Point(6, 308)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(157, 13)
        Me.Label215.TabIndex = 45
        Me.Label215.Text = "10- Ajustar pela altura da Frente"
        Me.TextBox176.Location = New System.Drawing.Point(177, 305)
        Me.TextBox176.Name = "TextBox176"
        Me.TextBox176.Size = New System.Drawing.Size(70, 20)
        Me.TextBox176.TabIndex = 44
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(6, 258)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(130, 13)
        Me.Label216.TabIndex = 43
        Me.Label216.Text = "9- Frente maior que 30 cm"
        Me.TextBox177.Location = New System.Drawing.Point(177, 255)
        Me.TextBox177.Name = "TextBox177"
        Me.TextBox177.Size = New System.Drawing.Size(70, 20)
        Me.TextBox177.TabIndex = 42
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(6, 232)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(99, 13)
        Me.Label217.TabIndex = 41
        Me.Label217.Text = "8- Frente até 30 cm"
        Me.TextBox178.Location = New System.Drawing.Point(177, 229)
        Me.TextBox178.Name = "TextBox178"
        Me.TextBox178.Size = New System.Drawing.Size(70, 20)
        Me.TextBox178.TabIndex = 40
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(6, 203)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(99, 13)
        Me.Label218.TabIndex = 39
        Me.Label218.Text = "7- Frente até 25 cm"
        Me.TextBox179.Location = New System.Drawing.Point(177, 203)
        Me.TextBox179.Name = "TextBox179"
        Me.TextBox179.Size = New System.Drawing.Size(70, 20)
        Me.TextBox179.TabIndex = 38
        Me.RadioButton53.AutoSize = True
        Me.RadioButton53.Location = New System.Drawing.Point(9, 87)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton53.TabIndex = 37
        Me.RadioButton53.TabStop = True
        Me.RadioButton53.Text = "3- Altura pré definida"
        Me.RadioButton53.UseVisualStyleBackColor = True
        Me.RadioButton54.AutoSize = True
        Me.RadioButton54.Location = New System.Drawing.Point(9, 110)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton54.TabIndex = 36
        Me.RadioButton54.TabStop = True
        Me.RadioButton54.Text = "4- Altura seguir Gaveta*"
        Me.RadioButton54.UseVisualStyleBackColor = True
        Me.Label219.AutoSize = True
        Me.Label219.Location = New System.Drawing.Point(6, 180)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(99, 13)
        Me.Label219.TabIndex = 35
        Me.Label219.Text = "6- Frente até 20 cm"
        Me.Label220.AutoSize = True
        Me.Label220.Location = New System.Drawing.Point(6, 154)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(99, 13)
        Me.Label220.TabIndex = 34
        Me.Label220.Text = "5- Frente até 15 cm"
        Me.TextBox180.Location = New System.Drawing.Point(177, 177)
        Me.TextBox180.Name = "TextBox180"
        Me.TextBox180.Size = New System.Drawing.Size(70, 20)
        Me.TextBox180.TabIndex = 10
        Me.TextBox181.Location = New System.Drawing.Point(177, 151)
        Me.TextBox181.Name = "TextBox181"
        Me.TextBox181.Size = New System.Drawing.Size(70, 20)
        Me.TextBox181.TabIndex = 9
        Me.Label221.AutoSize = True
        Me.Label221.Location = New System.Drawing.Point(6, 56)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(122, 13)
        Me.Label221.TabIndex = 31
        Me.Label221.Text = "2- Ajuste posição abaixo"
        Me.TextBox182.Location = New System.Drawing.Point(177, 24)
        Me.TextBox182.Name = "TextBox182"
        Me.TextBox182.Size = New System.Drawing.Size(70, 20)
        Me.TextBox182.TabIndex = 7
        Me.Label222.AutoSize = True
        Me.Label222.Location = New System.Drawing.Point(6, 28)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(119, 13)
        Me.Label222.TabIndex = 30
        Me.Label222.Text = "1- Ajuste posição lateral"
        Me.TextBox183.Location = New System.Drawing.Point(177, 50)
        Me.TextBox183.Name = "TextBox183"
        Me.TextBox183.Size = New System.Drawing.Size(70, 20)
        Me.TextBox183.TabIndex = 8
        Me.Label223.AutoSize = True
        Me.Label223.Location = New System.Drawing.Point(273, 263)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(170, 13)
        Me.Label223.TabIndex = 52
        Me.Label223.Text = "18- Espessura do fundo da gaveta"
        Me.TextBox184.Location = New System.Drawing.Point(460, 260)
        Me.TextBox184.Name = "TextBox184"
        Me.TextBox184.Size = New System.Drawing.Size(70, 20)
        Me.TextBox184.TabIndex = 22
        Me.Label224.AutoSize = True
        Me.Label224.Location = New System.Drawing.Point(273, 328)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(221, 13)
        Me.Label224.TabIndex = 55
        Me.Label224.Text = "Defina no ítem 10 a altura seguindo a gaveta"
        Me.GroupBox25.Controls.Add(Me.Label225)
        Me.GroupBox25.Controls.Add(Me.Label226)
        Me.GroupBox25.Controls.Add(Me.TextBox185)
        Me.GroupBox25.Controls.Add(Me.TextBox186)
        Me.GroupBox25.Controls.Add(Me.Label227)
        Me.GroupBox25.Controls.Add(Me.Label228)
        Me.GroupBox25.Controls.Add(Me.Label229)
        Me.GroupBox25.Controls.Add(Me.TextBox187)
        Me.GroupBox25.Controls.Add(Me.TextBox188)
        Me.GroupBox25.Controls.Add(Me.Label248)
        Me.GroupBox25.Controls.Add(Me.TextBox189)
        Me.GroupBox25.Controls.Add(Me.TextBox190)
        Me.GroupBox25.Location = New System.Drawing.Point(271, 16)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(272, 187)
        Me.GroupBox25.TabIndex = 53
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Contra Frente, Traseira e Fundo"
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(13, 28)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(165, 13)
        Me.Label225.TabIndex = 26
        Me.Label225.Text = "11- Ajuste altura da Contra Frente"
        Me.Label226.AutoSize = True
        Me.Label226.Location = New System.Drawing.Point(15, 50)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(150, 13)
        Me.Label226.TabIndex = 37
        Me.Label226.Text = "12- Ajuste na altura da traseira"
        Me.TextBox185.Location = New System.Drawing.Point(189, 99)
        Me.TextBox185.Name = "TextBox185"
        Me.TextBox185.Size = New System.Drawing.Size(70, 20)
        Me.TextBox185.TabIndex = 17
        Me.TextBox186.Location = New System.Drawing.Point(189, 73)
        Me.TextBox186.Name = "TextBox186"
        Me.TextBox186.Size = New System.Drawing.Size(70, 20)
        Me.TextBox186.TabIndex = 20
        Me.Label227.AutoSize = True
        Me.Label227.Location = New System.Drawing.Point(13, 102)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(152, 13)
        Me.Label227.TabIndex = 38
        Me.Label227.Text = "14- Ajuste na largura do Fundo"
        Me.Label228.AutoSize = True
        Me.Label228.Location = New System.Drawing.Point(13, 76)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(165, 13)
        Me.Label228.TabIndex = 43
        Me.Label228.Text = "13- Ajuste na posição da Traseira"
        Me.Label229.AutoSize = True
        Me.Label229.Location = New System.Drawing.Point(13, 128)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(149, 13)
        Me.Label229.TabIndex = 39
        Me.Label229.Text = "15- Ajuste na largura do fundo"
        Me.TextBox187.Location = New System.Drawing.Point(189, 21)
        Me.TextBox187.Name = "TextBox187"
        Me.TextBox187.Size = New System.Drawing.Size(70, 20)
        Me.TextBox187.TabIndex = 5
        Me.TextBox188.Location = New System.Drawing.Point(189, 125)
        Me.TextBox188.Name = "TextBox188"
        Me.TextBox188.Size = New System.Drawing.Size(70, 20)
        Me.TextBox188.TabIndex = 18
        Me.Label248.AutoSize = True
        Me.Label248.Location = New System.Drawing.Point(13, 154)
        Me.Label248.Name = "Label248"
        Me.Label248.Size = New System.Drawing.Size(157, 13)
        Me.Label248.TabIndex = 42
        Me.Label248.Text = "16- Ajuste na posição do Fundo"
        Me.TextBox189.Location = New System.Drawing.Point(189, 47)
        Me.TextBox189.Name = "TextBox189"
        Me.TextBox189.Size = New System.Drawing.Size(70, 20)
        Me.TextBox189.TabIndex = 14
        Me.TextBox190.Location = New System.Drawing.Point(189, 151)
        Me.TextBox190.Name = "TextBox190"
        Me.TextBox190.Size = New System.Drawing.Size(70, 20)
        Me.TextBox190.TabIndex = 19
        Me.Label250.AutoSize = True
        Me.Label250.Location = New System.Drawing.Point(273, 234)
        Me.Label250.Name = "Label250"
        Me.Label250.Size = New System.Drawing.Size(178, 13)
        Me.Label250.TabIndex = 51
        Me.Label250.Text = "17 - Espessura do interno da gaveta"
        Me.TextBox192.Location = New System.Drawing.Point(460, 234)
        Me.TextBox192.Name = "TextBox192"
        Me.TextBox192.Size = New System.Drawing.Size(70, 20)
        Me.TextBox192.TabIndex = 21
        Me.Label251.AutoSize = True
        Me.Label251.Location = New System.Drawing.Point(11, 369)
        Me.Label251.Name = "Label251"
        Me.Label251.Size = New System.Drawing.Size(312, 13)
        Me.Label251.TabIndex = 48
        Me.Label251.Text = "Ajustes válidos somente para as gavetas nos Internos dos Totais"
        Me.Label252.AutoSize = True
        Me.Label252.Location = New System.Drawing.Point(273, 301)
        Me.Label252.Name = "Label252"
        Me.Label252.Size = New System.Drawing.Size(235, 13)
        Me.Label252.TabIndex = 54
        Me.Label252.Text = "Defina nos ítens 5,6,7,8 e 9 a altura pré definida"
        Me.GroupBox26.Controls.Add(Me.Label253)
        Me.GroupBox26.Controls.Add(Me.TextBox208)
        Me.GroupBox26.Controls.Add(Me.Label254)
        Me.GroupBox26.Controls.Add(Me.TextBox209)
        Me.GroupBox26.Controls.Add(Me.Label255)
        Me.GroupBox26.Controls.Add(Me.TextBox210)
        Me.GroupBox26.Controls.Add(Me.Label256)
        Me.GroupBox26.Controls.Add(Me.TextBox211)
        Me.GroupBox26.Controls.Add(Me.RadioButton55)
        Me.GroupBox26.Controls.Add(Me.RadioButton56)
        Me.GroupBox26.Controls.Add(Me.Label257)
        Me.GroupBox26.Controls.Add(Me.Label258)
        Me.GroupBox26.Controls.Add(Me.TextBox212)
        Me.GroupBox26.Controls.Add(Me.TextBox213)
        Me.GroupBox26.Controls.Add(Me.Label259)
        Me.GroupBox26.Controls.Add(Me.TextBox214)
        Me.GroupBox26.Controls.Add(Me.Label260)
        Me.GroupBox26.Controls.Add(Me.TextBox215)
        Me.GroupBox26.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(261, 340)
        Me.GroupBox26.TabIndex = 4
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Lateral da Gaveta"
        Me.Label253.AutoSize = True
        Me.Label253.Location = New System.Drawing.Point(6, 308)
        Me.Label253.Name = "Label253"
        Me.Label253.Size = New System.Drawing.Size(157, 13)
        Me.Label253.TabIndex = 45
        Me.Label253.Text = "10- Ajustar pela altura da Frente"
        Me.TextBox208.Location = New System.Drawing.Point(177, 305)
        Me.TextBox208.Name = "TextBox208"
        Me.TextBox208.Size = New System.Drawing.Size(70, 20)
        Me.TextBox208.TabIndex = 44
        Me.Label254.AutoSize = True
        Me.Label254.Location = New System.Drawing.Point(6, 258)
        Me.Label254.Name = "Label254"
        Me.Label254.Size = New System.Drawing.Size(130, 13)
        Me.Label254.TabIndex = 43
        Me.Label254.Text = "9- Frente maior que 30 cm"
        Me.TextBox209.Location = New System.Drawing.Point(177, 255)
        Me.TextBox209.Name = "TextBox209"
        Me.TextBox209.Size = New System.Drawing.Size(70, 20)
        Me.TextBox209.TabIndex = 42
        Me.Label255.AutoSize = True
        Me.Label255.Location = New System.Drawing.Point(6, 232)
        Me.Label255.Name = "Label255"
        Me.Label255.Size = New System.Drawing.Size(99, 13)
        Me.Label255.TabIndex = 41
        Me.Label255.Text = "8- Frente até 30 cm"
        Me.TextBox210.Location = New System.Drawing.Point(177, 229)
        Me.TextBox210.Name = "TextBox210"
        Me.TextBox210.Size = New System.Drawing.Size(70, 20)
        Me.TextBox210.TabIndex = 40
        Me.Label256.AutoSize = True
        Me.Label256.Location = New System.Drawing.Point(6, 203)
        Me.Label256.Name = "Label256"
        Me.Label256.Size = New System.Drawing.Size(99, 13)
        Me.Label256.TabIndex = 39
        Me.Label256.Text = "7- Frente até 25 cm"
        Me.TextBox211.Location = New System.Drawing.Point(177, 203)
        Me.TextBox211.Name = "TextBox211"
        Me.TextBox211.Size = New System.Drawing.Size(70, 20)
        Me.TextBox211.TabIndex = 38
        Me.RadioButton55.AutoSize = True
        Me.RadioButton55.Location = New System.Drawing.Point(9, 87)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton55.TabIndex = 37
        Me.RadioButton55.TabStop = True
        Me.RadioButton55.Text = "3- Altura pré definida"
        Me.RadioButton55.UseVisualStyleBackColor = True
        Me.RadioButton56.AutoSize = True
        Me.RadioButton56.Location = New System.Drawing.Point(9, 110)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton56.TabIndex = 36
        Me.RadioButton56.TabStop = True
        Me.RadioButton56.Text = "4- Altura seguir Gaveta*"
        Me.RadioButton56.UseVisualStyleBackColor = True
        Me.Label257.AutoSize = True
        Me.Label257.Location = New System.Drawing.Point(6, 180)
        Me.Label257.Name = "Label257"
        Me.Label257.Size = New System.Drawing.Size(99, 13)
        Me.Label257.TabIndex = 35
        Me.Label257.Text = "6- Frente até 20 cm"
        Me.Label258.AutoSize = True
        Me.Label258.Location = New System.Drawing.Point(6, 154)
        Me.Label258.Name = "Label258"
        Me.Label258.Size = New System.Drawing.Size(99, 13)
        Me.Label258.TabIndex = 34
        Me.Label258.Text = "5- Frente até 15 cm"
        Me.TextBox212.Location = New System.Drawing.Point(177, 177)
        Me.TextBox212.Name = "TextBox212"
        Me.TextBox212.Size = New System.Drawing.Size(70, 20)
        Me.TextBox212.TabIndex = 10
        Me.TextBox213.Location = New System.Drawing.Point(177, 151)
        Me.TextBox213.Name = "TextBox213"
        Me.TextBox213.Size = New System.Drawing.Size(70, 20)
        Me.TextBox213.TabIndex = 9
        Me.Label259.AutoSize = True
        Me.Label259.Location = New System.Drawing.Point(6, 56)
        Me.Label259.Name = "Label259"
        Me.Label259.Size = New System.Drawing.Size(122, 13)
        Me.Label259.TabIndex = 31
        Me.Label259.Text = "2- Ajuste posição abaixo"
        Me.TextBox214.Location = New System.Drawing.Point(177, 24)
        Me.TextBox214.Name = "TextBox214"
        Me.TextBox214.Size = New System.Drawing.Size(70, 20)
        Me.TextBox214.TabIndex = 7
        Me.Label260.AutoSize = True
        Me.Label260.Location = New System.Drawing.Point(6, 28)
        Me.Label260.Name = "Label260"
        Me.Label260.Size = New System.Drawing.Size(119, 13)
        Me.Label260.TabIndex = 30
        Me.Label260.Text = "1- Ajuste posição lateral"
        Me.TextBox215.Location = New System.Drawing.Point(177, 50)
        Me.TextBox215.Name = "TextBox215"
        Me.TextBox215.Size = New System.Drawing.Size(70, 20)
        Me.TextBox215.TabIndex = 8
        Me.Label261.AutoSize = True
        Me.Label261.Location = New System.Drawing.Point(273, 263)
        Me.Label261.Name = "Label261"
        Me.Label261.Size = New System.Drawing.Size(170, 13)
        Me.Label261.TabIndex = 52
        Me.Label261.Text = "18- Espessura do fundo da gaveta"
        Me.TextBox216.Location = New System.Drawing.Point(460, 260)
        Me.TextBox216.Name = "TextBox216"
        Me.TextBox216.Size = New System.Drawing.Size(70, 20)
        Me.TextBox216.TabIndex = 22
        Me.Label262.AutoSize = True
        Me.Label262.Location = New System.Drawing.Point(273, 328)
        Me.Label262.Name = "Label262"
        Me.Label262.Size = New System.Drawing.Size(221, 13)
        Me.Label262.TabIndex = 55
        Me.Label262.Text = "Defina no ítem 10 a altura seguindo a gaveta"
        Me.GroupBox27.Controls.Add(Me.Label263)
        Me.GroupBox27.Controls.Add(Me.Label264)
        Me.GroupBox27.Controls.Add(Me.TextBox217)
        Me.GroupBox27.Controls.Add(Me.TextBox218)
        Me.GroupBox27.Controls.Add(Me.Label265)
        Me.GroupBox27.Controls.Add(Me.Label266)
        Me.GroupBox27.Controls.Add(Me.Label267)
        Me.GroupBox27.Controls.Add(Me.TextBox219)
        Me.GroupBox27.Controls.Add(Me.TextBox220)
        Me.GroupBox27.Controls.Add(Me.Label268)
        Me.GroupBox27.Controls.Add(Me.TextBox221)
        Me.GroupBox27.Controls.Add(Me.TextBox222)
        Me.GroupBox27.Location = New System.Drawing.Point(271, 16)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(272, 187)
        Me.GroupBox27.TabIndex = 53
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Contra Frente, Traseira e Fundo"
        Me.Label263.AutoSize = True
        Me.Label263.Location = New System.Drawing.Point(13, 28)
        Me.Label263.Name = "Label263"
        Me.Label263.Size = New System.Drawing.Size(165, 13)
        Me.Label263.TabIndex = 26
        Me.Label263.Text = "11- Ajuste altura da Contra Frente"
        Me.Label264.AutoSize = True
        Me.Label264.Location = New System.Drawing.Point(15, 50)
        Me.Label264.Name = "Label264"
        Me.Label264.Size = New System.Drawing.Size(150, 13)
        Me.Label264.TabIndex = 37
        Me.Label264.Text = "12- Ajuste na altura da traseira"
        Me.TextBox217.Location = New System.Drawing.Point(189, 99)
        Me.TextBox217.Name = "TextBox217"
        Me.TextBox217.Size = New System.Drawing.Size(70, 20)
        Me.TextBox217.TabIndex = 17
        Me.TextBox218.Location = New System.Drawing.Point(189, 73)
        Me.TextBox218.Name = "TextBox218"
        Me.TextBox218.Size = New System.Drawing.Size(70, 20)
        Me.TextBox218.TabIndex = 20
        Me.Label265.AutoSize = True
        Me.Label265.Location = New System.Drawing.Point(13, 102)
        Me.Label265.Name = "Label265"
        Me.Label265.Size = New System.Drawing.Size(152, 13)
        Me.Label265.TabIndex = 38
        Me.Label265.Text = "14- Ajuste na largura do Fundo"
        Me.Label266.AutoSize = True
        Me.Label266.Location = New System.Drawing.Point(13, 76)
        Me.Label266.Name = "Label266"
        Me.Label266.Size = New System.Drawing.Size(165, 13)
        Me.Label266.TabIndex = 43
        Me.Label266.Text = "13- Ajuste na posição da Traseira"
        Me.Label267.AutoSize = True
        Me.Label267.Location = New System.Drawing.Point(13, 128)
        Me.Label267.Name = "Label267"
        Me.Label267.Size = New System.Drawing.Size(149, 13)
        Me.Label267.TabIndex = 39
        Me.Label267.Text = "15- Ajuste na largura do fundo"
        Me.TextBox219.Location = New System.Drawing.Point(189, 21)
        Me.TextBox219.Name = "TextBox219"
        Me.TextBox219.Size = New System.Drawing.Size(70, 20)
        Me.TextBox219.TabIndex = 5
        Me.TextBox220.Location = New System.Drawing.Point(189, 125)
        Me.TextBox220.Name = "TextBox220"
        Me.TextBox220.Size = New System.Drawing.Size(70, 20)
        Me.TextBox220.TabIndex = 18
        Me.Label268.AutoSize = True
        Me.Label268.Location = New System.Drawing.Point(13, 154)
        Me.Label268.Name = "Label268"
        Me.Label268.Size = New System.Drawing.Size(157, 13)
        Me.Label268.TabIndex = 42
        Me.Label268.Text = "16- Ajuste na posição do Fundo"
        Me.TextBox221.Location = New System.Drawing.Point(189, 47)
        Me.TextBox221.Name = "TextBox221"
        Me.TextBox221.Size = New System.Drawing.Size(70, 20)
        Me.TextBox221.TabIndex = 14
        Me.TextBox222.Location = New System.Drawing.Point(189, 151)
        Me.TextBox222.Name = "TextBox222"
        Me.TextBox222.Size = New System.Drawing.Size(70, 20)
        Me.TextBox222.TabIndex = 19
        Me.Label269.AutoSize = True
        Me.Label269.Location = New System.Drawing.Point(273, 234)
        Me.Label269.Name = "Label269"
        Me.Label269.Size = New System.Drawing.Size(178, 13)
        Me.Label269.TabIndex = 51
        Me.Label269.Text = "17 - Espessura do interno da gaveta"
        Me.TextBox223.Location = New System.Drawing.Point(460, 234)
        Me.TextBox223.Name = "TextBox223"
        Me.TextBox223.Size = New System.Drawing.Size(70, 20)
        Me.TextBox223.TabIndex = 21
        Me.Label270.AutoSize = True
        Me.Label270.Location = New System.Drawing.Point(11, 369)
        Me.Label270.Name = "Label270"
        Me.Label270.Size = New System.Drawing.Size(312, 13)
        Me.Label270.TabIndex = 48
        Me.Label270.Text = "Ajustes válidos somente para as gavetas nos Internos dos Totais"
        Me.Label279.AutoSize = True
        Me.Label279.Location = New System.Drawing.Point(273, 328)
        Me.Label279.Name = "Label279"
        Me.Label279.Size = New System.Drawing.Size(221, 13)
        Me.Label279.TabIndex = 55
        Me.Label279.Text = "Defina no ítem 10 a altura seguindo a gaveta"
        Me.GroupBox29.Controls.Add(Me.Label280)
        Me.GroupBox29.Controls.Add(Me.Label281)
        Me.GroupBox29.Controls.Add(Me.TextBox232)
        Me.GroupBox29.Controls.Add(Me.TextBox233)
        Me.GroupBox29.Controls.Add(Me.Label282)
        Me.GroupBox29.Controls.Add(Me.Label283)
        Me.GroupBox29.Controls.Add(Me.Label284)
        Me.GroupBox29.Controls.Add(Me.TextBox234)
        Me.GroupBox29.Controls.Add(Me.TextBox235)
        Me.GroupBox29.Controls.Add(Me.Label285)
        Me.GroupBox29.Controls.Add(Me.TextBox236)
        Me.GroupBox29.Controls.Add(Me.TextBox237)
        Me.GroupBox29.Location = New System.Drawing.Point(271, 16)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(272, 187)
        Me.GroupBox29.TabIndex = 53
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Contra Frente, Traseira e Fundo"
        Me.Label280.AutoSize = True
        Me.Label280.Location = New System.Drawing.Point(13, 28)
        Me.Label280.Name = "Label280"
        Me.Label280.Size = New System.Drawing.Size(165, 13)
        Me.Label280.TabIndex = 26
        Me.Label280.Text = "11- Ajuste altura da Contra Frente"
        Me.Label281.AutoSize = True
        Me.Label281.Location = New System.Drawing.Point(15, 50)
        Me.Label281.Name = "Label281"
        Me.Label281.Size = New System.Drawing.Size(150, 13)
        Me.Label281.TabIndex = 37
        Me.Label281.Text = "12- Ajuste na altura da traseira"
        Me.TextBox232.Location = New System.Drawing.Point(189, 99)
        Me.TextBox232.Name = "TextBox232"
        Me.TextBox232.Size = New System.Drawing.Size(70, 20)
        Me.TextBox232.TabIndex = 17
        Me.TextBox233.Location = New System.Drawing.Point(189, 73)
        Me.TextBox233.Name = "TextBox233"
        Me.TextBox233.Size = New System.Drawing.Size(70, 20)
        Me.TextBox233.TabIndex = 20
        Me.Label282.AutoSize = True
        Me.Label282.Location = New System.Drawing.Point(13, 102)
        Me.Label282.Name = "Label282"
        Me.Label282.Size = New System.Drawing.Size(152, 13)
        Me.Label282.TabIndex = 38
        Me.Label282.Text = "14- Ajuste na largura do Fundo"
        Me.Label283.AutoSize = True
        Me.Label283.Location = New System.Drawing.Point(13, 76)
        Me.Label283.Name = "Label283"
        Me.Label283.Size = New System.Drawing.Size(165, 13)
        Me.Label283.TabIndex = 43
        Me.Label283.Text = "13- Ajuste na posição da Traseira"
        Me.Label284.AutoSize = True
        Me.Label284.Location = New System.Drawing.Point(13, 128)
        Me.Label284.Name = "Label284"
        Me.Label284.Size = New System.Drawing.Size(149, 13)
        Me.Label284.TabIndex = 39
        Me.Label284.Text = "15- Ajuste na largura do fundo"
        Me.TextBox234.Location = New System.Drawing.Point(189, 21)
        Me.TextBox234.Name = "TextBox234"
        Me.TextBox234.Size = New System.Drawing.Size(70, 20)
        Me.TextBox234.TabIndex = 5
        Me.TextBox235.Location = New System.Drawing.Point(189, 125)
        Me.TextBox235.Name = "TextBox235"
        Me.TextBox235.Size = New System.Drawing.Size(70, 20)
        Me.TextBox235.TabIndex = 18
        Me.Label285.AutoSize = True
        Me.Label285.Location = New System.Drawing.Point(13, 154)
        Me.Label285.Name = "Label285"
        Me.Label285.Size = New System.Drawing.Size(157, 13)
        Me.Label285.TabIndex = 42
        Me.Label285.Text = "16- Ajuste na posição do Fundo"
        Me.TextBox236.Location = New System.Drawing.Point(189, 47)
        Me.TextBox236.Name = "TextBox236"
        Me.TextBox236.Size = New System.Drawing.Size(70, 20)
        Me.TextBox236.TabIndex = 14
        Me.TextBox237.Location = New System.Drawing.Point(189, 151)
        Me.TextBox237.Name = "TextBox237"
        Me.TextBox237.Size = New System.Drawing.Size(70, 20)
        Me.TextBox237.TabIndex = 19
        Me.Label286.AutoSize = True
        Me.Label286.Location = New System.Drawing.Point(273, 301)
        Me.Label286.Name = "Label286"
        Me.Label286.Size = New System.Drawing.Size(235, 13)
        Me.Label286.TabIndex = 54
        Me.Label286.Text = "Defina nos ítens 5,6,7,8 e 9 a altura pré definida"
        Me.GroupBox32.Controls.Add(Me.Label287)
        Me.GroupBox32.Controls.Add(Me.TextBox238)
        Me.GroupBox32.Controls.Add(Me.Label288)
        Me.GroupBox32.Controls.Add(Me.TextBox239)
        Me.GroupBox32.Controls.Add(Me.Label289)
        Me.GroupBox32.Controls.Add(Me.TextBox240)
        Me.GroupBox32.Controls.Add(Me.Label290)
        Me.GroupBox32.Controls.Add(Me.TextBox241)
        Me.GroupBox32.Controls.Add(Me.RadioButton59)
        Me.GroupBox32.Controls.Add(Me.RadioButton60)
        Me.GroupBox32.Controls.Add(Me.Label291)
        Me.GroupBox32.Controls.Add(Me.Label292)
        Me.GroupBox32.Controls.Add(Me.TextBox242)
        Me.GroupBox32.Controls.Add(Me.TextBox243)
        Me.GroupBox32.Controls.Add(Me.Label293)
        Me.GroupBox32.Controls.Add(Me.TextBox244)
        Me.GroupBox32.Controls.Add(Me.Label294)
        Me.GroupBox32.Controls.Add(Me.TextBox245)
        Me.GroupBox32.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(261, 340)
        Me.GroupBox32.TabIndex = 4
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "Lateral da Gaveta"
        Me.Label287.AutoSize = True
        Me.Label287.Location = New System.Drawing.Point(6, 308)
        Me.Label287.Name = "Label287"
        Me.Label287.Size = New System.Drawing.Size(157, 13)
        Me.Label287.TabIndex = 45
        Me.Label287.Text = "10- Ajustar pela altura da Frente"
        Me.TextBox238.Location = New System.Drawing.Point(177, 305)
        Me.TextBox238.Name = "TextBox238"
        Me.TextBox238.Size = New System.Drawing.Size(70, 20)
        Me.TextBox238.TabIndex = 44
        Me.Label288.AutoSize = True
        Me.Label288.Location = New System.Drawing.Point(6, 258)
        Me.Label288.Name = "Label288"
        Me.Label288.Size = New System.Drawing.Size(130, 13)
        Me.Label288.TabIndex = 43
        Me.Label288.Text = "9- Frente maior que 30 cm"
        Me.TextBox239.Location = New System.Drawing.Point(177, 255)
        Me.TextBox239.Name = "TextBox239"
        Me.TextBox239.Size = New System.Drawing.Size(70, 20)
        Me.TextBox239.TabIndex = 42
        Me.Label289.AutoSize = True
        Me.Label289.Location = New System.Drawing.Point(6, 232)
        Me.Label289.Name = "Label289"
        Me.Label289.Size = New System.Drawing.Size(99, 13)
        Me.Label289.TabIndex = 41
        Me.Label289.Text = "8- Frente até 30 cm"
        Me.TextBox240.Location = New System.Drawing.Point(177, 229)
        Me.TextBox240.Name = "TextBox240"
        Me.TextBox240.Size = New System.Drawing.Size(70, 20)
        Me.TextBox240.TabIndex = 40
        Me.Label290.AutoSize = True
        Me.Label290.Location = New System.Drawing.Point(6, 203)
        Me.Label290.Name = "Label290"
        Me.Label290.Size = New System.Drawing.Size(99, 13)
        Me.Label290.TabIndex = 39
        Me.Label290.Text = "7- Frente até 25 cm"
        Me.TextBox241.Location = New System.Drawing.Point(177, 203)
        Me.TextBox241.Name = "TextBox241"
        Me.TextBox241.Size = New System.Drawing.Size(70, 20)
        Me.TextBox241.TabIndex = 38
        Me.RadioButton59.AutoSize = True
        Me.RadioButton59.Location = New System.Drawing.Point(9, 87)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton59.TabIndex = 37
        Me.RadioButton59.TabStop = True
        Me.RadioButton59.Text = "3- Altura pré definida"
        Me.RadioButton59.UseVisualStyleBackColor = True
        Me.RadioButton60.AutoSize = True
        Me.RadioButton60.Location = New System.Drawing.Point(9, 110)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton60.TabIndex = 36
        Me.RadioButton60.TabStop = True
        Me.RadioButton60.Text = "4- Altura seguir Gaveta*"
        Me.RadioButton60.UseVisualStyleBackColor = True
        Me.Label291.AutoSize = True
        Me.Label291.Location = New System.Drawing.Point(6, 180)
        Me.Label291.Name = "Label291"
        Me.Label291.Size = New System.Drawing.Size(99, 13)
        Me.Label291.TabIndex = 35
        Me.Label291.Text = "6- Frente até 20 cm"
        Me.Label292.AutoSize = True
        Me.Label292.Location = New System.Drawing.Point(6, 154)
        Me.Label292.Name = "Label292"
        Me.Label292.Size = New System.Drawing.Size(99, 13)
        Me.Label292.TabIndex = 34
        Me.Label292.Text = "5- Frente até 15 cm"
        Me.TextBox242.Location = New System.Drawing.Point(177, 177)
        Me.TextBox242.Name = "TextBox242"
        Me.TextBox242.Size = New System.Drawing.Size(70, 20)
        Me.TextBox242.TabIndex = 10
        Me.TextBox243.Location = New System.Drawing.Point(177, 151)
        Me.TextBox243.Name = "TextBox243"
        Me.TextBox243.Size = New System.Drawing.Size(70, 20)
        Me.TextBox243.TabIndex = 9
        Me.Label293.AutoSize = True
        Me.Label293.Location = New System.Drawing.Point(6, 56)
        Me.Label293.Name = "Label293"
        Me.Label293.Size = New System.Drawing.Size(122, 13)
        Me.Label293.TabIndex = 31
        Me.Label293.Text = "2- Ajuste posição abaixo"
        Me.TextBox244.Location = New System.Drawing.Point(177, 24)
        Me.TextBox244.Name = "TextBox244"
        Me.TextBox244.Size = New System.Drawing.Size(70, 20)
        Me.TextBox244.TabIndex = 7
        Me.Label294.AutoSize = True
        Me.Label294.Location = New System.Drawing.Point(6, 28)
        Me.Label294.Name = "Label294"
        Me.Label294.Size = New System.Drawing.Size(119, 13)
        Me.Label294.TabIndex = 30
        Me.Label294.Text = "1- Ajuste posição lateral"
        Me.TextBox245.Location = New System.Drawing.Point(177, 50)
        Me.TextBox245.Name = "TextBox245"
        Me.TextBox245.Size = New System.Drawing.Size(70, 20)
        Me.TextBox245.TabIndex = 8
        Me.Label295.AutoSize = True
        Me.Label295.Location = New System.Drawing.Point(273, 263)
        Me.Label295.Name = "Label295"
        Me.Label295.Size = New System.Drawing.Size(170, 13)
        Me.Label295.TabIndex = 52
        Me.Label295.Text = "18- Espessura do fundo da gaveta"
        Me.Label296.AutoSize = True
        Me.Label296.Location = New System.Drawing.Point(273, 234)
        Me.Label296.Name = "Label296"
        Me.Label296.Size = New System.Drawing.Size(178, 13)
        Me.Label296.TabIndex = 51
        Me.Label296.Text = "17 - Espessura do interno da gaveta"
        Me.TextBox246.Location = New System.Drawing.Point(460, 260)
        Me.TextBox246.Name = "TextBox246"
        Me.TextBox246.Size = New System.Drawing.Size(70, 20)
        Me.TextBox246.TabIndex = 22
        Me.TextBox247.Location = New System.Drawing.Point(460, 234)
        Me.TextBox247.Name = "TextBox247"
        Me.TextBox247.Size = New System.Drawing.Size(70, 20)
        Me.TextBox247.TabIndex = 21
        Me.Label297.AutoSize = True
        Me.Label297.Location = New System.Drawing.Point(11, 369)
        Me.Label297.Name = "Label297"
        Me.Label297.Size = New System.Drawing.Size(312, 13)
        Me.Label297.TabIndex = 48
        Me.Label297.Text = "Ajustes válidos somente para as gavetas nos Internos dos Totais"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(680, 294)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Tabela Atual"
        Me.Button19.Location = New System.Drawing.Point(682, 317)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(234, 28)
        Me.Button19.TabIndex = 27
        Me.Button19.Text = "Manual"
        Me.Button19.UseVisualStyleBackColor = True
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(706, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(182, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 28
        Me.PictureBox2.TabStop = False
        Me.Label436.AutoSize = True
        Me.Label436.Location = New System.Drawing.Point(20, 471)
        Me.Label436.Name = "Label436"
        Me.Label436.Size = New System.Drawing.Size(629, 13)
        Me.Label436.TabIndex = 30
        Me.Label436.Text = "Nos Códigos de portas e laterais serão acrescentadas as letras ""D"" ou ""E"" para diferenci" & _
    "ar a abertura da porta ou posição da lateral" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(928, 493)
        Me.Controls.Add(Me.Label436)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox207)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DataEntryForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "  Ajustes de Medidas CyneVex"
        Me.TabControl1.ResumeLayout(False)
        Me.inferiores.ResumeLayout(False)
        Me.Icantos.ResumeLayout(False)
        Me.infportas.ResumeLayout(False)
        Me.infportas.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Inffundos.ResumeLayout(False)
        Me.Inffundos.PerformLayout()
        Me.infbase.ResumeLayout(False)
        Me.infbase.PerformLayout()
        Me.inftampos.ResumeLayout(False)
        Me.inftampos.PerformLayout()
        Me.inflaterais.ResumeLayout(False)
        Me.inflaterais.PerformLayout()
        Me.inftopo.ResumeLayout(False)
        Me.inftopo.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.infprateleiras.ResumeLayout(False)
        Me.infprateleiras.PerformLayout()
        Me.infrodapé.ResumeLayout(False)
        Me.infrodapé.PerformLayout()
        Me.infagrupados.ResumeLayout(False)
        Me.infagrupados.PerformLayout()
        Me.infpuxadores.ResumeLayout(False)
        Me.infpuxadores.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.superiores.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.supportas.ResumeLayout(False)
        Me.supportas.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.supfundos.ResumeLayout(False)
        Me.supfundos.PerformLayout()
        Me.supbase.ResumeLayout(False)
        Me.supbase.PerformLayout()
        Me.suptampa.ResumeLayout(False)
        Me.suptampa.PerformLayout()
        Me.suplaterais.ResumeLayout(False)
        Me.suplaterais.PerformLayout()
        Me.supréguas.ResumeLayout(False)
        Me.supréguas.PerformLayout()
        Me.supprateleiras.ResumeLayout(False)
        Me.supprateleiras.PerformLayout()
        Me.supagrupados.ResumeLayout(False)
        Me.supagrupados.PerformLayout()
        Me.suppuxadores.ResumeLayout(False)
        Me.suppuxadores.PerformLayout()
        Me.suprodateto.ResumeLayout(False)
        Me.suprodateto.PerformLayout()
        Me.totais.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.totportas.ResumeLayout(False)
        Me.totportas.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.totfundos.ResumeLayout(False)
        Me.totfundos.PerformLayout()
        Me.totbase.ResumeLayout(False)
        Me.totbase.PerformLayout()
        Me.tottampa.ResumeLayout(False)
        Me.tottampa.PerformLayout()
        Me.totlaterais.ResumeLayout(False)
        Me.totlaterais.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.totrodapé.ResumeLayout(False)
        Me.totrodapé.PerformLayout()
        Me.totagrupados.ResumeLayout(False)
        Me.totagrupados.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.totinternos.ResumeLayout(False)
        Me.totinternos.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.totgavetas.ResumeLayout(False)
        Me.totgavetas.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.totpuxadores.ResumeLayout(False)
        Me.totpuxadores.PerformLayout()
        Me.totmaleiro.ResumeLayout(False)
        Me.totmaleiro.PerformLayout()
        Me.gerais.ResumeLayout(False)
        Me.TabControl5.ResumeLayout(False)
        Me.geralcxmoldura.ResumeLayout(False)
        Me.geralcxmoldura.PerformLayout()
        Me.geprincipais.ResumeLayout(False)
        Me.geprincipais.PerformLayout()
        Me.geintegav.ResumeLayout(False)
        Me.geintegav.PerformLayout()
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox35.PerformLayout()
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
