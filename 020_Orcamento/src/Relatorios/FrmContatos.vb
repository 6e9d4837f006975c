' Lists one client's contacts, picked by CodigoClient before loading, and returns the chosen
' contact through the shared arqcontato string as semicolon-separated fields. Load closes at once
' when there are none; OK writes the selected row and closes.
Imports System.Data.SqlClient

Namespace Relatorios
Public Class FrmContatos

    Public CodigoClient As Integer

    Private Sub FrmAddDadosCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If System.IO.File.Exists(xres & "next.png") Then
            Dim imgNext = New Bitmap(xres & "next.png")
            btnOk.Image = imgNext
        End If

        PreencherLista()

        ' With no contacts the result still has the client code plus three empty fields, e.g. code
        ' 12 gives "12;;;".
        If DtvContatos.Rows.Count = 0 Then
            arqcontato = Trim(CodigoClient) + ";" + ";" + ";" + "" & ""
            Me.Close()
        End If
    End Sub

    Private Sub PreencherLista()
        Dim sqlSelect = "SELECT * FROM clientes_contatos"
        Dim comando As New System.Data.SqlClient.SqlCommand(sqlSelect, conexão)

        Dim dr As SqlDataAdapter = New SqlDataAdapter(comando)

        Dim ds As New DataSet

        dr.Fill(ds, "clientes_contatos")

        ' The whole table is read and filtered here, keeping rows whose first column equals
        ' CodigoClient.
        For Each row As DataRow In ds.Tables("clientes_contatos").Rows
            If row(0).ToString = CodigoClient Then
                DtvContatos.Rows.Add(row(1).ToString, row(2).ToString, row(3).ToString, row(4).ToString, row(5).ToString)
            End If
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Try
            Dim Linha As Integer

            Linha = DtvContatos.CurrentRow.Index 'Posição do registro

            Dim TempStr As String = Nothing

            ' Grid columns 0, 2 and 4 follow the client code, matching the empty-contact layout.
            arqcontato = Trim(CodigoClient) + ";" + Trim(DtvContatos.Item(0, Linha).Value) + ";" + Trim(DtvContatos.Item(2, Linha).Value) + ";" + Trim(DtvContatos.Item(4, Linha).Value)

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Handling this event stops the grid showing its default error dialog.
    ''' </summary>
    Private Sub DtvContatos_DataError(ByVal sender As System.Object,
                                     ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) _
                                     Handles DtvContatos.DataError

    End Sub

End Class
End Namespace
