' Shows a picture in PictureBox1 that belongs to whichever input control the user has just
' reached. Text boxes react when they gain focus, and check boxes and radio buttons react when
' clicked. Each handler joins the folder string pastadomus with a fixed JPEG name, stores the
' result in the shared field imagem, and then decodes that file into PictureBox1 with
' Image.FromFile. No handler reads a control's text or checked state, and none calls another, so
' the most recent focus or click event decides the picture. Several groups of controls repeat the
' same file names, so renaming a file in one handler leaves its counterparts unchanged.
Imports EditaTabela.Main
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports TabelaUnif
Imports Autodesk.AutoCAD.EditorInput
Imports System.Windows.Forms
Partial Public Class DataEntryForm
    Inherits Form

#Region "lista imagens 2012"
    ''' <summary>
    ''' Despite its name, this method is bound to GotFocus, not TextChanged. The picture changes as
    ''' soon as TextBox1 receives focus, whether by mouse, Tab or code, and typing in the box never
    ''' reloads it. For example, with pastadomus set to a folder ending in a separator, imagem
    ''' becomes that folder followed by aj3x.jpg, and that file is decoded into PictureBox1.
    ''' </summary>
    Private Sub textbox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        ' The name is appended directly, so pastadomus must already end with a directory
        ' separator; a folder string without one produces a path such as folderaj3x.jpg. imagem is
        ' assigned before FromFile runs. If the file is missing, FromFile raises
        ' FileNotFoundException, and imagem then holds the new path while PictureBox1 still shows
        ' the earlier picture.
        imagem = pastadomus & "aj3x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox1 to TextBox4 load aj3x, aj4x, aj8x and aj6x. Most of these names are reused by
    ''' TextBox57 to TextBox54 and by TextBox107 to TextBox104, which is why editing one file name
    ''' here changes only this box.
    ''' </summary>
    Private Sub textbox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.GotFocus
        imagem = pastadomus & "aj4x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' The third box of this set loads aj8x, but its counterparts in the later groups (TextBox55
    ''' and TextBox105) load aj1x, so the groups are not exact copies.
    ''' </summary>
    Private Sub textbox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.GotFocus
        imagem = pastadomus & "aj8x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' aj6x is the most shared file in this region: TextBox4, TextBox54, TextBox104, TextBox113,
    ''' TextBox320, TextBox322 and TextBox323 all load it, seven controls in total.
    ''' </summary>
    Private Sub textbox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox8 down to TextBox5 take the b-suffixed files in descending control order: TextBox8
    ''' matches the position of TextBox1, TextBox7 that of TextBox2, and so on.
    ''' </summary>
    Private Sub textbox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.GotFocus
        imagem = pastadomus & "aj3xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.GotFocus
        imagem = pastadomus & "aj4xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox6 loads aj8xb, whereas the matching boxes in the later groups (TextBox51 and
    ''' TextBox101) load aj8xbs.
    ''' </summary>
    Private Sub textbox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.GotFocus
        imagem = pastadomus & "aj8xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' With this handler the b-suffixed set is complete. Each of TextBox5 to TextBox8 keeps the
    ''' same base name as its partner among TextBox1 to TextBox4 and adds a trailing b.
    ''' </summary>
    Private Sub textbox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.GotFocus
        imagem = pastadomus & "aj6xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox12 down to TextBox9 map in descending order to aj70x, aj62xi, aj61xi and aj43xi.
    ''' </summary>
    Private Sub textbox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.GotFocus
        imagem = pastadomus & "aj70x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.GotFocus
        imagem = pastadomus & "aj62xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox10 is the only control that loads aj61xi. Its counterparts TextBox47 and TextBox97
    ''' load aj8xbs instead, so each of those groups shows aj8xbs for two different boxes.
    ''' </summary>
    Private Sub textbox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        imagem = pastadomus & "aj61xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.GotFocus
        imagem = pastadomus & "aj43xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' The handlers do not follow control numbers; TextBox20 sits here between TextBox9 and
    ''' TextBox13. Their order in the class has no effect, because each one is wired by its own
    ''' Handles clause.
    ''' </summary>
    Private Sub textbox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.GotFocus
        imagem = pastadomus & "aj71x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox13, TextBox273 and TextBox275 all load aj10x, as do TextBox44, TextBox312 and
    ''' TextBox313, so six boxes show the same picture. To give one of them its own picture, change
    ''' only that handler.
    ''' </summary>
    Private Sub textbox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' The Handles clause, not the method name, binds this handler to TextBox273. Renaming the
    ''' method leaves the wiring intact, but removing the clause disconnects it silently.
    ''' </summary>
    Private Sub textbox273_TextChanged(sender As Object, e As EventArgs) Handles TextBox273.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox275_TextChanged(sender As Object, e As EventArgs) Handles TextBox275.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox205 is the only control that loads aj5x.
    ''' </summary>
    Private Sub textbox205_TextChanged(sender As Object, e As EventArgs) Handles TextBox205.GotFocus
        imagem = pastadomus & "aj5x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' This handler is bound to Click rather than CheckedChanged. It runs on every click, including
    ''' a click on an already selected control, so the file is read again each time. The Checked
    ''' value is never examined.
    ''' </summary>
    Private Sub infportasob_CheckedChanged(sender As Object, e As EventArgs) Handles infportasob.Click
        imagem = pastadomus & "aj20x0.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' infportasob, infportaemb and infportacorrer map to aj20x0, aj20x1 and aj20x2. RadioButton11,
    ''' RadioButton13 and RadioButton12 map to the same three files in the same order.
    ''' </summary>
    Private Sub infportaemb_CheckedChanged(sender As Object, e As EventArgs) Handles infportaemb.Click
        imagem = pastadomus & "aj20x1.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub infportacorrer_CheckedChanged(sender As Object, e As EventArgs) Handles infportacorrer.Click
        imagem = pastadomus & "aj20x2.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox14 to TextBox19 load aj7x, aj14xc, aj14xb, fdu, aj32x and aj57x. TextBox63 down to
    ''' TextBox58 repeat this sequence exactly.
    ''' </summary>
    Private Sub textbox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.GotFocus
        imagem = pastadomus & "aj7x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.GotFocus
        imagem = pastadomus & "aj14xc.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.GotFocus
        imagem = pastadomus & "aj14xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' fdu.jpg has no aj prefix. Like every other name here, it is resolved only against
    ''' pastadomus, so all pictures must sit in that single folder.
    ''' </summary>
    Private Sub textbox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.GotFocus
        imagem = pastadomus & "fdu.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.GotFocus
        imagem = pastadomus & "aj32x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.GotFocus
        imagem = pastadomus & "aj57x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' Click fires both when CheckBox1 becomes checked and when it becomes unchecked. fundototal
    ''' therefore appears either way, and the picture never reflects the resulting state. CheckBox8
    ''' loads the same file.
    ''' </summary>
    Private Sub checkbox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.Click
        imagem = pastadomus & "fundototal.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' CheckBox2 is the only control that loads fundoi.
    ''' </summary>
    Private Sub checkbox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.Click
        imagem = pastadomus & "fundoi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox21 to TextBox23 load aj12x, aj15x and aj12xf. TextBox66 down to TextBox64 reuse the
    ''' same three files, and TextBox72 down to TextBox70 use st-suffixed variants of them.
    ''' </summary>
    Private Sub textbox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.GotFocus
        imagem = pastadomus & "aj12x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox22_TextChanged(sender As Object, e As EventArgs) Handles TextBox22.GotFocus
        imagem = pastadomus & "aj15x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox23_TextChanged(sender As Object, e As EventArgs) Handles TextBox23.GotFocus
        imagem = pastadomus & "aj12xf.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton1 and RadioButton2 load aj19x and aj19xt. Their counterparts RadioButton15 and
    ''' RadioButton14 add an s, loading aj19xs and aj19xts.
    ''' </summary>
    Private Sub radiobutton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.Click
        imagem = pastadomus & "aj19x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.Click
        imagem = pastadomus & "aj19xt.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox24_TextChanged(sender As Object, e As EventArgs) Handles TextBox24.GotFocus
        imagem = pastadomus & "aj11x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox25 and TextBox26 are the only controls that load htp and hesp.
    ''' </summary>
    Private Sub textbox25_TextChanged(sender As Object, e As EventArgs) Handles TextBox25.GotFocus
        imagem = pastadomus & "htp.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox26_TextChanged(sender As Object, e As EventArgs) Handles TextBox26.GotFocus
        imagem = pastadomus & "hesp.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox28, TextBox27 and TextBox29 load ltr, aj39x and aj39xf. TextBox75, TextBox74 and
    ''' TextBox73 repeat that order.
    ''' </summary>
    Private Sub textbox28_TextChanged(sender As Object, e As EventArgs) Handles TextBox28.GotFocus
        imagem = pastadomus & "ltr.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox27_TextChanged(sender As Object, e As EventArgs) Handles TextBox27.GotFocus
        imagem = pastadomus & "aj39x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox29_TextChanged(sender As Object, e As EventArgs) Handles TextBox29.GotFocus
        imagem = pastadomus & "aj39xf.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton4 loads aj17x and RadioButton3 loads aj17xp. The s-suffixed pair aj17xs and
    ''' aj17xps belongs to RadioButton21 and RadioButton20.
    ''' </summary>
    Private Sub radiobutton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.Click
        imagem = pastadomus & "aj17x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.Click
        imagem = pastadomus & "aj17xp.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox31 is the only control that loads aj9x.
    ''' </summary>
    Private Sub textbox31_TextChanged(sender As Object, e As EventArgs) Handles TextBox31.GotFocus
        imagem = pastadomus & "aj9x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox300, TextBox303, TextBox306 and TextBox309 step by three and load ajt06eb, ajt06ec,
    ''' ajt06ed and ajt06ee. The last letter of each file advances with each step.
    ''' </summary>
    Private Sub textbox300_TextChanged(sender As Object, e As EventArgs) Handles TextBox300.GotFocus
        imagem = pastadomus & "ajt06eb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox303_TextChanged(sender As Object, e As EventArgs) Handles TextBox303.GotFocus
        imagem = pastadomus & "ajt06ec.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox306_TextChanged(sender As Object, e As EventArgs) Handles TextBox306.GotFocus
        imagem = pastadomus & "ajt06ed.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox309_TextChanged(sender As Object, e As EventArgs) Handles TextBox309.GotFocus
        imagem = pastadomus & "ajt06ee.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox30 loads topo, which sits between the ajt06e set above and the ajt06a set below.
    ''' </summary>
    Private Sub textbox30_TextChanged(sender As Object, e As EventArgs) Handles TextBox30.GotFocus
        imagem = pastadomus & "topo.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox301, TextBox304, TextBox307 and TextBox310 follow the same step of three as the set
    ''' above. They load ajt06ab to ajt06ae, the same final letters with a instead of e in the
    ''' middle.
    ''' </summary>
    Private Sub textbox301_TextChanged(sender As Object, e As EventArgs) Handles TextBox301.GotFocus
        imagem = pastadomus & "ajt06ab.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox304_TextChanged(sender As Object, e As EventArgs) Handles TextBox304.GotFocus
        imagem = pastadomus & "ajt06ac.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox307_TextChanged(sender As Object, e As EventArgs) Handles TextBox307.GotFocus
        imagem = pastadomus & "ajt06ad.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox310_TextChanged(sender As Object, e As EventArgs) Handles TextBox310.GotFocus
        imagem = pastadomus & "ajt06ae.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' CheckBox3 to CheckBox7 load topoxa to topoxe in matching order. Each one runs on Click, so
    ''' checking and unchecking a box both show its picture.
    ''' </summary>
    Private Sub checkbox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.Click
        imagem = pastadomus & "topoxa.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub checkbox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.Click
        imagem = pastadomus & "topoxb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub checkbox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.Click
        imagem = pastadomus & "topoxc.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub checkbox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.Click
        imagem = pastadomus & "topoxd.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub checkbox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.Click
        imagem = pastadomus & "topoxe.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox34, TextBox33 and TextBox32 load ptr, aj13x and aj58x. TextBox80, TextBox79 and
    ''' TextBox78 repeat them in the same order.
    ''' </summary>
    Private Sub textbox34_TextChanged(sender As Object, e As EventArgs) Handles TextBox34.GotFocus
        imagem = pastadomus & "ptr.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.GotFocus
        imagem = pastadomus & "aj13x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox32_TextChanged(sender As Object, e As EventArgs) Handles TextBox32.GotFocus
        imagem = pastadomus & "aj58x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox36 loads esprcu and TextBox35 loads rcu, and no other control uses these files.
    ''' </summary>
    Private Sub textbox36_TextChanged(sender As Object, e As EventArgs) Handles TextBox36.GotFocus
        imagem = pastadomus & "esprcu.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox35_TextChanged(sender As Object, e As EventArgs) Handles TextBox35.GotFocus
        imagem = pastadomus & "rcu.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton6 loads trodap1 and RadioButton5 loads trodap2, so the higher-numbered button
    ''' gets the lower file suffix.
    ''' </summary>
    Private Sub radiobutton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.Click
        imagem = pastadomus & "trodap1.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.Click
        imagem = pastadomus & "trodap2.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox37 to TextBox41 load aj35xi, aj34xi, aj33xi, aj27xi and aj54xi. TextBox90 down to
    ''' TextBox86 repeat the same five files in the same order.
    ''' </summary>
    Private Sub textbox37_TextChanged(sender As Object, e As EventArgs) Handles TextBox37.GotFocus
        imagem = pastadomus & "aj35xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox38_TextChanged(sender As Object, e As EventArgs) Handles TextBox38.GotFocus
        imagem = pastadomus & "aj34xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox39_TextChanged(sender As Object, e As EventArgs) Handles TextBox39.GotFocus
        imagem = pastadomus & "aj33xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox40_TextChanged(sender As Object, e As EventArgs) Handles TextBox40.GotFocus
        imagem = pastadomus & "aj27xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox41_TextChanged(sender As Object, e As EventArgs) Handles TextBox41.GotFocus
        imagem = pastadomus & "aj54xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton8 and RadioButton7 load aj36x1 and aj36x2, again pairing the higher control
    ''' number with the lower suffix.
    ''' </summary>
    Private Sub radiobutton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.Click
        imagem = pastadomus & "aj36x1.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.Click
        imagem = pastadomus & "aj36x2.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox43 loads aj37x, whereas its counterpart TextBox92 loads aj37xs.
    ''' </summary>
    Private Sub textbox43_TextChanged(sender As Object, e As EventArgs) Handles TextBox43.GotFocus
        imagem = pastadomus & "aj37x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox42 loads aj40xpx, but its counterpart TextBox91 loads aj40xs, not an s-suffixed form
    ''' of aj40xpx.
    ''' </summary>
    Private Sub textbox42_TextChanged(sender As Object, e As EventArgs) Handles TextBox42.GotFocus
        imagem = pastadomus & "aj40xpx.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton10 and RadioButton9 load aj42x1 and aj42x2, and no other control uses these
    ''' files.
    ''' </summary>
    Private Sub radiobutton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.Click
        imagem = pastadomus & "aj42x1.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.Click
        imagem = pastadomus & "aj42x2.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' A second group begins here and runs from TextBox57 down to TextBox44. Its first four boxes
    ''' match TextBox1 to TextBox4 except the third.
    ''' </summary>
    Private Sub textbox57_TextChanged(sender As Object, e As EventArgs) Handles TextBox57.GotFocus
        imagem = pastadomus & "aj3x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox56_TextChanged(sender As Object, e As EventArgs) Handles TextBox56.GotFocus
        imagem = pastadomus & "aj4x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox55 loads aj1x, the same file as TextBox105 and TextBox110, in place of the aj8x used
    ''' by TextBox3.
    ''' </summary>
    Private Sub textbox55_TextChanged(sender As Object, e As EventArgs) Handles TextBox55.GotFocus
        imagem = pastadomus & "aj1x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox54_TextChanged(sender As Object, e As EventArgs) Handles TextBox54.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox53_TextChanged(sender As Object, e As EventArgs) Handles TextBox53.GotFocus
        imagem = pastadomus & "aj3xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox52_TextChanged(sender As Object, e As EventArgs) Handles TextBox52.GotFocus
        imagem = pastadomus & "aj4xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox51 and TextBox47 both load aj8xbs, so moving between these two boxes leaves the
    ''' picture unchanged, although the file is read again.
    ''' </summary>
    Private Sub textbox51_TextChanged(sender As Object, e As EventArgs) Handles TextBox51.GotFocus
        imagem = pastadomus & "aj8xbs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox50_TextChanged(sender As Object, e As EventArgs) Handles TextBox50.GotFocus
        imagem = pastadomus & "aj6xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox49 and TextBox48 load aj70x and aj62xi, matching TextBox12 and TextBox11.
    ''' </summary>
    Private Sub textbox49_TextChanged(sender As Object, e As EventArgs) Handles TextBox49.GotFocus
        imagem = pastadomus & "aj70x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox48_TextChanged(sender As Object, e As EventArgs) Handles TextBox48.GotFocus
        imagem = pastadomus & "aj62xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox47_TextChanged(sender As Object, e As EventArgs) Handles TextBox47.GotFocus
        imagem = pastadomus & "aj8xbs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox46_TextChanged(sender As Object, e As EventArgs) Handles TextBox46.GotFocus
        imagem = pastadomus & "aj43xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox45_TextChanged(sender As Object, e As EventArgs) Handles TextBox45.GotFocus
        imagem = pastadomus & "aj71x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox44, TextBox312 and TextBox313 load aj10x, mirroring TextBox13, TextBox273 and
    ''' TextBox275 in the first group.
    ''' </summary>
    Private Sub textbox44_TextChanged(sender As Object, e As EventArgs) Handles TextBox44.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox312_TextChanged(sender As Object, e As EventArgs) Handles TextBox312.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox313_TextChanged(sender As Object, e As EventArgs) Handles TextBox313.GotFocus
        imagem = pastadomus & "aj10x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton11 shares aj20x0 with infportasob. Clicking either control produces an identical
    ''' picture.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton11.Click
        imagem = pastadomus & "aj20x0.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub RadioButton13_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton13.Click
        imagem = pastadomus & "aj20x1.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub RadioButton12_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton12.Click
        imagem = pastadomus & "aj20x2.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox63 down to TextBox58 repeat the files of TextBox14 to TextBox19 in order, from aj7x
    ''' through aj57x.
    ''' </summary>
    Private Sub textbox63_TextChanged(sender As Object, e As EventArgs) Handles TextBox63.GotFocus
        imagem = pastadomus & "aj7x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox62_TextChanged(sender As Object, e As EventArgs) Handles TextBox62.GotFocus
        imagem = pastadomus & "aj14xc.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox61_TextChanged(sender As Object, e As EventArgs) Handles TextBox61.GotFocus
        imagem = pastadomus & "aj14xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox60_TextChanged(sender As Object, e As EventArgs) Handles TextBox60.GotFocus
        imagem = pastadomus & "fdu.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox59_TextChanged(sender As Object, e As EventArgs) Handles TextBox59.GotFocus
        imagem = pastadomus & "aj32x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox58_TextChanged(sender As Object, e As EventArgs) Handles TextBox58.GotFocus
        imagem = pastadomus & "aj57x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' CheckBox8 mirrors CheckBox1 and loads fundototal on every click, whatever its resulting
    ''' checked state.
    ''' </summary>
    Private Sub checkbox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.Click
        imagem = pastadomus & "fundototal.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox66 down to TextBox64 reuse aj12x, aj15x and aj12xf with no suffix, unlike the st
    ''' variants used just below.
    ''' </summary>
    Private Sub textbox66_TextChanged(sender As Object, e As EventArgs) Handles TextBox66.GotFocus
        imagem = pastadomus & "aj12x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox65_TextChanged(sender As Object, e As EventArgs) Handles TextBox65.GotFocus
        imagem = pastadomus & "aj15x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox64_TextChanged(sender As Object, e As EventArgs) Handles TextBox64.GotFocus
        imagem = pastadomus & "aj12xf.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton15 and RadioButton14 load the s-suffixed aj19xs and aj19xts.
    ''' </summary>
    Private Sub radiobutton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.Click
        imagem = pastadomus & "aj19xs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton14_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton14.Click
        imagem = pastadomus & "aj19xts.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox72 down to TextBox70 load aj12xst, aj15xst and aj12xfst, each formed by adding st to
    ''' the name used by TextBox66 to TextBox64.
    ''' </summary>
    Private Sub textbox72_TextChanged(sender As Object, e As EventArgs) Handles TextBox72.GotFocus
        imagem = pastadomus & "aj12xst.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox71_TextChanged(sender As Object, e As EventArgs) Handles TextBox71.GotFocus
        imagem = pastadomus & "aj15xst.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox70_TextChanged(sender As Object, e As EventArgs) Handles TextBox70.GotFocus
        imagem = pastadomus & "aj12xfst.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton19 loads aj21xs rather than a form of aj19, while RadioButton18 loads aj19xtst,
    ''' so this pair does not follow one naming pattern.
    ''' </summary>
    Private Sub radiobutton19_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton19.Click
        imagem = pastadomus & "aj21xs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton18_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton18.Click
        imagem = pastadomus & "aj19xtst.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox75 to TextBox73 reuse ltr, aj39x and aj39xf without a suffix, the same files as
    ''' TextBox28, TextBox27 and TextBox29.
    ''' </summary>
    Private Sub textbox75_TextChanged(sender As Object, e As EventArgs) Handles TextBox75.GotFocus
        imagem = pastadomus & "ltr.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox74_TextChanged(sender As Object, e As EventArgs) Handles TextBox74.GotFocus
        imagem = pastadomus & "aj39x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox73_TextChanged(sender As Object, e As EventArgs) Handles TextBox73.GotFocus
        imagem = pastadomus & "aj39xf.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton21 and RadioButton20 load aj17xs and aj17xps, the s-suffixed forms of the files
    ''' used by RadioButton4 and RadioButton3.
    ''' </summary>
    Private Sub radiobutton21_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton21.Click
        imagem = pastadomus & "aj17xs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton20_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton20.Click
        imagem = pastadomus & "aj17xps.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox77 and TextBox76 are the only controls that load aj29x and aj30x.
    ''' </summary>
    Private Sub textbox77_TextChanged(sender As Object, e As EventArgs) Handles TextBox77.GotFocus
        imagem = pastadomus & "aj29x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox76_TextChanged(sender As Object, e As EventArgs) Handles TextBox76.GotFocus
        imagem = pastadomus & "aj30x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' RadioButton23 loads aj28x and RadioButton22 loads aj28xp, following the same x and xp
    ''' pattern as RadioButton4 and RadioButton3.
    ''' </summary>
    Private Sub radiobutton23_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton23.Click
        imagem = pastadomus & "aj28x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub radiobutton22_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton22.Click
        imagem = pastadomus & "aj28xp.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox80 to TextBox78 load the same ptr, aj13x and aj58x files as TextBox34 to TextBox32.
    ''' </summary>
    Private Sub textbox80_TextChanged(sender As Object, e As EventArgs) Handles TextBox80.GotFocus
        imagem = pastadomus & "ptr.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox79_TextChanged(sender As Object, e As EventArgs) Handles TextBox79.GotFocus
        imagem = pastadomus & "aj13x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox78_TextChanged(sender As Object, e As EventArgs) Handles TextBox78.GotFocus
        imagem = pastadomus & "aj58x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox90 down to TextBox86 repeat the five i-suffixed files of TextBox37 to TextBox41 in
    ''' the same order.
    ''' </summary>
    Private Sub textbox90_TextChanged(sender As Object, e As EventArgs) Handles TextBox90.GotFocus
        imagem = pastadomus & "aj35xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox89_TextChanged(sender As Object, e As EventArgs) Handles TextBox89.GotFocus
        imagem = pastadomus & "aj34xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox88_TextChanged(sender As Object, e As EventArgs) Handles TextBox88.GotFocus
        imagem = pastadomus & "aj33xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox87_TextChanged(sender As Object, e As EventArgs) Handles TextBox87.GotFocus
        imagem = pastadomus & "aj27xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox86_TextChanged(sender As Object, e As EventArgs) Handles TextBox86.GotFocus
        imagem = pastadomus & "aj54xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox92 loads aj37xs and TextBox91 loads aj40xs, the s-suffixed counterparts of the files
    ''' used by TextBox43 and TextBox42.
    ''' </summary>
    Private Sub textbox92_TextChanged(sender As Object, e As EventArgs) Handles TextBox92.GotFocus
        imagem = pastadomus & "aj37xs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox91_TextChanged(sender As Object, e As EventArgs) Handles TextBox91.GotFocus
        imagem = pastadomus & "aj40xs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox94 and TextBox93 are the only controls that load aj72x and aj73x.
    ''' </summary>
    Private Sub textbox94_TextChanged(sender As Object, e As EventArgs) Handles TextBox94.GotFocus
        imagem = pastadomus & "aj72x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox93_TextChanged(sender As Object, e As EventArgs) Handles TextBox93.GotFocus
        imagem = pastadomus & "aj73x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox107 down to TextBox95 load exactly the same thirteen files as TextBox57 down to
    ''' TextBox45, position for position. A change to one group's file names has to be repeated in
    ''' the other for the two to stay alike.
    ''' </summary>
    Private Sub textbox107_TextChanged(sender As Object, e As EventArgs) Handles TextBox107.GotFocus
        imagem = pastadomus & "aj3x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox106_TextChanged(sender As Object, e As EventArgs) Handles TextBox106.GotFocus
        imagem = pastadomus & "aj4x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox105_TextChanged(sender As Object, e As EventArgs) Handles TextBox105.GotFocus
        imagem = pastadomus & "aj1x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox104_TextChanged(sender As Object, e As EventArgs) Handles TextBox104.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox103_TextChanged(sender As Object, e As EventArgs) Handles TextBox103.GotFocus
        imagem = pastadomus & "aj3xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox102_TextChanged(sender As Object, e As EventArgs) Handles TextBox102.GotFocus
        imagem = pastadomus & "aj4xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox101 and TextBox97 both load aj8xbs, matching TextBox51 and TextBox47.
    ''' </summary>
    Private Sub textbox101_TextChanged(sender As Object, e As EventArgs) Handles TextBox101.GotFocus
        imagem = pastadomus & "aj8xbs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox100_TextChanged(sender As Object, e As EventArgs) Handles TextBox100.GotFocus
        imagem = pastadomus & "aj6xb.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox99_TextChanged(sender As Object, e As EventArgs) Handles TextBox99.GotFocus
        imagem = pastadomus & "aj70x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox98_TextChanged(sender As Object, e As EventArgs) Handles TextBox98.GotFocus
        imagem = pastadomus & "aj62xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox97_TextChanged(sender As Object, e As EventArgs) Handles TextBox97.GotFocus
        imagem = pastadomus & "aj8xbs.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox96_TextChanged(sender As Object, e As EventArgs) Handles TextBox96.GotFocus
        imagem = pastadomus & "aj43xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox95_TextChanged(sender As Object, e As EventArgs) Handles TextBox95.GotFocus
        imagem = pastadomus & "aj71x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox112 loads aj3x, the fourth control to use that file after TextBox1, TextBox57 and
    ''' TextBox107.
    ''' </summary>
    Private Sub textbox112_TextChanged(sender As Object, e As EventArgs) Handles TextBox112.GotFocus
        imagem = pastadomus & "aj3x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox111 is the only control that loads aj3xe.
    ''' </summary>
    Private Sub textbox111_TextChanged(sender As Object, e As EventArgs) Handles TextBox111.GotFocus
        imagem = pastadomus & "aj3xe.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox110, TextBox109 and TextBox108 load aj1x, aj43xi and aj71x, the same files as the
    ''' third, twelfth and thirteenth positions of the two preceding groups.
    ''' </summary>
    Private Sub textbox110_TextChanged(sender As Object, e As EventArgs) Handles TextBox110.GotFocus
        imagem = pastadomus & "aj1x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox109_TextChanged(sender As Object, e As EventArgs) Handles TextBox109.GotFocus
        imagem = pastadomus & "aj43xi.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox108_TextChanged(sender As Object, e As EventArgs) Handles TextBox108.GotFocus
        imagem = pastadomus & "aj71x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' TextBox113, TextBox320, TextBox322 and TextBox323 all load aj6x. Each has its own handler
    ''' rather than sharing one Handles list, so each can be repointed on its own.
    ''' </summary>
    Private Sub textbox113_TextChanged(sender As Object, e As EventArgs) Handles TextBox113.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox320_TextChanged(sender As Object, e As EventArgs) Handles TextBox320.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    Private Sub textbox322_TextChanged(sender As Object, e As EventArgs) Handles TextBox322.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
    ''' <summary>
    ''' To add a picture for another control, copy this pattern: a handler bound to GotFocus for a
    ''' text box or Click for a check or radio button, which sets imagem to pastadomus plus the file
    ''' name and then calls FromFile.
    ''' </summary>
    Private Sub textbox323_TextChanged(sender As Object, e As EventArgs) Handles TextBox323.GotFocus
        imagem = pastadomus & "aj6x.jpg" : PictureBox1.Image = System.Drawing.Image.FromFile(imagem)
    End Sub
#End Region
End Class
