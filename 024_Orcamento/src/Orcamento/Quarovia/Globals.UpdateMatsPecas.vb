' Looks up a piece code in the Pecas table and returns its material and finish fields and a
' description through ByRef parameters. The code is first reduced to a base name. Positional
' variants of tops and doors collapse to one entry, and the variant is kept as a suffix on the
' description. Mirror and glass pieces are resolved from the shared idlayer value without
' querying. Otherwise a query filtered by table, piece and type runs on the shared conexão
' connection, and if no row is read a second query drops the type filter.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Orcamento.Quarovia
Partial Module Globals

    Public Sub UpdateMatsPecas(peca As String, tabela As String, tipo As String, ByRef Ch As String, ByRef Fex As String, ByRef Fin As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, rota As String, flagMat As String, ByRef descriPeca As String)
        ' Only the segment before the first ';' is used, trimmed and stripped of line feeds; for
        ' example "topoa;x" becomes "topoa".
        Dim Pecas() As String = peca.Split(";")
        Dim Mpeca As String = ""
        If Pecas.Count > 1 Then
            Mpeca = Trim(Pecas(0)).Replace(vbLf, "")
        Else
            Mpeca = Trim(peca).Replace(vbLf, "")
        End If
        Dim complemento As String = ""
        ' Variants map to one base name for the lookup, while complemento keeps what distinguishes
        ' them for the description; for example "topoc" queries "topo" and appends " C".
        Select Case Mpeca
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                Select Case Mpeca
                    Case "topoa"
                        complemento = " A"
                    Case "topob"
                        complemento = " B"
                    Case "topoc"
                        complemento = " C"
                    Case "topod"
                        complemento = " D"
                    Case "topoe"
                        complemento = " E"
                End Select
                Mpeca = "topo"
            ' The plain "ptabrir" matches neither inner case, so it gets no side suffix.
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td",
                     "ptabrir_te", "ptabrirrace", "ptabrirracd"
                Select Case Mpeca
                    Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptabrirracd"
                        complemento = " Dir."
                    Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptabrirrace"
                        complemento = " Esq."
                End Select
                Mpeca = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii",
                     "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                Mpeca = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                Mpeca = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                Mpeca = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                Mpeca = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                Mpeca = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                Mpeca = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                Mpeca = "ptexttot"
            ' Ch comes from the layer name, and the method exits before any other output is
            ' touched. "espelho" is tested first, so a layer containing both words yields
            ' "espelho". A layer containing neither falls through to the query with the code
            ' unchanged.
            Case "espelho", "ESPELHO", "vidro"
                If LCase(idlayer).Contains("espelho") Then
                    Ch = "espelho"
                    Exit Sub
                End If
                If LCase(idlayer).Contains("vidro") Then
                    Ch = "vidro"
                    Exit Sub
                End If
            Case Else
        End Select
        Dim strSql As String = ""
        ' descriPeca is cleared, so a piece with no matching row returns an empty description.
        descriPeca = strSql
        ' A blank or whitespace-only table name defaults to "domus".
        If LTrim(RTrim(tabela)) = "" Then tabela = "domus"

        Dim achou As Boolean = False

        ' Stored columns are trimmed before comparison, so padded values in the database still
        ' match.
        Dim sqlstr As String = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca AND LTRIM(RTRIM(tipo)) = @tipo "
        Dim com As SqlClient.SqlCommand
        com = New SqlClient.SqlCommand(sqlstr, conexão)
        com.Parameters.AddWithValue("@tabela", tabela)
        com.Parameters.AddWithValue("@peca", Mpeca)
        ' A Nothing type is sent as an empty string rather than a null parameter.
        com.Parameters.AddWithValue("@tipo", If(tipo, ""))

        Dim da As New SqlClient.SqlDataAdapter(com)
        Dim ds As New DataSet
        Dim linha As DataRow
        ' Fill sits outside the Try, so query or connection errors propagate to the caller.
        da.Fill(ds, "Pecas")
        Try
            ' When several rows match, each overwrites the outputs, so the last row wins. The
            ' column ordinals are not sequential: F3 comes from column 15, F1 from 16, F4 from 17
            ' and F2 from 18.
            For Each linha In ds.Tables("Pecas").Rows
                Ch = Trim(linha.Item(6))
                Fex = Trim(linha.Item(13))
                Fin = Trim(linha.Item(14))
                F1 = Trim(linha.Item(16))
                F2 = Trim(linha.Item(18))
                F3 = Trim(linha.Item(15))
                F4 = Trim(linha.Item(17))
                descriPeca = Trim(linha.Item(3)).Replace("  ", "") & complemento
                achou = True
            Next

        Catch ex As Exception
            ' An exception while reading a row counts as not found, which sends control to the
            ' fallback query. Outputs assigned before the failure keep their values.
            achou = False

        End Try

        ' The fallback matches by table and piece only, ignoring tipo.
        If achou = False Then
            sqlstr = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peça)) = @peca "
            com = New SqlClient.SqlCommand(sqlstr, conexão)
            com.Parameters.AddWithValue("@tabela", tabela)
            com.Parameters.AddWithValue("@peca", Mpeca)
            Dim da1 As New SqlClient.SqlDataAdapter(com)

            ds = New DataSet
            da1.Fill(ds, "Pecas")
            Try
                For Each linha In ds.Tables("Pecas").Rows
                    Ch = Trim(linha.Item(6))
                    Fex = Trim(linha.Item(13))
                    Fin = Trim(linha.Item(14))
                    F1 = Trim(linha.Item(16))
                    F2 = Trim(linha.Item(18))
                    F3 = Trim(linha.Item(15))
                    F4 = Trim(linha.Item(17))
                    descriPeca = Trim(linha.Item(3)).Replace("  ", "") & complemento
                    achou = True
                Next
            Catch ex As Exception
                achou = False
                ' Only this pass warns the user. An empty result without an exception shows
                ' nothing and leaves the outputs as passed in, except descriPeca, which stays
                ' cleared.
                MsgBox("2-Peça não identificada na tabela: " & ex.Message & vbCr & "Dados: NomeTabela = '" & tabela & "', Peça = '" & Mpeca & "'", MsgBoxStyle.Exclamation)
            End Try

        End If

    End Sub

End Module
End Namespace
