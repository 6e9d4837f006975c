Partial Public Class DadosMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call creates its own balloon ToolTip, so each control keeps its own title.
    ''' </summary>
    Private Sub CreateToolTip(ctrl As Control, titulo As String, texto As String)
        Dim ttTool As ToolTip = New ToolTip()
        ttTool.ToolTipTitle = titulo
        ttTool.IsBalloon = True
        ttTool.ShowAlways = True
        ' The balloon stays up for 8 seconds (AutoPopDelay is in milliseconds), and it appears
        ' after half a second, or reappears after half a second when the pointer moves to another
        ' control.
        ttTool.AutoPopDelay = 8000
        ttTool.InitialDelay = 500
        ttTool.ReshowDelay = 500
        ttTool.SetToolTip(ctrl, texto)
    End Sub

    ''' <summary>
    ''' Selects the CbMarca item "id-name" whose id is iMarca; with no such brand the selection
    ''' PreencherMarcas made ("SEM MARCA") stays.
    ''' </summary>
    Private Sub SelectCombo()
        For Each item As Object In CbMarca.Items
            ' An item "12-ACME" splits into {"12", "ACME"} and matches iMarca = 12. "5-Foo-Bar"
            ' still matches id 5. Items with no dash or with a non-numeric prefix, such as "SEM
            ' MARCA", are skipped. AndAlso keeps CInt from running on text that IsNumeric
            ' rejected.
            Dim partes As String() = item.ToString.Split("-"c)
            If partes.Count > 1 AndAlso IsNumeric(partes(0)) AndAlso CInt(partes(0)) = iMarca Then
                CbMarca.SelectedItem = item
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The type grid's row (column 1 = type id) sets tipoMat, names the parameters for that kind of
    ''' material and shows its detail control on the "Ajustes/Detalhamento" page. A detail control
    ''' is created once, filled from the letter fields (A, B, ...) the caller passed, and read back
    ''' by CheckTipoMat. While the grid is being filled (flagSelect False) nothing changes.
    ''' </summary>
    Private Sub DtvTipo_SelectionChanged(sender As Object, e As EventArgs) Handles DtvTipo.SelectionChanged
        ' CurrentRow is Nothing when the grid has no rows, so there is no type id to read.
        If Not flagSelect OrElse DtvTipo.CurrentRow Is Nothing Then Exit Sub
        ' Column 1 of the current row holds the type id. It is converted implicitly to tipoMat,
        ' which the later Select Case statements and CheckTipoMat depend on.
        tipoMat = DtvTipo(1, DtvTipo.CurrentRow.Index).Value

        ' Sheet types take area labels and bar types take metre labels; all others take unit
        ' labels. Type 8 has a detail control but falls to the unit labels, while 5, 6, 7 and 9
        ' have detail controls and take the metre labels.
        Select Case tipoMat
            Case 0, 1, 2, 26, 27, 28
                NomearParametros("Base", "Altura", "Espessura", "R$/m²", "Por m²", "Por chapa inteira")
            Case 3, 4, 5, 6, 7, 9, 11
                NomearParametros("Comprimento", "Largura", "Espessura", "R$/m", "Por metro", "Por barra inteira")
            Case Else
                NomearParametros("Largura", "Altura", "Profundidade", "R$/un", "Por unidade", "Por conjunto")
        End Select

        ' ct stays Nothing for any type without a detail control, so the page is only emptied.
        Dim ct As UserControl = Nothing
        Select Case tipoMat
            Case 5, 6
                ' Each detail control is built once and cached in its field. The letter values are
                ' loaded only at creation, so later selections of the same type reuse the control
                ' and keep whatever the user typed in it.
                If IsNothing(ctPerfilMold) Then
                    ctPerfilMold = New PerfisMolduras
                    ctPerfilMold.TextBox1.Text = aa : ctPerfilMold.TextBox2.Text = bb
                End If
                ct = ctPerfilMold
            Case 7
                If IsNothing(ctTrilhos) Then
                    ctTrilhos = New PerfisTrilhos
                    ctTrilhos.TextBox1.Text = aa : ctTrilhos.TextBox2.Text = bb
                End If
                ct = ctTrilhos
            Case 8
                If IsNothing(ctPuxadorBarr) Then
                    ctPuxadorBarr = New PuxadoresEmBarras
                    ctPuxadorBarr.TextBox1.Text = aa : ctPuxadorBarr.TextBox2.Text = bb
                    ' Val("") is 0, so an empty letter field leaves the box unchecked; only a
                    ' value of 1 checks it.
                    ctPuxadorBarr.CheckSubstituir.Checked = (Val(cc) = 1) : ctPuxadorBarr.ChekTerminal.Checked = (Val(dd) = 1)
                    ctPuxadorBarr.txtDescTerm.Text = ee
                End If
                ct = ctPuxadorBarr
            Case 9
                If IsNothing(ctPuxadorCom) Then
                    ctPuxadorCom = New PuxadoresComuns
                    ctPuxadorCom.TextBox1.Text = aa : ctPuxadorCom.TextBox2.Text = bb : ctPuxadorCom.TextBox3.Text = cc
                    ctPuxadorCom.CheckDuplicar.Checked = (Val(dd) = 1)
                End If
                ct = ctPuxadorCom
            Case 16
                If IsNothing(ctDobradicas) Then
                    ctDobradicas = New Dobradicas
                    ctDobradicas.txtA.Text = aa : ctDobradicas.txtB.Text = bb : ctDobradicas.txtC.Text = cc
                    ctDobradicas.txtD.Text = dd : ctDobradicas.txtE.Text = ee
                    ' RadioButton1 is set to the opposite of RadioButton2, so exactly one of the
                    ' pair is checked.
                    ctDobradicas.RadioButton2.Checked = (Val(ff) = 1) : ctDobradicas.RadioButton1.Checked = Not ctDobradicas.RadioButton2.Checked
                    ctDobradicas.txtG.Text = gg : ctDobradicas.txtH.Text = hh : ctDobradicas.txtI.Text = ii
                    ctDobradicas.txtJ.Text = jj : ctDobradicas.txtK.Text = kk : ctDobradicas.txtL.Text = ll
                End If
                ct = ctDobradicas
            Case 17
                If IsNothing(ctCorredicas) Then
                    ctCorredicas = New Corredicas
                    ' There are 20 letters, A to T. n maps to the control name by Chr(65 + n): 0
                    ' gives "txtA" and 19 gives "txtT". Index 13 (N) is a checkbox, not a text
                    ' box. Every other name must exist in the control, because taking (0) of an
                    ' empty Find result throws.
                    Dim letras As String() = {aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt}
                    For n As Integer = 0 To letras.Length - 1
                        If n = 13 Then
                            ctCorredicas.ChkCentralizar.Checked = (Val(letras(n)) = 1)
                        Else
                            ctCorredicas.Controls.Find("txt" & Chr(65 + n), True)(0).Text = letras(n)
                        End If
                    Next
                End If
                ct = ctCorredicas
            Case 18
                If IsNothing(ctParafusos) Then
                    ctParafusos = New ParafusosCavilhas
                    ctParafusos.txtA.Text = aa : ctParafusos.txtB.Text = bb : ctParafusos.txtC.Text = cc
                    ctParafusos.txtD.Text = dd : ctParafusos.txtE.Text = ee
                End If
                ct = ctParafusos
            Case 19
                If IsNothing(ctDispositivos) Then
                    ctDispositivos = New DispositivosMontagem
                    ' There are 13 letters, A to M, each going to txtA…txtM by the same Chr(65 +
                    ' n) rule. Every one of these names must exist in the control.
                    Dim letras As String() = {aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm}
                    For n As Integer = 0 To letras.Length - 1
                        ctDispositivos.Controls.Find("txt" & Chr(65 + n), True)(0).Text = letras(n)
                    Next
                End If
                ct = ctDispositivos
        End Select

        ' Controls.Clear detaches the previous detail control without disposing it, so the cached
        ' instance can be added back when its type is chosen again.
        TabPage4.Controls.Clear()
        If Not IsNothing(ct) Then
            ct.Location = New Point(3, 3)
            TabPage4.Controls.Add(ct)
        End If
    End Sub

    Private Sub NomearParametros(par1 As String, par2 As String, par3 As String, unidade As String, individual As String, total As String)
        LbPar1.Text = par1
        LbPar2.Text = par2
        LbPar3.Text = par3
        ' Labels 4 to 8 read the same for every type; only the first three labels and the unit
        ' texts vary.
        LbPar4.Text = "Base mínima"
        LbPar5.Text = "Altura mínima"
        LbPar6.Text = "Aumento"
        LbPar7.Text = "Personalizado"
        LbPar8.Text = "Cód. barras"
        lblUnidade.Text = unidade
        RdUnidIndividual.Text = individual
        RdUnidTotal.Text = total
    End Sub

    Private Sub PicTex_Click(sender As Object, e As EventArgs) Handles PicTex.Click
        ' OpenFileDialog1_FileOk reads tipoFile: 0 is the texture image.
        tipoFile = 0
        OpenFileDialog1.Filter = "(Image Files)|*.jpg;*.jpeg;*.png;*.bmp;*.gif|Jpg, | *.jpg|Png, | *.png|Bmp, | *.bmp|Gif, | *.gif"
        ' The return value of ShowDialog is not read. The chosen file is handled in
        ' OpenFileDialog1_FileOk, which runs only when the user confirms a file.
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub Picdwg_Click(sender As Object, e As EventArgs) Handles Picdwg.Click
        ' In OpenFileDialog1_FileOk, tipoFile 1 stands for the DWG model.
        tipoFile = 1
        OpenFileDialog1.Filter = "(DWG Files)|*.dwg"
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub btnRemoveImage_Click(sender As Object, e As EventArgs) Handles btnRemoveImage.Click
        If MsgBox("Remover a imagem associada ao material?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
            ' Clearing imgLoc removes the stored image path, and clearing the label and picture
            ' keeps the screen in step with it.
            imgLoc = ""
            LbDiret.Text = ""
            PicTex.Image = Nothing
            btnRemoveImage.Visible = False
        End If
    End Sub

    Private Sub btnRemoveDwg_Click(sender As Object, e As EventArgs) Handles btnRemoveDwg.Click
        If MsgBox("Remover o modelo DWG associado ao material?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then
            dwgloc = ""
            LbDiretDwg.Text = ""
            Picdwg.Image = Nothing
            btnRemoveDwg.Visible = False
        End If
    End Sub

    Private Sub CheckColor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckColor.CheckedChanged
        ' The colour button is shown only while CheckColor is checked.
        btnColor.Visible = CheckColor.Checked
    End Sub

End Class
