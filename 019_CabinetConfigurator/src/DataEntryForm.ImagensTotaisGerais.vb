Partial Public Class DataEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This form shows a reference picture for whichever field the user enters or option the user
    ''' picks. Every handler below does the same two steps. It builds a full path from pastadomus
    ''' plus a fixed file name, then loads that file into PictureBox1 in place of the picture shown
    ''' before.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' A class-level Dim is Private. The single As String at the end of the list types every name
    ''' in it, so all of these are Strings that start as Nothing. pastadomus is joined to bare file
    ''' names with &amp; and no separator, so it must already end with a directory separator.
    ''' Without one, the folder name and the file name run together into a path that does not exist.
    ''' If pastadomus is still Nothing, &amp; treats it as an empty string, and the bare file name
    ''' is resolved against the process's current directory.
    ''' </summary>
    Dim imagem, pastadomus, Aj7xPath, Aj14xcPath, Aj14xbPath, FduPath, Aj32xPath, Aj57xPath, fundototal, Aj12xPath, Aj15xPath,
         Aj12xfPath, LtrPath, Aj39xPath, Aj39xfPath, Aj17xPath, esprcu, RcuPath, Aj35xiPath, Aj34xiPath, Aj33xiPath, Aj27xiPath, Aj54xiPath,
         Aj37xPath, Aj19xsPath, Aj12xstPath, Aj15xstPath, Aj12xfstPath, Aj21xsPath, Aj59xPath, Aj64xPath, Aj55xPath, Aj56xPath, Aj7xaPath, Aj7xbPath,
         Aj44xPath, Aj45xPath, Aj46xPath, Aj47xPath, Aj46bxPath, Aj49xPath, Aj48xPath, Aj51xPath, Aj52xPath, Aj53xPath, Aj50xPath, Aj50xaPath, Aj41xPath, Aj26xPath,
         Aj25xPath, malebaixo, Ajcx1Path, Ajcx2Path, Ajcx3Path, Ajcx6Path, Ajcx7Path, AltPath, supalt, supe, proi, pros, prot, totalt,
         fixroda, Aj74xPath, Aj75xPath, Aj82xPath, Aj83xPath, Aj84xPath, Aj83xbPath, Aj84xbPath, Aj85xPath, Aj86xPath, Aj87xPath, Aj88xPath, Aj89xPath, Aj90xPath,
         Aj261xPath, Aj262xPath, Aj263xPath, Aj264xPath, Aj265xPath, ctar, DctrPath, MltrPath, fechctr As String

    ''' <summary>
    ''' Despite the handler's name, this is wired to Click, not CheckedChanged. The picture loads
    ''' only when the user clicks the button, including a click on a button that is already checked.
    ''' Setting Checked from code loads nothing. The other RadioButton and CheckBox handlers here
    ''' are wired the same way.
    ''' </summary>
    Private Sub RadioButton26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton26.Click
        ' imagem is set before the load. If the load throws, imagem holds the new path while
        ' PictureBox1 still shows the previous picture.
        imagem = pastadomus & "aj20x0.jpg"
        ' Image.FromFile throws FileNotFoundException when the file is absent and
        ' OutOfMemoryException when the file is not a format GDI+ can read. Nothing here catches
        ' either, so a missing or damaged picture surfaces as an exception from this event. The
        ' returned Image keeps its file open for as long as the Image lives, so the file cannot be
        ' overwritten while it is shown.
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' finaliza stores 1 under aj20xt when RadioButton27 is checked, and this handler shows
    ''' aj20x1.jpg. For the first three buttons, the digit in the file name equals the stored
    ''' number.
    ''' </summary>
    Private Sub RadioButton27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton27.Click
        imagem = pastadomus & "aj20x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub RadioButton28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton28.Click
        imagem = pastadomus & "aj20x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton29 stores 3 under aj20xt, but its file is aj20xt3.jpg, with a t the other three
    ''' names lack. If no file of that exact name exists, this click throws while the other three
    ''' buttons still work.
    ''' </summary>
    Private Sub RadioButton29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton29.Click
        imagem = pastadomus & "aj20xt3.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' Despite the handler's name, this is wired to GotFocus, not TextChanged. The picture changes
    ''' when the field receives focus, whether by mouse or by Tab. Typing in the field never reloads
    ''' the file. Every TextBoxNNN handler below is wired the same way.
    ''' </summary>
    Private Sub textbox119_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox119.GotFocus
        ' TextBox119 is saved under the key aj7xt, but its picture is aj7x.jpg. Through
        ' TextBox120, each picture name is the field's key with the t dropped.
        imagem = pastadomus & "aj7x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox118 writes aj14xct. This c-suffix picture and the b-suffix picture of TextBox117
    ''' below are separate files.
    ''' </summary>
    Private Sub textbox118_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox118.GotFocus
        imagem = pastadomus & "aj14xc.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox117_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox117.GotFocus
        imagem = pastadomus & "aj14xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' fdu.jpg is named after the first block's key fdu, yet this field writes fdut. No other
    ''' handler here loads fdu.jpg.
    ''' </summary>
    Private Sub textbox116_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox116.GotFocus
        imagem = pastadomus & "fdu.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    Private Sub textbox115_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox115.GotFocus
        imagem = pastadomus & "aj32x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox114 writes aj57xt. Like its neighbours, it shows the picture named for the unsuffixed
    ''' key.
    ''' </summary>
    Private Sub textbox114_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox114.GotFocus
        imagem = pastadomus & "aj57x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' Click fires on both checking and unchecking CheckBox9, so the same picture shows in either
    ''' state.
    ''' </summary>
    Private Sub checkbox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.Click
        ' CheckBox9 is saved as fundototalt, 1 when checked and 0 when not, but the picture is
        ' fundototal.jpg. The stored value follows the check while the picture stays the same.
        imagem = pastadomus & "fundototal.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox122, 121 and 120 write aj12xt, aj15xt and aj12xft and show aj12x, aj15x and aj12xf.
    ''' TextBox125 to 123 further down use the st-named files instead.
    ''' </summary>
    Private Sub textbox122_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox122.GotFocus
        imagem = pastadomus & "aj12x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox121_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox121.GotFocus
        imagem = pastadomus & "aj15x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox120_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox120.GotFocus
        imagem = pastadomus & "aj12xf.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' RadioButton31 stores 0 under aj19xt in finaliza, yet the file it loads is aj19xs.jpg, named
    ''' with s rather than t.
    ''' </summary>
    Private Sub radiobutton31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton31.Click
        imagem = pastadomus & "aj19xs.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton30 stores 1 under aj19xt and loads aj19xts.jpg. This file and aj19xs.jpg are
    ''' separate, one for each button.
    ''' </summary>
    Private Sub radiobutton30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton30.Click
        imagem = pastadomus & "aj19xts.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox125 writes aj12xtt, and its picture aj12xst.jpg swaps the letters around the key's t.
    ''' The file name therefore cannot be found by dropping a suffix from the key.
    ''' </summary>
    Private Sub textbox125_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox125.GotFocus
        imagem = pastadomus & "aj12xst.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox124 writes aj15xtt and loads aj15xst.jpg, named the same way as TextBox125.
    ''' </summary>
    Private Sub textbox124_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox124.GotFocus
        imagem = pastadomus & "aj15xst.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox123 writes aj12xftt and loads aj12xfst.jpg, again with st in place of the key's
    ''' trailing tt.
    ''' </summary>
    Private Sub textbox123_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox123.GotFocus
        imagem = pastadomus & "aj12xfst.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton33 stores 0 under aj21x, while its picture is aj21xs.jpg, the name of a different
    ''' key that finaliza fills from RadioButton19 and 18.
    ''' </summary>
    Private Sub radiobutton33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton33.Click
        imagem = pastadomus & "aj21xs.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton32 stores 1 under aj21x but loads aj19xtst.jpg, so the two buttons of this pair
    ''' show files from unrelated name families.
    ''' </summary>
    Private Sub radiobutton32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton32.Click
        imagem = pastadomus & "aj19xtst.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox128, 127 and 126 write ltrt, aj39xt and aj39xft, and each shows the picture named for
    ''' its key without the t.
    ''' </summary>
    Private Sub textbox128_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox128.GotFocus
        imagem = pastadomus & "ltr.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox127_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox127.GotFocus
        imagem = pastadomus & "aj39x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox126_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox126.GotFocus
        imagem = pastadomus & "aj39xf.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox160 writes aj59x, which matches its picture name exactly, as do TextBox141 to 145
    ''' below.
    ''' </summary>
    Private Sub textbox160_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox160.GotFocus
        imagem = pastadomus & "aj59x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' RadioButton35 stores 0 under aj17xt and loads aj17x.jpg. RadioButton34 below stores 1 and
    ''' loads aj17xp.jpg.
    ''' </summary>
    Private Sub radiobutton35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton35.Click
        imagem = pastadomus & "aj17x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton34.Click
        imagem = pastadomus & "aj17xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton37 stores 0 under aj18xt, but its picture is aj17xs.jpg from the aj17x family,
    ''' not a file named for aj18.
    ''' </summary>
    Private Sub radiobutton37_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton37.Click
        imagem = pastadomus & "aj17xs.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton36 stores 1 under aj18xt and loads aj17xps.jpg, which is RadioButton34's
    ''' aj17xp.jpg with an added s.
    ''' </summary>
    Private Sub radiobutton36_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton36.Click
        imagem = pastadomus & "aj17xps.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox130 and 129 write esprcut and rcut and show esprcu.jpg and rcu.jpg, the key names
    ''' without the t.
    ''' </summary>
    Private Sub textbox130_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox130.GotFocus
        imagem = pastadomus & "esprcu.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox129_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox129.GotFocus
        imagem = pastadomus & "rcu.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox140 to 136 are saved under t-suffix keys (aj35xt to aj54xt) but load the i-suffix
    ''' pictures aj35xi to aj54xi.
    ''' </summary>
    Private Sub textbox140_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox140.GotFocus
        imagem = pastadomus & "aj35xi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox139_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox139.GotFocus
        imagem = pastadomus & "aj34xi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox138_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox138.GotFocus
        imagem = pastadomus & "aj33xi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox137 writes aj27xt and loads aj27xi.jpg. The 27 breaks the falling run of 35, 34 and
    ''' 33, so pair this field with its key and file by name, not by position.
    ''' </summary>
    Private Sub textbox137_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox137.GotFocus
        imagem = pastadomus & "aj27xi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox136_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox136.GotFocus
        imagem = pastadomus & "aj54xi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox141 to 145 write aj64x, aj55x, aj56x, aj7xa and aj7xb, and each loads the picture of
    ''' that same name.
    ''' </summary>
    Private Sub textbox141_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox141.GotFocus
        imagem = pastadomus & "aj64x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox142_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox142.GotFocus
        imagem = pastadomus & "aj55x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox143_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox143.GotFocus
        imagem = pastadomus & "aj56x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' aj7xa.jpg and aj7xb.jpg below are files separate from aj7x.jpg, which TextBox119 loads.
    ''' </summary>
    Private Sub textbox144_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox144.GotFocus
        imagem = pastadomus & "aj7xa.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox145_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox145.GotFocus
        imagem = pastadomus & "aj7xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' From here to RadioButton47 the pictures come in numbered sets. RadioButton43, 42 and 50 take
    ''' aj67x1 to aj67x3. RadioButton41 and 40 take aj66x1 and aj66x2, 48 and 49 take aj65x, 44 and
    ''' 45 take aj68x, and 46 and 47 take aj69x. The control numbers do not follow the file
    ''' suffixes, so match a button to its picture by the file name in its handler, not by the
    ''' button's number.
    ''' </summary>
    Private Sub radiobutton43_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton43.Click
        ' RadioButton43 stores 1 under aj67x, which matches the 1 in aj67x1.jpg.
        imagem = pastadomus & "aj67x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton42_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton42.Click
        imagem = pastadomus & "aj67x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton50 stores 3, matching aj67x3.jpg, even though its control number sits apart from
    ''' the 40 to 49 range of the buttons around it.
    ''' </summary>
    Private Sub radiobutton50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton50.Click
        imagem = pastadomus & "aj67x3.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton41 stores 1 and RadioButton40 stores 2 under aj66x, so here the lower control
    ''' number carries the higher value.
    ''' </summary>
    Private Sub radiobutton41_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton41.Click
        imagem = pastadomus & "aj66x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton40_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton40.Click
        imagem = pastadomus & "aj66x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton48 stores 1 under aj65x and RadioButton49 stores 2, in control order.
    ''' </summary>
    Private Sub radiobutton48_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton48.Click
        imagem = pastadomus & "aj65x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton49_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton49.Click
        imagem = pastadomus & "aj65x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton44 stores 1 under aj68x and RadioButton45 stores 2, and each file's digit equals
    ''' that value.
    ''' </summary>
    Private Sub radiobutton44_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton44.Click
        imagem = pastadomus & "aj68x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton45_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton45.Click
        imagem = pastadomus & "aj68x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' RadioButton46 stores 1 under aj69x and RadioButton47 stores 2, and each picture's digit
    ''' equals the stored value.
    ''' </summary>
    Private Sub radiobutton46_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton46.Click
        imagem = pastadomus & "aj69x1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub radiobutton47_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton47.Click
        imagem = pastadomus & "aj69x2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' TextBox150 to 159 write keys equal to their picture names, aj44x through aj53x, so the key
    ''' in finaliza names the file directly.
    ''' </summary>
    Private Sub textbox150_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox150.GotFocus
        imagem = pastadomus & "aj44x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox151_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox151.GotFocus
        imagem = pastadomus & "aj45x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox152_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox152.GotFocus
        imagem = pastadomus & "aj46x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox153_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox153.GotFocus
        imagem = pastadomus & "aj47x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' aj46bx.jpg is a separate file from aj46x.jpg, which TextBox152 loads.
    ''' </summary>
    Private Sub textbox154_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox154.GotFocus
        imagem = pastadomus & "aj46bx.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox156 loads aj49x and TextBox155 below loads aj48x, so for this pair the control
    ''' numbers run opposite to the picture numbers.
    ''' </summary>
    Private Sub textbox156_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox156.GotFocus
        imagem = pastadomus & "aj49x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox155_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox155.GotFocus
        imagem = pastadomus & "aj48x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox157_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox157.GotFocus
        imagem = pastadomus & "aj51x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox158_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox158.GotFocus
        imagem = pastadomus & "aj52x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox159_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox159.GotFocus
        imagem = pastadomus & "aj53x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox354 and 355 write aj50x and aj50xa. Their control numbers sit far from TextBox150 to
    ''' 159, though the keys continue that run.
    ''' </summary>
    Private Sub textbox354_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox354.GotFocus
        imagem = pastadomus & "aj50x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox355_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox355.GotFocus
        imagem = pastadomus & "aj50xa.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' From here to TextBox174, each field shares its picture file with a field in the block that
    ''' starts at TextBox230. For example, 163 pairs with 231, 191 with 224, 162 with 250, 169 with
    ''' 252, 256 with 258, 257 with 259, and 174 with 254. Replacing one of these files changes the
    ''' picture for both fields of the pair.
    ''' </summary>
    Private Sub textbox163_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox163.GotFocus
        ' TextBox163 writes aj75xi, but its file is aj75x.jpg without the i. The i-suffix fields
        ' in this block all load the unsuffixed file names.
        imagem = pastadomus & "aj75x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox191 writes aj82xi even though its number lies outside the 161 to 175 range of the
    ''' fields beside it.
    ''' </summary>
    Private Sub textbox191_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox191.GotFocus
        imagem = pastadomus & "aj82x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox166, 165, 161, 167 and 168 all load this same file, and so do TextBox229 to 225
    ''' further down. One file therefore serves ten fields, and changing it changes all ten.
    ''' </summary>
    Private Sub textbox166_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox166.GotFocus
        ' TextBox166 writes aj77xi. It and the four fields below write aj77xi to aj81xi, five
        ' distinct keys behind one picture.
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox165_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox165.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox161 writes aj79xi, so in key order it sits between TextBox165 and 167, not where its
    ''' number would put it.
    ''' </summary>
    Private Sub textbox161_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox161.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox167_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox167.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox168_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox168.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox162 writes aj83xi and shows aj83x.jpg. Its neighbour TextBox169 writes aj84xi and
    ''' shows aj84x.jpg.
    ''' </summary>
    Private Sub textbox162_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox162.GotFocus
        imagem = pastadomus & "aj83x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox169_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox169.GotFocus
        imagem = pastadomus & "aj84x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox170, 173, 172 and 171 write aj85xi to aj88xi in that order, so after 170 their
    ''' control numbers run backwards against the keys.
    ''' </summary>
    Private Sub textbox170_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox170.GotFocus
        imagem = pastadomus & "aj85x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox173_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox173.GotFocus
        imagem = pastadomus & "aj86x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox172_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox172.GotFocus
        imagem = pastadomus & "aj87x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox171_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox171.GotFocus
        imagem = pastadomus & "aj88x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' This name differs from the aj83x picture only by its suffix. Both files must exist, because
    ''' each one is loaded by its own pair of fields.
    ''' </summary>
    Private Sub textbox256_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox256.GotFocus
        ' TextBox256 writes aj83xib, the b variant of TextBox162's aj83xi, and TextBox257 below
        ' writes aj84xib.
        imagem = pastadomus & "aj83xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox257_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox257.GotFocus
        imagem = pastadomus & "aj84xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox175 writes aj89xi and TextBox174 writes aj90xi, again with control numbers falling as
    ''' key numbers rise.
    ''' </summary>
    Private Sub textbox175_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox175.GotFocus
        imagem = pastadomus & "aj89x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox174_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox174.GotFocus
        imagem = pastadomus & "aj90x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox147 writes aj37xt and shows aj37x.jpg. TextBox146 below writes aj41x, and its picture
    ''' has that same name.
    ''' </summary>
    Private Sub textbox147_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox147.GotFocus
        imagem = pastadomus & "aj37x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox146_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox146.GotFocus
        imagem = pastadomus & "aj41x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox149 writes aj26x and TextBox148 writes aj25x, and each loads the file named for its
    ''' own key.
    ''' </summary>
    Private Sub textbox149_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox149.GotFocus
        imagem = pastadomus & "aj26x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox148_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox148.GotFocus
        imagem = pastadomus & "aj25x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' TextBox266 writes the key malebaixo and loads malebaixo.jpg, so the key and the file share
    ''' one name.
    ''' </summary>
    Private Sub textbox266_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox266.GotFocus
        imagem = pastadomus & "malebaixo.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox204 down to 200 write ajcx1, ajcx2, ajcx3, ajcx6 and ajcx7, and each loads the file
    ''' of that name.
    ''' </summary>
    Private Sub textbox204_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox204.GotFocus
        imagem = pastadomus & "ajcx1.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox203_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox203.GotFocus
        imagem = pastadomus & "ajcx2.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox202_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox202.GotFocus
        imagem = pastadomus & "ajcx3.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox201_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox201.GotFocus
        imagem = pastadomus & "ajcx6.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox200_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox200.GotFocus
        imagem = pastadomus & "ajcx7.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' This field loads roda.jpg, while TextBox260 loads fixroda.jpg. They are separate files, so
    ''' editing one leaves the other field's picture unchanged.
    ''' </summary>
    Private Sub textbox198_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox198.GotFocus
        ' TextBox198 is saved under the key base, so its picture name roda.jpg matches neither the
        ' key nor the field.
        imagem = pastadomus & "roda.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox197 to 193 write alt, supalt, supe, proi and pros and load the file named for each
    ''' key. TextBox199, out of sequence, writes prot.
    ''' </summary>
    Private Sub textbox197_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox197.GotFocus
        imagem = pastadomus & "alt.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox196_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox196.GotFocus
        imagem = pastadomus & "supalt.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox195_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox195.GotFocus
        imagem = pastadomus & "supe.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox194_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox194.GotFocus
        imagem = pastadomus & "proi.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox193_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox193.GotFocus
        imagem = pastadomus & "pros.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox199_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox199.GotFocus
        imagem = pastadomus & "prot.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox206 writes totalt and TextBox260 writes fixroda, and each loads the file named for
    ''' its key.
    ''' </summary>
    Private Sub textbox206_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox206.GotFocus
        imagem = pastadomus & "totalt.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox260_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox260.GotFocus
        imagem = pastadomus & "fixroda.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' This block repeats the picture names of the block starting at TextBox163, using a different
    ''' set of fields. Its first field, TextBox230, loads aj74x, which no field in the earlier block
    ''' uses.
    ''' </summary>
    Private Sub textbox230_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox230.GotFocus
        ' TextBox230 writes aj74x. LeftCodeBox1 to 10 further down load this same aj74x.jpg, so
        ' eleven fields share the file.
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox231 writes aj75x, the unsuffixed partner of TextBox163's aj75xi.
    ''' </summary>
    Private Sub textbox231_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox231.GotFocus
        imagem = pastadomus & "aj75x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox224 writes aj82x and TextBox191 writes aj82xi. The two keys are stored separately,
    ''' though the picture is one file.
    ''' </summary>
    Private Sub textbox224_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox224.GotFocus
        imagem = pastadomus & "aj82x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' This is the shared file described at TextBox166. These five fields show the same picture as
    ''' that group.
    ''' </summary>
    Private Sub textbox229_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox229.GotFocus
        ' TextBox229 to 225 write aj77x to aj81x in that order, the unsuffixed counterparts of the
        ' keys aj77xi to aj81xi.
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox228_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox228.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox227_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox227.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox226_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox226.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox225_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox225.GotFocus
        imagem = pastadomus & "56789.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox250 and 252 write aj83x and aj84x, while TextBox251 between them writes aj87x, so in
    ''' this block the control numbers do not follow the key numbers.
    ''' </summary>
    Private Sub textbox250_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox250.GotFocus
        imagem = pastadomus & "aj83x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox252_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox252.GotFocus
        imagem = pastadomus & "aj84x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox249 writes aj85x and TextBox248 writes aj86x, lower control number for the higher
    ''' key.
    ''' </summary>
    Private Sub textbox249_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox249.GotFocus
        imagem = pastadomus & "aj85x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox248_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox248.GotFocus
        imagem = pastadomus & "aj86x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox251_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox251.GotFocus
        imagem = pastadomus & "aj87x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox253 writes aj88x, loading the same file as TextBox171, which writes aj88xi.
    ''' </summary>
    Private Sub textbox253_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox253.GotFocus
        imagem = pastadomus & "aj88x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' This pairs with TextBox256, and the next handler pairs with TextBox257. Each pair loads the
    ''' same file as its partner.
    ''' </summary>
    Private Sub textbox258_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox258.GotFocus
        ' TextBox258 writes aj83xb and TextBox259 writes aj84xb, the unsuffixed counterparts of
        ' aj83xib and aj84xib.
        imagem = pastadomus & "aj83xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox259_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox259.GotFocus
        imagem = pastadomus & "aj84xb.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox255 writes aj89x and TextBox254 writes aj90x, loading the same files as TextBox175
    ''' and 174.
    ''' </summary>
    Private Sub textbox255_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox255.GotFocus
        imagem = pastadomus & "aj89x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox254_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox254.GotFocus
        imagem = pastadomus & "aj90x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' From TextBox261 to 265, the file names carry the same number as the field. Renumbering these
    ''' controls does not rename the files, so the literal names here must stay as they are.
    ''' </summary>
    Private Sub textbox261_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox261.GotFocus
        ' Each of these five fields writes the key, aj261x to aj265x, that matches its file name.
        imagem = pastadomus & "aj261x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox262_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox262.GotFocus
        imagem = pastadomus & "aj262x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox263_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox263.GotFocus
        imagem = pastadomus & "aj263x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox264_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox264.GotFocus
        imagem = pastadomus & "aj264x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox265_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox265.GotFocus
        imagem = pastadomus & "aj265x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' TextBox350 to 353 load literal file names. No path is built from any of the String fields
    ''' declared above, so changing those fields does not change which picture appears.
    ''' </summary>
    Private Sub textbox350_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox350.GotFocus
        ' TextBox350 to 353 write ctar, dctr, mltr and fechctr, and each key matches its file
        ' name.
        imagem = pastadomus & "ctar.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox351_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox351.GotFocus
        imagem = pastadomus & "dctr.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox352_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox352.GotFocus
        imagem = pastadomus & "mltr.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub textbox353_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox353.GotFocus
        imagem = pastadomus & "fechctr.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' LeftCodeBox1 writes vlco1. All ten LeftCodeBox fields show aj74x.jpg, TextBox230's picture,
    ''' so focusing any of them gives the same image.
    ''' </summary>
    Private Sub lco1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox1.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox2.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox3.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox4.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox5.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' Because every LeftCodeBox loads the same file, the picture shown does not tell which of the
    ''' ten boxes has focus.
    ''' </summary>
    Private Sub lco6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox6.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox7.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox8.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub lco9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox9.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' LeftCodeBox10 writes vlco10, the last of the ten keys fed by these boxes.
    ''' </summary>
    Private Sub lco10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftCodeBox10.GotFocus
        imagem = pastadomus & "aj74x.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub


    ''' <summary>
    ''' PrevCodeBox1 writes vpco1. All ten PrevCodeBox fields load aj74xp.jpg, a file separate from
    ''' the aj74x.jpg used by the LeftCodeBox fields.
    ''' </summary>
    Private Sub pco1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox1.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox2.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox3.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox4.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox5.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' As with the LeftCodeBox group, one file serves all ten boxes, so replacing aj74xp.jpg
    ''' changes the picture for every PrevCodeBox at once.
    ''' </summary>
    Private Sub pco6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox6.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox7.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox8.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    Private Sub pco9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox9.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

    ''' <summary>
    ''' PrevCodeBox10 writes vpco10. If aj74xp.jpg is absent, focusing any of the ten boxes throws
    ''' from this load.
    ''' </summary>
    Private Sub pco10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevCodeBox10.GotFocus
        imagem = pastadomus & "aj74xp.jpg"
        PictureBox1.Image = Image.FromFile(imagem)
    End Sub

End Class
