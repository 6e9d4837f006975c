' Sets up a material-editing form. On load it puts icons on its buttons from image files under the
' folder in xres, adds balloon tooltips, and reads the texture directory into filetex. After that
' it marks the form as ready through flagSelect. Two helpers work on the shared connection
' conexão: AbreConexao opens it, and testaTabela then checks whether a table can be queried, so
' AbreConexao must run first.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Diagnostics.Eventing
Imports System.Drawing.Drawing2D
Imports System.Net.NetworkInformation
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    Public numLinhas As Integer = 0
    Public Rota As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Stays False until the Load handler has finished its icons, tooltips and filetex; it is set
    ''' True as the last step of Load.
    ''' </summary>
    Dim flagSelect As Boolean = False
    Public modo As Integer = 0

    ''' <summary>
    ''' A black pen, 2 pixels wide.
    ''' </summary>
    Dim _pena As Pen = New Pen(Brushes.Black, 2)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds a second EditaMaterial and runs Prepara on that instance, not on the current one; the
    ''' new form is referenced only by this local.
    ''' </summary>
    Public Sub Prepara_EditaMaterial()
        Dim Frm As New EditaMaterial
        Frm.Prepara()
    End Sub

    Private Sub EditaMaterial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each icon is loaded only when its file exists, so a missing image leaves the button's
        ' design-time image and raises no error. File names are appended to xres directly, so xres
        ' must end with a path separator.
        If System.IO.File.Exists(xres & "add_file_mini.png") Then
            Dim addImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "add_file_mini.png")
            btnAddFita.Image = addImage
        End If
        If System.IO.File.Exists(xres & "delete_mini.png") Then
            Dim delImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "delete_mini.png")
            btnDeleteFita.Image = delImage
        End If
        ' The same image file is read again here, so each button gets its own Bitmap object.
        If System.IO.File.Exists(xres & "add_file_mini.png") Then
            Dim addImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "add_file_mini.png")
            btnAddOutros.Image = addImage
        End If
        If System.IO.File.Exists(xres & "delete_mini.png") Then
            Dim delImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "delete_mini.png")
            btnDelOutros.Image = delImage
        End If
        If System.IO.File.Exists(xres & "redcross_mini.png") Then
            Dim delImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "redcross_mini.png")
            btnDelChapa.Image = delImage
        End If
        If System.IO.File.Exists(xres & "redcross_mini.png") Then
            Dim delImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "redcross_mini.png")
            btnDelRevex.Image = delImage
        End If
        If System.IO.File.Exists(xres & "redcross_mini.png") Then
            Dim delImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "redcross_mini.png")
            btnDelRevin.Image = delImage
        End If
        If System.IO.File.Exists(xres & "accept_database.png") Then
            Dim altImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "accept_database.png")
            btnAltera.Image = altImage
        End If
        If System.IO.File.Exists(xres & "exit.png") Then
            Dim altImage As System.Drawing.Bitmap = New System.Drawing.Bitmap(xres & "exit.png")
            btnSair.Image = altImage
        End If

        ' Each of these controls gets its own ToolTip instance with a title and body text.
        CreateToolTip(btnAddFita, "Adicionar fita", "Clique para adicionar fitas de bordas para utilizar nas peças." & vbCr & "Para aplicar selecione a fita na lista abaixo.")
        CreateToolTip(btnDeleteFita, "Excluir fita", "Clique para excluir a fita de borda selecionada na lista abaixo.")
        CreateToolTip(btnPlaca, "Selecionar Material", "Clique para selecionar o material de chapa.")
        CreateToolTip(btnRevExt, "Selecionar Material", "Clique para selecionar o material de Revestimento.")
        CreateToolTip(btnRevInt, "Selecionar Material", "Clique para selecionar o material de Revestimento.")

        ' Reads the texture directory from the configuration key "dirtex" each time the form
        ' loads.
        filetex = GetConfig("dirtex")
        flagSelect = True
    End Sub

    ''' <summary>
    ''' Returns True when a query on the table named by nome runs without an exception. The result of Read is not
    ''' checked, so an empty table also gives True. conexão must already be open (see AbreConexao).
    ''' If conexão is Nothing, the NullReferenceException from CreateCommand is raised outside the
    ''' Try and reaches the caller.
    ''' </summary>
    Public Function testaTabela(nome As String) As Boolean
        Dim R1 As DbDataReader = Nothing
        Dim cmd As DbCommand
        cmd = conexão.CreateCommand
        cmd.CommandText = "SELECT * FROM " & nome
        Try
            R1 = cmd.ExecuteReader()
            R1.Read()
            testaTabela = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            testaTabela = False
            MsgBox("Tabela não existe")
        End Try
        If R1 IsNot Nothing Then R1.Close()
    End Function

    ''' <summary>
    ''' Any failure in Open is shown in a message box and is not rethrown. Callers carry on with
    ''' conexão in whatever state Open left it.
    ''' </summary>
    Public Sub AbreConexao()
        Try
            conexão.Open()
            Dim conexãoStatus = conexão.State

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new balloon ToolTip for one control. It shows after 500 ms, stays up for 8000 ms
    ''' (8 seconds), and appears even when the form is not active.
    ''' </summary>
    Private Sub CreateToolTip(ctrl As Control, titulo As String, texto As String)
        Dim ttTool As ToolTip = New ToolTip()
        ttTool.ToolTipTitle = titulo
        ttTool.UseFading = True
        ttTool.UseAnimation = True
        ttTool.IsBalloon = True
        ttTool.ShowAlways = True
        ttTool.AutoPopDelay = 8000
        ttTool.InitialDelay = 500
        ttTool.ReshowDelay = 500
        ttTool.IsBalloon = True
        ttTool.SetToolTip(ctrl, texto)
    End Sub
End Class
