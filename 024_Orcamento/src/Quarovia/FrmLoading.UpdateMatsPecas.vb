' Looks up a furniture part's material and finish codes in the Pecas table of the database that
' the shared conexão field points to. The part name from the caller's text is cleaned first, and
' suffixed variants are folded into a base name. That base name is then mapped to a display
' description, and the matching Pecas row fills the caller's ByRef outputs. conexão is opened only
' when it is closed, and it is closed again on every exit path, including the early exit for
' unrecognised names.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Namespace Quarovia
Partial Public Class FrmLoading
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results come back only through the ByRef arguments. Ch, Fex, Fin and F1 to F4 are written
    ''' only when a Pecas row matches, so the caller's earlier values survive a miss. For example,
    ''' peca "ptabrir_sd;x" becomes nome "ptabrir" and descriPeca "Porta de abrir", which a matching
    ''' row then replaces with its column 3.
    ''' </summary>
    Private Sub UpdateMatsPecas(ByVal peca As String, ByVal tabela As String, ByVal tipo As String, ByRef Ch As String, ByRef Fex As String, ByRef Fin As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByVal rota As String, ByVal flagMat As String, ByRef descriPeca As String)
        ' conexão is shared form state, so it is opened only if it is not already open.
        If conexão.State = ConnectionState.Closed Then
            conexão.Open()
        End If
        Dim p As String = peca
        ' The text before the first semicolon is the part name. Without a semicolon the whole
        ' string is used, with spaces trimmed and line feeds removed.
        Dim pPeca() As String = p.Split(";")
        Dim nome As String = Nothing
        If pPeca.Count > 1 Then
            nome = Trim(pPeca(0)).Replace(Chr(10), "")
        Else
            nome = Trim(peca).Replace(Chr(10), "")
        End If
        ' Folds suffixed variants such as "ptbasc_ss" or "topoc" into their base name. Both the
        ' description mapping below and the Pecas lookup then use that base name.
        Select Case nome
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                nome = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                nome = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se"
                nome = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                nome = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                nome = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                nome = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                nome = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                nome = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                nome = "ptexttot"
        End Select
        Dim flagdv As Integer = 0
        Dim nomepe As String = Nothing
        ' Matching here is case-sensitive, which is why upper- and lower-case spellings such as
        ' "painel" and "PAINEL" are listed separately.
        Select Case nome
            Case "TAMPO"
                nomepe = "tampo"
                flagdv = 2
            Case "BOLEADO"
                nomepe = "Boleado"
                flagdv = 2
            Case "VIDRO"
                nomepe = "vidro"
                flagdv = 2
            Case "painel"
                nomepe = "Painel"
                flagdv = 1
            Case "PAINEL"
                nomepe = "Painel"
                flagdv = 1
            Case "lateral"
                nomepe = "Lateral"
                flagdv = 0
            Case "LATERAL"
                nomepe = "Lateral"
                flagdv = 0
            Case "laterali"
                nomepe = "Lateral Interna"
                flagdv = 0
            Case "laterald"
                nomepe = "Lateral"
                flagdv = 0
            Case "basei"
                nomepe = "Base inferior"
                flagdv = 2
            Case "bases"
                nomepe = "Base Superior"
                flagdv = 2
            Case "basesi"
                nomepe = "Base inferior"
                flagdv = 2
            Case "basess"
                nomepe = "Base Superior"
                flagdv = 2
            Case "prateleira"
                nomepe = "Prateleiras"
                flagdv = 2
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                nomepe = "Topo"
                flagdv = 2
            Case "TOPO"
                nomepe = "Topo"
                flagdv = 2
            Case "fundo"
                nomepe = "Fundo"
                flagdv = 1
            Case "FUNDO"
                nomepe = "Fundo"
                flagdv = 1
            Case "basepiso"
                nomepe = "Rodape"
                flagdv = 0
            Case "PRATELEIRA"
                nomepe = "Prateleiras"
                flagdv = 2
            Case "BASE"
                nomepe = "Rodape"
                flagdv = 2
            Case "espelho"
                nomepe = "Espelho"
                flagdv = 0
            Case "ptabrir"
                nomepe = "Porta de abrir"
                flagdv = 1
            Case "PORTA"
                nomepe = "Porta de abrir"
                flagdv = 1
            Case "ptbasc"
                nomepe = "Porta Basculante"
                flagdv = 1
            Case "ptintinf"
                nomepe = "Pta. correr int. inf."
                flagdv = 1
            Case "ptextinf"
                nomepe = "Pta. correr ext. inf."
                flagdv = 1
            Case "ptintsup"
                nomepe = "Pta. correr int. sup."
                flagdv = 1
            Case "ptextsup"
                nomepe = "Pta. correr ext. sup."
                flagdv = 1
            Case "ptinttot"
                nomepe = "Pta. correr int. totais"
                flagdv = 1
            Case "ptexttot"
                nomepe = "Pta. correr ext. totais"
                flagdv = 1
            Case "gaveta"
                nomepe = "Frente de Gaveta"
                flagdv = 1
            Case "GAVETA"
                nomepe = "Frente de Gaveta"
                flagdv = 1
            Case "cont_fre"
                nomepe = "Contra Frente de Gav."
                flagdv = 1
            Case "fundo_gv"
                nomepe = "Fundo Gaveta"
                flagdv = 0
            Case "tras_gav"
                nomepe = "Traseira da Gaveta"
                flagdv = 1
            Case "lat_gavi"
                nomepe = "Laterais Gaveta"
                flagdv = 0
            Case "laterais"
                nomepe = "Lateral Caixa Moldada"
                flagdv = 3
            Case "maleiro"
                nomepe = "Prateleira do maleiro"
                flagdv = 2
            Case "roda"
                nomepe = "Rodateto"
                flagdv = 0
            Case "arremate"
                nomepe = "Arremate"
                flagdv = 0
            Case "sapateira"
                nomepe = "Sapateira"
                flagdv = 0
            Case "tamburato"
                nomepe = "Tamburato"
                flagdv = 0
            Case "sarrafo"
                nomepe = "sarrafo"
                flagdv = 0
            Case Else
                ' For a name with no case above, the connection is closed and the method returns.
                ' descriPeca and every other ByRef output keep the values the caller passed in.
                conexão.Close()
                Exit Sub
        End Select
        ' This default description stays only if no Pecas row matches below.
        descriPeca = nomepe
        ' A blank or all-space tabela falls back to "domus" before the comparison against column
        ' 0.
        If LCase(LTrim(RTrim(tabela))) = "" Then
            tabela = "domus"
        End If
        ' Every row of Pecas is read and filtered in code. All comparisons trim the cell and
        ' ignore case.
        Dim hh As String = "select * from Pecas"
        Dim cpe As SqlClient.SqlCommand = conexão.CreateCommand
        cpe.CommandText = hh
        Dim rpe As SqlClient.SqlDataReader = Nothing
        Dim y As Integer = 0
        Try
            rpe = cpe.ExecuteReader()
            While rpe.Read()
                ' When tipo is "inf", "sup", "tot", "int" or "cxm" (in any case), column 1 must
                ' also equal tipo. For any other tipo, only the table (column 0) and the name
                ' (column 2) are compared. For example, tipo "INF" lowers to "inf" and takes the
                ' three-column branch.
                If Not LCase(tipo) = "inf" And Not LCase(tipo) = "sup" And Not LCase(tipo) = "tot" And Not LCase(tipo) = "int" And Not LCase(tipo) = "cxm" Then
                    If LCase(Trim(rpe(0).ToString)) = LCase(tabela) And LCase(Trim(rpe(2).ToString)) = LCase(nome) Then
                        ' The columns are not copied in order: F1 comes from column 16, F2 from
                        ' 18, F3 from 15 and F4 from 17. Exit While keeps the first matching row.
                        Ch = Trim(rpe(6).ToString)
                        Fex = Trim(rpe(13).ToString)
                        Fin = Trim(rpe(14).ToString)
                        F1 = Trim(rpe(16).ToString)
                        F2 = Trim(rpe(18).ToString)
                        F3 = Trim(rpe(15).ToString)
                        F4 = Trim(rpe(17).ToString)
                        descriPeca = Trim(rpe(3).ToString)
                        Exit While
                    End If
                Else
                    ' This is the same copy as the branch above, reached only for the listed tipo
                    ' values once column 1 also matches.
                    If LCase(Trim(rpe(0).ToString)) = LCase(tabela) And LCase(Trim(rpe(1).ToString)) = LCase(tipo) And LCase(Trim(rpe(2).ToString)) = LCase(nome) Then
                        Ch = Trim(rpe(6).ToString)
                        Fex = Trim(rpe(13).ToString)
                        Fin = Trim(rpe(14).ToString)
                        F1 = Trim(rpe(16).ToString)
                        F2 = Trim(rpe(18).ToString)
                        F3 = Trim(rpe(15).ToString)
                        F4 = Trim(rpe(17).ToString)
                        descriPeca = Trim(rpe(3).ToString)
                        Exit While
                    End If
                End If
            End While
            conexão.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            conexão.Close()
        Finally
            ' The Finally block closes the reader, when one was opened, and the connection on
            ' every path through the Try. This is why the Close calls above may run more than
            ' once.
            If rpe IsNot Nothing Then rpe.Close()
            conexão.Close()
        End Try
    End Sub
End Class
End Namespace
