' Looks up the rows of the OutrosEscolhidosTabelas table that match one table name, part and
' furniture type, and returns them as a single string of records. Before the query, the part name
' is cut to its first semicolon field and folded from its variant suffixes to a base name. The
' query runs on the shared connection conexão. Each matching row becomes one record of twelve
' semicolon-separated fields, and records are joined with a vertical bar.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Windows.Forms
Imports System.ServiceProcess
Imports Microsoft.Win32

Namespace Orcamento.Quarovia
Partial Module Globals

    ''' <summary>
    ''' Returns an empty string when no row matches; if a row fails to convert, a message box shows
    ''' the error and the records built so far are returned.
    ''' </summary>
    Public Function UpdateOutrosPecas(ByVal peca As String, ByVal tabela As String, ByVal tipomovel As String, ByVal Base As Single, ByVal Altura As Single) As String
        Dim r As DataRow, contador, contador2 As Integer, sku, descpeca, familia, valor, Referenc, editavel, [Alias], Obs

        Dim pecas As String = ""
        Dim pecasArray As String() = peca.Split(";")
        Dim P2 = ""
        Dim Ponteiro As Single
        Dim Ponteiro2 As Single
        Dim Lado As Single
        Dim Query As String
        Dim lupy As DataTableReader
        Dim Valido As Boolean

        ' Only the first field of a semicolon list names the part, so "ptbasc_ss;x" gives
        ' "ptbasc_ss"; line feeds are removed too.
        If pecasArray.Count > 1 Then
            P2 = Trim(pecasArray(0)).Replace(vbLf, "")
        Else
            P2 = Trim(peca).Replace(vbLf, "")
        End If

        Dim b As Single = Math.Abs(Base)
        Dim h As Single = Math.Abs(Altura)

        ' Suffixed variants map to their base name, so "ptbasc_ss" queries as "ptbasc"; names not
        ' listed are queried unchanged.
        Select Case P2
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                P2 = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                P2 = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                P2 = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                P2 = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                P2 = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                P2 = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                P2 = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                P2 = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                P2 = "ptexttot"
        End Select
        ' Stored columns are trimmed on both sides so padded values still match, while the
        ' parameters are compared exactly as passed.
        Query = "SELECT * FROM OutrosEscolhidosTabelas WHERE LTRIM(RTRIM(NomeTabela)) = @tabela AND LTRIM(RTRIM(Peca)) = @peca AND LTRIM(RTRIM(TipoMovel)) = @tipomovel"
        Dim Comando As New SqlCommand(Query, conexão)
        ' A Nothing argument is sent as an empty string.
        Comando.Parameters.AddWithValue("@tabela", If(tabela, ""))
        Comando.Parameters.AddWithValue("@peca", If(P2, ""))
        Comando.Parameters.AddWithValue("@tipomovel", If(tipomovel, ""))
        Dim Adapter As New SqlDataAdapter(Comando)
        Dim ds As New DataSet()
        Adapter.Fill(ds, "OutrosEscolhidosTabelas")
        Dim DT As DataTable = ds.Tables("OutrosEscolhidosTabelas")

        sku = "" : descpeca = "" : valor = "" : editavel = "" : [Alias] = "" : Obs = ""
        contador = 0 : contador2 = 0

        Try
            For Each r In DT.Rows
                sku = Trim(r(10))
                ' These assignments convert columns 8, 11 and 12 to Single, so a non-numeric or
                ' null value there throws and ends the loop.
                Lado = r(8)
                Ponteiro = r(11)
                Ponteiro2 = r(12)

                ' Math.Round rounds halves to even, so a column-8 value of 2.5 gives 2 and 3.5
                ' gives 4; this whole number fills the record's fourth field.
                contador2 = Math.Round(Lado)

                ' A bar goes before every record except the first, giving "a;…|b;…" for two rows;
                ' the fields are columns 1, 3, 7, the rounded 8, then 9 to 16.
                If contador > 0 Then
                    pecas = pecas & "|" & Trim(r(1).ToString) & ";" & Trim(r(3).ToString) & ";" & Trim(r(7).ToString) & ";" & contador2 & ";" & Trim(r(9).ToString) & ";" & Trim(r(10).ToString) & ";" & Trim(r(11).ToString) & ";" & Trim(r(12).ToString) & ";" & Trim(r(13).ToString) & ";" & Trim(r(14).ToString) & ";" & Trim(r(15).ToString) & ";" & Trim(r(16).ToString)
                Else
                    pecas = pecas & Trim(r(1).ToString) & ";" & Trim(r(3).ToString) & ";" & Trim(r(7).ToString) & ";" & contador2 & ";" & Trim(r(9).ToString) & ";" & Trim(r(10).ToString) & ";" & Trim(r(11).ToString) & ";" & Trim(r(12).ToString) & ";" & Trim(r(13).ToString) & ";" & Trim(r(14).ToString) & ";" & Trim(r(15).ToString) & ";" & Trim(r(16).ToString)
                End If
                contador = contador + 1
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & "Codigo: " & ex.HResult,
                           MsgBoxStyle.Exclamation)
        End Try

        UpdateOutrosPecas = pecas
    End Function

End Module
End Namespace
