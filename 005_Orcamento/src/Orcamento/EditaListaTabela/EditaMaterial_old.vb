' Edits or adds one piece of a furniture table: its board (chapa), outer and inner coverings, four
' edge tapes, a rotate flag and a list of extra items with quantities. The caller fills the public
' fields (Add, CodigoPeca, NomePeca1, NomeTabela, Tipo, Chapa, the covering and tape fields,
' listaTabelas) before showing the form. On Load, add mode only fills the pick lists, while edit
' mode runs Prepara, which fills them, lets LerPeca select the stored values and rebuild the
' extra-item grid, then records PecaAtual and TipoAtual. btnAltera_Click writes everything back:
' it rewrites OutrosEscolhidosTabelas, then either inserts into dbo.Pecas or updates it, and
' closes the form. Every database step goes through the connection conexão, closing and reopening
' it first.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO

Namespace Orcamento.EditaListaTabela
Public Class EditaMaterial_old
    ''' <summary>
    ''' Thickness value, never read by the code in this class.
    ''' </summary>
    Public Espessura As Double = 0
    Public KK As Integer
    Public jjj As Integer
    Public numLinhas As Integer = 0
    Public Rota As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Dimensao is never read here. NomePeca1 is the piece name that Prepara copies into txtPeca.
    ''' </summary>
    Public Dimensao As String, NomePeca1 As String
    Public Peca As String
    ''' <summary>
    ''' Name of the table being edited. Prepara shows it in txtTabela, and the save and LerPeca read
    ''' it back from that box, not from this field.
    ''' </summary>
    Public NomeTabela As String
    Public DimensaoPeca1 As Integer
    ''' <summary>
    ''' Type code: INF, SUP, TOT or INT. Any other value is shown as the fifth combo entry. Prepara
    ''' maps it to a combo index, and btnAltera_Click maps the index back, so index 4 is saved as
    ''' IRR.
    ''' </summary>
    Public Tipo As String
    Public rota2 As String

    Public band As Boolean = True
    Public tabela As String = Nothing
    Public ltcCodigo As String = Nothing
    ''' <summary>
    ''' Code of the piece, the key together with table name and type. In edit mode it becomes
    ''' PecaAtual and can no longer be typed over.
    ''' </summary>
    Public CodigoPeca As String
    Public porta, gaveta As Integer
    ''' <summary>
    ''' PecaAtual and TipoAtual hold the piece code and type as they were when the form was loaded.
    ''' The edit-mode save uses them to find the rows to delete and update.
    ''' </summary>
    Public PecaAtual As String
    Public TipoAtual As String
    Public GvTipo As Integer
    Public FGvTipo As Integer
    Public VisibFrm1 As Boolean
    Public Tpp As Integer
    ''' <summary>
    ''' Stored values of the piece, set by the caller. LerPeca compares them trimmed against the
    ''' grid and lists. A blank or Nothing value leaves that item unchecked, because LTrim(Nothing)
    ''' gives an empty string.
    ''' </summary>
    Public Chapa As String = Nothing
    Public RevestimentoExt As String = Nothing
    Public RevestimentoInt As String = Nothing
    Public FitaEsq As String = Nothing
    Public FitaSup As String = Nothing
    Public FitaDir As String = Nothing
    Public FitaInf As String = Nothing
    ''' <summary>
    ''' True puts the form in add mode. Load skips Prepara, the code box becomes editable, and the
    ''' save inserts a row into each table in listaTabelas instead of updating one.
    ''' </summary>
    Public Add As Boolean = False
    ''' <summary>
    ''' Every loop over this array stops at GetUpperBound(0) - 1, so its last element is not used.
    ''' With elements 0 to 3, only tables 0, 1 and 2 are written.
    ''' </summary>
    Public listaTabelas() As String

    ''' <summary>
    ''' This returns True when the query on the table named by nome runs, whether or not it
    ''' returns rows.
    ''' </summary>
    Public Function testaTabela(ByVal nome As String) As Boolean

        Dim Registro As DbDataReader = Nothing

        Dim comando As DbCommand = conexão.CreateCommand
        Dim sSql As String = "SELECT * FROM " & nome
        comando.CommandText = sSql

        Try
            Registro = comando.ExecuteReader()
            Registro.Read()
            testaTabela = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            testaTabela = False
            MsgBox("Tabela não existe")
        End Try
        ' Registro stays Nothing when ExecuteReader throws, so the reader is closed only when it
        ' was opened.
        If Registro IsNot Nothing Then Registro.Close()
        Return testaTabela
    End Function

    ''' <summary>
    ''' Opens conexão. The Catch takes only AutoCAD runtime exceptions, so any other failure from
    ''' Open reaches the caller.
    ''' </summary>
    Public Sub AbreConexao()

        Dim STS As System.Data.ConnectionState

        Try
            conexão.Open()
            STS = conexão.State
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the form. It first deletes the piece's extra items and inserts them again from the
    ''' grid. In add mode it then inserts the piece into each listed table. In edit mode it updates
    ''' the piece in the current table and copies the new name to the same piece in the other
    ''' tables. The form closes in both modes.
    ''' </summary>
    Private Sub btnAltera_Click() Handles btnAltera.Click

        Dim iControle00 As Boolean = True
        Dim iRevestimentoEXT As String = Nothing
        Dim iRevestimentoINT As String = Nothing
        Dim iFitaEsq As String = Nothing
        Dim iFitaSup As String = Nothing
        Dim iFitaDir As String = Nothing
        Dim iFitaInf As String = Nothing
        Dim iItensOutros As String = Nothing
        Dim valorItensOutros As Double = 0
        Dim valorTotalItens As Double = 0
        Dim qtdItensOutros As Integer = 0
        Dim tipoFixineo As String = Nothing
        Dim distFix1 As String = Nothing
        Dim valorFix As Double = 0
        Dim valorFix2 As Double = 0
        Dim iRotar As Integer = 0
        Dim i As Integer
        Dim n As Integer
        ' The rotate box is stored in the Outros column as "1" when checked and "0" otherwise.
        If ChkRotar.Checked = iControle00 Then
            iRotar = 1
        Else : iRotar = 0
        End If

        ' Closing before opening puts conexão in a known open state, whatever the earlier steps
        ' left it in.
        conexão.Close()
        conexão.Open()

        ' The index order matches PreencherTipos. ESPECIAIS at index 4, or no selection at all, is
        ' saved as IRR.
        Select Case CbTipos.SelectedIndex
            Case 0
                Tipo = "INF"
            Case 1
                Tipo = "SUP"
            Case 2
                Tipo = "TOT"
            Case 3
                Tipo = "INT"
            Case Else
                Tipo = "IRR"
        End Select

        ' Nothing is written unless a board row is selected. Cell 1 of that row is the board code
        ' saved as Material.
        If IsNothing(DtvChapas.CurrentRow) = False Then
            ltcCodigo = DtvChapas.CurrentRow.Cells(1).Value
        Else
            MsgBox("Não há chapa selecionada para esta peça! Selecione uma chapa.", MsgBoxStyle.Exclamation)
            conexão.Close()
            Exit Sub
        End If


        ' An optional value is read only while its check box is checked, so an unchecked item
        ' stays Nothing and Trim turns it into an empty string in the SQL. Clearing each box
        ' afterwards runs its CheckedChanged handler, which disables the picker. Cbf3 is the left
        ' tape, Cbf1 the top, Cbf4 the right and Cbf2 the bottom.
        If chkExterno.Checked Then
            iRevestimentoEXT = ListBox1.SelectedValue
            chkExterno.Checked = False
        End If
        If chkInterno.Checked Then
            iRevestimentoINT = ListBox2.SelectedValue
            chkInterno.Checked = False
        End If
        If chkEsquerda.Checked Then
            iFitaEsq = Cbf3.SelectedValue
            chkEsquerda.Checked = False
        End If
        If chkAcima.Checked Then
            iFitaSup = Cbf1.SelectedValue
            chkAcima.Checked = False
        End If
        If chkDireita.Checked Then
            iFitaDir = Cbf4.SelectedValue
            chkDireita.Checked = False
        End If

        If chkAbaixo.Checked Then
            iFitaInf = Cbf2.SelectedValue
            chkAbaixo.Checked = False
        End If


        ' All extra items stored for the piece, table and type are removed first, so the grid
        ' becomes the complete set when it is inserted again below. The key uses PecaAtual and
        ' txtTabela, with Tipo in add mode and TipoAtual in edit mode. Only AutoCAD runtime
        ' exceptions are caught here.
        Try
            conexão.Close()
            conexão.Open()
            Dim sSql As String = "DELETE FROM dbo.OutrosEscolhidosTabelas Where lTRIM(RTRIM(Peca)) = @Peca" _
                                & " and  RTRIM(LTRIM(NomeTabela)) = @NomeTabela" _
                                                & " And  Ltrim(Rtrim(TipoMovel)) = @TipoMovel"

            Dim cmd As New Data.SqlClient.SqlCommand(sSql, conexão)
            cmd.Parameters.AddWithValue("@Peca", RTrim(LTrim(PecaAtual)))
            cmd.Parameters.AddWithValue("@NomeTabela", LTrim(RTrim(txtTabela.Text)))
            cmd.Parameters.AddWithValue("@TipoMovel", If(Add, Tipo, TipoAtual))
            cmd.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

        'alterações na tabela OutrosEscolhidosTabelas
        i = 0
        ' The count covers every grid row. Rows whose first cell is blank are skipped further
        ' down.
        n = DtvOutros.RowCount

        If chkOutros.Checked Then
            Do While i < n
                iItensOutros = Trim(DtvOutros.Rows(i).Cells(0).Value)
                tipoFixineo = Trim(DtvOutros.Rows(i).Cells(1).Value)
                ' Cell text is converted implicitly to Double and Integer. For example, value 12.5
                ' and quantity 4 give a total of 50.
                valorItensOutros = Trim(DtvOutros.Rows(i).Cells(2).Value.ToString)
                qtdItensOutros = Trim(DtvOutros.Rows(i).Cells(3).Value.ToString)
                valorTotalItens = valorItensOutros * qtdItensOutros
                ' Cells 4 to 6 are the fixing type and two distances. LerPeca fills them from
                ' columns 10 to 12 of the stored rows, and rows added with Button1 leave them
                ' empty, which saves as "" and 0.
                distFix1 = DtvOutros.Rows(i).Cells(4).Value
                valorFix = DtvOutros.Rows(i).Cells(5).Value
                valorFix2 = DtvOutros.Rows(i).Cells(6).Value
                If LTrim(RTrim(LCase(iItensOutros))) <> "" Then
                    ' When adding, one row for each table the piece goes into, under the new code.
                    For PCT = 0 To If(Add, listaTabelas.GetUpperBound(0) - 1, 0)
                    Try
                        conexão.Close()
                        conexão.Open()
                        Dim cmdStrring As String = "Insert Into dbo.OutrosEscolhidosTabelas (NomeTabela,Codigo,TipoMovel,Descricao,Peca,NomePeca,Valor,Quantidade, ValorTotal, TipoFix, Dist1, Dist2 ) VALUES (@NomeTabela, @Codigo, @TipoMovel, @Descricao, @Peca, @NomePeca, @Valor, @Quantidade, @ValorTotal, @TipoFix, @Dist1, @Dist2)"
                        Dim cmdInsere As New Data.SqlClient.SqlCommand(cmdStrring, conexão)
                        cmdInsere.Parameters.AddWithValue("@NomeTabela", If(Add, listaTabelas(PCT), txtTabela.Text))
                        ' A space is put before the code. On reload LerPeca trims only the end,
                        ' and the Trim at the top of this loop removes the space again, so
                        ' repeated saves do not add more spaces.
                        cmdInsere.Parameters.AddWithValue("@Codigo", " " & iItensOutros)
                        cmdInsere.Parameters.AddWithValue("@TipoMovel", If(Add, Tipo, TipoAtual))
                        cmdInsere.Parameters.AddWithValue("@Descricao", tipoFixineo)
                        cmdInsere.Parameters.AddWithValue("@Peca", RTrim(LTrim(If(Add, txtCodigoPeca.Text, PecaAtual))))
                        ' If(x, "") sends an empty string when the chosen code is Nothing.
                        cmdInsere.Parameters.AddWithValue("@NomePeca", If(If(Add, txtCodigoPeca.Text, PecaAtual), ""))
                        cmdInsere.Parameters.AddWithValue("@Valor", CStr(valorItensOutros))
                        cmdInsere.Parameters.AddWithValue("@Quantidade", CStr(qtdItensOutros))
                        cmdInsere.Parameters.AddWithValue("@ValorTotal", CStr(valorTotalItens))
                        cmdInsere.Parameters.AddWithValue("@TipoFix", If(distFix1, ""))
                        cmdInsere.Parameters.AddWithValue("@Dist1", CStr(valorFix))
                        cmdInsere.Parameters.AddWithValue("@Dist2", CStr(valorFix2))

                        ' Zero affected rows only shows a message. The loop goes on with the next
                        ' table and row.
                        If cmdInsere.ExecuteNonQuery <= 0 Then
                            MsgBox("Nada foi Inserido  em outros")
                        End If
                        conexão.Close()
                    Catch ex As System.Exception
                        ' Each failed insert is reported on its own and does not stop the
                        ' remaining rows.
                        MsgBox("Erro ao inserir acessórios na tabela: " + ex.Message)
                    End Try
                    Next
                End If
                i += +1


            Loop
        End If


        ' The Try wraps the whole loop, so a failed insert skips the tables after it. The form
        ' then closes and returns, so the edit-mode update below never runs in add mode.
        If Add = True Then
            Try
                For PCT = 0 To listaTabelas.GetUpperBound(0) - 1
                    conexão.Close()
                    conexão.Open()
                    Dim SqlComando As String = "INSERT INTO dbo.Pecas (NomeTabela,Tipo,Peça,NomePeca,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros)  VALUES (@NomeTabela, @Tipo, @Peca, @NomePeca, @EnderecoEspessura, @Material, @RevestimentoExt, @RevestimentoInt, @FitaEsq, @FitaAcima, @FitaDir, @FitaAbaixo, @Outros)  "
                    Dim cmd As New Data.SqlClient.SqlCommand(SqlComando, conexão)
                    cmd.Parameters.AddWithValue("@NomeTabela", If(listaTabelas(PCT), ""))
                    cmd.Parameters.AddWithValue("@Tipo", Tipo)
                    cmd.Parameters.AddWithValue("@Peca", Trim(txtCodigoPeca.Text))
                    cmd.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
                    ' EnderecoEspessura is always written as the constant "15" in this path. The
                    ' edit-mode update leaves that column unchanged.
                    cmd.Parameters.AddWithValue("@EnderecoEspessura", CStr(15))
                    cmd.Parameters.AddWithValue("@Material", Trim(ltcCodigo))
                    cmd.Parameters.AddWithValue("@RevestimentoExt", Trim(iRevestimentoEXT))
                    cmd.Parameters.AddWithValue("@RevestimentoInt", Trim(iRevestimentoINT))
                    cmd.Parameters.AddWithValue("@FitaEsq", Trim(iFitaEsq))
                    cmd.Parameters.AddWithValue("@FitaAcima", Trim(iFitaSup))
                    cmd.Parameters.AddWithValue("@FitaDir", Trim(iFitaDir))
                    cmd.Parameters.AddWithValue("@FitaAbaixo", Trim(iFitaInf))
                    cmd.Parameters.AddWithValue("@Outros", CStr(iRotar))
                    cmd.ExecuteNonQuery()
                    conexão.Close()
                Next
            Catch ex As System.Exception
                MsgBox(ex.Message + " --> " + ex.ToString)
            End Try
            Me.Close()
            Exit Sub
        End If


        'Em caso de edição
        'COMEÇA A ALTERAÇÃO NO BANCO DE DADOS
        'ATUALIZA MATERIAL DA PEÇA--------------------------------

        Try

            conexão.Close()
            conexão.Open()
            ' Both sides of the WHERE are trimmed, so padding stored in Peça, NomeTabela or tipo
            ' does not stop a match. The WHERE takes the type the piece was loaded with
            ' (TipoAtual), and tipo is not in the SET, so changing the combo never moves the row
            ' to another type nor touches the row stored under the newly chosen type.
            Dim sSql As String = "UPDATE dbo.Pecas " + "SET " _
            & "NomePeca=@NomePeca, " _
            & "Material= @Material, " _
            & "RevestimentoExt = @RevestimentoExt," _
            & "RevestimentoInt =@RevestimentoInt," _
            & "FitaEsq = @FitaEsq," _
            & "FitaDir=@FitaDir," _
            & "FitaAcima=@FitaAcima," _
            & "FitaAbaixo=@FitaAbaixo, " _
            & "Outros = @Outros " _
                & "WHERE ((LTRIM(RTRIM(Peça)) = @Peca) " _
                & "and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) " _
                & "and (Ltrim(Rtrim(tipo)) = @Tipo))"

            ' The SET values are trimmed, and empty strings are stored for unchecked items.
            ' LerPeca reads those back as unchecked.
            Dim cmd As New Data.SqlClient.SqlCommand(sSql, conexão)
            cmd.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
            cmd.Parameters.AddWithValue("@Material", Trim(ltcCodigo))
            cmd.Parameters.AddWithValue("@RevestimentoExt", Trim(iRevestimentoEXT))
            cmd.Parameters.AddWithValue("@RevestimentoInt", Trim(iRevestimentoINT))
            cmd.Parameters.AddWithValue("@FitaEsq", Trim(iFitaEsq))
            cmd.Parameters.AddWithValue("@FitaDir", Trim(iFitaDir))
            cmd.Parameters.AddWithValue("@FitaAcima", Trim(iFitaSup))
            cmd.Parameters.AddWithValue("@FitaAbaixo", Trim(iFitaInf))
            cmd.Parameters.AddWithValue("@Outros", CStr(iRotar))
            cmd.Parameters.AddWithValue("@Peca", Trim(RTrim(LTrim(PecaAtual))))
            cmd.Parameters.AddWithValue("@NomeTabela", Trim(RTrim(LTrim(txtTabela.Text))))
            cmd.Parameters.AddWithValue("@Tipo", TipoAtual)
            cmd.ExecuteNonQuery()
            conexão.Close()

            'Verificar Se o nome da peça foi alterado
            'Fazer UPDAte das outras tabelas , caso nome tenha sido alterado
            '----------------------------------------------------------

            'Checar quantas Peças Iguais tem
            'Fazer a mesma coisa nas outras tabelas------------------------------------
            'funcionou

            For PCT = 0 To listaTabelas.GetUpperBound(0) - 1
                ' The current table was already updated above, so only the other tables get the
                ' name change.
                If listaTabelas(PCT) = Trim(RTrim(LTrim(txtTabela.Text))) Then
                    'não precisa alterar a tabela atual, foi alteradoa acima
                Else
                    conexão.Close()
                    conexão.Open()
                    ' Only NomePeca changes in the other tables. Their material, coverings and
                    ' tapes stay as stored.
                    Dim sSql2 As String = "UPDATE dbo.Pecas " + "SET " _
                            & "NomePeca=@NomePeca " _
                            & "WHERE ((LTRIM(RTRIM(Peça)) = @Peca) " _
                            & "and (RTRIM(LTRIM(NomeTabela)) = @NomeTabela ) " _
                            & "and (Ltrim(Rtrim(tipo)) = @Tipo))"

                    Dim cmd2 As New Data.SqlClient.SqlCommand(sSql2, conexão)
                    cmd2.Parameters.AddWithValue("@NomePeca", Trim(txtPeca.Text))
                    cmd2.Parameters.AddWithValue("@Peca", Trim(RTrim(LTrim(PecaAtual))))
                    cmd2.Parameters.AddWithValue("@NomeTabela", If(listaTabelas(PCT), ""))
                    cmd2.Parameters.AddWithValue("@Tipo", TipoAtual)
                    cmd2.ExecuteNonQuery()
                    conexão.Close()
                End If
            Next
            '-----------------------------------------------------------------


            '-------------------------------------------------------
        Catch ex As System.Exception
            ' One Try covers the update and the whole copy loop, so an error stops the remaining
            ' tables. The form still closes below.
            MsgBox(ex.Message + " --> " + ex.ToString)
        End Try
        Me.Close()


        'Fim de Programa ... formulário fecha

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The item order sets the indexes used by the Select Case blocks in btnAltera_Click and
    ''' Prepara. Reordering or inserting items changes which type code gets saved.
    ''' </summary>
    Private Sub PreencherTipos()
        CbTipos.Items.Clear()
        CbTipos.Items.Add("INFERIORES")
        CbTipos.Items.Add("SUPERIORES")
        CbTipos.Items.Add("TOTAIS")
        CbTipos.Items.Add("INTERNOS")
        CbTipos.Items.Add("ESPECIAIS")
        CbTipos.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Edit-mode setup. The lists must be bound before LerPeca searches them, and txtTabela must
    ''' hold the table name before LerPeca, because LerPeca filters the extra items by that box.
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
        PreencherTipos()
        txtTabela.Text = NomeTabela
        ' The code box is read-only in edit mode because its value is the key of the rows being
        ' updated.
        txtCodigoPeca.ReadOnly = True
        txtCodigoPeca.Text = CodigoPeca
        txtPeca.Text = NomePeca1
        ' This is the inverse of the mapping in btnAltera_Click. A code it does not know selects
        ' ESPECIAIS.
        Select Case Tipo
            Case "INF"
                CbTipos.SelectedIndex = 0
            Case "SUP"
                CbTipos.SelectedIndex = 1
            Case "TOT"
                CbTipos.SelectedIndex = 2
            Case "INT"
                CbTipos.SelectedIndex = 3
            Case Else
                CbTipos.SelectedIndex = 4
        End Select

        Try
            ' Only AutoCAD runtime exceptions are caught, so any other failure in LerPeca leaves
            ' this method before PecaAtual and TipoAtual are set.
            LerPeca(CodigoPeca)
            ' PecaAtual and TipoAtual are set only after LerPeca returns, and the save keys its
            ' deletes and updates on them.
            PecaAtual = CodigoPeca
            TipoAtual = Tipo
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try

        'Preenche formulário para troca de revestimento
        '-------------------------------
        '--Preenche Chapas
        CheckBoxState()
        ' The board images in column 0 are set once the grid is bound, and set again after every
        ' sort by DtvChapas_Sorted.
        ImgsChapas()
    End Sub

    ''' <summary>
    ''' Puts the stored values into the controls: the board row as current cell, the coverings and
    ''' tapes selected with their boxes checked, and the matching extra items appended to DtvOutros.
    ''' nomeatual is used only to filter the extra items.
    ''' </summary>
    Public Sub LerPeca(ByVal nomeatual As String)


        Dim I As Integer

        Dim iArr(100) As String
        Dim iControle As Boolean = False
        iControle = True
        'amarra o código da peça na chapa correspondente.
        Peca = CodigoPeca
        'Ler Chapas relacionadas com a peça atual
        'Em primeiro lugar, seleciona a chapa que esta no banco de Dados-----
        I = 0
        ' The search runs only when the grid has two or more rows (Count - 1 > 0). A grid with a
        ' single row gets no selection.
        If DtvChapas.Rows.Count - 1 > 0 Then
            Do While I < DtvChapas.Rows.Count
                ' The comparison is on trimmed board codes in cell 1 and is case-sensitive. The
                ' first matching row wins.
                If String.Compare(LTrim(RTrim(DtvChapas.Rows(I).Cells(1).Value.ToString)), LTrim(RTrim(Chapa))) = 0 Then
                    ' A hidden cell cannot be made current, so when the stored board is filtered
                    ' out the search stops and nothing is selected.
                    If Not DtvChapas(1, I).Visible Then
                        Exit Do
                    End If
                    DtvChapas.CurrentCell = DtvChapas(1, I)
                    Exit Do

                End If
                I += 1
            Loop
        End If

        'Fim de amarra chapa

        If String.Compare(LTrim(RTrim(RevestimentoExt)), "") = 0 Then
            chkExterno.Checked = False
            ListBox1.Enabled = False

        Else
            I = 0
            chkExterno.Checked = True
            Do While I < ListBox1.Items.Count
                ' SetSelected moves the selection on each pass, so with no match the selection is
                ' left on the last item.
                ListBox1.SetSelected(I, True)
                ' SelectedValue is column 0 of the Revestimento table, the ValueMember set in
                ' PreencherListas.
                If String.Compare(LTrim(RTrim(ListBox1.SelectedValue)), LTrim(RTrim(RevestimentoExt))) = 0 Then
                    ListBox1.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop

        End If

        If String.Compare(LTrim(RTrim(RevestimentoInt)), "") = 0 Then
            chkInterno.Checked = False
            ListBox2.Enabled = False

        Else
            I = 0
            chkInterno.Checked = True
            Do While I < ListBox2.Items.Count
                ListBox2.SetSelected(I, True)
                If String.Compare(LTrim(RTrim(ListBox2.SelectedValue)), LTrim(RTrim(RevestimentoInt))) = 0 Then
                    ListBox2.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop

        End If

        If String.Compare(LTrim(RTrim(FitaEsq)), "") = 0 Then
            chkEsquerda.Checked = False
            Cbf3.Enabled = False

        Else
            I = 0
            chkEsquerda.Checked = True
            Do While I < Cbf3.Items.Count
                ' This is the same search as for the list boxes. With no match the combo stays on
                ' the last item.
                Cbf3.SelectedIndex = I
                If String.Compare(LTrim(RTrim(Cbf3.SelectedValue)), LTrim(RTrim(FitaEsq))) = 0 Then
                    Cbf3.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop
        End If

        ' Cbf1 is the top tape, Cbf4 the right and Cbf2 the bottom. btnAltera_Click uses the same
        ' pairing when it saves.
        If String.Compare(LTrim(RTrim(FitaSup)), "") = 0 Then
            Cbf1.Enabled = False
            chkAcima.Checked = False


        Else
            I = 0
            chkAcima.Checked = True
            Do While I < Cbf1.Items.Count
                Cbf1.SelectedIndex = I
                If String.Compare(LTrim(RTrim(Cbf1.SelectedValue)), LTrim(RTrim(FitaSup))) = 0 Then
                    Cbf1.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop
        End If

        If String.Compare(LTrim(RTrim(FitaDir)), "") = 0 Then
            Cbf4.Enabled = False
            chkDireita.Checked = False

        Else
            I = 0
            chkDireita.Checked = True
            Do While I < Cbf4.Items.Count
                Cbf4.SelectedIndex = I
                If String.Compare(LTrim(RTrim(Cbf4.SelectedValue)), LTrim(RTrim(FitaDir))) = 0 Then
                    Cbf4.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop
        End If

        If String.Compare(LTrim(RTrim(FitaInf)), "") = 0 Then
            Cbf2.Enabled = False
            chkAbaixo.Checked = False

        Else
            I = 0
            chkAbaixo.Checked = True
            Do While I < Cbf2.Items.Count
                Cbf2.SelectedIndex = I
                If String.Compare(LTrim(RTrim(Cbf2.SelectedValue)), LTrim(RTrim(FitaInf))) = 0 Then
                    Cbf2.SelectedIndex = I
                    Exit Do
                End If
                I += 1
            Loop
        End If

        ' The whole table is read and filtered in memory. SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it again afterwards.
        Dim sql As String = "Select * FROM dbo.OutrosEscolhidosTabelas"
        Dim sqlcomand As New Data.SqlClient.SqlCommand(sql, conexão)
        Dim con As New SqlClient.SqlDataAdapter(sqlcomand)
        Dim oritens As New DataSet

        con.Fill(oritens, "OutrosEscolhidosTabelas")

        Dim oItem As DataRow

        Dim oItem1 As String = Nothing
        Dim oItem2 As Double = 0
        Dim oItem3 As Double = 0

        For Each oItem In oritens.Tables("OutrosEscolhidosTabelas").Rows
            ' Columns used: 4 piece, 0 table, 2 type, 1 code, 3 description, 7 value, 8 quantity,
            ' 10 to 12 fixing data. The type test uses Tipo, which still equals TipoAtual at this
            ' point.
            If LTrim(RTrim(oItem(4).ToString)) = RTrim(LTrim(nomeatual)) And LTrim(RTrim(oItem(0).ToString)) = Trim(txtTabela.Text) And LTrim(RTrim(oItem(2).ToString)) = Tipo Then

                ' Matching rows are handled in table order, so the last one decides the box. A row
                ' with a code checks chkOutros, and a blank-code row after it unchecks it again.
                If String.Compare(LTrim(RTrim(oItem(1).ToString)), "") <> 0 Then
                    chkOutros.Checked = True
                    DtvOutros.Enabled = True

                    oItem1 = Nothing
                    oItem2 = 0
                    oItem3 = 0

                    ' In VB a string compared with Nothing is compared with the empty string, and
                    ' DBNull.ToString gives an empty string. So null columns keep Nothing and 0.
                    If oItem(10).ToString <> Nothing Then
                        oItem1 = oItem(10).ToString                   'Indicador outros
                    End If
                    If oItem(11).ToString <> Nothing Then
                        ' The text is converted implicitly to Double. Non-numeric text here raises
                        ' an exception out of LerPeca.
                        oItem2 = oItem(11).ToString                   'Indicador outros
                    End If
                    If oItem(12).ToString <> Nothing Then
                        oItem3 = oItem(12).ToString                   'Indicador outros
                    End If

                    ' The cell order matches what btnAltera_Click reads: code, description, value,
                    ' quantity, fixing type, distance 1, distance 2.
                    DtvOutros.Rows.Add(oItem(1).ToString.TrimEnd, oItem(3).ToString.TrimEnd, oItem(7).ToString, oItem(8).ToString, oItem1, oItem2, oItem3)

                Else
                    chkOutros.Checked = False
                    DtvOutros.Enabled = False


                End If
            End If
        Next
        If iControle = False Then
            MsgBox("Essa tabela não tem materiais alocados!" + vbCrLf + "Acesse o recurso 'Criar tabela' na tela do orçamento.", vbInformation)
            Me.Close()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Adds the extra item chosen in CbOutros, with the quantity typed in TextBox1, as a new grid
    ''' row. Nothing reaches the database until the save.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'ADICIONA ITEM À DGV DE OUTROS
        Dim iOutros As String = TextBox1.Text
        Dim selItem As Integer = Cbf3.SelectedIndex
        Dim ssql As String = "Select * from Outros"
        Dim scmd As New Data.SqlClient.SqlCommand(ssql, conexão)
        Dim data As New SqlClient.SqlDataAdapter(scmd)
        Dim oitens As New DataSet

        Dim oItem As DataRow
        data.Fill(oitens, "Outros")

        Dim I As Integer
        I = oitens.Tables("Outros").Rows.Count

        ' IsNumeric accepts any numeric text, decimals included. Each row of Outros whose column 0
        ' equals the combo's value adds one grid row: code, description, value, then the typed
        ' quantity.
        If IsNumeric(iOutros) Then
            For Each oItem In oitens.Tables("Outros").Rows
                If String.Compare(CbOutros.SelectedValue, oItem(0).ToString) = 0 Then
                    DtvOutros.Rows.Add(oItem(0).ToString, oItem(1).ToString, oItem(2).ToString, TextBox1.Text)
                    Me.Refresh()
                    Me.Update()
                    DtvOutros.ClearSelection()


                End If
            Next

        ElseIf iOutros = "" Then
            MsgBox("Valor VAZIO Não é um valor inteiro válido! corrija esta informação.")
        Else
            MsgBox(iOutros + " Não é um valor inteiro válido! corrija esta informação.")
        End If

        ' The quantity box is cleared in every branch, whether or not a row was added.
        TextBox1.Text = ""

    End Sub

    ''' <summary>
    ''' Each edge box enables only its own tape combo. The save reads a combo only while its box is
    ''' checked.
    ''' </summary>
    Private Sub chkEsquerda_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsquerda.CheckedChanged
        If chkEsquerda.Checked Then
            Cbf3.Enabled = True

        Else
            Cbf3.Enabled = False
        End If
    End Sub

    Private Sub chkAcima_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAcima.CheckedChanged
        If chkAcima.Checked Then
            Cbf1.Enabled = True

        Else
            Cbf1.Enabled = False
        End If
    End Sub

    Private Sub chkDireita_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDireita.CheckedChanged
        If chkDireita.Checked Then
            Cbf4.Enabled = True

        Else
            Cbf4.Enabled = False
        End If
    End Sub

    Private Sub chkAbaixo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbaixo.CheckedChanged
        If chkAbaixo.Checked Then
            Cbf2.Enabled = True


        Else
            Cbf2.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' The covering boxes follow the same rule for ListBox1 (outer) and ListBox2 (inner).
    ''' </summary>
    Private Sub chkExterno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExterno.CheckedChanged
        If chkExterno.Checked Then
            ListBox1.Enabled = True


        Else
            ListBox1.Enabled = False
        End If


    End Sub

    Private Sub chkInterno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInterno.CheckedChanged
        If chkInterno.Checked Then
            ListBox2.Enabled = True


        Else
            ListBox2.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Removing a row affects only the grid. The deletion reaches the database when the save
    ''' deletes and rewrites all the piece's extra items.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DtvOutros.CurrentRow Is Nothing Then Exit Sub
        Dim lensel As Integer = DtvOutros.CurrentRow.Index
        DtvOutros.Rows.RemoveAt(lensel)


    End Sub


    ''' <summary>
    ''' Also runs when LerPeca changes chkOutros, so the extra-item controls follow the loaded
    ''' state.
    ''' </summary>
    Private Sub chkOutros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutros.CheckedChanged
        If chkOutros.Checked Then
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
    ''' Add mode hides the table name, lets the piece code be typed, and fills the lists without
    ''' selecting stored values. Edit mode runs Prepara.
    ''' </summary>
    Private Sub EditaMaterial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Add Then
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
            PreencherTipos()
        Else
            Prepara()
        End If
    End Sub

    ''' <summary>
    ''' Applies the enable rules once after loading. Setting Checked to the value it already has
    ''' raises no CheckedChanged, so the handlers alone would not cover boxes that LerPeca left
    ''' unchanged.
    ''' </summary>
    Private Sub CheckBoxState()
        If chkOutros.Checked Then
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
        If chkEsquerda.Checked Then
            Cbf3.Enabled = True

        Else
            Cbf3.Enabled = False
        End If
        If chkAcima.Checked Then
            Cbf1.Enabled = True

        Else
            Cbf1.Enabled = False
        End If
        If chkDireita.Checked Then
            Cbf4.Enabled = True

        Else
            Cbf4.Enabled = False
        End If
        If chkAbaixo.Checked Then
            Cbf2.Enabled = True


        Else
            Cbf2.Enabled = False
        End If
        If chkExterno.Checked Then
            ListBox1.Enabled = True


        Else
            ListBox1.Enabled = False
        End If
        If chkInterno.Checked Then
            ListBox2.Enabled = True


        Else
            ListBox2.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Reads a whole table and binds it to whichever of the three controls is not Nothing. Combo
    ''' boxes and list boxes show column 1 and return column 0 as SelectedValue. Each call builds
    ''' its own DataSet, so the four tape combos and the two lists keep separate selections.
    ''' </summary>
    Public Sub PreencherListas(ByVal nometabela As String, ByVal dtv As DataGridView, ByVal cbx As ComboBox, ByVal ltx As ListBox)
        Try
            ' QuoteIdentifier wraps the table name in brackets, so the name is treated as one
            ' identifier.
            Dim ssql As String = "SELECT * FROM " + New SqlClient.SqlCommandBuilder().QuoteIdentifier(nometabela) + ""
            Dim scmd As New Data.SqlClient.SqlCommand(ssql, conexão)
            Dim data As New SqlClient.SqlDataAdapter(scmd)
            Dim odata As New DataSet
            data.Fill(odata, nometabela)
            Application.DoEvents()

            If Not IsNothing(dtv) Then
                dtv.DataSource = odata.Tables(nometabela)
                ' The grid needs at least three columns, since columns 1 and 2 get fixed widths.
                dtv.Columns(1).Width = 70
                dtv.Columns(2).Width = 230
            End If
            If Not IsNothing(cbx) Then
                cbx.DataSource = odata.Tables(nometabela)
                cbx.DisplayMember = odata.Tables(nometabela).Columns(1).ColumnName
                cbx.ValueMember = odata.Tables(nometabela).Columns(0).ColumnName

            End If
            If Not IsNothing(ltx) Then
                ltx.DataSource = odata.Tables(nometabela)
                ltx.DisplayMember = odata.Tables(nometabela).Columns(1).ColumnName
                ltx.ValueMember = odata.Tables(nometabela).Columns(0).ColumnName
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message + " --> " + ex.ToString)
        End Try
    End Sub

    Private Sub ImgsChapas()

        For Each row As DataGridViewRow In DtvChapas.Rows
            ' Each row starts from the default resource image. It is replaced only when the path
            ' in cell 12 exists.
            Dim image As System.Drawing.Bitmap = My.Resources.image
            ' Cell 12 holds the image path. A missing file keeps the bundled default image; a
            ' found one is copied, so the file is not kept open.
            If System.IO.File.Exists(row.Cells(12).Value) = True Then
                image.Dispose()
                Using src As System.Drawing.Image = System.Drawing.Bitmap.FromFile(Replace(row.Cells(12).Value, "\", "/"))
                    image = New System.Drawing.Bitmap(src)
                End Using
            End If
            ' The image already in the cell is disposed before being replaced, so setting images
            ' again after each sort does not keep the old bitmaps alive.
            If TypeOf row.Cells(0).Value Is System.Drawing.Image Then
                CType(row.Cells(0).Value, System.Drawing.Image).Dispose()
            End If
            row.Cells(0).Value = image
        Next
    End Sub


    ''' <summary>
    ''' Shows only the board rows whose thickness in column 5 equals Esp, after commas are turned
    ''' into dots. The first loop stops at row 1, so row 0 is never hidden by it.
    ''' </summary>
    Private Sub FiltrarChapas(ByVal Esp As Double)
        ' The current cell is cleared first, so the selection does not sit on a row that is about
        ' to be hidden.
        DtvChapas.CurrentCell = Nothing
        Esp = Replace(Esp, ",", ".")
        Dim ct As Integer
        Try
            ct = DtvChapas.Rows.Count - 1
            For x = ct To 1 Step -1
                DtvChapas.Rows(x).Visible = False
            Next

            Dim c As Integer = 0

            For imp = 0 To DtvChapas.Rows.Count - 1
                If Replace(DtvChapas(5, imp).Value, ",", ".") = Esp Then
                    DtvChapas.Rows(imp).Visible = True
                End If
                c = 0
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            If IsNothing(ex) Then
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Images in column 0 are set again after each sort.
    ''' </summary>
    Private Sub DtvChapas_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtvChapas.Sorted
        ImgsChapas()
    End Sub
    ''' <summary>
    ''' When a board is clicked, cell 14 of its row gives a tape code. If that code exists in Fitas,
    ''' all four tape combos select it. The edge boxes are not checked here, so the tape is saved
    ''' only for edges already checked.
    ''' </summary>
    Private Sub DtvChapas_CellClick() Handles DtvChapas.CellClick
        'ListBox1, ListBox2, Cbf1, Cbf2, Cbf3, Cbf4, CbOutros
        ' Jogar fitas relacionadas para os combos da mesma chapa
        Try
            Dim indice As Integer = DtvChapas.CurrentRow.Index
            Dim Fita As String = LTrim(RTrim(DtvChapas(14, indice).Value))
            Dim ssql As String = "SELECT * FROM dbo.Fitas"
            Dim scmd As New Data.SqlClient.SqlCommand(ssql, conexão)
            Dim data As New SqlClient.SqlDataAdapter(scmd)
            Dim ofitas As New DataSet
            Dim OFITAS_I As DataRow
            data.Fill(ofitas, "Fitas")

            For Each OFITAS_I In ofitas.Tables("Fitas").Rows 'Adiciona combo de Fitas de Bordas
                ' Codes are compared after trimming. With no match the combos keep their current
                ' selection.
                If Fita = LTrim(RTrim(OFITAS_I(0).ToString)) Then 'codigo da chapa linkado com fita
                    Cbf1.SelectedValue = OFITAS_I(0).ToString
                    Exit For
                End If
            Next

            For Each OFITAS_I In ofitas.Tables("Fitas").Rows 'Adiciona combo de Fitas de Bordas
                If Fita = LTrim(RTrim(OFITAS_I(0).ToString)) Then 'codigo da chapa linkado com fita
                    Cbf2.SelectedValue = OFITAS_I(0).ToString
                    Exit For
                End If
            Next


            For Each OFITAS_I In ofitas.Tables("Fitas").Rows 'Adiciona combo de Fitas de Bordas
                If Fita = LTrim(RTrim(OFITAS_I(0).ToString)) Then  'codigo da chapa linkado com fita
                    Cbf3.SelectedValue = OFITAS_I(0).ToString
                    Exit For
                End If
            Next


            For Each OFITAS_I In ofitas.Tables("Fitas").Rows 'Adiciona combo de Fitas de Bordas
                If Fita = LTrim(RTrim(OFITAS_I(0).ToString)) Then 'codigo da chapa linkado com fita
                    Cbf4.SelectedValue = OFITAS_I(0).ToString
                    Exit For
                End If
            Next


        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the grid from showing its default error
    ''' dialog when a cell value cannot be shown.
    ''' </summary>
    Private Sub DtvOutros_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DtvOutros.DataError
        If IsNothing(e) Then
        End If
    End Sub

End Class
End Namespace
