' Reads the current client and project from text files beside the executable, shows them in the
' form, and on opening parses the tab-separated rows of exportar.txt into the vlista grid. The
' save button turns each filled row of vlista into one semicolon-separated record of a
' cut-planning file and appends the client and project text to each record. vlista is the only
' state carried from loading to saving.
Imports System.Data.SqlClient
Imports System.IO

Public Class DadosGeraisCP
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\ORCAMENTO\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlConnection(ConnString)
    ''' <summary>
    ''' Stays a one-cell array unless loading finds a table, so an upper bound of 0 on the first
    ''' dimension means there is nothing to export.
    ''' </summary>
    Public vlista(0, 0) As String
    Public CPDir As String = "C:\CutPlanningFiles\"
    Public NomeArquivo As String = "CutPlanFile.txt"


    Private Sub DadosGeraisCP_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '******** determina o cliente e projeto do orçamento atual ******************
        Dim Storedir1 As String = My.Application.Info.DirectoryPath & "\clienteatual.txt"
        Dim reader1 As StreamReader = New StreamReader(Storedir1)
        Dim linha1 As String = reader1.ReadLine
        ' Only the first semicolon-separated field of the first line is used as the client; an
        ' empty file gives an empty client through If(linha1, "").
        Dim vcliente() As String = If(linha1, "").Split(";")
        Dim tcliente As String = vcliente(0)
        reader1.Close()
        Dim Storedir2 As String = My.Application.Info.DirectoryPath & "\projetoatual.txt"
        Dim reader2 As StreamReader = New StreamReader(Storedir2)
        ' The whole file becomes the description, line breaks included, which is why the export
        ' strips line feeds from it.
        Dim tDescricao As String = reader2.ReadToEnd
        reader2.Close()

        txtCliente.Text = tcliente
        txtDescricao.Text = tDescricao


        Dim Storedir3 As String = My.Application.Info.DirectoryPath & "\exportar.txt"
        Dim reader3 As StreamReader = New StreamReader(Storedir3)
        Dim linhas As String = reader3.ReadToEnd
        reader3.Close()
        Dim vlinhas() As String = linhas.Split(vbNewLine)

        ' Rows are read only when the split gives at least two pieces and the first line is
        ' non-blank and contains a tab.
        If vlinhas.Count > 1 Then
            If Not Trim(vlinhas(0)).Replace(vbLf, "") = Nothing Then

                Dim vcampos() As String = vlinhas(0).Split(vbTab)
                If vcampos.Count > 1 Then
                    ' VB array bounds are upper bounds, so 3 lines give rows 0 to 3; the loop
                    ' below fills rows 0 to 2 and the last row stays Nothing.
                    vlista = New String(vlinhas.Count, vcampos.Count) {}

                    '******** exibe a tabela de exportação *******************************
                    Dim k As Integer = 0
                    Dim numLinhas As Integer = vlista.GetUpperBound(0) - 1
                    For k = 0 To numLinhas

                        ' A blank line leaves its row as Nothing, and the export loop skips such
                        ' rows.
                        If Not Trim(vlinhas(k)).Replace(vbLf, "") = Nothing Then
                            vcampos = Trim(vlinhas(k)).Replace(vbLf, "").Split(vbTab)
                            ' Rows with more than one field must carry at least ten tab-separated
                            ' fields, as indexes 0 to 9 are read.
                            If vcampos.Count > 1 Then
                                vlista(k, 0) = vcampos(0)
                                vlista(k, 1) = vcampos(1)
                                vlista(k, 2) = vcampos(2)
                                vlista(k, 3) = vcampos(3)
                                vlista(k, 4) = vcampos(4)
                                vlista(k, 5) = vcampos(5)
                                vlista(k, 6) = vcampos(6)
                                vlista(k, 7) = vcampos(7)
                                vlista(k, 8) = vcampos(8)
                                vlista(k, 9) = vcampos(9)
                            End If
                        End If
                    Next

                End If
            End If
        End If


    End Sub

    Private Sub btnGravar_Click() Handles btnGravar.Click
        Dim metFIXACAO As String = Nothing
        Dim tComprimento As String = Nothing
        Dim tNPeça As String = Nothing
        Dim tDescricao As String = Nothing
        Dim tLargura As String = Nothing
        Dim tMedida As String = Nothing
        Dim tespessura As String = Nothing
        Dim tas_esq As String = Nothing
        Dim tas_dir As String = Nothing
        Dim tas_front As String = Nothing
        Dim tas_tras As String = Nothing
        Dim tMaterial As String = Nothing

        If Not Directory.Exists(CPDir) Then
            Directory.CreateDirectory(CPDir.Replace("\", "/")) ' "/" also separates on Mono, which reads "\" as part of a name
        End If

        Dim infoLinha As String = txtCliente.Text & ";" & txtDescricao.Text

        ' The file is overwritten only after the check, so an earlier file is kept when there are
        ' no parts.
        Dim writer As StreamWriter = Nothing

        ' After a table is loaded the upper bound equals the line count, at least 2, so this fails
        ' only when loading found no table.
        If vlista.GetUpperBound(0) > 0 Then
            writer = New StreamWriter(CPDir & NomeArquivo)
            Dim k As Integer = 0
            Dim numLinhas As Integer = vlista.GetUpperBound(0) - 1
            For k = 0 To numLinhas
                If Not vlista(k, 0) = Nothing Then
                    metFIXACAO = vlista(k, 4)
                    tespessura = Trim(vlista(k, 3))
                    ' For "MDF-18" the material is "MDF" and the measure "18"; with no hyphen, as
                    ' in "18", the measure is the whole text and the material is empty.
                    Dim vmed() As String = tespessura.Split("-")
                    If vmed.Count > 1 Then
                        tMaterial = vmed(0)
                        tMedida = vmed(1)
                    Else
                        tMedida = tespessura
                        tMaterial = ""
                    End If
                    tNPeça = vlista(k, 0)
                    tDescricao = vlista(k, 1)
                    tLargura = vlista(k, 2)
                    tas_esq = vlista(k, 6)
                    tas_tras = vlista(k, 7)
                    tas_dir = vlista(k, 8)
                    tas_front = vlista(k, 9)

                    ' Field order is measure, full thickness text, description, width, part
                    ' number, material, the right, front, back and left edges, fixing method,
                    ' client and project description.
                    Dim linhaExportacao As String = Trim(tMedida.Replace(vbLf, "")) & ";" & Trim(tespessura.Replace(vbLf, "")) & ";" & tDescricao & ";" & tLargura & ";" & tNPeça & ";" & Trim(tMaterial.Replace(vbLf, "")) & ";" & tas_dir & ";" & tas_front & ";" & tas_tras & ";" & tas_esq & ";" & Trim(metFIXACAO.Replace(vbLf, "")) & ";" & Trim(txtCliente.Text.Replace(vbLf, "")) & ";" & Trim(txtDescricao.Text.Replace(vbLf, ""))
                    ' Removing carriage returns keeps each record on one line, ended only by
                    ' WriteLine.
                    writer.WriteLine(linhaExportacao.Replace(vbCr, ""))
                End If
            Next

        Else
            MsgBox("Não há peças para exportar!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Reached only when the writer was opened, since the case with no parts exits above.
        writer.Close()

        MsgBox("Nome do arquivo gerado -> " & CPDir & NomeArquivo, MsgBoxStyle.Information)
        Close()

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()

    End Sub

End Class
