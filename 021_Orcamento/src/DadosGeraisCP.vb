' Loads the current client, project and parts list from text files beside the executable when the
' form opens, then on save writes them to CPDir as a semicolon-separated cut-planning file. Load
' fills the two text boxes, sets NomeArquivo from the project name and copies each ten-field part
' line into vlista. btnGravar reads vlista and the text boxes, so Load must have run first. The
' output has a client;description header, then one line per part with its fields reordered and the
' part code split at its dash.
Imports System.IO
Imports System.IO.StreamReader
Imports System
Imports System.Data.odbc
Imports System.Data.oledb
Imports System.Data.SqlClient
Imports System.Data.Common

Public Class DadosGeraisCP
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\ORCAMENTO\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlConnection(ConnString)
    ''' <summary>
    ''' Holds rows of ten part fields, filled in Load. The (0, 0) shape, with an upper bound of 0,
    ''' is what btnGravar treats as no parts.
    ''' </summary>
    Public vlista(,) As String = New String(0, 0) {}
    Public CPDir As String = "C:\CutPlanningFiles\"
    ''' <summary>
    ''' Load replaces this with the project name, so this default holds only until the form loads.
    ''' </summary>
    Public NomeArquivo As String = "CutPlanFile.txt"


    Private Sub DadosGeraisCP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not Directory.Exists(CPDir) Then
            Try
                MkDir(CPDir.Replace("\", "/")) ' "/" also separates on Mono, which reads "\" as part of a name
            Catch ex As Exception
            End Try
        End If

        Dim lineo(), clienteatual, projetoatual As String
        Dim nomearq As String = My.Application.Info.DirectoryPath + "\" + "clienteatual.txt"
        ' The reader is opened before Try, so a missing clienteatual.txt throws out of Load rather
        ' than being caught.
        Dim Sr As New IO.StreamReader(nomearq)
        Dim Line As String
        Try
            Line = Sr.ReadLine()
        Finally
            Sr.Close()
        End Try
        ' ReadLine gives Nothing on an empty file, and If turns that into "" so Split still yields
        ' one empty field. For example, "c1;x" gives the client "c1".
        lineo = If(Line, "").Split(";")
        clienteatual = lineo(0)
        nomearq = My.Application.Info.DirectoryPath + "\" + "projetoatual.txt"
        Sr = New IO.StreamReader(nomearq)
        Dim linha As String
        Try
            linha = Sr.ReadToEnd()
        Finally
            Sr.Close()
        End Try
        projetoatual = linha
        txtCliente.Text = clienteatual
        txtDescricao.Text = projetoatual.Replace(Chr(13), "").Replace(Chr(10), "")
        ' Only a ".dwg" extension, in any letter case, is replaced. For example,
        ' "casa.dwg" becomes "casa.txt".
        Dim nomeproj As String = projetoatual.Replace(Chr(13), "").Replace(Chr(10), "")
        If nomeproj.EndsWith(".dwg", StringComparison.OrdinalIgnoreCase) Then
            nomeproj = nomeproj.Substring(0, nomeproj.Length - 4) & ".txt"
        End If
        NomeArquivo = nomeproj  ' mudamos o nome do projeto
        ' The parts list (exportar.txt, as 013 reads it): one part a line, ten TAB-separated fields.
        ' Shorter lines are skipped; with no part at all, vlista stays (0, 0), "no parts".
        nomearq = My.Application.Info.DirectoryPath + "\" + "exportar.txt"
        Sr = New IO.StreamReader(nomearq)
        ' A trailing newline leaves an empty last entry, which the ten-field test below skips.
        Dim linhas() As String = Sr.ReadToEnd().Replace(Chr(13), "").Split(Chr(10))
        Sr.Close()
        Dim n As Integer = 0
        ' VB array bounds are upper bounds, so this makes linhas.Count + 1 rows, and every row
        ' past n keeps Nothing.
        vlista = New String(linhas.Count, 9) {}
        For Each l In linhas
            Dim campos() As String = Trim(l).Split(vbTab)
            If campos.Count > 9 Then
                For j = 0 To 9
                    vlista(n, j) = campos(j)
                Next
                n += 1
            End If
        Next
        If n = 0 Then vlista = New String(0, 0) {}
        Return
    End Sub

    Private Sub btnGravar_Click() Handles btnGravar.Click
        Dim DataReader As DbDataReader
        DataReader = Nothing
        Dim varpar, varcomp, vardesenho, vardemao As String
        varcomp = Nothing
        vardesenho = Nothing
        vardemao = Nothing
        varpar = Nothing
        Dim varqtde, varref, varorigem, varesp As String
        varqtde = Nothing
        varref = Nothing
        varorigem = Nothing
        varesp = Nothing
        Dim varlinha As String
        varlinha = Nothing
        Dim cabeca As String
        cabeca = Nothing
        cabeca = (txtCliente.Text & ";" & txtDescricao.Text)
        ' The file is created or overwritten only when there are parts, so an earlier file is kept
        ' on the empty-list path.
        Dim arquivo As System.IO.StreamWriter = Nothing
        If Not cabeca = Nothing Then
            If vlista.GetUpperBound(0) > 0 Then
                arquivo = New System.IO.StreamWriter(CPDir & NomeArquivo)
                arquivo.WriteLine(cabeca)
            End If
        Else
            MsgBox("Arquivo não existe")
            Exit Sub
        End If

        If vlista.GetUpperBound(0) > 0 Then
            ' Only rows 0 to n-1 hold parts. Later rows have Nothing in column 0 and are skipped.
            ' In VB an empty string also equals Nothing, so a part whose first field is empty is
            ' skipped too.
            For i = 0 To vlista.GetUpperBound(0) - 1
                If Not vlista(i, 0) = Nothing Then
                    vardemao = vlista(i, 4)
                    varpar = Trim(vlista(i, 3))
                    ' "12-A3" gives pedido "12" and primeira "A3". With more dashes, only the
                    ' first two pieces are used. With no dash, primeira is the whole code and
                    ' pedido is empty.
                    Dim vartraco() As String = varpar.Split("-")
                    Dim primeira, pedido As String
                    If vartraco.Count > 1 Then
                        pedido = vartraco(0)
                        primeira = vartraco(1)
                    Else
                        primeira = varpar
                        pedido = ""
                    End If

                    varlinha = vlista(i, 0)
                    varcomp = vlista(i, 1)
                    vardesenho = vlista(i, 2)
                    varref = vlista(i, 6)
                    varorigem = vlista(i, 7)
                    varqtde = vlista(i, 8)
                    varesp = vlista(i, 9)
                    ' Fields are written in this order: primeira, the full code (field 3), fields
                    ' 1, 2 and 0, pedido, fields 8, 9, 7 and 6, the trimmed field 4, then the
                    ' client and the description.
                    Dim linha As String = Trim(primeira) & ";" & varpar & ";" & varcomp & ";" & vardesenho & ";" & varlinha & ";" & pedido & ";" & varqtde & ";" & varesp & ";" & varorigem & ";" & varref & ";" & Trim(vardemao) & ";" &
                                        txtCliente.Text & ";" & txtDescricao.Text
                    arquivo.WriteLine(linha) 'grava a linha no arquivo
                End If
            Next
        Else
            MsgBox("Não há peças para exportar!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The writer is closed only here, after every part line, and the message then shows the
        ' full path that was written.
        arquivo.Close()
        MsgBox("Nome do arquivo gerado -> " & CPDir & NomeArquivo, MsgBoxStyle.Information)
        Me.Close()

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        ' Closes the form without writing any file.
        Me.Close()
    End Sub


End Class
