' Lets the user pick a door front from the dbo.Portas table and assign its Placa, Borda, Travessa
' and Puxador materials plus a handle position, then either save those choices back to the table
' or hand them to the caller through public fields. AddListas fills the DtvFrentes grid on load,
' and a one-second timer then attaches the event handlers, preselects the row whose code appears
' in Layer and seeds it with the incoming Placa, Borda and Puxador. DtvFrentesSelecionar is the
' central refresh: it copies the current row into the public fields and redraws the four material
' panels through DrawMaterial, whose Tag strings hold "code;description;texture". MatSelecionar
' and the delete-material buttons change grid cells first and then rely on that refresh. All
' database work goes through the shared conexão connection.
Imports System.Data.SqlClient
Namespace Orcamento.Quarovia
Public Class FrmEditor
    ''' <summary>
    ''' Stays False until Timer1_Tick has attached the handlers; while it is False, SelectionChanged
    ''' does not refresh the material panels.
    ''' </summary>
    Dim flagEdit As Boolean = False
    Dim Break As Boolean = False
    Dim Loading As Boolean = False
    Public CoPorta As String = Nothing
    Public TipoAplic As Integer = 0
    ''' <summary>
    ''' Handle position code from 0 to 4, following rdCen, rdSup, rdInf, rdEsq and rdDir in that
    ''' order, written by btnAplicar_Click for the caller to read after the dialog closes.
    ''' </summary>
    Public posPux As Integer = 0
    ''' <summary>
    ''' Searched with Contains in Timer1_Tick, so it needs a value before the first tick; the first
    ''' grid row whose code occurs inside it is preselected.
    ''' </summary>
    Public Layer As String
    ''' <summary>
    ''' Code of the current row, taken from grid column 1 by DtvFrentesSelecionar.
    ''' </summary>
    Public Porta As String
    ''' <summary>
    ''' Read from grid column 3; when it is above zero, MatSelecionar offers two material types for
    ''' the Borda panel instead of one.
    ''' </summary>
    Public TipoPorta As Integer = 0
    ''' <summary>
    ''' The caller may set Placa, Borda and Puxador before showing the form, and Timer1_Tick copies
    ''' them into the matched row; after that, DtvFrentesSelecionar overwrites all four material
    ''' fields from the current row.
    ''' </summary>
    Public Placa As String
    Public Borda As String
    Public Travessa As String
    Public Puxador As String
    Public EspMat As Single = 0
    ''' <summary>
    ''' Each button icon is loaded from the xres folder only if the file exists; otherwise the
    ''' designer image stays. No handlers are attached here; the timer started at the end does that
    ''' once the grid is filled.
    ''' </summary>
    Private Sub FrmEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If System.IO.File.Exists($"{xres}add_file.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}add_file.png")
            btnAdd.Image = bit
        End If
        If System.IO.File.Exists($"{xres}edit.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}edit.png")
            btnEdit.Image = bit
        End If
        If System.IO.File.Exists($"{xres}delete.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}delete.png")
            btnDelete.Image = bit
        End If
        If System.IO.File.Exists($"{xres}edit.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}edit.png")
            btnEdit.Image = bit
        End If
        If System.IO.File.Exists($"{xres}save.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}save.png")
            btnSalvar.Image = bit
        End If
        If System.IO.File.Exists($"{xres}porta.png") Then
            Dim bit As Bitmap = New Bitmap($"{xres}porta.png")
            btnAplicar.Image = bit
        End If
        flagEdit = False
        AddListas(False)
        Me.Refresh()
        ' The first Tick stops the timer, so it fires only once.
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Refreshes the panels on any cell-content click, whatever the value of flagEdit.
    ''' </summary>
    Private Sub DtvFrentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        DtvFrentesSelecionar()
    End Sub
    ''' <summary>
    ''' Refreshes only after Timer1_Tick has set flagEdit, so selection changes made while loading
    ''' are ignored.
    ''' </summary>
    Private Sub DtvFrentes_SelectionChange(sender As Object, e As EventArgs)
        If flagEdit Then
            DtvFrentesSelecionar()
        End If
    End Sub
    Function ThumbnailCallback() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the grid from dbo.Portas. Grid column 0 holds a thumbnail and each table column n
    ''' lands in grid column n+1, so table column 4, the image path, ends up in grid column 5, and
    ''' table column 5 lands in grid column 6, the Placa code that btnSalvar_Click writes back as
    ''' [chapa]. Errors are shown in a message box, and the loading indicators are hidden in every
    ''' case.
    ''' </summary>
    Sub AddListas(Optional cl As Boolean = False)
        DtvFrentes.Rows.Clear()
        Try
            Dim itens As String = "SELECT * FROM dbo.Portas"
            Dim myCommand As New SqlCommand(itens, conexão)
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(myCommand)
            Dim Dados As DataSet = New DataSet
            adapter.Fill(Dados, "Portas")
            For Each row As DataRow In Dados.Tables("Portas").Rows
                ' The thumbnail is loaded from the path in table column 4 when that file exists;
                ' otherwise the especial resource is shown.
                If IO.File.Exists(row.Item(4).ToString) Then
                    Dim Thu As Bitmap = Image.FromFile(row.Item(4).ToString)
                    ' Only the code from table column 0 is trimmed here; DtvFrentesSelecionar
                    ' trims again when it compares codes.
                    DtvFrentes.Rows.Add(Thu, Trim(row.Item(0).ToString), row.Item(1).ToString, row.Item(2).ToString, row.Item(3).ToString, row.Item(4).ToString, row.Item(5).ToString, row.Item(6).ToString, row.Item(7).ToString, row.Item(8).ToString, row.Item(9).ToString, row.Item(10).ToString, row.Item(11).ToString, row.Item(12).ToString)
                Else
                    DtvFrentes.Rows.Add(My.Resources.especial, Trim(row.Item(0).ToString), row.Item(1).ToString, row.Item(2).ToString, row.Item(3).ToString, row.Item(4).ToString, row.Item(5).ToString, row.Item(6).ToString, row.Item(7).ToString, row.Item(8).ToString, row.Item(9).ToString, row.Item(10).ToString, row.Item(11).ToString, row.Item(12).ToString)
                End If
            Next
        Catch ex As Exception
            MsgBox("Erro ao listar itens: " & ex.Message)
        End Try
        pcLoading3.Visible = False
        LbCarregando.Visible = False
    End Sub
    ''' <summary>
    ''' Opens FrmPesquisa limited to the material type codes placed in TipoMat for the clicked
    ''' panel, then writes the chosen code into that panel's grid column: 6 for Placa, 7 for Borda,
    ''' 8 for Travessa and 9 for Puxador. Nothing is written when the dialog is cancelled or the
    ''' code is not in ListaMateriais. Each successful case ends with DtvFrentesSelecionar, which
    ''' reloads the public fields and redraws every panel from the row.
    ''' </summary>
    Private Sub MatSelecionar(ByRef btn As Panel)
        Try
            Dim Form As New FrmPesquisa
            Select Case btn.Name
                Case "btnPlacaPta"
                    ReDim Form.TipoMat(3)
                    Form.TipoMat(0) = 0
                    Form.TipoMat(1) = 1
                    Form.TipoMat(2) = 2
                Case "btnBordaPta"
                    ' The type list depends on the current door: TipoPorta 1 gives {3, 5}, while
                    ' TipoPorta 0 gives {3}.
                    If TipoPorta > 0 Then
                        ReDim Form.TipoMat(2)
                        Form.TipoMat(0) = 3
                        Form.TipoMat(1) = 5
                    Else
                        ReDim Form.TipoMat(1)
                        Form.TipoMat(0) = 3
                    End If
                Case "btnTrav"
                    ReDim Form.TipoMat(1)
                    Form.TipoMat(0) = 6
                Case "btnPux"
                    ReDim Form.TipoMat(2)
                    Form.TipoMat(0) = 8
                    Form.TipoMat(1) = 9
            End Select
            Form.ShowDialog()
            If Form.DialogResult = DialogResult.OK Then
                ' The code is trimmed before lookup because ListaMateriais is matched by exact
                ' equality on Codigo.
                Dim Codige As String = Trim(Form.MatSelect)
                SetMat(Codige, True)
                Dim mat As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = Codige)
                If Not IsNothing(mat) Then
                    btn.Invalidate()
                    btn.Tag = Codige & ";" & mat.Descricao & ";" & mat.Textura
                    Select Case btn.Name
                        Case "btnPlacaPta"
                            DtvFrentes(6, DtvFrentes.CurrentRow.Index).Value = Codige
                            btnDelPlacaPta.Visible = True
                            ' A Placa material with a Link2 code also fills the Borda column and
                            ' panel with that linked material, overwriting any Borda already
                            ' chosen, but only when Link2 is found in ListaMateriais.
                            If mat.Link2 <> "" Then
                                Dim matBorda As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = mat.Link2)
                                If Not IsNothing(matBorda) Then
                                    DtvFrentes(7, DtvFrentes.CurrentRow.Index).Value = mat.Link2
                                    btnDelBordaPta.Visible = True
                                    btnBordaPta.Invalidate()
                                    btnBordaPta.Tag = matBorda.Codigo & ";" & matBorda.Descricao & ";" & matBorda.Textura
                                End If
                            End If
                            DtvFrentesSelecionar()
                        Case "btnBordaPta"
                            DtvFrentes(7, DtvFrentes.CurrentRow.Index).Value = Codige
                            btnDelBordaPta.Visible = True
                            DtvFrentesSelecionar()
                        Case "btnTrav"
                            DtvFrentes(8, DtvFrentes.CurrentRow.Index).Value = Codige
                            btnDelTravess.Visible = True
                            DtvFrentesSelecionar()
                        Case "btnPux"
                            DtvFrentes(9, DtvFrentes.CurrentRow.Index).Value = Codige
                            btnDelPux.Visible = True
                            ' The handle position code is stored in grid column 10 from the
                            ' checked radio button; if none is checked, column 10 keeps its
                            ' earlier value.
                            If rdCen.Checked Then
                                DtvFrentes(10, DtvFrentes.CurrentRow.Index).Value = 0
                            ElseIf rdSup.Checked Then
                                DtvFrentes(10, DtvFrentes.CurrentRow.Index).Value = 1
                            ElseIf rdInf.Checked Then
                                DtvFrentes(10, DtvFrentes.CurrentRow.Index).Value = 2
                            ElseIf rdEsq.Checked Then
                                DtvFrentes(10, DtvFrentes.CurrentRow.Index).Value = 3
                            ElseIf rdDir.Checked Then
                                DtvFrentes(10, DtvFrentes.CurrentRow.Index).Value = 4
                            End If
                            DtvFrentesSelecionar()
                    End Select
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Paints straight onto the panel with CreateGraphics: a square picture inset 5 pixels at the
    ''' left, with the description to its right and centred vertically. For a 200 x 50 panel, the
    ''' picture rectangle is (5, 5, 40, 40) and the text rectangle starts at x 60 with width 140 and
    ''' height 40. When the panel has a Tag, this also shows its delete button; without a Tag, it
    ''' draws the especial image with "Sem Material" and hides that button.
    ''' </summary>
    Private Sub DrawMaterial(ByRef btn As Panel)
        Try
            If Not IsNothing(btn.Tag) Then
                ' The Tag is in the form code;description;texture, as built by MatSelecionar and
                ' DtvFrentesSelecionar; a Tag with no semicolon draws nothing.
                Dim mat() As String = btn.Tag.ToString.Split(";")
                If mat.Count > 1 Then
                    Dim mFont As Font = New Font("Arial", 10)
                    Dim Codigo As String = mat(0)
                    Dim texture As String = mat(2)
                    Dim Desc As String = mat(1)
                    Dim Rect As Rectangle = New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                    Dim Bit As Bitmap = My.Resources.especial
                    ' When the texture file is missing, the especial resource is drawn instead.
                    If System.IO.File.Exists(texture) Then
                        Bit = Image.FromFile(CStr(texture))
                    End If
                    ' Drawing through CreateGraphics is not kept by the control, so the Paint
                    ' handlers call this method again whenever the panel repaints.
                    Using g As Graphics = btn.CreateGraphics
                        g.DrawImage(Bit, Rect)
                    End Using
                    Bit.Dispose()
                    Rect = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                    Dim s As StringFormat = New StringFormat
                    s.LineAlignment = StringAlignment.Center
                    Using g As Graphics = btn.CreateGraphics
                        g.DrawString(Desc, mFont, Brushes.Black, Rect, s)
                    End Using
                    s.Dispose()
                    mFont.Dispose()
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
                Dim mFont As Font = New Font("Arial", 10)
                Dim texture As String = ""
                Dim Desc As String = "Sem Material"
                Dim Rect As Rectangle = New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                Dim Bit As Bitmap = My.Resources.especial
                If System.IO.File.Exists(texture) Then
                    Bit = Image.FromFile(CStr(texture))
                End If
                Using g As Graphics = btn.CreateGraphics
                    g.DrawImage(Bit, Rect)
                End Using
                Rect = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                Dim s As StringFormat = New StringFormat
                s.LineAlignment = StringAlignment.Center
                Using g As Graphics = btn.CreateGraphics
                    g.DrawString(Desc, mFont, Brushes.Black, Rect, s)
                End Using
                s.Dispose()
                mFont.Dispose()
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
    ''' Central refresh for the current grid row. It copies columns 6 to 9, 1 and 3 into the public
    ''' fields and calls SetMat for each material code. It then looks up the door's label and
    ''' picture in dbo.Portas, rebuilds the four panel Tags from ListaMateriais and sets the
    ''' handle-position radio from column 10. It does nothing when no row is current.
    ''' </summary>
    Private Sub DtvFrentesSelecionar()
        Try
            If Not IsNothing(DtvFrentes.CurrentRow) Then
                Dim row As Integer = DtvFrentes.CurrentRow.Index
                Placa = DtvFrentes(6, row).Value
                Borda = DtvFrentes(7, row).Value
                Travessa = DtvFrentes(8, row).Value
                Puxador = DtvFrentes(9, row).Value
                Porta = DtvFrentes(1, row).Value
                TipoPorta = CInt(DtvFrentes(3, row).Value)
                ' The label starts from grid column 2 and is replaced below with the table's
                ' column 1 when the code is found there.
                lbPorta.Text = Trim(DtvFrentes(2, row).Value)
                SetMat(Placa, False)
                SetMat(Borda, False)
                SetMat(Travessa, False)
                SetMat(Puxador, False)

                ' The table is queried again instead of being read from the grid, matching trimmed
                ' column 0 against Porta; the first match wins.
                Dim itens As String = "SELECT * FROM dbo.Portas"
                Dim myCommand As New SqlCommand(itens, conexão)
                Dim adapter As SqlDataAdapter = New SqlDataAdapter(myCommand)
                Dim Dados As DataSet = New DataSet
                adapter.Fill(Dados, "Portas")
                For Each Rw As DataRow In Dados.Tables("Portas").Rows
                    Dim desc As String = LTrim(RTrim((Rw.Item(0).ToString)))
                    If desc = LTrim(RTrim(Porta)) Then
                        lbPorta.Text = LTrim(RTrim((Rw.Item(1).ToString)))
                        If IO.File.Exists(LTrim(RTrim(Rw.Item(4).ToString))) Then
                            ' The new picture is assigned before the old one is disposed, so the
                            ' PictureBox never holds a disposed image.
                            Dim oldImg As Image = PicImg.Image
                            PicImg.Image = Image.FromFile(LTrim(RTrim(Rw.Item(4).ToString)))
                            If oldImg IsNot Nothing Then oldImg.Dispose()
                        End If
                        Exit For
                    End If
                Next
                ' The four panel blocks follow the same rule. A non-empty code found in
                ' ListaMateriais sets the Tag and shows the delete button; an empty or unknown
                ' code clears the Tag and hides the button. VB compares a String with Nothing as
                ' if Nothing were an empty string, so both a missing and an empty code take the
                ' outer Else.
                btnPlacaPta.Invalidate()
                Dim PlacaForm As String = Trim(Placa)
                If PlacaForm <> Nothing Then
                    Dim mat As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = PlacaForm)
                    If Not IsNothing(mat) Then
                        btnPlacaPta.Tag = mat.Codigo & ";" & mat.Descricao & ";" & mat.Textura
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
                PlacaForm = Trim(Borda)
                If PlacaForm <> Nothing Then
                    Dim mat As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = PlacaForm)
                    If Not IsNothing(mat) Then
                        btnBordaPta.Tag = mat.Codigo & ";" & mat.Descricao & ";" & mat.Textura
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
                PlacaForm = Trim(Travessa)
                If PlacaForm <> Nothing Then
                    Dim mat As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = PlacaForm)
                    If Not IsNothing(mat) Then
                        btnTrav.Tag = mat.Codigo & ";" & mat.Descricao & ";" & mat.Textura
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
                PlacaForm = Trim(Puxador)
                If PlacaForm <> Nothing Then
                    Dim mat As Materiais = ListaMateriais.Find(Function(M As Materiais) M.Codigo = PlacaForm)
                    If Not IsNothing(mat) Then
                        btnPux.Tag = mat.Codigo & ";" & mat.Descricao & ";" & mat.Textura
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
                ' The column 10 text is trimmed and compared with the codes 0 to 4, so "3" checks
                ' rdEsq. An empty cell checks rdCen, and any other value leaves the radios as they
                ' were.
                If DtvFrentes(10, row).Value <> Nothing Then
                    Select Case Trim(DtvFrentes(10, row).Value)
                        Case 0
                            rdCen.Checked = True
                        Case 1
                            rdSup.Checked = True
                        Case 2
                            rdInf.Checked = True
                        Case 3
                            rdEsq.Checked = True
                        Case 4
                            rdDir.Checked = True
                    End Select
                Else
                    rdCen.Checked = True
                End If
            End If

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub btnEdit_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' After confirmation, deletes the current row's door from Portas by its code, then reloads the
    ''' whole grid. The connection is closed before it is opened, so Open starts from a closed state
    ''' whatever an earlier call left behind; it is closed again on both success and failure.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs)
        If IsNothing(DtvFrentes.CurrentRow) Then Exit Sub
        Dim row As Integer = DtvFrentes.CurrentRow.Index
        Dim codigo As String = DtvFrentes(1, row).Value
        If MsgBox("Tem certeza que deseja excluir este registro = '" & codigo & "'?", MsgBoxStyle.YesNo) = vbYes Then
            Try
                conexão.Close()
                conexão.Open()
                Dim excluir As String = "DELETE FROM Portas WHERE [Codigo]=@Codigo"
                Dim deletar As New SqlClient.SqlCommand(excluir, conexão)
                ' If(codigo, "") passes an empty string instead of Nothing when the cell has no
                ' value.
                deletar.Parameters.AddWithValue("@Codigo", If(codigo, ""))
                deletar.ExecuteNonQuery()
                conexão.Close()
                AddListas()
            Catch ex As Exception
                MsgBox(ex.Message)
                conexão.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Closes the dialog with OK so the caller can read posPux and the material fields, but only
    ''' when a Placa code is set; Nothing and an empty string both count as unset. When no radio is
    ''' checked, posPux falls back to 0.
    ''' </summary>
    Private Sub btnAplicar_Click(sender As Object, e As EventArgs)
        If rdCen.Checked Then
            posPux = 0
        ElseIf rdSup.Checked Then
            posPux = 1
        ElseIf rdInf.Checked Then
            posPux = 2
        ElseIf rdEsq.Checked Then
            posPux = 3
        ElseIf rdDir.Checked Then
            posPux = 4
        Else
            posPux = 0
        End If
        If Placa <> Nothing Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Material 'Chapa' não selecionado! Selecione um tipo de chapa para prosseguir.")
        End If
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes the current row's material codes, the checked handle position and columns 11 and 12
    ''' back to Portas by code. The position comes from the radios, not from column 10, defaults to
    ''' 0 when none is checked, and is sent as text. Any empty cell is written as an empty string.
    ''' With no current row, the first read throws and the message box shows the error.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs)
        Try
            Dim Codigo As String = DtvFrentes(1, DtvFrentes.CurrentRow.Index).Value
            Dim chapa As String = DtvFrentes(6, DtvFrentes.CurrentRow.Index).Value
            Dim borda As String = DtvFrentes(7, DtvFrentes.CurrentRow.Index).Value
            Dim trav As String = DtvFrentes(8, DtvFrentes.CurrentRow.Index).Value
            Dim pux As String = DtvFrentes(9, DtvFrentes.CurrentRow.Index).Value
            Dim pos As Integer = 0
            Dim qtrav As String = DtvFrentes(11, DtvFrentes.CurrentRow.Index).Value
            Dim postrav As String = DtvFrentes(12, DtvFrentes.CurrentRow.Index).Value
            If rdCen.Checked Then
                pos = 0
            ElseIf rdSup.Checked Then
                pos = 1
            ElseIf rdInf.Checked Then
                pos = 2
            ElseIf rdEsq.Checked Then
                pos = 3
            ElseIf rdDir.Checked Then
                pos = 4
            End If

            conexão.Close()
            conexão.Open()
            Dim Fazer As String = "UPDATE Portas SET [chapa]=@chapa,[borda]=@borda,[trav]=@trav,[pux]=@pux,[pos]=@pos,[qtrav]=@qtrav,[postrav]=@postrav WHERE Codigo = @Codigo"
            Dim alterar As New SqlCommand(Fazer, conexão)
            alterar.Parameters.AddWithValue("@chapa", If(chapa, ""))
            alterar.Parameters.AddWithValue("@borda", If(borda, ""))
            alterar.Parameters.AddWithValue("@trav", If(trav, ""))
            alterar.Parameters.AddWithValue("@pux", If(pux, ""))
            alterar.Parameters.AddWithValue("@pos", CStr(pos))
            alterar.Parameters.AddWithValue("@qtrav", If(qtrav, ""))
            alterar.Parameters.AddWithValue("@postrav", If(postrav, ""))
            alterar.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            alterar.ExecuteNonQuery()
            conexão.Close()
            MsgBox("Dados gravados!", vbInformation)
        Catch ex As Exception
            MsgBox(ex.Message)
            conexão.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Each Paint event redraws the material content, because DrawMaterial's output is lost
    ''' whenever the panel repaints.
    ''' </summary>
    Private Sub btnPlacaPta_Paint(sender As Object, e As PaintEventArgs)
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

    ''' <summary>
    ''' Panel clicks go to MatSelecionar with the panel itself; its Name chooses the material types
    ''' and the grid column.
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
    ''' Clears the plate code in the grid, on the panel and in the public Placa field.
    ''' </summary>
    Private Sub btnDelPlacaPta_Click(sender As Object, e As EventArgs)
        ' Acts only on Yes; the redraw hides btnDelPlacaPta through DrawMaterial's branch for a
        ' panel with no Tag.
        If MsgBox("Confirmar exclusão do material?", vbYesNo) = vbYes Then
            Dim row As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes(6, row).Value = ""
            Placa = ""
            btnPlacaPta.Tag = Nothing
            DrawMaterial(btnPlacaPta)
        End If
    End Sub

    ''' <summary>
    ''' Clears the Borda code in grid column 7 and on the panel; the public Borda field keeps its
    ''' value until DtvFrentesSelecionar runs again.
    ''' </summary>
    Private Sub btnDelBordaPta_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", vbYesNo) = vbYes Then
            Dim row As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes(7, row).Value = ""
            btnBordaPta.Tag = Nothing
            DrawMaterial(btnBordaPta)
        End If
    End Sub

    ''' <summary>
    ''' Clears the Travessa code in grid column 8 and on the panel; the public Travessa field is
    ''' refreshed only by the next DtvFrentesSelecionar.
    ''' </summary>
    Private Sub btnDelTravess_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", vbYesNo) = vbYes Then
            Dim row As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes(8, row).Value = ""
            btnTrav.Tag = Nothing
            DrawMaterial(btnTrav)
        End If
    End Sub

    ''' <summary>
    ''' Clears the Puxador code in grid column 9 and on the panel; the handle position in column 10
    ''' is left as it is.
    ''' </summary>
    Private Sub btnDelPux_Click(sender As Object, e As EventArgs)
        If MsgBox("Confirmar exclusão do material?", vbYesNo) = vbYes Then
            Dim row As Integer = DtvFrentes.CurrentRow.Index
            DtvFrentes(9, row).Value = ""
            btnPux.Tag = Nothing
            DrawMaterial(btnPux)
        End If
    End Sub
    ''' <summary>
    ''' Runs once, one second after load. It stops the timer, attaches every handler, so the rows
    ''' added by AddListas never triggered selection logic, and turns on flagEdit. It then finds the
    ''' first row whose code occurs inside Layer; this is a substring match, so code "P1" would
    ''' match the layer text "XP12". It seeds columns 6, 7 and 9 of that row with the incoming
    ''' Placa, Borda and Puxador and makes it current; Travessa is not seeded.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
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
        flagEdit = True
        Dim find As Boolean = False
        For r As Integer = 0 To DtvFrentes.Rows.Count - 1
            Dim pt As String = DtvFrentes(1, r).Value
            If Layer.Contains(pt) Then
                DtvFrentes(6, r).Value = Placa
                DtvFrentes(7, r).Value = Borda
                DtvFrentes(9, r).Value = Puxador
                ' Setting CurrentCell lets the now-attached SelectionChanged handler refresh the
                ' panels when the selection actually moves to this row.
                DtvFrentes.CurrentCell = DtvFrentes(1, r)
                find = True
                Exit For
            End If
        Next
        ' With no match, DtvFrentesSelecionar is called directly so the panels reflect the grid's
        ' default current row.
        If Not find Then
            DtvFrentesSelecionar()
        End If
    End Sub

    Private Sub DtvFrentes_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DtvFrentes.CellContentClick

    End Sub

    Private Sub btnSalvar_Click_1(sender As Object, e As EventArgs) Handles btnSalvar.Click

    End Sub

    Private Sub btnDelete_Click_1(sender As Object, e As EventArgs) Handles btnDelete.Click

    End Sub

    Private Sub btnEdit_Click_1(sender As Object, e As EventArgs) Handles btnEdit.Click

    End Sub

    Private Sub btnAdd_Click_1(sender As Object, e As EventArgs) Handles btnAdd.Click

    End Sub
End Class
End Namespace
