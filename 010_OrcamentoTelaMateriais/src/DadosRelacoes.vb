' A dialog adds or edits a row of MateriaisRelacoes, which pairs a material with a related
' material and a quantity. When vl is 0, Load shows a new id taken from the table's highest ID.
' Each search button opens FrmBusca in Materiais mode to fill one of the two text boxes. After the
' three fields pass checks, vl = 1 updates the row with the id in lbId. Any other mode only
' returns OK, so the caller can read the fields. The shared conexão is closed and reopened around
' each query.
Imports System.Data.SqlClient
Imports System.IO

Public Class DadosRelacoes


    ''' <summary>
    ''' Mode flag: 1 edits the existing row whose id is in lbId, and 0 makes Load generate a new id.
    ''' Other values skip id generation and take the non-editing path.
    ''' </summary>
    Public vl As Integer = 0
    Public tipoMat As Integer = 0

    Private Sub DadosRelacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each image is applied only if its file exists under xres, so a missing file just leaves
        ' that button without an image.
        If File.Exists(xres & "accept_database.png") Then
            Dim newImage As New Bitmap(xres & "accept_database.png")
            btnOkm.Image = newImage
        End If
        If File.Exists(xres & "cancel.png") Then
            Dim newImage As New Bitmap(xres & "cancel.png")
            Button2.Image = newImage
        End If
        If File.Exists(xres & "search.png") Then
            Dim newImage As New Bitmap(xres & "search.png")
            btnSearch1.BackgroundImage = newImage
            btnSearch2.BackgroundImage = newImage
        End If

        If vl = 0 Then
            lbId.Text = GerarId()
        End If
        ' The material picker (024's FrmBusca) lists through 024's connection.
        Orcamento.Quarovia.EditaMaterial.conexão = conexão

    End Sub

    Private Sub btnOkm_Click(sender As Object, e As EventArgs) Handles btnOkm.Click

        ' Checks run in order: quantity, material, then relation. The first failure shows a
        ' warning and returns, so the dialog stays open.
        If Not IsNumeric(txtQt.Text) Then
            MsgBox("Valor inválido em Quantidade!", vbExclamation, "Atenção")
            Return
        End If

        If Trim(txtMaterial.Text) = "" Then
            MsgBox("Material vazio!", vbExclamation, "Atenção")
            Return
        End If

        If Trim(txtRelacao.Text) = "" Then
            MsgBox("Relação vazio!", vbExclamation, "Atenção")
            Return
        End If


        Select Case vl
            Case 1
                Editando()
                Me.Close()
            Case Else
                ' In this mode nothing is written to the database; the caller reads the fields
                ' after OK.
                Me.DialogResult = DialogResult.OK
                Me.Close()
        End Select

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Editando()
        Try

            ' Closing first lets Open succeed whether or not the shared connection was left open
            ' by an earlier call.
            conexão.Close()
            conexão.Open()

            'criar comando SQL
            Dim cmdsql As String
            'update table
            cmdsql = "UPDATE MateriaisRelacoes SET [Material] = @Material, " &
                " [Relacao] = @Relacao, " &
                " [Qt] = @Qt " &
                " WHERE [id] = @id"

            Dim cmd As New SqlCommand(cmdsql, conexão)
            cmd.Parameters.AddWithValue("@Material", txtMaterial.Text)
            cmd.Parameters.AddWithValue("@Relacao", txtRelacao.Text)
            ' A decimal comma becomes a dot, so "2,5" is sent as the text "2.5".
            cmd.Parameters.AddWithValue("@Qt", txtQt.Text.Replace(",", "."))
            cmd.Parameters.AddWithValue("@id", lbId.Text)
            cmd.ExecuteNonQuery()

            conexão.Close()
            Me.DialogResult = DialogResult.OK
            Me.Close()


        Catch ex As Exception
            ' On failure the message is shown and DialogResult is not set, so the dialog stays
            ' open for another try.
            MsgBox(ex.Message, vbCritical)
            conexão.Close()
        End Try
    End Sub

    Private Sub btnSearch1_Click(sender As Object, e As EventArgs) Handles btnSearch1.Click

        Dim searchCodMaterial As New FrmBusca With {.Tipo = "Materiais"}
        searchCodMaterial.ShowDialog()

        ' The text box is overwritten only when the picker closes with OK; a cancel keeps the
        ' current text.
        If searchCodMaterial.DialogResult = DialogResult.OK Then
            txtMaterial.Text = searchCodMaterial.Material
        End If
        searchCodMaterial.Dispose()

    End Sub

    Private Sub btnSearch2_Click(sender As Object, e As EventArgs) Handles btnSearch2.Click

        Dim searchCodMaterial As New FrmBusca With {.Tipo = "Materiais"}
        searchCodMaterial.ShowDialog()

        If searchCodMaterial.DialogResult = DialogResult.OK Then
            txtRelacao.Text = searchCodMaterial.Material
        End If
        searchCodMaterial.Dispose()

    End Sub

    ''' <summary>
    ''' This returns one more than the current maximum ID, so a highest ID of 41 gives 42. Any error
    ''' closes the connection and is rethrown to Load.
    ''' </summary>
    Function GerarId() As String

        Dim Id As String = 0

        conexão.Close()
        conexão.Open()

        Dim cmdsql As String
        Dim leitor As SqlDataReader
        Dim cmd As SqlCommand = conexão.CreateCommand

        cmdsql = "Select Max([ID]) from MateriaisRelacoes"

        Dim seqEnumerator = 0
        Try

            cmd.CommandText = cmdsql
            leitor = cmd.ExecuteReader
            If leitor.Read Then
                ' A NULL maximum from an empty table, or a negative one, falls to the Else branch
                ' and yields 1.
                If Not IsDBNull(leitor(0)) AndAlso leitor(0) >= 0 Then
                    seqEnumerator = leitor(0) + 1
                    Id = seqEnumerator
                Else
                    seqEnumerator = 1
                    Id = seqEnumerator
                End If


            End If
            conexão.Close()

        Catch ex As Exception
            conexão.Close()
            Throw
        End Try
        Return Id

    End Function
End Class
