' A dialog that lets the user pick an order stage from six radio buttons and shows the stage
' progress with icons loaded from image files whose paths are built by prefixing xres. On load,
' and on each permitted change of radio button, CheckStatus turns the checked button into a stage
' name kept in status, and VerificaStatusImmg then repaints all six icons from the same Checked
' states. Both command buttons delete the Temp rows whose Codigo equals LbPedido.Text through the
' shared conexão connection and then close the form. When VerificaUser reports "Padrao" for
' Usuario, a change of checked button leaves status and the icons as they were.
Imports System.Data.SqlClient

Namespace Relatorios
Public Class FrmAddPedido
    Public file As String
    ''' <summary>
    ''' Stage name last produced by CheckStatus; it is public, so code holding the form can read it,
    ''' and it keeps its old value while a "Padrao" user's changes are skipped.
    ''' </summary>
    Public status As String

    Private Sub FrmAddPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each decoration is applied only when its file exists, so a missing file leaves whatever
        ' image the control already had and raises no error.
        If IO.File.Exists(xres & "fundo-geral.jpg") Then
            Dim image1 As New Bitmap(xres & "fundo-geral.jpg")
            Me.BackgroundImage = image1
        End If

        If IO.File.Exists(xres & "accept_database.png") Then
            Dim image1 As New Bitmap(xres & "accept_database.png")
            btnOkm.Image = image1
        End If

        If IO.File.Exists(xres & "cancel.png") Then
            Dim image1 As New Bitmap(xres & "cancel.png")
            Button2.Image = image1
        End If

        ' Status must be computed before the icons are drawn, and both read whichever radio button
        ' is checked when the form loads.
        status = CheckStatus()
        VerificaStatusImmg()
    End Sub

    Private Sub btnOkm_Click(sender As Object, e As EventArgs) Handles btnOkm.Click
        Try
            ' Closing first makes the following Open work whether or not another part of the
            ' program left the shared connection open; Close on an already closed connection does
            ' nothing.
            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim comm As New SqlCommand(sql, conexão)
            ' The label text is sent as a parameter, not spliced into the SQL; if no row matches,
            ' ExecuteNonQuery returns zero and nothing is reported.
            comm.Parameters.AddWithValue("@Codigo", LbPedido.Text)
            ' If the open or the delete fails, the error is shown and the dialog still closes,
            ' leaving the Temp rows in place.
            Dim i As Integer = comm.ExecuteNonQuery
            conexão.Close()
        Catch ex As Exception
            If IsNothing(ex) Then

            End If
            MessageBox.Show(ex.Message)
        End Try
        ' The dialog closes whether the delete succeeded or failed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and a later match overwrites an earlier one, so if several
    ''' buttons were checked the last in this list wins; with none checked the result is "Proposta".
    ''' For example, with RdProducao checked the result is "Producao".
    ''' </summary>
    Public Function CheckStatus() As String
        Dim ed As String = "Proposta"
        If RdProposta.Checked Then
            ed = "Proposta"
        End If
        If RdAprovado.Checked Then
            ed = "Aprovado"
        End If
        If RdCancelado.Checked Then
            ed = "Cancelado"
        End If
        If RdProducao.Checked Then
            ed = "Producao"
        End If
        If RdEntrega.Checked Then
            ed = "Entrega"
        End If
        If RdFechado.Checked Then
            ed = "Fechado"
        End If

        Return ed
    End Function

    ''' <summary>
    ''' Gives the checked stage checkmark.png, the stages before it in the order Proposta, Aprovado,
    ''' Producao, Entrega, Fechado checkmark2.png, and the later ones redcross2.png; Cancelado shows
    ''' redcross2.png unless it is the checked one. With RdEntrega checked, Proposta, Aprovado and
    ''' Producao get checkmark2.png, Entrega gets checkmark.png, and Cancelado and Fechado get
    ''' redcross2.png. If no button is checked, no image is replaced.
    ''' </summary>
    Private Sub VerificaStatusImmg()
        ' Images in place before this call; those replaced below are released at the end.
        Dim anteriores() As Image = {RdProposta.Image, RdAprovado.Image, RdCancelado.Image, RdProducao.Image, RdEntrega.Image, RdFechado.Image}

        ' Proposta is the first stage, so every other button, Cancelado included, gets the red
        ' cross.
        If RdProposta.Checked = True Then

            If IO.File.Exists(xres & "checkmark.png") Then
                Dim image1 As New Bitmap(xres & "checkmark.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdFechado.Image = image1
            End If

        End If

        ' Proposta is the only earlier stage here, so it alone gets checkmark2.png.
        If RdAprovado.Checked = True Then

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark.png") Then
                Dim image1 As New Bitmap(xres & "checkmark.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdFechado.Image = image1
            End If

        End If

        ' Cancelado is the one case where the checked button gets redcross.png rather than a
        ' checkmark, and no stage is marked as passed.
        If RdCancelado.Checked = True Then

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross.png") Then
                Dim image1 As New Bitmap(xres & "redcross.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdFechado.Image = image1
            End If

        End If

        ' Cancelado is skipped when marking earlier stages, so only Proposta and Aprovado get
        ' checkmark2.png.
        If RdProducao.Checked = True Then

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark.png") Then
                Dim image1 As New Bitmap(xres & "checkmark.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdFechado.Image = image1
            End If

        End If

        ' Three earlier stages are marked as passed, leaving only Fechado as a later stage.
        If RdEntrega.Checked = True Then

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark.png") Then
                Dim image1 As New Bitmap(xres & "checkmark.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdFechado.Image = image1
            End If

        End If

        ' Fechado is the final stage, so every stage except Cancelado is marked as passed.
        If RdFechado.Checked = True Then

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProposta.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdAprovado.Image = image1
            End If

            If IO.File.Exists(xres & "redcross2.png") Then
                Dim image1 As New Bitmap(xres & "redcross2.png")
                RdCancelado.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdProducao.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark2.png") Then
                Dim image1 As New Bitmap(xres & "checkmark2.png")
                RdEntrega.Image = image1
            End If

            If IO.File.Exists(xres & "checkmark.png") Then
                Dim image1 As New Bitmap(xres & "checkmark.png")
                RdFechado.Image = image1
            End If

        End If

        ' Only images that were replaced are disposed, because a reference equal to the one still
        ' shown is skipped; a Bitmap built from a file keeps that file locked and holds GDI
        ' resources until disposed, so without this loop each status change would leave six such
        ' bitmaps undisposed.
        Dim atuais() As Image = {RdProposta.Image, RdAprovado.Image, RdCancelado.Image, RdProducao.Image, RdEntrega.Image, RdFechado.Image}
        For n As Integer = 0 To anteriores.Length - 1
            If anteriores(n) IsNot Nothing AndAlso anteriores(n) IsNot atuais(n) Then anteriores(n).Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Same delete-then-close sequence as btnOkm, so either button leaves the same database state.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            conexão.Close()
            conexão.Open()
            Dim sql As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim comm As New SqlCommand(sql, conexão)
            comm.Parameters.AddWithValue("@Codigo", LbPedido.Text)
            Dim i As Integer = comm.ExecuteNonQuery
            conexão.Close()
        Catch ex As Exception
            If IsNothing(ex) Then

            End If
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button that loses its check and for the one that gains it,
    ''' so one click can run this work twice; the outcome is the same because it reads only the
    ''' current Checked states.
    ''' </summary>
    Private Sub RdProposta_CheckedChanged(sender As Object, e As EventArgs) Handles RdProposta.CheckedChanged
        ' For "Padrao" users the handler returns before touching status or the icons, although the
        ' radio button's Checked state has already changed.
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

    ''' <summary>
    ''' Same gate and refresh as RdProposta_CheckedChanged, triggered by the Cancelado button.
    ''' </summary>
    Private Sub RdCancelado_CheckedChanged(sender As Object, e As EventArgs) Handles RdCancelado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

    ''' <summary>
    ''' Same gate and refresh, triggered by the Aprovado button.
    ''' </summary>
    Private Sub RdAprovado_CheckedChanged(sender As Object, e As EventArgs) Handles RdAprovado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

    ''' <summary>
    ''' Same gate and refresh, triggered by the Producao button.
    ''' </summary>
    Private Sub RdProducao_CheckedChanged(sender As Object, e As EventArgs) Handles RdProducao.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

    ''' <summary>
    ''' Same gate and refresh, triggered by the Entrega button.
    ''' </summary>
    Private Sub RdEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles RdEntrega.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

    ''' <summary>
    ''' Same gate and refresh, triggered by the Fechado button.
    ''' </summary>
    Private Sub RdFechado_CheckedChanged(sender As Object, e As EventArgs) Handles RdFechado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
            Exit Sub
        End If

        status = CheckStatus()
        VerificaStatusImmg()

    End Sub

End Class
End Namespace
