' Draws piece previews on a Graphics surface. CreatePrev fills and outlines a rectangle at the
' given position and size, then hands the same area to FitasPeca. FitasPeca draws a dashed line
' just inside each side whose code string is set. Each code is looked up in xListaMateriais: a
' matching material with Tipo 5 to 8 gets a 2-pixel gray pen, and any other code is coloured by
' the number GetFitaCount returns. Both methods overwrite the shared _pt field, and CreatePrev
' also sets _sz and _rectC and outlines with _pena. Any exception raised in CreatePrev is caught
' and ignored, so the caller gets no signal when a preview is only partly drawn.
Imports System.Windows.Forms.Form
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.parser
Imports iTextSharp.text.html
Imports Corte.SQL
Imports System.Drawing.Drawing2D

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sides are handled in a fixed order: b1 is the top, b2 the bottom, b3 the left and b4 the
    ''' right. Each line is inset 2 pixels from the rectangle at (px, py) with the given width and
    ''' height. The pen left over from one side carries into the next.
    ''' </summary>
    Private Sub FitasPeca(px As Single, py As Single, width As Single, height As Single, b1 As String, b2 As String, b3 As String, b4 As String, ByRef g As Graphics)
        Dim fit1 = b1
        Dim fit2 = b2
        Dim fit3 = b3
        Dim fit4 = b4
        Dim px1 As Point
        Dim px2 As Point
        _pt = New Point(CInt(px), CInt(py))
        Dim _screenw As Integer = CInt(width * ScaleSet(width, height))
        Dim _screenh As Integer = CInt(height * ScaleSet(width, height))
        ' This red dashed pen is the fallback that a side keeps when no colour case matches, and
        ' it is disposed either when a side replaces it or at the end.
        Dim pena As Pen = New Pen(Brushes.Red, 1)
        pena.DashStyle = Drawing2D.DashStyle.Dash
        ' In VB, string = Nothing is also true for an empty string, so both Nothing and "" skip
        ' this side.
        If Not (fit1 = Nothing) Then
            Dim penaAnterior As Pen = pena
            Dim M As Material = Nothing
            ' Without a material list, M stays Nothing and the colour comes from the count branch
            ' instead.
            If Not IsNothing(xListaMateriais) Then
                ' Find returns the first material whose Codigo equals the code, or Nothing if none
                ' matches.
                M = xListaMateriais.Find(Function(F As Material) F.Codigo = fit1)
            End If
            ' Or evaluates every comparison, which here only costs extra reads of M.Tipo.
            If Not IsNothing(M) AndAlso (M.Tipo = 5 Or M.Tipo = 6 Or M.Tipo = 7 Or M.Tipo = 8) Then
                pena = New Pen(Brushes.Gray, 2)
            Else
                ' The count maps to a colour: 0 red, 1 blue, 2 green, up to 15 maroon. A count
                ' outside 0 to 15 matches no Case, so pena keeps the previous side's pen, or the
                ' initial red one.
                Dim qty = GetFitaCount(fit1)
                Select Case qty
                    Case = 0
                        pena = New Pen(Brushes.Red, 1)
                    Case = 1
                        pena = New Pen(Brushes.Blue, 1)
                    Case = 2
                        pena = New Pen(Brushes.Green, 1)
                    Case = 3
                        pena = New Pen(Brushes.Yellow, 1)
                    Case = 4
                        pena = New Pen(Brushes.Orange, 1)
                    Case = 5
                        pena = New Pen(Brushes.SkyBlue, 1)
                    Case = 6
                        pena = New Pen(Brushes.Magenta, 1)
                    Case = 7
                        pena = New Pen(Brushes.Brown, 1)
                    Case = 8
                        pena = New Pen(Brushes.Salmon, 1)
                    Case = 9
                        pena = New Pen(Brushes.Olive, 1)
                    Case = 10
                        pena = New Pen(Brushes.MidnightBlue, 1)
                    Case = 11
                        pena = New Pen(Brushes.Lime, 1)
                    Case = 12
                        pena = New Pen(Brushes.Gold, 1)
                    Case = 13
                        pena = New Pen(Brushes.CadetBlue, 1)
                    Case = 14
                        pena = New Pen(Brushes.DarkRed, 1)
                    Case = 15
                        pena = New Pen(Brushes.Maroon, 1)
                End Select
            End If
            ' The old pen is freed only when a new one replaced it. When no case matched, pena is
            ' the same object, and disposing it would break the DrawLine below.
            If Not pena Is penaAnterior Then penaAnterior.Dispose()
            ' A newly created pen is solid, so the dash style must be set again each time.
            pena.DashStyle = Drawing2D.DashStyle.Dash
            ' Top side example: with px=10, py=20 and width=97, the line runs from (12,22) to
            ' (105,22).
            px1 = New Point(px + 2, py + 2)
            px2 = New Point(px - 2 + width, py + 2)
            g.DrawLine(pena, px1, px2)
        End If
        ' The second code draws the bottom side, with the same lookup and colour rules as the top.
        If Not (fit2 = Nothing) Then
            Dim penaAnterior As Pen = pena
            Dim M As Material = Nothing
            If Not IsNothing(xListaMateriais) Then
                M = xListaMateriais.Find(Function(F As Material) F.Codigo = fit2)
            End If
            If Not IsNothing(M) AndAlso (M.Tipo = 5 Or M.Tipo = 6 Or M.Tipo = 7 Or M.Tipo = 8) Then
                pena = New Pen(Brushes.Gray, 2)
            Else
                Dim qty = GetFitaCount(fit2)
                Select Case qty
                    Case = 0
                        pena = New Pen(Brushes.Red, 1)
                    Case = 1
                        pena = New Pen(Brushes.Blue, 1)
                    Case = 2
                        pena = New Pen(Brushes.Green, 1)
                    Case = 3
                        pena = New Pen(Brushes.Yellow, 1)
                    Case = 4
                        pena = New Pen(Brushes.Orange, 1)
                    Case = 5
                        pena = New Pen(Brushes.SkyBlue, 1)
                    Case = 6
                        pena = New Pen(Brushes.Magenta, 1)
                    Case = 7
                        pena = New Pen(Brushes.Brown, 1)
                    Case = 8
                        pena = New Pen(Brushes.Salmon, 1)
                    Case = 9
                        pena = New Pen(Brushes.Olive, 1)
                    Case = 10
                        pena = New Pen(Brushes.MidnightBlue, 1)
                    Case = 11
                        pena = New Pen(Brushes.Lime, 1)
                    Case = 12
                        pena = New Pen(Brushes.Gold, 1)
                    Case = 13
                        pena = New Pen(Brushes.CadetBlue, 1)
                    Case = 14
                        pena = New Pen(Brushes.DarkRed, 1)
                    Case = 15
                        pena = New Pen(Brushes.Maroon, 1)
                End Select
            End If
            If Not pena Is penaAnterior Then penaAnterior.Dispose()
            pena.DashStyle = Drawing2D.DashStyle.Dash
            ' Bottom side example: with py=20 and height=57, both ends sit at y=75, which is 2
            ' pixels above py+height.
            px1 = New Point(px + 2, py - 2 + height)
            px2 = New Point(px - 2 + width, py - 2 + height)
            g.DrawLine(pena, px1, px2)
        End If
        ' The third code draws the left side, at x = px+2.
        If Not (fit3 = Nothing) Then
            Dim penaAnterior As Pen = pena
            Dim M As Material = Nothing
            If Not IsNothing(xListaMateriais) Then
                M = xListaMateriais.Find(Function(F As Material) F.Codigo = fit3)
            End If
            If Not IsNothing(M) AndAlso (M.Tipo = 5 Or M.Tipo = 6 Or M.Tipo = 7 Or M.Tipo = 8) Then
                pena = New Pen(Brushes.Gray, 2)
            Else
                Dim qty = GetFitaCount(fit3)
                Select Case qty
                    Case = 0
                        pena = New Pen(Brushes.Red, 1)
                    Case = 1
                        pena = New Pen(Brushes.Blue, 1)
                    Case = 2
                        pena = New Pen(Brushes.Green, 1)
                    Case = 3
                        pena = New Pen(Brushes.Yellow, 1)
                    Case = 4
                        pena = New Pen(Brushes.Orange, 1)
                    Case = 5
                        pena = New Pen(Brushes.SkyBlue, 1)
                    Case = 6
                        pena = New Pen(Brushes.Magenta, 1)
                    Case = 7
                        pena = New Pen(Brushes.Brown, 1)
                    Case = 8
                        pena = New Pen(Brushes.Salmon, 1)
                    Case = 9
                        pena = New Pen(Brushes.Olive, 1)
                    Case = 10
                        pena = New Pen(Brushes.MidnightBlue, 1)
                    Case = 11
                        pena = New Pen(Brushes.Lime, 1)
                    Case = 12
                        pena = New Pen(Brushes.Gold, 1)
                    Case = 13
                        pena = New Pen(Brushes.CadetBlue, 1)
                    Case = 14
                        pena = New Pen(Brushes.DarkRed, 1)
                    Case = 15
                        pena = New Pen(Brushes.Maroon, 1)
                End Select
            End If
            If Not pena Is penaAnterior Then penaAnterior.Dispose()
            pena.DashStyle = Drawing2D.DashStyle.Dash
            ' This vertical line runs from py+2 down to py+height-2.
            px1 = New Point(px + 2, py + 2)
            px2 = New Point(px + 2, py - 2 + height)
            g.DrawLine(pena, px1, px2)
        End If
        ' The fourth code draws the right side, at x = px+width-2.
        If Not (fit4 = Nothing) Then
            Dim penaAnterior As Pen = pena
            Dim M As Material = Nothing
            If Not IsNothing(xListaMateriais) Then
                M = xListaMateriais.Find(Function(F As Material) F.Codigo = fit4)
            End If
            If Not IsNothing(M) AndAlso (M.Tipo = 5 Or M.Tipo = 6 Or M.Tipo = 7 Or M.Tipo = 8) Then
                pena = New Pen(Brushes.Gray, 2)
            Else
                Dim qty = GetFitaCount(fit4)
                Select Case qty
                    Case = 0
                        pena = New Pen(Brushes.Red, 1)
                    Case = 1
                        pena = New Pen(Brushes.Blue, 1)
                    Case = 2
                        pena = New Pen(Brushes.Green, 1)
                    Case = 3
                        pena = New Pen(Brushes.Yellow, 1)
                    Case = 4
                        pena = New Pen(Brushes.Orange, 1)
                    Case = 5
                        pena = New Pen(Brushes.SkyBlue, 1)
                    Case = 6
                        pena = New Pen(Brushes.Magenta, 1)
                    Case = 7
                        pena = New Pen(Brushes.Brown, 1)
                    Case = 8
                        pena = New Pen(Brushes.Salmon, 1)
                    Case = 9
                        pena = New Pen(Brushes.Olive, 1)
                    Case = 10
                        pena = New Pen(Brushes.MidnightBlue, 1)
                    Case = 11
                        pena = New Pen(Brushes.Lime, 1)
                    Case = 12
                        pena = New Pen(Brushes.Gold, 1)
                    Case = 13
                        pena = New Pen(Brushes.CadetBlue, 1)
                    Case = 14
                        pena = New Pen(Brushes.DarkRed, 1)
                    Case = 15
                        pena = New Pen(Brushes.Maroon, 1)
                End Select
            End If
            If Not pena Is penaAnterior Then penaAnterior.Dispose()
            pena.DashStyle = Drawing2D.DashStyle.Dash
            px1 = New Point(px - 2 + width, py + 2)
            px2 = New Point(px - 2 + width, py - 2 + height)
            g.DrawLine(pena, px1, px2)
        End If
        ' This frees whichever pen is still held: the last one created, or the initial red pen if
        ' no side was drawn.
        pena.Dispose()
    End Sub

    ''' <summary>
    ''' The size is rounded to integers with CInt, the rectangle is filled with brush c and outlined
    ''' with _pena, and then FitasPeca draws the side lines inside it.
    ''' </summary>
    Private Sub CreatePrev(ByRef _g As Graphics, i As String, cod As String, count As Integer, width As Single, height As Single,
                           xx As Single, yy As Single, c As Brush, b1 As String, b2 As String, b3 As String, b4 As String)

        ' Any failure here, including one from FitasPeca, is caught and dropped, and the drawing
        ' stops at that point.
        Try
            _pt = New Point(xx, yy)
            ' CInt rounds half to even: a width of 98.5 gives 98 and 99.5 gives 100.
            Dim w = CInt(width)
            Dim h = CInt(height)
            _sz = New Size(w, h)
            _rectC = New System.Drawing.Rectangle(_pt, _sz)
            Dim rctHead = New Rectangle(CInt(xx + 1), CInt(yy + 1), w - 2, -1)
            _g.FillRectangle(c, _rectC)
            ' A one-pixel DrawRectangle covers xx to xx+w, so the outline's right side lies at
            ' xx+w.
            _g.DrawRectangle(_pena, _rectC)
            ' One less than the rounded size is passed. With xx=10 and w=100, the left line lands
            ' at 12 and the right line at 107, inside the outline at 10 and 110.
            FitasPeca(xx, yy, CInt(w - 1), CInt(h - 1), b1, b2, b3, b4, _g)
        Catch ex As Exception

        End Try
    End Sub
End Class
