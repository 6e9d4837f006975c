' Draws the material and edge-band preview on the material editing form and lets the user pick
' materials and toggle edge bands with the mouse. A material chosen in the search dialog is stored
' and written as "code;description;texture" into the chosen panel's Tag, which DrawMaterial splits
' to paint a thumbnail and caption. PreviewPeca paints the texture of the material whose code is
' in Chapa into Panel1, then calls HitStatus to rebuild five click areas and FitasPeca to draw the
' bands. Clicks on Panel1 test those areas and toggle FitaSup, FitaInf, FitaEsq and FitaDir with
' the band code in Bcur, which the band combo box sets, then repaint.
Imports System.IO
Imports Autodesk.AutoCAD.EditorInput

Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints a material panel by hand: a square thumbnail at the left and the description beside
    ''' it, or a placeholder image with "Sem Material" when the Tag is empty. It also shows or hides
    ''' the matching delete button, so a panel with a material always offers removal. Any exception
    ''' is reported in a message box instead of propagating.
    ''' </summary>
    Private Sub DrawMaterial(ByRef btn As Panel)
        Try
            If Not IsNothing(btn.Tag) Then
                If flagMatPreview = False Then flagMatPreview = True
                ' The Tag is built by MatSelecionar as code;description;texture path, so index 1
                ' is the caption and index 2 is the image file.
                Dim mat() As String = btn.Tag.ToString.Split(";")
                If mat.Count > 1 Then
                    Dim font As New Font("Arial", 10)
                    Dim cod As String = mat(0)
                    Dim texturaPlaca As String = mat(2)
                    Dim Desc = mat(1)
                    ' The thumbnail is a square inset 5 pixels, sized from the panel height; for a
                    ' 50-pixel-high panel it is (5,5) with size 40x40.
                    Dim rec_image As New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                    Dim bmp As Bitmap = My.Resources.especial
                    ' A texture path that does not exist keeps the bundled placeholder image;
                    ' backslashes are turned into forward slashes before loading.
                    If System.IO.File.Exists(texturaPlaca) Then bmp = Image.FromFile(Replace(texturaPlaca, "\", "/"))
                    Using g As Graphics = btn.CreateGraphics
                        g.DrawImage(bmp, rec_image)
                    End Using
                    bmp.Dispose()
                    ' The caption fills the rest of the width after the thumbnail; for a 300x50
                    ' panel it starts at x=60 and is 240x40.
                    rec_image = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                    Dim drawFormat As New StringFormat
                    drawFormat.LineAlignment = StringAlignment.Center
                    Using g As Graphics = btn.CreateGraphics
                        g.DrawString(Desc, font, Brushes.Black, rec_image, drawFormat)
                    End Using
                    Select Case btn.Name
                        Case "btnPlaca" : btnDelChapa.Visible = True
                        Case "btnRevExt" : btnDelRevex.Visible = True
                        Case "btnRevInt" : btnDelRevin.Visible = True
                    End Select
                End If
            Else
                Dim font As New Font("Arial", 10)

                Dim cod As String = ""
                Dim texturaPlaca As String = ""
                Dim Desc = "Sem Material"
                Dim rec_image As New Rectangle(5, 5, btn.Height - 10, btn.Height - 10)
                Dim bmp As Bitmap = My.Resources.especial
                ' The path is empty here, so the placeholder image is always the one drawn.
                If System.IO.File.Exists(texturaPlaca) Then bmp = Image.FromFile(texturaPlaca)
                btn.CreateGraphics.DrawImage(bmp, rec_image)
                rec_image = New Rectangle(btn.Height + 10, 5, btn.Width - (btn.Height + 10), btn.Height - 10)
                Dim drawFormat As New StringFormat
                drawFormat.LineAlignment = StringAlignment.Center
                btn.CreateGraphics.DrawString(Desc, font, Brushes.Black, rec_image, drawFormat)
                Select Case btn.Name
                    Case "btnPlaca" : btnDelChapa.Visible = False
                    Case "btnRevExt" : btnDelRevex.Visible = False
                    Case "btnRevInt" : btnDelRevin.Visible = False
                End Select
            End If
            ' Forces the hand-drawn content to be processed now rather than waiting for the next
            ' paint cycle.
            btn.Update()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the material search dialog filtered by the material types that suit the clicked panel,
    ''' and on OK stores the chosen code in Chapa, RevestimentoExt or RevestimentoInt. It then
    ''' rebuilds that panel's Tag, repaints the panel and redraws the piece preview so a new texture
    ''' shows at once.
    ''' </summary>
    Private Sub MatSelecionar(ByRef btn As Panel)
        Try
            Dim Pesquisa As New FrmPesquisa
            Pesquisa.EspMat = Me.EspMat

            ' Each panel limits the search to its own type codes; both coating panels use the same
            ' pair.
            Select Case btn.Name
                Case "btnPlaca"
                    ReDim Pesquisa.TipoMat(3) '0=MatBruto;1=Chapa
                    Pesquisa.TipoMat(0) = 0
                    Pesquisa.TipoMat(1) = 1
                    Pesquisa.TipoMat(2) = 2
                Case "btnRevExt"
                    ReDim Pesquisa.TipoMat(2)
                    Pesquisa.TipoMat(0) = 26
                    Pesquisa.TipoMat(1) = 27
                Case "btnRevInt"
                    ReDim Pesquisa.TipoMat(2)
                    Pesquisa.TipoMat(0) = 26
                    Pesquisa.TipoMat(1) = 27
            End Select

            Pesquisa.ShowDialog()
            If Pesquisa.DialogResult = DialogResult.OK Then
                ' The selected code is trimmed so the lookup by Codigo below matches the list
                ' entries.
                Dim codMat As String = Trim(Pesquisa.MatSelect)
                Dim cor As String = Nothing
                Dim texturaPlaca As String = Nothing

                SetMat(codMat, False)
                ' If the code is not in ListaMateriais, nothing on the form changes after SetMat.
                Dim mat As Materiais = ListaMateriais.Find(Function(p) p.Codigo = codMat)

                If Not IsNothing(mat) Then
                    ' The material description goes into the Tag's second field and its texture
                    ' path into the third, in the order DrawMaterial reads them.
                    texturaPlaca = mat.Descricao
                    cor = mat.Textura
                    Select Case btn.Name
                        Case "btnPlaca"
                            Chapa = codMat
                            btnPlaca.Invalidate()
                            btnPlaca.Tag = codMat + ";" + texturaPlaca + ";" + cor
                            DrawMaterial(btnPlaca)
                            btnDelChapa.Visible = True
                            btnPlaca.Update()
                        Case "btnRevExt"
                            RevestimentoExt = codMat

                            btnRevExt.Invalidate()
                            btnRevExt.Tag = codMat + ";" + texturaPlaca + ";" + cor
                            DrawMaterial(btnRevExt)
                            btnDelRevex.Visible = True
                            btnRevExt.Update()
                        Case "btnRevInt"
                            RevestimentoInt = codMat

                            btnRevInt.Invalidate()
                            btnRevInt.Tag = codMat + ";" + texturaPlaca + ";" + cor
                            DrawMaterial(btnRevInt)
                            btnDelRevin.Visible = True
                            btnRevInt.Update()
                    End Select
                    ' The preview area is fixed at 235x185, so the size check below is always
                    ' true.
                    Dim width, height
                    width = 235
                    height = 185
                    If CInt(width) > 0 And CInt(height) > 0 Then
                        PreviewPeca(Panel1, width, height, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)
                    End If
                End If
            End If
            Pesquisa.Dispose()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the click areas that Panel1_MouseClick tests: a 20-pixel strip along each side of
    ''' the preview rectangle drawn at (5,5), plus a central area. With 235x185 the top strip is
    ''' (9,5) 227x20, the bottom (9,170) 227x20, the left (5,9) 20x177, the right (220,9) 20x177 and
    ''' the centre (21,21) 193x143. Side strips overlap near the corners, so a corner click can hit
    ''' two sides.
    ''' </summary>
    Private Sub HitStatus(ByRef cc As Control, width As Single, height As Single)
        Dim w As Integer = CInt(width)
        Dim h As Integer = CInt(height)

        Dim pt As New Point(9, 5)
        Dim sz As New Size(w - 8, 20)
        Bsup = New Rectangle(pt, sz)

        pt = New Point(9, 5 + h - 20)
        sz = New Size(w - 8, 20)
        Binf = New Rectangle(pt, sz)

        pt = New Point(5, 9)
        sz = New Size(20, h - 8)
        BEsq = New Rectangle(pt, sz)

        pt = New Point(5 + w - 20, 9)
        sz = New Size(20, h - 8)
        Bdir = New Rectangle(pt, sz)

        pt = New Point(21, 21)
        sz = New Size(w - 42, h - 42)
        Bcen = New Rectangle(pt, sz)
    End Sub
    ''' <summary>
    ''' Owner-draws each band entry with a 15x15 colour swatch before its text; indexes 0 to 15 get
    ''' fixed colours, and higher indexes keep red.
    ''' </summary>
    Private Sub CbFitas_DrawItemDrawItem(sender As Object, e As DrawItemEventArgs) Handles CbFitas.DrawItem
        If CbFitas.Items.Count > 0 Then
            e.DrawBackground()
            Dim b As Brush = Brushes.Red
            Select Case e.Index
                Case 0 : b = Brushes.Red
                Case 1 : b = Brushes.Blue
                Case 2 : b = Brushes.Green
                Case 3 : b = Brushes.Yellow
                Case 4 : b = Brushes.Orange
                Case 5 : b = Brushes.SkyBlue
                Case 6 : b = Brushes.Magenta
                Case 7 : b = Brushes.Brown
                Case 8 : b = Brushes.Salmon
                Case 9 : b = Brushes.Olive
                Case 10 : b = Brushes.MidnightBlue
                Case 11 : b = Brushes.Lime
                Case 12 : b = Brushes.Gold
                Case 13 : b = Brushes.CadetBlue
                Case 14 : b = Brushes.DarkRed
                Case 15 : b = Brushes.Maroon
            End Select
            Dim rect As New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 15, 15)
            Using fnt As New Font("Tahoma", 10)
                ' Both branches draw the same swatch and text; index -1, used when no item is
                ' being drawn, is skipped.
                If e.Index <= 14 And e.Index > 0 Then
                    e.Graphics.FillRectangle(b, rect)
                    e.Graphics.DrawString(CbFitas.Items(e.Index).ToString,
                                          fnt, Brushes.Black,
                                          e.Bounds.X + 22, e.Bounds.Y + 1)
                ElseIf e.Index > -1 Then
                    e.Graphics.FillRectangle(b, rect)
                    e.Graphics.DrawString(CbFitas.Items(e.Index).ToString,
                                          fnt, Brushes.Black,
                                          e.Bounds.X + 22, e.Bounds.Y + 1)
                End If
            End Using
            e.DrawFocusRectangle()
        End If
    End Sub
    ''' <summary>
    ''' Paints the piece preview into the given control: a border, then the texture of the material
    ''' whose code is in Chapa stretched over a w x h rectangle at (5,5), or a plain fill with brush
    ''' c when there is no texture file. It then refreshes the click areas and draws the four edge
    ''' bands b1 to b4 (top, bottom, left, right as the callers pass them).
    ''' </summary>
    Private Sub PreviewPeca(ByRef cc As Control, width As Single, height As Single, c As Brush, b1 As String, b2 As String, b3 As String, b4 As String)
        Try
            _pt = New Point(5, 5)
            Dim w As Integer = CInt(width)
            Dim h As Integer = CInt(height)
            Dim Codigo As String = Trim(Chapa)
            Dim Path As String = Nothing
            Dim DescPlaca As String
            Dim mat As Materiais = ListaMateriais.Find(Function(g) g.Codigo = Codigo)
            If Not IsNothing(mat) Then
                Path = mat.Textura
                DescPlaca = mat.Descricao
            End If
            Dim g1 As Graphics = cc.CreateGraphics()
            _sz = New Size(w, h)
            _rectC = New Rectangle(_pt, _sz)
            Dim _pen As New Pen(c)
            g1.DrawRectangle(_pena, _rectC)
            ' A missing material leaves Path as Nothing, which File.Exists reports as False, so
            ' the plain fill is used.
            If System.IO.File.Exists(Path) Then
                Dim i As Image = Image.FromFile(Replace(Path, "\", "/"))
                ' Texture grain direction depends on the piece: for the listed horizontal-type
                ' codes the image is rotated when Rota is 0, for every other code when Rota is 1.
                Select Case PecaAtual.Codigo
                    Case "base", "prateleira", "tampo", "basei", "bases", "baseii", "baseis", "basesi", "basess", "topo", "topoa",
                     "topob", "topoc", "topod", "topoe"
                        If PecaAtual.Rota = 0 Then i.RotateFlip(RotateFlipType.Rotate270FlipX)
                    Case Else
                        If PecaAtual.Rota = 1 Then i.RotateFlip(RotateFlipType.Rotate270FlipX)
                End Select
                g1.DrawImage(i, _rectC)
                i.Dispose()
            Else
                g1.FillRectangle(c, _rectC)
            End If
            ' The click areas are recomputed on every repaint so they always match the size just
            ' drawn.
            HitStatus(cc, width, height)
            FitasPeca(5, 5, w, h, b1, b2, b3, b4, g1)
            _pen.Dispose()
            g1.Dispose()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Graficos: " + ex.Message + vbCrLf + ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Toggles edge bands for the clicked areas: an empty side takes the current band code Bcur, a
    ''' filled side is cleared. A click in the centre toggles all four sides independently, so with
    ''' only the top set it clears the top and sets the other three. The preview is then redrawn.
    ''' </summary>
    Private Sub Panel1_MouseClick(sender As Object, e As MouseEventArgs) Handles Panel1.MouseClick
        Dim width, height
        width = 235
        height = 185
        If CInt(width) > 0 And CInt(height) > 0 Then
            If Bsup.Contains(e.Location) Then
                ' Comparing a String to Nothing with = is also true for an empty string, so an
                ' empty code counts as no band.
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


            PreviewPeca(Panel1, width, height, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)
        End If
    End Sub
    ''' <summary>
    ''' Redraws the preview on each paint; drawing goes through CreateGraphics inside PreviewPeca
    ''' rather than the event's Graphics.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Dim width, height
        width = 235
        height = 185
        If CInt(width) > 0 And CInt(height) > 0 Then
            PreviewPeca(Panel1, width, height, Brushes.White, FitaSup, FitaInf, FitaEsq, FitaDir)
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected band current: the item text is split on "|" and the second field becomes
    ''' Bcur, so "A|B|C" gives "B". Its description from ListaFitas is shown when the code is found;
    ''' an empty list clears Bcur and shows "...".
    ''' </summary>
    Private Sub CbFitas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbFitas.SelectedIndexChanged
        If CbFitas.Items.Count > 0 Then
            Dim codigos() As String = CbFitas.SelectedItem.ToString.Split("|")
            Bcur = codigos(1)
            Dim mat As Fitas = ListaFitas.Find(Function(f) f.Codigo = Bcur)
            If Not IsNothing(mat) Then
                txtFitaSel.Text = mat.Descicao
            End If
        Else
            Bcur = Nothing
            txtFitaSel.Text = "..."
        End If

    End Sub

End Class
End Namespace
