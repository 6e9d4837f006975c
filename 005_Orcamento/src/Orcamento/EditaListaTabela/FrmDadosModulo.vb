' Edits a module's type code and name. The caller fills the text boxes, sets Tipo and Add, and
' should call PreencherTipos before showing the form, because Load picks the combo entry by index
' up to 4. Load sets the button icons from the xres folder, positions the combo from Tipo and
' shows the code's picture. OK turns the combo index back into Tipo and, only when Add is False,
' updates dbo.CodigoTipo through the shared conexão connection.
Imports System.Data.SqlClient
Imports System.IO

Namespace Orcamento.EditaListaTabela
Public Class FrmDadosModulo

    ''' <summary>
    ''' Serves as input to Load and as the output code set on OK; the field can still be read after
    ''' the form disposes itself.
    ''' </summary>
    Public Tipo As String
    ''' <summary>
    ''' False means OK updates the existing row keyed by the trimmed code; True skips the database.
    ''' </summary>
    Public Add As Boolean = False

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Dispose()
    End Sub

    Private Sub FrmDadosModulo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Missing icon files leave the designer image in place; backslashes are swapped for
        ' forward slashes before loading.
        If File.Exists(xres & "accept_database.png") = True Then
            Dim dta As New Bitmap(Replace(xres & "accept_database.png", "\", "/"))
            btnAltera.Image = dta
        End If

        If File.Exists(xres & "cancel.png") = True Then
            Dim dtb As New Bitmap(Replace(xres & "cancel.png", "\", "/"))
            btnSair.Image = dtb
        End If

        ' Relies on the item order PreencherTipos adds; for example "SUP" selects index 1,
        ' SUPERIORES, and any other code, including Nothing or IRR, selects 4.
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

        ' Looks for the trimmed code plus .jpg in the application folder; for example, code " 123
        ' " maps to 123.jpg. The old image is disposed only after it is replaced.
        If File.Exists(My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg") Then
            Dim imagemAnterior As Image = PictureBox1.Image
            PictureBox1.Image = Image.FromFile(Replace(My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg", "\", "/"))
            If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
        End If

    End Sub

    Public Sub PreencherTipos()
        ' Clearing first stops repeated calls from adding duplicate entries.
        CbTipos.Items.Clear()
        CbTipos.Items.Add("INFERIORES")
        CbTipos.Items.Add("SUPERIORES")
        CbTipos.Items.Add("TOTAIS")
        CbTipos.Items.Add("INTERNOS")
        CbTipos.Items.Add("ESPECIAIS")

        CbTipos.SelectedIndex = 0

    End Sub

    Private Sub btnAltera_Click(sender As Object, e As EventArgs) Handles btnAltera.Click

        ' Index 4 is saved as "IRR", so a module loaded with any unlisted code is stored as
        ' IRR on OK. When adding, the caller stores this Tipo.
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

        If Add = False Then

            Try
                ' Closing first keeps Open from failing when the shared connection was left open.
                conexão.Close()
                conexão.Open()
                Dim sql1 = "UPDATE dbo.CodigoTipo SET Tipo=@Tipo, NomeMovel= @NomeMovel WHERE Codigo=@Codigo"
                Using command As SqlCommand = New SqlCommand(sql1, conexão)
                command.Parameters.AddWithValue("@Tipo", Trim(Tipo))
                command.Parameters.AddWithValue("@NomeMovel", Trim(txtPeca.Text))
                command.Parameters.AddWithValue("@Codigo", Trim(txtCodigoPeca.Text))
                Dim i = command.ExecuteNonQuery
                End Using
                conexão.Close()
                MsgBox("Dados alterados!", MsgBoxStyle.Information)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            Finally
                conexão.Close()
            End Try

        End If
        ' Runs after success, error or Add mode alike, so OK always closes the form.
        Dispose()
    End Sub

    Private Sub txtCodigoPeca_TextChanged(sender As Object, e As EventArgs) Handles txtCodigoPeca.TextChanged
        ' The old image is kept so it can be disposed once the box shows another image or Nothing,
        ' but not when it is still the same object.
        Dim imagemAnterior As Image = PictureBox1.Image
        If File.Exists(My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg") Then
            PictureBox1.Image = Image.FromFile(Replace(My.Application.Info.DirectoryPath & "\" & Trim(txtCodigoPeca.Text) & ".jpg", "\", "/"))
        Else
            PictureBox1.Image = Nothing
        End If
        If imagemAnterior IsNot Nothing AndAlso imagemAnterior IsNot PictureBox1.Image Then
            imagemAnterior.Dispose()
        End If
    End Sub


End Class
End Namespace
