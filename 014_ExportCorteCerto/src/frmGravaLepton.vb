Imports System.Data.SqlClient
Imports System.IO
Public Class frmGravaLepton
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\ORCAMENTO\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlConnection(ConnString)
    ''' <summary>
    ''' A 1x1 array marks "nothing loaded": the save routine only exports when the first upper bound
    ''' is above zero, and only the load routine resizes it.
    ''' </summary>
    Public vlista(0, 0) As String
    Public projeto As String
    Private Sub btnGravar_Click(sender As System.Object, e As System.EventArgs) Handles btnGravar.Click
        Dim diretorioLepton, arquivoListaPecas, CodLote, Lote, queryLote, ogrid, ogrid2 As String
        diretorioLepton = "C:\CorteCerto_Files"
        'Testar se o diretório do Corte Certo foi criado
        If Directory.Exists(diretorioLepton) = False Then
            'O diretório não existe, então ele será criado
            Directory.CreateDirectory(diretorioLepton.Replace("\", "/")) ' "/" also separates on Mono, which reads "\" as part of a name
        End If
        Lote = txtLote.Text

        Dim dr As Common.DbDataReader = Nothing
        ogrid = Nothing
        CodLote = Nothing
        Dim DenominLote As String = Nothing
        Dim vtot As String = Nothing
        Dim ocarimbolote As String = Nothing
        Dim ocarimbodenom As String = Nothing
        Dim ocarimbo As String = Nothing
        Dim ogrid3 As String = Nothing
        Dim ogrid4 As String = Nothing
        Dim otamint As Integer = 0
        Dim otamaxt As String = Nothing
        Dim ocarimbomontado As String = Nothing

        'Montar o carimbo que será impresso nas peças.

        ocarimbomontado = txtCliente.Text & If(Trim(txtDescricao.Text) <> "", " - " & txtDescricao.Text, "") & If(txtLote.Text <> "", " - " & txtLote.Text, "")

        'Arquivo com a listagem de peças
        arquivoListaPecas = diretorioLepton & "\" & projeto.Replace(".dwg", "").Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "") & ".dat"

        'Testar se o diretório do Lepton foi criado

        If Directory.Exists(diretorioLepton.Replace("\", "/")) = True Then
            'Verificar se há peças a serem exportadas
            If vlista.GetUpperBound(0) > 0 Then
            ' This replaces any existing file of the same name.
            Using fluxo As New StreamWriter(arquivoListaPecas)
                Dim r, s, i, j As Integer
                Dim comp, larg, boxpl, ext, fura, codigo, grao, scan As String
                For r = 0 To vlista.GetUpperBound(0) - 1
                    ' Blank input lines and rows already merged into another row hold Nothing and
                    ' are skipped.
                    If vlista(r, 0) <> Nothing Then
                        boxpl = vlista(r, 4) 'pedido
                        CodLote = vlista(r, 3)
                        ogrid = vlista(r, 3) 'op
                        ogrid2 = vlista(r, 0) 'qtd
                        ocarimbolote = vlista(r, 1) ' comp
                        ocarimbodenom = vlista(r, 2) 'larg
                        ' Column 5 must parse as an integer or CInt throws.
                        otamint = CInt(vlista(r, 5)) ' lote
                        grao = vlista(r, 6)  ' canto traseiro esquerdo
                        scan = vlista(r, 7)  ' canto traseiro direito
                        fura = vlista(r, 8) ' canto frontal esquerdo
                        codigo = vlista(r, 9) ' canto frontal direito
                        '*********************************************************************************
                        'Somar a quantidade de peças que possuem o mesmo código, comprimento e largura
                        'para gerar um lista de peças com os valores consolidados
                        '*********************************************************************************

                        For s = 0 To vlista.GetUpperBound(0) - 1
                            ' This scans earlier rows as well. A matching earlier row would
                            ' already have absorbed and blanked this one, so no quantity is added
                            ' twice.
                            If vlista(s, 0) <> Nothing And s <> r Then
                                ' The merge key is every column except quantity (0) and column 5.
                                ' The surviving row keeps its own column 5.
                                If vlista(s, 4) = boxpl And vlista(s, 3) = CodLote And vlista(s, 1) = ocarimbolote And vlista(s, 2) = ocarimbodenom And vlista(s, 6) = grao And vlista(s, 7) = scan And vlista(s, 8) = fura And vlista(s, 9) = codigo Then
                                    ' Quantities must parse as integers. For example, rows with 2
                                    ' and 3 of the same part give one line of 5, and the second
                                    ' row is blanked.
                                    ogrid2 = CStr(CInt(ogrid2) + CInt(vlista(s, 0)))
                                    vlista(s, 0) = Nothing
                                    vlista(s, 4) = Nothing
                                    vlista(s, 3) = Nothing
                                    vlista(s, 1) = Nothing
                                    vlista(s, 2) = Nothing

                                    vlista(s, 5) = Nothing
                                    vlista(s, 6) = Nothing
                                    vlista(s, 7) = Nothing
                                    vlista(s, 8) = Nothing
                                    vlista(s, 9) = Nothing
                                End If
                            End If

                        Next

                        ' Only column 3 and the client and description texts carry data. The other
                        ' variables stay Nothing, so their fields are written empty but keep their
                        ' pipe-separated positions.
                        ocarimbo = ogrid.TrimEnd & "|" & DenominLote & "|" & txtCliente.Text & "|" & txtDescricao.Text & "|" & vtot & "|" & ogrid3 & "|" & ogrid4 & "|" & otamaxt & "|" & vtot & "|" & ogrid3 & "|" & ogrid4 & "|" & otamaxt & "|" & vtot & "|" & ogrid3 & "|" & ogrid4 & "|" & otamaxt & "|" & "" & "|" & vtot & "|" & ogrid3 & "|" & ogrid4 & "|" & otamaxt & "|" & DenominLote & "|" & ""

                        Dim listadadospeca As String
                        ' Commas become dots so lengths and widths use a dot as the decimal
                        ' separator. The eight trailing fields are always empty.
                        listadadospeca = Trim(boxpl) & vbTab & ogrid2 & vbTab & Replace(ocarimbolote, ",", ".").TrimEnd & vbTab & Replace(ocarimbodenom, ",", ".").TrimEnd & vbTab & ocarimbo & vbTab & otamint & vbTab & grao.TrimEnd & vbTab & scan.TrimEnd & vbTab & fura.TrimEnd & vbTab & codigo.TrimEnd & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4 & vbTab & ogrid4
                        'Montar a linha a ser gerada no arquivo e gravar
                        '*****************************************************
                        fluxo.WriteLine(listadadospeca)
                    End If
                Next
            End Using
            Else
                MsgBox("Não há peças para exportar!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

        Else
            MsgBox("Diretório do Lepton não encontrado!" & vbCrLf & "C:\leptonfull", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        MsgBox("Listagem de peças exportadas com sucesso!" & vbCr & "Arquivo gerado: " & arquivoListaPecas, MsgBoxStyle.Information)
        Close()
    End Sub

    Private Sub btnSair_Click(sender As System.Object, e As System.EventArgs) Handles btnSair.Click
        Close()
    End Sub

    Private Sub frmGravaLepton_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Identificar o nome do cliente
        '************************************************************************************************
        Dim arquivoTextoCliente As String = My.Application.Info.DirectoryPath & "\clienteatual.txt"
        Dim ocliente As String

        'Lendo o arquivo de texto e gravando o conteúdo em uma variável
        '**************************************************************
        Dim textoCliente As New StreamReader(arquivoTextoCliente)
        Dim primeirocliente() As String
        ' The client file needs at least one line. The client is the text before the first
        ' semicolon.
        primeirocliente = textoCliente.ReadLine().Split(New Char() {";"c})
        ocliente = primeirocliente(0)

        'Fechando o arquivo de texto
        '*********************************
        textoCliente.Close()

        'Buscando o nome do projeto
        '***************************
        Dim arquivoProjeto As String = My.Application.Info.DirectoryPath & "\projetoatual.txt"
        Dim LerProjeto As New StreamReader(arquivoProjeto)

        'Gravando o nome do projeto em uma variável
        '******************************************************
        projeto = LerProjeto.ReadToEnd
        LerProjeto.Close()

        'Preencher o Cliente e o Nome do Projeto
        '****************************************
        txtCliente.Text = ocliente.Replace(ControlChars.Cr, "")
        txtDescricao.Text = projeto.Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "")

        ' abrir arquivo de lista de peças a serem exportadas
        '***************************************************
        Dim arquivoPecas As String = My.Application.Info.DirectoryPath & "\exportar.txt"
        Dim lerArquivoPecas As New StreamReader(arquivoPecas)
        Dim listaPecas As String = lerArquivoPecas.ReadToEnd
        Dim linhasListaPeças() As String
        Dim dadosListaPecas() As String
        Dim r As Integer

        lerArquivoPecas.Close()

        ' Only CR is split on, so each later line keeps a leading LF. That is why the blank tests
        ' and the copy below strip LF.
        linhasListaPeças = listaPecas.Split(New Char() {ControlChars.Cr})
        ' A file with no CR is one piece, so nothing loads and saving reports that there are no
        ' parts.
        If linhasListaPeças.Count > 1 Then
            If Trim(linhasListaPeças(0)).Replace(ControlChars.Lf, "") <> Nothing Then
                'Verificar se o arquivo não possui mais de uma peça
                '****************************************************
                dadosListaPecas = linhasListaPeças(0).Split(New Char() {ControlChars.Tab})
                If dadosListaPecas.Count > 1 Then
                    ' Both bounds are counts, so there is one spare row and column. Three split
                    ' lines give rows 0 to 3, and the loop below reads rows 0 to 2.
                    ReDim vlista(linhasListaPeças.Count, dadosListaPecas.Count)
                    For r = 0 To vlista.GetUpperBound(0) - 1
                        If Trim(linhasListaPeças(r)).Replace(ControlChars.Lf, "") <> Nothing Then
                            dadosListaPecas = linhasListaPeças(r).Replace(ControlChars.Lf, "").Split(New Char() {ControlChars.Tab})
                            ' Any line with a tab must have at least ten fields, or reading index
                            ' 9 throws.
                            If dadosListaPecas.Count > 1 Then
                                vlista(r, 0) = dadosListaPecas(0)
                                vlista(r, 1) = dadosListaPecas(1)
                                vlista(r, 2) = dadosListaPecas(2)
                                vlista(r, 3) = dadosListaPecas(3)
                                vlista(r, 4) = dadosListaPecas(4)
                                vlista(r, 5) = dadosListaPecas(5)
                                vlista(r, 6) = dadosListaPecas(6)
                                vlista(r, 7) = dadosListaPecas(7)
                                vlista(r, 8) = dadosListaPecas(8)
                                vlista(r, 9) = dadosListaPecas(9)
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
