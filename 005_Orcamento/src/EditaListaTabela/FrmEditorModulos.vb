' Implements an AutoCAD dialog for browsing and maintaining the module records in the CodigoTipo
' table, where each record has a code, a type and a name. The grid is always rebuilt by
' PreencherLista from the in-memory CodigoTipoDS table, filtered by the category chosen in the
' combo box and by the text box. Changes are written straight to the database through the shared
' conexão connection. Adding and editing open a FrmDadosModulo dialog, and an OK result triggers a
' rebuild of the grid. flagSelect and Timer1 control when rebuilds happen during start-up and
' while the user types.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Data
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices.Application


Namespace EditaListaTabela
Public Class FrmEditorModulos

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Typing EMD at the AutoCAD prompt creates a new instance of this form and shows it modally,
    ''' so AutoCAD waits until the dialog is closed.
    ''' </summary>
    <CommandMethod("EMD")>
    Public Sub meload()
        Dim frm As FrmEditorModulos
        frm = New FrmEditorModulos
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Each image is loaded only when its file exists under the xres folder, so a missing file
    ''' leaves that control with its designer image. The list is not filled here: it is filled by
    ''' the first timer tick, about one second after loading.
    ''' </summary>
    Private Sub FrmEditorModulos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If IO.File.Exists(xres & "fundo-geral.jpg") Then
            Dim myImage As New Bitmap(xres & "fundo-geral.jpg")
            Dim bTela As Bitmap = myImage
            Me.BackgroundImage = bTela
        End If

        If IO.File.Exists(xres & "add_file.png") Then
            Dim btn1 As New Bitmap(xres & "add_file.png")
            Dim battach1 As Bitmap = btn1
            Me.btnAdd.Image = battach1
        End If

        If IO.File.Exists(xres & "edit.png") Then
            Dim btn3 As New Bitmap(xres & "edit.png")
            Dim battach3 As Bitmap = btn3
            Me.btnEditar.Image = battach3
        End If

        If IO.File.Exists(xres & "delete.png") Then
            Dim btn2 As New Bitmap(xres & "delete.png")
            Dim battach2 As Bitmap = btn2
            Me.btnDel.Image = battach2
        End If

        If IO.File.Exists(xres & "exit.png") Then
            Dim btn4 As New Bitmap(xres & "exit.png")
            Dim battach4 As Bitmap = btn4
            Me.btnSair.Image = battach4
        End If

        If IO.File.Exists(xres & "copy.png") Then
            Dim btn5 As New Bitmap(xres & "copy.png")
            Dim battach5 As Bitmap = btn5
            Me.btnDuplicar.Image = battach5
        End If


        PreencherTipos()

        Timer1.Enabled = True
        Timer1.Interval = 1000

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from every row of CodigoTipoDS, using column 0 as the code, column 1 as
    ''' the type and column 2 as the name, each trimmed. A row is shown when its type belongs to the
    ''' chosen category and, if the filter is not blank, when the code, type or name contains the
    ''' filter text.
    ''' </summary>
    Private Sub PreencherLista(ByVal ntipo As String, ByVal filtro As String)
        DtvPecas.Rows.Clear()

        Dim icont2 As Integer
        Dim code, mtipo, mnome As String
        Dim xstring As Integer
        xstring = CodigoTipoDS.Tables("CodigoTipo").Rows.Count * 2
        vPecas = Nothing
        ' vPecas is sized to twice the number of CodigoTipo rows by 14 columns. For example, 50
        ' rows give indices 0 to 100 by 0 to 13.
        ReDim vPecas(xstring, 13)

        icont2 = 0

        Dim ctipo As String = "INF"

        Dim _codigo, _tipo, _nomepeca, max, mds, mmod, mmon, mcn, mlat As String
        Dim cont As Integer
        Dim ctmod As String
        Dim rwt As DataRow

        Select Case ntipo
            Case "INFERIORES"
                ctipo = "INF"
            Case "SUPERIORES"
                ctipo = "SUP"
            Case "TOTAIS"
                ctipo = "TOT"
            Case "INTERNOS"
                ctipo = "INT"
            Case "ESPECIAIS"
                ctipo = "IRR"
            Case Else
                ctipo = "TODOS"
        End Select

        code = Nothing
        mmod = Nothing
        mmon = Nothing
        ctmod = Nothing
        mds = Nothing
        mtipo = Nothing
        mnome = Nothing
        max = Nothing
        _codigo = Nothing
        _tipo = Nothing
        _nomepeca = Nothing

        Dim ocont As Integer = 0

        For Each rwt In CodigoTipoDS.Tables("CodigoTipo").Rows
            code = Trim(rwt(0).ToString)
            ctmod = Trim(rwt(1).ToString)
            mnome = Trim(rwt(2).ToString)


            If ctipo = "TODOS" Then
                ' A VB string compared with Nothing equals the empty string, so a filter that is
                ' empty or only spaces shows the whole category.
                If Trim(filtro) = Nothing Then
                    AddItemDtv(code, ctmod, mnome)
                Else
                    ' String.Contains is case-sensitive, so the filter "inf" does not match the
                    ' type "INF".
                    If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                        AddItemDtv(code, ctmod, mnome)
                    End If
                End If
            ElseIf ctipo = "IRR" Then
                ' ESPECIAIS shows only rows whose type is none of these seven codes. Rows with
                ' GAG, SAG or ARG fall under INFERIORES, SUPERIORES and TOTAIS instead.
                If Not ctmod = "INF" And Not ctmod = "SUP" And Not ctmod = "TOT" And Not ctmod = "INT" And
                    Not ctmod = "GAG" And Not ctmod = "SAG" And Not ctmod = "ARG" Then
                    If Trim(filtro) = Nothing Then
                        AddItemDtv(code, ctmod, mnome)
                    Else
                        If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                            AddItemDtv(code, ctmod, mnome)
                        End If
                    End If

                End If
            Else
                If ctipo = "INF" Then
                    ' INFERIORES shows both INF and GAG rows, SUPERIORES shows SUP and SAG, TOTAIS
                    ' shows TOT and ARG, and INTERNOS shows only INT.
                    If ctmod = "INF" Or ctmod = "GAG" Then
                        If Trim(filtro) = Nothing Then
                            AddItemDtv(code, ctmod, mnome)
                        Else
                            If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                                AddItemDtv(code, ctmod, mnome)
                            End If
                        End If
                    End If
                End If

                If ctipo = "SUP" Then
                    If ctmod = "SUP" Or ctmod = "SAG" Then
                        If Trim(filtro) = Nothing Then
                            AddItemDtv(code, ctmod, mnome)
                        Else
                            If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                                AddItemDtv(code, ctmod, mnome)
                            End If
                        End If
                    End If
                End If

                If ctipo = "TOT" Then
                    If ctmod = "TOT" Or ctmod = "ARG" Then
                        If Trim(filtro) = Nothing Then
                            AddItemDtv(code, ctmod, mnome)
                        Else
                            If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                                AddItemDtv(code, ctmod, mnome)
                            End If
                        End If
                    End If
                End If

                If ctipo = "INT" Then
                    If ctmod = "INT" Then
                        If Trim(filtro) = Nothing Then
                            AddItemDtv(code, ctmod, mnome)
                        Else
                            If code.Contains(Trim(filtro)) Or ctmod.Contains(Trim(filtro)) Or mnome.Contains(Trim(filtro)) Then
                                AddItemDtv(code, ctmod, mnome)
                            End If
                        End If
                    End If

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' flagSelect is cleared while the items are added and the first one is selected. Setting
    ''' SelectedIndex raises SelectedIndexChanged, and the cleared flag stops that event from
    ''' filling the list before loading finishes.
    ''' </summary>
    Private Sub PreencherTipos()
        CbTipos.Items.Clear()
        flagSelect = False
        CbTipos.Items.Add("TODOS")
        CbTipos.Items.Add("INFERIORES")
        CbTipos.Items.Add("SUPERIORES")
        CbTipos.Items.Add("TOTAIS")
        CbTipos.Items.Add("INTERNOS")
        CbTipos.Items.Add("ESPECIAIS")
        CbTipos.SelectedIndex = 0
        flagSelect = True
    End Sub

    Private Sub AddItemDtv(ByVal nome As String, ByVal tipo As String, ByVal nomepeca As String)

        DtvPecas.Rows.Add(nome, tipo, nomepeca)

    End Sub

    ''' <summary>
    ''' Stays False until PreencherTipos completes. It blocks both the combo and filter handlers
    ''' from rebuilding the list during start-up.
    ''' </summary>
    Dim flagSelect As Boolean = False
    Private Sub CbTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTipos.SelectedIndexChanged
        If flagSelect Then
            Dim st As String = CbTipos.SelectedItem.ToString
            ' A change of category rebuilds the grid at once, keeping the current filter text.
            PreencherLista(st, TxtFiltro.Text)
        End If
    End Sub

    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        If flagSelect Then
            ' Starting the timer instead of rebuilding directly means keystrokes made before the
            ' next tick cause only one rebuild, which runs on that tick.
            Timer1.Start()
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        ' Disposing the form closes the dialog and releases its controls and images.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The first tick after loading performs the initial fill. After that, each tick runs after a
    ''' filter change, and the timer then stops until text changes again.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim st As String = CbTipos.SelectedItem.ToString
        PreencherLista(st, TxtFiltro.Text)
        Timer1.Stop()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' CurrentRow is Nothing when the grid has no rows; then there is nothing to edit.
        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        Dim Lactual As Integer = DtvPecas.CurrentRow.Index

        Dim nform As FrmDadosModulo
        nform = New FrmDadosModulo
        nform.PreencherTipos()

        ' The code is read-only when editing, because the code identifies the record. The trimmed
        ' grid values are passed to the dialog.
        nform.txtCodigoPeca.ReadOnly = True
        nform.txtCodigoPeca.Text = Trim(DtvPecas.Item(0, Lactual).Value)
        nform.Tipo = Trim(DtvPecas.Item(1, Lactual).Value)
        nform.txtPeca.Text = Trim(DtvPecas.Item(2, Lactual).Value)
        nform.ShowDialog()
        ' Only an OK result rebuilds the list with the current category and filter.
        If nform.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim st As String = CbTipos.SelectedItem.ToString
            PreencherLista(st, TxtFiltro.Text)
        End If

    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click


    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click

        ' Reads the code and type shown in the selected row and asks for confirmation before
        ' deleting.
        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        Dim Lactual As Integer = DtvPecas.CurrentRow.Index

        Dim Vnome As String = Trim(DtvPecas.Item(0, Lactual).Value)
        Dim Vtipo As String = Trim(DtvPecas.Item(1, Lactual).Value)

        Dim msgr As DialogResult
        msgr = MsgBox("Tem certeza que deseja apagar o Módulo?" & vbCrLf &
                      "Nome do Módulo: " & Vnome, MsgBoxStyle.YesNo)
        If msgr = MsgBoxResult.Yes Then

            Try
                ' Closing first makes Open work even when an earlier call left the shared
                ' connection open. Closing a connection that is already closed does nothing.
                conexão.Close()
                conexão.Open()

                ' Both columns are trimmed in SQL because the grid holds trimmed values, so stored
                ' values with padding spaces still match. Every row with the same code and type is
                ' deleted.
                Dim sql As String = "DELETE FROM dbo.CodigoTipo WHERE LTRIM(RTRIM(Codigo))=@codigo AND LTRIM(RTRIM(Tipo))=@tipo"
                Dim command2 As SqlCommand = New SqlCommand(sql, conexão)
                command2.Parameters.AddWithValue("@codigo", Vnome)
                command2.Parameters.AddWithValue("@tipo", Vtipo)
                Dim result As Integer = command2.ExecuteNonQuery

                conexão.Close()
                ' The grid is rebuilt only when the DELETE did not throw. The Finally block closes
                ' the connection on either path.
                PreencherLista(CbTipos.SelectedItem.ToString, TxtFiltro.Text)

            Catch ex As System.Exception
            Finally
                conexão.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Add mode opens the dialog with an empty form. The values it returns are inserted exactly as
    ''' entered, without trimming.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim nform As FrmDadosModulo
        nform = New FrmDadosModulo
        nform.Add = True
        nform.PreencherTipos()

        nform.ShowDialog()
        If nform.DialogResult = System.Windows.Forms.DialogResult.OK Then

            Dim Vnome As String = nform.txtCodigoPeca.Text
            Dim Vpeca As String
            ' Tipo is the code (INF, SUP, TOT, INT, IRR) of the type chosen in the dialog.
            Dim Vtipo As String = nform.Tipo
            Vpeca = nform.txtPeca.Text

            Try
                conexão.Close()
                conexão.Open()
                Dim sql As String = "INSERT INTO CodigoTipo (Codigo,Tipo,NomeMovel) VALUES (@codigo,@tipo,@nome)"
                Dim command2 As SqlCommand = New SqlCommand(sql, conexão)
                command2.Parameters.AddWithValue("@codigo", Vnome)
                command2.Parameters.AddWithValue("@tipo", Vtipo)
                command2.Parameters.AddWithValue("@nome", Vpeca)
                Dim result As Integer = command2.ExecuteNonQuery

                conexão.Close()
                MsgBox("Item adicionado!", MsgBoxStyle.Information)
            Catch ex As System.Exception
                ' An insert failure is shown in a critical message box instead of propagating to
                ' AutoCAD.
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            Finally
                conexão.Close()
            End Try

            ' Runs whether or not the insert succeeded, keeping the current category and filter.
            PreencherLista(CbTipos.SelectedItem.ToString, TxtFiltro.Text)

        End If


    End Sub
End Class
End Namespace
