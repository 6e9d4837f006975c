' Lets the user browse, filter and change the pieces allocated to named tables within an AutoCAD
' document session. Table names come from a text list file and fill one combo, a fixed set of type
' labels fills another, and together with the filter box they decide which rows of the in-memory
' Pecas table appear in the grid. Editing, adding, duplicating and deleting go through dialogs or
' through SQL commands on the shared connection, and after a change the grid is rebuilt by
' PreencherLista. A piece's hardware travels as a packed text string from UpdateOutrosPecas into
' the editor and returns to the database through GravarPeca.
Imports System.IO
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Namespace Orcamento.EditaListaTabela
Public Class FrmEditorLista
    ''' <summary>
    ''' Blocks the combo handlers while the combos are refilled. Setting SelectedIndex inside
    ''' PreencherListaTabelas and PreencherTipos raises SelectedIndexChanged. At load time CbTipos
    ''' is still empty, so a reload at that moment would read a missing SelectedItem.
    ''' </summary>
    Dim flagSelect As Boolean = False

    ''' <summary>
    ''' Folder of the running assembly; only its parent is used, through diretorio.
    ''' </summary>
    Dim path As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' The list file sits in the parent of the application folder: "X\bin" gives "X\listaaju.txt".
    ''' </summary>
    Dim diretorio As String = path.Substring(0, path.LastIndexOf(IO.Path.DirectorySeparatorChar)) + "\listaaju.txt"

    ''' <summary>
    ''' Keeps the document and the SQL connection for the handlers. Every database step in this form
    ''' uses conexão and opens and closes it itself.
    ''' </summary>
    Public Sub New(ByRef document As Document, ByRef conexao As SqlClient.SqlConnection)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        doc = document
        ed = doc.Editor
        db = doc.Database

        conexão = conexao

    End Sub

    Private Sub FrmEditorLista_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' background form
        If System.IO.File.Exists(xres & "fundo-geral.jpg") = True Then
            Dim bm As New Bitmap(Replace(xres & "fundo-geral.jpg", "\", "/"))
            Me.BackgroundImage = bm
        End If

        ' icone adicionar
        If System.IO.File.Exists(xres & "add_file.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "add_file.png", "\", "/"))
            btnAdd.Image = bm
        End If

        ' icone editar
        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "edit.png", "\", "/"))
            btnEditar.Image = bm
        End If

        ' icone delete
        If System.IO.File.Exists(xres & "delete.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "delete.png", "\", "/"))
            btnDel.Image = bm
        End If

        ' icone import
        If System.IO.File.Exists(xres & "import.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "import.png", "\", "/"))
            btnAlocar.Image = bm
        End If

        ' icone exit
        If System.IO.File.Exists(xres & "exit.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "exit.png", "\", "/"))
            btnSair.Image = bm
        End If

        ' icone copy
        If System.IO.File.Exists(xres & "copy.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "copy.png", "\", "/"))
            btnDuplicar.Image = bm
        End If

        ' icone delete
        If System.IO.File.Exists(xres & "delete.png") = True Then
            Dim bm As New Bitmap(Replace(xres & "delete.png", "\", "/"))
            btnDelTab.Image = bm
        End If

        ' Both combos are filled before the first grid build because that build reads the
        ' selection of each.
        PreencherListaTabelas()
        PreencherTipos()

        ' This needs a selected table. PreencherListaTabelas selects the first entry only when the
        ' list file exists and holds a non-blank line.
        Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))

        Dim Tipo As String = CbTipos.SelectedItem.ToString


        PreencherLista(Tab, Tipo, TxtFiltro.Text)
        flagSelect = True

    End Sub

    ''' <summary>
    ''' Reads the list file on each call, one table name per line. Surrounding spaces and the
    ''' line-feed left by the split are removed, and blank lines are skipped. Example: the text
    ''' "A\r\n\r\n B \r\n" gives the entries A and B, and A is selected.
    ''' </summary>
    Private Sub PreencherListaTabelas()
        CbTabelas.Items.Clear()
        flagSelect = False
        ' Without the list file the combo stays empty and nothing is selected.
        If System.IO.File.Exists(diretorio) Then

            Dim sr As New System.IO.StreamReader(diretorio)
            Dim lista As String = sr.ReadToEnd
            sr.Close()

            Dim vListaA() As String = lista.Split(vbNewLine)

            For Each linha As String In vListaA


                Dim Tabela As String = Trim(linha.Replace(vbLf, ""))

                ' Comparing a string with Nothing in VB treats Nothing as an empty string, so this
                ' branch catches empty names.
                If Tabela = Nothing Then

                Else
                    CbTabelas.Items.Add(Tabela)

                End If
            Next linha
            If CbTabelas.Items.Count > 0 Then
                CbTabelas.SelectedIndex = 0
            End If

        End If
        flagSelect = True
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the in-memory Pecas table of Globals.PecasDS. Nothing here queries
    ''' the database.
    ''' </summary>
    Private Sub PreencherLista(nometab As String, ntipo As String, filtro As String)

        DtvPecas.Rows.Clear()

        Dim tipo As String = "INF"

        Select Case ntipo
            Case "INFERIORES"
                tipo = "INF"


            Case "SUPERIORES"
                tipo = "SUP"

            Case "TOTAIS"
                tipo = "TOT"

            Case "INTERNOS"
                tipo = "INT"

            Case "ESPECIAIS"
                tipo = "IRR"


            Case Else
                tipo = "TODOS"


        End Select

        Dim Cod_Peça As String = Nothing
        Dim TabelaX As String = Nothing
        Dim TipoX As String = Nothing
        Dim Peça As String = Nothing
        Dim Chapa As String = Nothing
        Dim RevestX As String = Nothing
        Dim RevestI As String = Nothing
        Dim FitaAcima As String = Nothing
        Dim FitaAbaixo As String = Nothing
        Dim FitaEsq As String = Nothing
        Dim FitaDir As String = Nothing
        Dim LinhaJp As Integer = 0

        For Each row As System.Data.DataRow In Globals.PecasDS.Tables("Pecas").Rows

            ' A row is shown only when all three tests pass. Each test starts true and becomes
            ' strict only when its criterion is given.
            Dim flagt As Boolean = True
            Dim flagti As Boolean = True
            Dim flagf As Boolean = True


            ' An empty table name shows the pieces of every table. Otherwise column 0, trimmed,
            ' must equal it case-sensitively.
            If nometab <> "" Then
                flagt = False
                If nometab = Trim(row.Item(0).ToString) Then
                    flagt = True
                End If
            End If

            If tipo <> "" And tipo <> "TODOS" Then
                flagti = False
                If tipo = Trim(row.Item(1).ToString) Then
                    flagti = True
                End If
            End If

            ' The filter is a case-insensitive substring search over columns 0, 1, 2, 3 and 6
            ' only; the loop runs to 17, but every other index is skipped. Example: the filter
            ' "lat" matches a row whose column 3 is "LATERAL".
            If Trim(filtro) <> "" Then
                flagf = False
                For i As Integer = 0 To 17
                    If i = 0 Or i = 1 Or i = 2 Or i = 3 Or i = 6 Then
                        If LCase(Trim(row.Item(i))).Contains(LCase(filtro)) Then
                            flagf = True
                            Exit For
                        End If
                    End If
                Next

            End If

            If flagt = True And flagti = True And flagf = True Then

                ' Each cell is trimmed, then every pair of spaces is removed outright and
                ' line-feeds are dropped, so "TAMPO  SUP" becomes "TAMPOSUP".
                Cod_Peça = Trim(row.Item(0).ToString).Replace("  ", "").Replace(vbLf, "")

                TipoX = Trim(row.Item(1).ToString).Replace("  ", "").Replace(vbLf, "")

                TabelaX = Trim(row.Item(2).ToString).Replace("  ", "").Replace(vbLf, "")

                Peça = Trim(row.Item(3).ToString).Replace("  ", "").Replace(vbLf, "")

                Chapa = Trim(row.Item(6).ToString).Replace("  ", "").Replace(vbLf, "")

                RevestX = Trim(row.Item(13).ToString).Replace("  ", "").Replace(vbLf, "")

                RevestI = Trim(row.Item(14).ToString).Replace("  ", "").Replace(vbLf, "")

                FitaAcima = Trim(row.Item(16).ToString).Replace("  ", "").Replace(vbLf, "")

                FitaAbaixo = Trim(row.Item(18).ToString).Replace("  ", "").Replace(vbLf, "")

                FitaEsq = Trim(row.Item(15).ToString).Replace("  ", "").Replace(vbLf, "")

                FitaDir = Trim(row.Item(17).ToString).Replace("  ", "").Replace(vbLf, "")

                ' Column 22 must hold whole-number text. CInt throws on an empty or non-numeric
                ' cell, which ends the rebuild with the grid only partly filled.
                LinhaJp = CInt(Trim(row.Item(22).ToString))

                ' Grid columns 0 to 3 come from data columns 0 to 3 and column 4 is the tape
                ' preview. Column 5 comes from 6, 6 and 7 from 13 and 14, 8 to 11 from 16, 18, 15
                ' and 17, and 12 from 22. The handlers below read the grid by these positions.
                AddItemDtv(Cod_Peça, TipoX, TabelaX, Peça, Chapa, RevestX, RevestI, FitaAcima, FitaAbaixo, FitaEsq, FitaDir, LinhaJp)

            End If

        Next
        ' The empty-table warning appears only when the filter is empty; a filter that matches
        ' nothing just leaves the grid empty. A filter of "" counts as Nothing here.
        If DtvPecas.Rows.Count <= 0 And filtro = Nothing Then
            lbAviso.Visible = True
            lbAvisoContent.Visible = True
            lbAvisoContent.Text = "ESTA TABELA NÃO TEM MATERIAIS ALOCADOS!"
        Else
            lbAviso.Visible = False
            lbAvisoContent.Visible = False
            lbAvisoContent.Text = "..."
        End If
    End Sub

    ''' <summary>
    ''' The object array must follow the grid's column order. The preview cell is built from the
    ''' four tape values by Globals.GetPreview and sits between the piece name and the chapa value.
    ''' </summary>
    Private Sub AddItemDtv(tabela As String, tipo As String, peca As String, nomepeca As String, chapa As String, revex As String, revin As String, fita1 As String, fita2 As String, fita3 As String, fita4 As String, rota As String)
        Dim prev = Globals.GetPreview(fita1, fita2, fita3, fita4)

        DtvPecas.Rows.Add(New Object() {tabela, tipo, peca, nomepeca, prev, chapa, revex, revin, fita1, fita2, fita3, fita4, rota})


    End Sub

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


    ''' <summary>
    ''' Rebuilds the grid for the new table with the current type and filter, unless a refill is in
    ''' progress.
    ''' </summary>
    Private Sub CbTabelas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTabelas.SelectedIndexChanged
        If flagSelect = True Then
            Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))
            Dim Tipo As String = CbTipos.SelectedItem.ToString

            PreencherLista(Tab, Tipo, TxtFiltro.Text)
        End If
    End Sub

    Private Sub CbTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTipos.SelectedIndexChanged
        If flagSelect = True Then
            Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))
            Dim Tipo As String = CbTipos.SelectedItem.ToString


            PreencherLista(Tab, Tipo, TxtFiltro.Text)
        End If
    End Sub

    ''' <summary>
    ''' Typing only starts Timer1 and the grid is rebuilt on its tick, so keystrokes made before the
    ''' tick lead to a single rebuild. Starting a timer that is already running does not restart its
    ''' interval.
    ''' </summary>
    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        If flagSelect Then
            Timer1.Start()
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the combos' Text rather than SelectedItem, and stops the timer after the rebuild so
    ''' that each burst of typing causes one reload.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim Tab As String = Trim(CbTabelas.Text)
        Dim Tipo As String = CbTipos.Text


        PreencherLista(Tab, Tipo, TxtFiltro.Text)

        Timer1.Stop()

    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click

        ' A row must be current; with an empty grid CurrentRow is Nothing and there is nothing to edit.
        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        ' Grid positions follow the layout set in PreencherLista: 0 is the table, 1 the type, 2
        ' the piece code, 3 the piece name, 5 the board, 6 and 7 the coverings, and 8 to 11 the
        ' tapes.
        Dim linha As Integer = DtvPecas.CurrentRow.Index

        Dim txtP As New Quarovia.EditaMaterial
        ' The connection is assigned through the type, so it is set for the editor class as a
        ' whole and not only for this instance.
        Quarovia.EditaMaterial.conexão = conexão
        txtP.PecaCurrent = New Quarovia.Pecas
        txtP.NomeTabela = Trim(DtvPecas.Item(0, linha).Value)
        txtP.Tipo = Trim(DtvPecas.Item(1, linha).Value)
        txtP.NomePeca1 = Trim(DtvPecas.Item(3, linha).Value)
        txtP.CodigoPeca = Trim(DtvPecas.Item(2, linha).Value)
        txtP.Chapa = Trim(DtvPecas.Item(5, linha).Value)
        ' The board picker offers the boards of the piece's thickness, that of its board.
        txtP.EspMat = CSng(GetValor("Materiais", txtP.Chapa, 12))
        txtP.RevestimentoExt = Trim(DtvPecas.Item(6, linha).Value).Replace("  ", "")
        txtP.RevestimentoInt = Trim(DtvPecas.Item(7, linha).Value).Replace("  ", "")
        txtP.FitaSup = Trim(DtvPecas.Item(8, linha).Value)
        txtP.FitaInf = Trim(DtvPecas.Item(9, linha).Value)
        txtP.FitaEsq = Trim(DtvPecas.Item(10, linha).Value)
        txtP.FitaDir = Trim(DtvPecas.Item(11, linha).Value)

        txtP.txtTipo.Enabled = False

        txtP.txtTabela.Text = CbTabelas.SelectedItem.ToString
        txtP.txtTipo.Text = txtP.Tipo

        ' Collects the piece's hardware rows for this table and type as one packed string; Base
        ' and Altura are passed as 0.
        Dim ferraj = UpdateOutrosPecas(Trim(DtvPecas.Item(2, linha).Value), Trim(DtvPecas.Item(0, linha).Value), Trim(DtvPecas.Item(1, linha).Value), 0, 0)

        With txtP.PecaCurrent
            .Numero = 0
            .Codigo = Trim(DtvPecas.Item(2, linha).Value)
            .Descricao = Trim(DtvPecas.Item(3, linha).Value)
            .Ch = Trim(DtvPecas.Item(5, linha).Value)
            .Rex = Trim(DtvPecas.Item(6, linha).Value).Replace("  ", "")
            .Rin = Trim(DtvPecas.Item(7, linha).Value).Replace("  ", "")
            .F1 = Trim(DtvPecas.Item(8, linha).Value)
            .F2 = Trim(DtvPecas.Item(9, linha).Value)
            .F3 = Trim(DtvPecas.Item(10, linha).Value)
            .F4 = Trim(DtvPecas.Item(11, linha).Value)


            ' An empty string means no hardware, and nothing is added to ListaFerragens.
            If Trim(ferraj) = Nothing Then

            Else

                ' Records are split on "|" and fields on ";", in the order UpdateOutrosPecas
                ' writes them. Example: "H1;Hinge;2.5;4;x;F;32;64;;0;35;12" gives Codigo H1, Valor
                ' 2.5, Quant 4, TipoFix F, Dist1 32, Dist2 64, Dist3 0 because an empty field is
                ' not numeric, Invert 0, Diam 35 and Prof 12. Field 4 is not read.
                Dim elemento = ferraj.Split("|")

                If elemento.Count > 0 Then


                    For x = 0 To elemento.Count - 1

                        ' Blank records, such as one left by a trailing "|", are skipped.
                        If Trim(elemento(x)) = Nothing Then

                        Else

                            Dim element = elemento(x).Split(";")

                            If element.Count > 0 Then

                                Dim ferr As New Quarovia.Ferragens
                                ferr.Codigo = element(0)
                                ferr.Descicao = element(1)
                                ferr.Valor = element(2)
                                ferr.Quant = element(3)
                                ferr.TipoFix = element(5)

                                With ferr
                                    ' Numeric fields fall back to 0 when their text is not
                                    ' numeric. The Count checks accept records of 8 to 12 fields,
                                    ' but fields 0 to 7 must exist or indexing throws.
                                    .Dist1 = If(IsNumeric(element(6)) = True, element(6), 0)
                                    .Dist2 = If(IsNumeric(element(7)) = True, element(7), 0)
                                    .Dist3 = If(element.Count > 8, If(IsNumeric(element(8)) = True, element(8), 0), 0)
                                    .Invert = If(element.Count > 9, If(IsNumeric(element(9)) = True, element(9), 0), 0)
                                    .Diam = If(element.Count > 10, If(IsNumeric(element(10)) = True, element(10), 0), 0)
                                    .Prof = If(element.Count > 11, If(IsNumeric(element(11)) = True, element(11), 0), 0)

                                End With

                                .ListaFerragens.Add(ferr)

                            End If

                        End If

                    Next
                End If
            End If
        End With


        ' Same layout as in btnAdd: one slot per combo entry plus a final empty slot, filled here
        ' from the raw combo items without stripping.
        ReDim txtP.listaTabelas(CbTabelas.Items.Count)
        For x = 0 To (txtP.listaTabelas.GetUpperBound(0) - 1)
            txtP.listaTabelas(x) = CbTabelas.Items(x)
        Next


        ' DialogResult is read after LerPeca returns. The save uses the editor's table name and
        ' Peca but takes the type from the grid row, which matches because the type box is
        ' disabled above.
        txtP.LerPeca(True)

        ' Only an OK result saves the piece and reloads the grid.
        If txtP.DialogResult = Windows.Forms.DialogResult.OK Then
            GravarPeca(txtP.PecaCurrent, txtP.NomeTabela, Trim(DtvPecas.Item(1, linha).Value), txtP.Peca)
            Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))

            Dim Tipo As String = CbTipos.SelectedItem.ToString


            PreencherLista(Tab, Tipo, TxtFiltro.Text)
        End If

    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click

        Dim fdp As New FrmDuplicar


        fdp.lbTabela.Text = Trim(CbTabelas.Text)

        fdp.ShowDialog()

        ' Any result other than Cancel reloads the table list so that a new copy appears. The
        ' refill selects the first table again, and that is the table the grid then shows.
        If fdp.DialogResult <> Windows.Forms.DialogResult.Cancel Then

            PreencherListaTabelas()

            Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))
            Dim Tipo As String = CbTipos.SelectedItem.ToString

            PreencherLista(Tab, Tipo, TxtFiltro.Text)

        End If

    End Sub

    Private Sub btnDelTab_Click(sender As Object, e As EventArgs) Handles btnDelTab.Click
        ' The built-in table is refused before any prompt.
        If CbTabelas.SelectedItem = "domus" Then
            MsgBox("A tabela ""domus"" é padrão do programa! Não pode ser deletada.", vbExclamation)
            Exit Sub

        End If


        If MsgBox("Tem certeza que deseja apagar a tabela selecionada?" & Chr(13) & Chr(10) & "Nome da Tabela: " & CbTabelas.SelectedItem, vbYesNo) = vbYes Then

            Try

                ' Closing first puts the connection in a known state whatever an earlier handler
                ' left; Close on an already closed SqlConnection does nothing.
                conexão.Close()

                conexão.Open()

                Dim cmdstrdel As String = "DELETE FROM dbo.Pecas WHERE NomeTabela=@NomeTabela"
                Dim cmddel As New SqlCommand(cmdstrdel, conexão)
                cmddel.Parameters.AddWithValue("@NomeTabela", Trim(CbTabelas.SelectedItem))
                ' Removes every piece row of the table.
                cmddel.ExecuteNonQuery()

                conexão.Close()

            Catch ex As Exception
                ' Any failure of the piece delete is treated as a table without pieces. Yes jumps
                ' past the hardware delete straight to the file cleanup; No leaves everything as
                ' it was.
                If MsgBox(ex.Message & " --> Essa tabela não possui materiais alocados! Deseja deletar o arquivo do Ajuste de Medidas?", vbYesNo) = vbYes Then

                    GoTo ApagarArquivo

                Else

                    Exit Sub
                End If

            End Try

            ' Removes the table's hardware rows. An error here is shown with its stack trace, and
            ' the file cleanup still runs.
            Try

                conexão.Close()

                conexão.Open()

                Dim cmdstrdel As String = "DELETE FROM dbo.OutrosEscolhidosTabelas WHERE NomeTabela=@NomeTabela"
                Dim cmddel As New SqlCommand(cmdstrdel, conexão)
                cmddel.Parameters.AddWithValue("@NomeTabela", Trim(CbTabelas.SelectedItem))
                cmddel.ExecuteNonQuery()

                conexão.Close()

            Catch ex As Exception
                MsgBox(ex.Message & " --> " & ex.StackTrace)

            End Try

ApagarArquivo:
            ' Rewrites the list file under Globals.dirdomus without the deleted name and without
            ' blank lines, each kept name ending in CRLF. Example: lines A, B, blank and C with B
            ' deleted become "A\r\nC\r\n". The table's own "<name>.txt" there is then deleted if
            ' present.
            If System.IO.File.Exists(Globals.dirdomus & "\listaaju.txt") Then

                Dim sr As New System.IO.StreamReader(Globals.dirdomus & "\listaaju.txt")
                Dim lista As String = sr.ReadToEnd
                sr.Close()

                Dim vListaA() As String = lista.Split(vbNewLine)

                Dim sw As New System.IO.StreamWriter(Globals.dirdomus & "\listaaju.txt")

                For Each linha As String In vListaA
                    Dim Tabela As String = Trim(linha.Replace(vbCrLf, "").Replace(vbLf, ""))

                    If Tabela <> CbTabelas.SelectedItem And Tabela <> Nothing Then

                        sw.Write(Tabela & vbCrLf)

                    End If
                Next
                sw.Close()

                If System.IO.File.Exists(Globals.dirdomus & "\" & CbTabelas.SelectedItem & ".txt") Then
                    My.Computer.FileSystem.DeleteFile(Globals.dirdomus & "\" & CbTabelas.SelectedItem & ".txt")

                End If

            End If

            ' The combo is refilled from diretorio, and the first remaining table is shown.
            PreencherListaTabelas()
            Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))
            Dim Tipo As String = CbTipos.SelectedItem.ToString
            PreencherLista(Tab, Tipo, TxtFiltro.Text)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one piece by its code, type and table, read from grid columns 2, 1 and 0.
    ''' </summary>
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click

        If IsNothing(DtvPecas.CurrentRow) Then Exit Sub
        Dim linha As Integer = DtvPecas.CurrentRow.Index

        Dim nome As String = DtvPecas.Item(2, linha).Value
        Dim ntipo As String = DtvPecas.Item(1, linha).Value
        Dim ntabela As String = DtvPecas.Item(0, linha).Value


        If MsgBox("Tem certeza que deseja apagar a peça?" & Chr(13) & Chr(10) & "Nome da Peça: " & nome, vbYesNo) = vbYes Then

            Try

                conexão.Close()

                conexão.Open()

                ' Only the piece of the table listed is removed.
                Dim cmdstrdel As String = "DELETE FROM dbo.Pecas WHERE Peça=@Peca AND Tipo=@Tipo AND NomeTabela=@NomeTabela"
                Dim cmddel As New SqlCommand(cmdstrdel, conexão)
                cmddel.Parameters.AddWithValue("@Peca", Trim(nome))
                ' If(x, "") turns a Nothing cell into an empty string, so the parameter always
                ' carries a value.
                cmddel.Parameters.AddWithValue("@Tipo", If(ntipo, ""))
                cmddel.Parameters.AddWithValue("@NomeTabela", If(ntabela, ""))
                cmddel.ExecuteNonQuery()


                conexão.Close()


            Catch ex As Exception

            End Try

            ' The grid is rebuilt even when the delete failed, because errors above are swallowed.
            PreencherLista(Trim(CbTabelas.Text), CbTipos.Text, TxtFiltro.Text)
        End If


    End Sub

    ''' <summary>
    ''' Opens the add-piece dialog in add mode with every table name. The grid is rebuilt after it
    ''' closes, whatever its result.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim txtmaterial As New EditaMaterial_old
        txtmaterial.Add = True

        txtmaterial.listaTabelas = Nothing


        ' Slots line up with combo positions, the selected table's too. With A, B and C the
        ' array is {A, B, C, Nothing}; the new piece goes into every table.
        ReDim txtmaterial.listaTabelas(CbTabelas.Items.Count)
        Dim indexa As Integer = 0
        For Each Tabela As String In CbTabelas.Items

            ' Each name is stripped of CRLF and LF before it is handed over.
            Dim Tabelaa = Trim(Tabela.Replace(vbCrLf, "").Replace(vbLf, ""))
            txtmaterial.listaTabelas(indexa) = Tabelaa
            indexa += 1
        Next

        txtmaterial.ShowDialog()

        Dim Tab As String = Trim(CbTabelas.SelectedItem.ToString.Replace(vbCr, "").Replace(vbLf, ""))

        Dim Tipo As String = CbTipos.SelectedItem.ToString


        PreencherLista(Tab, Tipo, TxtFiltro.Text)

    End Sub

    ''' <summary>
    ''' Returns the hardware of one piece in one table and type as a packed string, with records
    ''' joined by "|" and fields by ";". Only the part of the piece code before a ";" counts.
    ''' </summary>
    Private Function UpdateOutrosPecas(peca As String, tabela As String, tipomovel As String, Base As Single, Altura As Single) As String
        Dim stot2 As String = ""

        Dim elemento = peca.Split(";")
        Dim auxpeca As String = Nothing

        If elemento.Count > 1 Then
            auxpeca = Trim(elemento(0)).Replace(vbLf, "")
        Else
            auxpeca = Trim(peca).Replace(vbLf, "")
        End If

        Math.Abs(Base)
        Math.Abs(Altura)

        ' Variant names fold to their base name so that hardware stored under the base piece is
        ' found: "ptbasc_si" becomes "ptbasc" and "topoc" becomes "topo". Other names stay as they
        ' are.
        Select Case auxpeca
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                auxpeca = "topo"

            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                auxpeca = "ptabrir"

            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se"
                auxpeca = "ptbasc"


            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                auxpeca = "ptintinf"

            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                auxpeca = "ptextinf"


            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                auxpeca = "ptintsup"

            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                auxpeca = "ptextsup"


            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                auxpeca = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                auxpeca = "ptexttot"
            Case Else


        End Select

        ' The connection is opened only when closed. It is closed again on both the normal and the
        ' error path, so callers find it closed.
        If conexão.State = ConnectionState.Closed Then conexão.Open()

        ' The whole table is read and filtered here. Column 0 is compared with the table, 4 with
        ' the folded piece name and 2 with the type, each case-insensitively after trimming the
        ' cell.
        Dim strcmd As String = "select * from OutrosEscolhidosTabelas"
        Dim Command As SqlCommand = conexão.CreateCommand()
        Command.CommandText = strcmd
        Dim auxindex As Integer = 0
        Dim auxrota As Single = 0


        Try

            Dim reader As SqlDataReader = Command.ExecuteReader()
            Do While reader.Read()


                If LCase(Trim(reader(0).ToString)) = LCase(tabela) And LCase(Trim(reader(4).ToString)) = LCase(auxpeca) And LCase(Trim(reader(2).ToString)) = LCase(Trim(tipomovel)) Then

                    ' Column 8 passes through a Single and lands in field 3, the quantity the
                    ' editor reads. A null there fails the conversion and ends the read.
                    auxrota = reader(8)

                    ' The separator goes before every record except the first, so the result never
                    ' starts or ends with "|". The fields come from columns 1, 3, 7, 8 and 9 to
                    ' 16, twelve in all.
                    If auxindex > 0 Then
                        stot2 += "|" & Trim(reader(1).ToString) & ";" & Trim(reader(3).ToString) & ";" & Trim(reader(7).ToString) & ";" & auxrota & ";" & Trim(reader(9).ToString) & ";" & Trim(reader(10).ToString) & ";" & Trim(reader(11).ToString) & ";" & Trim(reader(12).ToString) & ";" & Trim(reader(13).ToString) & ";" & Trim(reader(14).ToString) & ";" & Trim(reader(15).ToString) & ";" & Trim(reader(16).ToString)
                    Else
                        stot2 += Trim(reader(1).ToString) & ";" & Trim(reader(3).ToString) & ";" & Trim(reader(7).ToString) & ";" & auxrota & ";" & Trim(reader(9).ToString) & ";" & Trim(reader(10).ToString) & ";" & Trim(reader(11).ToString) & ";" & Trim(reader(12).ToString) & ";" & Trim(reader(13).ToString) & ";" & Trim(reader(14).ToString) & ";" & Trim(reader(15).ToString) & ";" & Trim(reader(16).ToString)
                    End If

                    auxindex += 1

                End If


            Loop
            conexão.Close()

        Catch ex As Exception

            ' On any error the records gathered so far are returned, or an empty string if there
            ' are none.
            conexão.Close()
        End Try
        stot2 = stot2
        Return stot2
    End Function

    ''' <summary>
    ''' Saves what the piece editor returns: the piece's sheet, coverings and tapes in Pecas, and its
    ''' hardware in OutrosEscolhidosTabelas under the piece name that UpdateOutrosPecas reads
    ''' (pecaOutros, the editor's base name of the piece).
    ''' </summary>
    Private Sub GravarPeca(peca As Quarovia.Pecas, tabela As String, tipomovel As String, pecaOutros As String)
        Try
            conexão.Close()
            conexão.Open()

            ' Matches on trimmed stored values, so padding in the Peça, NomeTabela or tipo columns
            ' does not hide the row. The table and type parameters are passed as given.
            Dim sql As String = "UPDATE dbo.Pecas SET Material=@Material, RevestimentoExt=@RevestimentoExt, RevestimentoInt=@RevestimentoInt, " &
                "FitaAcima=@FitaAcima, FitaAbaixo=@FitaAbaixo, FitaEsq=@FitaEsq, FitaDir=@FitaDir " &
                "WHERE LTRIM(RTRIM(Peça))=@Peca AND LTRIM(RTRIM(NomeTabela))=@NomeTabela AND LTRIM(RTRIM(tipo))=@Tipo"
            Dim cmd As New SqlCommand(sql, conexão)
            cmd.Parameters.AddWithValue("@Material", Trim(peca.Ch))
            cmd.Parameters.AddWithValue("@RevestimentoExt", Trim(peca.Rex))
            cmd.Parameters.AddWithValue("@RevestimentoInt", Trim(peca.Rin))
            cmd.Parameters.AddWithValue("@FitaAcima", Trim(peca.F1))
            cmd.Parameters.AddWithValue("@FitaAbaixo", Trim(peca.F2))
            cmd.Parameters.AddWithValue("@FitaEsq", Trim(peca.F3))
            cmd.Parameters.AddWithValue("@FitaDir", Trim(peca.F4))
            ' peca.Codigo, set from grid column 2 before editing, identifies the row.
            cmd.Parameters.AddWithValue("@Peca", Trim(peca.Codigo))
            cmd.Parameters.AddWithValue("@NomeTabela", tabela)
            cmd.Parameters.AddWithValue("@Tipo", tipomovel)
            cmd.ExecuteNonQuery()

            ' The hardware list is replaced by the editor's.
            Dim del As New SqlCommand("DELETE FROM dbo.OutrosEscolhidosTabelas WHERE LTRIM(RTRIM(Peca))=@Peca AND LTRIM(RTRIM(NomeTabela))=@NomeTabela AND LTRIM(RTRIM(TipoMovel))=@TipoMovel", conexão)
            del.Parameters.AddWithValue("@Peca", pecaOutros)
            del.Parameters.AddWithValue("@NomeTabela", tabela)
            del.Parameters.AddWithValue("@TipoMovel", tipomovel)
            del.ExecuteNonQuery()

            ' Inserts one row per hardware item. ValorTotal is Valor times Quant, so 2.5 and 4
            ' store 10; Lado receives Invert, and CodigoMovel is left empty.
            For Each f As Quarovia.Ferragens In peca.ListaFerragens
                Dim ins As New SqlCommand("INSERT INTO dbo.OutrosEscolhidosTabelas (NomeTabela,Codigo,TipoMovel,Descricao,Peca,CodigoMovel,NomePeca,Valor,Quantidade,ValorTotal,TipoFix,Dist1,Dist2,Dist3,Lado,Diam,Prof) " &
                    "VALUES (@NomeTabela,@Codigo,@TipoMovel,@Descricao,@Peca,@CodigoMovel,@NomePeca,@Valor,@Quantidade,@ValorTotal,@TipoFix,@Dist1,@Dist2,@Dist3,@Lado,@Diam,@Prof)", conexão)
                ins.Parameters.AddWithValue("@NomeTabela", tabela)
                ins.Parameters.AddWithValue("@Codigo", Trim(f.Codigo))
                ins.Parameters.AddWithValue("@TipoMovel", tipomovel)
                ins.Parameters.AddWithValue("@Descricao", If(f.Descicao, ""))
                ins.Parameters.AddWithValue("@Peca", pecaOutros)
                ins.Parameters.AddWithValue("@CodigoMovel", "")
                ins.Parameters.AddWithValue("@NomePeca", Trim(peca.Descricao))
                ins.Parameters.AddWithValue("@Valor", f.Valor)
                ins.Parameters.AddWithValue("@Quantidade", f.Quant)
                ins.Parameters.AddWithValue("@ValorTotal", f.Valor * f.Quant)
                ins.Parameters.AddWithValue("@TipoFix", If(f.TipoFix, ""))
                ins.Parameters.AddWithValue("@Dist1", f.Dist1)
                ins.Parameters.AddWithValue("@Dist2", f.Dist2)
                ins.Parameters.AddWithValue("@Dist3", f.Dist3)
                ins.Parameters.AddWithValue("@Lado", f.Invert)
                ins.Parameters.AddWithValue("@Diam", f.Diam)
                ins.Parameters.AddWithValue("@Prof", f.Prof)
                ins.ExecuteNonQuery()
            Next

            conexão.Close()
        Catch ex As Exception
            ' No transaction wraps these commands, so a failure part way keeps whatever ran before
            ' it, for example the delete without all of the inserts.
            conexão.Close()
            MsgBox(ex.Message, vbCritical)
        End Try
    End Sub

End Class
End Namespace
