' Looks up a piece's height, external and internal values, four factors and description in the
' Pecas table, and returns them through the ByRef parameters. The incoming piece name is cut at
' the first ';', cleaned, and reduced from its variant name to a base name; any side letter or
' direction is kept and appended to the description. Mirror and glass pieces skip the database and
' only set Ch from idlayer. The query runs first by table, piece and type, and again without the
' type if that finds nothing or fails, using the shared connection conexão.
Imports System.Data.SqlClient

Namespace Relatorios
Partial Module Globals

    Sub UpdateMatsPecas(peca As String, tabela As String, tipo As String, ByRef Ch As String, ByRef Fex As String, ByRef Fin As String,
            ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, rota As String, flagMat As String, ByRef descriPeca As String)

        ' Only the text before the first ';' is used, so "topoa;x" yields "topoa"; trimming and
        ' removing line feeds lets it match the Case labels exactly.
        Dim nomepeca() As String = peca.Split(";")
        Dim pecaSelect As String = ""
        If nomepeca.Count > 1 Then
            pecaSelect = Trim(nomepeca(0)).Replace(vbLf, "")
        Else
            pecaSelect = Trim(peca).Replace(vbLf, "")
        End If
        Dim ladoPeca As String = ""
        ' Variants map to the base name stored in Pecas, e.g. "ptabrir_se" becomes "ptabrir" with
        ' ladoPeca " Esq.", and "topoc" becomes "topo" with " C"; plain "topo" leaves ladoPeca
        ' empty.
        Select Case pecaSelect
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                If pecaSelect = "topoa" Then
                    ladoPeca = " A"
                ElseIf pecaSelect = "topob" Then
                    ladoPeca = " B"
                ElseIf pecaSelect = "topoc" Then
                    ladoPeca = " C"
                ElseIf pecaSelect = "topod" Then
                    ladoPeca = " D"
                ElseIf pecaSelect = "topoe" Then
                    ladoPeca = " E"
                End If
                pecaSelect = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                Select Case pecaSelect
                    Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptabrirracd"
                        ladoPeca = " Dir."
                    Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptabrirrace"
                        ladoPeca = " Esq."
                End Select
                pecaSelect = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td" : pecaSelect = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im" : pecaSelect = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im" : pecaSelect = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm" : pecaSelect = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm" : pecaSelect = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm" : pecaSelect = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm" : pecaSelect = "ptexttot"
            ' Here Ch receives a material word instead of a height, and the Sub exits before any
            ' query, leaving the other outputs unchanged; if idlayer contains neither word, the
            ' normal lookup runs with the name as given.
            Case "espelho", "ESPELHO", "vidro"
                If LCase(idlayer).Contains("espelho") Then
                    Ch = "espelho"
                    Exit Sub
                ElseIf LCase(idlayer).Contains("vidro") Then
                    Ch = "vidro"
                    Exit Sub
                End If
        End Select
        Dim contador As Integer = 0

        Dim sql As String = ""
        Dim cmd As SqlCommand
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        ' sql is empty here, so descriPeca starts empty and stays empty when no row matches.
        descriPeca = sql

        ' A blank table name falls back to "domus".
        If Trim(tabela) = "" Then
            tabela = "domus"
        End If

        Dim dadosOK As Boolean = False
        ' Stored columns are trimmed before comparing, so values padded with spaces still match
        ' the trimmed inputs.
        Dim sql1 As String = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca" &
            " AND LTRIM(RTRIM(tipo)) = @tipo "
        cmd = New SqlCommand(sql1, conexão)
        cmd.Parameters.AddWithValue("@tabela", If(tabela, ""))
        cmd.Parameters.AddWithValue("@peca", If(pecaSelect, ""))
        cmd.Parameters.AddWithValue("@tipo", If(tipo, ""))
        da = New SqlDataAdapter(cmd)
        ds = New DataSet()
        da.Fill(ds, "Pecas")

        Try
            ' Each matching row overwrites the outputs, so the last row wins; with no rows dadosOK
            ' stays False. Columns are read by position, so the Pecas column order must not
            ' change.
            For Each cmp As DataRow In ds.Tables("Pecas").Rows
                Ch = Trim(cmp.ItemArray(6)) ' Altura da Peça
                Fex = Trim(cmp.ItemArray(13))
                Fin = Trim(cmp.ItemArray(14))
                F1 = Trim(cmp.ItemArray(16)) ' Fator  1
                ' F2 reads column 18 and F3 column 15, as the inline labels show.
                F2 = Trim(cmp.ItemArray(18)) ' Fator  3
                F3 = Trim(cmp.ItemArray(15)) ' Fator  2
                F4 = Trim(cmp.ItemArray(17)) ' Fator  4
                descriPeca = Trim(cmp.ItemArray(3)).Replace("  ", "") & ladoPeca
                dadosOK = True
            Next

        Catch ex As Exception
            dadosOK = False
        End Try

        ' The second query drops the type filter, so a row of any type for this table and piece is
        ' accepted.
        If Not dadosOK Then

            sql1 = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca "
            cmd = New SqlCommand(sql1, conexão)
            cmd.Parameters.AddWithValue("@tabela", If(tabela, ""))
            cmd.Parameters.AddWithValue("@peca", If(pecaSelect, ""))
            da = New SqlDataAdapter(cmd)
            ds = New DataSet()
            da.Fill(ds, "Pecas")
            Try
                For Each cmp As DataRow In ds.Tables("Pecas").Rows
                    Ch = Trim(cmp.ItemArray(6)) ' Altura da Peça
                    Fex = Trim(cmp.ItemArray(13))
                    Fin = Trim(cmp.ItemArray(14))
                    F1 = Trim(cmp.ItemArray(16)) ' Fator  1
                    F2 = Trim(cmp.ItemArray(18)) ' Fator  3
                    F3 = Trim(cmp.ItemArray(15)) ' Fator  2
                    F4 = Trim(cmp.ItemArray(17)) ' Fator  4
                    descriPeca = Trim(cmp.ItemArray(3)).Replace("  ", "") & ladoPeca
                    dadosOK = True
                Next
            Catch ex As Exception
                dadosOK = False
                ' Only an exception in the second attempt shows a message; finding no rows there
                ' is silent, and the outputs keep whatever values they had.
                MsgBox("2-Peça não identificada na tabela: " & ex.Message & vbCr & "Dados: NomeTabela = '" & tabela & "', Peça = '" & pecaSelect & "'",
                   MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub


End Module
End Namespace
