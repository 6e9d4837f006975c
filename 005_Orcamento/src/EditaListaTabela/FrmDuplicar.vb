Imports System.Data.Common
Imports System.IO
Imports System.Windows.Forms

Namespace EditaListaTabela
Public Class FrmDuplicar
    Dim listaaju As String = My.Application.Info.DirectoryPath & "\listaaju.txt"
    Private Sub lbTabela_Click(sender As Object, e As EventArgs) Handles lbTabela.Click

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub


    Private Sub btnAltera_Click(sender As Object, e As EventArgs) Handles btnAltera.Click
        ' Holds the inserts into both tables until the file is copied; a failure before that rolls
        ' them back, so no half-copied table is left.
        Dim transacao As DbTransaction = Nothing
        Try
            If Trim(txtNomeTabelaNova.Text) = "" Then
                MsgBox("O nome da tabela não pode ser vazio!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim tabela As String = Nothing
            Dim pecasOK As Integer = 0
            Dim outrosOK As Integer = 0

            tabela = lbTabela.Text
            If Not File.Exists(My.Application.Info.DirectoryPath & "\" & RTrim(LTrim(tabela)) & ".txt") Then
                MsgBox("O arquivo desta tabela não existe!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Dim linha() As String
            Dim lista As New List(Of String())


            'Ler tabela existente na tabela Pecas
            conexão.Close()
            conexão.Open()
            Dim resultado1 As DbDataReader = Nothing
            Dim sql1 As DbCommand
            sql1 = conexão.CreateCommand()
            ' Names are compared trimmed and lower-cased on both sides, so the parameter is
            ' normalised the same way to match regardless of case or padding.
            Dim textoSQL1 As String = "SELECT * FROM Pecas where LOWER(Rtrim(Ltrim(NomeTabela))) = @tabela ORDER BY NomeTabela"
            sql1.CommandText = textoSQL1
            Dim parTabela As DbParameter = sql1.CreateParameter()
            parTabela.ParameterName = "@tabela"
            parTabela.Value = LCase(LTrim(RTrim(tabela)))
            sql1.Parameters.Add(parTabela)
            resultado1 = sql1.ExecuteReader()

            'Captura informações em Pecas
            If resultado1.HasRows Then
                Do While resultado1.Read()
                    ' Only the slots read below are filled; the rest stay Nothing. Slot numbers
                    ' follow the source column positions, so the insert picks them by those same
                    ' numbers.
                    linha = New String(23) {}
                    linha(0) = txtNomeTabelaNova.Text        'Altera o nome da tabela
                    linha(1) = resultado1(1)                'Codigo do bloco
                    linha(2) = resultado1(2)                'Tipo
                    linha(3) = resultado1(3)                'Peça a ser enumerada
                    linha(5) = resultado1(5)                'Material
                    linha(6) = resultado1(6)                'Revestimento ext.
                    linha(13) = resultado1(13)              'Revestimento int.
                    linha(14) = resultado1(14)              'Revestimento altura
                    linha(15) = resultado1(15)              'Revestimento largura
                    linha(16) = resultado1(16)              'Rev. Esq.
                    linha(17) = resultado1(17)              'Rev. Acima
                    linha(18) = resultado1(18)              'Rev. Dir
                    linha(22) = resultado1(22)              'Rev. Abaixo
                    lista.Add(linha)                        'Adiciona a lista
                Loop
                conexão.Close()
            End If

            'Inserir informações na tabela pecas
            Dim total As Integer = 0
            ' The close above runs only when rows were found; this one also covers the empty case
            ' before the connection is reused.
            conexão.Close()
            conexão.Open()
            transacao = conexão.BeginTransaction()
            Dim lastid As Integer


            For i = 0 To lista.Count - 1
                linha = lista(i)
                Dim instruçãoSQL2 As String = "INSERT INTO dbo.Pecas (NomeTabela,Tipo,Peça,NomePeca,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) " &
                    " VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12)  "
                ' Position in this array is the @p number and the column order in the INSERT
                ' above; change both together.
                Dim valoresPecas() As String = {linha(0), linha(1), linha(2), linha(3), linha(5), linha(6), linha(13), linha(14), linha(15), linha(16), linha(17), linha(18), linha(22)}
                Dim cmd As New SqlClient.SqlCommand(instruçãoSQL2, conexão)
                cmd.Transaction = transacao
                For p As Integer = 0 To valoresPecas.Length - 1
                    cmd.Parameters.AddWithValue("@p" & p, valoresPecas(p))
                Next
                lastid = cmd.ExecuteNonQuery()
            Next


            '''''''''''''OUTROS ESCOLHIDOS
            Dim sqlQuery As String
            sqlQuery = "SELECT * FROM OutrosEscolhidosTabelas WHERE LOWER(Rtrim(Ltrim(NomeTabela))) = @tabela ORDER BY NomeTabela"
            Dim command As New SqlClient.SqlCommand(sqlQuery, conexão)
            command.Transaction = transacao
            command.Parameters.AddWithValue("@tabela", LCase(LTrim(RTrim(tabela))))
            Dim adaptador As New SqlClient.SqlDataAdapter(command)
            Dim qualquer As New DataSet
            Dim linhaSQL As DataRow
            Dim result As Integer

            ' Fill loads every row into memory first, so the insert loop below can run on the
            ' same connection.
            adaptador.Fill(qualquer, "OutrosTabelas")

            For Each linhaSQL In qualquer.Tables("OutrosTabelas").Rows
                Dim instruçãoSQL3 As String = "INSERT INTO [OutrosEscolhidosTabelas]([NomeTabela],[Codigo],[TipoMovel],[Descricao],[Peca],[CodigoMovel],[NomePeca],[Valor],[Quantidade],[ValorTotal],[TipoFix],[Dist1],[Dist2])VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12)"
                ' CDbl reads the number in the current culture and its text is written back with a
                ' dot, so 12,5 is sent as "12.5". A null in these columns makes CDbl throw and
                ' the whole copy is rolled back.
                Dim valoresOutros() As String = {txtNomeTabelaNova.Text, linhaSQL.Item(1).ToString, linhaSQL.Item(2).ToString, linhaSQL.Item(3).ToString, linhaSQL.Item(4).ToString,
                    linhaSQL.Item(5).ToString, linhaSQL.Item(6).ToString, Replace(CDbl(linhaSQL.Item(7).ToString), ",", "."), Replace(CDbl(linhaSQL.Item(8).ToString), ",", "."),
                    Replace(CDbl(linhaSQL.Item(9).ToString), ",", "."), linhaSQL.Item(10).ToString, Replace(CDbl(linhaSQL.Item(11).ToString), ",", "."),
                    Replace(CDbl(linhaSQL.Item(12).ToString), ",", ".")}
                Dim cmd As New SqlClient.SqlCommand(instruçãoSQL3, conexão)
                cmd.Transaction = transacao
                For p As Integer = 0 To valoresOutros.Length - 1
                    cmd.Parameters.AddWithValue("@p" & p, valoresOutros(p))
                Next
                result = cmd.ExecuteNonQuery()
            Next

            'Listar lista de ajuste
            If File.Exists(listaaju) Then
                Dim objWriter3 As New IO.StreamWriter(listaaju, True)
                objWriter3.Write(txtNomeTabelaNova.Text & vbCrLf)
                objWriter3.Close()
            Else
                MsgBox("A fonte desta tabela não existe!")
            End If

            ' Overwrites any existing file of the new name; the source file was checked before
            ' anything was written.
            File.Copy(My.Application.Info.DirectoryPath & "\" & RTrim(LTrim(tabela)) & ".txt", My.Application.Info.DirectoryPath & "\" & RTrim(LTrim(txtNomeTabelaNova.Text)) & ".txt", True)
            transacao.Commit()
            conexão.Close()

            MsgBox("Tabela copiada com sucesso", MsgBoxStyle.Information)


            ' OK tells the caller the copy finished; Sair returns Cancel.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Rows inserted before a failure are rolled back.
            If transacao IsNot Nothing AndAlso transacao.Connection IsNot Nothing Then transacao.Rollback()
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
End Namespace
