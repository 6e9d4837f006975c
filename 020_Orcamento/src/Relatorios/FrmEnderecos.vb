Imports System.Data.SqlClient
Imports System.IO
Namespace Relatorios
Public Class FrmEnderecos
    'O formulário FrmEnderecos é acionado quando se clica para pesquisar o cliente para buscar o endereço.
    Public CodigoClient As Integer ' variavel que recebe o codigo do cliente selecionado
    Public TipoEnd As Integer = 1 ' variavel que recebe o tipo de endereço a ser pesquisado 1 - principal, 2 - obra, 3 - entrega
    Private Sub FrmEnderecos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim pic As String 'Variavel que recebe a imagem do botão btnOK
        ' Without the image file the button shows only its text.
        If File.Exists(xres & "next.png") Then
            pic = xres & "next.png"
            Dim bm1 = New Bitmap(pic)
            btnOk.Image = bm1
        End If
        PreencherLista() 'Chama a procedure PreencherLista()
        If DtvEnderecos.Rows.Count = 0 Then
            ' TipoEnd picks the shared variable: 1 sets arqendereco, 2 arqendereco2, 3
            ' arqendereco3; any other value changes none.
            Select Case TipoEnd
                Case 1
                    ' Six semicolons keep the same seven-field layout that btnOk_Click writes,
                    ' with every field after the code left empty.
                    arqendereco = Trim(CodigoClient) & ";" & ";" & ";" & ";" & ";" & ";" & "" 'Se o cliente não tiver endereço cadastrado a variável arqendereco receberá apenas o código do cliente.

                Case 2
                    arqendereco2 = Trim(CodigoClient) & ";" & ";" & ";" & ";" & ";" & ";" & "" 'Se o cliente não tiver endereço cadastrado a variável arqendereco2 receberá apenas o código do cliente.

                Case 3
                    arqendereco3 = Trim(CodigoClient) & ";" & ";" & ";" & ";" & ";" & ";" & "" 'Se o cliente não tiver endereço cadastrado a variável arqendereco3 receberá apenas o código do cliente.

            End Select

            MsgBox("Não há endereços cadastrados para este cliente!", 64, "Atenção!")

            ' Closing inside Load means the dialog ends before the user can click btnOk.
            Me.Close()
        End If

    End Sub
    Private Sub PreencherLista() 'Procedure para preencher a lista de endereços do cliente

        Dim sqlcomando As String = "SELECT * FROM clientes_enderecos" 'Seleciona todos os endereços da tabela.

        Dim ComandoSQL As New SqlCommand(sqlcomando, conexão)
        Dim AdpDados As New SqlDataAdapter(ComandoSQL)
        Dim Ds As New DataSet

        AdpDados.Fill(Ds, "clientes_enderecos") 'Preenche o Dataset Ds com os resultados da DataTable clientes_enderecos.
        For Each lciDR As DataRow In Ds.Tables("clientes_enderecos").Rows 'Lê todos os registros do Dataset Ds para pesquisar o que importa
            ' The query loads every row of the table; only rows whose first column matches
            ' CodigoClient are shown.
            If lciDR(0).ToString = CodigoClient Then 'Verifica se o codigo do cliente é igual ao da pesquisa, se for ele abre o if abaixo
                ' Grid columns are Tipo, Endereco, Numero, Bairro, Cidade, Estado, CEP,
                ' Complemento, so database column 4 goes last and columns 5 to 8 fill Bairro to
                ' CEP.
                DtvEnderecos.Rows.Add(New Object() {lciDR(1).ToString, lciDR(2).ToString, lciDR(3).ToString, lciDR(5).ToString, lciDR(6).ToString, lciDR(7).ToString, lciDR(8).ToString, lciDR(4).ToString})  'Adiciona os dados em seus respectivos campos

            End If
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' If no row is current this throws, the message is shown and no variable is assigned.
            Dim intCurrentRow As Integer = Me.DtvEnderecos.CurrentRow.Index 'Recebe o numero da linha clicada 
            Dim endcomercial As String = Nothing 'Recebe o  tipo do endereco

            Select Case TipoEnd 'Execulta o teste de caso de acordo com o tipo de endereço
                Case 1
                    'O arqendereco recebe o codigo do cliente e os dados da linha selecionada
                    arqendereco = Trim(CodigoClient) & ";" & Trim(DtvEnderecos(1, intCurrentRow).Value) & " | " & Trim(DtvEnderecos(7, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(2, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(3, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(4, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(5, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(6, intCurrentRow).Value)

                Case 2
                    'O arqendereco2 recebe o codigo do cliente e os dados da linha selecionada
                    arqendereco2 = Trim(CodigoClient) & ";" & Trim(DtvEnderecos(1, intCurrentRow).Value) & " | " & Trim(DtvEnderecos(7, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(2, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(3, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(4, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(5, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(6, intCurrentRow).Value)

                Case 3
                    'O arqendereco3 recebe o codigo do cliente e os dados da linha selecionada
                    arqendereco3 = Trim(CodigoClient) & ";" & Trim(DtvEnderecos(1, intCurrentRow).Value) & " | " & Trim(DtvEnderecos(7, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(2, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(3, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(4, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(5, intCurrentRow).Value) & ";" & Trim(DtvEnderecos(6, intCurrentRow).Value)


            End Select
            Me.Close() 'Fecha o formulário

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' An empty handler keeps the grid from showing its own error dialog.
    ''' </summary>
    Private Sub DtvEnderecos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvEnderecos.DataError

    End Sub

End Class
End Namespace
