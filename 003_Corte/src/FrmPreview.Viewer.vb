' Renders cutting plans (a sheet plus the pieces placed on it) in two ways: onto a caller's
' Graphics through the GPRINT object for PDF output, or into a Bitmap sized to a PictureBox or
' Panel for on-screen viewing. Both paths look up the material by codigo and set the trim (refilo)
' values. They then draw the sheet frame first, followed by every piece in xListaPedacos whose
' Plano and Codigo match, with a brush chosen from sbrush by the piece Id. DrawMultiViewCorte lays
' out one clickable thumbnail per entry of xIDsViewers, and clicking one clears the grid and
' passes the chosen index to DrawViewerCorte. The private CreateViewer and CreatePeça share the
' form fields CX, CY, _pt, _sz and _rectC, so CX and CY must be set before they run.
Imports System.Math
Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

#Region "Viewer"
    'draw the plano to pdf
    Public Function DrawViewerPDF(ByRef _g As Graphics, pt As Point, iv As Integer, codigo As String, comseq As Boolean, Optional ByVal blackwhite As Boolean = False) As Bitmap
        Dim img As Bitmap = Nothing
        ' When the material is not found, GPRINT.Mat keeps whatever value an earlier call left in
        ' it.
        Dim mat As Material = xListaMateriais.Find(Function(x) x.Codigo = codigo)
        If Not IsNothing(mat) Then GPRINT.Mat = mat
        Dim width, altura As Single
        width = 0
        altura = 0
        Dim b As Brush = Nothing
        Dim isSobra As Boolean = False
        ' A tipoPrint of 1 reads the sheet from xListaChapas and any other value reads it from
        ' xIDsViewers; iv must be a valid index into that list, and the same choice is repeated
        ' below for size and for CreateViewer.
        Dim plano As Integer = If(tipoPrint = 1, xListaChapas(iv).Plano, xIDsViewers(iv).Plano)
        ' The GPRINT drawing area starts 20 units right of and below pt and is bounded to 900 by
        ' 614.
        GPRINT.cX = pt.X + 20
        GPRINT.cY = pt.Y + 20
        GPRINT.MaxWidth = 900
        GPRINT.MaxHeight = 614
        GPRINT.Mypt = pt
        Try
            Dim j As Integer = 0
            Dim i As Integer = 0

            ' Both branches draw the sheet and its pieces; only the comseq branch also numbers the
            ' cuts and draws their sequence.
            If comseq Then
                j = 0
                i = 0
                ' If codigo is not in xListaMateriais, FindIndex returns -1, so the indexing below
                ' throws and the Catch shows the message box with nothing more drawn.
                Dim im As Integer = xListaMateriais.FindIndex(Function(x) x.Codigo = codigo)
                If xListaMateriais(im).Refilar = True Then
                    GPRINT.RefiloX = CSng(LbRx.Text)
                    GPRINT.RefiloY = CSng(LbRx.Text)
                Else
                    GPRINT.RefiloX = 0
                    GPRINT.RefiloY = 0
                End If
                If tipoPrint = 1 Then
                    width = xListaChapas(iv).Base
                    altura = xListaChapas(iv).Altura
                Else
                    width = xIDsViewers(iv).Base
                    altura = xIDsViewers(iv).Altura
                End If


                ' GPRINT.Base and Altura are set before CreateViewer and CreatePeça so that GPRINT
                ' works from this sheet's dimensions.
                GPRINT.Base = width
                GPRINT.Altura = altura
                If tipoPrint = 1 Then
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, width, altura, Brushes.BurlyWood, _g, xListaChapas(iv).eSobra, width, altura, False, False)
                Else
                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, width, altura, Brushes.BurlyWood, _g, xIDsViewers(iv).eSobra, width, altura, False, False)
                End If

                For j = 0 To xListaPedacos.Count - 1
                    If xListaPedacos(j).Plano = plano Then
                        If xListaPedacos(j).Codigo = codigo Then

                            ' Brush choice by Id: numeric "0" is a leftover (sobra) drawn with
                            ' sbrush(0). Any other numeric Id n uses sbrush(n + 1), so Id 3 uses
                            ' sbrush(4) and sbrush must hold at least n + 2 brushes. The text "s"
                            ' also uses sbrush(0) but is not flagged sobra, and any other text
                            ' uses sbrush(1).
                            isSobra = False
                            If IsNumeric(xListaPedacos(j).Id) Then
                                If xListaPedacos(j).Id = CStr(0) Then
                                    isSobra = True
                                    b = sbrush(0)
                                Else
                                    isSobra = False
                                    b = sbrush(CInt(xListaPedacos(j).Id) + 1)
                                End If
                            Else
                                Select Case xListaPedacos(j).Id
                                    Case "s"
                                        isSobra = False
                                        b = sbrush(0)
                                    Case Else
                                        isSobra = False
                                        b = sbrush(1)
                                End Select
                            End If

                            ' In black and white mode every piece is filled white and the computed
                            ' brush is ignored, but isSobra is still passed.
                            If blackwhite Then
                                GPRINT.CreatePeça(_g, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                           Brushes.White, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, False, xListaPedacos(j))
                            Else
                                GPRINT.CreatePeça(_g, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                           b, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, False, xListaPedacos(j))
                            End If

                        End If
                    End If
                    ' Lets the form process pending messages between pieces so the window keeps
                    ' responding during long plans.
                    Application.DoEvents()
                Next
                j = 0

                Dim f As Integer = 0
                Dim q As Integer = 0
                Dim s As Integer = 0
                ' First pass over the cuts of this plano: an unset Fase of 0 is promoted to 1 in
                ' the shared list itself, and q ends as the highest phase found.
                For i = 0 To xListaCortes.Count - 1
                    If xListaCortes(i).Plano = plano Then
                        If xListaCortes(i).Fase = 0 Then xListaCortes(i).Fase = 1
                        If xListaCortes(i).Fase > q Then q = xListaCortes(i).Fase
                    End If
                Next

                i = 0
                ' Numbers cuts phase by phase, in list order within each phase. With phases 2, 1,
                ' 2 in list order, the phase 1 cut gets 1 and the two phase 2 cuts get 2 and 3;
                ' Sequencia is written back into xListaCortes.
                For f = 1 To q
                    For i = 0 To xListaCortes.Count - 1
                        If xListaCortes(i).Plano = plano And xListaCortes(i).Fase = f Then
                            s += 1
                            xListaCortes(i).Sequencia = s
                        End If
                    Next
                    i = 0
                    Application.DoEvents()
                Next
                i = 0
                q = 0
                s = 0
                For i = 0 To xListaCortes.Count - 1
                    ' Cuts marked Ok still took a number in the sequence above but are not drawn.
                    If xListaCortes(i).Plano = plano And xListaCortes(i).Fase <> 0 And xListaCortes(i).Ok = False Then
                        GPRINT.DrawSequencia(xListaCortes(i).Sequencia, _g, xListaCortes(i).X1, xListaCortes(i).Y1, xListaCortes(i).X2, xListaCortes(i).Y2, xListaCortes(i).Texto, xListaCortes(i).Plano, width, altura, False, False)
                    End If
                    Application.DoEvents()
                Next
                i = 0
            Else
                j = 0
                i = 0
                Dim im As Integer = xListaMateriais.FindIndex(Function(x) x.Codigo = codigo)
                If xListaMateriais(im).Refilar = True Then
                    GPRINT.RefiloX = CSng(LbRx.Text)
                    GPRINT.RefiloY = CSng(LbRx.Text)
                Else
                    GPRINT.RefiloX = 0
                    GPRINT.RefiloY = 0
                End If
                If tipoPrint = 1 Then
                    width = xListaChapas(iv).Base
                    altura = xListaChapas(iv).Altura
                Else
                    width = xIDsViewers(iv).Base
                    altura = xIDsViewers(iv).Altura
                End If
                GPRINT.Base = width
                GPRINT.Altura = altura

                ' Here the trailing base and altura arguments are read again from the sheet
                ' record, which holds the same values as width and altura.
                If tipoPrint = 1 Then
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, width, altura, _
                                        Brushes.BurlyWood, _g, xListaChapas(iv).eSobra, xListaChapas(iv).Base, xListaChapas(iv).Altura, False, False)
                Else
                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, width, altura, _
                            Brushes.BurlyWood, _g, xIDsViewers(iv).eSobra, xIDsViewers(iv).Base, xIDsViewers(iv).Altura, False, False)
                End If


                For j = 0 To xListaPedacos.Count - 1
                    If xListaPedacos(j).Plano = plano Then
                        If xListaPedacos(j).Codigo = codigo Then

                            isSobra = False
                            If IsNumeric(xListaPedacos(j).Id) Then
                                If xListaPedacos(j).Id = CStr(0) Then
                                    isSobra = True
                                    b = sbrush(0)
                                Else
                                    isSobra = False
                                    b = sbrush(CInt(xListaPedacos(j).Id) + 1)
                                End If
                            Else
                                Select Case xListaPedacos(j).Id
                                    Case "s"
                                        isSobra = False
                                        b = sbrush(0)
                                    Case Else
                                        isSobra = False
                                        b = sbrush(1)
                                End Select
                            End If

                            If blackwhite Then
                                GPRINT.CreatePeça(_g, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                           Brushes.White, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, False, xListaPedacos(j))
                            Else
                                GPRINT.CreatePeça(_g, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                           b, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, False, xListaPedacos(j))
                            End If

                        End If
                    End If
                    Application.DoEvents()
                Next
                j = 0
            End If
        Catch ex As Exception
            ' Any failure, such as a bad index or non-numeric LbRx text, stops the drawing and is
            ' reported to the user instead of propagating.
            MsgBox("DrawViewer: " & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        img = img
        ' img keeps its initial Nothing, so callers get the result through _g, not through the
        ' return value.
        Return img
    End Function
    'DrawViewer imagem 
    Public Function DrawViewerMultiViewCorte(iv As Integer, codigo As String, comseq As Boolean, ByRef ctrl As Control, Optional ByVal blackwhite As Boolean = False) As Bitmap
        Dim img As Bitmap = Nothing
        Dim width, altura As Single
        width = 0
        altura = 0
        Dim b As Brush = Nothing
        Dim isSobra As Boolean = False
        Dim multi As Boolean = False
        Dim bmp As Bitmap
        Dim gr As Graphics
        ' A PictureBox means a grid thumbnail with a 5 pixel margin and multi set to True;
        ' anything else is cast to Panel with a 30 pixel margin. A control that is neither throws
        ' here, outside the Try. For a 225 by 150 thumbnail the bounded area is 215 by 140.
        If TypeOf ctrl Is PictureBox Then
            Dim pc As PictureBox = CType(ctrl, PictureBox)
            multi = True
            ' CX, CY, MaxWidth and MaxHeight are form fields shared with CreateViewer and
            ' CreatePeça, so they must be set before those calls.
            CX = 5
            CY = 5
            MaxWidth = CSng(pc.Width - 10)
            MaxHeight = CSng(pc.Height - 10)
            ' The bitmap matches the control size, so the control must already have its final size
            ' when this method is called.
            bmp = New Bitmap(pc.Width, pc.Height)
            gr = Graphics.FromImage(bmp)
        Else 'call view da tela de corte
            Dim pn As Panel = CType(ctrl, Panel)
            CX = 30
            CY = 30
            MaxWidth = CSng(pn.Width - 70)
            MaxHeight = CSng(pn.Height - 70)
            bmp = New Bitmap(pn.Width, pn.Height)
            gr = Graphics.FromImage(bmp)
        End If

        Try
            Dim j As Integer = 0

            j = 0
            Dim im As Integer = xListaMateriais.FindIndex(Function(x) x.Codigo = codigo)
            If xListaMateriais(im).Refilar = True Then
                GPRINT.RefiloX = RX
                GPRINT.RefiloY = RY
            Else
                RefiloX = 0
                RefiloY = 0
            End If
            width = xIDsViewers(iv).Base
            altura = xIDsViewers(iv).Altura
            ' The sheet size passed last comes from the lbPBase and lbPAltura labels, which must
            ' hold numbers; otherwise the conversion throws and the method returns Nothing.
            CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, width, altura, Brushes.BurlyWood, gr, xIDsViewers(iv).eSobra, CSng(lbPBase.Text), CSng(lbPAltura.Text), , multi)
            For j = 0 To xListaPedacos.Count - 1
                ' Pieces are matched on the sheet's Plano and the material codigo, using the same
                ' brush rules as DrawViewerPDF.
                If xListaPedacos(j).Plano = xIDsViewers(iv).Plano Then
                    If xListaPedacos(j).Codigo = codigo Then

                        isSobra = False
                        If IsNumeric(xListaPedacos(j).Id) Then
                            If xListaPedacos(j).Id = CStr(0) Then
                                isSobra = True
                                b = sbrush(0)
                            Else
                                isSobra = False
                                b = sbrush(CInt(xListaPedacos(j).Id) + 1)
                            End If
                        Else
                            Select Case xListaPedacos(j).Id
                                Case "s"
                                    isSobra = False
                                    b = sbrush(0)
                                Case Else
                                    isSobra = False
                                    b = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            CreatePeça(gr, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                       Brushes.White, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, multi)
                        Else
                            CreatePeça(gr, xListaPedacos(j).Id, xListaPedacos(j).Descricao, xListaPedacos(j).Rotaciona, xListaPedacos(j).Base, xListaPedacos(j).Altura, xListaPedacos(j).X, xListaPedacos(j).Y, _
                                       b, codigo, width, altura, xListaPedacos(j).BordaS, xListaPedacos(j).BordaI, xListaPedacos(j).BordaE, xListaPedacos(j).BordaD, isSobra, multi)
                        End If

                    End If
                End If
            Next
            j = 0
            ' img is set only after every piece is drawn, which lets the Finally below tell
            ' success from failure.
            img = bmp
        Catch ex As Exception

        Finally
            ' The Graphics is always released. The bitmap is disposed only when drawing failed;
            ' otherwise the caller owns it, and a failed call returns Nothing.
            gr.Dispose()
            If IsNothing(img) Then bmp.Dispose()
        End Try

        img = img
        Return img
    End Function
    'antigo
    Public Sub DrawMultiViewCorte()
        ' Marks the panel for repaint before the thumbnails are rebuilt.
        Panel1.Invalidate(Panel1.Region)
        If Not IsNothing(xIDsViewers) Then
            Dim ncolunas As Integer = 4
            ' Rows are count / 4 rounded up. Assigning count / 4 to an Integer rounds to the
            ' nearest value (to even on .5), and the Single comparison adds a row when that
            ' rounding went down. For 5 sheets, 1.25 rounds to 1 and becomes 2; for 10, 2.5 rounds
            ' to 2 and becomes 3; for 6, 1.5 rounds to 2 and stays 2.
            Dim mod2 As Single = xIDsViewers.Count / 4
            Dim nlinhas As Integer = xIDsViewers.Count / 4
            If mod2 > nlinhas Then
                nlinhas = nlinhas + 1
            End If
            ' With no sheets one row is still looped, but ncolunas becomes 0 below, so no cell is
            ' created.
            If nlinhas < 1 Then
                nlinhas = 1
            End If
            ' Each thumbnail cell is 225 by 150 pixels with a 5 pixel gap between cells.
            Dim width As Integer = 225
            Dim altura As Integer = 150
            Dim area As Integer = width * altura

            Dim r1 As Rectangle
            Dim ipt As Point = New Point(5, 5)
            Dim pt1 As Point = New Point(ipt.X, ipt.Y)
            Dim sz1 As Size = New Size(width, altura)
            ' ixchMult counts the thumbnails placed and serves as each new thumbnail's index into
            ' xIDsViewers.
            ixchMult = 0
            If xIDsViewers.Count < ncolunas Then
                ncolunas = xIDsViewers.Count
            End If
            Dim posX As Integer = ipt.X
            Dim posY As Integer = ipt.Y
            Dim i, j As Integer
            For i = 1 To nlinhas
                If i = 1 Then

                    posY = ipt.Y
                Else
                    ' Rows step by cell height plus the gap, so row 2 starts at 5 + 155 = 160.
                    posY = ipt.Y + (ipt.Y + altura) * CInt(i - 1)
                End If
                For j = 1 To ncolunas
                    If j = 1 Then
                        posX = ipt.X
                    Else
                        ' Columns step by cell width plus the gap, so column 3 starts at 5 + 2 *
                        ' 230 = 465.
                        posX = ipt.X + (ipt.X + width) * CInt(j - 1)
                    End If

                    ' Runs at most once per cell because of Exit For. Once ixchMult reaches
                    ' xIDsViewers.Count nothing more is placed, so the last row may be partly
                    ' filled.
                    For k As Integer = ixchMult To xIDsViewers.Count - 1
                        pt1 = New Point(posX, posY)
                        r1 = New Rectangle(pt1, sz1)
                        Dim p As New PictureBox
                        p.Parent = Panel1
                        ' Size is set before DrawViewerMultiViewCorte runs because that method
                        ' sizes its bitmap and drawing area from the PictureBox.
                        p.Size = r1.Size
                        p.Location = r1.Location
                        p.Name = "p" & CStr(ixchMult)
                        ' Tag holds the sheet index that btn_CLick reads back to open this sheet.
                        p.Tag = ixchMult
                        p.BackColor = Color.White
                        p.Cursor = Cursors.Hand
                        p.BackgroundImageLayout = ImageLayout.Zoom
                        ' The thumbnail is drawn without the cut sequence and is scaled into the
                        ' box through Zoom layout.
                        p.BackgroundImage = DrawViewerMultiViewCorte(ixchMult, ToolCbxChapas.SelectedItem, False, p)
                        AddHandler p.Click, AddressOf btn_CLick
                        Panel1.Controls.Add(p)
                        ixchMult += 1
                        Exit For
                    Next
                Next
            Next
        End If
    End Sub
    'chamada pelo view de corte
    Private Sub btn_CLick(sender As Object, e As EventArgs)
        ' Clearing flagMultiView stops btn_Paint from redrawing thumbnails.
        flagMultiView = False
        ' Tag was stored as an Integer; it is converted through String back into the sheet index.
        Dim nt As String = CType(sender, PictureBox).Tag
        ixch = CInt(nt)
        ' Removes every thumbnail so the panel shows only the selected sheet.
        Panel1.Controls.Clear()
        btnProxima.Enabled = True
        btnAnterior.Enabled = True
        btnSequencia.Enabled = True
        ' A Duplicatas of 0 is shown as quantity 1, so for ixch 2, qtchapas 7 and no duplicates
        ' the label reads "3 de 7 - Quantidade ( 1 )".
        If xIDsViewers(ixch).Duplicatas <> 0 Then
            lbNroPlano.Text = CStr(ixch + 1) & " de " & CStr(qtchapas) & " - Quantidade ( " & xIDsViewers(ixch).Duplicatas & " )"
        Else
            lbNroPlano.Text = CStr(ixch + 1) & " de " & CStr(qtchapas) & " - Quantidade ( " & CStr(1) & " )"
        End If
        ' Draws the selected sheet into the whole Panel1, without the cut sequence.
        DrawViewerCorte(ixch, ToolCbxChapas.SelectedItem, False, Panel1, False)
    End Sub
    'paint event
    Private Sub btn_Paint(sender As Object, e As PaintEventArgs)
        ' Acts only while the grid of thumbnails is showing, since btn_CLick clears this flag.
        If flagMultiView = True Then
            Dim pic As PictureBox = CType(sender, PictureBox)
            DrawViewerMultiViewCorte(pic.Tag, ToolCbxChapas.Text, False, pic)
        End If
    End Sub
#End Region
#Region "Viewer Private"


    Private Sub CreateViewer(ByVal passo As Integer, ByVal i As Integer, ByVal cod As String, ByVal count As Integer, _
                              ByVal width As Single, ByVal height As Single, _
                               ByVal c As Brush, ByRef _g As Graphics, ByVal tipo As Integer, ByVal base As Single, ByVal altura As Single, Optional ByVal print As Boolean = False, _
                               Optional ByVal multi As Boolean = False)
        Try
            Dim wid As Integer = CInt((width + 0) * ScaleSet(width, height))
            Dim hei As Integer = CInt((height + 0) * ScaleSet(width, height))
            Dim cwid As Integer = CInt(CX * 2)
            Dim chei As Integer = CInt(CY * 2)
            ' The sheet origin becomes (CX, CY) and _rectC is rebuilt with whatever _sz currently
            ' holds; pieces drawn afterwards are offset from this corner, and any error is
            ' swallowed.
            _pt = New Point(CInt(CX), CInt(CY))
            _rectC = New Rectangle(_pt, _sz)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CreatePeça(ByRef _g As Graphics, ByVal i As String, ByVal cod As String, ByVal count As Integer, _
                              ByVal width As Single, ByVal height As Single, ByVal xx As Single, ByVal yy As Single, _
                               ByVal c As Brush, codemat As String, basemat As Single, alturamat As Single, _
                               b1 As String, b2 As String, b3 As String, b4 As String, Optional ByVal sobra As Boolean = False, Optional ByVal multi As Boolean = False)

        Dim mat As Material

        ' Predicate used to find the piece's material so its type can change the drawn height.
        Dim currentObj = Function(f As Material) f.Codigo = codemat

        ' Any drawing error is ignored and the piece is simply not drawn.
        Try
            ' Position and size use one ScaleSet factor for the whole sheet, then are offset by CX
            ' and CY. If ScaleSet returned 0.5 with CX at 30, a piece at X 400 and 600 wide would
            ' start at 230 and be 300 pixels wide.
            xx = xx * ScaleSet(basemat, alturamat)
            yy = yy * ScaleSet(basemat, alturamat)
            _pt = New Point(CInt(CX + xx), CInt(CY + yy))
            Dim w As Integer = CInt(width * ScaleSet(basemat, alturamat))
            Dim h As Integer = CInt(height * ScaleSet(basemat, alturamat))


            mat = xListaMateriais.Find(currentObj)
            If Not IsNothing(mat) Then
                ' For these material types the drawn height is fixed at 15 pixels, whatever the
                ' piece height.
                If mat.Tipo = Material.Tipos.Faqueada Or mat.Tipo = Material.Tipos.BrancoTxt Or mat.Tipo = Material.Tipos.BeRusticoU Or mat.Tipo = Material.Tipos.BeRusticoL Then
                    h = 15
                End If
            End If

            _sz = New Size(w, h)
            _rectC = New Rectangle(_pt, _sz)
            ' The outline is drawn before the fill, both on the same rectangle.
            _g.DrawRectangle(_pena, _rectC)
            _g.FillRectangle(c, _rectC)

            ' Edge bands b1 to b4 are drawn only for real pieces, not for leftovers, using the
            ' already scaled position and size.
            If sobra = False Then
                FitasPeca(CX + xx, CY + yy, w, h, b1, b2, b3, b4, _g)
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
