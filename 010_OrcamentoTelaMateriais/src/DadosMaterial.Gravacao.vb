' Writes the material shown in this form to the Materiais table, either updating the row whose
' Codigo matches txtCodigo (Editando) or inserting a new row under that code (Duplicando). Both
' paths call RecalculaValores and read the type from column 1 of DtvTipo's current row and the
' brand number from the CbMarca text. They then call CheckTipoMat, which copies the type-specific
' sub-control into the shared letter fields that the commands bind as @A..@Z. Decimal text has
' commas turned into points before it is sent. On success each path sets DialogResult to OK and
' closes the form.
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.SqlClient

Partial Public Class DadosMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every value passes through as a String, and Nothing becomes "" so no parameter is null.
    ''' AddWithValue therefore infers a text type, and the server must convert numeric text to each
    ''' column's type. Non-string arguments, such as the shared letter fields, are converted to text
    ''' at the call.
    ''' </summary>
    Private Shared Sub AdicionaParametro(cmd As SqlCommand, nome As String, valor As String)
        cmd.Parameters.AddWithValue(nome, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Updates the existing Materiais row whose Codigo equals txtCodigo.Text with everything on the
    ''' form. The code itself is not validated here, and the affected-row count is not checked, so a
    ''' code with no matching row still ends with DialogResult OK.
    ''' </summary>
    Private Sub Editando()

        ' Runs before any text box is read, so whatever it updates on the form is included in the
        ' update below.
        RecalculaValores()

        Dim iVeio As Integer = 0

        ' iVeio is written inline as '1' or '0'.
        If chkVeio.Checked Then
            iVeio = 1
        Else
            iVeio = 0
        End If

        ' tipoMat and iMarca are refreshed only when the grid has a current row. Otherwise both
        ' keep the values they held before, and CheckTipoMat below branches on that older tipoMat.
        If Not IsNothing(DtvTipo.CurrentRow) Then
            Dim i As Integer = DtvTipo.CurrentRow.Index
            If i > -1 Then
                ' The value in column 1 of the selected row becomes tipoMat, the key CheckTipoMat
                ' switches on.
                tipoMat = DtvTipo(1, i).Value
            End If

            'ListaMarca da tabela selecionada
            Dim namesplit As String()
            ' Requires an item to be selected in CbMarca. The brand is the text before the first
            ' hyphen: "12-Nome" splits into {"12","Nome"} and gives 12, while an item with no
            ' hyphen gives 0.
            namesplit = CbMarca.SelectedItem.ToString.Split("-")
            iMarca = If(namesplit.Count > 1, namesplit(0), 0)

        End If

        ' CheckTipoMat must run before the command is built, because @A..@Z are bound from the
        ' fields it fills for the current tipoMat.
        CheckCampos()
        CheckTipoMat()

        Try

            ' Closing first makes Open valid whether or not an earlier call left the shared
            ' connection open; Close on an already closed connection does nothing.
            conexão.Close()
            conexão.Open()
            Dim CmdString1 As String

            ' Only some columns are parameters. Marca, Tipo, ModCalc, Veio, UseColor, MatColor,
            ' the four track-bar values and MatMap are concatenated as quoted text. MatBumpWidth
            ' and MatBumpHeight are fixed at '0', and FiltroTabela is fixed at a single space.
            ' MatColor is the ARGB integer, so opaque white is written as '-1'.
            CmdString1 =
                "UPDATE Materiais " &
                "SET [Descricao] = @Descricao" &
                    ", [Fornecedor] = @Fornecedor" &
                    ", [Marca] = '" & iMarca & "'" &
                    ", [Tipo] = '" & tipoMat & "'" &
                    ", [Preco] = @Preco" &
                    ", [Desp] = @Desp" &
                    ", [Markup] = @Markup" &
                    ", [Valorfinal] = @Valorfinal" &
                    ",  [ModCalc] = '" & If(RdUnidTotal.Checked, 1, 0) & "'" &
                    ", [Base] = @Base" &
                    ", [Altura] = @Altura" &
                    ", [Espessura] = @Espessura" &
                    ", [Aumento] = @Aumento" &
                    ", [Img] = @Img" &
                    ", [Veio] = '" & iVeio & "'" &
                    ", [CodigoExt] = @CodigoExt" &
                    ", [FiltroTabela] = ' '" &
                    ", [BaseMin] = @BaseMin" &
                    ", [AlturaMin] = @AlturaMin" &
                    ", [UseColor] = '" & If(CheckColor.Checked, 1, 0) & "'" &
                    ", [MatColor] = '" & btnColor.BackColor.ToArgb() & "'" &
                    ", [MatWidth] = @MatWidth" &
                    ", [MatHeight] = @MatHeight" &
                    ", [MatRot] = @MatRot" &
                    ", [MatBritness] = '" & TrackBritness.Value & "'" &
                    ", [MatBrilho] = '" & TrackGlossness.Value & "'" &
                    ", [MatReflection] = '" & TrackReflection.Value & "'" &
                    ", [MatTransp] = '" & TrackTransparecy.Value & "'" &
                    ", [MatMap] = '" & If(CheckBump.Checked, 1, 0) & "'" &
                    ", [MatBumpImg] = @MatBumpImg" &
                    ", [MatBumpWidth] = '" & 0 & "'" &
                    ", [MatBumpHeight] = '" & 0 & "'" &
                    ", [Dwg] = @Dwg" &
                    ", [Custom] = @Custom" &
                    ", [BarCode] = @BarCode" &
                    ", [A] = @A" &
                    ", [B] = @B" &
                    ", [C] = @C" &
                    ", [D] = @D" &
                    ", [E] = @E" &
                    ", [F] = @F" &
                    ", [G] = @G" &
                    ", [H] = @H" &
                    ", [I] = @I" &
                    ", [J] = @J" &
                    ", [K] = @K" &
                    ", [L] = @L" &
                    ", [M] = @M" &
                    ", [N] = @N" &
                    ", [O] = @O" &
                    ", [P] = @P" &
                    ", [Q] = @Q" &
                    ", [R] = @R" &
                    ", [S] = @S" &
                    ", [T] = @T" &
                    ", [U] = @U" &
                    ", [V] = @V" &
                    ", [W] = @W" &
                    ", [X] = @X" &
                    ", [Y] = @Y" &
                    ", [Z] = @Z" &
                    ", [mat1] = @mat1" &
                    ", [mat2] = @mat2" &
                    ", [mat3] = @mat3 " &
                    " WHERE [Codigo] = @Codigo"

            Dim cmd1 As New SqlClient.SqlCommand(CmdString1, conexão)

            ' Decimal text has commas replaced with points, so "12,50" is sent as "12.50". Text
            ' boxes map to columns by position, not name: txtPar6 feeds Aumento, txtPar7 feeds
            ' Custom and txtPar8 feeds BarCode, the same pairing Duplicando uses.
            AdicionaParametro(cmd1, "@Descricao", txtDescricao.Text)
            AdicionaParametro(cmd1, "@Fornecedor", CbFornecedor.Text)
            AdicionaParametro(cmd1, "@Preco", Replace(txtValor.Text, ",", "."))
            AdicionaParametro(cmd1, "@Desp", Replace(txtDesp.Text, ",", "."))
            AdicionaParametro(cmd1, "@Markup", Replace(txtMarkup.Text, ",", "."))
            AdicionaParametro(cmd1, "@Valorfinal", Replace(txtValorFinal.Text, ",", "."))
            AdicionaParametro(cmd1, "@Base", txtPar1.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@Altura", txtPar2.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@Espessura", txtPar3.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@Aumento", txtPar6.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@Img", LbDiret.Text)
            AdicionaParametro(cmd1, "@CodigoExt", TxtCodFornecedor.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@BaseMin", txtPar4.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@AlturaMin", txtPar5.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@MatWidth", txtLarguraTex.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@MatHeight", txtAlturaTex.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@MatRot", txtRotaTex.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@MatBumpImg", bumploc)
            AdicionaParametro(cmd1, "@Dwg", LbDiretDwg.Text)
            AdicionaParametro(cmd1, "@Custom", txtPar7.Text.Replace(",", "."))
            AdicionaParametro(cmd1, "@BarCode", txtPar8.Text.Replace(",", "."))
            ' @A..@Z carry the letter fields as CheckTipoMat left them. Letters it did not assign
            ' for the current type keep their earlier values, and CheckTipoMat never assigns
            ' uu..zz or mat1..mat3.
            AdicionaParametro(cmd1, "@A", aa)
            AdicionaParametro(cmd1, "@B", bb)
            AdicionaParametro(cmd1, "@C", cc)
            AdicionaParametro(cmd1, "@D", dd)
            AdicionaParametro(cmd1, "@E", ee)
            AdicionaParametro(cmd1, "@F", ff)
            AdicionaParametro(cmd1, "@G", gg)
            AdicionaParametro(cmd1, "@H", hh)
            AdicionaParametro(cmd1, "@I", ii)
            AdicionaParametro(cmd1, "@J", jj)
            AdicionaParametro(cmd1, "@K", kk)
            AdicionaParametro(cmd1, "@L", ll)
            AdicionaParametro(cmd1, "@M", mm)
            AdicionaParametro(cmd1, "@N", nn)
            AdicionaParametro(cmd1, "@O", oo)
            AdicionaParametro(cmd1, "@P", pp)
            AdicionaParametro(cmd1, "@Q", qq)
            AdicionaParametro(cmd1, "@R", rr)
            AdicionaParametro(cmd1, "@S", ss)
            AdicionaParametro(cmd1, "@T", tt)
            AdicionaParametro(cmd1, "@U", uu)
            AdicionaParametro(cmd1, "@V", vv)
            AdicionaParametro(cmd1, "@W", ww)
            AdicionaParametro(cmd1, "@X", xx)
            AdicionaParametro(cmd1, "@Y", yy)
            AdicionaParametro(cmd1, "@Z", zz)
            AdicionaParametro(cmd1, "@mat1", mat1)
            AdicionaParametro(cmd1, "@mat2", mat2)
            AdicionaParametro(cmd1, "@mat3", mat3)
            ' Codigo is the key of the WHERE clause, so changing txtCodigo before saving targets a
            ' different row rather than renaming this one.
            AdicionaParametro(cmd1, "@Codigo", txtCodigo.Text)

            ' The number of affected rows returned here is ignored.
            cmd1.ExecuteNonQuery()

            conexão.Close()

            ' Setting OK before closing lets a caller using ShowDialog tell a saved material from
            ' a cancelled one. On an exception neither line runs and the form stays open.
            DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught. Any other type, including a SqlException
            ' from ExecuteNonQuery, propagates to the caller before this Close runs.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the form as a new row under txtCodigo. Unlike Editando, most numbers are written
    ''' inline (decimals as text with a point), and only text fields are parameters.
    ''' </summary>
    Private Sub Duplicando()

        ' Runs before any field is read, as in Editando.
        RecalculaValores()

        ' tipoMat is read here before validation so that tipo, captured just below, holds the
        ' selected type for the inline Tipo value.
        If Not IsNothing(DtvTipo.CurrentRow) Then
            Dim i As Integer = DtvTipo.CurrentRow.Index
            If i > -1 Then
                tipoMat = DtvTipo(1, i).Value
            End If
        End If

        ' Verifica se o código já existe.

        Dim cod As String = txtCodigo.Text
        Dim nome As String = txtDescricao.Text
        Dim tipo As String = tipoMat

        'ListaMarca da tabela selecionada
        Dim listaMarca As Integer = 0

        ' The checks run in a fixed order: an empty code stops before GetMatExists is called, and
        ' a duplicate is reported before the space check. Any failure exits with no database write
        ' and no DialogResult, leaving the form open.
        If cod = "" Then
            MsgBox(
                "Não é possível salvar um material com o código vazio. Insira um código!",
                vbExclamation
            )
            Exit Sub
        ElseIf GetMatExists(cod) = True Then
            MsgBox(
                "Um material com o código = '" & cod & "' já existe! Não é possível usar códigos repetidos.",
                vbExclamation
            )
            Exit Sub
        ElseIf cod.Contains(" ") = True Then
            MsgBox(
                "Não utilize espaços no código!",
                vbExclamation
            )
            Exit Sub
        End If

        Dim namesplit As String()
        ' Uses the same hyphen parsing as Editando, but the result goes into an Integer, so the
        ' prefix must convert to a number: "12-Nome" gives 12. Unlike Editando, this runs even
        ' when the grid has no current row.
        namesplit = CbMarca.SelectedItem.ToString.Split("-")
        listaMarca = If(namesplit.Count > 1, namesplit(0), 0)

        Dim fornecedor As String = CbFornecedor.Text
        ' These decimals are inlined into the VALUES list as quoted text, so a price typed as 3,5
        ' reaches SQL as '3.5'.
        Dim preco As String = Replace(txtValor.Text, ",", ".")
        Dim markup As String = Replace(txtMarkup.Text, ",", ".")
        Dim desp As String = Replace(txtDesp.Text, ",", ".")

        Dim valorFinal As String = Replace(txtValorFinal.Text, ",", ".")
        'B1

        Dim par1 As String = Replace(txtPar1.Text, ",", ".")
        'B2
        Dim par2 As String = Replace(txtPar2.Text, ",", ".")
        'B3
        Dim par3 As String = Replace(txtPar3.Text, ",", ".")
        'BMin
        Dim par4 As String = Replace(txtPar4.Text, ",", ".")
        'H min
        Dim par5 As String = Replace(txtPar5.Text, ",", ".")

        Dim Veio As Integer = If(chkVeio.Checked, 1, 0)

        Dim CodExt As String = TxtCodFornecedor.Text

        Dim ModCalc As Integer = If(RdUnidTotal.Checked, 1, 0)
        ' VB compares "" as equal to Nothing, so an empty box yields "0". This value fills the
        ' Aumento column, while txtPar7 (Filtro) fills Custom through @Custom.
        Dim Custom As String = If(txtPar6.Text <> Nothing, Replace(txtPar6.Text, ",", "."), 0)
        Dim Filtro As String = txtPar7.Text
        Dim BarCode As String = txtPar8.Text
        ' Empty image and drawing paths become a single space rather than "".
        Dim Imagem As String = If(LbDiret.Text <> Nothing, LbDiret.Text, " ")
        Dim Dwg As String = If(LbDiretDwg.Text <> Nothing, LbDiretDwg.Text, " ")

        Dim useColor As Integer = If(CheckColor.Checked, 1, 0)
        Dim Color As String = btnColor.BackColor.ToArgb()
        ' An empty texture width, height or rotation defaults to 100, written as '100'.
        Dim matWidth As String = If(txtLarguraTex.Text <> Nothing, Replace(txtLarguraTex.Text, ",", "."), 100)
        Dim matHeight As String = If(txtAlturaTex.Text <> Nothing, Replace(txtAlturaTex.Text, ",", "."), 100)
        Dim matRot As String = If(txtRotaTex.Text <> Nothing, Replace(txtRotaTex.Text, ",", "."), 100)
        ' These Singles come from the text boxes, whereas Editando uses the track bars. They
        ' convert from text and back with the current culture rather than through the comma swap,
        ' and an empty box gives 0.
        Dim matBritness As Single = If(TxtBritness.Text <> Nothing, TxtBritness.Text, 0)
        Dim matGlossness As Single = If(TxtGlossness.Text <> Nothing, TxtGlossness.Text, 0)
        Dim matreflection As Single = If(TxtReflection.Text <> Nothing, TxtReflection.Text, 0)
        Dim matTransparecy As Single = If(TxtTransparecy.Text <> Nothing, TxtTransparecy.Text, 0)
        Dim matMap As Integer = If(CheckBump.Checked, 1, 0)
        ' bumploc becomes a single space when it is empty or Nothing, just like the image paths.
        Dim matBumpImg As String = If(bumploc <> Nothing, bumploc, " ")
        ' matBump fills MatBumpWidth, and MatBumpHeight is always '0' on insert.
        Dim matBump As Single = If(TxtBump.Text <> Nothing, TxtBump.Text, 0)

        If chkVeio.Checked Then
            Veio = 1
        Else
            Veio = 0
        End If

        ' Reads tipoMat again after the values are gathered. CheckTipoMat uses this value, while
        ' the inline Tipo uses the snapshot already held in tipo.
        If Not IsNothing(DtvTipo.CurrentRow) Then
            Dim i As Integer = DtvTipo.CurrentRow.Index
            If i > -1 Then
                tipoMat = DtvTipo(1, i).Value
            End If
        End If

        ' CheckTipoMat must precede the command so @A..@Z see the current type's values.
        CheckCampos()
        CheckTipoMat()

        Try
            ' Same Close-then-Open pairing as Editando, so Open works whatever state the shared
            ' connection is in.
            conexão.Close()
            conexão.Open()

            Dim CmdString1 As String
            ' Inline values must stay in the same order as the column list. After Valorfinal come
            ' ModCalc, Base, Altura and Espessura, then Custom goes into Aumento. FiltroTabela
            ' gets '', and Enable and Selected both get '0'. Adding a column means inserting its
            ' value at the matching position in both lists.
            CmdString1 =
                "INSERT INTO Materiais " &
                "([Codigo]" &
                ",[Descricao]" &
                ",[Fornecedor]" &
                ",[Marca]" &
                ",[Tipo]" &
                ",[Preco]" &
                ",[Desp]" &
                ",[Markup]" &
                ",[Valorfinal]" &
                ",[ModCalc]" &
                ",[Base]" &
                ",[Altura]" &
                ",[Espessura]" &
                ",[Aumento]" &
                ",[Img]" &
                ",[Veio]" &
                ",[CodigoExt]" &
                ",[FiltroTabela]" &
                ",[BaseMin]" &
                ",[AlturaMin]" &
                ",[UseColor]" &
                ",[MatColor]" &
                ",[MatWidth]" &
                ",[MatHeight]" &
                ",[MatRot]" &
                ",[MatBritness]" &
                ",[MatBrilho]" &
                ",[MatReflection]" &
                ",[MatTransp]" &
                ",[MatMap]" &
                ",[MatBumpImg]" &
                ",[MatBumpWidth]" &
                ",[MatBumpHeight]" &
                ",[Dwg]" &
                ",[Custom]" &
                ",[BarCode]" &
                ",[Enable]" &
                ",[A]" &
                ",[B]" &
                ",[C]" &
                ",[D]" &
                ",[E]" &
                ",[F]" &
                ",[G]" &
                ",[H]" &
                ",[I]" &
                ",[J]" &
                ",[K]" &
                ",[L]" &
                ",[M]" &
                ",[N]" &
                ",[O]" &
                ",[P]" &
                ",[Q]" &
                ",[R]" &
                ",[S]" &
                ",[T]" &
                ",[U]" &
                ",[V]" &
                ",[W]" &
                ",[X]" &
                ",[Y]" &
                ",[Z]" &
                ",[Selected]" &
                ",[mat1]" &
                ",[mat2]" &
                ",[mat3])" &
                "VALUES" &
                " (@Codigo" &
                ",@Descricao,@Fornecedor,'" & listaMarca & "','" & tipo & "','" & preco & "','" & desp & "','" & markup & "',@Valorfinal,'" & ModCalc & "','" & par1 & "','" & par2 & "','" & par3 & "','" & Custom & "',@Img,'" & Veio & "',@CodigoExt" &
                              ",'','" & par4 & "','" & par5 & "','" & useColor & "','" & Color & "','" & matWidth & "','" & matHeight & "','" & matRot & "','" & matBritness & "','" & matGlossness & "','" & matReflection & "','" & matTransparecy & "','" & matMap & "',@MatBumpImg,'" & matBump & "','" & 0 & "',@Dwg,@Custom,@BarCode,'" & 0 & "'" &
                              ",@A" &
                              ",@B" &
                              ",@C" &
                              ",@D" &
                              ",@E" &
                              ",@F" &
                              ",@G" &
                              ",@H" &
                              ",@I" &
                              ",@J" &
                              ",@K" &
                              ",@L" &
                              ",@M" &
                              ",@N" &
                              ",@O" &
                              ",@P" &
                              ",@Q" &
                              ",@R" &
                              ",@S" &
                              ",@T" &
                              ",@U" &
                              ",@V" &
                              ",@W" &
                              ",@X" &
                              ",@Y" &
                              ",@Z," &
                              "'" & 0 & "',@mat1,@mat2,@mat3)"

            Dim cmd1 As New SqlClient.SqlCommand(CmdString1, conexão)

            ' Codigo is bound from cod, the value that passed the empty, duplicate and space
            ' checks above.
            AdicionaParametro(cmd1, "@Codigo", cod)
            AdicionaParametro(cmd1, "@Descricao", nome)
            AdicionaParametro(cmd1, "@Fornecedor", fornecedor)
            AdicionaParametro(cmd1, "@Valorfinal", valorFinal)
            AdicionaParametro(cmd1, "@Img", Imagem)
            AdicionaParametro(cmd1, "@CodigoExt", CodExt)
            AdicionaParametro(cmd1, "@MatBumpImg", matBumpImg)
            AdicionaParametro(cmd1, "@Dwg", Dwg)
            AdicionaParametro(cmd1, "@Custom", Filtro)
            AdicionaParametro(cmd1, "@BarCode", BarCode)
            AdicionaParametro(cmd1, "@A", aa)
            AdicionaParametro(cmd1, "@B", bb)
            AdicionaParametro(cmd1, "@C", cc)
            AdicionaParametro(cmd1, "@D", dd)
            AdicionaParametro(cmd1, "@E", ee)
            AdicionaParametro(cmd1, "@F", ff)
            AdicionaParametro(cmd1, "@G", gg)
            AdicionaParametro(cmd1, "@H", hh)
            AdicionaParametro(cmd1, "@I", ii)
            AdicionaParametro(cmd1, "@J", jj)
            AdicionaParametro(cmd1, "@K", kk)
            AdicionaParametro(cmd1, "@L", ll)
            AdicionaParametro(cmd1, "@M", mm)
            AdicionaParametro(cmd1, "@N", nn)
            AdicionaParametro(cmd1, "@O", oo)
            AdicionaParametro(cmd1, "@P", pp)
            AdicionaParametro(cmd1, "@Q", qq)
            AdicionaParametro(cmd1, "@R", rr)
            AdicionaParametro(cmd1, "@S", ss)
            AdicionaParametro(cmd1, "@T", tt)
            AdicionaParametro(cmd1, "@U", uu)
            AdicionaParametro(cmd1, "@V", vv)
            AdicionaParametro(cmd1, "@W", ww)
            AdicionaParametro(cmd1, "@X", xx)
            AdicionaParametro(cmd1, "@Y", yy)
            AdicionaParametro(cmd1, "@Z", zz)
            AdicionaParametro(cmd1, "@mat1", mat1)
            AdicionaParametro(cmd1, "@mat2", mat2)
            AdicionaParametro(cmd1, "@mat3", mat3)

            ' The affected-row count is not checked here either.
            cmd1.ExecuteNonQuery()

            conexão.Close()

            ' As in Editando, OK is set only after the insert has executed.
            DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught, and this path does not close the
            ' connection. The Close/Open pair at the start of the next save resets it.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the sub-control for the current tipoMat into the shared letter fields, or writes 0 to
    ''' those same fields when that control is Nothing. Each case sets only a leading run of
    ''' letters: aa–bb for 5 and 6, aa–ff for 8, aa–dd for 9, aa–ll for 16, aa–tt for 17, aa–ee for
    ''' 18 and aa–mm for 19. Later letters keep their earlier values.
    ''' </summary>
    Private Sub CheckTipoMat()


        'A = perfil base 
        Select Case tipoMat
                'Perfis e Molduras
            Case 5, 6

                ' When the control is Nothing, both fields become 0 so values from a previously
                ' chosen type are not written to A and B.
                If Not IsNothing(ctPerfilMold) Then
                    aa = ctPerfilMold.TextBox1.Text
                    bb = ctPerfilMold.TextBox2.Text
                Else
                    aa = 0
                    bb = 0
                End If

                'Puxador em Barras
            Case 8
                If Not IsNothing(ctPuxadorBarr) Then
                    aa = ctPuxadorBarr.TextBox1.Text
                    bb = ctPuxadorBarr.TextBox2.Text
                    ' Check boxes are stored as 1 or 0, and ff is set to 0 for this type even when
                    ' the control exists.
                    cc = If(ctPuxadorBarr.CheckSubstituir.Checked, 1, 0)
                    dd = If(ctPuxadorBarr.ChekTerminal.Checked, 1, 0)
                    ee = ctPuxadorBarr.txtDescTerm.Text
                    ff = 0
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                    ee = 0
                    ff = 0
                End If

                'Puxadores comuns
            Case 9

                If Not IsNothing(ctPuxadorCom) Then
                    aa = ctPuxadorCom.TextBox1.Text
                    bb = ctPuxadorCom.TextBox2.Text
                    cc = ctPuxadorCom.TextBox3.Text
                    ' The duplicate check box is stored as 1 or 0 alongside three text values.
                    dd = If(ctPuxadorCom.CheckDuplicar.Checked, 1, 0)
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                End If

                'Dobradiças
            Case 16

                If Not IsNothing(ctDobradicas) Then
                    aa = ctDobradicas.txtA.Text
                    bb = ctDobradicas.txtB.Text
                    cc = ctDobradicas.txtC.Text
                    dd = ctDobradicas.txtD.Text
                    ee = ctDobradicas.txtE.Text
                    ' ff is 1 when RadioButton2 is checked and 0 otherwise; the rest of this case
                    ' copies text.
                    ff = If(ctDobradicas.RadioButton2.Checked, 1, 0)
                    gg = ctDobradicas.txtG.Text
                    hh = ctDobradicas.txtH.Text
                    ii = ctDobradicas.txtI.Text
                    jj = ctDobradicas.txtJ.Text
                    kk = ctDobradicas.txtK.Text
                    ll = ctDobradicas.txtL.Text
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                    ee = 0
                    ff = 0
                    gg = 0
                    hh = 0
                    ii = 0
                    jj = 0
                    kk = 0
                    ll = 0
                End If

                'Corredicas
            Case 17

                If Not IsNothing(ctCorredicas) Then
                    aa = ctCorredicas.txtA.Text
                    bb = ctCorredicas.txtB.Text
                    cc = ctCorredicas.txtC.Text
                    dd = ctCorredicas.txtD.Text
                    ee = ctCorredicas.txtE.Text
                    ff = ctCorredicas.txtF.Text
                    gg = ctCorredicas.txtG.Text
                    hh = ctCorredicas.txtH.Text
                    ii = ctCorredicas.txtI.Text
                    jj = ctCorredicas.txtJ.Text
                    kk = ctCorredicas.txtK.Text
                    ll = ctCorredicas.txtL.Text
                    mm = ctCorredicas.txtM.Text
                    ' nn holds a check box as 1 or 0 in the middle of an otherwise text run from
                    ' aa to tt.
                    nn = If(ctCorredicas.ChkCentralizar.Checked, 1, 0)
                    oo = ctCorredicas.txtO.Text
                    pp = ctCorredicas.txtP.Text
                    qq = ctCorredicas.txtQ.Text
                    rr = ctCorredicas.txtR.Text
                    ss = ctCorredicas.txtS.Text
                    tt = ctCorredicas.txtT.Text
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                    ee = 0
                    ff = 0
                    gg = 0
                    hh = 0
                    ii = 0
                    jj = 0
                    kk = 0
                    ll = 0
                    mm = 0
                    nn = 0
                    oo = 0
                    pp = 0
                    qq = 0
                    rr = 0
                    ss = 0
                    tt = 0
                End If

                'Parafusos e cavilhas
            Case 18

                ' Five text fields are copied, so ff onward keep whatever an earlier call stored.
                If Not IsNothing(ctParafusos) Then
                    aa = ctParafusos.txtA.Text
                    bb = ctParafusos.txtB.Text
                    cc = ctParafusos.txtC.Text
                    dd = ctParafusos.txtD.Text
                    ee = ctParafusos.txtE.Text
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                    ee = 0
                End If

                'Dispositivos
            Case 19

                ' Thirteen text fields, aa through mm, are copied with no check boxes.
                If Not IsNothing(ctDispositivos) Then
                    aa = ctDispositivos.txtA.Text
                    bb = ctDispositivos.txtB.Text
                    cc = ctDispositivos.txtC.Text
                    dd = ctDispositivos.txtD.Text
                    ee = ctDispositivos.txtE.Text
                    ff = ctDispositivos.txtF.Text
                    gg = ctDispositivos.txtG.Text
                    hh = ctDispositivos.txtH.Text
                    ii = ctDispositivos.txtI.Text
                    jj = ctDispositivos.txtJ.Text
                    kk = ctDispositivos.txtK.Text
                    ll = ctDispositivos.txtL.Text
                    mm = ctDispositivos.txtM.Text
                Else
                    aa = 0
                    bb = 0
                    cc = 0
                    dd = 0
                    ee = 0
                    ff = 0
                    gg = 0
                    hh = 0
                    ii = 0
                    jj = 0
                    kk = 0
                    ll = 0
                    mm = 0
                End If

            ' Any other type leaves every letter field unchanged, so @A..@Z then carry whatever an
            ' earlier call left.
            Case Else
        End Select
    End Sub


End Class
