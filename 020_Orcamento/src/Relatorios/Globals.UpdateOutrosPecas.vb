' Looks up the OutrosEscolhidosTabelas rows that match a table name, a normalised piece name and a
' furniture type, and returns them packed into one string, with fields separated by ";" and rows
' by "|". The piece name comes from the first ";" field of the input, is trimmed and stripped of
' line feeds, and suffixed variants are folded into a base name before the query runs. The query
' uses the module's shared connection, conexão.
Imports ACadLib.Extensoes
Imports Acad_Functions
Imports Acad_Objetos

Namespace Relatorios
Partial Module Globals


    Public Function UpdateOutrosPecas(peca As String, tabela As String, tipomovel As String, Base As Single, Altura As Single) As String
        Dim SQL As String = ""

        ' Only the first field is used, so "ptabrir_sd;extra" gives "ptabrir_sd", and input
        ' without ";" is used whole.
        Dim PecaD As String() = peca.Split(";")
        Dim txt As String = Nothing

        If PecaD.Count > 1 Then
            txt = Trim(PecaD(0)).Replace(vbLf, "")
        Else
            txt = Trim(peca).Replace(vbLf, "")
        End If


        Dim xBase As Single = Math.Abs(Base) * 10
        Dim xAltura As Single = Math.Abs(Altura) * 10

        Dim sql_update As String
        Dim update_comando As SqlClient.SqlCommand
        Dim update_dados As SqlClient.SqlDataAdapter
        Dim DsPaineis As DataSet
        Dim row As DataRow

        ' This folds suffixed variants into one name, so "ptbasc_ss" queries as "ptbasc". Names
        ' not listed pass through unchanged and are matched literally.
        Select Case txt
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                txt = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                txt = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                txt = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                txt = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                txt = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                txt = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                txt = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                txt = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                txt = "ptexttot"


        End Select

        ' The columns are trimmed in SQL, so stored values padded with spaces still match the
        ' trimmed parameters.
        sql_update = "SELECT * FROM OutrosEscolhidosTabelas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peca)) = @peca AND LTRIM(RTRIM(TipoMovel)) = @tipomovel"

        update_comando = New SqlClient.SqlCommand(sql_update, conexão)
        ' A Nothing argument is sent as an empty string, which matches only rows whose trimmed
        ' column is empty.
        update_comando.Parameters.AddWithValue("@tabela", If(tabela, ""))
        update_comando.Parameters.AddWithValue("@peca", If(txt, ""))
        update_comando.Parameters.AddWithValue("@tipomovel", If(tipomovel, ""))
        update_dados = New SqlClient.SqlDataAdapter(update_comando)
        DsPaineis = New DataSet
        update_dados.Fill(DsPaineis, "OutrosEscolhidosTabelas")

        Dim N As Integer = 0
        Dim OrdemN As Integer = 0
        Dim contar As Boolean = False


        Try
            ' Columns are read by position, so the output layout follows the table's column order.
            ' Each row emits the columns at positions 1, 3 and 7, then the order value, then
            ' positions 9 to 16.
            For Each row In DsPaineis.Tables("OutrosEscolhidosTabelas").Rows
                contar = True

                Dim outros As String = Trim(row.Item(10))
                Dim ordem As Single = row.Item(8)
                Dim B As Single = row.Item(11)
                Dim A As Single = row.Item(12)

                ' Assigning a Single to an Integer rounds to the nearest even value on ties, so
                ' 2.5 becomes 2 and 3.5 becomes 4.
                OrdemN = ordem

                ' The "|" separator goes only before the second and later rows, so two rows give
                ' "r1|r2" with no leading separator.
                If N > 0 Then
                    SQL = SQL & "|" & Trim(row.Item(1).ToString) & ";" & Trim(row.Item(3).ToString) & ";" & (Trim(row.Item(7).ToString)) & ";" & OrdemN & ";" & Trim(row.Item(9).ToString) & ";" & Trim(row.Item(10).ToString) & ";" & Trim(row.Item(11).ToString) & ";" & Trim(row.Item(12).ToString) & ";" & Trim(row.Item(13).ToString) & ";" & Trim(row.Item(14).ToString) & ";" & Trim(row.Item(15).ToString) & ";" & Trim(row.Item(16).ToString)
                Else
                    SQL = SQL & Trim(row.Item(1).ToString) & ";" & Trim(row.Item(3).ToString) & ";" & (Trim(row.Item(7).ToString)) & ";" & OrdemN & ";" & Trim(row.Item(9).ToString) & ";" & Trim(row.Item(10).ToString) & ";" & Trim(row.Item(11).ToString) & ";" & Trim(row.Item(12).ToString) & ";" & Trim(row.Item(13).ToString) & ";" & Trim(row.Item(14).ToString) & ";" & Trim(row.Item(15).ToString) & ";" & Trim(row.Item(16).ToString)
                End If
                N = N + 1

            Next


        Catch ex As Exception
            ' After a failure, a message box is shown and any rows already appended are still
            ' returned.
            contar = False
            MsgBox(ex.Message & vbCr & "Codigo: " & ex.HResult, vbExclamation)
        End Try

        UpdateOutrosPecas = SQL



        Return UpdateOutrosPecas

    End Function


End Module
End Namespace
