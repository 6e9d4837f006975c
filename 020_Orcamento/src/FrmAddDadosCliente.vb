Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' CodigoClient must be set before the form loads.
''' </summary>
Public Class FrmAddDadosCliente


    'Definir código do cliente
    Public CodigoClient As Integer

    ''' <summary>
    ''' Carrega o formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmAddDadosCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Configurar imagens
        If IO.File.Exists(xres & "fundo-geral.jpg") = True Then
            Dim Fundo As Bitmap = New Bitmap(xres & "fundo-geral.jpg")
            Me.BackgroundImage = Fundo
        End If

        If IO.File.Exists(xres & "add_file.png") = True Then
            Dim add As Bitmap = New Bitmap(xres & "add_file.png")
            btnOk.Image = add
        End If

        'Preencher lista
        PreencherLista()
    End Sub

    ''' <summary>
    ''' Preencher lista de contatos
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreencherLista()
        'Formar consultar
        Dim sqlconsulta As String = "SELECT * FROM clientes_contatos"
        Dim com As New SqlCommand(sqlconsulta, conexão)

        'Armazendo resultado em DataAdapter
        Dim da As New SqlDataAdapter(com)

        'Preencher resultado no Dataset
        Dim ds As New DataSet
        da.Fill(ds, "clientes_contatos")

        'Preencher contatos dados
        For Each linha As DataRow In ds.Tables("clientes_contatos").Rows
            ' Column 0 holds the client code, and only matching rows are shown. The text is
            ' compared as a number, so a non-numeric code throws.
            If linha(0).ToString() = CodigoClient Then
                DtvContatos.Rows.Add(linha(1).ToString(), linha(2).ToString(), linha(3).ToString(), linha(4).ToString(), linha(5).ToString())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Confirmar contato selecionado
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' With no rows CurrentRow is Nothing. The error is shown, but btnOk's DialogResult still
        ' closes a modal dialog.
        Try
            'Assumir a linha clicada
            Dim LinhaCliente As Integer = DtvContatos.CurrentRow.Index

            Dim BlocoLinha As String = Nothing

            ' Grid columns 0, 2 and 4 are name, first phone and e-mail, so client 7 gives
            ' "7;name;phone;email".
            arqcontato = Trim(CodigoClient) & ";" & Trim(DtvContatos.Item(0, LinhaCliente).Value) & ";" & Trim(DtvContatos.Item(2, LinhaCliente).Value) & ";" & Trim(DtvContatos.Item(4, LinhaCliente).Value)

            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog.
    ''' </summary>
    Private Sub DtvContatos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvContatos.DataError

    End Sub
End Class
