' Shows an order's status as a set of radio buttons and keeps the chosen value in the public
' status field. Images come from the folder in xres, and each one is applied only if its file
' exists. At load, and after each radio change that passes the VerificaUser check, CheckStatus
' recomputes status and VerificaStatusImmg repaints every radio's icon from the same Checked
' flags. Both buttons delete the Temp row whose Codigo equals LbPedido.Text through the shared
' connection conexão, then close the form.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Public Class FrmAddPedido
    Public file As String
    ''' <summary>
    ''' Holds the last CheckStatus result. It is refreshed at load and on radio changes, but not
    ''' while VerificaUser returns "Padrao", so it can lag behind the visible selection.
    ''' </summary>
    Public status As String
    Private Sub FrmAddPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each image is loaded only when its file exists, so a missing file leaves the default
        ' look instead of raising an exception during load.
        If System.IO.File.Exists(xres & "fundo-geral.jpg") Then
            Me.BackgroundImage = New Bitmap(xres & "fundo-geral.jpg")
        End If

        If System.IO.File.Exists(xres & "accept_database.png") Then
            btnOkm.Image = New Bitmap(xres & "accept_database.png")
        End If

        If System.IO.File.Exists(xres & "cancel.png") Then
            Button2.Image = New Bitmap(xres & "cancel.png")
        End If

        ' Runs before VerificaStatusImmg, and both read whichever radio is checked when the form
        ' loads, so status and icons start out matching.
        status = CheckStatus()

        VerificaStatusImmg()

    End Sub

    Private Sub btnOkm_Click(sender As Object, e As EventArgs) Handles btnOkm.Click

        Try
            ' Closing first means Open does not fail if an earlier handler left the shared
            ' connection open; Close on an already closed SqlConnection does nothing.
            conexão.Close()
            conexão.Open()
            Dim comm As SqlCommand
            Dim del As Integer
            Dim comando As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            comm = New SqlCommand(comando, conexão)
            ' The code goes in as a parameter taken from the label's text, so the value is never
            ' spliced into the SQL string.
            comm.Parameters.AddWithValue("@Codigo", LbPedido.Text)
            ' Holds the number of rows affected, which is zero when no Temp row has this Codigo;
            ' the count is not checked.
            del = comm.ExecuteNonQuery
            conexão.Close()
        Catch ex As Exception
            ' Any exception from opening or deleting ends up here. The form still closes, whether
            ' or not the Temp row was removed, and the connection may be left open.
            If IsNothing(ex) Then

            End If
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Starts from "Proposta", so that value is returned when no radio is checked. The checks run
    ''' in a fixed order and a later match overrides an earlier one: if RdAprovado and RdFechado
    ''' were both checked, the result would be "Fechado". The returned strings carry no accents, for
    ''' example "Producao".
    ''' </summary>
    Public Function CheckStatus() As String
        CheckStatus = "Proposta"
        If RdProposta.Checked Then
            CheckStatus = "Proposta"
        End If
        If RdAprovado.Checked Then
            CheckStatus = "Aprovado"
        End If
        If RdCancelado.Checked Then
            CheckStatus = "Cancelado"
        End If
        If RdProducao.Checked Then
            CheckStatus = "Producao"
        End If
        If RdEntrega.Checked Then
            CheckStatus = "Entrega"
        End If
        If RdFechado.Checked Then
            CheckStatus = "Fechado"
        End If
    End Function

    ''' <summary>
    ''' The checked stage gets checkmark.png. Stages before it in the order Proposta, Aprovado,
    ''' Producao, Entrega, Fechado get checkmark2.png, and later stages and Cancelado get
    ''' redcross2.png. For example, with RdProducao checked, Proposta and Aprovado show checkmark2,
    ''' Producao shows checkmark, and Cancelado, Entrega and Fechado show redcross2. If no radio is
    ''' checked, no image changes. A new Bitmap is created on every call.
    ''' </summary>
    Private Sub VerificaStatusImmg()
        If RdProposta.Checked = True Then
            If System.IO.File.Exists(xres & "checkmark.png") Then
                RdProposta.Image = New Bitmap(xres & "checkmark.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdAprovado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdProducao.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdEntrega.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdFechado.Image = New Bitmap(xres & "redcross2.png")
            End If
        End If
        ' Aprovado follows Proposta, so only Proposta gets the passed-stage mark.
        If RdAprovado.Checked = True Then
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProposta.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark.png") Then
                RdAprovado.Image = New Bitmap(xres & "checkmark.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdProducao.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdEntrega.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdFechado.Image = New Bitmap(xres & "redcross2.png")
            End If
        End If
        ' Cancelado sits outside the sequence. It is the only case where the checked radio gets
        ' redcross.png, and every other stage gets redcross2.png.
        If RdCancelado.Checked = True Then
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdProposta.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdAprovado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdProducao.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdEntrega.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdFechado.Image = New Bitmap(xres & "redcross2.png")
            End If
        End If
        If RdProducao.Checked = True Then
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProposta.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdAprovado.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark.png") Then
                RdProducao.Image = New Bitmap(xres & "checkmark.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdEntrega.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdFechado.Image = New Bitmap(xres & "redcross2.png")
            End If
        End If
        If RdEntrega.Checked = True Then
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProposta.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdAprovado.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProducao.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark.png") Then
                RdEntrega.Image = New Bitmap(xres & "checkmark.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdFechado.Image = New Bitmap(xres & "redcross2.png")
            End If
        End If
        ' Fechado is the last stage, so every stage except Cancelado shows as passed.
        If RdFechado.Checked = True Then
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProposta.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdAprovado.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "redcross2.png") Then
                RdCancelado.Image = New Bitmap(xres & "redcross2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdProducao.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark2.png") Then
                RdEntrega.Image = New Bitmap(xres & "checkmark2.png")
            End If
            If System.IO.File.Exists(xres & "checkmark.png") Then
                RdFechado.Image = New Bitmap(xres & "checkmark.png")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same delete-and-close sequence as btnOkm_Click, so cancelling also removes the
    ''' Temp row for this order.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            conexão.Close()
            conexão.Open()
            Dim comm As SqlCommand
            Dim del As Integer
            Dim comando As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            comm = New SqlCommand(comando, conexão)
            comm.Parameters.AddWithValue("@Codigo", LbPedido.Text)
            del = comm.ExecuteNonQuery
            conexão.Close()
        Catch ex As Exception
            If IsNothing(ex) Then

            End If
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' For a "Padrao" user nothing runs, but the radio's Checked state has already changed and is
    ''' not reverted. The icons and status then keep their earlier values. Because CheckedChanged
    ''' fires on both the radio being cleared and the one being set, one switch runs CheckStatus
    ''' twice, and both runs give the same result.
    ''' </summary>
    Private Sub RdProposta_CheckedChanged(sender As Object, e As EventArgs) Handles RdProposta.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            status = CheckStatus()
            VerificaStatusImmg()
        End If

    End Sub

    ''' <summary>
    ''' Follows the same user gate as RdProposta_CheckedChanged: status and icons are refreshed only
    ''' when VerificaUser does not return "Padrao".
    ''' </summary>
    Private Sub RdCancelado_CheckedChanged(sender As Object, e As EventArgs) Handles RdCancelado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            status = CheckStatus()
            VerificaStatusImmg()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way for Aprovado. The repaint covers all six radios, not just this one.
    ''' </summary>
    Private Sub RdAprovado_CheckedChanged(sender As Object, e As EventArgs) Handles RdAprovado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            status = CheckStatus()
            VerificaStatusImmg()
        End If
    End Sub


    ''' <summary>
    ''' Works the same way for Producao. Selecting it marks Proposta and Aprovado as passed.
    ''' </summary>
    Private Sub RdProducao_CheckedChanged(sender As Object, e As EventArgs) Handles RdProducao.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            status = CheckStatus()
            VerificaStatusImmg()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way for Entrega. Selecting it marks Proposta, Aprovado and Producao as
    ''' passed.
    ''' </summary>
    Private Sub RdEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles RdEntrega.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            status = CheckStatus()
            VerificaStatusImmg()
        End If
    End Sub

    Private Sub RdFechado_CheckedChanged(sender As Object, e As EventArgs) Handles RdFechado.CheckedChanged
        If VerificaUser(Usuario) = "Padrao" Then
            If IsNothing(e) Then

            End If
        Else
            ' Refreshes status and icons together, so the value stored in status matches the icons
            ' the user sees.
            status = CheckStatus()
            VerificaStatusImmg()
        End If
    End Sub

End Class
