' Form for creating or editing one row of the Marcas table, which holds a name, an optional image
' path and an ID. The public field vl chooses the mode and must be set before the form loads. With
' 1 it edits: OK writes the row back through an UPDATE keyed on lbId. With any other value it
' creates: Load proposes the next ID, and OK only closes with DialogResult.OK. imgLoc keeps the
' full path of the chosen image, while LbDiret holds the form that is written to the database.
Option Explicit On
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient

Public Class DadosMarca

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Read by Load and by the OK button; only 1 selects edit mode, and every other value,
    ''' including the default 0, means a new record.
    ''' </summary>
    Public vl As Int32 = 0
    ''' <summary>
    ''' Full path of the image picked in the file dialog, or empty after the image is removed; the
    ''' database receives LbDiret instead.
    ''' </summary>
    Public imgLoc As String = ""
    Public tipoMat As Integer = 0

    ''' <summary>
    ''' Each button icon is loaded only when its file exists. xres is joined to the file name
    ''' directly, so it must end with a path separator.
    ''' </summary>
    Private Sub FrmDadosMarca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If IO.File.Exists(xres & "accept_database.png") Then
            Dim img As New Bitmap(xres & "accept_database.png")
            btnOkm.Image = img
        End If
        If IO.File.Exists(xres & "cancel.png") Then
            Dim img1 As New Bitmap(xres & "cancel.png")
            Button2.Image = img1
        End If
        If IO.File.Exists(xres & "redcross.png") Then
            Dim img2 As New Bitmap(xres & "redcross.png")
            btnRemoveImage.BackgroundImage = img2
        End If
        ' In edit mode the controls keep what was put in them before showing, so lbId must already
        ' hold the row to update.
        If vl <> 1 Then
            PicTex.Image = My.Resources.especial
            LbDiret.Text = ""
            lbId.Text = GerarId()
        End If
    End Sub

    Private Sub btnOkm_Click(sender As Object, e As EventArgs) Handles btnOkm.Click
        ' In edit mode the form closes after Editando even when the update failed; DialogResult is
        ' then not OK, because only a successful update sets it.
        Select Case vl
            Case 1
                Editando()
                Me.Close()
            Case Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
        End Select
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Editando()
        Try
            ' Closing first makes Open work whatever state the shared connection was left in,
            ' since opening an already open connection throws.
            conexão.Close()
            conexão.Open()
            Dim update_statement = "UPDATE Marcas SET [descri] = @descri, " &
            " [img] = @img" &
            "  WHERE [id] = @id"

            Dim command = New SqlCommand(update_statement, conexão)
            command.Parameters.AddWithValue("@descri", txtNome.Text)
            ' The image is saved as the path text in LbDiret, not as image data.
            command.Parameters.AddWithValue("@img", LbDiret.Text)
            command.Parameters.AddWithValue("@id", lbId.Text)
            command.ExecuteNonQuery()
            conexão.Close()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try

    End Sub

    Private Sub PicTex_Click(sender As Object, e As EventArgs) Handles PicTex.Click
        OpenFileDialog1.Filter = "(Image Files)|*.jpg;*.png;*.bmp;*.gif;*.ico|Jpg, | *.jpg|Png, | *.png|Bmp, | *.bmp|Gif, | *.gif|Ico | *.ico"
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        imgLoc = OpenFileDialog1.FileName
        ' Every occurrence of dirTex is removed, so an image under that folder is stored by its
        ' relative path, while one elsewhere keeps its full path.
        LbDiret.Text = imgLoc.Replace(dirTex, "")
        ' The previous image is disposed to free its GDI+ resources; Image.FromFile keeps the
        ' chosen file locked while the picture shows it.
        If PicTex.Image IsNot Nothing Then PicTex.Image.Dispose()
        PicTex.Image = Image.FromFile(imgLoc)
        btnRemoveImage.Visible = True
    End Sub

    Private Sub btnRemoveImage_Click(sender As Object, e As EventArgs) Handles btnRemoveImage.Click
        Dim x As Integer = MsgBox("Remover Imagem associada a marca?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção")
        ' 6 is MsgBoxResult.Yes; any other answer leaves the image unchanged.
        If x = 6 Then
            imgLoc = ""
            LbDiret.Text = ""
            PicTex.Image = My.Resources.especial
            btnRemoveImage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Proposes MAX(ID) + 1 as text, e.g. a maximum of 7 gives "8". An empty table or a negative
    ''' maximum gives "1", and an error reaches the caller.
    ''' </summary>
    Public Function GerarId() As String
        ' Stays "0" only when the query returns no row.
        Dim retorno As String = CStr(0)
        conexão.Close()
        conexão.Open()
        Dim update_statement As String = "Select Max([ID]) from Marcas"

        Dim reader As SqlDataReader
        Dim cmd As SqlCommand = conexão.CreateCommand
        Dim id As Integer = 0
        Try
            cmd.CommandText = update_statement
            reader = cmd.ExecuteReader
            If reader.Read() Then
                If Not IsDBNull(reader.Item(0)) AndAlso reader.Item(0) >= 0 Then
                    id = CInt(reader.Item(0) + 1)
                    retorno = CStr(id)
                Else
                    id = 1
                    retorno = CStr(id)
                End If
            End If
            conexão.Close()
        Catch ex As Exception
            ' The connection is closed before rethrowing, so Load receives the original exception.
            conexão.Close()
            Throw
        End Try
        Return retorno
    End Function
End Class
