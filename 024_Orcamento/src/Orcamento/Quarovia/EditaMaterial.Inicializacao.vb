Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is a plain pass-through to PecaAtual with no checks, so whatever value is assigned is
    ''' stored as given.
    ''' </summary>
    Public Property PecaCurrent As Pecas
        Get
            Return Me.PecaAtual
        End Get
        Set(value As Pecas)
            Me.PecaAtual = value
        End Set
    End Property

    ''' <summary>
    ''' The furniture type shown on the window ("Tipo de Objeto"), as 005's list editor sets it.
    ''' </summary>
    Public ReadOnly Property txtTipo As Label
        Get
            Return LbTipo
        End Get
    End Property

    Private Sub EditaMaterial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The file name is appended directly to xres, so xres must end with a path separator. When
        ' an icon file is missing, the button silently keeps whatever image it already had and no
        ' error is raised.
        If IO.File.Exists(xres & "add_file_mini.png") Then
            ' A Bitmap built from a path keeps that file open for as long as the bitmap lives, so
            ' CarregaImagem returns an in-memory copy and disposes the one read from the file.
            ' Every button gets its own instance, even when the file is the same one, so disposing
            ' one image leaves the others intact.
            Dim bmp As Bitmap = CarregaImagem(xres & "add_file_mini.png")
            btnAddFita.Image = bmp

        End If
        If IO.File.Exists(xres & "delete_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "delete_mini.png")
            btnDeleteFita.Image = bmp
        End If
        If IO.File.Exists(xres & "add_file_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "add_file_mini.png")
            btnAddOutros.Image = bmp
        End If
        If IO.File.Exists(xres & "delete_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "delete_mini.png")
            btnDelOutros.Image = bmp
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "redcross_mini.png")
            btnDelChapa.Image = bmp
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "redcross_mini.png")
            btnDelRevex.Image = bmp
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "redcross_mini.png")
            btnDelRevin.Image = bmp
        End If


        If IO.File.Exists(xres & "accept_database.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "accept_database.png")
            btnAltera.Image = bmp
        End If
        If IO.File.Exists(xres & "exit.png") Then
            Dim bmp As Bitmap = CarregaImagem(xres & "exit.png")
            btnSair.Image = bmp
        End If
        ' The vbCr splits the balloon text into two lines. The Panel controls accept tooltips too,
        ' since SetToolTip takes any Control.
        CreateToolTip(btnAddFita, "Adicionar fita", "Clique para adicionar fitas de bordas para utilizar nas peças." & vbCr & "Para aplicar selecione a fita na lista abaixo.")
        CreateToolTip(btnDeleteFita, "Excluir fita", "Clique para excluir a fita de borda selecionada na lista abaixo.")
        CreateToolTip(btnPlaca, "Selecionar Material", "Clique para selecionar o material de chapa.")
        CreateToolTip(btnRevExt, "Selecionar Material", "Clique para selecionar o material de Revestimento.")
        CreateToolTip(btnRevInt, "Selecionar Material", "Clique para selecionar o material de Revestimento.")


    End Sub

    Private Function CarregaImagem(caminho As String) As Bitmap
        Using original As New Bitmap(caminho)
            Return New Bitmap(original)
        End Using
    End Function

    ''' <summary>
    ''' Each call creates its own ToolTip because the balloon title belongs to the ToolTip instance
    ''' rather than to the control, so controls sharing one instance would also share one title.
    ''' </summary>
    Private Sub CreateToolTip(ctrl As Control, titulo As String, texto As String)
        ' The ToolTip is not kept in a field, so it cannot be changed or removed later through
        ' this form.
        Dim ToolTip1 As New ToolTip()

        ToolTip1.ToolTipTitle = titulo
        ToolTip1.UseFading = True
        ToolTip1.UseAnimation = True
        ToolTip1.IsBalloon = True
        ' Force the ToolTip text to be displayed whether Or Not the form is active.
        ToolTip1.ShowAlways = True

        ' The balloon stays up for 8 seconds, appears after half a second, and takes another half
        ' second when moving between controls.
        ToolTip1.AutoPopDelay = 8000
        ToolTip1.InitialDelay = 500
        ToolTip1.ReshowDelay = 500
        ToolTip1.IsBalloon = True
        ToolTip1.SetToolTip(ctrl, texto)

    End Sub


End Class
End Namespace
