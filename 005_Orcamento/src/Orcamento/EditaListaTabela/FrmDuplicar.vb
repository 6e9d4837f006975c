' Duplicates a parts table under a new name. The Pecas rows whose trimmed NomeTabela matches
' lbTabela are read into a string matrix, then inserted again under the name in txtNomeTabelaNova,
' along with that table's OutrosEscolhidosTabelas rows. The table's .txt file is then copied to
' the new name. All inserts run in one transaction that is committed only after the file copy, and
' the new name is also appended to listaaju.txt. The name check and the source-file check both run
' before the database is touched.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Namespace Orcamento.EditaListaTabela
Public Class FrmDuplicar
    Dim path As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' This is the parent of the program's folder: for a DirectoryPath of C:\App\bin it is C:\App,
    ''' where the table .txt files and listaaju.txt are looked for.
    ''' </summary>
    Dim diretorio As String = path.Substring(0, path.LastIndexOf(IO.Path.DirectorySeparatorChar))
    Dim listaaju As String = diretorio & "\listaaju.txt"

    Private Sub lbTabela_Click(sender As Object, e As EventArgs) Handles lbTabela.Click

    End Sub
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnAltera_Click(sender As Object, e As EventArgs) Handles btnAltera.Click
        ' Holds the inserts into both tables until the file is copied; a failure before that rolls
        ' them back, so no half-copied table is left.
        Dim transacao As Data.Common.DbTransaction = Nothing
        Try
            If Trim(txtNomeTabelaNova.Text) = "" Then
                MsgBox("O nome da tabela não pode ser vazio!", vbExclamation)
                Exit Sub
            End If
            Dim tabela As String = Nothing
            Dim Matriz(,) As String = New String(0, 0) {}
            ' Rows 0 to 200 to start; doubled while reading when the source table has more parts.
            ReDim Matriz(200, 35)
            Dim indiceMatriz As Integer = 0
            Dim i As Integer = -1
            tabela = lbTabela.Text
            If Not File.Exists(diretorio & "\" & RTrim(LTrim(tabela)) & ".txt") Then
                MsgBox("O arquivo desta tabela não existe!", vbExclamation)
                Exit Sub
            End If
            ' Closing and then opening leaves the connection open, whatever state it was in
            ' before.
            conexão.Close()
            conexão.Open()

            Dim Command As Data.Common.DbCommand
            Dim Reader As Data.Common.DbDataReader
            Reader = Nothing
            Command = conexão.CreateCommand
            Dim sql As String = "SELECT * FROM Pecas where Rtrim(Ltrim(dbo.Pecas.NomeTabela)) = Rtrim(Ltrim (@tabela)) " & "ORDER BY NomeTabela"
            Command.CommandText = sql
            Dim parametroTabela As Data.Common.DbParameter = Command.CreateParameter()
            parametroTabela.ParameterName = "@tabela"
            parametroTabela.Value = tabela
            Command.Parameters.Add(parametroTabela)
            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Dim vazio As String = ""
                Do While Reader.Read
                    ' Growth example: upper bound 200 becomes 401, so there are 402 rows.
                    ' Array.Copy copies the 201*36 = 7236 old elements in row order, and because
                    ' the column count stays 36, each old row lands on the same row index.
                    If indiceMatriz > Matriz.GetUpperBound(0) Then
                        Dim novaMatriz(Matriz.GetUpperBound(0) * 2 + 1, 35) As String
                        Array.Copy(Matriz, novaMatriz, Matriz.Length)
                        Matriz = novaMatriz
                    End If
                    ' Slot 0 takes the new name instead of the source name, so every copied row is
                    ' stored under txtNomeTabelaNova. Null text becomes empty and null slots 5 and
                    ' 22 become 0.
                    Matriz(indiceMatriz, 0) = txtNomeTabelaNova.Text
                    Matriz(indiceMatriz, 1) = If(IsDBNull(Reader.Item(1)), vazio, Reader.Item(1))
                    Matriz(indiceMatriz, 2) = If(IsDBNull(Reader.Item(2)), vazio, Reader.Item(2))
                    Matriz(indiceMatriz, 3) = If(IsDBNull(Reader.Item(3)), vazio, Reader.Item(3))
                    Matriz(indiceMatriz, 4) = If(IsDBNull(Reader.Item(4)), vazio, Reader.Item(4))
                    Matriz(indiceMatriz, 5) = If(IsDBNull(Reader.Item(5)), 0, Reader.Item(5))
                    Matriz(indiceMatriz, 6) = If(IsDBNull(Reader.Item(6)), vazio, Reader.Item(6))
                    Matriz(indiceMatriz, 7) = If(IsDBNull(Reader.Item(7)), vazio, Reader.Item(7))
                    Matriz(indiceMatriz, 13) = If(IsDBNull(Reader.Item(13)), vazio, Reader.Item(13))
                    Matriz(indiceMatriz, 14) = If(IsDBNull(Reader.Item(14)), vazio, Reader.Item(14))
                    Matriz(indiceMatriz, 15) = If(IsDBNull(Reader.Item(15)), vazio, Reader.Item(15))
                    Matriz(indiceMatriz, 16) = If(IsDBNull(Reader.Item(16)), vazio, Reader.Item(16))
                    Matriz(indiceMatriz, 17) = If(IsDBNull(Reader.Item(17)), vazio, Reader.Item(17))
                    Matriz(indiceMatriz, 18) = If(IsDBNull(Reader.Item(18)), vazio, Reader.Item(18))
                    Matriz(indiceMatriz, 22) = If(IsDBNull(Reader.Item(22)), 0, Reader.Item(22))
                    ' i keeps the last filled row and stays -1 when the source has no rows, so the
                    ' insert loop below then runs zero times.
                    i = indiceMatriz
                    indiceMatriz = indiceMatriz + 1
                Loop

                conexão.Close()
            End If
            Dim w As Integer = 0
            ' The connection is reopened so the transaction starts on a fresh connection. This
            ' also happens when the source had no rows and the reader was never closed above.
            conexão.Close()
            conexão.Open()
            transacao = conexão.BeginTransaction()
            ' Maps @pk to matrix slot colunas(k), in the order of the INSERT column list: for
            ' example @p4 (EnderecoEspessura) takes slot 5 and @p12 (Outros) takes slot 22.
            Dim colunas() As Integer = {0, 1, 2, 3, 5, 6, 13, 14, 15, 16, 17, 18, 22}
            For w = 0 To i Step 1
                Dim sqn As String = "INSERT INTO dbo.Pecas (NomeTabela,Tipo,Peça,NomePeca,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) " & " VALUES " &
                               "(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12)  "

                Dim cmn As New SqlClient.SqlCommand(sqn, conexão)
                cmn.Transaction = transacao
                For k As Integer = 0 To colunas.Length - 1
                    cmn.Parameters.AddWithValue("@p" & k, Matriz(w, colunas(k)))
                Next
                cmn.ExecuteNonQuery()
            Next

            Dim tZ As String = "SELECT * FROM OutrosEscolhidosTabelas WHERE NomeTabela=Rtrim(Ltrim (@tabela))"
            Dim tcmZ As New SqlClient.SqlCommand(tZ, conexão)
            ' SqlClient requires a command on a connection with a pending local transaction to be
            ' enlisted in it, even a plain SELECT. Unlike the Pecas query, only the parameter side
            ' is trimmed here.
            tcmZ.Transaction = transacao
            tcmZ.Parameters.AddWithValue("@tabela", tabela)
            Dim tadpZ As New SqlClient.SqlDataAdapter(tcmZ)
            Dim tdsZ As New DataSet

            tadpZ.Fill(tdsZ, "OutrosTabelas")
            For Each pe As DataRow In tdsZ.Tables("OutrosTabelas").Rows
                Dim sqn As String = "INSERT INTO [OutrosEscolhidosTabelas]([NomeTabela],[Codigo],[TipoMovel],[Descricao],[Peca],[CodigoMovel],[NomePeca],[Valor],[Quantidade],[ValorTotal],[TipoFix],[Dist1],[Dist2],[Dist3],[Lado],[Diam],[Prof])" &
                "VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16)"

                Dim tcm2 As New SqlClient.SqlCommand(sqn, conexão)
                tcm2.Transaction = transacao
                tcm2.Parameters.AddWithValue("@p0", txtNomeTabelaNova.Text)
                ' DataRow column k feeds @pk by position, so the SELECT * column order must match
                ' the INSERT list. Nulls in columns 1 to 6 and 10 become empty text and the rest
                ' become 0: a null Valor (k=7) is inserted as 0, a null TipoFix (k=10) as "".
                For k As Integer = 1 To 16
                    Dim vazioOuZero As Object = 0
                    If k <= 6 OrElse k = 10 Then vazioOuZero = ""
                    tcm2.Parameters.AddWithValue("@p" & k, If(IsDBNull(pe(k)), vazioOuZero, pe(k)))
                Next
                tcm2.ExecuteNonQuery()
            Next
            ' Tabela fonte

            If File.Exists(listaaju) Then
                Dim objWriter As New StreamWriter(listaaju, True)
                objWriter.Write(txtNomeTabelaNova.Text & vbCrLf)
                objWriter.Close()
            Else
                MsgBox("A fonte desta tabela não existe!")
            End If

            ' Overwrites any existing file of the new name; the source file was checked before
            ' anything was written.
            File.Copy(diretorio & "\" & RTrim(LTrim(tabela)) & ".txt", diretorio & "\" & RTrim(LTrim(txtNomeTabelaNova.Text)) & ".txt", True)
            transacao.Commit()
            conexão.Close()

            MsgBox("Tabela copiada com sucesso", vbInformation)
            ' DialogResult OK lets the form that opened this dialog know the copy finished.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' A rollback happens only if the transaction was begun and is still attached to its
            ' connection. Failures before BeginTransaction skip it, and after Commit the
            ' Connection property is Nothing, so nothing is rolled back.
            If transacao IsNot Nothing AndAlso transacao.Connection IsNot Nothing Then transacao.Rollback()
            MsgBox(ex.Message + vbCrLf + vbCrLf + ex.StackTrace)
        End Try
    End Sub
End Class
End Namespace
