Partial Public Class DataEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values read by CarregaVariaveis: the file paths, the codigos.txt and corredicas3.txt lines
    ''' and the stored option numbers, all kept as text like the fields of DataEntryForm.ImagensTotaisGerais.vb.
    ''' </summary>
    Dim tipoaju, arquivo, arquivocod, cod01a, cod01b, cod01c, cod02a, cod03a, cod04a, cod05a, cod06a, cod06b,
         cod06c, cod06d, cod06e, cod07a, cod08a, cod09a, cod09b, cod11a, cod11b, cod11c, cod12a, cod13a,
         cod14a, cod15a, cod16a, cod17a, cod18a, cod18b, cod20a, cod21a, cod21b, cod21c, cod21d, cod22a,
         cod23a, cod24a, cod25a, cod26a, cod27a, cod27b, cod28a, cod28b, cod28c, cod28d, cod29a, cod29b,
         cod29c, cod29d, cod31a, cod32a, cod32b, cod34a, cod34b, cod34c, cod34d, cod35a, cod35b, aj20x,
         fundoi, aj19x, topoxa, topoxb, topoxc, topoxd, topoxe, tbasep, aj36x, aj42x, aj20xs, fundototals,
         aj21x, aj18x, aj28x, aj20xt, fundototalt, aj19xt, aj17xt, aj18xt, aj67x, aj66x, aj68x, aj65x,
         aj69x, aj76x, aj76xi, vco1, vco2, vco3, vco4, vco5, vco6, vco7, vco8, vco9,
         vco10 As String

    ''' <summary>
    ''' Panel number and thickness handed to the materials screen by gravatela. Thickness and
    ''' height are numbers, so the panel buttons keep the smaller of the two by value.
    ''' </summary>
    Dim ntela As String
    ''' <summary>
    ''' Unlike the String fields above, these two are Doubles, so they start at 0 rather than
    ''' Nothing.
    ''' </summary>
    Dim espessura, altura As Double

    ''' <summary>
    ''' InitializeComponent must run before any control is touched. The Handles clauses on the
    ''' WithEvents control fields attach their handlers as the controls are assigned inside it, so
    ''' no picture handler can fire before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Writes every field back to the drawing's variables under the keys CarregaVariaveis reads
    ''' them from (options as their stored numbers), then closes the form.
    ''' </summary>
    Public Sub finaliza()
        ' Each call passes a key and the raw Text of one control. Nothing here trims, checks or
        ' converts the text, so an empty or non-numeric field is written as it stands. The calls
        ' run in sequence with no error handling, so if one throws, the keys before it stay
        ' written and Me.Close at the end is never reached.
        VariableStore.EscreveVar("aj3x", TextBox1.Text)
        VariableStore.EscreveVar("aj4x", TextBox2.Text)
        VariableStore.EscreveVar("aj8x", TextBox3.Text)
        VariableStore.EscreveVar("aj6x", TextBox4.Text)
        ' From here the control numbers run backwards against the keys: TextBox8 feeds aj3xb and
        ' TextBox5 feeds aj6xb, then TextBox12 to 9 feed aj70x to aj43xi. Find a field by the key
        ' it is written to, not by its place in the control numbering.
        VariableStore.EscreveVar("aj3xb", TextBox8.Text)
        VariableStore.EscreveVar("aj4xb", TextBox7.Text)
        VariableStore.EscreveVar("aj8xb", TextBox6.Text)
        VariableStore.EscreveVar("aj6xb", TextBox5.Text)
        VariableStore.EscreveVar("aj70x", TextBox12.Text)
        VariableStore.EscreveVar("aj62xi", TextBox11.Text)
        VariableStore.EscreveVar("aj61xi", TextBox10.Text)
        VariableStore.EscreveVar("aj43xi", TextBox9.Text)
        VariableStore.EscreveVar("aj71x", TextBox20.Text)
        VariableStore.EscreveVar("aj10x", TextBox13.Text)
        ' aj5x, aj10x2 and aj10x3 come from TextBox205, 273 and 275, far outside the numbering of
        ' the fields around them.
        VariableStore.EscreveVar("aj5x", TextBox205.Text)
        VariableStore.EscreveVar("aj10x2", TextBox273.Text)
        VariableStore.EscreveVar("aj10x3", TextBox275.Text)
        ' aj20x is a String field, so each integer assigned here becomes text, with 0 turning into
        ' "0", before EscreveVar sees it. The three Ifs are independent. If none of the buttons is
        ' checked, aj20x keeps whatever it held before this call, which is Nothing if no code has
        ' set it.
        If infportasob.Checked Then aj20x = 0
        If infportaemb.Checked Then aj20x = 1
        If infportacorrer.Checked Then aj20x = 2
        VariableStore.EscreveVar("aj20x", aj20x)
        VariableStore.EscreveVar("aj7x", TextBox14.Text)
        VariableStore.EscreveVar("aj14xc", TextBox15.Text)
        VariableStore.EscreveVar("aj14xb", TextBox16.Text)
        VariableStore.EscreveVar("fdu", TextBox17.Text)
        VariableStore.EscreveVar("aj32x", TextBox18.Text)
        VariableStore.EscreveVar("aj57x", TextBox19.Text)
        ' fundototal is declared among the picture fields of DataEntryForm.ImagensTotaisGerais.vb.
        ' Here it only carries 1 for checked and 0 for unchecked into the key of the same name.
        If CheckBox1.Checked Then fundototal = 1 Else fundototal = 0
        VariableStore.EscreveVar("fundototal", fundototal)
        ' fundoi is the one check box written inverted: CheckBox2 checked gives 0 and unchecked
        ' gives 1. CheckBox1 above and CheckBox3 to 9 below do the opposite.
        If CheckBox2.Checked Then fundoi = 0 Else fundoi = 1
        VariableStore.EscreveVar("fundoi", fundoi)
        VariableStore.EscreveVar("aj12x", TextBox21.Text)
        VariableStore.EscreveVar("aj15x", TextBox22.Text)
        VariableStore.EscreveVar("aj12xf", TextBox23.Text)
        ' Unlike the check boxes, a radio pair has no Else. If neither RadioButton1 nor
        ' RadioButton2 is checked, aj19x is not reset and goes out with its earlier value.
        If RadioButton1.Checked Then aj19x = 0
        If RadioButton2.Checked Then aj19x = 1
        VariableStore.EscreveVar("aj19x", aj19x)
        VariableStore.EscreveVar("aj11x", TextBox24.Text)
        VariableStore.EscreveVar("htp", TextBox25.Text)
        VariableStore.EscreveVar("hesp", TextBox26.Text)
        VariableStore.EscreveVar("ltr", TextBox28.Text)
        VariableStore.EscreveVar("aj39x", TextBox27.Text)
        VariableStore.EscreveVar("aj39xf", TextBox29.Text)
        ' Aj17xPath is one of the String fields declared for pictures, but here it only carries
        ' the option number: RadioButton4 gives 0 and RadioButton3 gives 1, stored under aj17x.
        ' Aj19xsPath and Aj21xsPath below are used the same way.
        If RadioButton4.Checked Then Aj17xPath = 0
        If RadioButton3.Checked Then Aj17xPath = 1
        VariableStore.EscreveVar("aj17x", Aj17xPath)
        VariableStore.EscreveVar("aj9x", TextBox31.Text)
        VariableStore.EscreveVar("topo", TextBox30.Text)
        ' The ajt06 keys come in e and a pairs for each suffix b to e. They are fed by TextBox300
        ' and 301, 303 and 304, 306 and 307, and 309 and 310.
        VariableStore.EscreveVar("ajt06eb", TextBox300.Text)
        VariableStore.EscreveVar("ajt06ab", TextBox301.Text)
        VariableStore.EscreveVar("ajt06ec", TextBox303.Text)
        VariableStore.EscreveVar("ajt06ac", TextBox304.Text)
        VariableStore.EscreveVar("ajt06ed", TextBox306.Text)
        VariableStore.EscreveVar("ajt06ad", TextBox307.Text)
        VariableStore.EscreveVar("ajt06ee", TextBox309.Text)
        VariableStore.EscreveVar("ajt06ae", TextBox310.Text)
        ' CheckBox3 to 7 write topoxa to topoxe in order, each 1 when checked and 0 when not, so
        ' every one of these five keys is always rewritten.
        If CheckBox3.Checked Then topoxa = 1 Else topoxa = 0
        VariableStore.EscreveVar("topoxa", topoxa)
        If CheckBox4.Checked Then topoxb = 1 Else topoxb = 0
        VariableStore.EscreveVar("topoxb", topoxb)
        If CheckBox5.Checked Then topoxc = 1 Else topoxc = 0
        VariableStore.EscreveVar("topoxc", topoxc)
        If CheckBox6.Checked Then topoxd = 1 Else topoxd = 0
        VariableStore.EscreveVar("topoxd", topoxd)
        If CheckBox7.Checked Then topoxe = 1 Else topoxe = 0
        VariableStore.EscreveVar("topoxe", topoxe)
        ' ptr, aj13x and aj58x come from TextBox34 down to 32. Their s versions further down come
        ' from TextBox80 down to 78.
        VariableStore.EscreveVar("ptr", TextBox34.Text)
        VariableStore.EscreveVar("aj13x", TextBox33.Text)
        VariableStore.EscreveVar("aj58x", TextBox32.Text)
        VariableStore.EscreveVar("esprcu", TextBox36.Text)
        VariableStore.EscreveVar("rcu", TextBox35.Text)
        ' The values run against the button numbers: RadioButton6 gives tbasep 1 and RadioButton5
        ' gives 0.
        If RadioButton6.Checked Then tbasep = 1
        If RadioButton5.Checked Then tbasep = 0
        VariableStore.EscreveVar("tbasep", tbasep)
        VariableStore.EscreveVar("aj35xi", TextBox37.Text)
        VariableStore.EscreveVar("aj34xi", TextBox38.Text)
        VariableStore.EscreveVar("aj33xi", TextBox39.Text)
        VariableStore.EscreveVar("aj27xi", TextBox40.Text)
        VariableStore.EscreveVar("aj54xi", TextBox41.Text)
        ' aj36x and aj42x use 1 and 2, not 0 and 1. RadioButton8 and RadioButton10 give 1, and
        ' RadioButton7 and RadioButton9 give 2, so the first option is stored as 1 here but as 0
        ' in aj19x or aj17x.
        If RadioButton8.Checked Then aj36x = 1
        If RadioButton7.Checked Then aj36x = 2
        VariableStore.EscreveVar("aj36x", aj36x)
        VariableStore.EscreveVar("aj37x", TextBox43.Text)
        VariableStore.EscreveVar("aj40xpx", TextBox42.Text)
        If RadioButton10.Checked Then aj42x = 1
        If RadioButton9.Checked Then aj42x = 2
        VariableStore.EscreveVar("aj42x", aj42x)
        ' This block writes the s-suffix keys (aj3xs, aj6xs, aj10xs and so on), mirroring the
        ' unsuffixed block at the top. aj2x and aj1x have no suffix but belong to the same run of
        ' TextBox57 down to 44.
        VariableStore.EscreveVar("aj3xs", TextBox57.Text)
        VariableStore.EscreveVar("aj2x", TextBox56.Text)
        VariableStore.EscreveVar("aj1x", TextBox55.Text)
        VariableStore.EscreveVar("aj6xs", TextBox54.Text)
        VariableStore.EscreveVar("aj3xbs", TextBox53.Text)
        VariableStore.EscreveVar("aj4xbs", TextBox52.Text)
        VariableStore.EscreveVar("aj8xbs", TextBox51.Text)
        VariableStore.EscreveVar("aj6xbs", TextBox50.Text)
        VariableStore.EscreveVar("aj70xs", TextBox49.Text)
        VariableStore.EscreveVar("aj62xs", TextBox48.Text)
        VariableStore.EscreveVar("aj61xs", TextBox47.Text)
        VariableStore.EscreveVar("aj43xs", TextBox46.Text)
        VariableStore.EscreveVar("aj71xs", TextBox45.Text)
        VariableStore.EscreveVar("aj10xs", TextBox44.Text)
        VariableStore.EscreveVar("aj10xsb", TextBox312.Text)
        VariableStore.EscreveVar("aj10xsc", TextBox313.Text)
        ' This is the s version of aj20x. RadioButton11, 13 and 12 give 0, 1 and 2 in that order,
        ' so the middle value comes from RadioButton13, not 12.
        If RadioButton11.Checked Then aj20xs = 0
        If RadioButton13.Checked Then aj20xs = 1
        If RadioButton12.Checked Then aj20xs = 2
        VariableStore.EscreveVar("aj20xs", aj20xs)
        VariableStore.EscreveVar("aj7xs", TextBox63.Text)
        VariableStore.EscreveVar("aj14xcs", TextBox62.Text)
        VariableStore.EscreveVar("aj14xbs", TextBox61.Text)
        VariableStore.EscreveVar("fdus", TextBox60.Text)
        VariableStore.EscreveVar("aj32xs", TextBox59.Text)
        VariableStore.EscreveVar("aj57xs", TextBox58.Text)
        If CheckBox8.Checked Then fundototals = 1 Else fundototals = 0
        VariableStore.EscreveVar("fundototals", fundototals)
        VariableStore.EscreveVar("aj12xs", TextBox66.Text)
        VariableStore.EscreveVar("aj15xs", TextBox65.Text)
        VariableStore.EscreveVar("aj12xfs", TextBox64.Text)
        If RadioButton15.Checked Then Aj19xsPath = 0
        If RadioButton14.Checked Then Aj19xsPath = 1
        VariableStore.EscreveVar("aj19xs", Aj19xsPath)
        VariableStore.EscreveVar("aj12xst", TextBox72.Text)
        VariableStore.EscreveVar("aj15xst", TextBox71.Text)
        VariableStore.EscreveVar("aj12xfst", TextBox70.Text)
        ' Aj21xsPath carries 0 from RadioButton19 and 1 from RadioButton18 into aj21xs. The key
        ' aj21x further down is a separate value, fed by RadioButton33 and 32.
        If RadioButton19.Checked Then Aj21xsPath = 0
        If RadioButton18.Checked Then Aj21xsPath = 1
        VariableStore.EscreveVar("aj21xs", Aj21xsPath)
        VariableStore.EscreveVar("ltrs", TextBox75.Text)
        VariableStore.EscreveVar("aj39xs", TextBox74.Text)
        VariableStore.EscreveVar("aj39xfs", TextBox73.Text)
        ' aj18x here comes from RadioButton21 (0) and 20 (1). aj18xt later comes from
        ' RadioButton37 and 36, and the two keys are stored separately.
        If RadioButton21.Checked Then aj18x = 0
        If RadioButton20.Checked Then aj18x = 1
        VariableStore.EscreveVar("aj18x", aj18x)
        VariableStore.EscreveVar("aj29x", TextBox77.Text)
        VariableStore.EscreveVar("aj30x", TextBox76.Text)
        ' RadioButton23 gives aj28x 1 and RadioButton22 gives 0, so the higher-numbered button
        ' carries the 1.
        If RadioButton23.Checked Then aj28x = 1
        If RadioButton22.Checked Then aj28x = 0
        VariableStore.EscreveVar("aj28x", aj28x)
        VariableStore.EscreveVar("ptrs", TextBox80.Text)
        VariableStore.EscreveVar("aj13xs", TextBox79.Text)
        VariableStore.EscreveVar("aj58xs", TextBox78.Text)
        VariableStore.EscreveVar("aj35xs", TextBox90.Text)
        VariableStore.EscreveVar("aj34xs", TextBox89.Text)
        VariableStore.EscreveVar("aj33xs", TextBox88.Text)
        VariableStore.EscreveVar("aj27xs", TextBox87.Text)
        VariableStore.EscreveVar("aj54xs", TextBox86.Text)
        VariableStore.EscreveVar("aj37xs", TextBox92.Text)
        VariableStore.EscreveVar("aj40xs", TextBox91.Text)
        VariableStore.EscreveVar("aj72x", TextBox94.Text)
        VariableStore.EscreveVar("aj73x", TextBox93.Text)
        ' The t-suffix block starts here and again runs from TextBox107 down to 95. TextBox96
        ' writes aj43xti, not aj43xt. The unsuffixed aj43x, aj40x and aj38x come from TextBox109,
        ' 111 and 110 inside this same block.
        VariableStore.EscreveVar("aj3xt", TextBox107.Text)
        VariableStore.EscreveVar("aj4xt", TextBox106.Text)
        VariableStore.EscreveVar("aj8xt", TextBox105.Text)
        VariableStore.EscreveVar("aj6xt", TextBox104.Text)
        VariableStore.EscreveVar("aj3xbt", TextBox103.Text)
        VariableStore.EscreveVar("aj4xbt", TextBox102.Text)
        VariableStore.EscreveVar("aj8xbt", TextBox101.Text)
        VariableStore.EscreveVar("aj6xbt", TextBox100.Text)
        VariableStore.EscreveVar("aj70xt", TextBox99.Text)
        VariableStore.EscreveVar("aj62xt", TextBox98.Text)
        VariableStore.EscreveVar("aj61xt", TextBox97.Text)
        VariableStore.EscreveVar("aj43xti", TextBox96.Text)
        VariableStore.EscreveVar("aj71xt", TextBox95.Text)
        VariableStore.EscreveVar("aj10xt", TextBox113.Text)
        VariableStore.EscreveVar("aj70xtx", TextBox112.Text)
        VariableStore.EscreveVar("aj40x", TextBox111.Text)
        VariableStore.EscreveVar("aj38x", TextBox110.Text)
        VariableStore.EscreveVar("aj43x", TextBox109.Text)
        VariableStore.EscreveVar("aj71xtx", TextBox108.Text)
        VariableStore.EscreveVar("aj10xtb", TextBox320.Text)
        VariableStore.EscreveVar("aj10xtc", TextBox322.Text)
        VariableStore.EscreveVar("aj10xtd", TextBox323.Text)
        ' aj20xt is the only option here with four values: RadioButton26 to 29 give 0 to 3 in
        ' button order. Their picture handlers load aj20x0 to aj20x2 and then aj20xt3.
        If RadioButton26.Checked Then aj20xt = 0
        If RadioButton27.Checked Then aj20xt = 1
        If RadioButton28.Checked Then aj20xt = 2
        If RadioButton29.Checked Then aj20xt = 3
        VariableStore.EscreveVar("aj20xt", aj20xt)
        VariableStore.EscreveVar("aj7xt", TextBox119.Text)
        VariableStore.EscreveVar("aj14xct", TextBox118.Text)
        VariableStore.EscreveVar("aj14xbt", TextBox117.Text)
        VariableStore.EscreveVar("fdut", TextBox116.Text)
        VariableStore.EscreveVar("aj32xt", TextBox115.Text)
        VariableStore.EscreveVar("aj57xt", TextBox114.Text)
        If CheckBox9.Checked Then fundototalt = 1 Else fundototalt = 0
        VariableStore.EscreveVar("fundototalt", fundototalt)
        VariableStore.EscreveVar("aj12xt", TextBox122.Text)
        VariableStore.EscreveVar("aj15xt", TextBox121.Text)
        VariableStore.EscreveVar("aj12xft", TextBox120.Text)
        If RadioButton31.Checked Then aj19xt = 0
        If RadioButton30.Checked Then aj19xt = 1
        VariableStore.EscreveVar("aj19xt", aj19xt)
        VariableStore.EscreveVar("aj12xtt", TextBox125.Text)
        VariableStore.EscreveVar("aj15xtt", TextBox124.Text)
        VariableStore.EscreveVar("aj12xftt", TextBox123.Text)
        If RadioButton33.Checked Then aj21x = 0
        If RadioButton32.Checked Then aj21x = 1
        VariableStore.EscreveVar("aj21x", aj21x)
        VariableStore.EscreveVar("ltrt", TextBox128.Text)
        VariableStore.EscreveVar("aj39xt", TextBox127.Text)
        VariableStore.EscreveVar("aj39xft", TextBox126.Text)
        VariableStore.EscreveVar("aj59x", TextBox160.Text)
        ' aj17xt and aj18xt each take 0 from the higher-numbered button (RadioButton35, 37) and 1
        ' from the lower one (34, 36).
        If RadioButton35.Checked Then aj17xt = 0
        If RadioButton34.Checked Then aj17xt = 1
        VariableStore.EscreveVar("aj17xt", aj17xt)
        If RadioButton37.Checked Then aj18xt = 0
        If RadioButton36.Checked Then aj18xt = 1
        VariableStore.EscreveVar("aj18xt", aj18xt)
        VariableStore.EscreveVar("esprcut", TextBox130.Text)
        VariableStore.EscreveVar("rcut", TextBox129.Text)
        ' TextBox140 to 136 write aj35xt to aj54xt, though their picture handlers load the
        ' i-suffix files aj35xi to aj54xi.
        VariableStore.EscreveVar("aj35xt", TextBox140.Text)
        VariableStore.EscreveVar("aj34xt", TextBox139.Text)
        VariableStore.EscreveVar("aj33xt", TextBox138.Text)
        VariableStore.EscreveVar("aj27xt", TextBox137.Text)
        VariableStore.EscreveVar("aj54xt", TextBox136.Text)
        VariableStore.EscreveVar("aj64x", TextBox141.Text)
        VariableStore.EscreveVar("aj55x", TextBox142.Text)
        VariableStore.EscreveVar("aj56x", TextBox143.Text)
        VariableStore.EscreveVar("aj7xa", TextBox144.Text)
        VariableStore.EscreveVar("aj7xb", TextBox145.Text)
        ' aj67x is the only option in this run with three values. RadioButton43, 42 and 50 give 1,
        ' 2 and 3, and each number matches the digit of the picture its handler loads. The four
        ' two-value options that follow (aj66x, aj68x, aj65x, aj69x) also start at 1.
        If RadioButton43.Checked Then aj67x = 1
        If RadioButton42.Checked Then aj67x = 2
        If RadioButton50.Checked Then aj67x = 3
        VariableStore.EscreveVar("aj67x", aj67x)
        If RadioButton41.Checked Then aj66x = 1
        If RadioButton40.Checked Then aj66x = 2
        VariableStore.EscreveVar("aj66x", aj66x)
        If RadioButton44.Checked Then aj68x = 1
        If RadioButton45.Checked Then aj68x = 2
        VariableStore.EscreveVar("aj68x", aj68x)
        If RadioButton48.Checked Then aj65x = 1
        If RadioButton49.Checked Then aj65x = 2
        VariableStore.EscreveVar("aj65x", aj65x)
        If RadioButton46.Checked Then aj69x = 1
        If RadioButton47.Checked Then aj69x = 2
        VariableStore.EscreveVar("aj69x", aj69x)
        VariableStore.EscreveVar("aj44x", TextBox150.Text)
        VariableStore.EscreveVar("aj45x", TextBox151.Text)
        VariableStore.EscreveVar("aj46x", TextBox152.Text)
        VariableStore.EscreveVar("aj47x", TextBox153.Text)
        VariableStore.EscreveVar("aj46bx", TextBox154.Text)
        VariableStore.EscreveVar("aj49x", TextBox156.Text)
        VariableStore.EscreveVar("aj48x", TextBox155.Text)
        VariableStore.EscreveVar("aj51x", TextBox157.Text)
        VariableStore.EscreveVar("aj52x", TextBox158.Text)
        VariableStore.EscreveVar("aj53x", TextBox159.Text)
        VariableStore.EscreveVar("aj50x", TextBox354.Text)
        VariableStore.EscreveVar("aj50xa", TextBox355.Text)
        ' aj76xi and aj76x below both use 0 and 1. Here RadioButton52 gives 0 and 51 gives 1; for
        ' aj76x, RadioButton57 gives 0 and 58 gives 1.
        If RadioButton52.Checked Then aj76xi = 0
        If RadioButton51.Checked Then aj76xi = 1
        VariableStore.EscreveVar("aj76xi", aj76xi)
        ' The i-suffix keys aj74xi to aj90xi come from TextBox161 to 175 plus TextBox191, 256 and
        ' 257. The unsuffixed keys from aj74x on come from TextBox224 to 259. The two blocks share
        ' picture files, but each writes its own keys.
        VariableStore.EscreveVar("aj74xi", TextBox164.Text)
        VariableStore.EscreveVar("aj75xi", TextBox163.Text)
        VariableStore.EscreveVar("aj77xi", TextBox166.Text)
        VariableStore.EscreveVar("aj78xi", TextBox165.Text)
        VariableStore.EscreveVar("aj79xi", TextBox161.Text)
        VariableStore.EscreveVar("aj80xi", TextBox167.Text)
        VariableStore.EscreveVar("aj81xi", TextBox168.Text)
        VariableStore.EscreveVar("aj82xi", TextBox191.Text)
        VariableStore.EscreveVar("aj83xi", TextBox162.Text)
        VariableStore.EscreveVar("aj84xi", TextBox169.Text)
        VariableStore.EscreveVar("aj83xib", TextBox256.Text)
        VariableStore.EscreveVar("aj84xib", TextBox257.Text)
        VariableStore.EscreveVar("aj85xi", TextBox170.Text)
        VariableStore.EscreveVar("aj86xi", TextBox173.Text)
        VariableStore.EscreveVar("aj87xi", TextBox172.Text)
        VariableStore.EscreveVar("aj88xi", TextBox171.Text)
        VariableStore.EscreveVar("aj89xi", TextBox175.Text)
        VariableStore.EscreveVar("aj90xi", TextBox174.Text)
        ' ategv1i to ategv4i come from TextBox277, 286, 294 and 321, which do not run in sequence.
        ' The unsuffixed ategv1 to ategv4 come from TextBox349 down to 346.
        VariableStore.EscreveVar("ategv1i", TextBox277.Text)
        VariableStore.EscreveVar("ategv2i", TextBox286.Text)
        VariableStore.EscreveVar("ategv3i", TextBox294.Text)
        VariableStore.EscreveVar("ategv4i", TextBox321.Text)
        VariableStore.EscreveVar("aj37xt", TextBox147.Text)
        VariableStore.EscreveVar("aj41x", TextBox146.Text)
        VariableStore.EscreveVar("aj26x", TextBox149.Text)
        VariableStore.EscreveVar("aj25x", TextBox148.Text)
        VariableStore.EscreveVar("malebaixo", TextBox266.Text)
        VariableStore.EscreveVar("ajcx1", TextBox204.Text)
        VariableStore.EscreveVar("ajcx2", TextBox203.Text)
        VariableStore.EscreveVar("ajcx3", TextBox202.Text)
        VariableStore.EscreveVar("ajcx6", TextBox201.Text)
        VariableStore.EscreveVar("ajcx7", TextBox200.Text)
        ' The key base is fed by TextBox198, whose picture handler loads roda.jpg rather than a
        ' file named after the key.
        VariableStore.EscreveVar("base", TextBox198.Text)
        VariableStore.EscreveVar("alt", TextBox197.Text)
        VariableStore.EscreveVar("supalt", TextBox196.Text)
        VariableStore.EscreveVar("supe", TextBox195.Text)
        VariableStore.EscreveVar("proi", TextBox194.Text)
        VariableStore.EscreveVar("pros", TextBox193.Text)
        VariableStore.EscreveVar("prot", TextBox199.Text)
        VariableStore.EscreveVar("totalt", TextBox206.Text)
        VariableStore.EscreveVar("fixroda", TextBox260.Text)
        If RadioButton57.Checked Then aj76x = 0
        If RadioButton58.Checked Then aj76x = 1
        VariableStore.EscreveVar("aj76x", aj76x)
        VariableStore.EscreveVar("aj74x", TextBox230.Text)
        VariableStore.EscreveVar("aj75x", TextBox231.Text)
        VariableStore.EscreveVar("aj77x", TextBox229.Text)
        VariableStore.EscreveVar("aj78x", TextBox228.Text)
        VariableStore.EscreveVar("aj79x", TextBox227.Text)
        VariableStore.EscreveVar("aj80x", TextBox226.Text)
        VariableStore.EscreveVar("aj81x", TextBox225.Text)
        VariableStore.EscreveVar("aj82x", TextBox224.Text)
        VariableStore.EscreveVar("aj83x", TextBox250.Text)
        VariableStore.EscreveVar("aj84x", TextBox252.Text)
        VariableStore.EscreveVar("aj83xb", TextBox258.Text)
        VariableStore.EscreveVar("aj84xb", TextBox259.Text)
        VariableStore.EscreveVar("aj85x", TextBox249.Text)
        VariableStore.EscreveVar("aj86x", TextBox248.Text)
        VariableStore.EscreveVar("aj87x", TextBox251.Text)
        VariableStore.EscreveVar("aj88x", TextBox253.Text)
        VariableStore.EscreveVar("aj89x", TextBox255.Text)
        VariableStore.EscreveVar("aj90x", TextBox254.Text)
        VariableStore.EscreveVar("ategv1", TextBox349.Text)
        VariableStore.EscreveVar("ategv2", TextBox348.Text)
        VariableStore.EscreveVar("ategv3", TextBox347.Text)
        VariableStore.EscreveVar("ategv4", TextBox346.Text)
        ' TextBox261 to 265 write keys that carry the control's own number, aj261x to aj265x, and
        ' their picture files use the same names.
        VariableStore.EscreveVar("aj261x", TextBox261.Text)
        VariableStore.EscreveVar("aj262x", TextBox262.Text)
        VariableStore.EscreveVar("aj263x", TextBox263.Text)
        VariableStore.EscreveVar("aj264x", TextBox264.Text)
        VariableStore.EscreveVar("aj265x", TextBox265.Text)
        VariableStore.EscreveVar("ctar", TextBox350.Text)
        VariableStore.EscreveVar("dctr", TextBox351.Text)
        VariableStore.EscreveVar("mltr", TextBox352.Text)
        VariableStore.EscreveVar("fechctr", TextBox353.Text)
        ' LeftCodeBox1 to 10 write vlco1 to vlco10, and PrevCodeBox1 to 10 below write vpco1 to
        ' vpco10, one key per box in numeric order.
        VariableStore.EscreveVar("vlco1", LeftCodeBox1.Text)
        VariableStore.EscreveVar("vlco2", LeftCodeBox2.Text)
        VariableStore.EscreveVar("vlco3", LeftCodeBox3.Text)
        VariableStore.EscreveVar("vlco4", LeftCodeBox4.Text)
        VariableStore.EscreveVar("vlco5", LeftCodeBox5.Text)
        VariableStore.EscreveVar("vlco6", LeftCodeBox6.Text)
        VariableStore.EscreveVar("vlco7", LeftCodeBox7.Text)
        VariableStore.EscreveVar("vlco8", LeftCodeBox8.Text)
        VariableStore.EscreveVar("vlco9", LeftCodeBox9.Text)
        VariableStore.EscreveVar("vlco10", LeftCodeBox10.Text)
        VariableStore.EscreveVar("vpco1", PrevCodeBox1.Text)
        VariableStore.EscreveVar("vpco2", PrevCodeBox2.Text)
        VariableStore.EscreveVar("vpco3", PrevCodeBox3.Text)
        VariableStore.EscreveVar("vpco4", PrevCodeBox4.Text)
        VariableStore.EscreveVar("vpco5", PrevCodeBox5.Text)
        VariableStore.EscreveVar("vpco6", PrevCodeBox6.Text)
        VariableStore.EscreveVar("vpco7", PrevCodeBox7.Text)
        VariableStore.EscreveVar("vpco8", PrevCodeBox8.Text)
        VariableStore.EscreveVar("vpco9", PrevCodeBox9.Text)
        VariableStore.EscreveVar("vpco10", PrevCodeBox10.Text)
        ' Close comes last, so every control's Text is read while the form is still open and all
        ' keys are written before it goes away.
        Me.Close()
    End Sub

End Class
