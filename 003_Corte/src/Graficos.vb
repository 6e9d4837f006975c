' Draws cutting plans with GDI+: the sheet outline with its trim bands and dimension lines, each
' placed piece with its fill, measurements and edge-band strokes, selection overlays, cut-sequence
' markers, a single-piece preview bitmap, and label-sheet and label layouts. Real measurements
' become pixels through the ScaleSet family, which fits the longer side into a pixel box
' (MaxWidth/MaxHeight, MaxWidthPrev/MaxHeightPrev, fixed limits or limits the caller passes) while
' keeping proportions. CreateViewer must run before CreatePeça for a sheet, because it clears
' VetorItens and stores the factor mt that CreatePeça reuses. The drawing origin comes from cX and
' cY. Edge strokes take their colour from the row GetFitaCount finds in the shared ColorsFitas
' table, and private fields such as _pt, _rectC and refXX carry positions from one call to the
' next.
Imports System.Drawing.Drawing2D
''' <summary>
''' Each instance keeps its own drawing state. Callers set the origin, the pixel limits, the trims,
''' Mat and the material list, then call the drawing methods, which also use the private fields
''' below as scratch space carried from call to call.
''' </summary>
Public Class Graficos

    ''' <summary>
    ''' Backing field for Mat. When Mat.Tipo is 5, 6, 7 or 8, the drawing methods switch to a strip
    ''' layout: the drawn height is pinned to a fixed pixel value and the right-hand height
    ''' dimension is left out. With Mat set to Nothing, the normal rectangular layout is used.
    ''' </summary>
    Private _mat As Material
    Private _index As Integer = 0
    Private _codigo As String = Nothing
    Private _count As Integer = 0
    ''' <summary>
    ''' Usable sheet size in sheet units, read through Base and Altura. CotasChapa and CotasChapaPDF
    ''' overwrite both with the sheet size minus the trims, and getArea multiplies them.
    ''' </summary>
    Private _base As Single = 0
    Private _altura As Single = 0
    ''' <summary>
    ''' Trim along X and Y in sheet units, exposed as RefiloX and RefiloY. The sheet methods
    ''' multiply them by the current scale to get band widths in pixels.
    ''' </summary>
    Private _rx As Single = 0
    Private _ry As Single = 0
    ''' <summary>
    ''' Drawing origin in pixels. The cX and cY properties are Single but these fields are Integer,
    ''' so a value stored through them is rounded to a whole pixel and reads back as that integer.
    ''' </summary>
    Private _cx As Integer = 0
    Private _cy As Integer = 0
    ''' <summary>
    ''' Pixel box the sheet must fit into; ScaleSet reads it through MaxWidth and MaxHeight.
    ''' </summary>
    Private _MaxWidth As Single = 0
    Private _MaxHeight As Single = 0
    ''' <summary>
    ''' Scaled sheet size in pixels from the last CreateViewerPDF call.
    ''' </summary>
    Private wVirt As Single = 0
    Private hVirt As Single = 0
    ''' <summary>
    ''' Trim widths in pixels from the last CotasChapa or CotasChapaPDF call. CreatePeçaPDF
    ''' subtracts them from the sheet size it scales by, so one of those must have run first for the
    ''' same sheet.
    ''' </summary>
    Private refXX As Single = 0
    Private refYY As Single = 0

    ''' <summary>
    ''' Scratch rectangles, point and size reused by the drawing methods. Each call overwrites them,
    ''' so their values only describe the last thing drawn.
    ''' </summary>
    Private _rect As Rectangle
    Private _rectC As Rectangle
    Private _pt As Point
    Private _sz As Size
    ''' <summary>
    ''' Shared 2 px black pen for piece and preview outlines. It lives as long as the instance and
    ''' is reused on every call.
    ''' </summary>
    Private _pena As New Pen(Brushes.Black, 2)
    Private _cor As Brush
    Private _serra As New Pen(Brushes.Black, saw)

    ''' <summary>
    ''' Pixels per sheet unit, set by CreateViewer and read by CreatePeça and CotasChapa. It starts
    ''' at 1, so a piece drawn before any CreateViewer call is drawn at one pixel per unit.
    ''' </summary>
    Private mt As Single = 1
    ''' <summary>
    ''' Screen positions of the pieces drawn on the current sheet: one PedacoView per CreatePeça
    ''' call that received a piece object. CreateViewer empties it at the start of each sheet.
    ''' </summary>
    Private _VetorItens As List(Of PedacoView) = New List(Of PedacoView)
    ''' <summary>
    ''' Searched by Codigo in every edge-band method. A band whose code names a material of Tipo 5
    ''' to 8 gets a thick gray pen instead of a table colour. When the list is Nothing the lookup is
    ''' skipped and every band goes to the colour table.
    ''' </summary>
    Public ListaMateriais As List(Of Material)
    Public ListaFitas As List(Of Borda)

    ''' <summary>
    ''' Preview limits in pixels. ScaleSetPreview subtracts 50 from each to leave room for the
    ''' dimension lines drawn beside the piece.
    ''' </summary>
    Private _MaxWidthPrev As Single
    Private _MaxHeightPrev As Single

    Private _Mypt As Point
    Private Shared _rnd As New Random()

    Public Property Mat() As Material
        Get
            Return _mat
        End Get
        Set(ByVal value As Material)
            _mat = value
        End Set
    End Property


    Public Property Altura() As Single
        Get
            Return _altura
        End Get
        Set(ByVal value As Single)
            _altura = value
        End Set
    End Property

    Public Property Base() As Single
        Get
            Return _base
        End Get
        Set(ByVal value As Single)
            _base = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Single but stored in the Integer _cx, so assigning 10.6 reads back as 11. Both cX
    ''' and cY are added to every scaled coordinate, so they move the whole drawing.
    ''' </summary>
    Public Property cX() As Single
        Get
            Return _cx
        End Get
        Set(ByVal value As Single)
            _cx = value
        End Set
    End Property

    Public Property cY() As Single
        Get
            Return _cy
        End Get
        Set(ByVal value As Single)
            _cy = value
        End Set
    End Property

    ''' <summary>
    ''' Trim in sheet units. CotasChapa multiplies it by mt to get the band width in pixels and
    ''' subtracts it from the sheet width to get Base.
    ''' </summary>
    Public Property RefiloX() As Single
        Get
            Return _rx
        End Get
        Set(ByVal value As Single)
            _rx = value
        End Set
    End Property

    Public Property RefiloY() As Single
        Get
            Return _ry
        End Get
        Set(ByVal value As Single)
            _ry = value
        End Set
    End Property

    ''' <summary>
    ''' Width of the pixel box used by ScaleSet. It and MaxHeight must be set before CreateViewer:
    ''' while both are 0 the factor comes out as 0 and every scaled size collapses to zero pixels.
    ''' </summary>
    Public Property MaxWidth() As Single
        Get
            Return _MaxWidth
        End Get
        Set(ByVal value As Single)
            _MaxWidth = value
        End Set
    End Property

    Public Property MaxHeight() As Single
        Get
            Return _MaxHeight
        End Get
        Set(ByVal value As Single)
            _MaxHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Product of Base and Altura. After CotasChapa with RefiloX 10 and RefiloY 10 on a 2750 by
    ''' 1850 sheet, this is 2740 * 1840 = 5,041,600 square units.
    ''' </summary>
    Public Function getArea() As Double
        Return _altura * _base
    End Function
    ''' <summary>
    ''' Loads the image at the path formed by Preview followed by the number i. Image.FromFile
    ''' raises FileNotFoundException when the file is missing and keeps the file open until the
    ''' returned image is disposed.
    ''' </summary>
    Public Function getViewer(ByVal i As Integer) As Bitmap
        Dim img As Bitmap = Image.FromFile(Preview & i)
        Return img
    End Function
    ''' <summary>
    ''' Same as getViewer, but reads from the PreviewPrint path.
    ''' </summary>
    Public Function getViewersPrint(ByVal i As Integer) As Bitmap
        Dim img As Bitmap = Image.FromFile(PreviewPrint & i)
        Return img
    End Function

    ''' <summary>
    ''' Moves the origin back to 0,0 so the next drawing starts at the top-left corner of the target
    ''' graphics.
    ''' </summary>
    Public Sub Refresh()
        Try
            cX = 0
            cY = 0

        Catch ex As Exception
            MsgBox("Erro no Refresh. " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Outer width of the piece preview. ScaleSetPreview fits the piece into this value minus 50,
    ''' and DrawPreview then makes the bitmap 50 pixels wider than the scaled piece.
    ''' </summary>
    Public Property MaxWidthPrev() As Single
        Get
            Return _MaxWidthPrev
        End Get
        Set(ByVal value As Single)
            _MaxWidthPrev = value
        End Set
    End Property

    Public Property MaxHeightPrev() As Single
        Get
            Return _MaxHeightPrev
        End Get
        Set(ByVal value As Single)
            _MaxHeightPrev = value
        End Set
    End Property
    Public Property Mypt() As Point
        Get
            Return _Mypt
        End Get
        Set(ByVal value As Point)
            _Mypt = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new list replaces the one CreatePeça appends to. CreateViewer clears whichever
    ''' list is current at that moment, including one handed in by a caller.
    ''' </summary>
    Public Property VetorItens() As List(Of PedacoView)
        Get
            Return _VetorItens
        End Get
        Set(ByVal value As List(Of PedacoView))
            _VetorItens = value
        End Set
    End Property

    ''' <summary>
    ''' Starts a sheet. It resets the piece list, works out the scale mt that fits width by height
    ''' into MaxWidth by MaxHeight, and, unless multi is True, draws the trim bands and overall
    ''' dimensions through CotasChapa. CreatePeça reads mt afterwards, so the sheet must be drawn
    ''' before its pieces. Errors are shown in a message box and not passed on.
    ''' </summary>
    Public Sub CreateViewer(ByVal passo As Integer, ByVal i As Integer, ByVal cod As String, ByVal count As Integer, _
              ByVal width As Single, ByVal height As Single, ByVal c As Brush, ByRef _g As Graphics, ByVal tipo As Integer, _
              ByVal base As Single, ByVal altura As Single, Optional ByVal print As Boolean = False, Optional ByVal multi As Boolean = False)
        Try
            ' Clearing here limits VetorItens to the pieces placed after this sheet, so hit tests
            ' never see pieces of an earlier sheet.
            VetorItens.Clear()
            ' With MaxWidth 800, MaxHeight 600 and a 2750 by 1850 sheet, the width is the longer
            ' side: 800 / 2750 = 0.2909, and 1850 * 0.2909 = 538 fits under 600. So mt is 0.2909,
            ' wf is 800 and hf is 538.
            mt = ScaleSet(width, height)
            Dim wf As Integer = CInt(width * mt)
            Dim hf As Integer = CInt(height * mt)
            ' For Tipo 5 to 8 the sheet is drawn as a 20 px strip whatever its real height; the
            ' width still follows mt.
            If IsNothing(Mat) = False Then
                If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                    hf = 20
                End If
            End If
            _pt = New Point(CInt(cX), CInt(cY))
            Select Case Language 'selecionar a lingua
                Case 1 'espanhol
                Case 2 'ingles
                Case Else

            End Select

            ' With multi True nothing is drawn here, and Base and Altura keep their old values.
            ' Otherwise the real width and height go in as the default dimension texts and wf, hf
            ' as the pixel size; base and altura are the sizes CotasChapa subtracts the trims
            ' from.
            If multi = False Then CotasChapa(CInt(cX), CInt(cY), base, altura, _g, CStr(width), CStr(height), wf, hf, tipo)

        Catch ex As Exception
            MsgBox("GPRINT.CreateViewer: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Draws the trim bands and overall dimension lines of a sheet and updates Base and Altura. For
    ''' tipo 1, sky-blue bands appear only when RefilarSobras is True; without it the full size is
    ''' kept with plain labels. For any other tipo, a light gray band appears for each trim above
    ''' zero. The left band covers the X trim and the top band the Y trim. The px and py arguments
    ''' are overwritten from cX and cY before use.
    ''' </summary>
    Private Sub CotasChapa(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByRef g As Graphics, ByVal la As String, ByVal al As String, ByVal wVirtual As Single, ByVal hVirtual As Single, ByVal tipo As Integer)
        ' Trims in pixels: RefiloX 10 with mt 0.2909 gives a band about 2.9 px wide.
        Dim rX As Single = RefiloX * mt
        Dim rY As Single = RefiloY * mt
        ' Kept in fields so CreatePeçaPDF can later shrink its scaling base by the same pixel
        ' trims.
        Me.refXX = rX
        Me.refYY = rY
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' Text is horizontal by default. The vertical flag is switched on only for the X band
        ' label and the right dimension, and reset before each horizontal label because sf is
        ' shared by all of them.
        sf.FormatFlags = StringFormatFlags.DisplayFormatControl

        If tipo = 1 Then
            If RefilarSobras = True Then
                If RefiloX > 0 Then
                    ' A pen as wide as the band, drawn on the line x = cX + rX/2, paints exactly
                    ' the strip from cX to cX + rX. It starts at cY + rY so it does not cover the
                    ' corner already taken by the top band.
                    Dim rpen As New Pen(Brushes.SkyBlue, rX)
                    Dim p1 As New Point(CInt(cX + rX / 2), CInt(cY + rY))
                    Dim p2 As New Point(CInt(cX + rX / 2), CInt(cY + hVirtual))
                    g.DrawLine(rpen, p1, p2)
                    ' The band label needs rX above 2 px: at 2.9 px it is drawn, at 2 px or less
                    ' only the coloured band appears.
                    If (rX - 1) > 1 Then
                        Dim fontx As New Font("Calibri", 9, FontStyle.Bold)
                        Dim pbr As Brush = Brushes.Black
                        ' An 11 px column, ending one pixel inside the band's right edge and
                        ' spanning the sheet height, holds the vertical text.
                        Dim rec As Rectangle = New Rectangle(CInt(cX + rX - 12), CInt(cY), 11, CInt(hVirtual))
                        sf.FormatFlags = StringFormatFlags.DirectionVertical
                        g.DrawString("Refilo X = " & RefiloX, fontx, pbr, rec, sf)
                    End If

                    ' Base becomes the usable width, and the bottom label shows the subtraction,
                    ' e.g. "2750 - 10 = 2740". Numbers are turned into text with the current
                    ' culture.
                    Base = w - RefiloX
                    la = w & " - " & RefiloX & " = " & Base
                End If
                If RefiloY > 0 Then
                    Dim rpen As New Pen(Brushes.SkyBlue, rY)
                    ' Runs from the right edge of the left band to the right edge of the sheet,
                    ' centred rY/2 below the top, so the stroke fills the strip from cY to cY +
                    ' rY.
                    Dim p1 As New Point(CInt(cX + rX), CInt(cY + rY / 2))
                    Dim p2 As New Point(CInt(cX + wVirtual), CInt(cY + rY / 2))
                    g.DrawLine(rpen, p1, p2)
                    If (rY - 1) > 1 Then
                        Dim fonty As New Font("Calibri", 9, FontStyle.Bold)
                        Dim pbr As Brush = Brushes.Black
                        ' A 10 px strip whose bottom edge meets the bottom of the band holds the Y
                        ' label.
                        Dim rec As Rectangle = New Rectangle(CInt(cX), CInt(cY + rY - 10), CInt(wVirtual), 10)
                        sf.FormatFlags = StringFormatFlags.DisplayFormatControl
                        g.DrawString("Refilo Y = " & RefiloY, fonty, pbr, rec, sf)
                    End If
                    Altura = h - RefiloY
                    al = h & " - " & RefiloY & " = " & Altura
                End If
            Else
                ' Without RefilarSobras, a tipo 1 sheet keeps its full size and both labels are
                ' the plain numbers; refXX and refYY still hold the scaled trims set above.
                Base = w
                la = w
                Altura = h
                al = h
            End If
        Else
            ' Outside tipo 1, only a trim above zero changes anything. With RefiloX at 0, Base is
            ' not assigned and keeps whatever value it had before.
            If RefiloX > 0 Then
                Dim rpen As New Pen(Brushes.LightGray, rX)
                Dim p1 As New Point(CInt(cX + rX / 2), CInt(cY + rY))
                Dim p2 As New Point(CInt(cX + rX / 2), CInt(cY + hVirtual))
                g.DrawLine(rpen, p1, p2)
                If (rX - 1) > 1 Then
                    Dim fontx As New Font("Calibri", 9, FontStyle.Bold)
                    Dim pbr As Brush = Brushes.Black
                    Dim rec As Rectangle = New Rectangle(CInt(cX + rX - 12), CInt(cY), 11, CInt(hVirtual))
                    sf.FormatFlags = StringFormatFlags.DirectionVertical
                    g.DrawString("Refilo X = " & RefiloX, fontx, pbr, rec, sf)
                End If

                Base = w - RefiloX
                la = w & " - " & RefiloX & " = " & Base
            End If
            If RefiloY > 0 Then
                Dim rpen As New Pen(Brushes.LightGray, rY)
                Dim p1 As New Point(CInt(cX + rX), CInt(cY + rY / 2))
                Dim p2 As New Point(CInt(cX + wVirtual), CInt(cY + rY / 2))
                g.DrawLine(rpen, p1, p2)
                If (rY - 1) > 1 Then
                    Dim fonty As New Font("Calibri", 9, FontStyle.Bold)
                    Dim pbr As Brush = Brushes.Black
                    Dim rec As Rectangle = New Rectangle(CInt(cX), CInt(cY + rY - 10), CInt(wVirtual), 10)
                    sf.FormatFlags = StringFormatFlags.DisplayFormatControl
                    g.DrawString("Refilo Y = " & RefiloY, fonty, pbr, rec, sf)
                End If
                Altura = h - RefiloY
                al = h & " - " & RefiloY & " = " & Altura
            End If
        End If

        ' Resets the shared format so the bottom dimension text is horizontal even when a band
        ' label switched it to vertical.
        sf.FormatFlags = StringFormatFlags.DisplayFormatControl
        ' The dimension lines start from the origin itself, so they measure the whole sheet
        ' including the trims.
        px = CInt(cX)
        py = CInt(cY)
        ' Fixed label boxes of 200 by 22 and 22 by 200 pixels, centred on each dimension line;
        ' longer texts wrap or are cut at these bounds.
        Dim szx As Size = New Size(200, 22) 'realmente horizontal
        Dim szy As Size = New Size(22, 200) 'realmente vertical

        Dim penc As New Pen(Brushes.Black, 1)

        penc.DashStyle = Drawing2D.DashStyle.Dot
        Dim font As New Font("Calibri", 10)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)
        ' extD is the gap between the sheet edge and the start of an extension tick, and extL is
        ' the distance of the dimension line from the edge. Their sum, 17, puts the label box just
        ' past the line.
        Dim extD As Integer = 2
        Dim extL As Integer = 15
        Dim lExtLin As Integer = extD + extL


        ' inferior
        Dim stD As New Point(px, CInt(hVirtual + py + extL))
        ' The bottom dimension line runs 15 px under the sheet, across its full pixel width.
        Dim endD As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extL))
        ' The label box is centred under the line: with wVirtual 800 it starts at px + 400 - 100 =
        ' px + 300.
        Dim posD As New Point(CInt(px + (wVirtual / 2 - szx.Width / 2)), CInt(hVirtual + py + lExtLin))
        Dim rectD As New Rectangle(posD, szx)
        g.DrawLine(penc, stD, endD)
        g.DrawString(la, font, pb, rectD, sf)

        ' 2 extD
        Dim stD1 As New Point(px, CInt(hVirtual + py + extD))
        ' Two ticks, from 2 px to 17 px below the sheet, mark both ends of the measured width.
        Dim endD1 As New Point(px, CInt(hVirtual + py + extL + extD))
        g.DrawLine(penc, stD1, endD1)
        Dim stD2 As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extD))
        Dim endD2 As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extL + extD))
        g.DrawLine(penc, stD2, endD2)

        ' Tipo 5 to 8 sheets have a fixed drawn height, so their height dimension is left out.
        ' IsNothing is tested first and OrElse stops there, so Tipo is never read from a missing
        ' Mat.
        If IsNothing(Mat) = True OrElse Not (Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8) Then
            'direita
            Dim stR As New Point(CInt(px + wVirtual + extL), py)
            ' The right dimension line stands 15 px to the right of the sheet, with its label 12
            ' px out and centred on the sheet's height.
            Dim endR As New Point(CInt(px + wVirtual + extL), CInt(py + hVirtual))
            Dim posrR As New Point(CInt(px + wVirtual + lExtLin - 5), CInt(py + (hVirtual / 2 - szy.Height / 2)))
            Dim rectR As New Rectangle(posrR, szy)

            g.DrawLine(penc, stR, endR)
            sf.FormatFlags = StringFormatFlags.DirectionVertical
            g.DrawString(al, font, pb, rectR, sf)
            'direito ext
            Dim stR1 As New Point(CInt(px + wVirtual + extD), py)
            ' Horizontal ticks at the top and bottom corners close off the right dimension.
            Dim endR1 As New Point(CInt(px + wVirtual + extL + extD), py)
            g.DrawLine(penc, stR1, endR1)
            Dim stR2 As New Point(CInt(px + wVirtual + extD), CInt(py + hVirtual))
            Dim endR2 As New Point(CInt(px + wVirtual + extL + extD), CInt(py + hVirtual))
            g.DrawLine(penc, stR2, endR2)
        End If


    End Sub

    ''' <summary>
    ''' Draws one placed piece of the current sheet. Offset and size are scaled by the mt left by
    ''' CreateViewer; the rectangle is outlined and filled, optionally hatched or shaded, and stored
    ''' in VetorItens when a piece object is passed. Non-remnant pieces are then labelled by
    ''' CotasPeça (unless multi) and edged by FitasPeca. xx and yy are the piece's position inside
    ''' the sheet in sheet units. Any exception ends the method silently, leaving whatever was drawn
    ''' so far.
    ''' </summary>
    Public Sub CreatePeça(ByRef _g As Graphics, ByVal i As String, ByVal cod As String, ByVal count As Integer, _
    ByVal width As Single, ByVal height As Single, ByVal xx As Single, ByVal yy As Single, ByVal c As Brush, ByVal codemat As String, _
    ByVal basemat As Single, ByVal alturamat As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, Optional ByVal sobra As Boolean = False, _
    Optional ByVal multi As Boolean = False, Optional ByVal peca As Pedaco = Nothing)
        Try

            ' Scaled offsets are rounded and moved one pixel right and down: x 1000 at mt 0.2909
            ' gives Round(290.9) + 1 = 292. Math.Round sends halves to the even neighbour.
            xx = Math.Round(xx * mt) + 1
            yy = Math.Round(yy * mt) + 1
            _pt = New Point(CInt(cX + xx), CInt(cY + yy))
            Dim wf As Integer = CInt(width * mt)
            Dim hf As Integer = CInt(height * mt)
            ' For Tipo 5 to 8 the piece becomes a 20 px strip, and the height passed on as its
            ' label value is replaced by 30.
            If IsNothing(Mat) = False Then
                If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                    hf = 20
                    height = 30
                End If
            End If
            ' The rectangle is one pixel smaller than the scaled size in each direction, so with
            ' the one-pixel shift it spans from the scaled start + 1 to the scaled end.
            _sz = New Size(wf - 1, hf - 1)

            _rectC = New Rectangle(_pt, _sz)
            ' The outline is drawn first and the fill after it over the same rectangle, so the
            ' fill covers the inner half of the 2 px stroke.
            _g.DrawRectangle(Me._pena, _rectC)
            _g.FillRectangle(c, _rectC)

            ' With preenchersob at 1, pieces whose id text is "0", "s" or "su" get a gray
            ' backward-diagonal hatch over their fill. With any other preenchersob value,
            ' sombrearplano at 1 lays the gray fade image from the xres folder over every piece
            ' instead.
            If preenchersob = 1 Then
                If i = "0" Or i = "s" Or i = "su" Then
                    Dim hpen As New Pen(Brushes.White, 1)
                    Dim myBrush As New Drawing2D.HatchBrush(HatchStyle.BackwardDiagonal, Color.Gray, hpen.Color)
                    _g.FillRectangle(myBrush, _rectC)
                End If
            Else
                If sombrearplano = 1 Then
                    If (IO.File.Exists(xres & "transparent-gray-fade.png")) Then
                        ' The image is loaded and disposed for each piece, so the file is opened
                        ' again on every call.
                        Using hachura As Image = Image.FromFile(xres & "transparent-gray-fade.png")
                            _g.DrawImage(hachura, _rectC)
                        End Using
                    End If
                End If
            End If
            'coloca no vetor de itens
            If Not IsNothing(peca) Then
                ' A copy of the piece's fields taken at drawing time; later changes to those
                ' fields on the Pedaco do not reach the stored view.
                Dim pv As New PedacoView
                pv.Index = peca.Index
                pv.Codigo = peca.Codigo
                pv.QuantiCh = peca.QuantiCh
                pv.Id = peca.Id
                pv.Rotaciona = peca.Rotaciona
                pv.Descricao = peca.Descricao
                pv.Base = peca.Base
                pv.Altura = peca.Altura
                pv.X = peca.X
                pv.Y = peca.Y
                pv.Fase = peca.Fase
                pv.Tira = peca.Tira
                pv.Plano = peca.Plano
                pv.Tipo = peca.Tipo
                pv.BordaS = peca.BordaS
                pv.BordaI = peca.BordaI
                pv.BordaE = peca.BordaE
                pv.BordaD = peca.BordaD
                pv.Cortes = peca.Cortes
                pv.CodigoBarra = peca.CodigoBarra
                pv.Imagem = peca.Imagem
                pv.Cliente = peca.Cliente
                pv.Obs = peca.Obs
                pv.Pedido = peca.Pedido
                pv.MultiW = peca.MultiW
                pv.MultiH = peca.MultiH
                pv.CodigoBarra2 = peca.CodigoBarra2
                ' por ultimo
                pv.pX = xx
                ' pX and pY are the scaled offsets including the one-pixel shift but without cX
                ' and cY. Width and Height are the unshrunk pixel sizes, and Rect is the drawn
                ' rectangle in absolute pixels.
                pv.pY = yy
                pv.Width = wf
                pv.Height = hf
                pv.Rect = _rectC
                VetorItens.Add(pv)
            End If

            ' Remnant pieces (sobra True) get only the rectangle. Otherwise multi suppresses just
            ' the labels. CotasPeça receives the pixel size for layout, the real width and height
            ' as texts, cod as the description, i as the id, and the piece's rotation flag.
            If sobra = False Then
                If multi = False Then CotasPeça(CInt(cX + xx), CInt(cY + yy), wf, hf, _g, width, height, cod, i, peca.Rotaciona)
                FitasPeca(cX + xx, cY + yy, wf, hf, b1, b2, b3, b4, _g)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Writes the texts inside a piece from its pixel size w by h, with la and al as the real
    ''' measures. A piece 15 to 40 px wide and over 40 px tall gets one centred vertical line "la x
    ''' al"; one 15 to 40 px tall and over 40 px wide gets the same line horizontally. Every other
    ''' size gets the width at the bottom left, the height at the top right and the description
    ''' centred. A numeric id other than 0 is tagged at the top-left corner.
    ''' </summary>
    Private Sub CotasPeça(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByRef g As Graphics, ByVal la As Double, ByVal al As Double, ByVal desc As String, ByVal id As String, ByVal rota As Integer)
        Dim penc As Pen = Pens.Black
        Dim font As New Font("Calibre", 9)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)
        Dim sf As New StringFormat


        ' Rough text widths from the digit count. Str puts a leading space before positive
        ' numbers, so w = 250 gives " 250": 4 characters, 36 px.
        Dim szx As Integer = Len(Microsoft.VisualBasic.Str(w)) * 9
        Dim szy As Integer = Len(Microsoft.VisualBasic.Str(h)) * 9
        Dim extD As Integer = 2
        Dim extL As Integer = 9
        Dim descX As Integer = 0
        Dim descY As Integer = 0
        Dim InitX As Integer = 0
        Dim InitY As Integer = 0

        ' Comparing with Nothing in Visual Basic treats Nothing and "" alike, so a blank or
        ' missing description counts as empty.
        If Trim(desc) <> Nothing Then
            descX = desc.Length * 10
        End If

        ' When either side is under 100 px, the font drops to 8 points and the spacing tightens.
        If w < 100 Or h < 100 Then
            font = New Font("Calibre", 8)
            extD = 2
            extL = 8
            szx = Len(Microsoft.VisualBasic.Str(w)) * 8
            szy = Len(Microsoft.VisualBasic.Str(h)) * 8
            If Trim(desc) <> Nothing Then
                descX = desc.Length * 8
            End If
        End If


        Dim lExtLin As Integer = extD + extL
        'direita
        Dim stR As New PointF(CInt(px + 1), CInt(py + 1))
        ' A rotation flag of 1 adds an asterisk after the id, e.g. "(12) *".
        Dim no As String = If(rota = 1, "*", "")
        ' The id tag needs numeric text; "0" and any non-numeric text produce no tag.
        If IsNumeric(id) Then
            If id <> 0 Then
                ' On pieces 30 px wide or narrower, the tag starts two pixels further left.
                If w <= 30 Then
                    stR.X = stR.X - 2
                    g.DrawString("(" + id + ") " + no, font, pb, stR)
                Else
                    g.DrawString("(" + id + ") " + no, font, pb, stR)
                End If
            End If
        End If

        ' Example: a 30 by 120 px piece with real sizes 600 and 2400 shows "600.0 x 2400.0" turned
        ' vertical. At 150 px tall or more, the description is appended after a dash.
        If (w <= 40) And (w >= 15) And (h > 40) Then
            sf.FormatFlags = StringFormatFlags.DirectionVertical
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            Dim posx As New Point(px + 1, CInt(py + 1))
            Dim szCx As New Size(CInt(w), CInt(h))
            Dim rec As New Rectangle(posx, szCx)
            ' The "0.0" format always shows one decimal, using the culture's decimal separator.
            Dim st As String = la.ToString("0.0") + " x " + al.ToString("0.0")
            If h >= 150 Then
                st = st + " - " + desc
            End If
            g.DrawString(st, font, pb, rec, sf)

        ElseIf (h <= 40) And (h >= 15) And (w > 40) Then
            'hotizontal vertical
            Dim posx As New Point(px + 1, CInt(py + 1))
            ' Strip layout. For Tipo 5 to 8 only the length is written, since the fixed 20 px
            ' height leaves room for one value; otherwise the full "la x al" line is written, plus
            ' the description from 150 px wide.
            Dim szCx As New Size(CInt(w), CInt(h))
            Dim rec As New Rectangle(posx, szCx)
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            If IsNothing(Mat) = False Then
                If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                    g.DrawString(la.ToString("0.0"), font, pb, rec, sf)
                Else
                    Dim st As String = la.ToString("0.0") + " x " + al.ToString("0.0")
                    If w >= 150 Then
                        st = st + " - " + desc
                    End If
                    g.DrawString(st, font, pb, rec, sf)
                End If
            Else
                Dim st As String = la.ToString("0.0") + " x " + al.ToString("0.0")
                If w >= 150 Then
                    st = st + " - " + desc
                End If
                g.DrawString(st, font, pb, rec, sf)
            End If

        Else
            '2 extD
            InitX = CInt(px + 3)
            ' The width text sits 3 px in from the left and extL + 10 px above the bottom: with h
            ' 200 and extL 9 it starts at py + 181.
            InitY = CInt(py + h - extL - 10)
            Dim stD1 As New Point(InitX, InitY)
            g.DrawString(la.ToString("0.0"), font, pb, stD1, sf)

            Dim posi As PointF
            ' A piece 40 px tall or less that fell outside the strip cases gets its height written
            ' horizontally, 1.5 times the estimated text width in from the right edge. Taller
            ' pieces get it vertically, 2 * extL in from the right.
            If h <= 40 Then
                InitX = CInt(px + w - (szy * 1.5))
                InitY = CInt(py + 1)

            Else
                InitX = CInt(px + w - (extL * 2))
                InitY = CInt(py + 1)
                sf.FormatFlags = StringFormatFlags.DirectionVertical
            End If

            posi = New PointF(InitX, InitY)

            g.DrawString(al.ToString("0.0"), font, pb, posi, sf)

            If Trim(desc) <> Nothing Then
                Dim sf2 As New StringFormat
                sf2.Alignment = StringAlignment.Center
                sf2.LineAlignment = StringAlignment.Center
                ' The description box is inset 5 px at the sides and starts 17 px down so it
                ' clears the id tag. Its own centred format keeps the vertical flag set above from
                ' affecting it.
                Dim posi2 As New Rectangle(px + 5, py + 17, w - 10, h - 15)
                g.DrawString(desc, font, pb, posi2, sf2)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws up to four edge-band lines just inside a piece: b1 along the top, b2 the bottom, b3
    ''' the left and b4 the right, skipping any empty code. A code naming a material of Tipo 5 to 8
    ''' in ListaMateriais gets a solid gray 4 px pen. Any other code is coloured by its row in
    ''' ColorsFitas and dashed according to estiloborda. px, py and the sizes are already in pixels.
    ''' </summary>
    Private Sub FitasPeca(ByVal px As Single, ByVal py As Single, ByVal width As Single, ByVal height As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, _
        ByVal b4 As String, ByRef g As Graphics)
        Dim fitaSup As String = b1
        Dim fitaInf As String = b2
        Dim fitaEsq As String = b3
        Dim fitaDir As String = b4

        _pt = New Point(CInt(px), CInt(py))
        ' Starting pen, used by the first band whose code has no colour row.
        Dim pp As New Pen(Brushes.Red, 2)
        pp.DashStyle = Drawing2D.DashStyle.Dash
        ' primeira borda *vai e vem
        If fitaSup <> Nothing Then
            ' The pen in use is remembered so it can be disposed once a new one replaces it. Only
            ' the current pen stays alive, and the last one is disposed at the end.
            Dim ppAnterior As Pen = pp
            If Not IsNothing(ListaMateriais) Then
                ' First material whose Codigo equals the band code, or Nothing.
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaSup)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        ' Jumping past the colour table and the dash style leaves the new gray pen
                        ' solid, the default for a new Pen.
                        GoTo segue1
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaSup)
            ' The row number fixes the colour, so a code gets the same colour on every piece. A
            ' code not found (-1) or found beyond row 15 matches no case, and pp stays as it is:
            ' the red start pen on the first band, or the previous band's pen afterwards.
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            ' estiloborda 0 gives solid lines, 1 dashed and 2 dotted; any other value leaves the
            ' pen's current style.
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue1:
            ' When no new pen was made, the remembered pen is the same object and must stay alive,
            ' so it is disposed only if pp now points elsewhere.
            If Not pp Is ppAnterior Then ppAnterior.Dispose()
            ' The top band runs 2 px below the top edge, from 2 px in at the left to 3 px short of
            ' the right edge, so it sits inside the outline.
            Dim str As New Point(CInt(px + 2), CInt(py + 2))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py + 2))
            g.DrawLine(pp, str, end1)
        End If
        ' segunda borda *vai e vem
        If fitaInf <> Nothing Then
            ' Same pen choice as the top band, for the bottom code.
            Dim ppAnterior As Pen = pp
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaInf)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue2
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaInf)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue2:
            If Not pp Is ppAnterior Then ppAnterior.Dispose()
            ' The bottom band is 2 px above the bottom edge, spanning the same inset as the top
            ' one.
            Dim str As New Point(CInt(px + 2), CInt(py - 2 + height))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        ' terceira borda *vai e vem
        If fitaEsq <> Nothing Then
            ' Same pen choice, for the left code.
            Dim ppAnterior As Pen = pp
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaEsq)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue3
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaEsq)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue3:
            If Not pp Is ppAnterior Then ppAnterior.Dispose()
            ' The left band runs 2 px inside the left edge, from 2 px below the top to 2 px above
            ' the bottom.
            Dim str As New Point(CInt(px + 2), CInt(py + 2))
            Dim end1 As New Point(CInt(px + 2), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        'quarta borda *vai e vem
        If fitaDir <> Nothing Then
            ' Same pen choice, for the right code.
            Dim ppAnterior As Pen = pp
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaDir)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue4
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaDir)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue4:
            If Not pp Is ppAnterior Then ppAnterior.Dispose()
            ' The right band runs 3 px inside the right edge, over the same vertical span as the
            ' left one.
            Dim str As New Point(CInt(px - 3 + width), CInt(py + 2))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        ' Disposes the last pen in use; with no band drawn, this is the red start pen.
        pp.Dispose()
    End Sub

    ''' <summary>
    ''' Overlays a piece with a half-transparent blue fill and a dashed white border to mark it as
    ''' selected. Unlike CreatePeça, it scales by ScaleSet(basemat, alturamat) and adds no one-pixel
    ''' shift or shrink, so the overlay lines up with the piece when basemat and alturamat equal the
    ''' sheet size CreateViewer was given.
    ''' </summary>
    Public Sub CreateSelectionedPeça(ByRef _g As Graphics, ByVal i As String, ByVal cod As String, ByVal count As Integer, _
      ByVal width As Single, ByVal height As Single, ByVal xx As Single, ByVal yy As Single, ByVal c As Brush, ByVal codemat As String, _
      ByVal basemat As Single, ByVal alturamat As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, Optional ByVal sobra As Boolean = False)
        Try

            xx = xx * ScaleSet(basemat, alturamat)
            yy = yy * ScaleSet(basemat, alturamat)
            _pt = New Point(CInt(cX + xx), CInt(cY + yy))
            Dim wf As Integer = CInt(width * ScaleSet(basemat, alturamat))
            Dim hf As Integer = CInt(height * ScaleSet(basemat, alturamat))
            _sz = New Size(wf, hf)

            _rectC = New Rectangle(_pt, _sz)
            ' Alpha 128 lets the piece underneath show through the blue.
            Dim tr As New SolidBrush(Color.FromArgb(128, 0, 0, 255))
            Dim penSelect = New Pen(Brushes.White, 3)
            penSelect.DashStyle = Drawing2D.DashStyle.Dash
            ' The 3 px border is drawn before the fill, so the fill tints its inner half.
            _g.DrawRectangle(penSelect, _rectC)
            _g.FillRectangle(tr, _rectC)

        Catch ex As Exception
            MsgBox("GPRINT.CreatePeca: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    Public Sub DrawSerra(ByVal esp As Single, ByRef g As Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal i As Integer)
    End Sub
    ''' <summary>
    ''' Draws a cut-sequence marker at the start of a cut: an arrow head, a short thick line and a
    ''' circle holding the number Id. The first letter of dir chooses the orientation: "Y" gives an
    ''' arrow pointing right with the circle to its left, "X" an arrow pointing down with the circle
    ''' above. Other texts are matched on their first two letters against "RY" and "RX", which draw
    ''' the same shapes. print True enlarges every size and the font; cur True first underlays the
    ''' whole cut with a 5 px green line.
    ''' </summary>
    Public Sub DrawSequencia_old(ByVal Id As Integer, ByRef _g As Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal dir As String, ByVal i As Integer, ByVal basemat As Single, ByVal alturamat As Single, Optional ByVal print As Boolean = False, Optional ByVal cur As Boolean = False)
        ' Coordinates arrive in sheet units; they are scaled to this sheet and moved by the
        ' origin.
        x1 = x1 * ScaleSet(basemat, alturamat) + cX
        y1 = y1 * ScaleSet(basemat, alturamat) + cY
        x2 = x2 * ScaleSet(basemat, alturamat) + cX
        y2 = y2 * ScaleSet(basemat, alturamat) + cY
        Dim pb As Brush = Brushes.Black
        Dim br As Brush = Brushes.White
        Dim brBack As Brush = Brushes.Black
        Dim p1 As New Pen(pb, 2)
        Dim font As New Font("Calibri", If(print = True, 12, 9))
        If cur = True Then
            Dim slctBrushb As Brush = Brushes.SpringGreen
            Dim slctpenb As New Pen(slctBrushb, 5)
            _g.DrawLine(slctpenb, x1, y1, x2, y2)
        End If

        Dim stringFormat As StringFormat = New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        ' Right-pointing triangle: its base stands 6 px right of the start and its tip 17 px (10
        ' and 25 px when printing).
        Dim setaY = {New Point(CInt(x1 + If(print = True, 10, 6)), CInt(y1 + If(print = True, 7, 4))), _
                     New Point(CInt(x1 + If(print = True, 25, 17)), CInt(y1)), _
                     New Point(CInt(x1 + If(print = True, 10, 6)), CInt(y1 - If(print = True, 7, 4)))}

        ' Downward triangle built the same way along the Y axis.
        Dim setaX = {New Point(CInt(x1 + If(print = True, 7, 4)), CInt(y1 + If(print = True, 10, 6))), _
                     New Point(CInt(x1), CInt(y1 + If(print = True, 25, 17))), _
                     New Point(CInt(x1 - If(print = True, 7, 4)), CInt(y1 + If(print = True, 10, 6)))}

        Dim disX As Integer = If(print = True, 30, 15)
        Dim seg As New Point(CInt(x1 - If(print = True, 39, 23)), CInt(y1 - If(print = True, 9, 7)))
        Dim szX As New Size(CInt(If(print = True, 30, 20)), CInt(If(print = True, 30, 20)))
        ' recX puts the 20 px circle (30 px when printing) to the left of the start for "Y" marks;
        ' recY puts it above the start for "X" marks.
        Dim recX As New Rectangle(New Point(CInt(x1 - If(print = True, 45, 25)), CInt(y1 - If(print = True, 15, 9))), szX)

        Dim segY As New Point(CInt(x1 - If(print = True, 9, 7)), CInt(y1 - If(print = True, 39, 23)))
        Dim recY As New Rectangle(New Point(CInt(x1 - If(print = True, 15, 9)), CInt(y1 - If(print = True, 45, 25))), szX)

        ' Takes the first character of dir. dir must have at least one character, and two when it
        ' starts with neither "X" nor "Y"; otherwise Substring raises ArgumentOutOfRangeException.
        Dim DS As String = dir.Substring(0, dir.Length - (dir.Length - 1))
        Select Case DS
            Case "Y"
                _g.FillPolygon(brBack, setaY)
                _g.DrawLine(New Pen(Brushes.Black, 3), New Point(CInt(x1 + 10), CInt(y1)), New Point(CInt(x1 - disX), CInt(y1)))
                _g.FillEllipse(br, recX)
                _g.DrawEllipse(p1, recX)
                ' Id is an Integer and is turned into text implicitly for DrawString.
                _g.DrawString(Id, font, pb, recX, stringFormat)
                Exit Sub
            Case "X"
                _g.FillPolygon(brBack, setaX)
                _g.DrawLine(New Pen(Brushes.Black, 3), New Point(CInt(x1), CInt(y1 + 10)), New Point(CInt(x1), CInt(y1 - disX)))
                _g.FillEllipse(br, recY)
                _g.DrawEllipse(p1, recY)
                _g.DrawString(Id, font, pb, recY, stringFormat)
                Exit Sub
            Case Else
        End Select
        ' Two-letter prefixes are checked only when the first letter was neither "Y" nor "X",
        ' since those cases exit above.
        Dim DSR As String = dir.Substring(0, dir.Length - (dir.Length - 2))
        Select Case DSR
            Case "RY"
                _g.FillPolygon(brBack, setaY)
                _g.DrawLine(New Pen(Brushes.Black, 3), New Point(CInt(x1 + 10), CInt(y1)), New Point(CInt(x1 - disX), CInt(y1)))
                _g.FillEllipse(br, recX)
                _g.DrawEllipse(p1, recX)
                _g.DrawString(Id, font, pb, recX, stringFormat)
            Case "RX"
                _g.FillPolygon(brBack, setaX)
                _g.DrawLine(New Pen(Brushes.Black, 3), New Point(CInt(x1), CInt(y1 + 10)), New Point(CInt(x1), CInt(y1 - disX)))
                _g.FillEllipse(br, recY)
                _g.DrawEllipse(p1, recY)
                _g.DrawString(Id, font, pb, recY, stringFormat)
            Case Else

        End Select

    End Sub


    ''' <summary>
    ''' Draws a cut-sequence marker centred on the cut: a numbered circle halfway along it and, when
    ''' cur is True, the cut itself as a 3 px lime line with an arrow head at each end. The first
    ''' letter of dir, or the first two letters "RY" or "RX", picks the layout. The Y forms put the
    ''' circle on the horizontal midpoint with right-pointing arrows; the X forms put it on the
    ''' vertical midpoint with downward arrows. print True enlarges the shapes and the font.
    ''' </summary>
    Public Sub DrawSequencia(ByVal Id As Integer, ByRef _g As Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal dir As String, ByVal i As Integer, ByVal basemat As Single, ByVal alturamat As Single, Optional ByVal print As Boolean = False, Optional ByVal cur As Boolean = False)

        x1 = x1 * ScaleSet(basemat, alturamat) + cX
        y1 = y1 * ScaleSet(basemat, alturamat) + cY
        x2 = x2 * ScaleSet(basemat, alturamat) + cX
        y2 = y2 * ScaleSet(basemat, alturamat) + cY
        Dim pb As Brush = Brushes.Black
        Dim br As Brush = Brushes.White
        Dim brBack As Brush = Brushes.Lime
        Dim p1 As New Pen(pb, 2)
        Dim font As New Font("Calibri", If(print = True, 12, 9))

        ' Pixel spans of the cut, used to find its midpoint.
        Dim widht As Single = x2 - x1
        Dim height As Single = y2 - y1

        Dim stringFormat As StringFormat = New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        Dim setaY = {New Point(CInt(x1 - 3), CInt(y1 + If(print = True, 15, 10))), _
                     New Point(CInt(x1 + If(print = True, 30, 20)), CInt(y1)), _
                     New Point(CInt(x1 - 3), CInt(y1 - If(print = True, 15, 10)))}

        Dim setaX = {New Point(CInt(x1 + If(print = True, 15, 10)), CInt(y1 - 3)), _
                     New Point(CInt(x1), CInt(y1 + If(print = True, 30, 20))), _
                     New Point(CInt(x1 - If(print = True, 15, 10)), CInt(y1 - 3))}

        Dim setaY2 = {New Point(CInt(x2 - 3), CInt(y2 + If(print = True, 15, 10))), _
                    New Point(CInt(x2 + If(print = True, 30, 20)), CInt(y2)), _
                    New Point(CInt(x2 - 3), CInt(y2 - If(print = True, 15, 10)))}

        Dim setaX2 = {New Point(CInt(x2 + If(print = True, 15, 10)), CInt(y2 - 3)), _
                     New Point(CInt(x2), CInt(y2 + If(print = True, 30, 20))), _
                     New Point(CInt(x2 - If(print = True, 15, 10)), CInt(y2 - 3))}


        Dim disX As Integer = If(print = True, 30, 15)
        Dim seg As New Point(CInt(x1 - If(print = True, 39, 23)), CInt(y1 - If(print = True, 9, 7)))
        Dim szX As New Size(CInt(If(print = True, 30, 20)), CInt(If(print = True, 30, 20)))
        ' recX places the circle at half the vertical span; its 20 px square (30 px when printing)
        ' is offset by 9 px (15 px), so the circle is centred one pixel right of and below the
        ' cut's midpoint.
        Dim recX As New Rectangle(New Point(CInt(x1 - If(print = True, 15, 9)), CInt(y1 + height / 2 - If(print = True, 15, 9))), szX)

        Dim segY As New Point(CInt(x1 - If(print = True, 9, 7)), CInt(y1 - If(print = True, 39, 23)))
        ' For a cut from (100, 50) to (500, 50) px, widht is 400 and recY starts at 100 + 200 - 9
        ' = 291, so its 20 px circle is centred at 301, next to the middle of the cut.
        Dim recY As New Rectangle(New Point(CInt(x1 + widht / 2 - If(print = True, 15, 9)), CInt(y1 - If(print = True, 15, 9))), szX)


        ' Same prefix rules as DrawSequencia_old: dir needs at least one character, and two unless
        ' it starts with "X" or "Y".
        Dim DS As String = dir.Substring(0, dir.Length - (dir.Length - 1))
        Select Case DS
            Case "Y"
                ' Only the current cut gets the highlighted line and arrows; other cuts show just
                ' their number.
                If cur = True Then
                    Dim slctBrushb As Brush = Brushes.Lime
                    Dim slctpenb As New Pen(slctBrushb, 3)
                    _g.DrawLine(slctpenb, x1, y1, x2, y2)
                    _g.FillPolygon(brBack, setaY)
                    _g.FillPolygon(brBack, setaY2)
                End If

                _g.FillEllipse(br, recY)
                _g.DrawEllipse(p1, recY)
                _g.DrawString(Id, font, pb, recY, stringFormat)
                Exit Sub
            Case "X"
                If cur = True Then
                    Dim slctBrushb As Brush = Brushes.Lime
                    Dim slctpenb As New Pen(slctBrushb, 3)
                    _g.DrawLine(slctpenb, x1, y1, x2, y2)
                    _g.FillPolygon(brBack, setaX)
                    _g.FillPolygon(brBack, setaX2)
                End If


                _g.FillEllipse(br, recX)
                _g.DrawEllipse(p1, recX)
                _g.DrawString(Id, font, pb, recX, stringFormat)
                Exit Sub
            Case Else
        End Select
        Dim DSR As String = dir.Substring(0, dir.Length - (dir.Length - 2))
        Select Case DSR
            Case "RY"
                If cur = True Then
                    Dim slctBrushb As Brush = Brushes.Lime
                    Dim slctpenb As New Pen(slctBrushb, 3)
                    _g.DrawLine(slctpenb, x1, y1, x2, y2)
                    _g.FillPolygon(brBack, setaY)
                    _g.FillPolygon(brBack, setaY2)
                End If


                _g.FillEllipse(br, recY)
                _g.DrawEllipse(p1, recY)
                _g.DrawString(Id, font, pb, recY, stringFormat)
            Case "RX"
                If cur = True Then
                    Dim slctBrushb As Brush = Brushes.Lime
                    Dim slctpenb As New Pen(slctBrushb, 3)
                    _g.DrawLine(slctpenb, x1, y1, x2, y2)
                    _g.FillPolygon(brBack, setaX)
                    _g.FillPolygon(brBack, setaX2)
                End If
                _g.FillEllipse(br, recX)
                _g.DrawEllipse(p1, recX)
                _g.DrawString(Id, font, pb, recX, stringFormat)
            Case Else

        End Select

    End Sub

    '### PDF ########################
    Public Sub CreateViewerPDF(ByVal passo As Integer, ByVal i As Integer, ByVal cod As String, ByVal count As Integer, _
             ByVal width As Single, ByVal height As Single, ByVal c As Brush, ByRef _g As Graphics, ByVal tipo As Integer, _
             ByVal base As Single, ByVal altura As Single, Optional ByVal print As Boolean = False, Optional ByVal multi As Boolean = False)
        ' Sheet drawing that scales by ScaleSet(width, height) without touching mt. It keeps the
        ' pixel size in wVirt and hVirt, writes a title at the top-left of the graphics when print
        ' is False, and, unless multi is True, draws trims and dimensions through CotasChapa.
        ' CotasChapa takes its trim widths from mt as left by the last CreateViewer call. Errors
        ' are shown in a message box.
        Try

            Dim wf As Integer = CInt((width + 0) * ScaleSet(width, height))
            Dim hf As Integer = CInt((height + 0) * ScaleSet(width, height))
            If IsNothing(Mat) = False Then
                ' Tipo 5 to 8 again pins the drawn sheet height to 20 px.
                If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                    hf = 20
                End If
            End If
            wVirt = wf
            hVirt = hf


            _pt = New Point(CInt(cX), CInt(cY))
            ' tipo 1 prints the text held in titinteira, "(Sobra)", and other tipos print
            ' titsobra, "(Chapa Inteira)". Language 1 and 2 replace both with the Spanish or
            ' English wording; any other value keeps these.
            Dim titsobra As String = "(Chapa Inteira)" 'selecionar a lingua
            Dim titinteira As String = "(Sobra)" 'selecionar a lingua
            Select Case Language 'selecionar a lingua
                Case 1 'espanhol
                    titsobra = "(Chapa Entera)"
                    titinteira = "(Sobrante)"
                Case 2 'ingles
                    titsobra = "(Whole Plate)"
                    titinteira = "(Waste)"
            End Select
            ' The title goes at 1,1 in a 150 by 20 box, not offset by cX and cY, and only when not
            ' printing.
            If print = False Then
                Dim font As New Font("Calibre", 10, FontStyle.Bold)
                Dim rect As New Rectangle(1, 1, 150, 20)
                If tipo = 1 Then
                    _g.DrawString(titinteira, font, Brushes.Black, rect)
                Else
                    _g.DrawString(titsobra, font, Brushes.Black, rect)
                End If
            End If
            If multi = False Then CotasChapa(CInt(cX), CInt(cY), base, altura, _g, CStr(width), CStr(height), wf, hf, tipo)

        Catch ex As Exception
            MsgBox("GPRINT.CreateViewer: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Works like CotasChapa with three differences: the trim widths come from ScaleSet(w, h)
    ''' instead of mt, the bands are sky blue for every tipo, and the band lines and dimension lines
    ''' are lengthened or shifted by the trim so the dimensions measure the area inside the bands.
    ''' It updates Base, Altura, refXX and refYY the same way.
    ''' </summary>
    Private Sub CotasChapaPDF(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByRef g As Graphics, ByVal la As String, ByVal al As String, ByVal wVirtual As Single, ByVal hVirtual As Single, ByVal tipo As Integer)
        Dim rX As Single = RefiloX * ScaleSet(w, h)
        Dim rY As Single = RefiloY * ScaleSet(w, h)
        Me.refXX = rX
        Me.refYY = rY
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.FormatFlags = StringFormatFlags.DisplayFormatControl

        If tipo = 1 Then
            If RefilarSobras = True Then
                If RefiloX > 0 Then
                    Dim rpen As New Pen(Brushes.SkyBlue, rX)
                    Dim p1 As New Point(CInt(cX + rX / 2), CInt(cY + rY))
                    ' The left band runs from below the top band down to cY + rY + hVirtual, one
                    ' band height further than in CotasChapa.
                    Dim p2 As New Point(CInt(cX + rX / 2), CInt(cY + rY + hVirtual))
                    g.DrawLine(rpen, p1, p2)
                    If (rX - 1) > 1 Then
                        Dim fontx As New Font("Calibri", 9, FontStyle.Bold)
                        Dim pbr As Brush = Brushes.Black
                        Dim rec As Rectangle = New Rectangle(CInt(cX + rX - 12), CInt(cY), 11, CInt(hVirtual))
                        sf.FormatFlags = StringFormatFlags.DirectionVertical
                        g.DrawString("Refilo X = " & RefiloX, fontx, pbr, rec, sf)
                    End If

                    Base = w - RefiloX
                    la = w & " - " & RefiloX & " = " & Base
                End If
                If RefiloY > 0 Then
                    Dim rpen As New Pen(Brushes.SkyBlue, rY)
                    Dim p1 As New Point(CInt(cX + rX), CInt(cY + rY / 2))
                    ' The top band ends at cX + wVirtual + rX, beyond the sheet's pixel width by
                    ' the X trim.
                    Dim p2 As New Point(CInt(cX + wVirtual + rX), CInt(cY + rY / 2))
                    g.DrawLine(rpen, p1, p2)
                    If (rY - 1) > 1 Then
                        Dim fonty As New Font("Calibri", 9, FontStyle.Bold)
                        Dim pbr As Brush = Brushes.Black
                        Dim rec As Rectangle = New Rectangle(CInt(cX), CInt(cY + rY - 10), CInt(wVirtual), 10)
                        sf.FormatFlags = StringFormatFlags.DisplayFormatControl
                        g.DrawString("Refilo Y = " & RefiloY, fonty, pbr, rec, sf)
                    End If
                    Altura = h - RefiloY
                    al = h & " - " & RefiloY & " = " & Altura
                End If
            Else
                ' Same plain-size fallback as CotasChapa when RefilarSobras is off for tipo 1.
                Base = w
                la = w
                Altura = h
                al = h
            End If
        Else
            ' Outside tipo 1 the bands are also sky blue here, where CotasChapa uses light gray.
            If RefiloX > 0 Then
                Dim rpen As New Pen(Brushes.SkyBlue, rX)
                Dim p1 As New Point(CInt(cX + rX / 2), CInt(cY + rY))
                Dim p2 As New Point(CInt(cX + rX / 2), CInt(cY + rY + hVirtual))
                g.DrawLine(rpen, p1, p2)
                If (rX - 1) > 1 Then
                    Dim fontx As New Font("Calibri", 9, FontStyle.Bold)
                    Dim pbr As Brush = Brushes.Black
                    Dim rec As Rectangle = New Rectangle(CInt(cX + rX - 12), CInt(cY), 11, CInt(hVirtual))
                    sf.FormatFlags = StringFormatFlags.DirectionVertical
                    g.DrawString("Refilo X = " & RefiloX, fontx, pbr, rec, sf)
                End If

                Base = w - RefiloX
                la = w & " - " & RefiloX & " = " & Base
            End If
            If RefiloY > 0 Then
                Dim rpen As New Pen(Brushes.SkyBlue, rY)
                Dim p1 As New Point(CInt(cX + rX), CInt(cY + rY / 2))
                Dim p2 As New Point(CInt(cX + wVirtual + rX), CInt(cY + rY / 2))
                g.DrawLine(rpen, p1, p2)
                If (rY - 1) > 1 Then
                    Dim fonty As New Font("Calibri", 9, FontStyle.Bold)
                    Dim pbr As Brush = Brushes.Black
                    Dim rec As Rectangle = New Rectangle(CInt(cX), CInt(cY + rY - 10), CInt(wVirtual), 10)
                    sf.FormatFlags = StringFormatFlags.DisplayFormatControl
                    g.DrawString("Refilo Y = " & RefiloY, fonty, pbr, rec, sf)
                End If
                Altura = h - RefiloY
                al = h & " - " & RefiloY & " = " & Altura
            End If
        End If

        sf.FormatFlags = StringFormatFlags.DisplayFormatControl

        ' Dimension lines start after the trim bands, at cX + rX and cY + rY, so the bottom line
        ' spans the usable width from the inner side of the left band.
        px = CInt(cX + rX)
        py = CInt(cY + rY)

        Dim szx As Size = New Size(200, 22) 'realmente horizontal
        Dim szy As Size = New Size(22, 200) 'realmente vertical

        Dim penc As New Pen(Brushes.Black, 1)

        penc.DashStyle = Drawing2D.DashStyle.Dot
        Dim font As New Font("Calibri", 10)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)
        Dim extD As Integer = 2
        Dim extL As Integer = 15
        Dim lExtLin As Integer = extD + extL


        ' inferior
        Dim stD As New Point(px, CInt(hVirtual + py + extL))
        Dim endD As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extL))
        Dim posD As New Point(CInt(px + (wVirtual / 2 - szx.Width / 2)), CInt(hVirtual + py + lExtLin))
        Dim rectD As New Rectangle(posD, szx)
        g.DrawLine(penc, stD, endD)
        g.DrawString(la, font, pb, rectD, sf)

        ' 2 extD
        Dim stD1 As New Point(px, CInt(hVirtual + py + extD))
        Dim endD1 As New Point(px, CInt(hVirtual + py + extL + extD))
        g.DrawLine(penc, stD1, endD1)
        Dim stD2 As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extD))
        Dim endD2 As New Point(CInt(px + wVirtual), CInt(hVirtual + py + extL + extD))
        g.DrawLine(penc, stD2, endD2)

        If IsNothing(Mat) = True OrElse Not (Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8) Then
            'direita
            Dim stR As New Point(CInt(px + wVirtual + extL), py)
            Dim endR As New Point(CInt(px + wVirtual + extL), CInt(py + hVirtual))
            Dim posrR As New Point(CInt(px + wVirtual + lExtLin - 5), CInt(py + (hVirtual / 2 - szy.Height / 2)))
            Dim rectR As New Rectangle(posrR, szy)

            g.DrawLine(penc, stR, endR)
            sf.FormatFlags = StringFormatFlags.DirectionVertical
            g.DrawString(al, font, pb, rectR, sf)
            'direito ext
            Dim stR1 As New Point(CInt(px + wVirtual + extD), py)
            Dim endR1 As New Point(CInt(px + wVirtual + extL + extD), py)
            g.DrawLine(penc, stR1, endR1)
            Dim stR2 As New Point(CInt(px + wVirtual + extD), CInt(py + hVirtual))
            Dim endR2 As New Point(CInt(px + wVirtual + extL + extD), CInt(py + hVirtual))
            g.DrawLine(penc, stR2, endR2)
        End If


    End Sub

    ''' <summary>
    ''' Piece drawing in which positions use ScaleSet(basemat, alturamat) and sizes use ScaleSet of
    ''' the sheet size reduced by refXX and refYY, the pixel trims from the last sheet drawing. It
    ''' outlines and fills the piece and, for non-remnants, calls CotasPeça and FitasPeca like
    ''' CreatePeça. It does not record the piece in VetorItens or hatch it. Exceptions are
    ''' discarded.
    ''' </summary>
    Public Sub CreatePeçaPDF(ByRef _g As Graphics, ByVal i As String, ByVal cod As String, ByVal count As Integer, _
    ByVal width As Single, ByVal height As Single, ByVal xx As Single, ByVal yy As Single, ByVal c As Brush, ByVal codemat As String, _
    ByVal basemat As Single, ByVal alturamat As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, Optional ByVal sobra As Boolean = False, _
    Optional ByVal multi As Boolean = False, Optional ByVal peca As Pedaco = Nothing)
        Try

            ' A one-pixel shift with no rounding until the Point is built: x 1000 on a 2750 by
            ' 1850 sheet in an 800 by 600 box gives 1000 * 0.2909 + 1 = 291.9, drawn at pixel 292
            ' past the origin.
            xx = xx * ScaleSet(basemat, alturamat) + 1
            yy = yy * ScaleSet(basemat, alturamat) + 1

            _pt = New Point(CInt(cX + xx), CInt(cY + yy))
            ' Example: with refXX 2.9 on a 2750 sheet, the size factor is computed for 2747.1,
            ' giving 0.2912, slightly larger than the 0.2909 used for the positions.
            Dim wf As Integer = CInt(width * ScaleSet(basemat - refXX, alturamat - refYY))
            Dim hf As Integer = CInt(height * ScaleSet(basemat - refXX, alturamat - refYY))
            If IsNothing(Mat) = False Then
                If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                    hf = 20
                    height = 30
                End If
            End If
            ' Same one-pixel shrink as CreatePeça.
            _sz = New Size(wf - 1, hf - 1)

            _rectC = New Rectangle(_pt, _sz)
            _g.DrawRectangle(Me._pena, _rectC)
            _g.FillRectangle(c, _rectC)

            If sobra = False Then
                If multi = False Then CotasPeça(CInt(cX + xx), CInt(cY + yy), wf, hf, _g, width, height, cod, i, peca.Rotaciona)
                FitasPeca(cX + xx, cY + yy, wf, hf, b1, b2, b3, b4, _g)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Labels a piece with an id tag (no rotation mark) at the top-left. Only when both real
    ''' measures are at least 30 does it add the width near the top right, the description inside
    ''' and the height turned vertical near the bottom right. Pieces under 80 px wide have their
    ''' texts moved down by extL; otherwise, pieces under 80 px tall have the width text moved left
    ''' by extL.
    ''' </summary>
    Private Sub CotasPeçaPDF(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByRef g As Graphics, ByVal la As Double, ByVal al As Double, ByVal desc As String, ByVal id As String)
        Dim penc As Pen = Pens.Black
        Dim font As New Font("Calibri", 9)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)

        Dim szx As Integer = Len(Microsoft.VisualBasic.Str(w)) * 9
        Dim szy As Integer = Len(Microsoft.VisualBasic.Str(h)) * 9
        Dim extD As Integer = 2
        Dim extL As Integer = 10
        Dim descX As Integer = 0

        If Trim(desc) <> Nothing Then
            descX = desc.Length * 10
        End If

        ' Under 100 px on either side, the font drops to 7 points and the estimated text widths
        ' use 7 px per character.
        If w < 100 Or h < 100 Then
            font = New Font("Calibri", 7)
            extD = 2
            extL = 8
            szx = Len(Microsoft.VisualBasic.Str(w)) * 7
            szy = Len(Microsoft.VisualBasic.Str(h)) * 7
            If Trim(desc) <> Nothing Then
                descX = desc.Length * 7
            End If
        End If

        Dim lExtLin As Integer = extD + extL
        'esquerda
        Dim stR As New PointF(px, py)
        ' Same numeric-and-not-0 rule for the id as CotasPeça.
        If IsNumeric(id) Then
            If id <> 0 Then
                g.DrawString("(" + id + ")", font, pb, stR)
            End If
        End If
        ' Pieces with either real measure under 30 keep only the id tag.
        If la >= 30 And al >= 30 Then

            If w < 80 Then
                py += extL
            ElseIf h < 80 Then
                px -= extL
            End If
            'direita
            Dim posrR As New PointF(px + w - (szx * 1.2), py)
            ' For real heights of 70 or less, the width text moves further left: two estimated
            ' widths from the right edge instead of 1.2.
            If al <= 70 Then posrR = New PointF(px + w - (szx * 2), py)
            g.DrawString(la.ToString("0.0"), font, pb, posrR)
            If descX > w Then descX = CInt(descX / 2)
            ' Undoes the left shift made for short pieces, so the description box starts at the
            ' piece's own left edge.
            If h < 80 Then px += extL

            If Trim(desc) <> Nothing Then
                Dim pd As New Rectangle(px + 5, py + 15, w - 10, h - 15)
                g.DrawString(desc, font, pb, pd)
            End If


            ' The height text starts about 1.3 estimated widths above the bottom: with h 200 and "
            ' 600" (4 characters at 9 px, 36 px) it starts at py + 200 - 46.8.
            Dim posi As New PointF(px + w - extL - 8, py + h - (szy * 1.3))
            Dim sf2 As New StringFormat
            sf2.FormatFlags = StringFormatFlags.DirectionVertical
            g.DrawString(al.ToString("0.0"), font, pb, posi, sf2)


        End If
    End Sub

    ''' <summary>
    ''' Same four-band drawing and pen choice as FitasPeca, with the lines at the same insets from
    ''' px and py.
    ''' </summary>
    Private Sub FitasPecaPDF(ByVal px As Single, ByVal py As Single, ByVal width As Single, ByVal height As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, _
        ByVal b4 As String, ByRef g As Graphics)
        Dim fitaSup As String = b1
        Dim fitaInf As String = b2
        Dim fitaEsq As String = b3
        Dim fitaDir As String = b4

        _pt = New Point(CInt(px), CInt(py))
        Dim wf As Integer = CInt(width * ScaleSetPreview(width, height))
        Dim hf As Integer = CInt(height * ScaleSetPreview(width, height))
        Dim pp As New Pen(Brushes.Red, 2)
        pp.DashStyle = Drawing2D.DashStyle.Dash
        ' primeira borda *vai e vem
        If fitaSup <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaSup)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue1
                    End If
                End If
            End If
            ' Colour row lookup as in FitasPeca; a code with no row from 0 to 15 keeps the pen
            ' already in pp.
            Dim idxfita As Integer = GetFitaCount(fitaSup)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue1:
            Dim str As New Point(CInt(px + 2), CInt(py + 2))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py + 2))
            g.DrawLine(pp, str, end1)
        End If
        ' segunda borda *vai e vem
        If fitaInf <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaInf)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue2
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaInf)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue2:
            Dim str As New Point(CInt(px + 2), CInt(py - 2 + height))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        ' terceira borda *vai e vem
        If fitaEsq <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaEsq)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue3
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaEsq)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue3:
            Dim str As New Point(CInt(px + 2), CInt(py + 2))
            Dim end1 As New Point(CInt(px + 2), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        'quarta borda *vai e vem
        If fitaDir <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaDir)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue4
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaDir)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue4:
            Dim str As New Point(CInt(px - 3 + width), CInt(py + 2))
            Dim end1 As New Point(CInt(px - 3 + width), CInt(py - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
    End Sub


    ''' <summary>
    ''' Renders a single piece into a new bitmap for preview. The piece is scaled by
    ''' ScaleSetPreview, placed 10 px from the top-left, and padded so the bitmap is 50 px larger
    ''' than the piece each way. It shows Mat's texture when that file exists, otherwise the brush
    ''' c, then gets dimension lines from CotasPreview and band lines from FitasPreview. The bitmap
    ''' is stored in imgprev and returned.
    ''' </summary>
    Public Function DrawPreview(ByVal cod As String, ByVal width As Single, ByVal height As Single, ByVal desc As String, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, ByVal c As Brush) As Bitmap

        ' With no Mat there is no texture path; File.Exists returns False for Nothing, so the fill
        ' falls back to c.
        Dim uri As String = If(IsNothing(Mat), Nothing, Mat.Textura)
        _pt = New Point(10, 10)
        ' With MaxWidthPrev 450 and MaxHeightPrev 350 the box is 400 by 300. A 600 by 400 piece
        ' scales by 400 / 600 = 0.667 to 400 by 267 px, inside a 450 by 317 bitmap.
        Dim wf As Integer = CInt(width * ScaleSetPreview(width, height))
        Dim hf As Integer = CInt(height * ScaleSetPreview(width, height))

        If IsNothing(Mat) = False Then
            ' Tipo 5 to 8 is shown as a 5 px gray bar with no texture.
            If Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8 Then
                hf = 5
                uri = Nothing
                c = Brushes.Gray
            End If
        End If

        imgprev = New Bitmap(CInt(wf + 50), CInt(hf + 50))
        _rect = New Rectangle(New Point(0, 0), New Size(wf + 50, hf + 50))
        Dim gr As Graphics = Graphics.FromImage(imgprev)
        _sz = New Size(wf, hf)

        _rectC = New Rectangle(_pt, _sz)
        ' The whole bitmap is painted white first, since a new Bitmap starts transparent.
        gr.FillRectangle(Brushes.White, _rect)

        gr.DrawRectangle(Me._pena, _rectC)
        If IO.File.Exists(uri) = True Then
            Using hachura As Image = Image.FromFile(uri)
                ' The texture is rotated and mirrored in memory only, then stretched to the piece
                ' rectangle; the file on disk is untouched.
                hachura.RotateFlip(RotateFlipType.Rotate270FlipX)
                gr.DrawImage(hachura, _rectC)
            End Using
        Else
            gr.FillRectangle(c, _rectC)
        End If


        ' Gets the same 10 px offset as the rectangle, the pixel size for layout and the real
        ' sizes as label texts.
        CotasPreview(10, 10, wf, hf, gr, CStr(width), CStr(height), desc)
        FitasPreview(wf, hf, b1, b2, b3, b4, gr)
        ' The Graphics is released here; the bitmap stays open and goes back to the caller.
        gr.Dispose()

        Return imgprev

    End Function


    ''' <summary>
    ''' Draws the preview's dimension lines: the width 16 px below the piece, with its text in a 50
    ''' by 30 box centred on it, and, unless Mat is of Tipo 5 to 8, the height 16 px to the right,
    ''' with vertical text in a 30 by 50 box. extD is 0 here, so the ticks start right at the piece
    ''' edges.
    ''' </summary>
    Private Sub CotasPreview(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByVal g As Graphics, ByVal la As String, ByVal al As String, ByVal desc As String)
        Dim penc As New Pen(Brushes.Black, 1)

        penc.DashStyle = Drawing2D.DashStyle.Dot
        Dim font As New Font("Calibri", 10)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)
        Dim szx As New Size(100, 18) 'realmente horizontal
        Dim szy As New Size(18, 100) 'realmente vertical
        Dim rectD As Rectangle
        Dim rectR As Rectangle
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        Dim extD As Integer = 0
        Dim extL As Integer = 16
        Dim lExtLin As Integer = extD + extL


        ' inferior
        Dim stD As New Point(px, CInt(h + py + extL))
        Dim endD As New Point(CInt(px + w + 1), CInt(h + py + extL))
        ' With w 400, the width text box starts at px + 200 - 25 = px + 175.
        Dim posD As New Point(CInt(px + (w / 2 - 25)), CInt(h + py + lExtLin))
        Dim posdd As Rectangle = New Rectangle(posD, New Size(50, 30))
        Dim posD2 As New Point(CInt(px + (w / 2 - rectD.Width / 2)), CInt(h + py + lExtLin))
        rectD = New Rectangle(posD2, szx)
        g.DrawLine(penc, stD, endD)
        g.DrawString(la, font, pb, posdd, sf)

        ' 2 extD
        Dim stD1 As New Point(px, CInt(h + py + extD))
        Dim endD1 As New Point(px, CInt(h + py + extL + extD))
        g.DrawLine(penc, stD1, endD1)
        Dim stD2 As New Point(CInt(px + w), CInt(h + py + extD))
        Dim endD2 As New Point(CInt(px + w), CInt(h + py + extL + extD))
        g.DrawLine(penc, stD2, endD2)

        If IsNothing(Mat) = True OrElse Not (Mat.Tipo = 5 Or Mat.Tipo = 6 Or Mat.Tipo = 7 Or Mat.Tipo = 8) Then
            'direita
            Dim stR As New Point(CInt(px + w + extL), py)
            Dim endR As New Point(CInt(px + w + extL), CInt(py + h))
            Dim posrR As New Point(CInt(px + w + lExtLin - 5), CInt(py + (h / 2 - 25)))
            Dim posR2 As New Point(CInt(px + w + lExtLin - 5), CInt(py + (h / 2 - szy.Height / 2)))
            rectR = New Rectangle(posR2, szy)

            g.DrawLine(penc, stR, endR)
            sf.FormatFlags = StringFormatFlags.DirectionVertical
            g.DrawString(al, font, pb, New Rectangle(posrR, New Size(30, 50)), sf)
            'direito ext
            Dim stR1 As New Point(CInt(px + w + extD), py)
            Dim endR1 As New Point(CInt(px + w + extL + extD), py)
            g.DrawLine(penc, stR1, endR1)
            Dim stR2 As New Point(CInt(px + w + extD), CInt(py + h))
            Dim endR2 As New Point(CInt(px + w + extL + extD), CInt(py + h))
            g.DrawLine(penc, stR2, endR2)
        End If
    End Sub

    ''' <summary>
    ''' Band lines for the preview, with the same pen choice as FitasPeca, placed relative to the
    ''' fixed point 10,10 used by DrawPreview. width and height arrive already scaled to pixels.
    ''' </summary>
    Private Sub FitasPreview(ByVal width As Single, ByVal height As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, _
        ByVal b4 As String, ByVal g As Graphics)
        Dim fitaSup As String = b1
        Dim fitaInf As String = b2
        Dim fitaEsq As String = b3
        Dim fitaDir As String = b4

        _pt = New Point(10, 10)
        Dim wf As Integer = CInt(width * ScaleSetPreview(width, height))
        Dim hf As Integer = CInt(height * ScaleSetPreview(width, height))
        Dim pp As New Pen(Brushes.Red, 2)
        pp.DashStyle = Drawing2D.DashStyle.Dash
        ' primeira borda *vai e vem
        If fitaSup <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaSup)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue1
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaSup)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue1:
            ' The top band sits 2 px inside the top edge and runs from 12 to 8 + width, 2 px short
            ' of each end of the rectangle that spans 10 to 10 + width.
            Dim str As New Point(CInt(_pt.X + 2), CInt(_pt.Y + 2))
            Dim end1 As New Point(CInt(_pt.X - 2 + width), CInt(_pt.Y + 2))
            g.DrawLine(pp, str, end1)
        End If
        ' segunda borda *vai e vem
        If fitaInf <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaInf)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue2
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaInf)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue2:
            Dim str As New Point(CInt(_pt.X + 2), CInt(_pt.Y - 2 + height))
            Dim end1 As New Point(CInt(_pt.X - 2 + width), CInt(_pt.Y - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        ' terceira borda *vai e vem
        If fitaEsq <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaEsq)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue3
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaEsq)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue3:
            Dim str As New Point(CInt(_pt.X + 2), CInt(_pt.Y + 1))
            Dim end1 As New Point(CInt(_pt.X + 2), CInt(_pt.Y - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
        'quarta borda *vai e vem
        If fitaDir <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaDir)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 4)
                        GoTo segue4
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaDir)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue4:
            Dim str As New Point(CInt(_pt.X - 2 + width), CInt(_pt.Y + 1))
            Dim end1 As New Point(CInt(_pt.X - 2 + width), CInt(_pt.Y - 2 + height))
            g.DrawLine(pp, str, end1)
        End If
    End Sub


    ''' <summary>
    ''' Returns the row of ColorsFitas whose column 0 equals cod, first match wins, or -1.
    ''' </summary>
    Public Function GetFitaCount(cod As String) As Integer
        ' -1 means not found; any other result is a row number of ColorsFitas.
        Dim idx As Integer = -1
        For indx As Integer = 0 To ColorsFitas.GetUpperBound(0)
            ' Rows whose first column is empty are skipped. Since Nothing and "" compare equal, an
            ' empty code can never match.
            If Not ColorsFitas(indx, 0) = Nothing Then
                If ColorsFitas(indx, 0) = cod Then
                    idx = indx
                    Exit For
                End If
            End If
        Next
        Return idx
    End Function

    ''' <summary>
    ''' Renders a label sheet. The sheet is scaled by ScaleSetPreviewFolhaEtiqeuta and drawn at
    ''' 40,40 with a 3 px border and fill c, inside a bitmap 80 px larger. Then qtdlinhas rows by
    ''' qtdcoluns columns of label outlines are laid out from the top and left margins with the
    ''' given gaps, every length multiplied by the same factor. A non-positive width or height
    ''' returns Nothing.
    ''' </summary>
    Public Function DrawPreviewFolhaEtiqueta(width As Single, height As Single, wetiq As Single, hetiq As Single, margsup As Single, margesq As Single, sephoriz As Single, _
                                             sepvert As Single, qtdlinhas As Integer, qtdcoluns As Integer, c As Brush) As Bitmap
        If width = Nothing Then width = 0
        If height = Nothing Then height = 0
        If wetiq = Nothing Then wetiq = 0
        If hetiq = Nothing Then hetiq = 0
        If margsup = Nothing Then margsup = 0
        If margesq = Nothing Then margesq = 0
        If sephoriz = Nothing Then sephoriz = 0
        If sepvert = Nothing Then sepvert = 0
        If qtdlinhas = Nothing Then qtdlinhas = 0
        If qtdcoluns = Nothing Then qtdcoluns = 0

        If width <= 0 Or height <= 0 Then Return Nothing

        ' A 210 by 297 sheet is taller than wide, so the factor is 565 / 297 = 1.902, giving 399
        ' by 565 px in a 479 by 645 bitmap.
        Dim wf As Integer = CInt(CSng(width) * ScaleSetPreviewFolhaEtiqeuta(width, height))
        Dim hf As Integer = CInt(CSng(height) * ScaleSetPreviewFolhaEtiqeuta(width, height))
        Dim pp As New Pen(Brushes.Black, 3)
        Dim pl As New Pen(Brushes.Black, 1)


        imgprev = New Bitmap(CInt(wf + 80), CInt(hf + 80))
        _rect = New Rectangle(New Point(0, 0), New Size(wf + 80, hf + 80))
        Dim gr As Graphics = Graphics.FromImage(imgprev)
        _pt = New Point(40, 40)
        _sz = New Size(wf, hf)

        _rectC = New Rectangle(_pt, _sz)

        gr.DrawRectangle(pp, _rectC)
        gr.FillRectangle(c, _rectC)

        Dim scale As Single = ScaleSetPreviewFolhaEtiqeuta(width, height)
        ' Scaled label size less one pixel. The same value, plus the scaled gap, is the step
        ' between rows and between columns.
        Dim wetiqpx As Single = wetiq * scale - 1
        Dim hetiqpx As Single = hetiq * scale - 1
        ' Both margins are offset by 40 (_pt.X and _pt.Y are equal), so the labels start inside
        ' the drawn sheet.
        Dim margsuppx As Single = margsup * scale + _pt.X
        Dim margesqpx As Single = margesq * scale + _pt.Y
        Dim yy As Single = margsuppx
        Dim xx As Single = margesqpx

        Dim poss As New Point(CInt(xx), CInt(yy))
        If qtdlinhas > 0 Then
            ' Row 1 starts at the top margin; each later row moves down by the label height plus
            ' the scaled vertical gap. For example, hetiq 37 and sepvert 0 at factor 1.902 advance
            ' by 37 * 1.902 - 1 = 69.4 px.
            For l As Integer = 1 To qtdlinhas
                If l > 1 Then
                    yy = yy + (hetiqpx + sepvert * scale)
                Else
                    yy = margsup * scale + _pt.Y
                End If

                If qtdcoluns > 0 Then
                    For c2 As Integer = 1 To qtdcoluns
                        ' Each row restarts at the left margin, and each further column moves
                        ' right by the label width plus the scaled horizontal gap.
                        If c2 > 1 Then
                            xx = xx + (wetiqpx + sephoriz * scale)
                        Else
                            xx = margesq * scale + _pt.X
                        End If

                        poss = New Point(CInt(xx), CInt(yy))
                        ' Single sizes are rounded to whole pixels when the Size is built.
                        _sz = New Size(wetiqpx, hetiqpx)
                        _rectC = New Rectangle(poss, _sz)
                        gr.DrawRectangle(pl, _rectC)

                    Next
                End If
            Next
        End If
        gr.Dispose()
        Return imgprev
    End Function


    ''' <summary>
    ''' Draws a piece on a label at posx, posy on the caller's graphics: a white box of the piece
    ''' size plus 20 px, with the piece inset 10 px. tam True stretches the piece to fill MaxWw - 20
    ''' by MaxHh - 20, ignoring its proportions; tam False scales it with
    ''' ScaleSetPreviewImpressaoEtiqueta. dime True adds the two measurements, and txtfi prints the
    ''' band codes beside the bands.
    ''' </summary>
    Public Sub DrawGraficoEtiqueta(ByVal width As Single, ByVal height As Single, ByVal desc As String, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, ByVal b4 As String, ByVal c As Brush, _
                                   ByVal MaxWw As Integer, ByVal MaxHh As Integer, ByVal tam As Boolean, ByVal dime As Boolean, ByVal txtfi As Boolean, ByVal posx As Single, ByVal posy As Single, ByVal _g As Graphics, Optional ByVal pedido As Boolean = False)

        _pt = New Point(CInt(posx + 10), CInt(posy + 10))

        ' With tam True, the drawn size is the label area less a 10 px margin on each side; the
        ' next block replaces it when proportions are kept.
        Dim wf As Integer = MaxWw - 20
        Dim hf As Integer = MaxHh - 20

        If tam = False Then
            wf = CInt(width * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
            hf = CInt(height * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        End If
        _rect = New Rectangle(New Point(CInt(posx), CInt(posy)), New Size(wf + 20, hf + 20))

        _sz = New Size(wf, hf)

        _rectC = New Rectangle(_pt, _sz)


        ' Background first, then outline, then fill, so the fill covers the inner half of the
        ' outline and the white box frames the piece.
        _g.FillRectangle(Brushes.White, _rect)
        _g.DrawRectangle(Me._pena, _rectC)
        _g.FillRectangle(c, _rectC)

        If dime = True Then
            If tam = True Then
                ' When tam stretches the piece, the drawn shape can be landscape while the real
                ' piece is portrait, or the other way round. The texts then swap and the bands
                ' turn a quarter: b3 is drawn along the top, b4 the bottom, b2 the left and b1 the
                ' right. Example: a 300 by 800 piece in a 200 by 100 box is drawn 180 by 80, so
                ' "800" becomes the top text.
                If wf > hf Then
                    If width < height Then
                        ' The measurement texts start 5 px up and left of the piece corner.
                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(height), CStr(width), desc)
                        FitasEtiquetas(_pt, wf, hf, b3, b4, b2, b1, _g, MaxWw, MaxHh, txtfi)
                    Else

                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(width), CStr(height), desc)
                        FitasEtiquetas(_pt, wf, hf, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                    End If
                ElseIf hf > wf Then
                    If width > height Then
                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(height), CStr(width), desc)
                        FitasEtiquetas(_pt, wf, hf, b3, b4, b2, b1, _g, MaxWw, MaxHh, txtfi)
                    Else

                        CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(width), CStr(height), desc)
                        FitasEtiquetas(_pt, wf, hf, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                    End If
                Else
                    ' A square drawn area keeps the bands and texts in their given order.
                    CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(width), CStr(height), desc)
                    FitasEtiquetas(_pt, wf, hf, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
                End If
            Else
                CotasEtiquetas(_pt.X - 5, _pt.Y - 5, wf, hf, _g, CStr(width), CStr(height), desc)
                FitasEtiquetas(_pt, wf, hf, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
            End If
        Else
            FitasEtiquetas(_pt, wf, hf, b1, b2, b3, b4, _g, MaxWw, MaxHh, txtfi)
        End If

    End Sub

    ''' <summary>
    ''' Band lines for a label, 3 px inside each edge, with the same pen choice as FitasPeca except
    ''' that Tipo 5 to 8 bands get a 3 px gray pen. With textos True, the band code is also written
    ''' in a 10 px strip just outside its edge: above, below, and vertically on the left and right.
    ''' width and height are the drawn sizes in pixels.
    ''' </summary>
    Private Sub FitasEtiquetas(ByVal ppt As Point, ByVal width As Single, ByVal height As Single, ByVal b1 As String, ByVal b2 As String, ByVal b3 As String, _
                               ByVal b4 As String, ByVal g As Graphics, MaxWw As Integer, MaxHh As Integer, textos As Boolean, Optional ByVal pedido As Boolean = False)
        Dim fitaSup As String = b1
        Dim fitaInf As String = b2
        Dim fitaEsq As String = b3
        Dim fitaDir As String = b4
        Dim posx As Integer = ppt.X
        Dim posy As Integer = ppt.Y
        Dim wf As Integer = CInt(width * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        Dim hf As Integer = CInt(height * ScaleSetPreviewImpressaoEtiqueta(width, height, MaxWw, MaxHh))
        Dim pp As New Pen(Brushes.Red, 2)
        Dim font As New Font("Arial Narrow", 7)
        pp.DashStyle = Drawing2D.DashStyle.Dash
        Dim stringFormat As StringFormat = New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        ' primeira borda *vai e vem
        If fitaSup <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaSup)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 3)
                        GoTo segue1
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaSup)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue1:
            Dim str As New Point(CInt(posx + 3), CInt(posy + 3))
            Dim end1 As New Point(CInt(posx + width - 3), CInt(posy + 3))
            g.DrawLine(pp, str, end1)
            'texto
            If textos = True Then
                ' The strip for the top code begins 11 px above the top edge.
                Dim local As New Point(posx + 2, posy - 11)
                Dim Size As New Size(CInt(width - 4), 10)
                Dim rectangle1 As New Rectangle(local, Size)
                g.DrawString(fitaSup, font, Brushes.Black, rectangle1, stringFormat)
            End If
        End If
        ' segunda borda *vai e vem
        If fitaInf <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaInf)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 3)
                        GoTo segue2
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaInf)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue2:
            Dim str As New Point(CInt(posx + 3), CInt(posy + height - 4))
            Dim end1 As New Point(CInt(posx + width - 3), CInt(posy + height - 4))
            g.DrawLine(pp, str, end1)
            'texto
            If textos = True Then
                ' The bottom code's strip starts right at the bottom edge.
                Dim local As New Point(posx + 2, CInt(posy + height))
                Dim Size As New Size(CInt(width - 4), 10)
                Dim rectangle1 As New Rectangle(local, Size)
                g.DrawString(fitaInf, font, Brushes.Black, rectangle1, stringFormat)
            End If
        End If
        ' terceira borda *vai e vem
        If fitaEsq <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaEsq)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 3)
                        GoTo segue3
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaEsq)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue3:
            Dim str As New Point(CInt(posx + 3), CInt(posy + 3))
            Dim end1 As New Point(CInt(posx + 3), CInt(posy + height - 4))
            g.DrawLine(pp, str, end1)
            'texto
            If textos = True Then
                Dim local As New Point(posx - 11, posy + 2)
                Dim Size As New Size(10, CInt(height - 4))
                Dim rectangle1 As New Rectangle(local, Size)
                ' The vertical flag set here stays on the shared format for the right code as
                ' well. The top and bottom codes are drawn before it, so they stay horizontal;
                ' reordering the four blocks would turn them vertical too.
                stringFormat.FormatFlags = StringFormatFlags.DirectionVertical
                g.DrawString(fitaEsq, font, Brushes.Black, rectangle1, stringFormat)
            End If

        End If
        ' quarta borda *vai e vem
        If fitaDir <> Nothing Then
            If Not IsNothing(ListaMateriais) Then
                Dim Mate As Material = ListaMateriais.Find(Function(F) F.Codigo = fitaDir)
                If Not IsNothing(Mate) Then
                    If Mate.Tipo = 5 Or Mate.Tipo = 6 Or Mate.Tipo = 7 Or Mate.Tipo = 8 Then
                        pp = New Pen(Brushes.Gray, 3)
                        GoTo segue4
                    End If
                End If
            End If
            Dim idxfita As Integer = GetFitaCount(fitaDir)
            Select Case idxfita
                Case 0
                    pp = New Pen(Brushes.Red, 2)
                Case 1
                    pp = New Pen(Brushes.Blue, 2)
                Case 2
                    pp = New Pen(Brushes.Green, 2)
                Case 3
                    pp = New Pen(Brushes.Yellow, 2)
                Case 4
                    pp = New Pen(Brushes.Orange, 2)
                Case 5
                    pp = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    pp = New Pen(Brushes.Magenta, 2)
                Case 7
                    pp = New Pen(Brushes.Brown, 2)
                Case 8
                    pp = New Pen(Brushes.Salmon, 2)
                Case 9
                    pp = New Pen(Brushes.Olive, 2)
                Case 10
                    pp = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    pp = New Pen(Brushes.Lime, 2)
                Case 12
                    pp = New Pen(Brushes.Gold, 2)
                Case 13
                    pp = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    pp = New Pen(Brushes.DarkRed, 2)
                Case 15
                    pp = New Pen(Brushes.Maroon, 2)
            End Select
            Select Case estiloborda
                Case 0
                    pp.DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pp.DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pp.DashStyle = Drawing2D.DashStyle.Dot
            End Select
segue4:
            Dim str As New Point(CInt(posx + width - 3), CInt(posy + 3))
            Dim end1 As New Point(CInt(posx + width - 3), CInt(posy + height - 4))
            g.DrawLine(pp, str, end1)
            'texto
            If textos = True Then
                ' The right code's strip starts at the right edge, mirroring the left one.
                Dim local As New Point(CInt(posx + width), CInt(posy + 2))
                Dim Size As New Size(10, CInt(height - 4))
                Dim rectangle1 As New Rectangle(local, Size)
                stringFormat.FormatFlags = StringFormatFlags.DirectionVertical
                g.DrawString(fitaDir, font, Brushes.Black, rectangle1, stringFormat)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the two measurements of a label drawing: la horizontally in a 10 px strip starting 10
    ''' px below py, and al vertically in a 10 px column 12 px in from the right. With px and py set
    ''' 5 px up and left of the piece, the width text sits 5 px inside the piece's top edge.
    ''' </summary>
    Private Sub CotasEtiquetas(ByVal px As Integer, ByVal py As Integer, ByVal w As Single, ByVal h As Single, ByVal g As Graphics, ByVal la As String, ByVal al As String, ByVal desc As String, Optional ByVal pedido As Boolean = False)
        Dim penc As Pen = Pens.Black
        Dim font As New Font("Arial Narrow", 7)
        Dim pb As Brush = Brushes.Black

        Dim pos As New Point(px, py)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        Dim extD As Integer = 2
        Dim extL As Integer = 13

        Dim lExtLin As Integer = extD + extL


        'topo
        Dim posY As New Point(CInt(px + 2), CInt(py + 10))
        Dim sizeY As New Size(CInt(w - 4), 10)
        Dim rectY As New Rectangle(posY, sizeY)
        g.DrawString(la, font, pb, rectY, sf)

        'direita
        Dim posX As New Point(CInt(px + w - 12), CInt(py + 2))
        Dim sizeX As New Size(10, CInt(h - 4))
        Dim rectX As New Rectangle(posX, sizeX)
        ' Set only after the width text is drawn, so that text stays horizontal.
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(al, font, pb, rectX, sf)

    End Sub


    ''' <summary>
    ''' Returns a random pastel brush with each channel from 128 to 249, since Random.Next excludes
    ''' the upper bound. Alpha is 255, so a fill with this brush is opaque. One shared Random serves
    ''' every call, so calls made close together draw successive values from one sequence.
    ''' </summary>
    Public Function Cores() As Brush

        Dim pbrush As Brush = Brushes.SkyBlue
        Dim min As Integer = 128
        Dim max As Integer = 250

        Dim r = _rnd.Next(min, max)
        Dim g = _rnd.Next(min, max)
        Dim b = _rnd.Next(min, max)

        ' Each call makes a new SolidBrush that this class does not keep, so releasing it is left
        ' to the caller.
        Return New SolidBrush(Color.FromArgb(255, r, g, b))

    End Function

    ''' <summary>
    ''' Returns pixels per unit so that w by h fits MaxWidth by MaxHeight with its proportions kept.
    ''' The longer side is fitted first; if the other side then overflows its limit, the factor is
    ''' taken from that side. Multiplying by 100 and dividing by 100 again gives plain MaxWidth / w.
    ''' Example: 1000 by 900 into 800 by 600 gives 0.8, but 900 * 0.8 = 720 &gt; 600, so the factor
    ''' becomes 600 / 900 = 0.667. A 0 by 0 size yields a non-finite factor, on which the callers'
    ''' CInt conversions raise OverflowException.
    ''' </summary>
    Private Function ScaleSet(ByVal w As Single, ByVal h As Single) As Single
        Dim mtp As Single = 1
        If w > h Then
            mtp = MaxWidth * 100 / w / 100
            If (h * mtp) > MaxHeight Then
                mtp = MaxHeight * 100 / h / 100
            End If
        Else
            mtp = MaxHeight * 100 / h / 100
            If (w * mtp) > MaxWidth Then
                mtp = MaxWidth * 100 / w / 100
            End If
        End If
        Return mtp
    End Function
    ''' <summary>
    ''' Same fitting rule as ScaleSet, but into MaxWidthPrev - 50 by MaxHeightPrev - 50. Inside this
    ''' function, the local MaxWidth and MaxHeight hide the properties of the same names.
    ''' </summary>
    Private Function ScaleSetPreview(ByVal w As Single, ByVal h As Single) As Single
        Dim mtp As Single = 1
        Dim MaxWidth As Integer = CInt(MaxWidthPrev - 50)
        Dim MaxHeight As Integer = CInt(MaxHeightPrev - 50)
        If w > h Then
            mtp = CInt(MaxWidth * 100) / w / 100
            If (h * mtp) > MaxHeight Then
                mtp = CInt(MaxHeight * 100) / h / 100
            End If
        Else
            mtp = CInt(MaxHeight * 100) / h / 100
            If (w * mtp) > MaxWidth Then
                mtp = CInt(MaxWidth * 100) / w / 100
            End If
        End If
        Return mtp
    End Function
    ''' <summary>
    ''' Fits a label sheet by its longer side only: 769 px for a sheet wider than tall, otherwise
    ''' 565 px, with no check on the other side. So 1000 by 900 gives 0.769 and a 692 px height.
    ''' Non-positive sizes return 1.
    ''' </summary>
    Private Function ScaleSetPreviewFolhaEtiqeuta(ByVal w As Single, ByVal h As Single) As Single
        Dim mtp As Single = 1
        If w <= 0 Or h <= 0 Then
            Return mtp
        End If
        Dim MaxWidth As Integer = 769
        Dim MaxHeight As Integer = 565
        If w > h Then
            mtp = CInt(MaxWidth * 100) / w / 100
        Else
            mtp = CInt(MaxHeight * 100) / h / 100
        End If
        Return mtp
    End Function

    ''' <summary>
    ''' Same longer-side rule with the caller's MaxWw and MaxHh: a 300 by 800 piece with MaxWw 200
    ''' and MaxHh 100 gets 100 / 800 = 0.125 and is drawn 38 by 100. Non-positive sizes return 1.
    ''' </summary>
    Private Function ScaleSetPreviewImpressaoEtiqueta(ByVal w As Single, ByVal h As Single, MaxWw As Integer, MaxHh As Integer) As Single
        Dim mtp As Single = 1
        If w <= 0 Or h <= 0 Then
            Return mtp
        End If

        If w > h Then
            mtp = CInt(MaxWw * 100) / w / 100
        Else
            mtp = CInt(MaxHh * 100) / h / 100
        End If
        Return mtp
    End Function

End Class
