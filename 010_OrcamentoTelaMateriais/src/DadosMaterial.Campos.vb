' Validates and recalculates the price fields of a material-editing form as the user types, and
' fills its type grid and brand and type lists. TextChanged handlers on the value, expense, markup
' and first three parameter boxes call RecalculaValores. That method reads the shared tipoMat to
' choose between a per-length formula, a per-area formula with expense and markup, and a plain
' copy, then writes txtValorFinal. KeyPress handlers limit what can be typed into the numeric
' boxes. Four material property boxes are clamped to 0–100 and kept in step with their track bars
' in both directions, and the file dialog result goes to either the texture or the drawing preview
' depending on tipoFile.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports Orcamento.Global_Code
Imports Orcamento.Global_Code.Primitivas

Partial Public Class DadosMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces any text that IsNumeric rejects with 0 in the eight parameter boxes and the value,
    ''' final value, expense and markup boxes. A blank box counts as non-numeric, so it becomes 0
    ''' too.
    ''' </summary>
    Private Sub CheckCampos()
        If Not IsNumeric(txtPar1.Text) Then
            txtPar1.Text = 0
        End If

        If Not IsNumeric(txtPar2.Text) Then
            txtPar2.Text = 0
        End If

        If Not IsNumeric(txtPar3.Text) Then
            txtPar3.Text = 0
        End If

        If Not IsNumeric(txtPar4.Text) Then
            txtPar4.Text = 0
        End If

        If Not IsNumeric(txtPar5.Text) Then
            txtPar5.Text = 0
        End If

        If Not IsNumeric(txtPar6.Text) Then
            txtPar6.Text = 0
        End If

        If Not IsNumeric(txtPar7.Text) Then
            txtPar7.Text = 0
        End If

        If Not IsNumeric(txtPar8.Text) Then
            txtPar8.Text = 0
        End If

        If Not IsNumeric(txtValor.Text) Then
            txtValor.Text = 0
        End If

        If Not IsNumeric(txtValorFinal.Text) Then
            txtValorFinal.Text = 0
        End If

        If Not IsNumeric(txtDesp.Text) Then
            txtDesp.Text = 0
        End If

        If Not IsNumeric(txtMarkup.Text) Then
            txtMarkup.Text = 0
        End If

        ' The three link boxes are copied into mat1–mat3 as typed, with no numeric check.
        mat1 = txtLink1.Text
        mat2 = txtLink2.Text
        mat3 = txtLink3.Text

    End Sub

    ''' <summary>
    ''' Comparing a trimmed string to Nothing in VB is the same as comparing it to "", so blank or
    ''' whitespace-only boxes become 0 before any conversion. Setting Text raises TextChanged again
    ''' for the boxes that recalculate, which re-enters this method. The second pass finds no blanks
    ''' and computes normally. Par7 and Par8 are not touched here.
    ''' </summary>
    Private Sub RecalculaValores()

        If LTrim(RTrim(txtValor.Text)) = Nothing Then
            txtValor.Text = 0
        End If

        If LTrim(RTrim(txtDesp.Text)) = Nothing Then
            txtDesp.Text = 0
        End If

        If LTrim(RTrim(txtMarkup.Text)) = Nothing Then
            txtMarkup.Text = 0
        End If

        If LTrim(RTrim(txtPar1.Text)) = Nothing Then
            txtPar1.Text = 0
        End If

        If LTrim(RTrim(txtPar2.Text)) = Nothing Then
            txtPar2.Text = 0
        End If

        If LTrim(RTrim(txtPar3.Text)) = Nothing Then
            txtPar3.Text = 0
        End If

        If LTrim(RTrim(txtPar4.Text)) = Nothing Then
            txtPar4.Text = 0
        End If

        If LTrim(RTrim(txtPar5.Text)) = Nothing Then
            txtPar5.Text = 0
        End If

        If LTrim(RTrim(txtPar6.Text)) = Nothing Then
            txtPar6.Text = 0
        End If

        If (txtPar1.Text <> "") And (txtValor.Text <> "") Then

            ' tipoMat picks the formula. The listed codes are the only ones that get a computed
            ' price.
            Select Case tipoMat
                Case 3, 4, 5, 6, 7, 9, 11
                    ' Price per unit length, with Par1 read as millimetres: a value of 50 with
                    ' Par1 = 2000 gives 50 / 2 = 25. When Par1 is 0 the divisor falls back to 1,
                    ' so the final value equals the value. The VB And is not short-circuit, so
                    ' both operands are evaluated.
                    ml = (CSng(txtValor.Text) / If((txtPar1.Text <> Nothing) And (CDbl(txtPar1.Text) <> 0), CSng(txtPar1.Text) / 1000, 1)) + 0

                    txtValorFinal.Text = Math.Round(ml, 2)

                    ' The rounded number has been turned into text, so non-finite results are
                    ' caught by their string form and reset to 0.
                    If ((txtValorFinal.Text = "NaN") Or (txtValorFinal.Text = "Infinity")) Then
                        txtValorFinal.Text = 0
                    End If

                Case 0, 1, 2, 26, 27, 28
                    ' Area in square metres from two millimetre sides, rounded to 6 decimals: 2000
                    ' × 1000 / 1,000,000 = 2.
                    area = Math.Round(CSng(txtPar1.Text) * CSng(txtPar2.Text) / 1000000, 6)
                    ' Single division by a zero area does not throw; it yields Infinity or NaN,
                    ' which the check below resets to 0.
                    m2 = CSng(txtValor.Text) / area
                    ' Adds the expense, taken as a percentage of the whole raw value rather than
                    ' of the per-m² price, then multiplies by the markup, or by 1 when the markup
                    ' is 0. Example: value 100 and area 2 give 50; an expense of 10 adds 100 ×
                    ' 0.10 = 10; a markup of 1.5 gives (50 + 10) × 1.5 = 90.00.
                    txtValorFinal.Text = Math.Round((m2 + CalcDesp(CSng(txtDesp.Text))) * If((txtMarkup.Text <> Nothing) And (CDbl(txtMarkup.Text) <> 0), CSng(txtMarkup.Text), 1), 2) + 0

                    If ((txtValorFinal.Text = "NaN") Or (txtValorFinal.Text = "Infinity")) Then
                        txtValorFinal.Text = 0
                    End If

                Case Else
                    ' Any other material type shows the entered value unchanged as the final
                    ' value.
                    txtValorFinal.Text = txtValor.Text

            End Select

        End If

        ' Forces an immediate repaint so the new final value shows while typing continues.
        Me.Update()

    End Sub

    ''' <summary>
    ''' Value, expense, markup and Par1–Par3 recalculate on every change. Edits to Par4–Par6 do not
    ''' trigger a recalculation, although RecalculaValores fills them when blank.
    ''' </summary>
    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged
        RecalculaValores()
    End Sub
    Private Sub txtIPI_TextChanged(sender As Object, e As EventArgs) Handles txtDesp.TextChanged
        RecalculaValores()
    End Sub
    Private Sub txtFrete_TextChanged(sender As Object, e As EventArgs) Handles txtMarkup.TextChanged
        RecalculaValores()
    End Sub

    Private Sub txtPar1_TextChanged(sender As Object, e As EventArgs) Handles txtPar1.TextChanged
        RecalculaValores()
    End Sub

    Private Sub txtPar2_TextChanged(sender As Object, e As EventArgs) Handles txtPar2.TextChanged
        RecalculaValores()
    End Sub

    Private Sub txtPar3_TextChanged(sender As Object, e As EventArgs) Handles txtPar3.TextChanged
        RecalculaValores()
    End Sub

    ''' <summary>
    ''' Blank text is skipped so CDbl never sees an empty string. Out-of-range values are replaced
    ''' by the nearest limit. That assignment raises this event again, and the second pass takes the
    ''' in-range branch.
    ''' </summary>
    Private Sub TxtBritness_TextChanged(sender As Object, e As EventArgs) Handles TxtBritness.TextChanged

        If TxtBritness.Text <> Nothing Then
            If CDbl(TxtBritness.Text) > 100 Then
                TxtBritness.Text = 100
                TrackBritness.Value = TxtBritness.Text
            ElseIf CDbl(TxtBritness.Text) < 0 Then
                TxtBritness.Text = 0
                TrackBritness.Value = TxtBritness.Text
            Else
                TrackBritness.Value = TxtBritness.Text
            End If
        End If


    End Sub
    ''' <summary>
    ''' Same clamp-and-mirror pattern as brightness, for gloss.
    ''' </summary>
    Private Sub TxtGlossness_TextChanged(sender As Object, e As EventArgs) Handles TxtGlossness.TextChanged
        If TxtGlossness.Text <> Nothing Then
            If CDbl(TxtGlossness.Text) > 100 Then
                TxtGlossness.Text = 100
                TrackGlossness.Value = TxtGlossness.Text
            ElseIf CDbl(TxtGlossness.Text) < 0 Then
                TxtGlossness.Text = 0
                TrackGlossness.Value = TxtGlossness.Text
            Else
                TrackGlossness.Value = TxtGlossness.Text
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same clamp-and-mirror pattern, for reflection.
    ''' </summary>
    Private Sub TxtReflection_TextChanged(sender As Object, e As EventArgs) Handles TxtReflection.TextChanged
        If TxtReflection.Text <> Nothing Then
            If CDbl(TxtReflection.Text) > 100 Then
                TxtReflection.Text = 100
                TrackReflection.Value = TxtReflection.Text
            ElseIf CDbl(TxtReflection.Text) < 0 Then
                TxtReflection.Text = 0
                TrackReflection.Value = TxtReflection.Text
            Else
                TrackReflection.Value = TxtReflection.Text
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same clamp-and-mirror pattern, for transparency.
    ''' </summary>
    Private Sub TxtTransparecy_TextChanged(sender As Object, e As EventArgs) Handles TxtTransparecy.TextChanged
        If TxtTransparecy.Text <> Nothing Then
            If CDbl(TxtTransparecy.Text) > 100 Then
                TxtTransparecy.Text = 100
                TrackTransparecy.Value = TxtTransparecy.Text
            ElseIf CDbl(TxtTransparecy.Text) < 0 Then
                TxtTransparecy.Text = 0
                TrackTransparecy.Value = TxtTransparecy.Text
            Else
                TrackTransparecy.Value = TxtTransparecy.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Warns, then keeps the first 30 characters: pasting 35 characters leaves 30. The truncating
    ''' assignment fires this handler again, but the length is then 30, so the warning is not
    ''' repeated.
    ''' </summary>
    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If txtCodigo.Text.Length > 30 Then
            MsgBox("Máximo de caracteres permitido = 30! Campo = Código", MsgBoxStyle.Exclamation)
            txtCodigo.Text = txtCodigo.Text.Substring(0, 30)
        End If
    End Sub

    ''' <summary>
    ''' Same 30-character limit for the external code box.
    ''' </summary>
    Private Sub TxtCodFornecedor_TextChanged(sender As Object, e As EventArgs) Handles TxtCodFornecedor.TextChanged
        If TxtCodFornecedor.Text.Length > 30 Then
            MsgBox("Máximo de caracteres permitido = 30! Campo = Código Externo", MsgBoxStyle.Exclamation)
            TxtCodFornecedor.Text = TxtCodFornecedor.Text.Substring(0, 30)
        End If

    End Sub

    ''' <summary>
    ''' Marks any key other than a digit, backspace or "." as handled, so it never reaches the box.
    ''' A comma is rejected, so the dot is the only decimal mark that can be typed. Char.IsNumber
    ''' also accepts other Unicode numeric characters.
    ''' </summary>
    Private Sub txtValor_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same decimal key filter for the expense box.
    ''' </summary>
    Private Sub txtIPI_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesp.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFrete_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMarkup.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtParam1_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar1.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtparam2_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar2.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtParam3_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar3.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtParam4_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar4.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtParam5_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar5.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtParam6_TextKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPar6.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The texture width, height and rotation boxes share the decimal key filter.
    ''' </summary>
    Private Sub txtLarguraTex_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles txtLarguraTex.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtAlturaTex_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles txtAlturaTex.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtRotaTex_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles txtRotaTex.KeyPress
        'allow only numbers, "." and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) And (CStr(e.KeyChar) <> ".") Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Digits and backspace only, with no ".", so the 0–100 property boxes take whole numbers.
    ''' </summary>
    Private Sub txtMatBritness_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles TxtBritness.KeyPress
        'allow only numbers and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtGlossness_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles TxtGlossness.KeyPress
        'allow only numbers and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtReflection_MaskInputRejected(sender As Object, e As KeyPressEventArgs) Handles TxtReflection.KeyPress

        'allow only numbers and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) Then
            e.Handled = True
        End If

    End Sub
    Private Sub TxtTransparecy_MaskInputRejected(ByVal sender As Object, e As KeyPressEventArgs) Handles TxtTransparecy.KeyPress

        'allow only numbers and backspace
        If (Not Char.IsNumber(e.KeyChar)) And (CStr(e.KeyChar) <> vbBack) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns valor percent of the current raw value: a value of 200 with valor = 5 gives 10.
    ''' </summary>
    Private Function CalcDesp(ByVal valor As Double) As Double

        Return CDbl(txtValor.Text) * (valor / 100)

    End Function

    ''' <summary>
    ''' Same percentage-of-value formula as CalcDesp.
    ''' </summary>
    Private Function CalcFrete(ByVal valor As Double) As Double

        Return CDbl(txtValor.Text) * (valor / 100)

    End Function

    ''' <summary>
    ''' tipoFile decides where the chosen file goes: 0 loads it as the texture image, any other
    ''' value sends it to the drawing preview through ThumbnailReader. The label drops the dirTex
    ''' prefix, so a file directly under that folder shows only its name.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If tipoFile = 0 Then
            imgLoc = OpenFileDialog1.FileName
            ' Image.FromFile keeps the source file open until the image is disposed, so the
            ' previous texture is released before it is replaced.
            If PicTex.Image IsNot Nothing Then PicTex.Image.Dispose()
            PicTex.Image = Image.FromFile(imgLoc)
            LbDiret.Text = imgLoc.Replace(dirTex, "")
            btnRemoveImage.Visible = True
        Else
            dwgloc = OpenFileDialog1.FileName
            Picdwg.Image = ThumbnailReader.GetBitmap(dwgloc)
            LbDiretDwg.Text = dwgloc.Replace(dirTex, "")
            btnRemoveDwg.Visible = True
        End If


    End Sub


    ''' <summary>
    ''' The dialog opens on the button's current colour, and the button's BackColor is where the
    ''' chosen colour is kept. Cancelling leaves it unchanged.
    ''' </summary>
    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
        ColorDialog1.Color = btnColor.BackColor

        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            btnColor.BackColor = ColorDialog1.Color
        End If

    End Sub

    ''' <summary>
    ''' Writing the track value into the text box runs that box's TextChanged clamp, which sets the
    ''' track value back to the same number.
    ''' </summary>
    Private Sub TrackBritness_Scroll(sender As Object, e As EventArgs) Handles TrackBritness.Scroll
        TxtBritness.Text = TrackBritness.Value
    End Sub

    Private Sub TrackGlossness_Scroll(sender As Object, e As EventArgs) Handles TrackGlossness.Scroll
        TxtGlossness.Text = TrackGlossness.Value
    End Sub

    Private Sub TrackReflection_Scroll(sender As Object, e As EventArgs) Handles TrackReflection.Scroll
        TxtReflection.Text = TrackReflection.Value
    End Sub

    Private Sub TrackTransparecy_Scroll(sender As Object, e As EventArgs) Handles TrackTransparecy.Scroll
        TxtTransparecy.Text = TrackTransparecy.Value
    End Sub

    ''' <summary>
    ''' The bump track bar has no matching TextChanged handler here, so the link goes only from the
    ''' bar to the box.
    ''' </summary>
    Private Sub TrackBump_Scroll(sender As Object, e As EventArgs) Handles TrackBump.Scroll
        TxtBump.Text = TrackBump.Value
    End Sub
    ''' <summary>
    ''' Rebuilds the type grid from the "categorias" table. Column 3 gives both the display name and
    ''' the image base name, and column 0 is stored in the third grid column. Each row gets the
    ''' first image found under xres\tiposmat, trying jpg, jpeg, png and bmp in lower then upper
    ''' case, or the built-in resource image when none exists.
    ''' </summary>
    Public Sub PreencherListaTipo()

        DtvTipo.Rows.Clear()

        For Each row As DataRow In CategoriasDS().Tables("categorias").Rows

            Dim imageObject As Image = My.Resources.especial
            Dim nomeArq As String = LTrim(RTrim(row(3).ToString))

            If File.Exists(xres & "\tiposmat\" & nomeArq & ".jpg") Then
                ' Backslashes are swapped for forward slashes before loading; Windows accepts
                ' either separator.
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".jpg", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".JPG") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".JPG", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".jpeg") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".jpeg", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".JPEG") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".JPEG", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".png") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".png", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".PNG") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".PNG", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".bmp") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".bmp", "\", "/"))
            ElseIf File.Exists(xres & "\tiposmat\" & nomeArq & ".BMP") Then
                imageObject = Image.FromFile(Replace(xres & "\tiposmat\" & nomeArq & ".BMP", "\", "/"))

            End If

            DtvTipo.Rows.Add(imageObject, nomeArq, row(0).ToString)

        Next

        ' flagSelect is set before the row is selected in code below.
        flagSelect = True

        ' Selects the first row whose name column equals tipoMat and calls the selection handler
        ' directly, so that handler's work runs without a click. If nothing matches, the loop ends
        ' and the grid's default selection stays.
        For cont As Integer = 0 To DtvTipo.Rows.Count - 1
            If DtvTipo.Item(1, cont).Value = tipoMat Then
                DtvTipo.CurrentCell = DtvTipo.Item(2, cont)
                DtvTipo_SelectionChanged(DtvTipo, EventArgs.Empty)
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Wraps each dot-separated part in square brackets and doubles any "]" inside it, so
    ''' "dbo.marcas" becomes "[dbo].[marcas]" and "a]b" becomes "[a]]b]". Null or empty input is
    ''' returned unchanged.
    ''' </summary>
    Private Function NomeTabelaSeguro(ByVal nometabela As String) As String
        If String.IsNullOrEmpty(nometabela) Then Return nometabela
        Return String.Join(".", nometabela.Split("."c).Select(Function(parte) "[" & parte.Replace("]", "]]") & "]"))
    End Function

    ''' <summary>
    ''' Loads every row of the named table through the shared conexão. SqlDataAdapter.Fill opens a
    ''' closed connection itself and closes it again afterwards. The list starts with the "SEM
    ''' MARCA" entry, then one "column0-column1" item per row, and ends with that first entry
    ''' selected.
    ''' </summary>
    Public Sub PreencherMarcas(ByVal nometabela As String, cb As ComboBox)
        Dim proc As String
        Dim mat As DataRow

        cb.Items.Clear()

        proc = "SELECT * FROM " & NomeTabelaSeguro(nometabela) & ""

        Dim sqlcmd As New SqlClient.SqlCommand(proc, conexão)
        Dim sqlDR As New SqlClient.SqlDataAdapter(sqlcmd)
        Dim ds As New DataSet

        ' The DataSet table is named with the raw, unbracketed name, which is what the Tables
        ' lookup below uses.
        sqlDR.Fill(ds, nometabela)

        cb.Items.Add("SEM MARCA")

        For Each mat In ds.Tables(nometabela).Rows

            cb.Items.Add(Trim(mat(0).ToString) & "-" & Trim(mat(1).ToString))

            ' DoEvents processes pending window messages after each item, so other handlers on
            ' this form can run while the list is still filling.
            Application.DoEvents()

        Next

        cb.SelectedItem = "SEM MARCA"


    End Sub

    ''' <summary>
    ''' Same loading pattern as PreencherMarcas, but the placeholder is "SEM FILTRO" and each item
    ''' is "column3-column0", in that order.
    ''' </summary>
    Public Sub PreencherTipos(ByVal nometabela As String, cb As ComboBox)
        Dim proc As String
        Dim mat As DataRow

        cb.Items.Clear()

        proc = "SELECT * FROM " & NomeTabelaSeguro(nometabela) & ""

        Dim sqlcmd As New SqlClient.SqlCommand(proc, conexão)
        Dim sqlDR As New SqlClient.SqlDataAdapter(sqlcmd)
        Dim ds As New DataSet

        sqlDR.Fill(ds, nometabela)

        cb.Items.Add("SEM FILTRO")

        For Each mat In ds.Tables(nometabela).Rows

            cb.Items.Add(Trim(mat(3).ToString) & "-" & Trim(mat(0).ToString))

            Application.DoEvents()

        Next

        cb.SelectedItem = "SEM FILTRO"


    End Sub
End Class
