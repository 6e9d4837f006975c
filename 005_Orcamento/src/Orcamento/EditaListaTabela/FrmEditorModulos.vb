' Lists the module entries held in Globals.CodigoTipoDS in a grid, filtered by a type group picked
' in a combo box and by free text, and lets the user add, edit or delete entries. The constructor
' stores the AutoCAD document, its editor and database, and the SQL connection in the shared
' Globals. The delete and insert handlers then use that connection for parameterized commands on
' the CodigoTipo table. Group changes, filter typing and the add, edit and delete handlers all
' rebuild the grid through PreencherLista, with a one-second timer doing the first fill after load
' and the refill after typing.
Imports System.Data.SqlClient
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime

Namespace Orcamento.EditaListaTabela
Public Class FrmEditorModulos
    ''' <summary>
    ''' Stays False until PreencherTipos has filled the combo, so selection and text events raised
    ''' during setup do not rebuild the grid.
    ''' </summary>
    Dim flagSelect As Boolean = False
    ''' <summary>
    ''' The document, editor, database and connection go into shared Globals rather than form
    ''' fields, so the button handlers and other code read them from there.
    ''' </summary>
    Sub New(ByRef document As Document, ByRef conexao As SqlConnection)


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Globals.doc = document
        Globals.ed = Globals.doc.Editor
        Globals.db = Globals.doc.Database
        Globals.conexão = conexao
    End Sub

    Private Sub FrmEditorModulos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Globals.xres is joined directly to the file name, so it must end with a path separator;
        ' each image is optional and a missing file leaves the designer's default.
        If File.Exists(Globals.xres & "fundo-geral.jpg") Then
            Dim b As New Bitmap(Replace(Globals.xres & "fundo-geral.jpg", "\", "/"))
            Me.BackgroundImage = b
        End If
        If File.Exists(Globals.xres & "add_file.png") Then
            Dim b As New Bitmap(Replace(Globals.xres & "add_file.png", "\", "/"))
            Me.btnAdd.Image = b
        End If
        If File.Exists(Globals.xres & "edit.png") Then
            Dim b As New Bitmap(Replace(Globals.xres & "edit.png", "\", "/"))
            Me.btnEditar.Image = b
        End If
        If File.Exists(Globals.xres & "delete.png") Then
            Dim b As New Bitmap(Replace(Globals.xres & "delete.png", "\", "/"))
            Me.btnDel.Image = b
        End If
        If File.Exists(Globals.xres & "exit.png") Then
            Dim b As New Bitmap(Replace(Globals.xres & "exit.png", "\", "/"))
            Me.btnSair.Image = b
        End If
        If File.Exists(Globals.xres & "copy.png") Then
            Dim b As New Bitmap(Replace(Globals.xres & "copy.png", "\", "/"))
            Me.btnDuplicar.Image = b
        End If
        PreencherTipos()
        Timer1.Enabled = True
        Timer1.Interval = 1000
    End Sub
    Private Sub PreencherLista(ntipo As String, filtro As String)
        DtvPecas.Rows.Clear()
        Dim tipoSelec As String = "INF"

        Select Case ntipo
            Case "INFERIORES"
                tipoSelec = "INF"
            Case "SUPERIORES"
                tipoSelec = "SUP"
            Case "TOTAIS"
                tipoSelec = "TOT"
            Case "INTERNOS"
                tipoSelec = "INT"
            Case "ESPECIAIS"
                tipoSelec = "IRR"
            Case Else
                tipoSelec = "TODOS"
        End Select

        Dim codigo As String
        Dim nome As String
        Dim tipo As String
        ' Reads columns 0, 1 and 2 as code, type and name, trimmed, so padded values compare and
        ' display without trailing spaces.
        For Each row As DataRow In Globals.CodigoTipoDS.Tables("CodigoTipo").Rows
            codigo = Trim(row.Item(0).ToString)
            tipo = Trim(row.Item(1).ToString)
            nome = Trim(row.Item(2).ToString)
            ' The text filter is trimmed and matched as a case-sensitive substring of code, type
            ' or name; an empty filter keeps every row of the group.
            If tipoSelec = "TODOS" Then
                'Condição Todos
                If Trim(filtro) = vbNullString Then
                    'Filtro vazio
                    AddItemDtv(codigo, tipo, nome)
                ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                    'Algum item no filtro
                    AddItemDtv(codigo, tipo, nome)
                End If
            ElseIf tipoSelec = "IRR" Then
                'Condição ESPECIAIS
                If tipo <> "INF" And tipo <> "SUP" And tipo <> "TOT" And tipo <> "INT" And tipo <> "GAG" And tipo <> "SAG" And tipo <> "ARG" Then
                    If Trim(filtro) = vbNullString Then
                        'Filtro vazio
                        AddItemDtv(codigo, tipo, nome)
                    ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                        'Algum item no filtro
                        AddItemDtv(codigo, tipo, nome)
                    End If
                End If
            Else
                'Filtra os tipos
                If tipoSelec = "INF" AndAlso (tipo = "INF" Or tipo = "GAG") Then
                    If Trim(filtro) = vbNullString Then
                        'Filtro vazio
                        AddItemDtv(codigo, tipo, nome)
                    ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                        'Algum item no filtro
                        AddItemDtv(codigo, tipo, nome)
                    End If
                End If
                If tipoSelec = "SUP" AndAlso (tipo = "SUP" Or tipo = "SAG") Then
                    If Trim(filtro) = vbNullString Then
                        'Filtro vazio
                        AddItemDtv(codigo, tipo, nome)
                    ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                        'Algum item no filtro
                        AddItemDtv(codigo, tipo, nome)
                    End If
                End If
                If tipoSelec = "TOT" AndAlso (tipo = "TOT" Or tipo = "ARG") Then
                    If Trim(filtro) = vbNullString Then
                        'Filtro vazio
                        AddItemDtv(codigo, tipo, nome)
                    ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                        'Algum item no filtro
                        AddItemDtv(codigo, tipo, nome)
                    End If
                End If
                If tipoSelec = "INT" AndAlso tipo = "INT" Then
                    If Trim(filtro) = vbNullString Then
                        'Filtro vazio
                        AddItemDtv(codigo, tipo, nome)
                    ElseIf codigo.Contains(Trim(filtro)) Or tipo.Contains(Trim(filtro)) Or nome.Contains(Trim(filtro)) Then
                        'Algum item no filtro
                        AddItemDtv(codigo, tipo, nome)
                    End If
                End If
            End If
        Next
    End Sub
    Private Sub PreencherTipos()
        CbTipos.Items.Clear()
        ' Cleared while the items are added and index 0 is set, so that selection change does not
        ' trigger a rebuild.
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
    ''' <summary>
    ''' Grid column order is code, type, name; the first parameter receives the code despite its
    ''' name.
    ''' </summary>
    Private Sub AddItemDtv(nome As String, tipo As String, nomepeca As String)
        DtvPecas.Rows.Add({nome, tipo, nomepeca})
    End Sub

    Private Sub CbTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTipos.SelectedIndexChanged
        If flagSelect Then
            Dim ptipo As String = CbTipos.SelectedItem.ToString
            PreencherLista(ptipo, TxtFiltro.Text)
        End If
    End Sub

    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        If flagSelect Then
            ' Typing only starts the timer; the grid is rebuilt in Timer1_Tick, not on each
            ' keystroke.
            Timer1.Start()
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Uses the filter text as it is at tick time, then stops the timer so one start gives one
        ' rebuild.
        Dim ptipo As String = CbTipos.SelectedItem.ToString
        PreencherLista(ptipo, TxtFiltro.Text)
        Timer1.Stop()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Needs a current row; with an empty grid CurrentRow is Nothing and there is nothing to edit.
        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        Dim indexrow As Integer = DtvPecas.CurrentRow.Index
        Dim frm As New FrmDadosModulo
        frm.PreencherTipos()
        ' The code is locked so the edited entry keeps its key; the other fields are pre-filled
        ' from the selected grid row.
        frm.txtCodigoPeca.ReadOnly = True
        frm.txtCodigoPeca.Text = Trim(DtvPecas.Item(0, indexrow).Value)
        frm.Tipo = Trim(DtvPecas.Item(1, indexrow).Value)
        frm.txtPeca.Text = Trim(DtvPecas.Item(2, indexrow).Value)
        frm.ShowDialog()
        ' The grid is rebuilt only when the dialog returns OK; a cancelled dialog leaves it as it
        ' was.
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ptipo As String = CbTipos.SelectedItem.ToString
            PreencherLista(ptipo, TxtFiltro.Text)
        End If
    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click

    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        Dim indexrow As Integer = DtvPecas.CurrentRow.Index
        Dim codigo As String = Trim(DtvPecas.Item(0, indexrow).Value)
        Dim tipo As String = Trim(DtvPecas.Item(1, indexrow).Value)

        ' The confirmation names only the code, although the delete also matches on the type.
        Dim result = MsgBox("Tem certeza que deseja apagar o Módulo?" & vbNewLine & "Nome do Módulo: " & codigo, vbYesNo)
        If result = vbYes Then
            Try
                ' Closing first lets Open succeed whether the shared connection was left open or
                ' closed; Close on a closed SqlConnection does not throw.
                Globals.conexão.Close()
                Globals.conexão.Open()
                ' Both sides are trimmed so stored values with padding match the trimmed grid
                ' values; every row with that code and type pair is removed.
                Dim del As String = "DELETE FROM dbo.CodigoTipo WHERE LTRIM(RTRIM(Codigo))=@codigo AND LTRIM(RTRIM(Tipo))=@tipo"

                Dim cmd As New SqlCommand(del, Globals.conexão)
                cmd.Parameters.AddWithValue("@codigo", codigo)
                cmd.Parameters.AddWithValue("@tipo", tipo)
                cmd.ExecuteNonQuery()
                Globals.conexão.Close()
                PreencherLista(CbTipos.SelectedItem.ToString, TxtFiltro.Text)
            Catch ex As System.Exception
                Globals.conexão.Close()
            End Try
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim frm As New FrmDadosModulo
        ' Add is set before PreencherTipos and ShowDialog, and the code field is left editable for
        ' a new entry.
        frm.Add = True
        frm.PreencherTipos()
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim codigoadd As String = frm.txtCodigoPeca.Text
            ' The Tipo stored is the code (INF, SUP, TOT, INT, IRR) of the type chosen in the dialog.
            Dim tipoadd As String = frm.Tipo
            Dim pecaadd As String = frm.txtPeca.Text
            Try
                Globals.conexão.Close()
                Globals.conexão.Open()
                ' The dialog values are inserted untrimmed, exactly as typed.
                Dim add As String = "INSERT INTO CodigoTipo (Codigo,Tipo,NomeMovel) VALUES (@codigo,@tipo,@peca)"

                Dim cmd As New SqlCommand(add, Globals.conexão)
                cmd.Parameters.AddWithValue("@codigo", codigoadd)
                cmd.Parameters.AddWithValue("@tipo", tipoadd)
                cmd.Parameters.AddWithValue("@peca", pecaadd)
                cmd.ExecuteNonQuery()
                Globals.conexão.Close()
                MsgBox("Item adicionado!", vbInformation)
            Catch ex As System.Exception
                Globals.conexão.Close()
                MsgBox(ex.Message, vbCritical)
            End Try
            ' Runs after both success and failure of the insert.
            PreencherLista(CbTipos.SelectedItem.ToString, TxtFiltro.Text)
        End If
    End Sub

End Class
End Namespace
