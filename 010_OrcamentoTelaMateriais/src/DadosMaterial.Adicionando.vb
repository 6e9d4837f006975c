' Sets up and handles the material form. On load, it puts icons from the xres folder on the
' buttons and pictures, fills the type list and adds tooltips to the texture and model pickers. It
' then selects the combo entries before running CheckTipoMat. The OK button sends control to
' Editando, Duplicando or Adicionando according to vl. Adicionando checks the typed code, calls
' CheckCampos and CheckTipoMat, and closes the form with an OK result.
Imports System.IO

Partial Public Class DadosMaterial
    Inherits System.Windows.Forms.Form

    Private Sub FrmFornecedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each image loads only if its file exists under xres, so a missing file leaves the
        ' control's current image in place instead of raising an error.
        If File.Exists(xres & "accept_database.png") Then
            Dim imagem As New Bitmap(xres & "accept_database.png")
            btnOkm.Image = imagem
        End If

        If File.Exists(xres & "cancel.png") Then
            Dim imagem As New Bitmap(xres & "cancel.png")
            Button2.Image = imagem
        End If

        If File.Exists(xres & "britness.png") Then
            Dim imagem As New Bitmap(xres & "britness.png")
            PicBritness.Image = imagem
        End If


        If File.Exists(xres & "gloss.png") Then
            Dim imagem As New Bitmap(xres & "gloss.png")
            PicGlossness.Image = imagem
        End If

        If File.Exists(xres & "reflect.png") Then
            Dim imagem As New Bitmap(xres & "reflect.png")
            PicReflection.Image = imagem
        End If

        If File.Exists(xres & "transp.png") Then
            Dim imagem As New Bitmap(xres & "transp.png")
            PicTransparecy.Image = imagem
        End If

        If File.Exists(xres & "redcross.png") Then
            Dim imagem As New Bitmap(xres & "redcross.png")
            btnRemoveImage.BackgroundImage = imagem
        End If

        If File.Exists(xres & "redcross.png") Then
            Dim imagem As New Bitmap(xres & "redcross.png")
            btnRemoveDwg.BackgroundImage = imagem
        End If

        PreencherListaTipo()
        CreateToolTip(PicTex, "Agregar textura de imagem", "Clique para buscar um arquivo de imagem e associar ao material.")
        CreateToolTip(Picdwg, "Agregar modelo", "Clique para buscar um arquivo de modelo DWG e associar ao material.")

        SelectCombo()
        ' flagSelect turns True only after SelectCombo has run, so code that reads it during that
        ' first selection still sees its earlier value.
        flagSelect = True
        CheckTipoMat()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOkm.Click

        ' vl picks the save mode: 1 edits, 2 duplicates, and any other value adds a new material.
        If vl = 1 Then
            Editando()
        ElseIf vl = 2 Then
            Duplicando()
        Else
            Adicionando()
        End If

    End Sub

    Private Sub Adicionando()
        Dim cod = txtCodigo.Text
        Dim desc = txtDescricao.Text
        Dim tipoMaterial = CStr(tipoMat)

        ' The checks run in order and stop at the first failure: empty code, existing code, then a
        ' space. So "A 1", if it already exists, is reported as a duplicate and not for its space.
        If cod = "" Then
            MsgBox("Não é possível salvar um material com o código vazio. Insira um código!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        'CHECAR SE JA EXISTE UM MATERIAL COM ESSE CODIGO
        If GetMatExists(cod) = True Then
            MsgBox("Um material com o código = '" & cod & "' já existe! Não é possível usar códigos repetidos.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If cod.Contains(" ") Then
            MsgBox("Não utilize espaços no código!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim str1 As String() = CbMarca.SelectedItem.ToString.Split("-"c)
        If str1.Count > 1 Then
            Dim marcaStr As String = str1(0)
        End If


        CheckCampos()

        CheckTipoMat()
        ' The OK result is set only after every check has passed; the cancel button closes the
        ' form without setting it.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


End Class
