' Loads a panel part into the material-editing form and lets the user change its plate, coverings
' and edge tapes. LerPeca reads the part row from the Pecas table into the form's fields. It then
' draws the three material boxes through DrawMaterial from "code;description;alias" tags, gathers
' distinct edge tapes for PreencherFitas and fills the DtvOutros grid from
' OutrosEscolhidosTabelas. MatSelecionar swaps one material through a search dialog and redraws
' its box. PreviewPeca paints the part outline at (5,5) and calls HitStatus to rebuild the edge
' regions that Panel1_MouseClick tests before it toggles an edge's tape to Bcur and repaints.
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Acad = Autodesk.AutoCAD.Interop.AcadApplication
Imports OrcLib
Imports System.Data.SqlClient

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the part whose code equals nomeatual and whose type equals txtTipo.Text into the form
    ''' fields, material boxes, tape list and DtvOutros grid. A database error shows a message and
    ''' returns False. Otherwise the result is the flagClose argument whether or not a row matched,
    ''' and the rest of the form is filled even when none did.
    ''' </summary>
    Public Function LerPeca(nomeatual As String, Optional flagClose As Boolean = True) As Boolean
        Dim flag As Boolean = False
        ' ListaFitas, the other-items grid and the tape combo are emptied first so reloading a
        ' part does not keep entries from the previous one.
        ListaFitas = New List(Of Fitas)
        'Ler Peças para uma data grid view
        DtvOutros.Rows.Clear()
        CbFitas.Items.Clear()

        ' Closing before opening starts the read from a known state whatever the connection was
        ' left in; Close on a closed connection does not throw, while Open on an open one would.
        conexão.Close()
        conexão.Open()
        ' The query filters only by table name; part code and type are matched in the loop below
        ' against trimmed column values, since stored values may carry padding.
        Dim query As String = "SELECT * FROM [Pecas] WHERE [NomeTabela] = @NomeTabela "
        Dim cm As Common.DbCommand
        Dim dr As Common.DbDataReader

        cm = conexão.CreateCommand
        cm.CommandText = query
        Dim prm As Common.DbParameter = cm.CreateParameter()
        prm.ParameterName = "@NomeTabela"
        ' The parameter takes the form's NomeTabela field, trimmed on both sides, not the
        ' nomeatual argument.
        prm.Value = LTrim(RTrim(NomeTabela))
        cm.Parameters.Add(prm)
        Try
            dr = cm.ExecuteReader
            While dr.Read
                ' Columns are read by position: 1 type, 2 part code, 3 description, 6 plate, 13
                ' and 14 external and internal coverings, 15 to 18 left, top, right and bottom
                ' tapes. The first row matching both code and type wins and the loop stops; if
                ' none matches, these fields and text boxes are not assigned here.
                If dr(2).ToString.TrimStart.TrimEnd = nomeatual And dr(1).ToString.TrimStart.TrimEnd = Me.txtTipo.Text Then
                    Tipo = dr(1).ToString.TrimStart.TrimEnd
                    Peca = dr(2).ToString.TrimStart.TrimEnd
                    NomePeca1 = dr(3).ToString.TrimStart.TrimEnd
                    Chapa = dr(6).ToString.TrimStart.TrimEnd
                    RevestimentoExt = dr(13).ToString.TrimStart.TrimEnd
                    RevestimentoInt = dr(14).ToString.TrimStart.TrimEnd
                    FitaEsq = dr(15).ToString.TrimStart.TrimEnd
                    FitaSup = dr(16).ToString.TrimStart.TrimEnd
                    FitaDir = dr(17).ToString.TrimStart.TrimEnd
                    FitaInf = dr(18).ToString.TrimStart.TrimEnd
                    ' Thickness comes from AcadFunctions.LerVar("espessura"), not from the row,
                    ' and is scaled by ten, e.g. a value of 1.8 gives Espessura 18, shown in
                    ' txtEspessura.
                    Dimensao = AcadFunctions.LerVar("espessura").ToString
                    Espessura = CDbl(Dimensao) * 10
                    txtCodigoPeca.Text = Peca
                    txtDescriPeca.Text = NomePeca1
                    txtEspessura.Text = CStr(Espessura)
                    flag = True
                    Exit While
                End If
            End While

            ' The connection is closed before the grid query below, where SqlDataAdapter.Fill
            ' opens a closed connection itself and closes it again afterwards.
            conexão.Close()
        Catch hresult As System.Exception
            Select Case hresult.HResult
                ' -2146233079 is the HResult of InvalidOperationException; it is reported as the
                ' part not being found, listing the table, type and part values used.
                Case -2146233079
                    MsgBox("Peça não encontrada na tabela." & vbCr & _
                    "[NomeTabela] = " & RTrim(LTrim(NomeTabela)) & vbCr & _
                    "[tipo] = " & RTrim(LTrim(Me.txtTipo.Text)) & vbCr & _
                    "[Peça] = " & RTrim(LTrim(nomeatual)), MsgBoxStyle.Exclamation)
                    conexão.Close()
                    flag = False
                    Return flag
                Case Else
                    MsgBox(hresult.Message, MsgBoxStyle.Critical)
                    conexão.Close()
                    flag = False
                    Return flag

            End Select
        End Try

        ' preencher caixa de materiais
        btnPlaca.Invalidate()
        ' Each material box gets a Tag "code;description;alias" when GetMaterial returns True, or
        ' Nothing otherwise, which DrawMaterial paints as "Sem Material".
        Dim material As String = Trim(Me.Chapa)
        Dim Descricao As String = Nothing
        Dim Apelido As String = Nothing
        If GetMaterial(material, Descricao, Apelido) Then
            btnPlaca.Tag = material & ";" & Descricao & ";" & Apelido
            Call DrawMaterial(btnPlaca)
        Else
            btnPlaca.Tag = Nothing
            Call DrawMaterial(btnPlaca)
        End If


        ''Revestimentos Externo
        btnRevExt.Invalidate()
        material = Trim(Me.RevestimentoExt)
        ' Description and alias are reset before each lookup so values from the previous material
        ' are not carried into this box's Tag.
        Apelido = Nothing
        Descricao = Nothing
        If GetMaterial(material, Descricao, Apelido) Then
            btnRevExt.Tag = material & ";" & Descricao & ";" & Apelido
            Call DrawMaterial(btnRevExt)
        Else
            btnRevExt.Tag = Nothing
            Call DrawMaterial(btnRevExt)
        End If

        ''Revestimentos interno        
        btnRevInt.Invalidate()
        material = Trim(Me.RevestimentoInt)
        Apelido = Nothing
        Descricao = Nothing
        If GetMaterial(material, Descricao, Apelido) Then
            btnRevInt.Tag = material & ";" & Descricao & ";" & Apelido
            Call DrawMaterial(btnRevInt)
        Else
            btnRevInt.Tag = Nothing
            Call DrawMaterial(btnRevInt)
        End If

        'Preencher material fita
        material = Trim(FitaSup)
        ' Tapes are collected in top, bottom, left, right order, skipping empty codes (Trim turns
        ' Nothing into "", which compares equal to Nothing) and codes already listed. Example: top
        ' F1, bottom F1, left F2, right empty gives ListaFitas = F1, F2.
        Apelido = Nothing
        Descricao = Nothing
        If material <> Nothing Then
            GetMaterial(material, Descricao, Apelido)
            If IsNothing(ListaFitas.Find(Function(x) x.Codigo = material)) Then

                Dim Maisfita As New Fitas
                Maisfita.Codigo = material
                Maisfita.Descicao = Descricao
                ListaFitas.Add(Maisfita)
            End If
        End If

        material = Trim(FitaInf)
        Apelido = Nothing
        Descricao = Nothing
        If material <> Nothing Then
            GetMaterial(material, Descricao, Apelido)

            If IsNothing(ListaFitas.Find(Function(x) x.Codigo = material)) Then
                Dim Maisfita As New Fitas
                Maisfita.Codigo = material
                Maisfita.Descicao = Descricao
                ListaFitas.Add(Maisfita)
            End If
        End If

        material = Trim(FitaEsq)
        Apelido = Nothing
        Descricao = Nothing
        If material <> Nothing Then
            GetMaterial(material, Descricao, Apelido)

            If IsNothing(ListaFitas.Find(Function(x) x.Codigo = material)) Then
                Dim Maisfita As New Fitas
                Maisfita.Codigo = material
                Maisfita.Descicao = Descricao
                ListaFitas.Add(Maisfita)
            End If
        End If

        material = Trim(FitaDir)
        Apelido = Nothing
        Descricao = Nothing
        If material <> Nothing Then
            GetMaterial(material, Descricao, Apelido)

            If IsNothing(ListaFitas.Find(Function(x) x.Codigo = material)) Then
                Dim Maisfita As New Fitas
                Maisfita.Codigo = material
                Maisfita.Descicao = Descricao
                ListaFitas.Add(Maisfita)
            End If
        End If

        ' PreencherFitas runs only after all four edges are added, so the tape combo sees the
        ' final deduplicated list.
        PreencherFitas()

        ' Atualiza lista de outros 
        Dim sql2 As String = "Select * FROM dbo.OutrosEscolhidosTabelas"
        ' SqlCommand takes conexão as a SqlConnection, so the shared connection must be of that
        ' type for this grid query.
        Dim cmd As New SqlCommand(sql2, conexão)
        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet

        da.Fill(ds, "OutrosEscolhidosTabelas")
        Dim dr2 As DataRow


        ' Variaveis
        Dim cml As String = Nothing
        ' Declaring these with Nothing gives zero for the numeric ones, which is what the grid
        ' shows for blank or absent columns.
        Dim Hex As Double = Nothing
        Dim Hey As Double = Nothing
        Dim Hez As Double = Nothing
        Dim mins As Integer = Nothing
        Dim minx As Double = Nothing
        Dim miny As Double = Nothing
        ' Pega todas as linhas da tabela
        For Each dr2 In ds.Tables("OutrosEscolhidosTabelas").Rows

            ' A row belongs to this part when column 4 equals the part code, column 0 the table
            ' name and column 2 the type, all trimmed. Rows with a blank column 1 are skipped,
            ' since that value fills the grid's first cell.
            If LTrim(RTrim(dr2(4).ToString)) = RTrim(LTrim(nomeatual)) And LTrim(RTrim(dr2(0).ToString)) = Trim(NomeTabela) And LTrim(RTrim(dr2(2).ToString)) = RTrim(LTrim(txtTipo.Text)) Then
                If LTrim(RTrim(dr2(1).ToString)) = "" Then
                Else
                    ' ToString of a DBNull is "", which compares equal to Nothing, so null and
                    ' empty cells leave the variable unchanged.
                    If dr2(10).ToString <> Nothing Then
                        cml = dr2(10).ToString
                    End If
                    If dr2(11).ToString <> Nothing Then
                        Hex = CDbl(dr2(11).ToString)
                    End If
                    If dr2(12).ToString <> Nothing Then
                        Hey = CDbl(dr2(12).ToString)
                    End If
                    ' Columns 13 to 16 are read only when the row has that many, so tables with
                    ' fewer columns still load; a 13-column row never touches Hez, mins, minx or
                    ' miny.
                    If dr2.ItemArray.Count > 13 Then
                        If dr2(13).ToString <> Nothing Then
                            Hez = CDbl(dr2(13).ToString)
                        End If
                    End If
                    If dr2.ItemArray.Count > 14 Then
                        If dr2(14).ToString <> Nothing Then
                            mins = CInt(dr2(14).ToString)
                        End If
                    End If
                    If dr2.ItemArray.Count > 15 Then
                        If dr2(15).ToString <> Nothing Then
                            minx = CDbl(dr2(15).ToString)
                        End If
                    End If
                    If dr2.ItemArray.Count > 16 Then
                        If dr2(16).ToString <> Nothing Then
                            miny = CDbl(dr2(16).ToString)
                        End If
                    End If

                    ' Grid cells 0 to 10 receive, in order, columns 1, 3, 7, 8, then cml, Hex,
                    ' Hey, Hez, mins, minx and miny; the cell indexes used below rely on this
                    ' order.
                    Me.DtvOutros.Rows.Add( _
                        dr2(1).ToString.TrimEnd, _
                        dr2(3).ToString.TrimEnd, _
                        dr2(7).ToString, _
                        dr2(8).ToString, _
                        cml, _
                        Hex, _
                        Hey, _
                        Hez, _
                        mins, _
                        minx, _
                        miny)

                    Dim r As Integer = Me.DtvOutros.Rows.Count - 1
                    ' Cell 4 holds cml. Unless it is one of the four face values, cells 7, 9 and
                    ' 10 (Hez, minx, miny) are locked and grayed, with the same color when
                    ' selected so the lock stays visible. Face rows get them editable on
                    ' WhiteSmoke, and cell 8 is left as it is.
                    If DtvOutros.Item(4, r).Value <> "FACE X" And DtvOutros.Item(4, r).Value <> "FACE Y" And DtvOutros.Item(4, r).Value <> "FACE X ESPELHADA" And DtvOutros.Item(4, r).Value <> "FACE Y ESPELHADA" Then
                        Me.DtvOutros.Item(7, r).ReadOnly = True
                        Me.DtvOutros.Item(9, r).ReadOnly = True
                        Me.DtvOutros.Item(10, r).ReadOnly = True
                        Me.DtvOutros.Item(7, r).Style.BackColor = Color.DarkGray
                        Me.DtvOutros.Item(9, r).Style.BackColor = Color.DarkGray
                        Me.DtvOutros.Item(10, r).Style.BackColor = Color.DarkGray
                        Me.DtvOutros.Item(7, r).Style.SelectionBackColor = Color.DarkGray
                        Me.DtvOutros.Item(9, r).Style.SelectionBackColor = Color.DarkGray
                        Me.DtvOutros.Item(10, r).Style.SelectionBackColor = Color.DarkGray
                    Else
                        Me.DtvOutros.Item(7, r).ReadOnly = False
                        Me.DtvOutros.Item(9, r).ReadOnly = False
                        Me.DtvOutros.Item(10, r).ReadOnly = False
                        Me.DtvOutros.Item(7, r).Style.BackColor = Color.WhiteSmoke
                        Me.DtvOutros.Item(9, r).Style.BackColor = Color.WhiteSmoke
                        Me.DtvOutros.Item(10, r).Style.BackColor = Color.WhiteSmoke
                        Me.DtvOutros.Item(7, r).Style.SelectionBackColor = Color.WhiteSmoke
                        Me.DtvOutros.Item(9, r).Style.SelectionBackColor = Color.WhiteSmoke
                        Me.DtvOutros.Item(10, r).Style.SelectionBackColor = Color.WhiteSmoke
                    End If


                End If
            End If
        Next

        Return flagClose

    End Function
    ''' <summary>
    ''' Fills CbTabelas from listaaju.txt in the application folder, one table name per line, and
    ''' selects the first entry. When the file is absent the combo is only cleared. It also resets
    ''' flagSelect, which CbFitas_DrawItem checks before custom drawing.
    ''' </summary>
    Private Sub PreencherListaTabelas()
        'leitor de arquivo de lista de tabelas prováveis
        CbTabelas.Items.Clear()
        flagSelect = False
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\listaaju.txt") Then
            Dim SR As IO.StreamReader = New IO.StreamReader(My.Application.Info.DirectoryPath & "\listaaju.txt")
            Dim Textlist As String = SR.ReadToEnd()
            SR.Close()
            ' Splitting on CR leaves the LF of each CRLF at the start of the next piece; the
            ' Replace calls and Trim remove it, and blank pieces are skipped.
            Dim TextSplit As String() = Textlist.Split(vbCr)

            Dim IT As Integer
            For IT = 0 To TextSplit.Length - 1
                Dim TextInsert As String = Trim(TextSplit(IT).Replace(vbCrLf, "").Replace(vbLf, ""))
                If TextInsert <> Nothing Then CbTabelas.Items.Add(TextInsert)
            Next

            If CbTabelas.Items.Count > 0 Then
                CbTabelas.SelectedIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints a material box straight onto the PictureBox surface: a square image on the left and
    ''' the name vertically centred to its right. With a Tag, part 0 is the code, part 1 the drawn
    ''' name and part 2 the image file path, falling back to the especial resource when that file
    ''' does not exist. Without a Tag it draws the resource and "Sem Material". Only AutoCAD runtime
    ''' exceptions are caught; others reach the caller.
    ''' </summary>
    Private Sub DrawMaterial(ByRef btn As PictureBox)
        Try
            btn.Invalidate()
            If IsNothing(btn.Tag) = False Then
                Dim areas() As String = btn.Tag.ToString.Split(";")
                ' A Tag with fewer than two parts draws nothing.
                If areas.Count > 1 Then
                    Dim fonte As Font = New Font("Arial", 10)

                    Dim path As String = areas(0)
                    Dim ImagePath As String = areas(2)
                    Dim name As String = areas(1)

                    ' For a box 50 high and 300 wide: a 40-pixel image square at (5,5) and a text
                    ' area starting at x 60, 240 wide and 40 high.
                    Dim amanho As Integer = btn.Height - 10
                    Dim ImgRec As Rectangle
                    ImgRec = New Rectangle(5, 5, amanho, amanho)

                    Dim Bt As Bitmap = My.Resources.especial
                    If System.IO.File.Exists(ImagePath) Then
                        Bt = Bitmap.FromFile(ImagePath)
                    End If

                    btn.CreateGraphics().DrawImage(Bt, ImgRec)
                    ' Disposing after drawing releases the image file, which Bitmap.FromFile keeps
                    ' open while the bitmap lives.
                    Bt.Dispose()

                    Dim tamtex As Integer = btn.Width - (btn.Height + 10)
                    Dim TexRec As Rectangle
                    TexRec = New Rectangle(btn.Height + 10, 5, tamtex, amanho)

                    Dim drawFormat4 As New StringFormat
                    drawFormat4.LineAlignment = StringAlignment.Center

                    btn.CreateGraphics().DrawString(name, fonte, Brushes.Black, TexRec, drawFormat4)
                End If
            Else
                Dim fonte As Font = New Font("Arial", 10)

                Dim path As String = ""
                Dim ImagePath As String = ""
                Dim name As String = "Sem Material"

                Dim amanho As Integer = btn.Height - 10
                Dim ImgRec As Rectangle
                ImgRec = New Rectangle(5, 5, amanho, amanho)

                Dim Bt As Bitmap = My.Resources.especial
                ' ImagePath is empty here, so the test fails and the resource image is always
                ' used.
                If System.IO.File.Exists(ImagePath) Then
                    Bt = Bitmap.FromFile(ImagePath)
                End If

                btn.CreateGraphics().DrawImage(Bt, ImgRec)

                Dim tamtex As Integer = btn.Width - (btn.Height + 10)
                Dim TexRec As Rectangle
                TexRec = New Rectangle(btn.Height + 10, 5, tamtex, amanho)

                Dim drawFormat4 As New StringFormat
                drawFormat4.LineAlignment = StringAlignment.Center

                btn.CreateGraphics().DrawString(name, fonte, Brushes.Black, TexRec, drawFormat4)
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Opens FrmPesquisa filtered by the part thickness and by material type codes chosen from the
    ''' box's Name: 0, 1, 2 for the plate and 26, 27 for both coverings. On OK the chosen code is
    ''' looked up, the box's Tag is rebuilt and redrawn, and the matching field (Chapa,
    ''' RevestimentoExt or RevestimentoInt) is updated. Cancelling leaves the box and fields as they
    ''' were.
    ''' </summary>
    Private Sub MatSelecionar(ByRef btn As PictureBox)
        Try
            Dim frm As New FrmPesquisa
            frm.EspMat = Espessura
            Select Case btn.Name
                Case "btnPlaca"
                    ReDim frm.TipoMat(3)
                    frm.TipoMat(0) = 0
                    frm.TipoMat(1) = 1
                    frm.TipoMat(2) = 2
                Case "btnRevExt"
                    ReDim frm.TipoMat(2)
                    frm.TipoMat(0) = 26
                    frm.TipoMat(1) = 27
                Case "btnRevInt"
                    ReDim frm.TipoMat(2)
                    frm.TipoMat(0) = 26
                    frm.TipoMat(1) = 27
            End Select


            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                Dim matcod As String = Trim(frm.MatSelect)
                Dim Apelido As String = Nothing
                Dim MatNome As String = Nothing
                ' The Tag is rebuilt regardless of GetMaterial's result, so the selected code is
                ' always kept.
                GetMaterial(matcod, MatNome, Apelido)
                Select Case btn.Name
                    Case "btnPlaca"
                        btn.Invalidate()
                        btn.Tag = matcod & ";" & MatNome & ";" & Apelido
                        Call DrawMaterial(btn)
                        Chapa = matcod
                    Case "btnRevExt"
                        btn.Invalidate()
                        btn.Tag = matcod & ";" & MatNome & ";" & Apelido
                        Call DrawMaterial(btn)
                        RevestimentoExt = matcod
                    Case "btnRevInt"
                        btn.Invalidate()
                        btn.Tag = matcod & ";" & MatNome & ";" & Apelido
                        Call DrawMaterial(btn)
                        RevestimentoInt = matcod
                End Select
            End If
            ' A form shown with ShowDialog is not disposed when closed, so it is disposed here.
            frm.Dispose()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the five click regions of the preview from its size, offset by the 5-pixel margin
    ''' PreviewPeca uses: top and bottom strips 20 high, left and right strips 20 wide, and an inner
    ''' centre. For 280 by 210: top (9,5,272,20), bottom (9,195,272,20), left (5,9,20,202), right
    ''' (265,9,20,202), centre (21,21,238,168). Strips overlap each other near the corners and
    ''' overlap the centre by a few pixels.
    ''' </summary>
    Private Sub HitStatus(ByRef cc As Control, width As Single, height As Single)
        ' Sup
        Dim TLX As Integer = CInt(width)
        Dim TLY As Integer = CInt(height)
        Dim rcLoc As Point = New Point(9, 5)
        Dim rcSize As Size = New Size(TLX - 8, 20)
        Bsup = New Rectangle(rcLoc, rcSize)
        ' Inf
        rcLoc = New Point(9, 5 + TLY - 20)
        rcSize = New Size(TLX - 8, 20)
        Binf = New Rectangle(rcLoc, rcSize)
        'ESQ
        rcLoc = New Point(5, 9)
        rcSize = New Size(20, TLY - 8)
        BEsq = New Rectangle(rcLoc, rcSize)
        'DIR
        rcLoc = New Point(5 + TLX - 20, 9)
        rcSize = New Size(20, TLY - 8)
        Bdir = New Rectangle(rcLoc, rcSize)
        'CEN
        rcLoc = New Point(21, 21)
        rcSize = New Size(TLX - 42, TLY - 42)
        Bcen = New Rectangle(rcLoc, rcSize)
    End Sub
    ''' <summary>
    ''' Owner-draws tape entries with a 15-pixel colour swatch chosen by index, 0 red through 15
    ''' maroon, with higher indexes staying red, then the item text 22 pixels in. Nothing is drawn
    ''' while flagSelect is False; index -1 (no item) gets only background and focus.
    ''' </summary>
    Private Sub CbFitas_DrawItemDrawItem(sender As Object, e As DrawItemEventArgs) Handles CbFitas.DrawItem
        If CbFitas.Items.Count > 0 And flagSelect = True Then
            e.DrawBackground()
            Dim brush As Brush = Brushes.Red
            Select Case e.Index
                Case 0
                    brush = Brushes.Red
                Case 1
                    brush = Brushes.Blue
                Case 2
                    brush = Brushes.Green
                Case 3
                    brush = Brushes.Yellow
                Case 4
                    brush = Brushes.Orange
                Case 5
                    brush = Brushes.SkyBlue
                Case 6
                    brush = Brushes.Magenta
                Case 7
                    brush = Brushes.Brown
                Case 8
                    brush = Brushes.Salmon
                Case 9
                    brush = Brushes.Olive
                Case 10
                    brush = Brushes.MidnightBlue
                Case 11
                    brush = Brushes.Lime
                Case 12
                    brush = Brushes.Gold
                Case 13
                    brush = Brushes.CadetBlue
                Case 14
                    brush = Brushes.DarkRed
                Case 15
                    brush = Brushes.Maroon
            End Select

            Dim rect As Rectangle = New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 15, 15)
            Using fnt As New Font("Tahoma", 10)
                If e.Index <= 14 And e.Index > 0 Then
                    e.Graphics.FillRectangle(brush, rect)
                    e.Graphics.DrawString(CbFitas.Items.Item(e.Index).ToString, fnt, Brushes.Black, e.Bounds.X + 22, e.Bounds.Y + 1)
                ElseIf e.Index > -1 Then
                    e.Graphics.FillRectangle(brush, rect)
                    e.Graphics.DrawString(CbFitas.Items.Item(e.Index).ToString, fnt, Brushes.Black, e.Bounds.X + 22, e.Bounds.Y + 1)
                End If
            End Using
            e.DrawFocusRectangle()
        End If
    End Sub
    ''' <summary>
    ''' Paints the part preview on cc at (5,5), width by height, filled with c. It recomputes the
    ''' click regions through HitStatus for that size, then lets FitasPeca draw the edge tapes b1 to
    ''' b4 with the same graphics. Drawing goes through CreateGraphics, so the control does not
    ''' repaint it by itself.
    ''' </summary>
    Private Sub PreviewPeca(ByRef cc As Control, width As Single, height As Single, c As Brush,
                            b1 As String, b2 As String, b3 As String, b4 As String)
        Try
            _pt = New Point(5, 5)
            Dim TLX As Integer = CInt(width)
            Dim TLY As Integer = CInt(height)

            'tratar apelidos
            Dim material As String = Trim(Chapa)
            Dim apelido As String = Nothing
            Dim descricao As String = Nothing
            GetMaterial(material, descricao, apelido)

            Dim gx As Graphics
            gx = cc.CreateGraphics
            _sz = New Size(TLX, TLY)
            _rectC = New Rectangle(_pt, _sz)
            Dim myPen As Pen = New Pen(c)
            gx.DrawRectangle(_pena, _rectC)
            gx.FillRectangle(c, _rectC)

            ' HitStatus runs on every preview so the click regions always match the last drawn
            ' size.
            Call HitStatus(cc, width, height)

            ' FitasPeca gets the same origin and size as the filled rectangle so the tapes line up
            ' with it; Panel1_MouseClick passes b1 to b4 as top, bottom, left and right.
            Call FitasPeca(5, 5, TLX, TLY, b1, b2, b3, b4, gx)
            myPen.Dispose()
            gx.Dispose()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Graficos: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Toggles edge tapes where the click lands: an edge holding a tape is cleared and an empty
    ''' edge gets Bcur. The regions come from the last HitStatus run, and the preview is then
    ''' redrawn at the fixed 280 by 210 size.
    ''' </summary>
    Private Sub Panel1_MouseClick(sender As Object, e As MouseEventArgs) Handles Panel1.MouseClick
        ' These fixed values are always positive, so the block always runs; they are also the
        ' preview size passed on, which keeps the regions built by HitStatus consistent between
        ' clicks.
        Dim XX As Object = 280
        Dim YY As Object = 210
        If CInt(XX) > 0 And CInt(YY) > 0 Then

            If Bsup.Contains(e.Location) Then
                If FitaSup = Nothing Then
                    FitaSup = Bcur
                Else
                    FitaSup = Nothing
                End If
            End If
            If Binf.Contains(e.Location) Then
                If FitaInf = Nothing Then
                    FitaInf = Bcur
                Else
                    FitaInf = Nothing
                End If
            End If
            If BEsq.Contains(e.Location) Then
                If FitaEsq = Nothing Then
                    FitaEsq = Bcur
                Else
                    FitaEsq = Nothing
                End If
            End If
            If Bdir.Contains(e.Location) Then
                If FitaDir = Nothing Then
                    FitaDir = Bcur
                Else
                    FitaDir = Nothing
                End If
            End If
            ' The centre toggles each edge on its own: with only the top set, a centre click
            ' clears the top and sets the other three to Bcur. A click where a strip overlaps the
            ' centre toggles that edge twice. For example, (100,22) lies in both the top strip and
            ' the centre, so the top ends unchanged while the other three flip.
            If Bcen.Contains(e.Location) Then
                If FitaSup = Nothing Then
                    FitaSup = Bcur
                Else
                    FitaSup = Nothing
                End If
                If FitaInf = Nothing Then
                    FitaInf = Bcur
                Else
                    FitaInf = Nothing
                End If
                If FitaEsq = Nothing Then
                    FitaEsq = Bcur
                Else
                    FitaEsq = Nothing
                End If
                If FitaDir = Nothing Then
                    FitaDir = Bcur
                Else
                    FitaDir = Nothing
                End If
            End If
            Call PreviewPeca(Panel1, XX, YY, _
                             Brushes.White, _
                             FitaSup, FitaInf, FitaEsq, FitaDir)
        End If
    End Sub

End Class
