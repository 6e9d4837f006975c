' Fills the cabinet data-entry form from stored data. It reads three text files and one picture
' from the application's folder and pulls a long run of keyed values from VariableStore.LerVar.
' File lines go first into the form's fields (tipoaju, the cod and vco families) and then into
' controls, so those fields still hold the loaded text after the call returns. Stored flags are
' kept in fields too and are turned into radio-button or checkbox choices. The method writes to
' the controls directly, so it can run only after they exist, and every file path depends on
' pastadomus being set first.
Partial Public Class DataEntryForm
    Inherits Form

    ''' <summary>
    ''' Needs domuscadtemp.txt, codigos.txt, corredicas3.txt and domuscad.jpg in the application
    ''' folder. File.OpenText and Image.FromFile throw if one is missing, and the method then stops
    ''' with only the controls before that point filled.
    ''' </summary>
    Public Sub CarregaVariaveis()
        ' DirectoryPath has no trailing separator, and every file name below is appended straight
        ' to pastadomus, so the separator must be added first (the system's own, as the pictures
        ' are opened by GDI+, which does not map a backslash).
        pastadomus = My.Application.Info.DirectoryPath
        pastadomus = pastadomus + System.IO.Path.DirectorySeparatorChar

        ' domuscadtemp.txt is taken whole as one string, line breaks included, and is shown later
        ' in TextBox207.
        arquivo = pastadomus + "domuscadtemp.txt"

        Dim gravaarquivo1 As System.IO.StreamReader
        ' OpenText reads the file as UTF-8 and honours a byte-order mark, so text saved in another
        ' encoding may show changed accented characters.
        gravaarquivo1 = System.IO.File.OpenText(arquivo)

        tipoaju = gravaarquivo1.ReadToEnd()
        gravaarquivo1.Close()

        ' codigos.txt is read by position: line one goes to cod01a, line two to cod01b, and so on
        ' for fifty-six lines. There is no cod10, cod19, cod30 or cod33 in the sequence, so
        ' nothing is read for those numbers.
        arquivocod = pastadomus + "codigos.txt"

        Dim gravaarquivo As System.IO.StreamReader
        gravaarquivo = System.IO.File.OpenText(arquivocod)

        ' If the file has fewer lines than there are reads, ReadLine returns Nothing for the rest,
        ' and setting a TextBox's Text to Nothing shows an empty box. A short file therefore gives
        ' blank boxes, not an error, and lines past the fifty-sixth are ignored.
        cod01a = gravaarquivo.ReadLine()
        cod01b = gravaarquivo.ReadLine()
        cod01c = gravaarquivo.ReadLine()
        cod02a = gravaarquivo.ReadLine()
        cod03a = gravaarquivo.ReadLine()
        cod04a = gravaarquivo.ReadLine()
        cod05a = gravaarquivo.ReadLine()
        cod06a = gravaarquivo.ReadLine()
        cod06b = gravaarquivo.ReadLine()
        cod06c = gravaarquivo.ReadLine()
        cod06d = gravaarquivo.ReadLine()
        cod06e = gravaarquivo.ReadLine()
        cod07a = gravaarquivo.ReadLine()
        cod08a = gravaarquivo.ReadLine()
        cod09a = gravaarquivo.ReadLine()
        cod09b = gravaarquivo.ReadLine()
        cod11a = gravaarquivo.ReadLine()
        cod11b = gravaarquivo.ReadLine()
        cod11c = gravaarquivo.ReadLine()
        cod12a = gravaarquivo.ReadLine()
        cod13a = gravaarquivo.ReadLine()
        cod14a = gravaarquivo.ReadLine()
        cod15a = gravaarquivo.ReadLine()
        cod16a = gravaarquivo.ReadLine()
        cod17a = gravaarquivo.ReadLine()
        cod18a = gravaarquivo.ReadLine()
        cod18b = gravaarquivo.ReadLine()
        ' Worked position: cod20a is the file's 28th line. That is 16 lines through cod09b, then
        ' three cod11 lines, then cod12a to cod18b (eight lines), then this one. Adding a code
        ' anywhere above it means changing the file and this sequence together.
        cod20a = gravaarquivo.ReadLine()
        cod21a = gravaarquivo.ReadLine()
        cod21b = gravaarquivo.ReadLine()
        cod21c = gravaarquivo.ReadLine()
        cod21d = gravaarquivo.ReadLine()
        cod22a = gravaarquivo.ReadLine()
        cod23a = gravaarquivo.ReadLine()
        cod24a = gravaarquivo.ReadLine()
        cod25a = gravaarquivo.ReadLine()
        cod26a = gravaarquivo.ReadLine()
        cod27a = gravaarquivo.ReadLine()
        cod27b = gravaarquivo.ReadLine()
        cod28a = gravaarquivo.ReadLine()
        cod28b = gravaarquivo.ReadLine()
        cod28c = gravaarquivo.ReadLine()
        cod28d = gravaarquivo.ReadLine()
        cod29a = gravaarquivo.ReadLine()
        cod29b = gravaarquivo.ReadLine()
        cod29c = gravaarquivo.ReadLine()
        cod29d = gravaarquivo.ReadLine()
        cod31a = gravaarquivo.ReadLine()
        cod32a = gravaarquivo.ReadLine()
        cod32b = gravaarquivo.ReadLine()
        cod34a = gravaarquivo.ReadLine()
        cod34b = gravaarquivo.ReadLine()
        cod34c = gravaarquivo.ReadLine()
        cod34d = gravaarquivo.ReadLine()
        cod35a = gravaarquivo.ReadLine()
        cod35b = gravaarquivo.ReadLine()
        ' The reader is closed before any box is filled; from here on the codes live only in the
        ' cod fields.
        gravaarquivo.Close()
        ' Box numbers do not follow code order (cod01b goes to TextBox269, cod01c to TextBox268),
        ' so each pairing must be kept exactly as written. Assigning Text raises TextChanged on
        ' each box, so any handler attached to these boxes runs during loading.
        TextBox267.Text = cod01a
        TextBox269.Text = cod01b
        TextBox268.Text = cod01c
        TextBox270.Text = cod02a
        TextBox271.Text = cod03a
        TextBox276.Text = cod04a
        TextBox298.Text = cod05a
        TextBox278.Text = cod06a
        TextBox299.Text = cod06b
        TextBox302.Text = cod06c
        TextBox305.Text = cod06d
        TextBox308.Text = cod06e
        TextBox279.Text = cod07a
        TextBox280.Text = cod08a
        TextBox281.Text = cod09a
        TextBox311.Text = cod09b
        TextBox272.Text = cod11a
        TextBox274.Text = cod11b
        TextBox314.Text = cod11c
        TextBox283.Text = cod12a
        TextBox284.Text = cod13a
        TextBox285.Text = cod14a
        TextBox315.Text = cod15a
        TextBox287.Text = cod16a
        TextBox288.Text = cod17a
        TextBox317.Text = cod18a
        TextBox316.Text = cod18b
        TextBox282.Text = cod20a
        TextBox289.Text = cod21a
        TextBox318.Text = cod21b
        TextBox324.Text = cod21c
        TextBox319.Text = cod21d
        TextBox291.Text = cod22a
        TextBox292.Text = cod23a
        TextBox293.Text = cod24a
        TextBox325.Text = cod25a
        TextBox295.Text = cod26a
        TextBox327.Text = cod27a
        TextBox326.Text = cod27b
        TextBox328.Text = cod28a
        TextBox329.Text = cod28b
        TextBox330.Text = cod28c
        TextBox331.Text = cod28d
        TextBox336.Text = cod29a
        TextBox337.Text = cod29b
        TextBox338.Text = cod29c
        TextBox339.Text = cod29d
        TextBox290.Text = cod31a
        TextBox340.Text = cod32a
        TextBox297.Text = cod32b
        TextBox345.Text = cod34a
        TextBox344.Text = cod34b
        TextBox343.Text = cod34c
        TextBox342.Text = cod34d
        TextBox296.Text = cod35a
        TextBox341.Text = cod35b


        ' TextBox207 gets the whole temp-file text read at the start.
        TextBox207.Text = tipoaju
        imagem = pastadomus + "domuscad.jpg"
        ' Image.FromFile keeps domuscad.jpg open for as long as the image is loaded, so the file
        ' cannot be replaced on disk while the form shows it.
        PictureBox1.Image = System.Drawing.Image.FromFile(imagem)


        ' From here on, values come from VariableStore.LerVar, one key per control. Each box shows
        ' whatever LerVar returns for its key, so the key, not the box number, ties a box to its
        ' value.
        TextBox1.Text = VariableStore.LerVar("aj3x")
        TextBox2.Text = VariableStore.LerVar("aj4x")
        TextBox3.Text = VariableStore.LerVar("aj8x")
        TextBox4.Text = VariableStore.LerVar("aj6x")
        ' The b-suffixed keys fill TextBox8 down to TextBox5, the reverse of the TextBox1 to
        ' TextBox4 order above.
        TextBox8.Text = VariableStore.LerVar("aj3xb")
        TextBox7.Text = VariableStore.LerVar("aj4xb")
        TextBox6.Text = VariableStore.LerVar("aj8xb")
        TextBox5.Text = VariableStore.LerVar("aj6xb")
        TextBox12.Text = VariableStore.LerVar("aj70x")
        TextBox11.Text = VariableStore.LerVar("aj62xi")
        TextBox10.Text = VariableStore.LerVar("aj61xi")
        TextBox9.Text = VariableStore.LerVar("aj43xi")
        TextBox20.Text = VariableStore.LerVar("aj71x")
        TextBox13.Text = VariableStore.LerVar("aj10x")
        TextBox205.Text = VariableStore.LerVar("aj5x")
        TextBox273.Text = VariableStore.LerVar("aj10x2")
        TextBox275.Text = VariableStore.LerVar("aj10x3")
        aj20x = VariableStore.LerVar("aj20x")
        ' Values 0, 1 and 2 each check one button; any other value checks none of the three and
        ' leaves them as they were. Checking one RadioButton clears the others only if they share
        ' a container, and each change raises CheckedChanged.
        If aj20x = 0 Then infportasob.Checked = True
        If aj20x = 1 Then infportaemb.Checked = True
        If aj20x = 2 Then infportacorrer.Checked = True
        TextBox14.Text = VariableStore.LerVar("aj7x")
        TextBox15.Text = VariableStore.LerVar("aj14xc")
        TextBox16.Text = VariableStore.LerVar("aj14xb")
        TextBox17.Text = VariableStore.LerVar("fdu")
        TextBox18.Text = VariableStore.LerVar("aj32x")
        TextBox19.Text = VariableStore.LerVar("aj57x")
        fundototal = VariableStore.LerVar("fundototal")
        fundoi = VariableStore.LerVar("fundoi")
        ' Checkboxes are only ever checked here, never cleared. CheckBox1 needs fundototal to be
        ' exactly 1, while CheckBox2 uses the opposite test and is checked when fundoi is 0. A
        ' second call after the values change leaves earlier ticks in place.
        If fundototal = 1 Then CheckBox1.Checked = True
        If fundoi = 0 Then CheckBox2.Checked = True
        TextBox21.Text = VariableStore.LerVar("aj12x")
        TextBox22.Text = VariableStore.LerVar("aj15x")
        TextBox23.Text = VariableStore.LerVar("aj12xf")
        aj19x = VariableStore.LerVar("aj19x")
        ' Button order does not follow the numbering. Here 0 picks RadioButton1 and 1 picks
        ' RadioButton2, but for aj17x just below, 0 picks RadioButton4 and 1 picks RadioButton3.
        If aj19x = 0 Then RadioButton1.Checked = True
        If aj19x = 1 Then RadioButton2.Checked = True

        TextBox24.Text = VariableStore.LerVar("aj11x")
        TextBox25.Text = VariableStore.LerVar("htp")
        TextBox26.Text = VariableStore.LerVar("hesp")
        TextBox28.Text = VariableStore.LerVar("ltr")
        TextBox27.Text = VariableStore.LerVar("aj39x")
        TextBox29.Text = VariableStore.LerVar("aj39xf")
        ' Aj17xPath, and the Aj19xsPath and Aj21xsPath fields further down, receive stored flags
        ' and are compared with 0 and 1 like the other choice fields.
        Aj17xPath = VariableStore.LerVar("aj17x")
        If Aj17xPath = 0 Then RadioButton4.Checked = True
        If Aj17xPath = 1 Then RadioButton3.Checked = True
        TextBox31.Text = VariableStore.LerVar("aj9x")
        TextBox30.Text = VariableStore.LerVar("topo")
        ' The ajt06 pairs fill TextBox300 to TextBox310 but skip TextBox302, TextBox305 and
        ' TextBox308. Those three were filled from cod06c, cod06d and cod06e above, so each code
        ' box sits among its two keyed values.
        TextBox300.Text = VariableStore.LerVar("ajt06eb")
        TextBox301.Text = VariableStore.LerVar("ajt06ab")
        TextBox303.Text = VariableStore.LerVar("ajt06ec")
        TextBox304.Text = VariableStore.LerVar("ajt06ac")
        TextBox306.Text = VariableStore.LerVar("ajt06ed")
        TextBox307.Text = VariableStore.LerVar("ajt06ad")
        TextBox309.Text = VariableStore.LerVar("ajt06ee")
        TextBox310.Text = VariableStore.LerVar("ajt06ae")
        ' The five topox flags stay in fields after the method returns. Each checks one of
        ' CheckBox3 to CheckBox7, and only when it equals 1.
        topoxa = VariableStore.LerVar("topoxa")
        topoxb = VariableStore.LerVar("topoxb")
        topoxc = VariableStore.LerVar("topoxc")
        topoxd = VariableStore.LerVar("topoxd")
        topoxe = VariableStore.LerVar("topoxe")

        If topoxa = 1 Then CheckBox3.Checked = True
        If topoxb = 1 Then CheckBox4.Checked = True
        If topoxc = 1 Then CheckBox5.Checked = True
        If topoxd = 1 Then CheckBox6.Checked = True
        If topoxe = 1 Then CheckBox7.Checked = True

        TextBox34.Text = VariableStore.LerVar("ptr")
        TextBox33.Text = VariableStore.LerVar("aj13x")
        TextBox32.Text = VariableStore.LerVar("aj58x")
        TextBox36.Text = VariableStore.LerVar("esprcu")
        TextBox35.Text = VariableStore.LerVar("rcu")
        tbasep = VariableStore.LerVar("tbasep")
        ' For tbasep the tests run 1 then 0, so 1 maps to RadioButton6 and 0 to RadioButton5.
        If tbasep = 1 Then RadioButton6.Checked = True
        If tbasep = 0 Then RadioButton5.Checked = True


        TextBox37.Text = VariableStore.LerVar("aj35xi")
        TextBox38.Text = VariableStore.LerVar("aj34xi")
        TextBox39.Text = VariableStore.LerVar("aj33xi")
        TextBox40.Text = VariableStore.LerVar("aj27xi")
        TextBox41.Text = VariableStore.LerVar("aj54xi")
        aj36x = VariableStore.LerVar("aj36x")
        ' This choice uses 1 and 2, not 0 and 1, so a stored 0 selects neither RadioButton8 nor
        ' RadioButton7. The aj42x choice below works the same way.
        If aj36x = 1 Then RadioButton8.Checked = True
        If aj36x = 2 Then RadioButton7.Checked = True
        TextBox43.Text = VariableStore.LerVar("aj37x")
        TextBox42.Text = VariableStore.LerVar("aj40xpx")
        aj42x = VariableStore.LerVar("aj42x")
        If aj42x = 1 Then RadioButton10.Checked = True
        If aj42x = 2 Then RadioButton9.Checked = True
        ' The s-suffixed keys repeat many of the earlier keys for a second set of boxes, numbered
        ' downward from TextBox57 to TextBox44. aj2x and aj1x are unsuffixed keys that sit in this
        ' run.
        TextBox57.Text = VariableStore.LerVar("aj3xs")
        TextBox56.Text = VariableStore.LerVar("aj2x")
        TextBox55.Text = VariableStore.LerVar("aj1x")
        TextBox54.Text = VariableStore.LerVar("aj6xs")
        TextBox53.Text = VariableStore.LerVar("aj3xbs")
        TextBox52.Text = VariableStore.LerVar("aj4xbs")
        TextBox51.Text = VariableStore.LerVar("aj8xbs")
        TextBox50.Text = VariableStore.LerVar("aj6xbs")
        TextBox49.Text = VariableStore.LerVar("aj70xs")
        TextBox48.Text = VariableStore.LerVar("aj62xs")
        TextBox47.Text = VariableStore.LerVar("aj61xs")
        TextBox46.Text = VariableStore.LerVar("aj43xs")
        TextBox45.Text = VariableStore.LerVar("aj71xs")
        TextBox44.Text = VariableStore.LerVar("aj10xs")
        TextBox312.Text = VariableStore.LerVar("aj10xsb")
        TextBox313.Text = VariableStore.LerVar("aj10xsc")
        ' aj20xs uses the same 0 to 2 range as aj20x, but here 1 maps to RadioButton13 and 2 to
        ' RadioButton12.
        aj20xs = VariableStore.LerVar("aj20xs")
        If aj20xs = 0 Then RadioButton11.Checked = True
        If aj20xs = 1 Then RadioButton13.Checked = True
        If aj20xs = 2 Then RadioButton12.Checked = True
        TextBox63.Text = VariableStore.LerVar("aj7xs")
        TextBox62.Text = VariableStore.LerVar("aj14xcs")
        TextBox61.Text = VariableStore.LerVar("aj14xbs")
        TextBox60.Text = VariableStore.LerVar("fdus")
        TextBox59.Text = VariableStore.LerVar("aj32xs")
        TextBox58.Text = VariableStore.LerVar("aj57xs")
        fundototals = VariableStore.LerVar("fundototals")
        ' This set reads only the fundototals flag; there is no second checkbox here like
        ' CheckBox2 in the first set.
        If fundototals = 1 Then CheckBox8.Checked = True
        TextBox66.Text = VariableStore.LerVar("aj12xs")
        TextBox65.Text = VariableStore.LerVar("aj15xs")
        TextBox64.Text = VariableStore.LerVar("aj12xfs")
        Aj19xsPath = VariableStore.LerVar("aj19xs")
        If Aj19xsPath = 0 Then RadioButton15.Checked = True
        If Aj19xsPath = 1 Then RadioButton14.Checked = True


        ' The xst and xfst keys fill TextBox72 to TextBox70, next to the Aj21xsPath choice on
        ' RadioButton19 (0) and RadioButton18 (1).
        TextBox72.Text = VariableStore.LerVar("aj12xst")
        TextBox71.Text = VariableStore.LerVar("aj15xst")
        TextBox70.Text = VariableStore.LerVar("aj12xfst")
        Aj21xsPath = VariableStore.LerVar("aj21xs")
        If Aj21xsPath = 0 Then RadioButton19.Checked = True
        If Aj21xsPath = 1 Then RadioButton18.Checked = True
        TextBox75.Text = VariableStore.LerVar("ltrs")
        TextBox74.Text = VariableStore.LerVar("aj39xs")
        TextBox73.Text = VariableStore.LerVar("aj39xfs")


        aj18x = VariableStore.LerVar("aj18x")
        If aj18x = 0 Then RadioButton21.Checked = True
        If aj18x = 1 Then RadioButton20.Checked = True
        TextBox77.Text = VariableStore.LerVar("aj29x")
        TextBox76.Text = VariableStore.LerVar("aj30x")
        aj28x = VariableStore.LerVar("aj28x")
        ' aj28x is tested as 1 first, giving RadioButton23, then as 0, giving RadioButton22.
        If aj28x = 1 Then RadioButton23.Checked = True
        If aj28x = 0 Then RadioButton22.Checked = True


        TextBox80.Text = VariableStore.LerVar("ptrs")
        TextBox79.Text = VariableStore.LerVar("aj13xs")
        TextBox78.Text = VariableStore.LerVar("aj58xs")


        TextBox90.Text = VariableStore.LerVar("aj35xs")
        TextBox89.Text = VariableStore.LerVar("aj34xs")
        TextBox88.Text = VariableStore.LerVar("aj33xs")
        TextBox87.Text = VariableStore.LerVar("aj27xs")
        TextBox86.Text = VariableStore.LerVar("aj54xs")
        TextBox92.Text = VariableStore.LerVar("aj37xs")
        TextBox91.Text = VariableStore.LerVar("aj40xs")
        ' aj72x and aj73x have no suffix, yet they are placed in this s-suffixed run of boxes.
        TextBox94.Text = VariableStore.LerVar("aj72x")
        TextBox93.Text = VariableStore.LerVar("aj73x")

        ' The t-suffixed keys fill a third set, TextBox107 down to TextBox95. Extra keys such as
        ' aj70xtx and aj71xtx fill TextBox112 and TextBox108.
        TextBox107.Text = VariableStore.LerVar("aj3xt")
        TextBox106.Text = VariableStore.LerVar("aj4xt")
        TextBox105.Text = VariableStore.LerVar("aj8xt")
        TextBox104.Text = VariableStore.LerVar("aj6xt")
        TextBox103.Text = VariableStore.LerVar("aj3xbt")
        TextBox102.Text = VariableStore.LerVar("aj4xbt")
        TextBox101.Text = VariableStore.LerVar("aj8xbt")
        TextBox100.Text = VariableStore.LerVar("aj6xbt")
        TextBox99.Text = VariableStore.LerVar("aj70xt")
        TextBox98.Text = VariableStore.LerVar("aj62xt")
        TextBox97.Text = VariableStore.LerVar("aj61xt")
        TextBox96.Text = VariableStore.LerVar("aj43xti")
        TextBox95.Text = VariableStore.LerVar("aj71xt")
        TextBox113.Text = VariableStore.LerVar("aj10xt")
        TextBox112.Text = VariableStore.LerVar("aj70xtx")
        ' aj40x goes to TextBox111 here; aj40xs went to TextBox91 and aj40xpx to TextBox42, so
        ' related keys are spread across sets.
        TextBox111.Text = VariableStore.LerVar("aj40x")
        TextBox110.Text = VariableStore.LerVar("aj38x")
        TextBox109.Text = VariableStore.LerVar("aj43x")
        TextBox108.Text = VariableStore.LerVar("aj71xtx")

        TextBox320.Text = VariableStore.LerVar("aj10xtb")
        TextBox322.Text = VariableStore.LerVar("aj10xtc")
        TextBox323.Text = VariableStore.LerVar("aj10xtd")

        aj20xt = VariableStore.LerVar("aj20xt")

        ' aj20xt has four states, 0 to 3, mapped in order to RadioButton26 to RadioButton29. A
        ' value above 3 or below 0 checks none of them.
        If aj20xt = 0 Then RadioButton26.Checked = True
        If aj20xt = 1 Then RadioButton27.Checked = True
        If aj20xt = 2 Then RadioButton28.Checked = True
        If aj20xt = 3 Then RadioButton29.Checked = True

        TextBox119.Text = VariableStore.LerVar("aj7xt")
        TextBox118.Text = VariableStore.LerVar("aj14xct")
        TextBox117.Text = VariableStore.LerVar("aj14xbt")
        TextBox116.Text = VariableStore.LerVar("fdut")
        TextBox115.Text = VariableStore.LerVar("aj32xt")
        TextBox114.Text = VariableStore.LerVar("aj57xt")
        fundototalt = VariableStore.LerVar("fundototalt")
        If fundototalt = 1 Then CheckBox9.Checked = True

        TextBox122.Text = VariableStore.LerVar("aj12xt")
        TextBox121.Text = VariableStore.LerVar("aj15xt")
        TextBox120.Text = VariableStore.LerVar("aj12xft")
        aj19xt = VariableStore.LerVar("aj19xt")
        If aj19xt = 0 Then RadioButton31.Checked = True
        If aj19xt = 1 Then RadioButton30.Checked = True

        TextBox125.Text = VariableStore.LerVar("aj12xtt")
        TextBox124.Text = VariableStore.LerVar("aj15xtt")
        TextBox123.Text = VariableStore.LerVar("aj12xftt")
        ' The unsuffixed aj21x drives RadioButton33 (0) and RadioButton32 (1) in this third set,
        ' beside the aj12xtt group of boxes.
        aj21x = VariableStore.LerVar("aj21x")
        If aj21x = 0 Then RadioButton33.Checked = True
        If aj21x = 1 Then RadioButton32.Checked = True

        TextBox128.Text = VariableStore.LerVar("ltrt")

        TextBox127.Text = VariableStore.LerVar("aj39xt")
        TextBox126.Text = VariableStore.LerVar("aj39xft")
        TextBox160.Text = VariableStore.LerVar("aj59x")

        ' aj17xt and aj18xt are two 0/1 choices with the higher-numbered button taking 0:
        ' RadioButton35 and RadioButton37 for 0, RadioButton34 and RadioButton36 for 1.
        aj17xt = VariableStore.LerVar("aj17xt")
        If aj17xt = 0 Then RadioButton35.Checked = True
        If aj17xt = 1 Then RadioButton34.Checked = True
        aj18xt = VariableStore.LerVar("aj18xt")
        If aj18xt = 0 Then RadioButton37.Checked = True
        If aj18xt = 1 Then RadioButton36.Checked = True

        TextBox130.Text = VariableStore.LerVar("esprcut")
        TextBox129.Text = VariableStore.LerVar("rcut")
        TextBox140.Text = VariableStore.LerVar("aj35xt")
        TextBox139.Text = VariableStore.LerVar("aj34xt")
        TextBox138.Text = VariableStore.LerVar("aj33xt")
        TextBox137.Text = VariableStore.LerVar("aj27xt")
        TextBox136.Text = VariableStore.LerVar("aj54xt")

        TextBox141.Text = VariableStore.LerVar("aj64x")
        TextBox142.Text = VariableStore.LerVar("aj55x")
        TextBox143.Text = VariableStore.LerVar("aj56x")
        TextBox144.Text = VariableStore.LerVar("aj7xa")
        TextBox145.Text = VariableStore.LerVar("aj7xb")
        ' aj67x takes 1, 2 or 3. Value 3 selects RadioButton50, which is numbered apart from
        ' RadioButton43 and RadioButton42 used for 1 and 2.
        aj67x = VariableStore.LerVar("aj67x")
        If aj67x = 1 Then RadioButton43.Checked = True
        If aj67x = 2 Then RadioButton42.Checked = True
        If aj67x = 3 Then RadioButton50.Checked = True
        ' aj66x, aj68x, aj65x and aj69x are two-way choices on 1 and 2 only, so a 0 leaves both
        ' buttons of each pair untouched.
        aj66x = VariableStore.LerVar("aj66x")
        If aj66x = 1 Then RadioButton41.Checked = True
        If aj66x = 2 Then RadioButton40.Checked = True
        aj68x = VariableStore.LerVar("aj68x")
        If aj68x = 1 Then RadioButton44.Checked = True
        If aj68x = 2 Then RadioButton45.Checked = True
        aj65x = VariableStore.LerVar("aj65x")
        If aj65x = 1 Then RadioButton48.Checked = True
        If aj65x = 2 Then RadioButton49.Checked = True
        aj69x = VariableStore.LerVar("aj69x")
        If aj69x = 1 Then RadioButton46.Checked = True
        If aj69x = 2 Then RadioButton47.Checked = True


        TextBox150.Text = VariableStore.LerVar("aj44x")
        TextBox151.Text = VariableStore.LerVar("aj45x")
        TextBox152.Text = VariableStore.LerVar("aj46x")
        TextBox153.Text = VariableStore.LerVar("aj47x")
        TextBox154.Text = VariableStore.LerVar("aj46bx")
        TextBox156.Text = VariableStore.LerVar("aj49x")
        TextBox155.Text = VariableStore.LerVar("aj48x")
        TextBox157.Text = VariableStore.LerVar("aj51x")
        TextBox158.Text = VariableStore.LerVar("aj52x")
        TextBox159.Text = VariableStore.LerVar("aj53x")
        TextBox354.Text = VariableStore.LerVar("aj50x")
        TextBox355.Text = VariableStore.LerVar("aj50xa")
        ' aj76xi and the aj74xi to aj90xi keys fill one group of boxes. aj76x and the unsuffixed
        ' aj74x to aj90x further down fill a matching group from TextBox230 onward, each with its
        ' own 0/1 button pair.
        aj76xi = VariableStore.LerVar("aj76xi")
        If aj76xi = 0 Then RadioButton52.Checked = True
        If aj76xi = 1 Then RadioButton51.Checked = True

        TextBox164.Text = VariableStore.LerVar("aj74xi")
        TextBox163.Text = VariableStore.LerVar("aj75xi")
        TextBox166.Text = VariableStore.LerVar("aj77xi")
        TextBox165.Text = VariableStore.LerVar("aj78xi")
        TextBox161.Text = VariableStore.LerVar("aj79xi")
        TextBox167.Text = VariableStore.LerVar("aj80xi")
        TextBox168.Text = VariableStore.LerVar("aj81xi")
        TextBox191.Text = VariableStore.LerVar("aj82xi")
        TextBox162.Text = VariableStore.LerVar("aj83xi")
        TextBox169.Text = VariableStore.LerVar("aj84xi")
        TextBox256.Text = VariableStore.LerVar("aj83xib")
        TextBox257.Text = VariableStore.LerVar("aj84xib")
        TextBox170.Text = VariableStore.LerVar("aj85xi")
        TextBox173.Text = VariableStore.LerVar("aj86xi")
        TextBox172.Text = VariableStore.LerVar("aj87xi")
        TextBox171.Text = VariableStore.LerVar("aj88xi")
        TextBox175.Text = VariableStore.LerVar("aj89xi")
        TextBox174.Text = VariableStore.LerVar("aj90xi")

        ' The four ategv i-keys go to scattered boxes (TextBox277, TextBox286, TextBox294,
        ' TextBox321). Their unsuffixed forms fill TextBox349 down to TextBox346 later.
        TextBox277.Text = VariableStore.LerVar("ategv1i")
        TextBox286.Text = VariableStore.LerVar("ategv2i")
        TextBox294.Text = VariableStore.LerVar("ategv3i")
        TextBox321.Text = VariableStore.LerVar("ategv4i")


        ' A mixed run of t-set and unsuffixed keys fills TextBox149 down to TextBox193, with
        ' TextBox199 and TextBox206 taking prot and totalt at the end.
        TextBox147.Text = VariableStore.LerVar("aj37xt")
        TextBox146.Text = VariableStore.LerVar("aj41x")
        TextBox149.Text = VariableStore.LerVar("aj26x")
        TextBox148.Text = VariableStore.LerVar("aj25x")
        TextBox266.Text = VariableStore.LerVar("malebaixo")
        TextBox204.Text = VariableStore.LerVar("ajcx1")
        TextBox203.Text = VariableStore.LerVar("ajcx2")
        TextBox202.Text = VariableStore.LerVar("ajcx3")
        TextBox201.Text = VariableStore.LerVar("ajcx6")
        TextBox200.Text = VariableStore.LerVar("ajcx7")
        TextBox198.Text = VariableStore.LerVar("base")
        TextBox197.Text = VariableStore.LerVar("alt")
        TextBox196.Text = VariableStore.LerVar("supalt")
        TextBox195.Text = VariableStore.LerVar("supe")
        TextBox194.Text = VariableStore.LerVar("proi")
        TextBox193.Text = VariableStore.LerVar("pros")
        TextBox199.Text = VariableStore.LerVar("prot")
        TextBox206.Text = VariableStore.LerVar("totalt")

        TextBox260.Text = VariableStore.LerVar("fixroda")

        aj76x = VariableStore.LerVar("aj76x")
        ' 0 picks RadioButton57 and 1 picks RadioButton58, the opposite button order to aj76xi's
        ' RadioButton52 and RadioButton51.
        If aj76x = 0 Then RadioButton57.Checked = True
        If aj76x = 1 Then RadioButton58.Checked = True

        TextBox230.Text = VariableStore.LerVar("aj74x")
        TextBox231.Text = VariableStore.LerVar("aj75x")
        TextBox229.Text = VariableStore.LerVar("aj77x")
        TextBox228.Text = VariableStore.LerVar("aj78x")
        TextBox227.Text = VariableStore.LerVar("aj79x")
        TextBox226.Text = VariableStore.LerVar("aj80x")
        TextBox225.Text = VariableStore.LerVar("aj81x")
        TextBox224.Text = VariableStore.LerVar("aj82x")
        TextBox250.Text = VariableStore.LerVar("aj83x")
        TextBox252.Text = VariableStore.LerVar("aj84x")
        TextBox258.Text = VariableStore.LerVar("aj83xb")
        TextBox259.Text = VariableStore.LerVar("aj84xb")
        TextBox249.Text = VariableStore.LerVar("aj85x")
        TextBox248.Text = VariableStore.LerVar("aj86x")
        TextBox251.Text = VariableStore.LerVar("aj87x")
        TextBox253.Text = VariableStore.LerVar("aj88x")
        TextBox255.Text = VariableStore.LerVar("aj89x")
        TextBox254.Text = VariableStore.LerVar("aj90x")
        TextBox349.Text = VariableStore.LerVar("ategv1")
        TextBox348.Text = VariableStore.LerVar("ategv2")
        TextBox347.Text = VariableStore.LerVar("ategv3")
        TextBox346.Text = VariableStore.LerVar("ategv4")
        ' The aj261x to aj265x keys line up with TextBox261 to TextBox265 by number; most other
        ' keys have no such match.
        TextBox261.Text = VariableStore.LerVar("aj261x")
        TextBox262.Text = VariableStore.LerVar("aj262x")
        TextBox263.Text = VariableStore.LerVar("aj263x")
        TextBox264.Text = VariableStore.LerVar("aj264x")
        TextBox265.Text = VariableStore.LerVar("aj265x")

        ' ctar, dctr, mltr and fechctr fill TextBox350 to TextBox353 in order.
        TextBox350.Text = VariableStore.LerVar("ctar")
        TextBox351.Text = VariableStore.LerVar("dctr")
        TextBox352.Text = VariableStore.LerVar("mltr")
        TextBox353.Text = VariableStore.LerVar("fechctr")

        ' arquivocod is reused here, so after the method it holds the corredicas3.txt path, not
        ' the codigos.txt path.
        arquivocod = pastadomus + "corredicas3.txt"

        Dim gravaarquivo2 As System.IO.StreamReader
        gravaarquivo2 = System.IO.File.OpenText(arquivocod)

        ' corredicas3.txt is read by position into vco1 to vco10 and shown in CodeBox1 to
        ' CodeBox10 in the same order. Missing lines give empty boxes, and lines past the tenth
        ' are ignored.
        vco1 = gravaarquivo2.ReadLine()
        vco2 = gravaarquivo2.ReadLine()
        vco3 = gravaarquivo2.ReadLine()
        vco4 = gravaarquivo2.ReadLine()
        vco5 = gravaarquivo2.ReadLine()
        vco6 = gravaarquivo2.ReadLine()
        vco7 = gravaarquivo2.ReadLine()
        vco8 = gravaarquivo2.ReadLine()
        vco9 = gravaarquivo2.ReadLine()
        vco10 = gravaarquivo2.ReadLine()
        gravaarquivo2.Close()
        CodeBox1.Text = vco1
        CodeBox2.Text = vco2
        CodeBox3.Text = vco3
        CodeBox4.Text = vco4
        CodeBox5.Text = vco5
        CodeBox6.Text = vco6
        CodeBox7.Text = vco7
        CodeBox8.Text = vco8
        CodeBox9.Text = vco9
        CodeBox10.Text = vco10
        ' The vlco and vpco keys are numbered to match the codes: LeftCodeBox n and PrevCodeBox n
        ' go with CodeBox n. For example, vlco3 and vpco3 pair with the third line of
        ' corredicas3.txt.
        LeftCodeBox1.Text = VariableStore.LerVar("vlco1")
        LeftCodeBox2.Text = VariableStore.LerVar("vlco2")
        LeftCodeBox3.Text = VariableStore.LerVar("vlco3")
        LeftCodeBox4.Text = VariableStore.LerVar("vlco4")
        LeftCodeBox5.Text = VariableStore.LerVar("vlco5")
        LeftCodeBox6.Text = VariableStore.LerVar("vlco6")
        LeftCodeBox7.Text = VariableStore.LerVar("vlco7")
        LeftCodeBox8.Text = VariableStore.LerVar("vlco8")
        LeftCodeBox9.Text = VariableStore.LerVar("vlco9")
        LeftCodeBox10.Text = VariableStore.LerVar("vlco10")
        ' These previous-value boxes are the last step. An exception earlier in the method leaves
        ' them, and every control after the failing step, with whatever they held before the call.
        PrevCodeBox1.Text = VariableStore.LerVar("vpco1")
        PrevCodeBox2.Text = VariableStore.LerVar("vpco2")
        PrevCodeBox3.Text = VariableStore.LerVar("vpco3")
        PrevCodeBox4.Text = VariableStore.LerVar("vpco4")
        PrevCodeBox5.Text = VariableStore.LerVar("vpco5")
        PrevCodeBox6.Text = VariableStore.LerVar("vpco6")
        PrevCodeBox7.Text = VariableStore.LerVar("vpco7")
        PrevCodeBox8.Text = VariableStore.LerVar("vpco8")
        PrevCodeBox9.Text = VariableStore.LerVar("vpco9")
        PrevCodeBox10.Text = VariableStore.LerVar("vpco10")

    End Sub

End Class
