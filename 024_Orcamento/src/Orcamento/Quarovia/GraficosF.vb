' Draws rectangular parts with GDI+ onto a caller's Graphics: the outline, coloured edge bands,
' dimension lines and machining marks, plus a highlighted part and cut-sequence markers over a
' scaled sheet, and previews of label sheets and single labels. Callers must set cX, cY, MaxWidth,
' MaxHeight and Unit first, because every scale and position is worked out from them. CreatePeça
' stores its scale in mt, and UsinagensPeca reads it, so those two must run in that order. Band
' colours come from Globals.ListaMateriais (type 5 gives gray) or otherwise from the code's
' position in Globals.ListaFitas through GetFitaCount. The fields _pt, _sz, _rect and _rectC are
' overwritten by each drawing call, so one instance should draw one thing at a time.
Imports System.Drawing.Drawing2D

Namespace Orcamento.Quarovia
Public Class GraficosF

    Private _mat As Materiais
    Private _Mypt As Point 'deslocamento em relação ao Form, PictureBox, etc
    Private _cx As Integer = 0 'centro em relação ao Form, PictureBox, etc
    Private _cy As Integer = 0 'centro em relação ao Form, PictureBox, etc
    Private _MaxWidth As Single = 0 'w do Form, PictureBox, etc
    Private _MaxHeight As Single = 0 'h do Form, PictureBox, etc
    Private _Unit As Integer = 10 '10 milimetros
    ''' <summary>
    ''' Scratch geometry shared by the drawing methods; each call overwrites them, and no value is
    ''' carried from one call to the next.
    ''' </summary>
    Private _rect As Rectangle
    Private _rectC As Rectangle
    Private _pt As Point
    Private _sz As Size
    ''' <summary>
    ''' One-pixel black pen for the part and label outlines, shared by CreatePeça and
    ''' DrawGraficoEtiqueta and kept for the object's lifetime.
    ''' </summary>
    Private _pena As Pen = New Pen(Brushes.Black, 1)
    Private Shared _rnd As New Random()
    ''' <summary>
    ''' Pixels per drawing unit chosen by ScaleSet in CreatePeça; UsinagensPeca multiplies machining
    ''' sizes and positions by it, so it holds the value of the last part drawn.
    ''' </summary>
    Private mt As Single = 1

    Public Sub New()
    End Sub

    Public Property Mat As Materiais
        Get
            Return Me._mat
        End Get
        Set(ByVal Value As Materiais)
            Me._mat = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is kept as an Integer, so a fraction is rounded by CInt with banker's rounding:
    ''' 12.5 becomes 12 and 13.5 becomes 14. cY behaves the same.
    ''' </summary>
    Public Property cX() As Single
        Get
            Return Me._cx
        End Get
        Set(ByVal Value As Single)
            Me._cx = CInt(Value)
        End Set
    End Property
    Public Property cY() As Single
        Get
            Return Me._cy
        End Get
        Set(ByVal Value As Single)
            Me._cy = CInt(Value)
        End Set
    End Property
    ''' <summary>
    ''' Limit used by ScaleSet for the part's pixel width. It is also the width of the title box in
    ''' CotasPeça. A limit left at 0 gives a scale of 0 and collapses the drawing to a point.
    ''' </summary>
    Public Property MaxWidth() As Single
        Get
            Return Me._MaxWidth
        End Get
        Set(ByVal Value As Single)
            Me._MaxWidth = Value
        End Set
    End Property
    Public Property MaxHeight() As Single
        Get
            Return Me._MaxHeight
        End Get
        Set(ByVal Value As Single)
            Me._MaxHeight = Value
        End Set
    End Property
    Public Property Mypt() As Point
        Get
            Return Me._Mypt
        End Get
        Set(ByVal Value As Point)
            Me._Mypt = Value
        End Set
    End Property
    ''' <summary>
    ''' Multiplier applied to the part's Base and Altura before scaling. It is also applied to the
    ''' dimension figures, so the labels show Base * Unit and not the raw Base.
    ''' </summary>
    Public Property Unit() As Integer
        Get
            Return Me._Unit
        End Get
        Set(ByVal Value As Integer)
            Me._Unit = Value
        End Set
    End Property
    ''' <summary>
    ''' Draws one part at (cX, cY), scaled to fit MaxWidth × MaxHeight. It then draws the bands, the
    ''' dimensions and title, and the machining, in that order. Any exception, including a null
    ''' ListaUsinagens, is shown in a message box and stops the rest of the drawing.
    ''' </summary>
    Public Sub CreatePeça(ByRef g As Graphics, peca As Pecas)
        Try
            'global para todas as peças
            _pt = New Point(CInt(cX), CInt(cY))
            ' The scale is stored in the field so UsinagensPeca can reuse it. Example: Base 200,
            ' Altura 100 and Unit 10 give 2000 × 1000; with an 800 × 600 limit, mt is 0.4. A zero
            ' Base and Altura give a scale that is not finite, and the CInt below then fails into
            ' the Catch.
            mt = ScaleSet(peca.Base * Unit, peca.Altura * Unit)
            ' One pixel is taken off because DrawRectangle paints width + 1 pixels. The outline
            ' then spans exactly the scaled size: 2000 × 0.4 = 800 gives a 799 argument and 800
            ' painted pixels.
            _sz = New Size(CInt(peca.Base * Unit * mt) - 1, CInt(peca.Altura * Unit * mt) - 1)
            _rectC = New Rectangle(_pt, _sz)
            g.DrawRectangle(_pena, _rectC)
            ' Find returns the first machining on that face or Nothing, so each flag only says
            ' whether face 0 or face 1 has any machining at all.
            Dim usTetoFace0 As Boolean = Not IsNothing(peca.ListaUsinagens.Find(Function(f) f.Face = 0))
            Dim usTetoFace1 As Boolean = Not IsNothing(peca.ListaUsinagens.Find(Function(f) f.Face = 1))
            ' A 10-pixel blue circle centred on the bottom-left corner. This is the point
            ' UsinagensPeca measures machining coordinates from, because it flips Y upward from
            ' the bottom edge.
            Dim ptn As Point = New Point(cX - 5, (cY + CInt(peca.Altura * Unit * mt)) - 5)
            g.DrawEllipse(Pens.Blue, New Rectangle(ptn, New Size(10, 10)))
            Dim direcTeto As String = " ( Face frente )"
            Dim ambasFaces As Boolean = False
            ' Not binds tighter than And, so this means face 1 machined and face 0 not. Only then
            ' is the part shown from the back, and F3 and F4 are swapped so the left and right
            ' bands mirror.
            If Not usTetoFace0 And usTetoFace1 Then
                direcTeto = " ( Face atrás )"
                'espelha fitas
                FitasPeca(cX, cY, CInt(peca.Base * Unit * mt), CInt(peca.Altura * Unit * mt), peca.F1, peca.F2, peca.F4, peca.F3, g)
            Else
                ' Both faces machined only changes the caption and sets ambasFaces. The bands keep
                ' their normal order, and mirroring is left to UsinagensPeca per machining. With
                ' no machining, or face 0 only, the caption stays on the front face.
                If usTetoFace0 And usTetoFace1 Then
                    direcTeto = " ( Ambas as faces )"
                    ambasFaces = True
                End If
                FitasPeca(cX, cY, CInt(peca.Base * Unit * mt), CInt(peca.Altura * Unit * mt), peca.F1, peca.F2, peca.F3, peca.F4, g)
            End If
            ' The pixel size places the dimension lines, but the figures passed for the text are
            ' Base * Unit and Altura * Unit, not scaled, so the labels show real sizes.
            CotasPeça(cX, cY, CInt(peca.Base * Unit * mt), CInt(peca.Altura * Unit * mt), g, (peca.Base * Unit), (peca.Altura * Unit), peca.Descricao & direcTeto, peca.Codigo)
            ' Must run after mt is set above, since UsinagensPeca scales with the field and not
            ' with a parameter.
            UsinagensPeca(cX, cY, CInt(peca.Base * Unit * mt), CInt(peca.Altura * Unit * mt), peca, g, ambasFaces)
        Catch ex As Exception
            MsgBox("CreatePeca: " & ex.Message & vbCr & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Draws a dotted dimension line under the part and one to its right, each with short end ticks
    ''' and its figure. It also writes the description as a title at the top of the surface. Fonts,
    ''' the pen and the format are created and disposed here.
    ''' </summary>
    Private Sub CotasPeça(px As Integer, py As Integer, wVirtual As Single, hVirtual As Single, ByRef g As Graphics,
                          la As Single, al As Single,
                          desc As String, id As String)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.FormatFlags = StringFormatFlags.DisplayFormatControl
        ' Fixed boxes for the figure text: 200 × 22 across for the base, 22 × 200 upright for the
        ' height. Text is centred inside them, so a figure wider than the box is clipped.
        Dim szHorz As New Size(200, 22)
        Dim szVert As New Size(22, 200)
        Dim rHorz As Rectangle, rVert As Rectangle
        Dim pene As Pen = New Pen(Brushes.Black, 1)
        pene.DashStyle = DashStyle.Dot
        Dim fonte As Font = New Font("Calibri", 10)
        Dim brush As Brush = Brushes.Black
        Dim pt0 As New Point(px, py)
        Dim Margunitsup As Integer = 2
        Dim Margunit As Integer = 15

        Dim Marg As Integer = Margunitsup + Margunit
        ' The base line runs the full scaled width, 15 pixels below the bottom edge.
        Dim posP1 As New Point(px, hVirtual + py + Margunit)
        Dim posP2 As New Point(px + wVirtual, hVirtual + py + Margunit)
        ' Centres the 200-pixel text box under the line. With px 40 and wVirtual 500, X is 40 +
        ' 250 − 100 = 190, so the box spans 190–390 around the midpoint 290. It sits 17 pixels
        ' below the edge, just under the line.
        Dim ptHorz As New Point(px + ((wVirtual / 2) - (szHorz.Width / 2)), hVirtual + py + Marg)
        rHorz = New Rectangle(ptHorz, szHorz)
        'Textos medidas
        'Base
        g.DrawLine(pene, posP1, posP2)
        g.DrawString(la, fonte, brush, rHorz, sf)
        ' Ticks at each end of the base line, running from 2 to 17 pixels below the part edge.
        Dim p1 As New Point(px, hVirtual + py + Margunitsup)
        Dim p2 As New Point(px, hVirtual + py + Margunit + Margunitsup)
        g.DrawLine(pene, p1, p2)
        Dim p3 As New Point(px + wVirtual, hVirtual + py + Margunitsup)
        Dim p4 As New Point(px + wVirtual, hVirtual + py + Margunit + Margunitsup)
        g.DrawLine(pene, p3, p4)
        ''Altura
        Dim posP3 As New Point(px + wVirtual + Margunit, py)
        Dim posP4 As New Point(px + wVirtual + Margunit, py + hVirtual)
        ' The height text box sits 12 pixels right of the part (17 − 5), centred vertically on it.
        ' The height line itself runs 15 pixels to the right of the part's right edge.
        Dim ptVert As New Point(px + wVirtual + Marg - 5, (py + (hVirtual / 2) - (szVert.Height / 2)))
        rVert = New Rectangle(ptVert, szVert)
        g.DrawLine(pene, posP3, posP4)
        ' The format is switched to vertical only after the base figure is drawn. Moving the base
        ' DrawString below this line would turn it upright too.
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(al, fonte, brush, rVert, sf)
        Dim p5 As New Point(px + wVirtual + Margunitsup, py)
        Dim p6 As New Point(px + wVirtual + Margunit + Margunitsup, py)
        g.DrawLine(pene, p5, p6)
        Dim p7 As New Point(px + wVirtual + Margunitsup, py + hVirtual)
        Dim p8 As New Point(px + wVirtual + Margunit + Margunitsup, py + hVirtual)
        g.DrawLine(pene, p7, p8)
        ' Comparing with Nothing treats it as an empty string, so a description that is empty or
        ' only spaces draws no title.
        If Trim(desc) <> Nothing Then
            Dim ft As New Font("Calibri", 12, FontStyle.Bold)
            ' The title is placed at y = 3 of the whole surface, not relative to py, and is as
            ' wide as MaxWidth. Text that does not fit in its 17-pixel height is clipped.
            Dim rp As New Rectangle(px, 3, MaxWidth, 17)
            g.DrawString(desc, ft, brush, rp)
            ft.Dispose()
        End If
        pene.Dispose()
        fonte.Dispose()
    End Sub
    ''' <summary>
    ''' Draws up to four edge bands as lines just inside the outline: b1 along the top, b2 along the
    ''' bottom, b3 down the left and b4 down the right. An empty or null code skips that edge. Each
    ''' edge picks its pen the same way, so a change to the colour rule must be made in all four
    ''' blocks.
    ''' </summary>
    Private Sub FitasPeca(px As Single, py As Single, width As Single, height As Single, b1 As String, b2 As String, b3 As String, b4 As String, ByRef g As Graphics)
        _pt = New Point(CInt(px), CInt(py))
        Dim pene As Pen = New Pen(Brushes.Red, 2)
        pene.DashStyle = DashStyle.Dash
        If b1 <> Nothing Then
            ' A code found in the material list with Tipo 5 gets a 4-pixel gray pen. If the list
            ' is not loaded, or the code is not in it, the palette below is used.
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b1)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 4)
                        ' Jumping to the label skips the DashStyle line after the Select, so the
                        ' gray band is drawn solid while palette bands are dashed.
                        GoTo FFace1
                    End If
                End If
            End If
            ' The colour is the code's position in Globals.ListaFitas. An index of 16 or more
            ' matches no Case, so the pen from the previous edge (red for the first edge) is kept
            ' and then set to dashed.
            Dim i As Integer = GetFitaCount(b1)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
            pene.DashStyle = DashStyle.Dash
' Top band: 2 pixels below the top edge, from 2 pixels in on the left to 3 pixels in on the right.
FFace1:     Dim p1 As New Point(CInt(px + 2), CInt(py + 2))
            Dim p2 As New Point(CInt(px - 3 + width), CInt(py + 2))
            g.DrawLine(pene, p1, p2)
        End If
        If b2 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b2)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 4)
                        GoTo FFace2
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b2)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
            pene.DashStyle = DashStyle.Dash
' Bottom band, 2 pixels above the bottom edge, with the same horizontal insets as the top.
FFace2:     Dim p1 As New Point(CInt(px + 2), CInt(py - 2 + height))
            Dim p2 As New Point(CInt(px - 3 + width), CInt(py - 2 + height))
            g.DrawLine(pene, p1, p2)
        End If
        If b3 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b3)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 4)
                        GoTo FFace3
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b3)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
            pene.DashStyle = DashStyle.Dash
' Left band, 2 pixels in from the left edge, running from 2 pixels below the top to 2 pixels above
' the bottom.
FFace3:     Dim p1 As New Point(CInt(px + 2), CInt(py + 2))
            Dim p2 As New Point(CInt(px + 2), CInt(py - 2 + height))
            g.DrawLine(pene, p1, p2)
        End If
        If b4 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b4)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 4)
                        GoTo FFace4
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b4)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
            pene.DashStyle = DashStyle.Dash
' Right band, 2 pixels in from the right edge, over the same vertical span as the left.
FFace4:     Dim p1 As New Point(CInt(px - 2 + width), CInt(py + 2))
            Dim p2 As New Point(CInt(px - 2 + width), CInt(py - 2 + height))
            g.DrawLine(pene, p1, p2)
        End If
    End Sub
    ''' <summary>
    ''' Draws each machining of the part in black, placed from cX, cY and the field mt rather than
    ''' from px and py. base and altura are the scaled part size in pixels. faces is true when both
    ''' main faces are machined, and in that case some operations are mirrored horizontally.
    ''' </summary>
    Private Sub UsinagensPeca(px As Single, py As Single, base As Single, altura As Single, peca As Pecas, g As Graphics, faces As Boolean)
        Dim us = peca.ListaUsinagens.Find(Function(c) c.Tipo = 1) 'defini a face via usinagem de encosto
        ' Stays -1 when no machining has Tipo 1. Every face 0 or 1 machining then differs from it,
        ' so all of them are mirrored when faces is true.
        Dim f_enc = -1
        If Not IsNothing(us) Then
            f_enc = us.Face
        End If
        For i = 0 To peca.ListaUsinagens.Count - 1
            Dim tipo = peca.ListaUsinagens(i).Tipo
            Dim face = peca.ListaUsinagens(i).Face
            ' Depth, diameter and corners are multiplied by mt alone, without Unit, unlike the
            ' outline, which uses Base * Unit * mt.
            Dim QUs = peca.ListaUsinagens(i).Prof * mt
            Dim DUs = peca.ListaUsinagens(i).Diam * mt
            Dim x0 = peca.ListaUsinagens(i).X0 * mt
            Dim y0 = peca.ListaUsinagens(i).Y0 * mt
            ' After this, x1 and y1 are the scaled width and height of the machining (X1 − X0 and
            ' Y1 − Y0), not a second corner.
            Dim x1 = (peca.ListaUsinagens(i).X1 * mt) - x0
            Dim y1 = (peca.ListaUsinagens(i).Y1 * mt) - y0
            x0 = cX + x0
            ' Y is measured up from the bottom edge. With cY 40, altura 300 and a scaled Y0 of 50,
            ' the point is at 40 + 300 − 50 = 290.
            y0 = (cY + altura) - y0
            ' Faces 0 and 1 are drawn on the surface. Faces 2 to 5 are drawn at the top, bottom,
            ' left and right edges, going in by their depth. Any other face value draws nothing.
            Select Case face
                Case 0, 1 'frontal e traseira horizontal
                    ' Mirrors X for a machining on the face opposite the reference face when both
                    ' faces are machined. With base 500 and a scaled X0 of 100, x0 becomes cX +
                    ' 400.
                    If face <> f_enc And faces Then
                        Dim nx As Single = (base - peca.ListaUsinagens(i).X0 * mt)
                        x0 = cX + nx
                    End If
                    If tipo = 1 Then
                        ' A Tipo 1 machining is a filled rectangle whose top is moved up by its
                        ' height. When it is not wider than tall, it is also moved left by its
                        ' width, so its right edge lands on x0.
                        If x1 > y1 Then
                            y0 = y0 - y1
                        Else
                            x0 = x0 - x1
                            y0 = y0 - y1
                        End If
                        ' Both the outline and the fill are shifted one pixel up and left. A
                        ' negative width or height, from X1 < X0 or Y1 < Y0, is passed through
                        ' unchanged.
                        g.DrawRectangle(Pens.Black, New Rectangle(New Point(CInt(x0 - 1), CInt(y0 - 1)), New Size(CInt(x1), CInt(y1))))
                        g.FillRectangle(Brushes.Black, New Rectangle(New Point(CInt(x0 - 1), CInt(y0 - 1)), New Size(CInt(x1), CInt(y1))))
                    Else
                        ' Every other type is a filled circle of the scaled diameter, centred on
                        ' (x0, y0) less one pixel.
                        g.DrawEllipse(Pens.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2) - 1), CInt(y0 - (DUs / 2) - 1)),
                                                                New Size(CInt(DUs), CInt(DUs))))
                        g.FillEllipse(Brushes.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2) - 1), CInt(y0 - (DUs / 2) - 1)),
                                                                New Size(CInt(DUs), CInt(DUs))))
                    End If
                Case 2
                    ' Face 2: a bar of diameter width centred on x0, starting at the top edge and
                    ' going down by the scaled depth. The face 0/1 mirroring is not applied to
                    ' faces 2 to 5.
                    g.DrawRectangle(Pens.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2)), CInt(cY)),
                                                              New Size(CInt(DUs), CInt(QUs))))
                    g.FillRectangle(Brushes.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2)), CInt(cY)),
                                                                         New Size(CInt(DUs), CInt(QUs))))
                Case 3
                    ' Face 3: the same bar, ending one pixel above the bottom edge and going up by
                    ' the depth.
                    g.DrawRectangle(Pens.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2)), CInt((cY + altura) - QUs - 1)),
                                                              New Size(CInt(DUs), CInt(QUs))))
                    g.FillRectangle(Brushes.Black, New Rectangle(New Point(CInt(x0 - (DUs / 2)), CInt((cY + altura) - QUs - 1)),
                                                                     New Size(CInt(DUs), CInt(QUs))))
                Case 4 'vertical esquerda
                    ' Face 4: a bar from the left edge going right by the depth, centred on y0
                    ' with diameter height.
                    g.DrawRectangle(Pens.Black, New Rectangle(New Point(CInt(cX), CInt(y0 - (DUs / 2))),
                                                              New Size(CInt(QUs), CInt(DUs))))
                    g.FillRectangle(Brushes.Black, New Rectangle(New Point(CInt(cX), CInt(y0 - (DUs / 2))),
                                                                  New Size(CInt(QUs), CInt(DUs))))
                Case 5 'vertical direita
                    ' Face 5: a bar ending one pixel inside the right edge and going left by the
                    ' depth.
                    g.DrawRectangle(Pens.Black, New Rectangle(New Point(CInt((cX + base) - QUs - 1), CInt(y0 - (DUs / 2))),
                                                                   New Size(CInt(QUs), CInt(DUs))))
                    g.FillRectangle(Brushes.Black, New Rectangle(New Point(CInt((cX + base) - QUs - 1), CInt(y0 - (DUs / 2))),
                                                                         New Size(CInt(QUs), CInt(DUs))))
            End Select
            ' Lets the window process pending messages after each machining. Event handlers,
            ' including repaints, can therefore run in the middle of this loop.
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Highlights one part placed on a sheet. Its sheet position and size are scaled by the same
    ''' factor that fits the whole basemat × alturamat sheet into MaxWidth × MaxHeight, then offset
    ''' by cX and cY. The other parameters are not read here.
    ''' </summary>
    Public Sub CreateSelectionedPeça(ByRef _g As Graphics, i As String, cod As String, count As Integer, width As Single, height As Single,
                                     xx As Single, yy As Single, c As Brush, codemat As String,
                                     basemat As Single, alturamat As Single, b1 As String, b2 As String, b3 As String, b4 As String,
                                     Optional sobra As Boolean = False)
        Try
            'global para todas as peças
            xx = xx * ScaleSet(basemat, alturamat)
            yy = yy * ScaleSet(basemat, alturamat)
            _pt = New Point(CInt(cX + xx), CInt(cY + yy))
            _sz = New Size(CInt(width * ScaleSet(basemat, alturamat)), CInt(height * ScaleSet(basemat, alturamat)))
            _rectC = New Rectangle(_pt, _sz)
            ' Blue at alpha 128, so the part drawn underneath stays visible through the highlight.
            Dim solid As SolidBrush = New SolidBrush(Color.FromArgb(128, 0, 0, 255))
            Dim pena As New Pen(Brushes.White, 3)
            pena.DashStyle = Drawing2D.DashStyle.Dash
            ' The white dashed outline is drawn first and the translucent fill over it, so the
            ' fill tints the outline's inner half.
            _g.DrawRectangle(pena, _rectC)
            _g.FillRectangle(solid, _rectC)
            solid.Dispose()
            pena.Dispose()
        Catch ex As Exception
            MsgBox("GPRINT.CreatePeca: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Marks one cut from (x1, y1) to (x2, y2), in sheet units, with its number Id in a white
    ''' circle. When cur is set, it also draws the cut as a lime line with a triangle at each end.
    ''' print enlarges the circle, the triangles and the font. dir chooses which triangles are used
    ''' and where the number goes.
    ''' </summary>
    Public Sub DrawSequencia(Id As Integer, ByRef _g As Graphics, x1 As Single, y1 As Single, x2 As Single, y2 As Single, dir As String, i As Integer, basemat As Single, alturamat As Single, Optional print As Boolean = False, Optional cur As Boolean = False)
        ' Uses the same sheet-fit scale as CreateSelectionedPeça, so the marks line up with the
        ' highlighted parts.
        x1 = (x1 * ScaleSet(basemat, alturamat)) + cX
        y1 = (y1 * ScaleSet(basemat, alturamat)) + cY
        x2 = (x2 * ScaleSet(basemat, alturamat)) + cX
        y2 = (y2 * ScaleSet(basemat, alturamat)) + cY
        Dim b As Brush = Brushes.Black
        Dim bb As Brush = Brushes.White
        Dim bf As Brush = Brushes.Lime
        Dim Penn As Pen = New Pen(b, 2)
        Dim PenCur As Pen = New Pen(bf, 3)
        ' A 12-point font for printing and 9-point on screen. The circle grows with it from 20 to
        ' 30 pixels.
        Dim font As Font = New Font("Calibri", If(print, 12, 9))
        Dim w As Single = x2 - x1
        Dim h As Single = y2 - y1
        Dim sf As StringFormat = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' Triangles at each end: posc/posc1 point right, with the tip 20 (print 30) pixels along
        ' X, and posf/posf1 point down along Y.
        Dim posc As Point() = {New Point(x1 - 3, y1 + If(print, 15, 10)),
                                   New Point(x1 + If(print, 30, 20), y1),
                                   New Point(x1 - 3, y1 - If(print, 15, 10))}
        Dim posf As Point() = {New Point(x1 + If(print, 15, 10), y1 - 3),
                   New Point(x1, y1 + If(print, 30, 20)),
                   New Point(x1 - If(print, 15, 10), y1 - 3)}
        Dim posc1 As Point() = {New Point(x2 - 3, y2 + If(print, 15, 10)),
                                   New Point(x2 + If(print, 30, 20), y2),
                                   New Point(x2 - 3, y2 - If(print, 15, 10))}
        Dim posf1 As Point() = {New Point(x2 + If(print, 15, 10), y2 - 3),
                   New Point(x2, y2 + If(print, 30, 20)),
                   New Point(x2 - If(print, 15, 10), y2 - 3)}
        Dim pos0 As Point = New Point(x1 - If(print, 39, 23), y1 - If(print, 9, 7))
        Dim pos1 As Point = New Point(x1 - If(print, 9, 7), y1 - If(print, 39, 23))
        Dim s As Size = New Size(If(print, 30, 20), If(print, 30, 20))
        ' rp0 is roughly centred on the vertical midpoint (x1, y1 + h/2), and rp1 on the
        ' horizontal midpoint (x1 + w/2, y1).
        Dim rp0 As Rectangle = New Rectangle(New Point(CInt(x1 - If(print, 15, 9)), CInt(y1 + (h / 2) - If(print, 15, 9))), s)
        Dim rp1 As Rectangle = New Rectangle(New Point(CInt(x1 + (w / 2) - If(print, 15, 9)), CInt(y1 - If(print, 15, 9))), s)
        ' Takes the first character of dir, so dir must not be empty. "Y" puts the number at rp1
        ' with right-pointing triangles, and "X" puts it at rp0 with downward ones. The match is
        ' case-sensitive.
        Select Case dir.Substring(0, dir.Length - (dir.Length - 1))
            Case "Y"
                If cur Then
                    _g.DrawLine(PenCur, x1, y1, x2, y2)
                    _g.FillPolygon(bf, posc)
                    _g.FillPolygon(bf, posc1)
                End If
                _g.FillEllipse(bb, rp1)
                _g.DrawEllipse(Penn, rp1)
                _g.DrawString(Id, font, b, rp1, sf)
            Case "X"
                If cur Then
                    _g.DrawLine(PenCur, x1, y1, x2, y2)
                    _g.FillPolygon(bf, posf)
                    _g.FillPolygon(bf, posf1)
                End If
                _g.FillEllipse(bb, rp0)
                _g.DrawEllipse(Penn, rp0)
                _g.DrawString(Id, font, b, rp0, sf)
            Case Else
                ' Otherwise the first two characters decide, and "RY" and "RX" draw like "Y" and
                ' "X". A one-character dir other than X or Y makes this Substring throw, and any
                ' other prefix draws nothing.
                Select Case dir.Substring(0, dir.Length - (dir.Length - 2))
                Case "RY"
                    If cur Then
                        _g.DrawLine(PenCur, x1, y1, x2, y2)
                        _g.FillPolygon(bf, posc)
                        _g.FillPolygon(bf, posc1)
                    End If
                    _g.FillEllipse(bb, rp1)
                    _g.DrawEllipse(Penn, rp1)
                    _g.DrawString(Id, font, b, rp1, sf)
                Case "RX"
                    If cur Then
                        _g.DrawLine(PenCur, x1, y1, x2, y2)
                        _g.FillPolygon(bf, posf)
                        _g.FillPolygon(bf, posf1)
                    End If
                    _g.FillEllipse(bb, rp0)
                    _g.DrawEllipse(Penn, rp0)
                    _g.DrawString(Id, font, b, rp0, sf)
            End Select
        End Select
        Penn.Dispose()
        PenCur.Dispose()
        font.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the position of cod in Globals.ListaFitas, which picks its colour from the palette.
    ''' A code that is not found, or a list not loaded (a caller outside this module's loading, such
    ''' as 020's machining screen), gets 0, the same colour as the first tape.
    ''' </summary>
    Private Function GetFitaCount(cod As String) As Integer
        Dim r As Integer
        Dim index As Integer = -1
        ' FindIndex returns the first match, so duplicate codes in the list share the colour of
        ' the first one.
        If Not IsNothing(Globals.ListaFitas) Then index = Globals.ListaFitas.FindIndex(Function(c) c.Codigo = cod)
        If index >= 0 Then
            r = index
        Else
            r = r
        End If
        Return r
    End Function
#Region "Etiquetas"
    ''' <summary>
    ''' Builds a bitmap preview of a label sheet: the sheet filled with c, and a grid of qtdlinhas ×
    ''' qtdcoluns label outlines placed by the margins and gaps. All sizes use one scale that fits
    ''' the sheet into 769 × 565. The caller owns the returned bitmap.
    ''' </summary>
    Public Function DrawPreviewFolhaEtiqueta(width As Object, height As Object, wetiq As Object, hetiq As Object, margsup As Object, margesq As Object, sephoriz As Object, sepvert As Object, qtdlinhas As Object, qtdcoluns As Object, c As Brush) As Bitmap
        ' Each input may arrive empty, and empty ones are read as 0, so missing margins, gaps or
        ' counts just give no offset or no labels.
        If width = Nothing Then
            width = 0
        End If
        If height = Nothing Then
            height = 0
        End If
        If wetiq = Nothing Then
            wetiq = 0
        End If
        If hetiq = Nothing Then
            hetiq = 0
        End If
        If margsup = Nothing Then
            margsup = 0
        End If
        If margesq = Nothing Then
            margesq = 0
        End If
        If sephoriz = Nothing Then
            sephoriz = 0
        End If
        If sepvert = Nothing Then
            sepvert = 0
        End If
        If qtdlinhas = Nothing Then
            qtdlinhas = 0
        End If
        If qtdcoluns = Nothing Then
            qtdcoluns = 0
        End If
        ' A sheet with no positive width or height yields Nothing instead of a bitmap, and callers
        ' must handle that.
        If width <= 0 Or height <= 0 Then
            Return Nothing
        End If
        ' Example: a 210 × 297 sheet is taller than wide, so the scale is 565 / 297 ≈ 1.902,
        ' giving 399 × 565 pixels.
        Dim _Width As Integer = CInt(CSng(width) * ScaleSetPreviewFolhaEtiqeuta(width, height))
        Dim _Height As Integer = CInt(CSng(height) * ScaleSetPreviewFolhaEtiqeuta(width, height))
        Dim pnpeça As Pen = New Pen(Brushes.Black, 3)
        Dim penEtiq As Pen = New Pen(Brushes.Black, 1)
        ' 80 extra pixels leave a 40-pixel border on every side, matching the sheet origin at (40,
        ' 40).
        Dim thisBitmapDraw As Bitmap = New Bitmap(_Width + 80, _Height + 80)
        _rect = New Rectangle(New Point(0, 0), New Size(CInt(_Width + 80), CInt(_Height + 80)))
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(thisBitmapDraw)
        _pt = New Point(40, 40)
        _sz = New Size(CInt(_Width), CInt(_Height))
        _rectC = New Rectangle(_pt, _sz)
        g.DrawRectangle(pnpeça, _rectC)
        g.FillRectangle(c, _rectC)
        Dim tx As Single = ScaleSetPreviewFolhaEtiqeuta(width, height)
        ' Label outlines are one pixel smaller than their scaled size, because DrawRectangle
        ' paints one extra pixel.
        Dim txw As Single = (wetiq * tx) - 1
        Dim txh As Single = (hetiq * tx) - 1
        Dim mslf As Single = (margsup * tx) + _pt.X
        Dim mesf As Single = (margesq * tx) + _pt.Y
        Dim Pt As Point = New Point(CInt(mesf), CInt(mslf))
        If qtdlinhas > 0 Then
            ' Rows step down by a label height plus the vertical gap, and columns step right by a
            ' label width plus the horizontal gap. Example at scale 1.902 with margins 10 and 0
            ' and a 70 × 37 label: row 1 at y ≈ 59, row 2 at ≈ 128; column 1 at x = 40, column 2
            ' at ≈ 172.
            For l As Integer = 1 To qtdlinhas
                If l > 1 Then
                    mslf = mslf + (txh + (sepvert * tx))
                Else
                    mslf = (margsup * tx) + _pt.Y
                End If
                If qtdcoluns > 0 Then
                    For col As Integer = 1 To qtdcoluns
                        If col > 1 Then
                            mesf = mesf + (txw + (sephoriz * tx))
                        Else
                            mesf = (margesq * tx) + _pt.X
                        End If
                        Pt = New Point(CInt(mesf), CInt(mslf))
                        _sz = New Size(CInt(txw), CInt(txh))
                        _rectC = New Rectangle(Pt, _sz)
                        g.DrawRectangle(penEtiq, _rectC)
                    Next
                End If
            Next
        End If
        ' Only the Graphics is released here; the bitmap goes back to the caller.
        g.Dispose()
        Return thisBitmapDraw
    End Function
    ''' <summary>
    ''' Draws one label's part graphic into a MaxWw × MaxHh box at (posx, posy): a white backing,
    ''' then the part rectangle filled with c and inset 10 pixels. Optionally it adds the dimension
    ''' figures, and the bands always follow. tam stretches the rectangle to fill the box; otherwise
    ''' it keeps the part's proportions.
    ''' </summary>
    Public Sub DrawGraficoEtiqueta(width As Single, height As Single, desc As String, b1 As String, b2 As String, b3 As String, b4 As String, c As Brush, MaxWw As Integer, MaxHh As Integer, tam As Boolean,
                            dime As Boolean, txtfi As Boolean, posx As Single, posy As Single, _g As Graphics, Optional pedido As Boolean = False)
        _pt = New Point(CInt(posx + 10), CInt(posy + 10))
        ' With tam set, the rectangle always fills the box less 20 pixels, whatever the part's
        ' proportions. A 300 × 150 box gives 280 × 130.
        Dim _Width As Integer = MaxWw - 20
        Dim _Height As Integer = MaxHh - 20
        If tam = False Then
            ' Without tam, the proportions are kept. Example: a 600 × 200 part in a 300 × 150 box
            ' scales by 300 / 600 = 0.5, giving 300 × 100 pixels and a 320 × 120 white backing.
            _Width = CInt(width * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
            _Height = CInt(height * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        End If
        _rect = New Rectangle(New Point(CInt(posx), CInt(posy)), New Size(CInt(_Width + 20), CInt(_Height + 20)))
        _sz = New Size(CInt(_Width), CInt(_Height))
        _rectC = New Rectangle(_pt, _sz)
        ' The white backing is 20 pixels larger than the rectangle and covers what was drawn there
        ' before.
        _g.FillRectangle(Brushes.White, _rect)
        _g.DrawRectangle(_pena, _rectC)
        _g.FillRectangle(c, _rectC)
        If dime = True Then
            If tam = True Then
                ' With a stretched box, if the box is landscape but the part is portrait (or the
                ' reverse), the figures are swapped and the bands turned a quarter: top shows b3,
                ' bottom b4, left b2 and right b1.
                If _Width > _Height Then
                    If width < height Then
                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, height, width, desc)
                        FitasEtiquetas(_pt, _Width, _Height, b3, b4, b2, b1, _g, MaxWw, MaxHh, txtfi)
                    Else
                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, width, height, desc)
                        FitasEtiquetas(_pt, _Width, _Height, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                    End If
                Else
                    If _Height > _Width Then
                        If width > height Then
                            CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, height, width, desc)
                            FitasEtiquetas(_pt, _Width, _Height, b3, b4, b2, b1, _g, MaxWw, MaxHh, txtfi)
                        Else
                            CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, width, height, desc)
                            FitasEtiquetas(_pt, _Width, _Height, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                        End If
                    Else
                        ' A square box never turns, so the bands and figures keep their order.
                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, width, height, desc)
                        FitasEtiquetas(_pt, _Width, _Height, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                    End If
                End If
            Else
                CotasEtiquetas(_pt.X - 5, _pt.Y - 5, _Width, _Height, _g, width, height, desc)
                FitasEtiquetas(_pt, _Width, _Height, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
            End If
        Else
            ' Without dimensions only the bands are drawn, always in their given order.
            FitasEtiquetas(_pt, _Width, _Height, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
        End If
    End Sub
    ''' <summary>
    ''' Draws the label's bands as lines inset 3 to 4 pixels inside the rectangle, with each code
    ''' optionally written outside its edge. Colour rules match FitasPeca, but the gray is 3 pixels
    ''' wide and the palette pens are left solid, since DashStyle is set only on the first pen.
    ''' </summary>
    Private Sub FitasEtiquetas(ppt As Point, width As Single, height As Single, b1 As String, b2 As String, b3 As String, b4 As String, g As Graphics, MaxWw As Integer, MaxHh As Integer, textos As Boolean, Optional pedido As Boolean = False)
        Dim px As Integer = ppt.X
        Dim py As Integer = ppt.Y
        Dim w As Integer = CInt(width * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        Dim h As Integer = CInt(height * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        Dim pene As Pen = New Pen(Brushes.Red, 2)
        Dim font As Font = New Font("Arial Narrow", 7)
        pene.DashStyle = DashStyle.Dash
        Dim sf As StringFormat = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        If b1 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b1)
                If Not IsNothing(Mat) Then
                    ' Tipo 5 in the material list gives a 3-pixel gray line; the jump skips the
                    ' palette.
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 3)
                        GoTo FFace1
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b1)
            ' The same 16-colour palette by position in ListaFitas. An index past 15 keeps the
            ' previous edge's pen, or the dashed red one for the first edge.
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
' Top band, 3 pixels inside the top edge.
FFace1:     Dim p1 As New Point(px + 3, py + 3)
            Dim p2 As New Point(CInt(px + width - 3), py + 3)
            g.DrawLine(pene, p1, p2)
            ' The code is written in a 10-pixel strip just above the rectangle, as wide as the
            ' label.
            If textos Then
                Dim r As Rectangle = New Rectangle(New Point(px + 2, py - 11), New Size(CInt(width - 4), 10))
                g.DrawString(b1, font, Brushes.Black, r, sf)
            End If
        End If
        If b2 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b2)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 3)
                        GoTo FFace2
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b2)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
' Bottom band, 4 pixels inside the bottom edge, with its text just below the rectangle.
FFace2:     Dim p1 As New Point(px + 3, CInt(py + height - 4))
            Dim p2 As New Point(CInt(px + width - 3), CInt(py + height - 4))
            g.DrawLine(pene, p1, p2)
            If textos Then
                Dim r As Rectangle = New Rectangle(New Point(px + 2, CInt(py + height)), New Size(CInt(width - 4), 10))
                g.DrawString(b2, font, Brushes.Black, r, sf)
            End If
        End If
        If b3 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b3)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 3)
                        GoTo FFace3
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b3)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
' Left band, 3 pixels inside the left edge, with its text to the left of the rectangle.
FFace3:     Dim p1 As New Point(px + 3, py + 3)
            Dim p2 As New Point(px + 3, CInt(py + height - 4))
            g.DrawLine(pene, p1, p2)
            If textos Then
                Dim r As Rectangle = New Rectangle(New Point(px - 11, py + 2), New Size(10, CInt(height - 4)))
                ' The format turns vertical here and stays that way for b4. The horizontal b1 and
                ' b2 texts must be drawn before this point.
                sf.FormatFlags = StringFormatFlags.DirectionVertical
                g.DrawString(b3, font, Brushes.Black, r, sf)
            End If
        End If
        If b4 <> Nothing Then
            If Not IsNothing(Globals.ListaMateriais) Then
                Dim Mat = Globals.ListaMateriais.Find(Function(F) F.Codigo = b4)
                If Not IsNothing(Mat) Then
                    If Mat.Tipo = 5 Then
                        'simples cor padrão modo world
                        pene = New Pen(Brushes.Gray, 3)
                        GoTo FFace4
                    End If
                End If
            End If
            Dim i As Integer = GetFitaCount(b4)
            Select Case (i)
                Case 0
                    pene = New Pen(Brushes.Red, 2)
                Case 1
                    pene = New Pen(Brushes.Blue, 2)
                Case 2
                    pene = New Pen(Brushes.Green, 2)
                Case 3
                    pene = New Pen(Brushes.Yellow, 2)
                Case 4
                    pene = New Pen(Brushes.Orange, 2)
                Case 5
                    pene = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pene = New Pen(Brushes.Magenta, 2)
                Case 7
                    pene = New Pen(Brushes.Brown, 2)
                Case 8
                    pene = New Pen(Brushes.Salmon, 2)
                Case 9
                    pene = New Pen(Brushes.Olive, 2)
                Case 10
                    pene = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pene = New Pen(Brushes.Lime, 2)
                Case 12
                    pene = New Pen(Brushes.Gold, 2)
                Case 13
                    pene = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pene = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pene = New Pen(Brushes.Maroon, 2)
            End Select
' Right band, 3 pixels inside the right edge, with its text just right of the rectangle.
FFace4:     Dim p1 As New Point(CInt(px + width - 3), py + 3)
            Dim p2 As New Point(CInt(px + width - 3), CInt(py + height - 4))
            g.DrawLine(pene, p1, p2)
            If textos Then
                Dim r As Rectangle = New Rectangle(New Point(CInt(px + width), py + 2), New Size(10, CInt(height - 4)))
                sf.FormatFlags = StringFormatFlags.DirectionVertical
                g.DrawString(b4, font, Brushes.Black, r, sf)
            End If
        End If
        font.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the two dimension figures inside the label rectangle in 7-point Arial Narrow: the
    ''' base across near the top and the height upright near the right edge. px and py arrive 5
    ''' pixels up and left of the rectangle corner.
    ''' </summary>
    Private Sub CotasEtiquetas(px As Integer, py As Integer, w As Single, h As Single, g As Graphics,
                          la As String, al As String,
                          desc As String, Optional pedido As Boolean = False)
        Dim pene As Pen = Pens.Black
        Dim font As Font = New Font("Arial Narrow", 7)
        Dim brush As Brush = Brushes.Black
        Dim pt0 As New Point(px, py)
        Dim Margunitsup As Integer = 2
        Dim Margunit As Integer = 13
        Dim Marg As Integer = Margunitsup + Margunit
        Dim sf As StringFormat = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        'Textos medidas
        'Base
        Dim ptHorz As New Point(px + 2, py + 10)
        ' The base text strip starts 3 pixels left of the rectangle and 5 pixels below its top
        ' edge, spanning the width less 4.
        Dim szHorz As New Size(CInt(w - 4), 10)
        Dim rHorz As New Rectangle(ptHorz, szHorz)
        g.DrawString(la, font, brush, rHorz, sf)
        ''Altura
        Dim ptVert As New Point(CInt(px + w - 12), py + 2)
        ' The upright height strip lies 17 pixels in from the right edge, and the vertical flag is
        ' set after the base text is drawn.
        Dim szVert As New Size(10, CInt(h - 4))
        Dim rVert As New Rectangle(ptVert, szVert)
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(al, font, brush, rVert, sf)
        font.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Gives a random pastel: each channel runs from 128 to 249, since the upper bound of Next is
    ''' exclusive. Alpha is 255, so a fill with this brush is opaque. One shared Random serves every
    ''' call, so calls in quick succession draw successive values from one sequence.
    ''' </summary>
    Public Function Cores() As Brush
        Dim rnd As Random = _rnd
        Dim b As Brush = Brushes.SkyBlue
        Dim v1 As Integer = rnd.Next(128, 250)
        Dim v2 As Integer = rnd.Next(128, 250)
        Dim v3 As Integer = rnd.Next(128, 250)
        ' A new brush is made on every call, and nothing here disposes it.
        Return New SolidBrush(Color.FromArgb(255, v1, v2, v3))
    End Function

    ''' <summary>
    ''' Returns the factor that fits w × h inside MaxWidth × MaxHeight, keeping proportions. The
    ''' longer side is fitted first, and the other side is then checked and wins if it would
    ''' overflow. The (×100 … ÷100) steps cancel out, leaving Max / size.
    ''' </summary>
    Private Function ScaleSet(w As Single, h As Single) As Single
        Dim scale As Single = 1
        If w > h Then
            ' Example with an 800 × 600 limit: 2000 × 1000 gives 0.4, since 400 fits. 1000 × 900
            ' first gives 0.8, but 900 × 0.8 = 720 > 600, so the result is 600 / 900 ≈ 0.667.
            scale = ((MaxWidth * 100) / w) / 100
            If (h * scale) > MaxHeight Then
                scale = ((MaxHeight * 100) / h) / 100
            End If
        Else
            ' Equal sides take this branch and are fitted to MaxHeight first.
            scale = ((MaxHeight * 100) / h) / 100
            If (w * scale) > MaxWidth Then
                scale = ((MaxWidth * 100) / w) / 100
            End If
        End If
        Return scale
    End Function
    ''' <summary>
    ''' Like ScaleSet, but against a fixed 769 × 565 area. Only the longer side is fitted and the
    ''' other is not checked against its limit. A non-positive side gives 1.
    ''' </summary>
    Private Function ScaleSetPreviewFolhaEtiqeuta(w As Single, h As Single) As Single
        Dim scale As Single = 1
        If w <= 0 Or h <= 0 Then
            Return scale
        End If
        ' These locals hide the MaxWidth and MaxHeight properties, so label-sheet previews ignore
        ' the values set for part drawings.
        Dim MaxWidth As Integer = 769
        Dim MaxHeight As Integer = 565
        If w > h Then
            scale = ((MaxWidth * 100) / w) / 100
        Else
            scale = ((MaxHeight * 100) / h) / 100
        End If
        Return scale
    End Function
    ''' <summary>
    ''' Fits the longer of w and h to MaxWw or MaxHh, without checking the other side. Example: 600
    ''' × 200 in 300 × 150 gives 300 / 600 = 0.5. A non-positive side gives 1.
    ''' </summary>
    Private Function ScaleSetPreviewImpressaoEtiqueta(w As Single, h As Single, MaxWw As Integer, MaxHh As Integer) As Single
        Dim scale As Single = 1
        If w <= 0 Or h <= 0 Then
            Return scale
        End If
        If w > h Then
            scale = ((MaxWw * 100) / w) / 100
        Else
            scale = ((MaxHh * 100) / h) / 100
        End If
        Return scale
    End Function
End Class
End Namespace
