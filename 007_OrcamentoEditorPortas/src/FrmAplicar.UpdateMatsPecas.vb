' Looks up a door piece's material and finish codes in the Pecas table and returns them through
' ByRef parameters. UpdateMatsPecas first reduces the piece name to a base name plus an optional
' side or letter suffix. Mirror and glass layers are answered directly, without a query. Otherwise
' the shared connection is reopened for a query filtered by table, piece and type. If that finds
' nothing or fails, a second query drops the type filter.
Imports Orcamento.EditorPortas.Globals
Imports System.Data.SqlClient
Partial Public Class FrmAplicar
    Inherits Form

    Public Sub UpdateMatsPecas(ByVal peca As String, tabela As String, tipo As String, ByRef Ch As String, ByRef Fex As String, ByRef Fin As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, rota As String, flagMat As String, ByRef descriPeca As String)
        ' Only the first ";"-separated token names the piece. For "ptabrir_se;x", temPeca becomes
        ' "ptabrir_se".
        Dim pecaArr = peca.Split(";")
        Dim temPeca As String = Nothing

        If pecaArr.Count > 1 Then
            temPeca = Trim(pecaArr(0)).Replace(vbLf, "")
        Else
            temPeca = Trim(peca).Replace(vbLf, "")
        End If

        Dim peitoril As String = ""
        ' Variant names collapse to the base name used in the Pecas table. The variant's letter or
        ' side is kept in peitoril so it can be appended to the description. For example, "topob"
        ' becomes "topo" with " B", and "ptabrir_se" becomes "ptabrir" with " Esq.".
        Select Case temPeca
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                Select Case temPeca
                    Case "topoa"
                        peitoril = " A"
                    Case "topob"
                        peitoril = " B"
                    Case "topoc"
                        peitoril = " C"
                    Case "topod"
                        peitoril = " D"
                    Case "topoe"
                        peitoril = " E"
                End Select
                temPeca = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                ' Variants not listed here, such as plain "ptabrir", keep an empty suffix.
                Select Case temPeca
                    Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptabrirracd"
                        peitoril = " Dir."
                    Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptabrirrace"
                        peitoril = " Esq."
                End Select
                temPeca = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                temPeca = "ptbasc"

            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                temPeca = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                temPeca = "ptextinf"

            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                temPeca = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                temPeca = "ptextsup"

            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                temPeca = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                temPeca = "ptexttot"

            Case "espelho", "ESPELHO", "vidro"
                ' The answer depends on idlayer, not on the piece name. A layer containing
                ' "espelho" wins over "vidro". If idlayer contains neither, the code falls through
                ' to the normal table lookup using the unchanged name.
                If LCase(idlayer).Contains("espelho") Then
                    Ch = "Espelho"
                    descriPeca = "Espelho"
                    Exit Sub
                ElseIf LCase(idlayer).Contains("vidro") Then
                    Ch = "Vidro"
                    descriPeca = "Vidro"
                    Exit Sub
                End If
        End Select

        Dim deletar As String = ""
        ' The description is cleared before the lookups. A piece found by neither query therefore
        ' returns an empty description, while Ch and the F codes keep the values the caller passed
        ' in.
        descriPeca = deletar

        ''acrescentei esta rotina para caso ele não identifique a tabela, usar as peças da tabela domus.
        If LTrim(RTrim(tabela)) = "" Then
            tabela = "domus"
        End If

        Dim identificou As Boolean = False

        ' Closing first lets Open succeed even if the shared connection was left open elsewhere.
        conexão.Close()
        conexão.Open()
        Dim strSql = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca AND LTRIM(RTRIM(tipo)) = @tipo "
        Dim comando As SqlCommand
        comando = conexão.CreateCommand()
        comando.CommandText = strSql
        comando.Parameters.AddWithValue("@tabela", LTrim(RTrim(tabela)))
        comando.Parameters.AddWithValue("@peca", temPeca)
        ' The type is compared in upper case, so the caller's casing does not matter.
        comando.Parameters.AddWithValue("@tipo", UCase(tipo))
        Try
            Dim cmdLeitor As SqlDataReader = comando.ExecuteReader()
            ' Columns are read by ordinal position, so they depend on the Pecas column order. When
            ' several rows match, each row overwrites the previous one, and the last row wins.
            While cmdLeitor.Read()
                Ch = Trim(cmdLeitor(6))
                Fex = Trim(cmdLeitor(13))
                Fin = Trim(cmdLeitor(14))
                F1 = Trim(cmdLeitor(16))
                F2 = Trim(cmdLeitor(18))
                F3 = Trim(cmdLeitor(15))
                F4 = Trim(cmdLeitor(17))
                ' Only this first query removes double spaces and appends the suffix. For example,
                ' a description "Porta  Abrir" with suffix " Esq." becomes "PortaAbrir Esq.".
                descriPeca = Trim(cmdLeitor(3)).Replace("  ", "") + peitoril
                identificou = True
            End While
            conexão.Close()
        Catch ex As Exception
            identificou = False
            conexão.Close()
        End Try

        If identificou = False Then
            conexão.Close()
            conexão.Open()
            ' The fallback ignores tipo. Any row for this table and piece is accepted, and its
            ' description gets no suffix.
            strSql = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca "
            comando = conexão.CreateCommand()
            comando.CommandText = strSql
            comando.Parameters.AddWithValue("@tabela", LTrim(RTrim(tabela)))
            comando.Parameters.AddWithValue("@peca", temPeca)
            Try
                Dim cmdLeitor As SqlDataReader = comando.ExecuteReader()
                While cmdLeitor.Read()
                    Ch = Trim(cmdLeitor(6))
                    Fex = Trim(cmdLeitor(13))
                    Fin = Trim(cmdLeitor(14))
                    F1 = Trim(cmdLeitor(16))
                    F2 = Trim(cmdLeitor(18))
                    F3 = Trim(cmdLeitor(15))
                    F4 = Trim(cmdLeitor(17))
                    descriPeca = Trim(cmdLeitor(3))
                    identificou = True
                End While
                conexão.Close()
            Catch ex As Exception
                identificou = False
                conexão.Close()
                ' Only a failure of the fallback query is reported to the user. Finding no rows at
                ' all produces no message.
                MsgBox("2-Peça não identificada na tabela: " + ex.Message + vbCr + "Dados: NomeTabela = '" + tabela + "', Peça = '" + temPeca + "'", MsgBoxStyle.Exclamation)
            End Try

        End If

    End Sub

End Class
