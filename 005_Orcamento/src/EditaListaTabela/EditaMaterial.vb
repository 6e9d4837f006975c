' Edits the materials of one piece in a budget table: it fills the sheet grid, edge-tape combos,
' coating lists and accessory combo from database tables, preselects the values the caller put in
' the public fields, and writes the result back to dbo.Pecas and dbo.OutrosEscolhidosTabelas.
' Callers set NomeTabela, CodigoPeca, NomePeca1, Chapa, the Revestimento and Fita fields, Add and
' listaTabelas before the form loads. EditaMaterial_Load then either runs Prepara (edit mode, with
' preselection) or only fills the lists (Add mode). btnAltera_Click does the save: it deletes and
' reinserts the accessory rows, then inserts or updates the piece rows, and closes the form. Every
' database step closes and reopens the shared connection conexão instead of keeping it open.
Namespace EditaListaTabela
Public Class EditaMaterial

    Public Espessura As Double = 0
    Public KK As Integer
    Public jjj As Integer
    Public numLinhas As Integer = 0

    Public Rota As String = My.Application.Info.DirectoryPath
    Public Dimensao As String
    Public NomePeca1 As String
    Public Peca As String
    Public NomeTabela As String
    Public DimensaoPeca1 As Integer
    ''' <summary>
    ''' Copied from txtTipo in Prepara and used as the TipoMovel/tipo key in every delete, insert
    ''' and update; a Nothing value is sent as "" through If(Tipo, "").
    ''' </summary>
    Public Tipo As String
    Public rota2 As String
    Public band As Boolean = True

    Public tabela As String = Nothing
    Public ltcCodigo As String = Nothing
    Public CodigoPeca As String
    Public porta As Integer
    Public gaveta As Integer

    ''' <summary>
    ''' Key code of the piece being edited, used in the WHERE clauses of the delete and updates;
    ''' Prepara sets it from CodigoPeca after LerPeca, and in Add mode btnAltera_Click takes it from
    ''' txtCodigoPeca.
    ''' </summary>
    Public PecaAtual As String
    Public GvTipo As Integer
    Public FGvTipo As Integer

    Public VisibFrm1 As Boolean


    Public Tpp As Integer

    ''' <summary>
    ''' Code of the sheet the piece currently uses; LerPeca makes current the DtvChapas row whose
    ''' column 1 equals it after trimming both sides.
    ''' </summary>
    Public Chapa As String = Nothing

    ''' <summary>
    ''' Current outer and inner coating codes; a blank or Nothing value makes LerPeca leave the
    ''' matching checkbox unticked and its list disabled.
    ''' </summary>
    Public RevestimentoExt As String = Nothing
    Public RevestimentoInt As String = Nothing

    ''' <summary>
    ''' Current edge-tape codes per side, mapped in LerPeca as FitaEsq to Cbf3/chkEsquerda, FitaSup
    ''' to Cbf1/chkAcima, FitaDir to Cbf4/chkDireita and FitaInf to Cbf2/chkAbaixo.
    ''' </summary>
    Public FitaEsq As String = Nothing
    Public FitaSup As String = Nothing
    Public FitaDir As String = Nothing
    Public FitaInf As String = Nothing

    ''' <summary>
    ''' True selects new-piece mode: Load skips Prepara, the piece code becomes editable, and
    ''' btnAltera_Click inserts rows into dbo.Pecas instead of updating them.
    ''' </summary>
    Public Add As Boolean = False

    ''' <summary>
    ''' Table names the piece belongs to; in Add mode each entry visited gets its own inserted row,
    ''' and in edit mode the new piece name is copied to the entries other than txtTabela.
    ''' </summary>
    Public listaTabelas As String()

    ''' <summary>
    ''' Returns True when SELECT * on the given name opens a reader and False, after two message
    ''' boxes, when the command throws. The name is concatenated into the SQL text, so it must be a
    ''' bare table name. The reader is closed on both paths.
    ''' </summary>
    Public Function testaTabela(ByVal nome As String) As Boolean

        Dim cmd As System.Data.Common.DbCommand
        Dim dr As System.Data.Common.DbDataReader
        Dim sql As String

        dr = Nothing

        cmd = conexão.CreateCommand

        sql = "SELECT * FROM " & nome

        cmd.CommandText = sql

        Try

            dr = cmd.ExecuteReader
            ' The result of Read is not checked, so an empty table still gives True.
            dr.Read()
            testaTabela = True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            testaTabela = False
            MsgBox("Tabela não existe")
        End Try

        If dr IsNot Nothing Then dr.Close()

    End Function

    ''' <summary>
    ''' Opens the shared connection; only Autodesk.AutoCAD.Runtime.Exception is caught here, so
    ''' other exception types reach the caller.
    ''' </summary>
    Public Sub AbreConexao()


        Try

            conexão.Open()
            If conexão.State = ConnectionState.Open Then
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Saves the dialog. It requires a selected sheet. It reads each optional choice whose checkbox
    ''' is ticked and clears the accessory rows for this piece/table/type. Then it reinserts the
    ''' grid rows and, depending on Add, inserts or updates the piece rows before closing the form.
    ''' </summary>
    Private Sub btnAltera_Click() Handles btnAltera.Click

        Dim j As Integer

        Dim rows As Integer
        Dim opcao As String = Nothing
        Dim Nomepeca As String = Nothing


        Dim ExternoCod As String
        Dim InternoCod As String
        Dim Esquerda As String
        Dim Acima As String
        Dim Direita As String
        Dim Abaixo As String

        Dim ExternoCodigo As String = Nothing
        Dim Dmt As Integer = Nothing


        ' -------------------------------------------
        Dim partes() As String = Nothing
        ' -------------------------------------------

        Dim strtabela As String = Nothing
        Dim strPeca As String = Nothing

        ExternoCod = Nothing
        InternoCod = Nothing
        Esquerda = Nothing
        Acima = Nothing
        Direita = Nothing
        Abaixo = Nothing

        Dmt = Nothing
        Dim Desp As Double = Nothing
        Dim Desperdicio As Double = Nothing

        Dim res2 As Integer = Nothing

        Dim Codigo As String
        Dim Descricao As String
        Dim Valor As Double
        Dim Quant As Integer
        Dim ValorTot As Double
        Dim Tipofixacao As String
        Dim Dist1 As Double
        Dim Dist2 As Double
        Dim TpGv As Integer

        ' Rotation is stored as the text "1" or "0" in the Outros column of dbo.Pecas.
        Dim ChkRotação As Boolean = ChkRotar.Checked

        If ChkRotação = True Then
            TpGv = 1
        Else
            TpGv = 0
        End If

        Dim query9 As String = Nothing


        Dim rdr7 As System.Data.Common.DbDataReader
        rdr7 = Nothing

        Dim rdr6 As System.Data.Common.DbDataReader
        rdr6 = Nothing

        Dim query4 As String = Nothing
        Dim peca As String
        Dim tipo1 As Integer

        Dim rdr3 As System.Data.Common.DbDataReader
        rdr3 = Nothing

        Dim cnt As Integer
        Dim total As Integer

        conexão.Close()
        conexão.Open()

        ' Column 1 of the current sheet row holds the sheet code that is later written to
        ' Material; with no current row the save stops before anything is deleted.
        If IsNothing(DtvChapas.CurrentRow) = False Then
            ltcCodigo = DtvChapas.CurrentRow.Cells(1).Value
        Else
            MsgBox("Não há chapa selecionada para esta peça! Selecione uma chapa.", 48)
            conexão.Close()
            Exit Sub
        End If

        ' A choice is read only when its box is ticked; otherwise the variable stays Nothing and
        ' Trim(Nothing) later writes "" to that column. Unticking the box afterwards raises
        ' CheckedChanged, which disables the control.
        If chkExterno.Checked = True Then
            ExternoCodigo = ListBox1.SelectedValue
            chkExterno.Checked = False
        End If

        If chkInterno.Checked = True Then
            InternoCod = ListBox2.SelectedValue
            chkInterno.Checked = False
        End If

        If chkEsquerda.Checked = True Then
            Esquerda = Cbf3.SelectedValue
            chkEsquerda.Checked = False
        End If

        If chkAcima.Checked = True Then
            Acima = Cbf1.SelectedValue
            chkAcima.Checked = False
        End If

        If chkDireita.Checked = True Then
            Direita = Cbf4.SelectedValue
            chkDireita.Checked = False
        End If

        If chkAbaixo.Checked = True Then
            Abaixo = Cbf2.SelectedValue
            chkAbaixo.Checked = False

        End If


        ' In Add mode the key comes from the typed code, because Prepara never ran to set
        ' PecaAtual.
        If Add = True Then
            PecaAtual = Trim(txtCodigoPeca.Text)
        End If

        Dim nufitas As Integer

        Dim query23 As String

        Try
            conexão.Close()
            conexão.Open()

            ' All stored accessories for this piece, table and type are removed before the grid is
            ' reinserted. This way rows deleted in the grid disappear and saving twice does not
            ' duplicate rows. Both sides are trimmed so stored padding does not break the match.
            query23 = "DELETE FROM dbo.OutrosEscolhidosTabelas Where lTRIM(RTRIM(Peca)) = @Peca and  RTRIM(LTRIM(NomeTabela)) = @NomeTabela And  Ltrim(Rtrim(TipoMovel)) = @TipoMovel"

            Dim cmd1002 As SqlClient.SqlCommand = New SqlClient.SqlCommand(query23, conexão)
            cmd1002.Parameters.AddWithValue("@Peca", RTrim(LTrim(PecaAtual)))
            cmd1002.Parameters.AddWithValue("@NomeTabela", LTrim(RTrim(txtTabela.Text)))
            cmd1002.Parameters.AddWithValue("@TipoMovel", If(Tipo, ""))

            Dim regcounter1 As Integer = cmd1002.ExecuteNonQuery
            conexão.Close()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

        Dim qurr As String
        Dim flag1 As Integer = 0
        Dim rdrx As System.Data.Common.DbDataReader = Nothing
        Dim comando As String = Nothing
        Dim fs As Integer = 1
        Dim rdm As System.Data.Common.DbDataReader = Nothing
        Dim cont = 0
        Dim f = DtvOutros.RowCount

        ' When chkOutros is unticked nothing is reinserted, so the delete above leaves the piece
        ' with no accessories.
        If chkOutros.Checked = True Then

            flag1 = 1

            While cont < f

                ExternoCod = Trim(DtvOutros.Rows(cont).Cells(0).Value)
                Descricao = Trim(DtvOutros.Rows(cont).Cells(1).Value)
                ' Value and quantity are converted implicitly from the trimmed cell text; for
                ' example value 12.5 and quantity 4 give ValorTot 50.
                Valor = Trim(DtvOutros.Rows(cont).Cells(2).Value.ToString)
                Quant = Trim(DtvOutros.Rows(cont).Cells(3).Value.ToString)
                ValorTot = Valor * Quant
                Tipofixacao = DtvOutros.Rows(cont).Cells(4).Value
                Dist1 = DtvOutros.Rows(cont).Cells(5).Value
                Dist2 = DtvOutros.Rows(cont).Cells(6).Value

                ' Grid rows whose code is blank are skipped instead of being inserted.
                If LTrim(RTrim(LCase(ExternoCod))) <> "" Then

                    Try

                        conexão.Close()
                        conexão.Open()
                        qurr = "Insert Into dbo.OutrosEscolhidosTabelas (NomeTabela,Codigo,TipoMovel,Descricao,Peca,NomePeca,Valor,Quantidade, ValorTotal, TipoFix, Dist1, Dist2 ) VALUES (@NomeTabela, @Codigo, @TipoMovel, @Descricao, @Peca, @NomePeca, @Valor, @Quantidade, @ValorTotal, @TipoFix, @Dist1, @Dist2)"
                        Dim cmd20 As SqlClient.SqlCommand = New SqlClient.SqlCommand(qurr, conexão)
                        cmd20.Parameters.AddWithValue("@NomeTabela", txtTabela.Text)
                        ' The code is stored with one space in front of it.
                        cmd20.Parameters.AddWithValue("@Codigo", " " & ExternoCod)
                        cmd20.Parameters.AddWithValue("@TipoMovel", If(Tipo, ""))
                        cmd20.Parameters.AddWithValue("@Descricao", Descricao)
                        cmd20.Parameters.AddWithValue("@Peca", RTrim(LTrim(PecaAtual)))
                        cmd20.Parameters.AddWithValue("@NomePeca", If(PecaAtual, ""))
                        ' Numbers are sent as text produced by CStr, so the formatting follows the
                        ' current culture.
                        cmd20.Parameters.AddWithValue("@Valor", CStr(Valor))
                        cmd20.Parameters.AddWithValue("@Quantidade", CStr(Quant))
                        cmd20.Parameters.AddWithValue("@ValorTotal", CStr(ValorTot))
                        cmd20.Parameters.AddWithValue("@TipoFix", If(Tipofixacao, ""))
                        cmd20.Parameters.AddWithValue("@Dist1", CStr(Dist1))
                        cmd20.Parameters.AddWithValue("@Dist2", CStr(Dist2))

                        Dim regcounter1 As Integer = cmd20.ExecuteNonQuery

                        ' ExecuteNonQuery returns the number of affected rows; 0 means the insert
                        ' added nothing and the user is told.
                        If regcounter1 <= 0 Then
                            MsgBox("Nada foi Inserido  em outros")
                        End If
                        conexão.Close()
                    Catch ex As System.Exception
                        MsgBox("Erro ao inserir acessórios na tabela: " & ex.Message)
                    End Try

                End If

                cont = cont + 1

            End While

        End If
        ' Add mode: one dbo.Pecas row is inserted per table name in listaTabelas. Each row has the
        ' same piece data, EnderecoEspessura fixed to "15" and the chosen sheet, coatings and
        ' tapes.
        If Add = True Then

            Try

                ' The Try wraps the whole loop, so the first failing insert stops the remaining
                ' ones and shows the full exception text.
                For x = 0 To listaTabelas.GetUpperBound(0) - 1
                    conexão.Close()
                    conexão.Open()

                    qurr = "INSERT INTO dbo.Pecas (NomeTabela,Tipo,Peça,NomePeca,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) " & _
                                         " VALUES (@NomeTabela, @Tipo, @Peca, @NomePeca, @EnderecoEspessura, @Material, @RevestimentoExt, @RevestimentoInt, @FitaEsq, @FitaAcima, @FitaDir, @FitaAbaixo, @Outros)  "
                    Dim cmd1001 As SqlClient.SqlCommand = New SqlClient.SqlCommand(qurr, conexão)
                    cmd1001.Parameters.AddWithValue("@NomeTabela", If(listaTabelas(x), ""))
                    cmd1001.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
                    cmd1001.Parameters.AddWithValue("@Peca", Trim(txtCodigoPeca.Text))
                    cmd1001.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
                    cmd1001.Parameters.AddWithValue("@EnderecoEspessura", CStr(15))
                    cmd1001.Parameters.AddWithValue("@Material", Trim(ltcCodigo))
                    cmd1001.Parameters.AddWithValue("@RevestimentoExt", Trim(ExternoCodigo))
                    cmd1001.Parameters.AddWithValue("@RevestimentoInt", Trim(InternoCod))
                    cmd1001.Parameters.AddWithValue("@FitaEsq", Trim(Esquerda))
                    cmd1001.Parameters.AddWithValue("@FitaAcima", Trim(Acima))
                    cmd1001.Parameters.AddWithValue("@FitaDir", Trim(Direita))
                    cmd1001.Parameters.AddWithValue("@FitaAbaixo", Trim(Abaixo))
                    cmd1001.Parameters.AddWithValue("@Outros", CStr(TpGv))
                    Dim regcounter2 As Integer = cmd1001.ExecuteNonQuery()
                    conexão.Close()
                Next

            Catch ex As System.Exception
                MsgBox(ex.Message & " --> " & ex.ToString)
            End Try

            ' The form closes whether or not the inserts succeeded.
            Me.Close()
        Else

            Dim rturn As String

            Try

                conexão.Close()
                conexão.Open()

                ' Edit mode: the row for the current table is fully rewritten. It is matched on
                ' the trimmed piece code, table name and type, so untrimmed padding in the stored
                ' columns still matches.
                rturn = "UPDATE dbo.Pecas SET NomePeca= @NomePeca, Material= @Material, RevestimentoExt = @RevestimentoExt,RevestimentoInt = @RevestimentoInt,FitaEsq = @FitaEsq,FitaDir= @FitaDir,FitaAcima= @FitaAcima,FitaAbaixo= @FitaAbaixo, Outros = @Outros WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and " & _
                                 "(RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and " & _
                                 "(Ltrim(Rtrim(tipo)) = @Tipo))"

                Dim cmd11 As SqlClient.SqlCommand = New SqlClient.SqlCommand(rturn, conexão)
                cmd11.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
                cmd11.Parameters.AddWithValue("@Material", Trim(ltcCodigo))
                cmd11.Parameters.AddWithValue("@RevestimentoExt", Trim(ExternoCodigo))
                cmd11.Parameters.AddWithValue("@RevestimentoInt", Trim(InternoCod))
                cmd11.Parameters.AddWithValue("@FitaEsq", Trim(Esquerda))
                cmd11.Parameters.AddWithValue("@FitaDir", Trim(Direita))
                cmd11.Parameters.AddWithValue("@FitaAcima", Trim(Acima))
                cmd11.Parameters.AddWithValue("@FitaAbaixo", Trim(Abaixo))
                cmd11.Parameters.AddWithValue("@Outros", CStr(TpGv))
                cmd11.Parameters.AddWithValue("@Peca", Trim(RTrim(LTrim(PecaAtual))))
                cmd11.Parameters.AddWithValue("@NomeTabela", Trim(RTrim(LTrim(txtTabela.Text))))
                cmd11.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
                Dim regcounter As Integer = cmd11.ExecuteNonQuery()
                conexão.Close()


                ' Only the piece name is copied to the piece's rows in the other tables of
                ' listaTabelas. The current table is skipped because the full update above already
                ' covered it.
                For x = 0 To listaTabelas.GetUpperBound(0) - 1
                    If listaTabelas(x) = Trim(RTrim(LTrim(txtTabela.Text))) Then
                        'pula
                    Else
                        conexão.Close()
                        conexão.Open()
                        rturn = "UPDATE dbo.Pecas SET NomePeca= @NomePeca WHERE ((LTRIM(RTRIM(Peça)) = @Peca) and " & _
                                     "(RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) and " & _
                                     "(Ltrim(Rtrim(tipo)) = @Tipo))"

                        Dim cmd111 As SqlClient.SqlCommand = New SqlClient.SqlCommand(rturn, conexão)
                        cmd111.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
                        cmd111.Parameters.AddWithValue("@Peca", Trim(RTrim(LTrim(PecaAtual))))
                        cmd111.Parameters.AddWithValue("@NomeTabela", If(listaTabelas(x), ""))
                        cmd111.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
                        Dim regcounter111 As Integer = cmd111.ExecuteNonQuery()
                        conexão.Close()
                    End If
                Next

            Catch ex As System.Exception
                MsgBox(ex.Message & " --> " & ex.ToString)
            End Try

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closes without saving anything.
    ''' </summary>
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub PreencherTipos()

    End Sub

    ''' <summary>
    ''' Sets up edit mode. The lists are filled first because LerPeca searches the items of these
    ''' controls. Tipo is read before LerPeca because LerPeca filters accessory rows by it.
    ''' CheckBoxState then syncs the enabled state, and ImgsChapas draws the sheet thumbnails.
    ''' </summary>
    Public Sub Prepara()

        PreencherListas("Chapas", DtvChapas, Nothing, Nothing)

        PreencherListas("Fitas", Nothing, Cbf1, Nothing)
        PreencherListas("Fitas", Nothing, Cbf2, Nothing)
        PreencherListas("Fitas", Nothing, Cbf3, Nothing)
        PreencherListas("Fitas", Nothing, Cbf4, Nothing)

        PreencherListas("Outros", Nothing, CbOutros, Nothing)

        PreencherListas("Revestimento", Nothing, Nothing, ListBox1)
        PreencherListas("Revestimento", Nothing, Nothing, ListBox2)


        ' Called for its place in the setup order; its body is empty.
        PreencherTipos()

        Dim modelo As String = Nothing
        Dim nivel As String = Nothing
        Dim fita As String = Nothing
        Dim valor As Double

        txtTabela.Text = NomeTabela
        txtCodigoPeca.ReadOnly = True

        txtCodigoPeca.Text = CodigoPeca
        txtPeca.Text = NomePeca1

        ' Tipo takes whatever text txtTipo holds at this moment.
        Tipo = txtTipo.Text

        Try

            ' PecaAtual is only set after LerPeca returns, so an exception caught below leaves it
            ' unchanged.
            LerPeca(CodigoPeca)
            PecaAtual = CodigoPeca

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

            MsgBox(ex.Message)

        End Try

        CheckBoxState()

        ImgsChapas()

    End Sub

    ''' <summary>
    ''' Puts the current values stored in the public fields into the controls and loads this piece's
    ''' stored accessories into DtvOutros. The controls must already be filled by PreencherListas.
    ''' </summary>
    Public Sub LerPeca(ByVal nomeatual As String)
        'LER CHAPAS

        Dim query As String
        Dim cmd As SqlClient.SqlCommand
        Dim adp As SqlClient.SqlDataAdapter
        Dim Data_Set As DataSet
        Dim Esp As Double = Nothing
        Dim Revext As Double = Nothing
        Dim rdr As System.Data.Common.DbDataReader = Nothing

        Dim nome As String = Nothing
        Dim filtro As Boolean = False
        Dim v(100) As String

        filtro = True

        Dim Esp1 As Double

        Peca = CodigoPeca

        Dim i As Integer = 0

        ' r is the last row index; the search only runs when r > 0, that is, when the grid has at
        ' least two rows.
        Dim r = DtvChapas.Rows.Count - 1

        If r > 0 Then
            While i <= r
                nome = DtvChapas.Rows(i).Cells(1).Value.ToString
                If String.Compare(RTrim(LTrim(nome)), LTrim(RTrim(Me.Chapa))) = 0 Then
                    ' A hidden row cannot become current, so on a match in a hidden row the loop
                    ' stops without selecting anything.
                    If DtvChapas.Item(1, i).Visible = False Then
                        Exit While
                    End If
                    DtvChapas.CurrentCell = DtvChapas.Item(1, i)
                    Exit While

                End If
                i = i + 1
            End While
        End If

        ' LTrim of Nothing yields "", so Nothing and blank both count as no coating. Otherwise
        ' each item is selected in turn until its value matches. With items A, B, C and value B
        ' the list ends on index 1; with a value not present it ends on the last item.
        If String.Compare(LTrim(RTrim(Me.RevestimentoExt)), "") = 0 Then
            Me.chkExterno.Checked = False
            Me.ListBox1.Enabled = False
        Else
            i = 0
            Me.chkExterno.Checked = True
            While i < Me.ListBox1.Items.Count
                Me.ListBox1.SetSelected(i, True)
                nome = Me.ListBox1.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.RevestimentoExt))) = 0 Then
                    Me.ListBox1.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If

        If String.Compare(LTrim(RTrim(Me.RevestimentoInt)), "") = 0 Then
            Me.chkInterno.Checked = False
            Me.ListBox2.Enabled = False
        Else
            i = 0
            Me.chkInterno.Checked = True
            While i < Me.ListBox2.Items.Count
                Me.ListBox2.SetSelected(i, True)
                nome = Me.ListBox2.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.RevestimentoInt))) = 0 Then
                    Me.ListBox2.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If

        ' Same walk as the coatings, moving SelectedIndex until SelectedValue (column 0 of the
        ' Fitas table) equals the stored tape code.
        If String.Compare(LTrim(RTrim(Me.FitaEsq)), "") = 0 Then
            Me.chkEsquerda.Checked = False
            Me.Cbf3.Enabled = False
        Else
            i = 0
            Me.chkEsquerda.Checked = True
            While i < Me.Cbf3.Items.Count
                Me.Cbf3.SelectedIndex = i
                nome = Me.Cbf3.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.FitaEsq))) = 0 Then
                    Me.Cbf3.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If

        If String.Compare(LTrim(RTrim(Me.FitaSup)), "") = 0 Then
            Me.Cbf1.Enabled = False
            Me.chkAcima.Checked = False
        Else
            i = 0
            Me.chkAcima.Checked = True
            While i < Me.Cbf1.Items.Count
                Me.Cbf1.SelectedIndex = i
                nome = Me.Cbf1.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.FitaSup))) = 0 Then
                    Me.Cbf1.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If


        If String.Compare(LTrim(RTrim(Me.FitaDir)), "") = 0 Then
            Me.Cbf4.Enabled = False
            Me.chkDireita.Checked = False
        Else
            i = 0
            Me.chkDireita.Checked = True
            While i < Me.Cbf4.Items.Count
                Me.Cbf4.SelectedIndex = i
                nome = Me.Cbf4.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.FitaDir))) = 0 Then
                    Me.Cbf4.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If

        If String.Compare(LTrim(RTrim(Me.FitaInf)), "") = 0 Then
            Me.Cbf2.Enabled = False
            Me.chkAbaixo.Checked = False
        Else
            i = 0
            Me.chkAbaixo.Checked = True
            While i < Me.Cbf2.Items.Count
                Me.Cbf2.SelectedIndex = i
                nome = Me.Cbf2.SelectedValue
                If String.Compare(LTrim(RTrim(nome)), LTrim(RTrim(Me.FitaInf))) = 0 Then
                    Me.Cbf2.SelectedIndex = i
                    Exit While
                End If
                i = i + 1
            End While
        End If

        ' The whole table is loaded and filtered in memory by column position: 0 table, 1 code, 2
        ' type, 3 description, 4 piece, 7 value, 8 quantity, 10 to 12 fixation type and distances.
        ' A change in the table's column order changes what is read.
        query = "Select * FROM dbo.OutrosEscolhidosTabelas"
        cmd = New SqlClient.SqlCommand(query, conexão)
        adp = New SqlClient.SqlDataAdapter(cmd)
        Data_Set = New DataSet
        adp.Fill(Data_Set, "OutrosEscolhidosTabelas")
        Dim ExternoCod As String = Nothing
        Dim hfd As Double
        Dim qwe As Double
        hfd = 0
        qwe = 0

        Dim drow As DataRow


        For Each drow In Data_Set.Tables("OutrosEscolhidosTabelas").Rows

            ' Tipo is compared as it is, while the stored type is trimmed.
            If LTrim(RTrim(drow.Item(4).ToString)) = (RTrim(LTrim(nomeatual))) And LTrim(RTrim(drow.Item(0).ToString)) = Trim(txtTabela.Text) And LTrim(RTrim(drow.Item(2).ToString)) = Tipo Then

                ' A matching row with a blank code unticks chkOutros and disables the grid; the
                ' last matching row decides the final state.
                If (String.Compare(LTrim(RTrim(drow.Item(1).ToString)), "")) <> 0 Then
                    chkOutros.Checked = True
                    DtvOutros.Enabled = True

                    ExternoCod = Nothing
                    hfd = 0
                    qwe = 0

                    ' A DBNull cell gives "" from ToString, which equals Nothing in a VB string
                    ' comparison, so empty columns keep the defaults Nothing, 0 and 0.
                    If drow.Item(10).ToString <> Nothing Then
                        ExternoCod = drow.Item(10).ToString
                    End If
                    If drow.Item(11).ToString <> Nothing Then
                        hfd = drow.Item(11).ToString
                    End If
                    If drow.Item(12).ToString <> Nothing Then
                        qwe = drow.Item(12).ToString
                    End If


                    ' The cell order code, description, value, quantity, fixation, distance 1,
                    ' distance 2 is the order btnAltera_Click reads back from cells 0 to 6.
                    DtvOutros.Rows.Add(drow.Item(1).ToString.TrimEnd, drow.Item(3).ToString.TrimEnd, drow.Item(7).ToString, drow.Item(8).ToString, ExternoCod, hfd, qwe)
                Else
                    chkOutros.Checked = False
                    DtvOutros.Enabled = False
                End If

            End If
        Next

        If filtro Then
        Else
            MsgBox("Essa tabela não tem materiais alocados!" & vbNewLine & _
                   "Acesse o recurso 'Criar tabela' na tela do orçamento.", MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Adds an accessory row for the item chosen in CbOutros, with the quantity typed in TextBox1.
    ''' The Outros table is reloaded on each click, and every row whose column 0 equals the selected
    ''' value is appended with code, description, price (column 2) and the typed quantity. The
    ''' fixation and distance cells stay empty. TextBox1 is cleared on every path.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim V As String = TextBox1.Text
        Dim K As Integer
        Dim numcolunas As Integer
        Dim strq As String

        K = Cbf3.SelectedIndex

        strq = "Select * from Outros"
        Dim cmdv As SqlClient.SqlCommand = New SqlClient.SqlCommand(strq, conexão)
        Dim adpv As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdv)
        Dim Data_Setv As DataSet = New DataSet
        adpv.Fill(Data_Setv, "Outros")
        numcolunas = Data_Setv.Tables("Outros").Rows.Count

        ' IsNumeric also accepts decimals such as "2.5", so that text passes this check.
        If IsNumeric(V) Then


            Dim drowv As DataRow

            For Each drowv In Data_Setv.Tables("Outros").Rows

                If (String.Compare(CStr(CbOutros.SelectedValue), drowv.Item(0).ToString)) = 0 Then

                    DtvOutros.Rows.Add(drowv.Item(0).ToString, drowv.Item(1).ToString, drowv.Item(2).ToString, (TextBox1.Text))
                    Me.Refresh()
                    Me.Update()
                    DtvOutros.ClearSelection()
                End If
            Next


        ElseIf V = "" Then
            MsgBox("Valor VAZIO Não é um valor inteiro válido! corrija esta informação.")
        Else
            MsgBox(V & " " & "Não é um valor inteiro válido! corrija esta informação.")
        End If

        TextBox1.Text = ""

    End Sub

    ''' <summary>
    ''' Each side checkbox enables only its own tape combo, following the same mapping used in
    ''' LerPeca and CheckBoxState.
    ''' </summary>
    Private Sub chkEsquerda_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsquerda.CheckedChanged
        If chkEsquerda.Checked = True Then
            Cbf3.Enabled = True
        Else
            Cbf3.Enabled = False
        End If
    End Sub

    Private Sub chkAcima_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAcima.CheckedChanged
        If chkAcima.Checked = True Then
            Cbf1.Enabled = True
        Else
            Cbf1.Enabled = False
        End If
    End Sub

    Private Sub chkDireita_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDireita.CheckedChanged
        If chkDireita.Checked = True Then
            Cbf4.Enabled = True
        Else
            Cbf4.Enabled = False
        End If
    End Sub

    Private Sub chkAbaixo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbaixo.CheckedChanged
        If chkAbaixo.Checked = True Then
            Cbf2.Enabled = True
        Else
            Cbf2.Enabled = False
        End If
    End Sub

    Private Sub chkExterno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExterno.CheckedChanged
        If chkExterno.Checked = True Then
            ListBox1.Enabled = True
        Else
            ListBox1.Enabled = False
        End If
    End Sub

    Private Sub chkInterno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInterno.CheckedChanged
        If chkInterno.Checked = True Then
            ListBox2.Enabled = True
        Else
            ListBox2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the current accessory row; with no current row it does nothing. The database only
    ''' changes on the next save.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim KL As Integer
        If DtvOutros.CurrentRow Is Nothing Then Exit Sub
        KL = DtvOutros.CurrentRow.Index

        DtvOutros.Rows.RemoveAt(KL)
    End Sub

    ''' <summary>
    ''' Ticking or unticking enables or disables, as one group, the add and remove buttons, the
    ''' accessory combo, the quantity box and the grid.
    ''' </summary>
    Private Sub chkOutros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutros.CheckedChanged
        If chkOutros.Checked = True Then
            Button1.Enabled = True
            Button2.Enabled = True
            CbOutros.Enabled = True
            TextBox1.Enabled = True
            DtvOutros.Enabled = True
        Else
            Button1.Enabled = False
            Button2.Enabled = False
            CbOutros.Enabled = False
            TextBox1.Enabled = False
            DtvOutros.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Chooses the mode from Add. False runs Prepara, which preselects the stored values. True
    ''' hides the table name, makes the code editable and only fills the lists, leaving nothing
    ''' preselected.
    ''' </summary>
    Private Sub EditaMaterial_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        If Add = 0 Then
            Prepara()

        Else
            Label2.Visible = False
            txtTabela.Visible = False

            txtCodigoPeca.ReadOnly = False

            PreencherListas("Chapas", DtvChapas, Nothing, Nothing)

            PreencherListas("Fitas", Nothing, Cbf1, Nothing)
            PreencherListas("Fitas", Nothing, Cbf2, Nothing)
            PreencherListas("Fitas", Nothing, Cbf3, Nothing)
            PreencherListas("Fitas", Nothing, Cbf4, Nothing)

            PreencherListas("Outros", Nothing, CbOutros, Nothing)

            PreencherListas("Revestimento", Nothing, Nothing, ListBox1)
            PreencherListas("Revestimento", Nothing, Nothing, ListBox2)

        End If
    End Sub

    ''' <summary>
    ''' Applies the enabled state of every dependent control from its checkbox. Setting Checked to
    ''' the value it already has raises no CheckedChanged, so after LerPeca some controls would
    ''' otherwise not match their boxes.
    ''' </summary>
    Private Sub CheckBoxState()

        If chkOutros.Checked = True Then
            Button1.Enabled = True
            Button2.Enabled = True
            CbOutros.Enabled = True
            TextBox1.Enabled = True
            DtvOutros.Enabled = True
        Else
            Button1.Enabled = False
            Button2.Enabled = False
            CbOutros.Enabled = False
            TextBox1.Enabled = False
            DtvOutros.Enabled = False
        End If

        If chkEsquerda.Checked = True Then
            Cbf3.Enabled = True
        Else
            Cbf3.Enabled = False
        End If

        If chkAcima.Checked = True Then
            Cbf1.Enabled = True
        Else
            Cbf1.Enabled = False
        End If

        If chkDireita.Checked = True Then
            Cbf4.Enabled = True
        Else
            Cbf4.Enabled = False
        End If

        If chkAbaixo.Checked = True Then
            Cbf2.Enabled = True
        Else
            Cbf2.Enabled = False
        End If

        If chkExterno.Checked = True Then
            ListBox1.Enabled = True
        Else
            ListBox1.Enabled = False
        End If

        If chkInterno.Checked = True Then
            ListBox2.Enabled = True
        Else
            ListBox2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Loads every row of the named table into a new DataSet and binds it to whichever of the grid,
    ''' combo or list is not Nothing. The name is concatenated into the SQL text. Each call creates
    ''' its own DataSet, so the four tape combos filled from the same table keep independent
    ''' selections.
    ''' </summary>
    Public Sub PreencherListas(ByVal nometabela As String, ByVal dtv As DataGridView, _
                               ByVal cbx As ComboBox, ByVal ltx As ListBox)
        Try

            Dim strq As String = "SELECT * FROM " & nometabela & ""
            Dim cmdv As SqlClient.SqlCommand = New SqlClient.SqlCommand(strq, conexão)
            Dim adpv As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdv)
            Dim Data_Setv As DataSet = New DataSet

            adpv.Fill(Data_Setv, nometabela)
            ' Lets the window process pending messages while the lists are being filled.
            Application.DoEvents()

            ' The grid shows the table directly, with column 1 at 70 and column 2 at 230 pixels
            ' wide.
            If Not IsNothing(dtv) Then
                dtv.DataSource = Data_Setv.Tables(nometabela)
                dtv.Columns(1).Width = 70
                dtv.Columns(2).Width = 230
            End If

            If Not IsNothing(cbx) Then

                ' The combo displays column 1 and returns column 0 as SelectedValue; that column 0
                ' code is what btnAltera_Click stores.
                cbx.DataSource = Data_Setv.Tables(nometabela)
                cbx.DisplayMember = Data_Setv.Tables(nometabela).Columns(1).ColumnName
                cbx.ValueMember = Data_Setv.Tables(nometabela).Columns(0).ColumnName

            End If

            If Not IsNothing(ltx) Then

                ltx.DataSource = Data_Setv.Tables(nometabela)
                ltx.DisplayMember = Data_Setv.Tables(nometabela).Columns(1).ColumnName
                ltx.ValueMember = Data_Setv.Tables(nometabela).Columns(0).ColumnName

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets column 0 of each sheet row to a thumbnail. It loads the image path in column 12 when
    ''' the file exists and falls back to the resource image otherwise. The image is copied with New
    ''' Bitmap inside Using so the file is not kept open. Any image already in the cell is disposed
    ''' before it is replaced.
    ''' </summary>
    Private Sub ImgsChapas()
        Dim dw As DataGridViewRow

        For Each dw In DtvChapas.Rows
            Dim img As Bitmap = My.Resources.image

            If (System.IO.File.Exists(dw.Cells(12).Value)) Then
                img.Dispose()
                Using src As Image = Image.FromFile(dw.Cells(12).Value)
                    img = New Bitmap(src)
                End Using
            End If

            If TypeOf dw.Cells(0).Value Is Image Then
                CType(dw.Cells(0).Value, Image).Dispose()
            End If
            dw.Cells(0).Value = img

        Next
    End Sub

    Private Sub FiltrarChapas(ByVal Esp As Double)

        ' The current row of a DataGridView cannot be hidden, so the current cell is cleared
        ' before rows are made invisible.
        DtvChapas.CurrentCell = Nothing

        Esp = Replace(Esp, ",", ".")

        Try

            Dim cnt As Integer
            Dim Total As Integer
            Dim cont As Integer

            cont = DtvChapas.Rows.Count - 1
            cnt = cont

            ' Rows are hidden from the end backwards, and then only rows whose column 5, with
            ' commas turned into dots, equals Esp are shown again.
            While cnt <> 0
                DtvChapas.Rows(cnt).Visible = False
                cnt = cnt - 1
            End While

            cnt = 0
            cont = 0

            While cont <> DtvChapas.Rows.Count
                If Replace(DtvChapas.Item(5, cont).Value, ",", ".") = Esp Then
                    DtvChapas.Rows(cont).Visible = True
                End If

                cnt = 0
                cont = cont + 1

            End While


        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            If IsNothing(ex) Then
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Thumbnails are assigned again after every sort of the sheet grid.
    ''' </summary>
    Private Sub DtvChapas_Sorted(sender As Object, e As EventArgs) Handles DtvChapas.Sorted
        ImgsChapas()
    End Sub

    ''' <summary>
    ''' When a sheet row is clicked, the tape code in its column 14 is looked up in dbo.Fitas. If
    ''' found, it becomes the selected value of all four tape combos. If it is not found, the combos
    ''' keep their current choice.
    ''' </summary>
    Private Sub DtvChapas_CellClick() Handles DtvChapas.CellClick


        Try

            Dim rowindex As Integer = DtvChapas.CurrentRow.Index

            Dim codwe As String

            codwe = LTrim(RTrim(DtvChapas.Item(14, rowindex).Value))

            Dim querygf As String = "SELECT * FROM dbo.Fitas"

            Dim cmdwer As SqlClient.SqlCommand = New SqlClient.SqlCommand(querygf, conexão)
            Dim adpwer As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdwer)
            Dim Data_SetPeca As DataSet = New DataSet


            adpwer.Fill(Data_SetPeca, "Fitas")

            Dim drwer As DataRow

            For Each drwer In Data_SetPeca.Tables("Fitas").Rows

                If codwe = LTrim(RTrim(drwer.Item(0).ToString)) Then

                    Me.Cbf1.SelectedValue = drwer.Item(0).ToString
                    Exit For

                End If
            Next

            For Each drwer In Data_SetPeca.Tables("Fitas").Rows

                If codwe = LTrim(RTrim(drwer.Item(0).ToString)) Then

                    Me.Cbf2.SelectedValue = drwer.Item(0).ToString
                    Exit For

                End If
            Next

            For Each drwer In Data_SetPeca.Tables("Fitas").Rows

                If codwe = LTrim(RTrim(drwer.Item(0).ToString)) Then

                    Me.Cbf3.SelectedValue = drwer.Item(0).ToString
                    Exit For

                End If
            Next

            For Each drwer In Data_SetPeca.Tables("Fitas").Rows

                If codwe = LTrim(RTrim(drwer.Item(0).ToString)) Then

                    Me.Cbf4.SelectedValue = drwer.Item(0).ToString
                    Exit For

                End If
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Handling DataError stops the grid from showing its default error dialog; the handler ignores
    ''' the error.
    ''' </summary>
    Private Sub DtvOutros_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvOutros.DataError
        If IsNothing(e) Then

        End If
    End Sub
End Class
End Namespace
