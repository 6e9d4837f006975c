' Handles the data-entry form's buttons, which follow two patterns. Copy buttons (Button2 to
' Button17, and Button21) move the text of one group of text boxes, and the state of matching
' option controls, into a second group, so later groups can start from earlier entries. Screen
' buttons set the form-level ntela code and espessura value from one text box, sometimes capped by
' altura, and then call gravatela. gravatela stores both values through VariableStore and prepares
' a new EditaMaterial. Several screen buttons read boxes that copy buttons fill, so what they send
' depends on which copy buttons ran first.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Windows
Imports Orcamento

Partial Public Class DataEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Hands off entirely to finaliza; nothing is copied or stored here first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        finaliza()
    End Sub

    ''' <summary>
    ''' Copies fourteen values into the TextBox57 down to TextBox44 group. The sources are not in
    ''' sequence (8, 7, 6, 5, then 12, 11, 10, 9), so each target keeps a fixed slot; for example,
    ''' TextBox53 always receives TextBox8.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox57.Text = TextBox1.Text
        TextBox56.Text = TextBox2.Text
        TextBox55.Text = TextBox3.Text
        TextBox54.Text = TextBox4.Text
        TextBox53.Text = TextBox8.Text
        TextBox52.Text = TextBox7.Text
        TextBox51.Text = TextBox6.Text
        TextBox50.Text = TextBox5.Text
        TextBox49.Text = TextBox12.Text
        TextBox48.Text = TextBox11.Text
        TextBox47.Text = TextBox10.Text
        TextBox46.Text = TextBox9.Text
        TextBox45.Text = TextBox20.Text
        TextBox44.Text = TextBox13.Text
        ' Only a checked source sets its target, so if none of infportasob, infportaemb or
        ' infportacorrer is checked, RadioButton11, 13 and 12 keep whatever state they already
        ' had.
        If infportasob.Checked = True Then RadioButton11.Checked = True
        If infportaemb.Checked = True Then RadioButton13.Checked = True
        If infportacorrer.Checked = True Then RadioButton12.Checked = True

    End Sub

    ''' <summary>
    ''' Copies TextBox14 to TextBox19 into TextBox63 down to TextBox58; TextBox60, filled from
    ''' TextBox17, is the box Button31 later sends as espessura.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox63.Text = TextBox14.Text
        TextBox62.Text = TextBox15.Text
        TextBox61.Text = TextBox16.Text
        TextBox60.Text = TextBox17.Text
        TextBox59.Text = TextBox18.Text
        TextBox58.Text = TextBox19.Text

        ' Unlike the radio copies, these two checks mirror CheckBox1 both ways, so CheckBox8 is
        ' also cleared when CheckBox1 is clear.
        If CheckBox1.Checked = True Then CheckBox8.Checked = True
        If CheckBox1.Checked = False Then CheckBox8.Checked = False

    End Sub

    ''' <summary>
    ''' Copies TextBox21 to TextBox23 into TextBox66 down to TextBox64; TextBox65, taken from
    ''' TextBox22, is read by Button32.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        TextBox66.Text = TextBox21.Text
        TextBox65.Text = TextBox22.Text
        TextBox64.Text = TextBox23.Text

        ' When neither RadioButton1 nor RadioButton2 is checked, RadioButton15 and RadioButton14
        ' are left as they were.
        If RadioButton1.Checked = True Then RadioButton15.Checked = True
        If RadioButton2.Checked = True Then RadioButton14.Checked = True

    End Sub

    ''' <summary>
    ''' Uses the same sources as Button4 but fills a separate target group; TextBox71, taken from
    ''' TextBox22, is read by Button33.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox72.Text = TextBox21.Text
        TextBox71.Text = TextBox22.Text
        TextBox70.Text = TextBox23.Text

        If RadioButton1.Checked = True Then RadioButton19.Checked = True
        If RadioButton2.Checked = True Then RadioButton18.Checked = True

    End Sub

    ''' <summary>
    ''' Copies TextBox28, 27 and 29 in that order. RadioButton21 and RadioButton20, set here, are
    ''' read again by Button14, so Button14 carries this choice forward only after Button6 has run.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox75.Text = TextBox28.Text
        TextBox74.Text = TextBox27.Text
        TextBox73.Text = TextBox29.Text

        If RadioButton1.Checked = True Then RadioButton21.Checked = True
        If RadioButton2.Checked = True Then RadioButton20.Checked = True

    End Sub

    ''' <summary>
    ''' Copies three values; TextBox80, taken from TextBox34, is read by Button36.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TextBox80.Text = TextBox34.Text
        TextBox79.Text = TextBox33.Text
        TextBox78.Text = TextBox32.Text
    End Sub

    ''' <summary>
    ''' Copies five values; Button51 and Button52 later send TextBox89 and TextBox90 as espessura.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        TextBox90.Text = TextBox37.Text
        TextBox89.Text = TextBox38.Text
        TextBox88.Text = TextBox39.Text
        TextBox87.Text = TextBox40.Text
        TextBox86.Text = TextBox41.Text

    End Sub

    ''' <summary>
    ''' The pairing runs crosswise: TextBox43 goes to TextBox92 and TextBox42 goes to TextBox91.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        TextBox92.Text = TextBox43.Text
        TextBox91.Text = TextBox42.Text

    End Sub

    ''' <summary>
    ''' Copies the same fourteen sources as Button2 into a second group. TextBox13 lands in
    ''' TextBox113, which Button53 and Button55 send as espessura, so those two send whatever
    ''' TextBox113 held before unless this button has run.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        TextBox107.Text = TextBox1.Text
        TextBox106.Text = TextBox2.Text
        TextBox105.Text = TextBox3.Text
        TextBox104.Text = TextBox4.Text
        TextBox103.Text = TextBox8.Text
        TextBox102.Text = TextBox7.Text
        TextBox101.Text = TextBox6.Text
        TextBox100.Text = TextBox5.Text
        TextBox99.Text = TextBox12.Text
        TextBox98.Text = TextBox11.Text
        TextBox97.Text = TextBox10.Text
        TextBox96.Text = TextBox9.Text
        TextBox95.Text = TextBox20.Text
        TextBox113.Text = TextBox13.Text


        ' Follows the same rule as Button2: only a checked source sets RadioButton26, 27 or 28.
        If infportasob.Checked = True Then RadioButton26.Checked = True
        If infportaemb.Checked = True Then RadioButton27.Checked = True
        If infportacorrer.Checked = True Then RadioButton28.Checked = True

    End Sub

    ''' <summary>
    ''' Copies six values into TextBox119 down to TextBox114; TextBox116, taken from TextBox17, is
    ''' read by Button41.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        TextBox119.Text = TextBox14.Text
        TextBox118.Text = TextBox15.Text
        TextBox117.Text = TextBox16.Text
        TextBox116.Text = TextBox17.Text
        TextBox115.Text = TextBox18.Text
        TextBox114.Text = TextBox19.Text


        ' Mirrors CheckBox1 into CheckBox9 both ways, as Button3 does for CheckBox8.
        If CheckBox1.Checked = True Then CheckBox9.Checked = True
        If CheckBox1.Checked = False Then CheckBox9.Checked = False

    End Sub

    ''' <summary>
    ''' TextBox121, taken from TextBox22, is read by Button42.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        TextBox122.Text = TextBox21.Text
        TextBox121.Text = TextBox22.Text
        TextBox120.Text = TextBox23.Text

        If RadioButton1.Checked = True Then RadioButton31.Checked = True
        If RadioButton2.Checked = True Then RadioButton30.Checked = True

    End Sub

    ''' <summary>
    ''' TextBox124, taken from TextBox22, is read by Button43.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        TextBox125.Text = TextBox21.Text
        TextBox124.Text = TextBox22.Text
        TextBox123.Text = TextBox23.Text

        If RadioButton1.Checked = True Then RadioButton33.Checked = True
        If RadioButton2.Checked = True Then RadioButton32.Checked = True

    End Sub

    ''' <summary>
    ''' TextBox128, taken from TextBox28, is read by Button44.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        TextBox128.Text = TextBox28.Text
        TextBox127.Text = TextBox27.Text
        TextBox126.Text = TextBox29.Text

        If RadioButton1.Checked = True Then RadioButton35.Checked = True
        If RadioButton2.Checked = True Then RadioButton34.Checked = True
        ' These lines read the targets Button6 set rather than the original options, so the
        ' results chain. With RadioButton1 checked, running Button6 and then Button14 leaves both
        ' RadioButton35 and RadioButton37 checked.
        If RadioButton21.Checked = True Then RadioButton37.Checked = True
        If RadioButton20.Checked = True Then RadioButton36.Checked = True

    End Sub

    ''' <summary>
    ''' TextBox130, taken from TextBox36, is read by Button45.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        TextBox130.Text = TextBox36.Text
        TextBox129.Text = TextBox35.Text

    End Sub

    ''' <summary>
    ''' TextBox139, taken from TextBox38, is read by Button46_Click_1.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        TextBox140.Text = TextBox37.Text
        TextBox139.Text = TextBox38.Text
        TextBox138.Text = TextBox39.Text
        TextBox137.Text = TextBox40.Text
        TextBox136.Text = TextBox41.Text

    End Sub

    ''' <summary>
    ''' Copies a single value, TextBox43 into TextBox147.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        TextBox147.Text = TextBox43.Text

    End Sub

    ''' <summary>
    ''' Copies one option pair and twenty-two dimension values. TextBox255 and TextBox254 receive
    ''' TextBox175 and TextBox174: Button58 and Button59 read those sources directly, while Button63
    ''' and Button64 read the copies.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

        ' Only a checked source changes RadioButton57 or RadioButton58; otherwise both keep their
        ' state.
        If RadioButton52.Checked = True Then RadioButton57.Checked = True
        If RadioButton51.Checked = True Then RadioButton58.Checked = True


        TextBox230.Text = TextBox164.Text  'ancora 1
        TextBox231.Text = TextBox163.Text  'ancora 2
        TextBox229.Text = TextBox166.Text 'ancora 3
        TextBox228.Text = TextBox165.Text  'distancia inf
        TextBox227.Text = TextBox161.Text  ' Distancia lat direito
        TextBox226.Text = TextBox167.Text  'distancia lat esquerdo
        TextBox225.Text = TextBox168.Text  'quebra persiana
        TextBox224.Text = TextBox191.Text  'adic. para guia


        TextBox250.Text = TextBox162.Text  'ancora 4 (esq box req)
        TextBox252.Text = TextBox169.Text  'ancora 6 (esq inferior)
        TextBox249.Text = TextBox170.Text  'espessura vao
        TextBox248.Text = TextBox173.Text  'dist. Esq.
        TextBox251.Text = TextBox172.Text  ' altura externa (vao)
        TextBox253.Text = TextBox171.Text  'dist inf
        TextBox255.Text = TextBox175.Text  'X canal direito (inf)
        TextBox254.Text = TextBox174.Text  ' X canal esquerdo (inf)
        TextBox258.Text = TextBox256.Text  'altura em vao/tela em vao
        TextBox259.Text = TextBox257.Text  'largura (tubo ou canal)

        TextBox349.Text = TextBox277.Text  'quebra lateial parte de baixo
        TextBox348.Text = TextBox286.Text  'folga cima ex lat
        TextBox347.Text = TextBox294.Text  'folga inf ex lat
        TextBox346.Text = TextBox321.Text  'folga ex l

    End Sub
    ''' <summary>
    ''' Opens the vendor site in the default browser through Process.Start.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.cadvendor.example")
    End Sub


    ''' <summary>
    ''' Writes the current ntela and espessura through VariableStore, then prepares a new
    ''' EditaMaterial. Callers must assign both fields before calling, because whatever the fields
    ''' hold at that moment is what gets written.
    ''' </summary>
    Private Sub gravatela()

        VariableStore.EscreveVar("ntela", ntela)
        VariableStore.EscreveVar("espessura", espessura)

        ' A new instance is created on each call.
        Dim pEditaMaterial = New EditaMaterial
        pEditaMaterial.Prepara_EditaMaterial()

    End Sub

    ''' <summary>
    ''' Opens the command manual PDF from the vendor site through Process.Start.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click

        System.Diagnostics.Process.Start("http://www.cadvendor.example/arquivos/manual2012/Manual Comando AJU.pdf")

    End Sub
    ''' <summary>
    ''' Opens the same page as LinkLabel1.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        System.Diagnostics.Process.Start("http://www.cadvendor.example")
    End Sub
    ''' <summary>
    ''' Every screen button follows this shape: a two-digit code kept as text so the leading zero
    ''' survives, espessura from one text box, then gravatela.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        ntela = "01"
        ' Button2 and Button10 copy this box into TextBox44 and TextBox113, which Button30,
        ' Button53 and Button55 send instead.
        espessura = TextBox13.Text
        gravatela()


    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click

        ntela = "02"
        espessura = TextBox17.Text
        gravatela()


    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        ntela = "03"
        espessura = TextBox22.Text
        gravatela()

    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click

        ntela = "04"
        espessura = TextBox25.Text
        gravatela()

    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click

        ntela = "05"
        espessura = TextBox28.Text
        gravatela()

    End Sub

    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click

        ntela = "06"
        espessura = TextBox31.Text
        altura = TextBox30.Text
        ' Caps espessura at altura. With TextBox31 = 18 and TextBox30 = 15, altura is less, so 15
        ' is stored as espessura; when altura is equal or greater, the TextBox31 value stays.
        If altura < espessura Then
            espessura = altura
        End If

        gravatela()

    End Sub

    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click

        ntela = "07"

        espessura = TextBox34.Text
        gravatela()

    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click

        ntela = "08"
        espessura = TextBox36.Text
        gravatela()

    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click

        ntela = "09"
        espessura = TextBox37.Text
        gravatela()

    End Sub

    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click

        ntela = "11"
        ' Sends TextBox44, the copy Button2 made of TextBox13, so the result can differ from
        ' Button18 if TextBox13 was edited after that copy.
        espessura = TextBox44.Text
        gravatela()


    End Sub

    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click

        ntela = "12"
        ' Sends the Button3 copy in TextBox60 rather than its source, TextBox17.
        espessura = TextBox60.Text
        gravatela()


    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click

        ntela = "13"
        espessura = TextBox65.Text
        gravatela()

    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click

        ntela = "14"
        espessura = TextBox71.Text
        gravatela()

    End Sub

    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click

        ntela = "15"
        espessura = TextBox75.Text
        gravatela()

    End Sub

    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click

        ntela = "16"
        espessura = TextBox77.Text
        gravatela()

    End Sub

    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click

        ntela = "17"
        espessura = TextBox80.Text
        gravatela()

    End Sub

    Private Sub Button37_Click(sender As Object, e As EventArgs)

        ntela = "18"
        espessura = TextBox90.Text
        gravatela()

    End Sub

    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click

        ntela = "20"
        espessura = TextBox94.Text
        gravatela()


    End Sub

    Private Sub Button40_Click(sender As Object, e As EventArgs)

        ntela = "21"
        espessura = TextBox113.Text
        gravatela()


    End Sub

    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click

        ntela = "22"
        espessura = TextBox116.Text
        gravatela()


    End Sub

    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click

        ntela = "23"
        espessura = TextBox121.Text
        gravatela()


    End Sub

    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click

        ntela = "24"
        espessura = TextBox124.Text
        gravatela()


    End Sub

    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click

        ntela = "25"
        espessura = TextBox128.Text
        gravatela()


    End Sub

    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click

        ntela = "26"
        espessura = TextBox130.Text
        gravatela()


    End Sub

    Private Sub Button46_Click(sender As Object, e As EventArgs)

        ntela = "27"
        espessura = TextBox140.Text
        gravatela()


    End Sub

    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click

        ntela = "28"
        espessura = TextBox153.Text
        gravatela()


    End Sub

    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click

        ntela = "29"
        ' TextBox175 is the source that Button21 copies into TextBox255, the box Button63 sends.
        espessura = TextBox175.Text
        gravatela()


    End Sub

    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click

        ntela = "31"
        espessura = TextBox149.Text
        gravatela()


    End Sub

    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click

        ntela = "32"
        espessura = TextBox203.Text
        gravatela()


    End Sub

    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click

        ntela = "33"
        espessura = TextBox275.Text
        gravatela()


    End Sub

    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click

        ntela = "34"
        ' TextBox38 is also the source Button16 copies into TextBox139, which Button46_Click_1
        ' sends.
        espessura = TextBox38.Text
        gravatela()


    End Sub

    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click

        ntela = "35"
        espessura = TextBox312.Text
        gravatela()


    End Sub

    Private Sub Button49_Click(sender As Object, e As EventArgs) Handles Button49.Click

        ntela = "36"
        espessura = TextBox313.Text
        gravatela()


    End Sub

    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click

        ntela = "37"
        ' TextBox89 is the Button8 copy of TextBox38.
        espessura = TextBox89.Text
        gravatela()


    End Sub

    Private Sub Button40_Click_1(sender As Object, e As EventArgs) Handles Button40.Click

        ntela = "38"
        espessura = TextBox320.Text
        gravatela()


    End Sub

    Private Sub Button37_Click_1(sender As Object, e As EventArgs) Handles Button37.Click

        ntela = "39"
        espessura = TextBox322.Text
        gravatela()


    End Sub

    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click

        ntela = "40"
        espessura = TextBox323.Text
        gravatela()


    End Sub

    Private Sub Button46_Click_1(sender As Object, e As EventArgs) Handles Button46.Click

        ntela = "41"
        espessura = TextBox139.Text
        gravatela()


    End Sub

    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click

        ntela = "42"
        espessura = TextBox157.Text
        gravatela()


    End Sub

    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click

        ntela = "43"
        espessura = TextBox174.Text
        gravatela()


    End Sub

    Private Sub Button63_Click(sender As Object, e As EventArgs) Handles Button63.Click

        ntela = "44"
        ' Sends the Button21 copy of TextBox175.
        espessura = TextBox255.Text
        gravatela()


    End Sub

    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click

        ntela = "45"
        ' Sends the Button21 copy of TextBox174.
        espessura = TextBox254.Text
        gravatela()


    End Sub

    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click

        ntela = "46"
        espessura = TextBox262.Text
        gravatela()


    End Sub

    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click

        ntela = "47"
        espessura = TextBox263.Text
        gravatela()


    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click

        ntela = "48"
        espessura = TextBox273.Text
        gravatela()


    End Sub

    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click

        ntela = "49"
        ' TextBox90 is filled by Button8 from TextBox37.
        espessura = TextBox90.Text
        gravatela()


    End Sub

    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click

        ntela = "50"
        ' TextBox113 is filled by Button10 from TextBox13; Button55 reads the same box, so both
        ' send the same espessura under different codes.
        espessura = TextBox113.Text
        gravatela()


    End Sub

    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click

        ntela = "51"
        espessura = TextBox113.Text
        gravatela()


    End Sub

    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click

        ntela = "52"
        espessura = TextBox300.Text
        altura = TextBox301.Text
        ' Applies the same altura cap as Button25, using TextBox300 and TextBox301.
        If altura < espessura Then
            espessura = altura
        End If

        gravatela()


    End Sub

    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click

        ntela = "53"
        espessura = TextBox303.Text
        altura = TextBox304.Text
        ' Applies the same altura cap, using TextBox303 and TextBox304.
        If altura < espessura Then
            espessura = altura
        End If

        gravatela()


    End Sub

    Private Sub Button67_Click(sender As Object, e As EventArgs) Handles Button67.Click

        ntela = "54"
        espessura = TextBox306.Text
        altura = TextBox307.Text
        ' Applies the same altura cap, using TextBox306 and TextBox307.
        If altura < espessura Then
            espessura = altura
        End If

        gravatela()


    End Sub

    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        ntela = "55"
        espessura = TextBox309.Text
        altura = TextBox310.Text
        ' Applies the same altura cap, using TextBox309 and TextBox310.
        If altura < espessura Then
            espessura = altura
        End If

        gravatela()


    End Sub

End Class
