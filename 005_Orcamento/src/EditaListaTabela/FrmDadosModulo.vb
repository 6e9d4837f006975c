' Edits a module's type code and furniture name in dbo.CodigoTipo. The caller sets Tipo, a
' three-letter code, and Add before showing the dialog. Load turns Tipo into a combo index, and
' btnAltera turns the selection back into a code. Unless Add is True, btnAltera then runs an
' UPDATE keyed by the code in txtCodigoPeca. The picture box shows the .jpg named after that code
' in the application folder and refreshes whenever the code text changes.
Imports System.Data.SqlClient
Imports System.IO

Namespace EditaListaTabela
Public Class FrmDadosModulo
    ''' <summary>
    ''' Read in Load to pick the combo entry, then overwritten by btnAltera before closing, so the
    ''' caller can read the chosen code afterwards.
    ''' </summary>
    Public Tipo As String
    Public Add As Boolean = False
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Dispose()
    End Sub

    Private Sub FrmDadosModulo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If File.Exists(xres & "accept_database.png") = True Then
            Dim image As New Bitmap(xres & "accept_database.png")
            btnAltera.Image = image
        End If

        If File.Exists(xres & "cancel.png") = True Then
            Dim image As New Bitmap(xres & "cancel.png")
            btnSair.Image = image
        End If


        ' Any unmatched code, including Nothing or an empty string, falls to index 4. Every branch
        ' needs the combo to already hold at least five items, or setting SelectedIndex throws.
        Select Case Tipo
            Case "INF"
                CbTipos.SelectedIndex = 0
            Case "SUP"
                CbTipos.SelectedIndex = 1
            Case "TOT"
                CbTipos.SelectedIndex = 2
            Case "INT"
                CbTipos.SelectedIndex = 3
            Case Else
                CbTipos.SelectedIndex = 4
        End Select

        ' The code is trimmed, so " 123 " gives the application folder plus "\123.jpg".
        Dim caminho = My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg"


        If File.Exists(caminho) Then
            Dim imagemAnterior = PictureBox1.Image
            ' Image.FromFile keeps the file locked while the image lives. Disposing the old image
            ' only after the swap means the box never holds a disposed image.
            PictureBox1.Image = Image.FromFile(caminho)
            If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
        End If
    End Sub
    Sub PreencherTipos()
        CbTipos.Items.Clear()
        CbTipos.Items.Add("INFERIORES")
        CbTipos.Items.Add("SUPERIORES")
        CbTipos.Items.Add("TOTAIS")
        CbTipos.Items.Add("INTERNOS")
        CbTipos.Items.Add("ESPECIAIS")
        CbTipos.SelectedIndex = 0
    End Sub
    Private Sub btnAltera_Click(sender As Object, e As EventArgs) Handles btnAltera.Click
        ' Reverse of the mapping in Load. Index 4 (ESPECIAIS) saves as "IRR", so a module
        ' loaded with any other code is written back as "IRR". When adding, the caller stores Tipo.
        Select Case CbTipos.SelectedIndex
            Case 0
                Tipo = "INF"
            Case 1
                Tipo = "SUP"
            Case 2
                Tipo = "TOT"
            Case 3
                Tipo = "INT"
            Case Else
                Tipo = "IRR"
        End Select
        ' When Add is True nothing is saved here and the dialog only closes.
        If Add = False Then


            Try
                ' Closing first means Open does not throw if the shared connection was left open;
                ' closing an already closed connection does nothing.
                conexão.Close()
                conexão.Open()
                Dim utx As String = "UPDATE dbo.CodigoTipo SET Tipo=@Tipo, NomeMovel= @NomeMovel WHERE Codigo=@Codigo"
                Using comando As New SqlClient.SqlCommand(utx, conexão)
                comando.Parameters.AddWithValue("@Tipo", Trim(Tipo))
                comando.Parameters.AddWithValue("@NomeMovel", Trim(txtPeca.Text))
                comando.Parameters.AddWithValue("@Codigo", Trim(txtCodigoPeca.Text))
                ' linhas counts the rows matched by Codigo, so 0 means no row has that code.
                Dim linhas As Integer = comando.ExecuteNonQuery()
                conexão.Close()
                If linhas > 0 Then
                    MsgBox("Dados alterados!", MsgBoxStyle.Information)
                Else
                    MsgBox("Nenhum registro encontrado com o código indicado. Nada foi alterado.", MsgBoxStyle.Exclamation)
                End If
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            Finally
                conexão.Close()
            End Try

        End If
        ' Reached after an error message too, so a failed save still closes the dialog.
        Dispose()
    End Sub
    Private Sub txtCodigoPeca_TextChanged(sender As Object, e As EventArgs) Handles txtCodigoPeca.TextChanged
        Dim caminho = My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg"


        ' Clearing the box when no file exists stops the previous code's picture from staying.
        ' Disposing the old image afterwards releases its file lock.
        Dim imagemAnterior = PictureBox1.Image
        If System.IO.File.Exists(caminho) Then
            PictureBox1.Image = Image.FromFile(caminho)
        Else
            PictureBox1.Image = Nothing
        End If
        If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()

    End Sub
End Class
End Namespace
