' Lists the door records of the Portas table in the DtvFrentes grid and lets the user attach a
' plate, edge, crossbar and handle material, plus a handle position, to the selected door. Load
' sets button images and chooses a mode: with TipoAplic = -1 the add, edit, delete and save
' buttons are shown, and otherwise only btnAplicar, which closes the dialog with OK. A one-second
' timer then wires most event handlers and makes the first selection. Selecting a row runs
' DtvFrentesSelecionar, which copies the row into the public fields and paints the four material
' panels from their Tags. Picks and clears change only grid cells until btnSalvar writes them to
' the database.
Imports System.IO
Imports System.Data.SqlClient

Public Class FrmEditor
    ''' <summary>
    ''' Stays False until Timer1_Tick has wired the handlers, so selection changes made while the
    ''' grid is being filled do not run DtvFrentesSelecionar through DtvFrentes_SelectionChange.
    ''' </summary>
    Dim flagEdit As Boolean = False

    Public CoPorta As String = ""
    ''' <summary>
    ''' -1 turns on the maintenance buttons in Load, and 6 turns on the empty-cell fill in
    ''' DtvFrentesSelecionar. Any other value uses the apply layout.
    ''' </summary>
    Public TipoAplic As Integer = 0
    ''' <summary>
    ''' Set by SelectSide from the radio buttons: 0 centre, 1 rdSup, 2 rdInf, 3 rdEsq, 4 rdDir.
    ''' </summary>
    Public posPux As Integer = 0

    ''' <summary>
    ''' Code and type of the selected door, refreshed from grid columns 1 and 3 on every selection.
    ''' </summary>
    Public Porta As String = ""
    Public TipoPorta As Integer = 0

    ''' <summary>
    ''' Trimmed material codes of the selected row (grid columns 6 to 9). When a search pick or a
    ''' clear changes a grid cell, these fields change only at the next DtvFrentesSelecionar, except
    ''' that the plate clear also empties Placa.
    ''' </summary>
    Public Placa As String = ""
    Public Borda As String = ""
    Public Travessa As String = ""
    Public Puxador As String = ""

    'variaveis de atualização, guardam os codigos das placas para os quais será feita a atualização
    Public TipoPorta_Atual As Integer = 0
    Public Placa_Atual As String = ""
    Public Borda_Atual As String = ""
    Public Travessa_Atual As String = ""
    Public Puxador_Atual As String = ""

    Dim Break As Boolean = False
    Dim Loading As Boolean = False

    ' Opção de leitura de materiais
    Private Sub FrmEditor_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' KeyPreview, set in Load, lets the form receive F12 even when a child control has focus.
        If e.KeyCode = Keys.F12 Then
            Dim FormLista = New FrmListaMats
            FormLista.ShowDialog()
        End If
    End Sub

    Private Sub FrmEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        ' Each image is loaded only if its file exists under xres, so a missing file leaves the
        ' designer image in place. Backslashes in the path are turned into forward slashes before
        ' the Bitmap is built.
        If System.IO.File.Exists(xres & "add_file.png") Then
            Dim bmp As New Bitmap(Replace(xres & "add_file.png", "\", "/"))
            btnAdd.Image = bmp
        End If
        If System.IO.File.Exists(xres & "edit.png") Then
            Dim bmp As New Bitmap(Replace(xres & "edit.png", "\", "/"))
            btnEdit.Image = bmp
        End If
        If System.IO.File.Exists(xres & "delete.png") Then
            Dim bmp As New Bitmap(Replace(xres & "delete.png", "\", "/"))
            btnDelete.Image = bmp
        End If
        If System.IO.File.Exists(xres & "edit.png") Then
            Dim bmp As New Bitmap(Replace(xres & "edit.png", "\", "/"))
            btnEdit.Image = bmp
        End If
        If System.IO.File.Exists(xres & "save.png") Then
            Dim bmp As New Bitmap(Replace(xres & "save.png", "\", "/"))
            btnSalvar.Image = bmp
        End If
        If System.IO.File.Exists(xres & "porta.png") Then
            Dim bmp As New Bitmap(Replace(xres & "porta.png", "\", "/"))
            btnAplicar.Image = bmp
        End If

        ' Maintenance mode edits the Portas rows themselves. The other layout shows the material
        ' groups and only lets the user pick a door and apply it.
        If TipoAplic = -1 Then
            btnAdd.Visible = True
            btnEdit.Visible = True
            btnDelete.Visible = True
            btnSalvar.Visible = True
            btnAplicar.Visible = False
        Else
            GrPlaca.Visible = True
            GrBordas.Visible = True
            GrPux.Visible = True
            GrTrav.Visible = True
            btnAdd.Visible = False
            btnEdit.Visible = False
            btnDelete.Visible = False
            btnSalvar.Visible = False
            btnAplicar.Visible = True
        End If

        ' AddListas fills the grid while no selection handler is attached yet. The timer below
        ' attaches the handlers and makes the first selection one second later.
        flagEdit = False
        AddListas()
        Me.Refresh()
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    Private Sub DtvFrentes_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Wired by Timer1_Tick. The same event also reaches DtvFrentes_CellContentClick_1 through
        ' its Handles clause, so a content click runs both SelectSide and this selection.
        DtvFrentesSelecionar()
    End Sub

    Private Sub DtvFrentes_SelectionChange(sender As Object, e As EventArgs)
        ' flagEdit stops selection events raised before the timer tick from reading a half-filled
        ' grid.
        If flagEdit Then DtvFrentesSelecionar()
    End Sub

    Function ThumbnailCallback() As Boolean
        Return False
    End Function

    Sub AddListas(Optional cl As Boolean = False)
        ' The grid is cleared and rebuilt from a fresh SELECT, so every caller (Load, add, delete)
        ' sees the database state. Grid column k holds field k-1 of the row, and column 0 holds
        ' the picture.
        DtvFrentes.Rows.Clear()
        Try
            Dim sqlstm As String
            Dim sqlcmd As SqlCommand
            Dim DA As SqlDataAdapter
            Dim Ds As System.Data.DataSet
            Dim DR As DataRow

            sqlstm = "SELECT * FROM dbo.Portas"
            sqlcmd = New SqlCommand(sqlstm, conexão)
            DA = New SqlDataAdapter(sqlcmd)
            Ds = New System.Data.DataSet
            DA.Fill(Ds, "Portas")

            ' Each row gets the picture at the path in field 4 when that file exists. Otherwise it
            ' gets the built-in especial resource, so a row never shows an empty image cell.
            Dim bmImage As Bitmap = My.Resources.especial
            For Each DR In Ds.Tables("Portas").Rows
                If System.IO.File.Exists(DR(4).ToString) Then
                    bmImage = Bitmap.FromFile(Replace(DR(4).ToString, "\", "/"))
                Else
                    bmImage = My.Resources.especial
                End If

                ' Codes and material fields are trimmed here, so the later code comparisons in
                ' btnAdd_Click and DtvFrentesSelecionar match padded database values.
                DtvFrentes.Rows.Add(bmImage, Trim(DR(0).ToString), DR(1).ToString, DR(2).ToString, DR(3).ToString, Trim(DR(4).ToString),
                                    Trim(DR(5).ToString), Trim(DR(6).ToString), Trim(DR(7).ToString), DR(8).ToString, DR(9).ToString,
                                    DR(10).ToString, DR(11).ToString, DR(12).ToString)
            Next
        Catch ex As Exception
            MsgBox("Erro ao listar itens: " & ex.Message)
        End Try

        ' The loading indicators are hidden after the Try block, so they disappear even when the
        ' query fails and only the error box is shown.
        pcLoading3.Visible = False
        LbCarregando.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the material search for one of the four panels, writes the chosen code into the
    ''' matching grid column, updates the *_Atual field, and then reselects the row so the panels
    ''' and public fields are rebuilt from the grid.
    ''' </summary>
    Private Sub MatSelecionar(ByRef btn As Panel)
        Try
            Dim frmPesq As New FrmPesquisa

            ' The panel name picks the material type filter passed to FrmPesquisa. For the edge
            ' panel the filter depends on TipoPorta: values above 0 use one filter and 0 or less
            ' use another.
            Select Case btn.Name
                Case "btnPlacaPta"
                    ' VB array sizes are upper bounds, so New Integer(2) {} has three slots and
                    ' New Integer(1) {} has two. Slots not set here stay 0.
                    frmPesq.TipoMat = New Integer(2) {}
                    frmPesq.TipoMat(0) = 0
                    frmPesq.TipoMat(1) = 1
                Case "btnBordaPta"
                    If TipoPorta > 0 Then
                        frmPesq.TipoMat = New Integer(1) {}
                        frmPesq.TipoMat(0) = 5
                    Else
                        frmPesq.TipoMat = New Integer(1) {}
                        frmPesq.TipoMat(0) = 3
                    End If
                Case "btnTrav"
                    frmPesq.TipoMat = New Integer(1) {}
                    frmPesq.TipoMat(0) = 6
                Case "btnPux"
                    frmPesq.TipoMat = New Integer(2) {}
                    frmPesq.TipoMat(0) = 8
                    frmPesq.TipoMat(1) = 9
            End Select

            frmPesq.ShowDialog()

            ' Only an OK result changes anything. A cancelled search leaves the grid and panels as
            ' they were.
            If frmPesq.DialogResult = DialogResult.OK Then
                Dim MatOrig = Trim(frmPesq.MatSelect)
                Call SetMat(MatOrig, True)
                Dim Mat As Materiais = ListaMateriais.Find(Function(M) M.Codigo = MatOrig)
                If Not IsNothing(Mat) Then
                    btn.Invalidate()
                    ' The Tag format "code;description;texture" is what DrawMaterial splits to
                    ' paint the panel. A code not found in ListaMateriais leaves the Tag and grid
                    ' untouched.
                    btn.Tag = MatOrig & ";" & Mat.Descricao & ";" & Mat.Textura
                    Select Case btn.Name
                        Case "btnPlacaPta"
                            DtvFrentes.Item(6, DtvFrentes.CurrentRow.Index).Value = MatOrig
                            btnDelPlacaPta.Visible = True
                            'verifica se existe materia 2
                            If Mat.Link2 <> "" Then
                                ' A plate material with a Link2 code also sets the edge: if Link2
                                ' is "B1" and B1 exists in ListaMateriais, grid column 7 becomes
                                ' B1 along with the plate. A Link2 code that is not in the list
                                ' leaves the edge alone.
                                Dim Mat2 As Materiais = ListaMateriais.Find(Function(M) M.Codigo = Mat.Link2)
                                If Not IsNothing(Mat2) Then
                                    DtvFrentes.Item(7, DtvFrentes.CurrentRow.Index).Value = Mat.Link2
                                    btnDelBordaPta.Visible = True
                                    btnBordaPta.Invalidate()
                                    btnBordaPta.Tag = Mat2.Codigo & ";" & Mat2.Descricao & ";" & Mat2.Textura
                                End If
                            End If
                            ' The *_Atual value is read back from the grid cell just written, so
                            ' it matches what DtvFrentesSelecionar will see when TipoAplic is 6.
                            Placa_Atual = DtvFrentes.Item(6, DtvFrentes.CurrentRow.Index).Value
                            Call DtvFrentesSelecionar()
                        Case "btnBordaPta"
                            DtvFrentes.Item(7, DtvFrentes.CurrentRow.Index).Value = MatOrig
                            btnDelBordaPta.Visible = True
                            Borda_Atual = DtvFrentes.Item(7, DtvFrentes.CurrentRow.Index).Value
                            Call DtvFrentesSelecionar()
                        Case "btnTrav"
                            DtvFrentes.Item(8, DtvFrentes.CurrentRow.Index).Value = MatOrig
                            btnDelTravess.Visible = True
                            Travessa_Atual = DtvFrentes.Item(8, DtvFrentes.CurrentRow.Index).Value
                            Call DtvFrentesSelecionar()
                        Case "btnPux"
                            DtvFrentes.Item(9, DtvFrentes.CurrentRow.Index).Value = MatOrig
                            btnDelPux.Visible = True
                            ' The handle position goes into column 10 with the same codes
                            ' btnSalvar and SelectSide use. If no radio is checked, column 10
                            ' keeps its old value.
                            If rdCen.Checked = True Then
                                DtvFrentes.Item(10, DtvFrentes.CurrentRow.Index).Value = 0
                            ElseIf rdSup.Checked = True Then
                                DtvFrentes.Item(10, DtvFrentes.CurrentRow.Index).Value = 1
                            ElseIf rdInf.Checked = True Then
                                DtvFrentes.Item(10, DtvFrentes.CurrentRow.Index).Value = 2
                            ElseIf rdEsq.Checked = True Then
                                DtvFrentes.Item(10, DtvFrentes.CurrentRow.Index).Value = 3
                            ElseIf rdDir.Checked = True Then
                                DtvFrentes.Item(10, DtvFrentes.CurrentRow.Index).Value = 4
                            End If
                            Puxador_Atual = DtvFrentes.Item(9, DtvFrentes.CurrentRow.Index).Value
                            Call DtvFrentesSelecionar()
                    End Select
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Desenha os botões placa, vidro, puxador e travessa
    ''' </summary>
    ''' <param name="btn"></param>
    Private Sub DrawMaterial(ByRef btn As Panel)
        Try
            ' A panel with a Tag shows its texture and description. A panel without one shows "Sem
            ' Material" and hides its delete button. The panel is drawn straight through
            ' CreateGraphics, so it runs both from the Paint handlers and from direct calls after
            ' a Tag change.
            If Not IsNothing(btn.Tag) Then
                ' Tag pieces are used by position: 1 is the description and 2 is the texture path.
                ' Any failure here is caught below and shown in a message box.
                Dim ArrinfoC = btn.Tag.ToString.Split(";")
                If ArrinfoC.Count > 1 Then
                    Dim fontText = New Font("Arial", 10)
                    Dim txtImg = ArrinfoC(2) 'Foto da textura
                    Dim txtDesc = ArrinfoC(1) 'descrição
                    ' Layout for a panel 200 wide and 50 high: the square image is 40 by 40 at
                    ' (5,5), and the text box starts at x = 60, is 140 wide and 40 high, with the
                    ' text centred vertically.
                    Dim rect = New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                    Dim bmImage As Bitmap = My.Resources.especial
                    If System.IO.File.Exists(txtImg) Then
                        bmImage = Bitmap.FromFile(Replace(txtImg, "\", "/"))
                    End If
                    btn.CreateGraphics.DrawImage(bmImage, rect)

                    rect = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                    Dim sf = New StringFormat()
                    sf.LineAlignment = StringAlignment.Center
                    btn.CreateGraphics.DrawString(txtDesc, fontText, Brushes.Black, rect, sf)

                    ' The delete button next to the panel is shown whenever the panel has a
                    ' material, so the clear buttons follow the Tag.
                    Select Case btn.Name
                        Case "btnPlacaPta"
                            btnDelPlacaPta.Visible = True
                        Case "btnBordaPta"
                            btnDelBordaPta.Visible = True
                        Case "btnTrav"
                            btnDelTravess.Visible = True
                        Case "btnPux"
                            btnDelPux.Visible = True
                    End Select
                End If
            Else
                Dim fontText = New Font("Arial", 10)
                Dim txtImg = "" 'Foto da textura
                Dim txtDesc = "Sem Material" 'descrição
                Dim rect = New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                Dim bmImage As Bitmap = My.Resources.especial
                ' File.Exists returns False for an empty path, so this branch always draws the
                ' built-in especial image.
                If System.IO.File.Exists(txtImg) Then
                    bmImage = Bitmap.FromFile(Replace(txtImg, "\", "/"))
                End If
                btn.CreateGraphics.DrawImage(bmImage, rect)

                rect = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                Dim sf = New StringFormat()
                sf.LineAlignment = StringAlignment.Center
                btn.CreateGraphics.DrawString(txtDesc, fontText, Brushes.Black, rect, sf)

                Select Case btn.Name
                    Case "btnPlacaPta"
                        btnDelPlacaPta.Visible = False
                    Case "btnBordaPta"
                        btnDelBordaPta.Visible = False
                    Case "btnTrav"
                        btnDelTravess.Visible = False
                    Case "btnPux"
                        btnDelPux.Visible = False
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Central refresh for the current row: it fills the public fields, the door label and picture,
    ''' the four material panels and the handle radios. MatSelecionar, the timer and the grid events
    ''' all call it.
    ''' </summary>
    Private Sub DtvFrentesSelecionar()
        Try

            ' With no current row, for example on an empty grid, nothing is changed.
            If Not IsNothing(DtvFrentes.CurrentRow) Then

                Dim i As Integer = DtvFrentes.CurrentRow.Index

                ' For one picked front (TipoAplic 6) the row's empty material cells take the
                ' front's current materials, or those last picked here (the *_Atual fields).
                If TipoAplic = 6 Then
                    If Trim(DtvFrentes.Item(6, i).Value) = "" Then DtvFrentes.Item(6, i).Value = Placa_Atual
                    If Trim(DtvFrentes.Item(7, i).Value) = "" Then DtvFrentes.Item(7, i).Value = Borda_Atual
                    If Trim(DtvFrentes.Item(8, i).Value) = "" Then DtvFrentes.Item(8, i).Value = Travessa_Atual
                    If Trim(DtvFrentes.Item(9, i).Value) = "" Then DtvFrentes.Item(9, i).Value = Puxador_Atual
                End If

                ' Line feeds are stripped as well as spaces, so a code stored with a trailing line
                ' break still matches ListaMateriais.
                Placa = Trim(DtvFrentes.Item(6, i).Value).Replace(vbLf, "")
                Borda = Trim(DtvFrentes.Item(7, i).Value).Replace(vbLf, "")
                Travessa = Trim(DtvFrentes.Item(8, i).Value).Replace(vbLf, "")
                Puxador = Trim(DtvFrentes.Item(9, i).Value).Replace(vbLf, "")

                Porta = Trim(DtvFrentes.Item(1, i).Value).Replace(vbLf, "")
                ' The type cell holds text from the database and is converted to Integer
                ' implicitly. A non-numeric value throws, and the Catch below reports it.
                TipoPorta = DtvFrentes.Item(3, i).Value
                lbPorta.Text = Trim(DtvFrentes.Item(2, i).Value)

                ' SetMat runs for all four codes, and only the handle code gets True as its second
                ' argument.
                Call SetMat(Placa, False)
                Call SetMat(Borda, False)
                Call SetMat(Travessa, False)
                Call SetMat(Puxador, True)

                Dim sqlstm As String
                Dim sqlcmd As SqlCommand
                Dim DA As SqlDataAdapter
                Dim Ds As System.Data.DataSet
                Dim DR As DataRow


                ' The table is queried again to find the selected door's row, which gives the
                ' label its untrimmed-source description and PicImg its picture.
                sqlstm = "SELECT * FROM dbo.Portas"
                sqlcmd = New SqlCommand(sqlstm, conexão)
                DA = New SqlDataAdapter(sqlcmd)
                Ds = New System.Data.DataSet
                DA.Fill(Ds, "Portas")

                For Each DR In Ds.Tables("Portas").Rows
                    If LTrim(RTrim(DR(0).ToString)) = LTrim(RTrim(Porta)) Then
                        lbPorta.Text = LTrim(RTrim(DR(1).ToString))
                        ' File.Exists returning False equals 0, so a missing picture leaves PicImg
                        ' showing the previous door's image.
                        If File.Exists(LTrim(RTrim(DR(4).ToString))) = 0 Then Exit For

                        PicImg.Image = Image.FromFile(Replace(LTrim(RTrim(DR(4).ToString)), "\", "/"))
                        Exit For
                    End If
                Next

                btnPlacaPta.Invalidate()

                ' In VB a String compared with Nothing treats Nothing as "", so an empty code
                ' takes the "Sem Material" path.
                Dim Pcod = Trim(Placa)
                ' Each of the four panels follows the same pattern: a code found in ListaMateriais
                ' gets a Tag and its delete button, and an empty or unknown code gets Nothing and
                ' a hidden delete button.
                If Pcod <> Nothing Then
                    Dim Mat As Materiais = ListaMateriais.Find(Function(M) M.Codigo = Pcod)
                    If Not IsNothing(Mat) Then
                        btnPlacaPta.Tag = Mat.Codigo & ";" & Mat.Descricao & ";" & Mat.Textura
                        DrawMaterial(btnPlacaPta)
                        btnDelPlacaPta.Visible = True
                    Else
                        btnPlacaPta.Tag = Nothing
                        DrawMaterial(btnPlacaPta)
                        btnDelPlacaPta.Visible = False
                    End If
                Else
                    btnPlacaPta.Tag = Nothing
                    DrawMaterial(btnPlacaPta)
                    btnDelPlacaPta.Visible = False
                End If

                btnBordaPta.Invalidate()
                Pcod = Trim(Borda)
                If Pcod <> Nothing Then
                    Dim Mat As Materiais = ListaMateriais.Find(Function(M) M.Codigo = Pcod)
                    If Not IsNothing(Mat) Then
                        btnBordaPta.Tag = Mat.Codigo & ";" & Mat.Descricao & ";" & Mat.Textura
                        DrawMaterial(btnBordaPta)
                        btnDelBordaPta.Visible = True
                    Else
                        btnBordaPta.Tag = Nothing
                        DrawMaterial(btnBordaPta)
                        btnDelBordaPta.Visible = False
                    End If
                Else
                    btnBordaPta.Tag = Nothing
                    DrawMaterial(btnBordaPta)
                    btnDelBordaPta.Visible = False
                End If

                btnTrav.Invalidate()
                Pcod = Trim(Travessa)
                If Pcod <> Nothing Then
                    Dim Mat As Materiais = ListaMateriais.Find(Function(M) M.Codigo = Pcod)
                    If Not IsNothing(Mat) Then
                        btnTrav.Tag = Mat.Codigo & ";" & Mat.Descricao & ";" & Mat.Textura
                        DrawMaterial(btnTrav)
                        btnDelTravess.Visible = True
                    Else
                        btnTrav.Tag = Nothing
                        DrawMaterial(btnTrav)
                        btnDelTravess.Visible = False
                    End If
                Else
                    btnTrav.Tag = Nothing
                    DrawMaterial(btnTrav)
                    btnDelTravess.Visible = False
                End If

                btnPux.Invalidate()
                Pcod = Trim(Puxador)
                If Pcod <> Nothing Then
                    Dim Mat As Materiais = ListaMateriais.Find(Function(M) M.Codigo = Pcod)
                    If Not IsNothing(Mat) Then
                        btnPux.Tag = Mat.Codigo & ";" & Mat.Descricao & ";" & Mat.Textura
                        DrawMaterial(btnPux)
                        btnDelPux.Visible = True
                    Else
                        btnPux.Tag = Nothing
                        DrawMaterial(btnPux)
                        btnDelPux.Visible = False
                    End If
                Else
                    btnPux.Tag = Nothing
                    DrawMaterial(btnPux)
                    btnDelPux.Visible = False
                End If

                ' Column 10 uses 0 centre, 1 rdSup, 2 rdInf, 3 rdEsq, 4 rdDir. Any other text
                ' leaves the radios as they were, and the Else branch selects centre.
                If DtvFrentes.Item(10, i).Value <> Nothing Then
                    Dim PosP = Trim(DtvFrentes.Item(10, i).Value)
                    If PosP = "0" Then
                        rdCen.Checked = True
                    ElseIf PosP = "1" Then
                        rdSup.Checked = True
                    ElseIf PosP = "2" Then
                        rdInf.Checked = True
                    ElseIf PosP = "3" Then
                        rdEsq.Checked = True
                    ElseIf PosP = "4" Then
                        rdDir.Checked = True
                    End If
                Else
                    rdCen.Checked = True
                End If

            End If
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new door from FrmAdd with empty material columns, then reloads the grid and moves
    ''' the selection to the new code.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As System.EventArgs)
        Dim FormAdd As New FrmAdd

        FormAdd.ShowDialog()

        If FormAdd.DialogResult = DialogResult.OK Then
            Dim cod = FormAdd.txtCodigo.Text
            Dim descr = FormAdd.txtDescr.Text
            ' 0 when RdComum is checked, 1 when RdVidro is checked, and 2 in every other case.
            Dim tipo = If(FormAdd.RdComum.Checked = True, 0, If(FormAdd.RdVidro.Checked = True, 1, 2))
            Dim img = FormAdd.txtImg.Text
            Dim dwg = FormAdd.txtDwg.Text
            ' A non-numeric price becomes 0. The comma-to-dot swap below turns "12,5" into "12.5"
            ' for the database.
            Dim valor As String = If(IsNumeric(FormAdd.txtValor.Text), FormAdd.txtValor.Text, 0)

            Try
                ' Closing before opening puts the shared connection into a known open state,
                ' whatever state it was left in.
                conexão.Close()
                conexão.Open()
                Dim FormatSQL = "INSERT INTO Portas ([Codigo],[Descricao],[Tipo],[Valor],[img],[chapa],[borda],[trav],[pux],[pos],[qtrav],[postrav],[dwg]) VALUES (" &
                "@cod,@descr,@tipo,@valor,@img,'','','','','','','',@dwg)"
                Dim objcmd As New SqlCommand(FormatSQL, conexão)
                objcmd.Parameters.AddWithValue("@cod", cod)
                objcmd.Parameters.AddWithValue("@descr", descr)
                objcmd.Parameters.AddWithValue("@tipo", CStr(tipo))
                objcmd.Parameters.AddWithValue("@valor", valor.Replace(",", "."))
                objcmd.Parameters.AddWithValue("@img", img)
                objcmd.Parameters.AddWithValue("@dwg", dwg)
                objcmd.ExecuteNonQuery()
                ' The reload fires the grid's selection events. Once the handlers are attached,
                ' this also runs DtvFrentesSelecionar for whatever row becomes current.
                AddListas()

                ' Trimmed cell codes are compared with the typed code. If several rows match, the
                ' last one becomes the current cell.
                For Each procLine As DataGridViewRow In DtvFrentes.Rows
                    If LTrim(RTrim(procLine.Cells(1).Value)) = cod Then
                        DtvFrentes.CurrentCell = procLine.Cells(1)
                    End If
                Next
            Catch ex As Exception
                conexão.Close()
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills FrmAdd from the current row's columns 1 to 5 and 13, saves the changes by code, and
    ''' patches the grid row in place instead of reloading it.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As System.EventArgs)
        Dim FormAdd As New FrmAdd
        FormAdd.txtCodigo.Text = DtvFrentes.Item(1, DtvFrentes.CurrentRow.Index).Value
        ' The code is the key in the UPDATE's WHERE clause, so it is locked to keep the command
        ' aimed at this row.
        FormAdd.txtCodigo.ReadOnly = True
        FormAdd.txtDescr.Text = DtvFrentes.Item(2, DtvFrentes.CurrentRow.Index).Value
        FormAdd.tipo = DtvFrentes.Item(3, DtvFrentes.CurrentRow.Index).Value
        FormAdd.txtImg.Text = DtvFrentes.Item(5, DtvFrentes.CurrentRow.Index).Value
        FormAdd.txtDwg.Text = DtvFrentes.Item(13, DtvFrentes.CurrentRow.Index).Value
        FormAdd.txtValor.Text = DtvFrentes.Item(4, DtvFrentes.CurrentRow.Index).Value
        FormAdd.ShowDialog()

        If FormAdd.DialogResult = DialogResult.OK Then
            Dim cod = FormAdd.txtCodigo.Text
            Dim descr = FormAdd.txtDescr.Text
            Dim tipo = FormAdd.tipo
            Dim img = FormAdd.txtImg.Text
            Dim dwg = FormAdd.txtDwg.Text
            ' The price is normalised the same way as in btnAdd_Click. Column 4 itself is not
            ' refreshed below, so the grid shows the old price until the next reload.
            Dim valor As String = If(IsNumeric(FormAdd.txtValor.Text), FormAdd.txtValor.Text, 0)
            Try
                conexão.Close()
                conexão.Open()
                Dim Formatsql = "UPDATE Portas" _
                & " SET [Descricao]=@descr,[Tipo]=@tipo,[img]=@img,[Dwg]=@dwg,[Valor]=@valor WHERE Codigo = @cod"
                Dim objcmd As New SqlCommand(Formatsql, conexão)
                objcmd.Parameters.AddWithValue("@descr", descr)
                objcmd.Parameters.AddWithValue("@tipo", CStr(tipo))
                objcmd.Parameters.AddWithValue("@img", img)
                objcmd.Parameters.AddWithValue("@dwg", dwg)
                objcmd.Parameters.AddWithValue("@valor", valor.Replace(",", "."))
                objcmd.Parameters.AddWithValue("@cod", cod)
                objcmd.ExecuteNonQuery()
                conexão.Close()

                ' Only the edited text cells are patched. The picture cell changes only when the
                ' new image path exists on disk.
                DtvFrentes.Item(2, DtvFrentes.CurrentRow.Index).Value = descr
                DtvFrentes.Item(3, DtvFrentes.CurrentRow.Index).Value = tipo
                DtvFrentes.Item(5, DtvFrentes.CurrentRow.Index).Value = img
                DtvFrentes.Item(13, DtvFrentes.CurrentRow.Index).Value = dwg
                If File.Exists(img) <> 0 Then
                    DtvFrentes.Item(0, DtvFrentes.CurrentRow.Index).Value = Bitmap.FromFile(Replace(img, "\", "/"))
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
                conexão.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current door by code after a Yes answer, then rebuilds the grid.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As System.EventArgs)
        If IsNothing(DtvFrentes.CurrentRow) Then Exit Sub
        Dim i = DtvFrentes.CurrentRow.Index
        Dim cod As String = DtvFrentes.Item(1, i).Value

        If MsgBox("Tem certeza que deseja excluir este registro = '" & cod & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                conexão.Close()
                conexão.Open()
                Dim FormatSQL = "DELETE FROM Portas WHERE [Codigo]=@cod"
                Dim objcmd As New SqlCommand(FormatSQL, conexão)
                ' If(cod, "") sends an empty code instead of Nothing when the cell holds no value.
                objcmd.Parameters.AddWithValue("@cod", If(cod, ""))
                objcmd.ExecuteNonQuery()
                conexão.Close()
                AddListas()
            Catch ex As Exception
                MsgBox(ex.Message)
                conexão.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only a plate is required, because Placa is tested as non-empty. Setting DialogResult closes
    ''' the form when it was opened with ShowDialog, and the public fields keep the selected door's
    ''' values.
    ''' </summary>
    Private Sub btnAplicar_Click(sender As Object, e As System.EventArgs)
        If Placa <> Nothing Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Material 'Chapa' não selecionado! Selecione um tipo de chapa para prosseguir.")
            Exit Sub
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the current row's material cells, the handle position from the radios, and the stored
    ''' qtrav and postrav values back to its Portas record.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim cod As String = DtvFrentes.Item(1, DtvFrentes.CurrentRow.Index).Value
            Dim placaSel As String = DtvFrentes.Item(6, DtvFrentes.CurrentRow.Index).Value
            Dim bordaSel As String = DtvFrentes.Item(7, DtvFrentes.CurrentRow.Index).Value
            Dim trav As String = DtvFrentes.Item(8, DtvFrentes.CurrentRow.Index).Value
            Dim pux As String = DtvFrentes.Item(9, DtvFrentes.CurrentRow.Index).Value

            Dim tipopux As Integer = 0
            ' qtrav and postrav are not edited on this form: the stored values are written back.
            Dim qtrav As String = DtvFrentes.Item(11, DtvFrentes.CurrentRow.Index).Value
            Dim postra As String = DtvFrentes.Item(12, DtvFrentes.CurrentRow.Index).Value

            ' Position codes match those read in DtvFrentesSelecionar, so a value saved here
            ' reloads as the same radio. With no radio checked, 0 is written.
            If rdCen.Checked Then
                tipopux = 0
            ElseIf rdSup.Checked Then
                tipopux = 1
            ElseIf rdInf.Checked Then
                tipopux = 2
            ElseIf rdEsq.Checked Then
                tipopux = 3
            ElseIf rdDir.Checked Then
                tipopux = 4
            End If

            ' The connection is forced open, used, and closed on both the success and error paths.
            conexão.Close()
            conexão.Open()
            Dim Formatsql = "UPDATE Portas" _
                & " SET [chapa]=@chapa,[borda]=@borda,[trav]=@trav,[pux]=@pux,[pos]=@pos,[qtrav]=@qtrav,[postrav]=@postrav WHERE Codigo = @cod"
            Dim objcmd As New SqlCommand(Formatsql, conexão)
            objcmd.Parameters.AddWithValue("@chapa", If(placaSel, ""))
            objcmd.Parameters.AddWithValue("@borda", If(bordaSel, ""))
            objcmd.Parameters.AddWithValue("@trav", If(trav, ""))
            objcmd.Parameters.AddWithValue("@pux", If(pux, ""))
            objcmd.Parameters.AddWithValue("@pos", CStr(tipopux))
            objcmd.Parameters.AddWithValue("@qtrav", If(qtrav, ""))
            objcmd.Parameters.AddWithValue("@postrav", If(postra, ""))
            objcmd.Parameters.AddWithValue("@cod", If(cod, ""))
            objcmd.ExecuteNonQuery()

            conexão.Close()
            MsgBox("Dados gravados!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
            conexão.Close()
        End Try
    End Sub
#Region "Algumas validações"

    ''' <summary>
    ''' Each Paint handler repaints its panel from its current Tag, so Invalidate on a panel redraws
    ''' the latest material.
    ''' </summary>
    Private Sub btnPlacaPta_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        DrawMaterial(btnPlacaPta)
    End Sub

    Private Sub btnBordaPta_Paint(sender As Object, e As PaintEventArgs)
        DrawMaterial(btnBordaPta)
    End Sub

    Private Sub btnTrav_Paint(sender As Object, e As PaintEventArgs)
        DrawMaterial(btnTrav)
    End Sub

    Private Sub btnPux_Paint(sender As Object, e As PaintEventArgs)
        DrawMaterial(btnPux)
    End Sub


#End Region

#Region "Ações de Click"

    ''' <summary>
    ''' The clicked panel decides which material column MatSelecionar fills.
    ''' </summary>
    Private Sub btnPlacaPta_Click(sender As Object, e As EventArgs)
        MatSelecionar(btnPlacaPta)
    End Sub

    Private Sub btnBordaPta_Click(sender As Object, e As EventArgs)
        MatSelecionar(btnBordaPta)
    End Sub

    Private Sub btnTrav_Click(sender As Object, e As EventArgs)
        MatSelecionar(btnTrav)
    End Sub

    Private Sub btnPux_Click(sender As Object, e As EventArgs)
        MatSelecionar(btnPux)
    End Sub

    ''' <summary>
    ''' Clearing asks for confirmation, then empties the grid cell and the panel.
    ''' </summary>
    Private Sub btnDelPlacaPta_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Integer = DtvFrentes.CurrentRow.Index
            ' Only the grid cell and Placa are cleared. The database keeps the old code until
            ' Salvar is pressed.
            DtvFrentes.Item(6, i).Value = ""
            Placa = ""
            btnPlacaPta.Tag = Nothing
            DrawMaterial(btnPlacaPta)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The edge, crossbar and handle clears change only the grid cell and panel, and leave Borda,
    ''' Travessa and Puxador as they are until the next selection. Nothing is written until Salvar.
    ''' </summary>
    Private Sub btnDelBordaPta_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes.Item(7, i).Value = ""
            btnBordaPta.Tag = Nothing
            DrawMaterial(btnBordaPta)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnDelTravess_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes.Item(8, i).Value = ""
            btnTrav.Tag = Nothing
            DrawMaterial(btnTrav)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnDelPux_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes.Item(9, i).Value = ""
            btnPux.Tag = Nothing
            DrawMaterial(btnPux)
        Else
            Exit Sub
        End If
    End Sub

#End Region

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping first makes this a one-shot run: the handlers are added only once, so each
        ' event fires its handler a single time.
        Timer1.Stop()

        ' The designer handlers are added here instead of through Handles, so they stay inactive
        ' while Load fills the grid.
        AddHandler DtvFrentes.CellContentClick, AddressOf DtvFrentes_CellContentClick
        AddHandler DtvFrentes.SelectionChanged, AddressOf DtvFrentes_SelectionChange
        AddHandler btnAdd.Click, AddressOf btnAdd_Click
        AddHandler btnEdit.Click, AddressOf btnEdit_Click
        AddHandler btnDelete.Click, AddressOf btnDelete_Click
        AddHandler btnSalvar.Click, AddressOf btnSalvar_Click
        AddHandler btnAplicar.Click, AddressOf btnAplicar_Click
        AddHandler btnCancelar.Click, AddressOf btnCancelar_Click
        AddHandler btnPlacaPta.Click, AddressOf btnPlacaPta_Click
        AddHandler btnBordaPta.Click, AddressOf btnBordaPta_Click
        AddHandler btnTrav.Click, AddressOf btnTrav_Click
        AddHandler btnPux.Click, AddressOf btnPux_Click
        AddHandler btnPlacaPta.Paint, AddressOf btnPlacaPta_Paint
        AddHandler btnBordaPta.Paint, AddressOf btnBordaPta_Paint
        AddHandler btnTrav.Paint, AddressOf btnTrav_Paint
        AddHandler btnPux.Paint, AddressOf btnPux_Paint
        AddHandler btnDelPlacaPta.Click, AddressOf btnDelPlacaPta_Click
        AddHandler btnDelBordaPta.Click, AddressOf btnDelBordaPta_Click
        AddHandler btnDelTravess.Click, AddressOf btnDelTravess_Click
        AddHandler btnDelPux.Click, AddressOf btnDelPux_Click

        ' Setting the flag before the first selection lets later SelectionChanged events refresh
        ' the panels.
        flagEdit = True
        DtvFrentesSelecionar()
    End Sub

    ''' <summary>
    ''' Copies the checked radio into posPux. Each If is separate, but only one radio in the group
    ''' can be checked, so one value results.
    ''' </summary>
    Public Sub SelectSide()
        If rdSup.Checked = True Then
            posPux = 1
        End If
        If rdInf.Checked = True Then
            posPux = 2
        End If
        If rdDir.Checked = True Then
            posPux = 4
        End If
        If rdCen.Checked = True Then
            posPux = 0
        End If
        If rdEsq.Checked = True Then
            posPux = 3
        End If
    End Sub

    ''' <summary>
    ''' Runs alongside DtvFrentes_CellContentClick, added by the timer, so a content click refreshes
    ''' posPux from the radios.
    ''' </summary>
    Private Sub DtvFrentes_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DtvFrentes.CellContentClick
        Call SelectSide()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the radio that loses the check and on the one that gains it.
    ''' SelectSide reads the current state, so both calls give the same posPux.
    ''' </summary>
    Private Sub rdSup_CheckedChanged(sender As Object, e As EventArgs) Handles rdSup.CheckedChanged
        Call SelectSide()
    End Sub

    Private Sub rdDir_CheckedChanged(sender As Object, e As EventArgs) Handles rdDir.CheckedChanged
        Call SelectSide()
    End Sub

    Private Sub rdInf_CheckedChanged(sender As Object, e As EventArgs) Handles rdInf.CheckedChanged
        Call SelectSide()
    End Sub

    Private Sub rdCen_CheckedChanged(sender As Object, e As EventArgs) Handles rdCen.CheckedChanged
        Call SelectSide()
    End Sub

    Private Sub rdEsq_CheckedChanged(sender As Object, e As EventArgs) Handles rdEsq.CheckedChanged
        Call SelectSide()
    End Sub

End Class
