' Imports a materials catalogue from a delimited text file into the SQL Server table Materiais
' while showing progress. Load starts a one-second timer, and its first tick runs ObterLista when
' Processo is 1, then disposes and closes the form. ObterLista opens FrmImportCadastro so the user
' can map file columns to fields and pick a delimiter. It then asks whether existing codes should
' be updated, splits each line and copies its fields into form-level fields. SetRegistro reads
' those shared fields rather than parameters, so every mapped field must be assigned before each
' call. The helper functions at the end search ListaMats, fill combo boxes, find the lowest free
' code and compute percentages and quantities.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Environment

Public Class FrmProcessando
    ''' <summary>
    ''' Job selector read by Timer1_Tick. Only the value 1 does any work, by running ObterLista on
    ''' nomearq.
    ''' </summary>
    Public Processo As Integer
    Public nomearq As String
    ''' <summary>
    ''' File kind, passed to FrmImportCadastro as tipo. Only 2, delimited text, reads and writes
    ''' rows. With 1 the mapping dialog still opens, but no line is imported.
    ''' </summary>
    Public tipoarq As Integer
    Public nomeplanilha As String
    Public Modo As Integer
    Public nomecat As String
    Public nchave As Double
    Public nomemat As String
    Public valmat As Double
    Public PrimeiraLinha As Boolean = False
    ''' <summary>
    ''' Created empty by each ObterLista call. GetMats, GetMatsStatus and GetMatsSel search it by
    ''' Codigo, so they throw a NullReferenceException if called before ObterLista has run.
    ''' </summary>
    Private ListaMats As List(Of Mats)
    'Dados da tabela
    Dim Codigo As String = Nothing, Descricao As String = Nothing,
        Categoria As String = 0, Marca As String = Nothing, Fornecedor As String = 0
    ''' <summary>
    ''' Row values shared between ObterLista and SetRegistro. A field whose column is not mapped is
    ''' never assigned, so every row is written with its initial value. ValorFinal is a String
    ''' initialised from 0, so it holds "0".
    ''' </summary>
    Dim Valor As Double = 0, Markup As Double = 0, Desp As Double = 0, ValorFinal As String = 0
    ''' <summary>
    ''' Assigned from trimmed cell text by implicit conversion to Single in the current culture.
    ''' Text that cannot be read as a number throws an InvalidCastException out of ObterLista.
    ''' </summary>
    Dim Base As Single = 0, Altura As Single = 0, Espess As Single = 0
    Dim BaseMin As Single = 0, AlturaMin As Single = 0
    ''' <summary>
    ''' Veio and ModCalc take cell text through implicit conversion to Integer. Fornecedor and
    ''' Aumento are not assigned in this file and keep their initial values for every inserted row.
    ''' </summary>
    Dim Veio As Integer = 0, CodFornecedor As String = 0, ModCalc As Integer = 0, Aumento As Single = 0
    Dim Custom As String = Nothing, CodBar As String = Nothing, Prev As String = Nothing, Dwg As String = Nothing
    ''' <summary>
    ''' None of these material display values is assigned here, so each inserted row receives the
    ''' initial values shown, in the matching columns of the INSERT.
    ''' </summary>
    Dim userColor As Integer = 0, cColor As String = 0,
        MatWidht As Single = 0, MatHeight As Single = 0, MatRot As Single = 0,
        MatBritness As Single = 0, MatGlossness As Single = 0, MatReflection As Single = 0,
        MatTransparency As Single = 0, MatUseBump As Single = 0, QuaroViaBump As Single = 0, MatValueBump As Single = 0
    ''' <summary>
    ''' Fixed values sent to the columns A to Z ("0") and mat1 to mat3 (empty) of every inserted
    ''' row.
    ''' </summary>
    Dim aa As String = "0", bb As String = "0", cc As String = "0", dd As String = "0",
        ee As String = "0", ff As String = "0", gg As String = "0", hh As String = "0",
        ii As String = "0", jj As String = "0", kk As String = "0", ll As String = "0",
        mm As String = "0", nn As String = "0", oo As String = "0", pp As String = "0",
        qq As String = "0", rr As String = "0", ss As String = "0", tt As String = "0",
        uu As String = "0", vv As String = "0", ww As String = "0", xx As String = "0",
        yy As String = "0", zz As String = "0",
        mat1 As String = "", mat2 As String = "", mat3 As String = ""

    Private Sub FrmProcessando_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The import is deferred to the first timer tick, one second after load, so it starts only
        ' after the form has been shown.
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopped before the import because ObterLista calls Application.DoEvents. That call pumps
        ' pending messages, so a running timer could raise another Tick and start a second import
        ' inside the first.
        Timer1.Stop()

        Select Case Processo
            Case 1
                ObterLista(nomearq)
        End Select
        ' The timer and form are disposed whatever the outcome, including a cancel in ObterLista,
        ' so each instance of this form runs a single job.
        Me.Timer1.Dispose()
        Me.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the whole import. It prepares a sample for the mapping dialog, shows it modally, and
    ''' reads back the chosen column numbers and delimiter. It then asks Yes, No or Cancel and loops
    ''' over the file lines. Each accepted line is written by SetRegistro, either with update of
    ''' existing codes (Yes) or add-only (No).
    ''' </summary>
    Public Sub ObterLista(nomearq As String)
        Dim myForm As FrmImportCadastro = New FrmImportCadastro
        Dim PrimeiraLinhaCab As Integer = 0
        Dim contador As Integer = 0
        Dim percent As Integer = 0

        ListaMats = New List(Of Mats)

        Select Case tipoarq
            Case 1

            Case 2
                ' The file is read whole and split on carriage returns only, to give the dialog a
                ' sample. With more than one piece, index 1 is sent, which is the first data line
                ' when the file has a header. Example: "cod;desc" CR LF "1;Mesa" splits into
                ' "cod;desc" and LF "1;Mesa", and the second piece becomes content.
                myForm.GroupBox1.Visible = True
                Dim fname As String = nomearq
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fname, System.Text.Encoding.Default)
                Dim fileinput As String = sr.ReadToEnd()
                sr.Close()
                'separar cada linha no array
                Dim alines() As String = fileinput.Split(Chr(13))
                If alines.Count > 1 Then
                    PrimeiraLinhaCab = 1
                Else
                    PrimeiraLinhaCab = 0
                End If
                ' Add header line.
                Me.Progbar.Visible = True
                ' This maximum only matters while the dialog is up. Both import branches reset
                ' Maximum from the line count of ReadAllLines.
                Me.Progbar.Maximum = alines.Count()
                Me.Progbar.Step = 1
                Me.Progbar.Value = 0
                myForm.content = alines(PrimeiraLinhaCab)
                myForm.textContent = fileinput
        End Select

        myForm.tipo = tipoarq
        ' Modal, so the mapping controls read below hold the user's final choices when it returns.
        myForm.ShowDialog()


        ' Each SelectedIndex acts as a 1-based column number. A value below 1 leaves the field
        ' unmapped, and a value n reads dia(n - 1). Example: indexPreco 3 takes the third field of
        ' the split line.
        Dim indexCod As Integer = myForm.TxtCodigo.SelectedIndex
        Dim indexDesc As Integer = myForm.TxtDescricao.SelectedIndex
        Dim indexBase As Integer = myForm.TxtBase.SelectedIndex
        Dim indexAlt As Integer = myForm.TxtAltura.SelectedIndex
        Dim indexEsp As Integer = myForm.TxtEsp.SelectedIndex
        Dim indexMarca As Integer = myForm.TxtMarca.SelectedIndex
        Dim indexTipo As Integer = myForm.TxtTipo.SelectedIndex
        Dim indexPreco As Integer = myForm.TxtPreco.SelectedIndex
        Dim indexMarkup As Integer = myForm.TxtMarkup.SelectedIndex
        Dim indexVeio As Integer = myForm.TxtVeio.SelectedIndex
        Dim indexImg As Integer = myForm.TxtImg.SelectedIndex
        Dim indexCodExt As Integer = myForm.TxtCod2.SelectedIndex
        Dim indexBaseMin As Integer = myForm.TxtBaseMin.SelectedIndex
        Dim indexAltMin As Integer = myForm.TxtAlturaMin.SelectedIndex
        Dim indexDesp As Integer = myForm.TxtDesp.SelectedIndex
        Dim indexModCalc As Integer = myForm.TxtTipoCalc.SelectedIndex
        Dim chkPrimlinha As Boolean = myForm.ChkPrimeiraLinha.Checked
        Dim barcodetipo As String = myForm.barcodetipo
        Dim barcodedigt As Boolean = myForm.barcodedigt

        ' cont counts every line, including the header and skipped rows, and drives the header
        ' test. contador counts only lines that reach the progress update.
        Dim cont As Integer = 0

        ' 1 is DialogResult.OK. Any other way of closing the dialog ends the import without
        ' reading lines.
        If myForm.DialogResult = 1 Then
            Dim msgbox1 As DialogResult = MsgBox("Deseja atualizar registros existentes?" & vbNewLine &
                   "Adicionar e atualizar registros: SIM" & vbNewLine &
                   "Apenas adicionar registros novos: NÃO", MsgBoxStyle.YesNoCancel)

            ' MsgBox returns 6 for Yes and 7 for No. Yes runs SetRegistro in update mode, No in
            ' add-only mode, and Cancel leaves at once.
            If msgbox1 = 6 Then
                Select Case tipoarq
                    Case 1

                    Case 2
                        ' Reread with ReadAllLines, which breaks on CR, LF or CR LF. Unlike the
                        ' Chr(13) split above, no line here keeps a stray line feed.
                        Dim linhas As String() = System.IO.File.ReadAllLines(nomearq, System.Text.Encoding.Default)
                        Dim dia() As String
                        Dim lin As String
                        Me.Progbar.Visible = True
                        Me.Progbar.Maximum = linhas.Count()

                        Me.Progbar.Value = 0
                        Dim delimit As String = Nothing
                        ' The checks run in order, so when several boxes are ticked the last one
                        ' wins: TAB over comma over semicolon.
                        If myForm.ChkPontoVirg.Checked = True Then
                            delimit = ";"
                        End If
                        If myForm.ChkVirgula.Checked = True Then
                            delimit = ","
                        End If
                        If myForm.ChkTAB.Checked = True Then
                            delimit = Chr(9)
                        End If

                        For Each lin In linhas

                            ' The header is skipped only when the box is ticked, and only for the
                            ' very first line (cont = 0).
                            If chkPrimlinha = True And cont = 0 Then
                                'Primeira linha do arquivo
                            Else
                                ' A plain split with no quote handling. A field such as "Mesa;
                                ' grande" in quotes is cut at its inner semicolon and shifts every
                                ' later column.
                                dia = lin.Split(delimit)

                                ' A line is skipped when the code column is unmapped, the line has
                                ' too few fields to reach it, or the code is blank. The jump lands
                                ' after the progress update, so skipped lines do not advance
                                ' contador, but DoEvents and cont still run.
                                If indexCod < 1 OrElse dia.Length < indexCod OrElse LTrim(RTrim(dia((indexCod) - 1))) = "" Then
                                    GoTo statuslabel
                                End If
                                LbRegistro.Text = "Registro: " & dia((indexCod) - 1)

                                If indexCod > 0 Then
                                    Codigo = dia((indexCod) - 1)

                                    If IsDBNull(Codigo) Then
                                        MsgBox("Um dos registros contem o campo código vazio! " & vbNewLine &
                                               "Não é possível adicionar um registro vazio")

                                        Exit Sub
                                    End If
                                End If
                                If indexDesc > 0 Then
                                    Descricao = dia((indexDesc) - 1)
                                End If
                                If indexMarca > 0 Then
                                    Marca = dia((indexMarca) - 1)
                                End If
                                If indexTipo > 0 Then
                                    ' A non-numeric type is stored as 0. Example: "A" becomes 0,
                                    ' while "3" is kept as "3".
                                    Categoria = dia((indexTipo) - 1)
                                    If Not IsNumeric(Categoria) Then
                                        Categoria = 0
                                    End If
                                End If
                                If indexPreco > 0 Then
                                    ' "R$" is dropped and a dot becomes sepDecimalNum before CDbl
                                    ' parses by the current culture. If sepDecimalNum is ",",
                                    ' "R$12.50" becomes "12,50" and reads as 12.5. A price that
                                    ' already holds sepDecimalNum keeps its dots as thousands
                                    ' separators: "R$ 1.234,56" reads as 1234.56.
                                    Dim valdolares As String = dia((indexPreco) - 1).ToString.Replace("R$", "")
                                    If Not valdolares.Contains(sepDecimalNum) Then valdolares = valdolares.Replace(".", sepDecimalNum)
                                    ' A blank price becomes 0. Any other text that CDbl cannot
                                    ' read throws an InvalidCastException, which is not caught in
                                    ' this method.
                                    Valor = If(Trim(valdolares) = "", 0, CDbl(valdolares))
                                End If
                                If indexDesp > 0 Then
                                    ' Unlike the price, the waste value always turns every dot
                                    ' into sepDecimalNum after dropping "%". Example with
                                    ' sepDecimalNum ",": "12.5%" becomes "12,5", which reads as
                                    ' 12.5.
                                    Desp = If(Trim(dia((indexDesp) - 1)) = "", 0, CDbl(dia((indexDesp) - 1).Replace("%", "").Replace(".", sepDecimalNum)))
                                End If
                                If indexMarkup > 0 Then
                                    Markup = If(Trim(dia((indexMarkup) - 1)) = "", 0, CDbl(dia((indexMarkup) - 1).Replace(".", sepDecimalNum)))
                                End If
                                'Veio
                                If indexVeio > 0 Then
                                    If LTrim(RTrim(dia((indexVeio) - 1))) <> "" Then
                                        ' Converted implicitly to Integer, so a cell such as "sim"
                                        ' throws rather than becoming 0. Only a blank cell yields
                                        ' 0.
                                        Veio = dia((indexVeio) - 1)
                                    Else
                                        Veio = 0
                                    End If
                                End If
                                If indexBase > 0 Then
                                    If LTrim(RTrim(dia((indexBase) - 1))) <> "" Then
                                        ' Trimmed text is converted to Single in the current
                                        ' culture. The same pattern applies to Altura, Espess,
                                        ' BaseMin, AlturaMin and ModCalc below.
                                        Base = LTrim(RTrim(dia((indexBase) - 1)))
                                    Else
                                        Base = 0
                                    End If
                                End If
                                If indexAlt > 0 Then
                                    If LTrim(RTrim(dia((indexAlt) - 1))) <> "" Then
                                        Altura = LTrim(RTrim(dia((indexAlt) - 1)))
                                    Else
                                        Altura = 0
                                    End If
                                End If
                                If indexEsp > 0 Then
                                    If LTrim(RTrim(dia((indexEsp) - 1))) <> "" Then
                                        Espess = LTrim(RTrim(dia((indexEsp) - 1)))
                                    Else
                                        Espess = 0
                                    End If
                                End If
                                If indexImg > 0 Then
                                    ' Image and external code are stored exactly as read, spaces
                                    ' included.
                                    Prev = dia((indexImg) - 1)
                                End If
                                If indexCodExt > 0 Then
                                    CodFornecedor = dia((indexCodExt) - 1)
                                End If
                                If indexBaseMin > 0 Then
                                    If LTrim(RTrim(dia((indexBaseMin) - 1))) <> "" Then
                                        BaseMin = LTrim(RTrim(dia((indexBaseMin) - 1)))
                                    Else
                                        BaseMin = 0
                                    End If
                                End If
                                If indexAltMin > 0 Then
                                    If LTrim(RTrim(dia((indexAltMin) - 1))) <> "" Then
                                        AlturaMin = LTrim(RTrim(dia((indexAltMin) - 1)))
                                    Else
                                        AlturaMin = 0
                                    End If
                                End If
                                If indexModCalc > 0 Then
                                    If LTrim(RTrim(dia((indexModCalc) - 1))) <> "" Then
                                        ModCalc = LTrim(RTrim(dia((indexModCalc) - 1)))
                                    Else
                                        ModCalc = 0
                                    End If
                                End If

                                ' Called with the default Update = True, so a code that already
                                ' exists is rewritten by the UPDATE in SetRegistro.
                                SetRegistro()
                                ' A Yes to leaving after a failed row disposed the form: the import stops.
                                If IsDisposed Then Exit Sub

                            End If


                            contador += 1
                            Me.Progbar.Value = contador
                            ' Example: contador 50 with Maximum 200 gives CInt(25.0) = 25, shown
                            ' as "25 %".
                            percent = CInt(contador * 100 / Me.Progbar.Maximum)
                            LbPercent.Text = percent & " %"
statuslabel:
                            ' Keeps the form responsive and repaints the labels and bar between
                            ' rows. It runs for skipped rows as well.
                            Application.DoEvents()
                            cont += 1
                        Next
                End Select
            ElseIf msgbox1 = 7 Then
                ' Parses each line exactly like the Yes branch. The only difference is the call
                ' SetRegistro(0), which selects add-only mode.
                Select Case tipoarq
                    Case 1 'excel

                    Case 2 'CSV
                        Dim linhas As String() = System.IO.File.ReadAllLines(nomearq, System.Text.Encoding.Default)
                        Dim dia() As String
                        Dim lin As String
                        Me.Progbar.Visible = True
                        Me.Progbar.Maximum = linhas.Count()

                        Me.Progbar.Step = 1
                        Me.Progbar.Value = 0
                        Dim delimit As String = Nothing
                        If myForm.ChkPontoVirg.Checked = True Then
                            delimit = ";"
                        End If
                        If myForm.ChkVirgula.Checked = True Then
                            delimit = ","
                        End If
                        If myForm.ChkTAB.Checked = True Then
                            delimit = Chr(9)
                        End If

                        For Each lin In linhas
                            If chkPrimlinha = True And cont = 0 Then
                                'Primeira linha do arquivo
                            Else
                                dia = lin.Split(delimit)

                                If indexCod < 1 OrElse dia.Length < indexCod OrElse LTrim(RTrim(dia((indexCod) - 1))) = "" Then
                                    GoTo statuslabel2
                                End If
                                LbRegistro.Text = "Registro: " & dia((indexCod) - 1)

                                If indexCod > 0 Then
                                    Codigo = dia((indexCod) - 1)

                                    If IsDBNull(Codigo) Then
                                        MsgBox("Um dos registros contem o campo código vazio! " & vbNewLine &
                                               "Não é possível adicionar um registro vazio")

                                        Exit Sub
                                    End If
                                End If
                                If indexDesc > 0 Then
                                    Descricao = dia((indexDesc) - 1)
                                End If
                                If indexMarca > 0 Then
                                    Marca = dia((indexMarca) - 1)
                                End If
                                If indexTipo > 0 Then
                                    Categoria = dia((indexTipo) - 1)
                                    If Not IsNumeric(Categoria) Then
                                        Categoria = 0
                                    End If
                                End If
                                If indexPreco > 0 Then
                                    Dim valdolares As String = dia((indexPreco) - 1).ToString.Replace("R$", "")
                                    If Not valdolares.Contains(sepDecimalNum) Then valdolares = valdolares.Replace(".", sepDecimalNum)
                                    Valor = If(Trim(valdolares) = "", 0, CDbl(valdolares))
                                End If
                                If indexDesp > 0 Then
                                    Desp = If(Trim(dia((indexDesp) - 1)) = "", 0, CDbl(dia((indexDesp) - 1).Replace("%", "").Replace(".", sepDecimalNum)))
                                End If
                                If indexMarkup > 0 Then
                                    Markup = If(Trim(dia((indexMarkup) - 1)) = "", 0, CDbl(dia((indexMarkup) - 1).Replace(".", sepDecimalNum)))
                                End If
                                'Veio
                                If indexVeio > 0 Then
                                    If LTrim(RTrim(dia((indexVeio) - 1))) <> "" Then
                                        Veio = dia((indexVeio) - 1)
                                    Else
                                        Veio = 0
                                    End If
                                End If
                                If indexBase > 0 Then
                                    If LTrim(RTrim(dia((indexBase) - 1))) <> "" Then
                                        Base = LTrim(RTrim(dia((indexBase) - 1)))
                                    Else
                                        Base = 0
                                    End If
                                End If
                                If indexAlt > 0 Then
                                    If LTrim(RTrim(dia((indexAlt) - 1))) <> "" Then
                                        Altura = LTrim(RTrim(dia((indexAlt) - 1)))
                                    Else
                                        Altura = 0
                                    End If
                                End If
                                If indexEsp > 0 Then
                                    If LTrim(RTrim(dia((indexEsp) - 1))) <> "" Then
                                        Espess = LTrim(RTrim(dia((indexEsp) - 1)))
                                    Else
                                        Espess = 0
                                    End If
                                End If
                                If indexImg > 0 Then
                                    Prev = dia((indexImg) - 1)
                                End If
                                If indexCodExt > 0 Then
                                    CodFornecedor = dia((indexCodExt) - 1)
                                End If
                                If indexBaseMin > 0 Then
                                    If LTrim(RTrim(dia((indexBaseMin) - 1))) <> "" Then
                                        BaseMin = LTrim(RTrim(dia((indexBaseMin) - 1)))
                                    Else
                                        BaseMin = 0
                                    End If
                                End If
                                If indexAltMin > 0 Then
                                    If LTrim(RTrim(dia((indexAltMin) - 1))) <> "" Then
                                        AlturaMin = LTrim(RTrim(dia((indexAltMin) - 1)))
                                    Else
                                        AlturaMin = 0
                                    End If
                                End If
                                If indexModCalc > 0 Then
                                    If LTrim(RTrim(dia((indexModCalc) - 1))) <> "" Then
                                        ModCalc = LTrim(RTrim(dia((indexModCalc) - 1)))
                                    Else
                                        ModCalc = 0
                                    End If
                                End If

                                ' The 0 converts to False for the Optional Boolean parameter.
                                SetRegistro(0)
                                ' A Yes to leaving after a failed row disposed the form: the import stops.
                                If IsDisposed Then Exit Sub
                            End If


                            contador += 1
                            Me.Progbar.Value = contador
                            percent = CInt(contador * 100 / Me.Progbar.Maximum)
                            LbPercent.Text = percent & " %"
statuslabel2:
                            Application.DoEvents()

                            cont += 1
                        Next
                End Select
            Else
                ' Cancel returns without touching the table. Timer1_Tick then disposes the form.
                Exit Sub


            End If
        End If


    End Sub

    ''' <summary>
    ''' Inserts one row built from the form-level fields. A duplicate code lands in the Catch. There
    ''' the row is updated (Update = True) or skipped (Update = False). Any other error asks whether
    ''' to leave, and a Yes disposes the form, which ObterLista detects through IsDisposed.
    ''' </summary>
    Private Sub SetRegistro(Optional Update As Boolean = True)
        ' Stops writing once a previous error answer has disposed the form.
        If IsDisposed Then Exit Sub
        Try
            ' conexão is shared and declared elsewhere. Closing first keeps Open from throwing
            ' InvalidOperationException when an earlier step left the connection open.
            conexão.Close()
            conexão.Open()
            ' The order here must match the column list in sSQL one to one, since values are bound
            ' by position as @p0, @p1 and so on. Adding a column means adding a value at the same
            ' place. Numbers become strings in the current culture; price, waste and mark-up are
            ' sent with a decimal point.
            Dim valores As String() = {Codigo, Descricao, Fornecedor, Marca, Categoria, Replace(Valor, ",", "."), Replace(Desp, ",", "."), Replace(Markup, ",", "."), ValorFinal, ModCalc, Base, Altura, Espess, Aumento, Prev, Veio, CodFornecedor, "", BaseMin, AlturaMin, userColor, cColor, MatWidht, MatHeight, MatRot, MatGlossness, MatReflection, MatTransparency, MatUseBump, QuaroViaBump, "0", "0", Dwg, Custom, CodBar, "0", aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz, "0", mat1, mat2, mat3}
            ' Builds the names @p0 to @p65, one for each entry of valores, for use both in the
            ' VALUES list and when binding.
            Dim parametros As New List(Of String)
            For i As Integer = 0 To valores.Length - 1
                parametros.Add("@p" & i)
            Next
            Dim sSQL As String = "INSERT INTO Materiais ([Codigo]," &
                    "[Descricao],[Fornecedor],[Marca],[Tipo],[Preco],[Desp],[Markup],[Valorfinal],[ModCalc],[Base],[Altura],[Espessura]," &
                    "[Aumento],[Img],[Veio],[CodigoExt],[FiltroTabela],[BaseMin],[AlturaMin]," &
                    "[UseColor],[MatColor],[MatWidth],[MatHeight],[MatRot],[MatBrilho],[MatReflection],[MatTransp],[MatMap],[MatBumpImg],[MatBumpWidth],[MatBumpHeight],[Dwg],[Custom],[BarCode],[Enable],[A],[B],[C],[D],[E],[F],[G],[H],[I],[J],[K],[L],[M],[N],[O],[P],[Q],[R],[S],[T],[U],[V],[W],[X],[Y],[Z],[Selected],[mat1],[mat2],[mat3])" &
                    "VALUES (" & String.Join(",", parametros) & ")"

            Dim cmd_insert As SqlCommand = New SqlCommand(sSQL, conexão)
            For i As Integer = 0 To valores.Length - 1
                ' Fields that start as Nothing, such as Descricao, Marca or Custom, are sent as
                ' empty text. Every value is bound as a string, and the server converts it to the
                ' column type.
                cmd_insert.Parameters.AddWithValue(parametros(i), If(valores(i), ""))
            Next
            cmd_insert.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception
            ' Only a clash on an existing Codigo (SQL Server error 2627) leads here. Every other
            ' error, SQL or not, goes to the message below.
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 2627 Then
                ' In add-only mode (called as SetRegistro(0)) a row whose code already exists is
                ' skipped without any message, and the import moves on to the next line.
                If Update = False Then
                    Exit Sub
                End If
                Try
                    conexão.Close()
                    conexão.Open()
                    ' Only these 15 columns are refreshed from the file. Fornecedor, the colour
                    ' and material columns, A to Z and the others keep what the table already
                    ' holds for that Codigo.
                    Dim sSQL1 As String = "UPDATE Materiais SET [Descricao]=@Descricao,[Marca]=@Marca,[Tipo]=@Tipo,[Preco]=@Preco,[Desp]=@Desp,[Markup]=@Markup,[ModCalc]=@ModCalc,[Base]=@Base,[Altura]=@Altura,[Espessura]=@Espessura,[Img]=@Img,[Veio]=@Veio,[CodigoExt]=@CodigoExt,[BaseMin]=@BaseMin,[AlturaMin]=@AlturaMin WHERE [Codigo]=@Codigo "

                    Dim cmd_insert1 As SqlCommand = New SqlCommand(sSQL1, conexão)
                    cmd_insert1.Parameters.AddWithValue("@Descricao", If(Descricao, ""))
                    cmd_insert1.Parameters.AddWithValue("@Marca", If(Marca, ""))
                    cmd_insert1.Parameters.AddWithValue("@Tipo", If(Categoria, ""))
                    cmd_insert1.Parameters.AddWithValue("@Preco", Replace(Valor, ",", "."))
                    cmd_insert1.Parameters.AddWithValue("@Desp", Replace(Desp, ",", "."))
                    cmd_insert1.Parameters.AddWithValue("@Markup", Replace(Markup, ",", "."))
                    ' Integer and Single values are sent as text in the current culture. Only
                    ' price, waste and mark-up get their comma replaced by a dot.
                    cmd_insert1.Parameters.AddWithValue("@ModCalc", CStr(ModCalc))
                    cmd_insert1.Parameters.AddWithValue("@Base", CStr(Base))
                    cmd_insert1.Parameters.AddWithValue("@Altura", CStr(Altura))
                    cmd_insert1.Parameters.AddWithValue("@Espessura", CStr(Espess))
                    cmd_insert1.Parameters.AddWithValue("@Img", If(Prev, ""))
                    cmd_insert1.Parameters.AddWithValue("@Veio", CStr(Veio))
                    cmd_insert1.Parameters.AddWithValue("@CodigoExt", If(CodFornecedor, ""))
                    cmd_insert1.Parameters.AddWithValue("@BaseMin", CStr(BaseMin))
                    cmd_insert1.Parameters.AddWithValue("@AlturaMin", CStr(AlturaMin))
                    cmd_insert1.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
                    cmd_insert1.ExecuteNonQuery()
                    conexão.Close()
                Catch exp As Exception
                    ' After a failed update, No continues with the next line. Yes disposes the
                    ' form, and ObterLista then stops.
                    If MsgBox(exp.HResult & " - Erro na operação" & vbNewLine & exp.Message &
                              vbNewLine & "Deseja sair da aplicação?", vbYesNo) = vbYes Then
                        Me.Dispose()
                    End If
                End Try
            Else
                ' The values are shown laid out as INSERT text so the user can see the failing
                ' row. This text is only displayed, never executed.
                If MsgBox(ex.HResult & " - Erro na operação" & vbNewLine & ex.Message &
                      vbNewLine & "Descrição dos itens: " &
                      "INSERT INTO Materiais ('" & Codigo & "','" & Descricao & "','" & Marca & "','" & Categoria & "','" & Valor & "','" & Desp & "','" & Markup & "','" & ValorFinal & "','" & ModCalc & "','" & Base & "','" & Altura & "','" & Espess & "','" & Aumento & "','" & Prev & "','" & Veio & "','" & CodFornecedor & "','" & "','" & BaseMin & "','" & AlturaMin & "','" & userColor & "','" & cColor & "','" & MatWidht & "','" & MatHeight & "','" & MatRot & "','" & MatGlossness & "','" & MatReflection & "','" & MatTransparency & "','" & MatUseBump & "','" & QuaroViaBump & "','" & "0" & "','" & "0" & "','" & Dwg & "','" & Custom & "','" & CodBar & "','" & 0 & "','" & aa & "','" & bb & "','" & cc & "','" & dd & "','" & ee & "','" & ff & "','" & gg & "','" & hh & "','" & ii & "','" & jj & "','" & kk & "','" & ll & "','" & mm & "','" & nn & "','" & oo & "','" & pp & "','" & qq & "','" & rr & "','" & ss & "','" & tt & "','" & uu & "','" & vv & "','" & ww & "','" & xx & "','" & yy & "','" & zz & "','" & 0 & "','" & mat1 & "','" & mat2 & "','" & mat3 & "')" &
                      vbNewLine & "Deseja sair da aplicação?", vbYesNo) = vbYes Then
                    Me.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when ListaMats.Find finds an item whose Codigo equals codigoBusca, and False
    ''' otherwise.
    ''' </summary>
    Private Function GetMats(codigoBusca As String) As Boolean
        Dim status As Boolean = False
        If IsNothing(ListaMats.Find(Function(m) m.Codigo = codigoBusca)) = False Then
            status = True
        End If
        Return status
    End Function

    ''' <summary>
    ''' Returns the Status of the first item with that Codigo, or False when ListaMats has none.
    ''' </summary>
    Private Function GetMatsStatus(codigoBusca As String) As Boolean
        Dim status As Boolean = False

        Dim matItem As Mats = ListaMats.Find(Function(m) m.Codigo = codigoBusca)
        If IsNothing(matItem) = False Then
            status = matItem.Status
        End If
        Return status
    End Function

    ''' <summary>
    ''' Returns the Sel flag of the first item with that Codigo, or False when there is no match.
    ''' </summary>
    Private Function GetMatsSel(codigoBusca As String) As Boolean
        Dim select_check As Boolean = False
        Dim matItem As Mats = ListaMats.Find(Function(m) m.Codigo = codigoBusca)
        If IsNothing(matItem) = False Then
            select_check = matItem.Sel
        End If

        Return select_check
    End Function

    ''' <summary>
    ''' Loads the whole table into a DataSet and binds it to the combo. svalcol and displ are column
    ''' ordinals used for ValueMember and DisplayMember. nometabela is placed straight into the SQL
    ''' text, so it must be a plain table name. Fill opens and closes conexão itself when it is
    ''' closed.
    ''' </summary>
    Private Sub PreencherCombos(nometabela As String, cb As ComboBox, displ As Integer, svalcol As Integer)
        Dim sSQL1 As String = "SELECT * FROM " & nometabela & ""
        Dim cmd_select1 As SqlCommand = New SqlCommand(sSQL1, conexão)
        Dim da As SqlDataAdapter = New SqlDataAdapter(cmd_select1)
        Dim ds As DataSet = New DataSet()
        da.Fill(ds, nometabela)

        cb.DataSource = ds.Tables(nometabela)
        cb.ValueMember = ds.Tables(nometabela).Columns(svalcol).ColumnName ' Código
        cb.DisplayMember = ds.Tables(nometabela).Columns(displ).ColumnName 'Descrição

    End Sub

    ''' <summary>
    ''' Returns the lowest positive whole number not found in the first column of the table, and 1
    ''' for an empty table. Example: codes 1, 2, 4 (three rows) test aux = 1 and 2 as taken and
    ''' return 3. Codes 1, 2, 3 return 4. A first-column value CDbl cannot read throws.
    ''' </summary>
    Private Function GerarCodigo(nometabela As String) As Integer
        Dim aux As Integer = 0

        Dim sSQL1 As String = "SELECT * FROM " & nometabela & ""
        Dim cmd_select1 As SqlCommand = New SqlCommand(sSQL1, conexão)
        Dim da As SqlDataAdapter = New SqlDataAdapter(cmd_select1)
        Dim ds As DataSet = New DataSet()
        da.Fill(ds, nometabela)
        Dim nrRow As Integer = CInt(ds.Tables(nometabela).Rows.Count)

        If nrRow = 0 Then
            aux = aux + 1
            Return aux
        End If

        Do While aux <= nrRow
            aux = aux + 1
            For Each table As DataRow In ds.Tables(nometabela).Rows
                If CDbl(table(0).ToString) = aux Then
                    ' Jumps back to the loop test, so the next candidate is tried as soon as a row
                    ' matches.
                    Continue Do
                End If
            Next
            Return aux
        Loop

    End Function

    ''' <summary>
    ''' Returns taxa percent of valorBase. Example: taxa 15 and valorBase 200 give 15 * (200 / 100)
    ''' = 30.
    ''' </summary>
    Private Function CalcPercentual(valorBase As Double, taxa As Double) As Double
        Dim calc As Double
        calc = taxa * (valorBase / 100)
        Return calc
    End Function

    ''' <summary>
    ''' Scans the "materiais" table of Globals.MateriaisDS for rows whose column 0 equals material
    ''' and whose column 4 is "m2". The last matching row sets the result, and no match returns 0.
    ''' Example: valorQtd 3 with column 11 at 150 gives 300 / 150 = 2. A zero in column 11 yields
    ''' Infinity, since this is Double division.
    ''' </summary>
    Private Function Qtdes(valorQtd As Double, material As String) As Double
        For Each row1 As DataRow In Globals.MateriaisDS.Tables("materiais").Rows
            If row1.Item(0).ToString = material And row1.Item(4).ToString = "m2" Then
                Qtdes = (valorQtd * 100) / CDbl(row1.Item(11))
            End If
        Next

    End Function


End Class
