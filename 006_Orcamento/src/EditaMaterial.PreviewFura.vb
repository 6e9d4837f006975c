' Draws a schematic preview of a rectangular piece and its drilling marks on a form control,
' reading the holes from the rows of the DtvOutros grid. PreviewFura paints the body at a fixed
' origin of (10,20). For each filled grid row it then reads a count, two offsets along an edge, a
' distance from the edge and a diameter. The text in column 4 chooses which edges or faces get
' marks. Edge holes are drawn as small black rectangles flush inside a border, and face holes as
' d-by-d ellipses. The GrPreview Paint handler redraws everything with a fixed 320 by 250 body.
' ScaleSet gives a factor that fits a width and height inside GrPreview with a 10-pixel margin.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Runtime

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a body of ww by hh filled with brush c on cc, then overlays the marks of every usable
    ''' grid row. The Graphics comes from CreateGraphics rather than from paint event arguments, so
    ''' this method owns it and releases it in the Finally block.
    ''' </summary>
    Private Sub PreviewFura(ByRef cc As Control, ByVal ww As Single, ByVal hh As Single, ByVal c As Brush)
        Dim g As Graphics = Nothing
        Dim pena As Pen = Nothing
        Try
            Dim pQ As Point
            ' _pt, _sz and _rectC are class fields, so every call overwrites them. All mark
            ' positions below are offsets from _pt, the top-left corner of the body.
            _pt = New Point(10, 20)
            Dim w As Integer = ww
            Dim h As Integer = hh
            Dim _pt1, _pt2 As Point
            ' sizeF is a 7-wide, 2-tall tick for the left and right edges, and sizeFC is a 2-wide,
            ' 7-tall tick for the top and bottom edges. sizeFE is replaced by a d-by-d box in the
            ' face cases.
            Dim sizeF As System.Drawing.Size = New System.Drawing.Size(7, 2)
            Dim sizeFC As System.Drawing.Size = New System.Drawing.Size(2, 7)
            Dim sizeFE As System.Drawing.Size = New System.Drawing.Size(3, 3)
            g = cc.CreateGraphics
            ' ww and hh go into the drawn size. The w and h copies above are Integer conversions
            ' used for some of the far-edge positions.
            _sz = New Size(ww, hh)
            _rectC = New Rectangle(_pt, _sz)
            pena = New Pen(c)
            ' The outline is drawn with the _pena field and the fill with c, both on the same
            ' _rectC.
            g.DrawRectangle(_pena, _rectC)
            g.FillRectangle(c, _rectC)

            ' An empty grid leaves only the plain body drawn.
            If DtvOutros.Rows.Count > 0 Then
                For ic = 0 To DtvOutros.Rows.Count - 1
                    ' Lets the form process pending messages between rows.
                    Application.DoEvents()
                    ' Rows whose first cell compares equal to Nothing are skipped, so a blank grid
                    ' line draws nothing.
                    If DtvOutros.Item(0, ic).Value <> Nothing Then
                        ' Count, start offset, end offset and column-7 distance must all be
                        ' numeric. Exit Sub leaves the whole method, not just this row, so no
                        ' later row is drawn; the Finally block still disposes the pen and
                        ' graphics.
                        If Not IsNumeric(DtvOutros.Item(3, ic).Value) Then
                            Exit Sub
                        End If
                        If Not IsNumeric(DtvOutros.Item(5, ic).Value) Then
                            Exit Sub
                        End If
                        If Not IsNumeric(DtvOutros.Item(6, ic).Value) Then
                            Exit Sub
                        End If
                        If Not IsNumeric(DtvOutros.Item(7, ic).Value) Then
                            Exit Sub
                        End If
                        ' Column 3 holds the number of marks, columns 5 and 6 the offsets from the
                        ' start and end of the chosen edge, and column 7 the distance from the
                        ' edge used by face holes. Assigning the cell to an Integer rounds a
                        ' fractional count.
                        Dim qtFA As Integer = DtvOutros.Item(3, ic).Value
                        Dim _x1 As Single = CSng(DtvOutros.Item(5, ic).Value)
                        Dim _y1 As Single = CSng(DtvOutros.Item(6, ic).Value)
                        Dim dc As Single = CSng(DtvOutros.Item(7, ic).Value)
                        ' Columns 9 and 10 are optional. A non-numeric value becomes 0, which
                        ' makes a zero-size ellipse in the face cases.
                        Dim d As Single = If(IsNumeric(DtvOutros.Item(9, ic).Value), CSng(DtvOutros.Item(9, ic).Value), 0.0F)
                        Dim dc2 As Single = If(IsNumeric(DtvOutros.Item(10, ic).Value), CSng(DtvOutros.Item(10, ic).Value), 0.0F)
                        ' qtTran is the number of gaps between marks. It is kept at no less than
                        ' 1, so the spacing division never divides by zero when only one mark is
                        ' asked for.
                        Dim qtTran As Integer = qtFA - 1
                        If qtTran < 1 Then
                            qtTran = 1
                        End If
                        Dim calcT As Single

                        ' Column 4 selects where the marks go by exact string match, so a value
                        ' outside these cases draws nothing for the row. A qtFA of 0 or less also
                        ' draws nothing, because each case checks qtFA > 0 first.
                        Select Case DtvOutros.Item(4, ic).Value
                            Case "SOMENTE DIREITA"
                                If qtFA > 0 Then
                                    ' The span between the two offsets is split into qtTran equal
                                    ' gaps. Example: hh 250, offsets 32 and 32, qtFA 3 give calcT
                                    ' 186, qtTran 2, _esp 93, Y1 51 and Y2 237, with the middle
                                    ' mark at 51 + 93 = 144. Y1 + _esp * (qtFA - 1) always lands
                                    ' on Y2.
                                    calcT = hh - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    ' The one-pixel shift centres the 2-tall tick on the measured
                                    ' position. Coordinates are rounded to whole pixels when each
                                    ' Point is built.
                                    Dim Y1 As Single = _pt.Y + _x1 - 1
                                    Dim Y2 As Single = _pt.Y + h - _y1 - 1
                                    ' The first and last marks use Y1 and Y2 directly and only the
                                    ' inner ones use the spacing, so rounding in _esp never moves
                                    ' the end marks.
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                ' An X of _pt.X + w - 7 puts the 7-wide tick flush
                                                ' inside the right border.
                                                pQ = New Point(_pt.X + w - 7, Y1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(_pt.X + w - 7, Y2)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            Else
                                                pQ = New Point(_pt.X + w - 7, Y1 + _esp * ic1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            End If
                                        Next
                                    Else
                                        ' A single mark sits at the start offset, without the
                                        ' one-pixel shift. With no start offset it goes calcT / 2
                                        ' below the top: hh 250 and end offset 50 give 100, so y =
                                        ' 120.
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + w - 7, _pt.Y + _x1)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                        Else
                                            pQ = New Point(_pt.X + w - 7, _pt.Y + calcT / 2)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))

                                        End If

                                    End If
                                End If

                            ' Same layout as the right-edge case, with ticks starting at the left
                            ' border _pt.X.
                            Case "SOMENTE ESQUERDA"
                                If qtFA > 0 Then
                                    calcT = hh - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim Y1 As Single = _pt.Y + _x1 - 1
                                    Dim Y2 As Single = _pt.Y + h - _y1 - 1
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(_pt.X, Y1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(_pt.X, Y2)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            Else
                                                pQ = New Point(_pt.X, Y1 + _esp * ic1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X, _pt.Y + _x1)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                        Else
                                            pQ = New Point(_pt.X, _pt.Y + calcT / 2)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))

                                        End If

                                    End If
                                End If
                            ' Draws the left column of ticks first, then the right column with the
                            ' same vertical positions.
                            Case "DIREITA E ESQUERDA"
                                If qtFA > 0 Then
                                    calcT = hh - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim Y1 As Single = _pt.Y + _x1 - 1
                                    Dim Y2 As Single = _pt.Y + h - _y1 - 1
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(_pt.X, Y1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(_pt.X, Y2)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            Else
                                                pQ = New Point(_pt.X, Y1 + _esp * ic1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X, _pt.Y + _x1)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                        Else
                                            pQ = New Point(_pt.X, _pt.Y + calcT / 2)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))

                                        End If

                                    End If
                                    ' CalcR equals calcT, so both columns get the same spacing and
                                    ' the single-mark midpoint is the same.
                                    Dim CalcR As Single = hh - _x1 - _y1
                                    Dim _espR As Single = CalcR / qtTran
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(_pt.X + w - 7, Y1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(_pt.X + w - 7, Y2)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            Else
                                                pQ = New Point(_pt.X + w - 7, Y1 + _esp * ic1)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + w - 7, _pt.Y + _x1)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))
                                        Else
                                            pQ = New Point(_pt.X + w - 7, _pt.Y + CalcR / 2)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeF))

                                        End If

                                    End If
                                End If
                            ' Horizontal counterpart of the edge cases. The span is measured
                            ' across ww with offsets from the left, and the 2-wide ticks hang down
                            ' from the top border.
                            Case "SOMENTE ACIMA"
                                If qtFA > 0 Then
                                    calcT = ww - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    ' The one-pixel shift centres the 2-wide tick on the measured
                                    ' X position.
                                    Dim X1 As Single = _pt.X + _x1 - 1
                                    Dim X2 As Single = _pt.X + w - _y1 - 1
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X1, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                        Else
                                            ' With one mark and no start offset, it goes calcT / 2
                                            ' right of the left border. Example: ww 320 and end
                                            ' offset 0 give x = 10 + 160 = 170.
                                            pQ = New Point(_pt.X + calcT / 2, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))

                                        End If

                                    End If
                                End If
                            ' Same as the top case, but ticks start at _pt.Y + h - 7, flush inside
                            ' the bottom border.
                            Case "SOMENTE ABAIXO"
                                If qtFA > 0 Then
                                    calcT = ww - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim X1 As Single = _pt.X + _x1 - 1
                                    Dim X2 As Single = _pt.X + w - _y1 - 1
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X1, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, _pt.Y + h - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                        Else
                                            pQ = New Point(_pt.X + calcT / 2, _pt.Y + h - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))

                                        End If

                                    End If
                                End If
                            ' Top row first, then bottom row, both with the same X1 and X2. _espR
                            ' equals _esp, so the inner ticks line up vertically.
                            Case "ACIMA E ABAIXO"
                                If qtFA > 0 Then
                                    calcT = ww - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim X1 As Single = _pt.X + _x1 - 1
                                    Dim X2 As Single = _pt.X + w - _y1 - 1
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then

                                                pQ = New Point(X1, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                        Else
                                            pQ = New Point(_pt.X + calcT / 2, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))

                                        End If

                                    End If
                                    Dim CalcR As Single = ww - _x1 - _y1
                                    Dim _espR As Single = CalcR / qtTran
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X1, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            Else
                                                pQ = New Point(X1 + _espR * ic1, _pt.Y + h - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, _pt.Y + h - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))
                                        Else
                                            pQ = New Point(_pt.X + CalcR / 2, _pt.Y + h - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pQ, sizeFC))

                                        End If

                                    End If
                                End If
                            ' Face holes: one row of circles across the width at distance dc below
                            ' the top edge, following the same spacing rules as the edge cases.
                            ' Each point is the top-left corner of the d-by-d bounding box, so a
                            ' circle extends d right and d down from it.
                            Case "FACE X"
                                If qtFA > 0 Then
                                    calcT = ww - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim X1 As Single = _pt.X + _x1 - 1
                                    Dim X2 As Single = _pt.X + w - _y1 - 1
                                    Dim Y1 As Single = _pt.Y + dc
                                    Dim Y2 As Single = _pt.Y + h
                                    ' sizeFE is reset for every face row, so each row draws its
                                    ' own diameter.
                                    sizeFE = New Size(d, d)
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then

                                                pQ = New Point(X1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, Y1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(_pt.X + calcT / 2, Y1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If

                                    End If
                                End If
                            ' Adds a second row of circles at the same X positions, mirrored dc
                            ' above the bottom edge.
                            Case "FACE X ESPELHADA"
                                If qtFA > 0 Then
                                    calcT = ww - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim X1 As Single = _pt.X + _x1 - 1
                                    Dim X2 As Single = _pt.X + w - _y1 - 1
                                    Dim Y1 As Single = _pt.Y + dc
                                    ' Example: _pt.Y 20, h 250 and dc 37 put the two rows at y 57
                                    ' and y 233.
                                    Dim Y2 As Single = _pt.Y + h - dc
                                    sizeFE = New Size(d, d)
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, Y1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(_pt.X + calcT / 2, Y1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If

                                    End If
                                    ' The second row repeats the first row's X logic exactly, so
                                    ' the two rows pair up hole for hole.
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X1, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X1 + _esp * ic1, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(_pt.X + _x1, Y2)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(_pt.X + calcT / 2, Y2)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If

                                    End If
                                End If
                            ' Vertical counterpart of FACE X: one column of circles dc to the
                            ' right of the left edge, spaced along hh between the two offsets.
                            Case "FACE Y"
                                If qtFA > 0 Then
                                    calcT = hh - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim Y1 As Single = _pt.Y + _x1 - 1
                                    Dim Y2 As Single = _pt.Y + h - _y1 - 1
                                    ' With a zero dc the circles start on the left border and
                                    ' extend d pixels into the body.
                                    Dim X1 As Single = _pt.X + dc
                                    Dim X2 As Single = _pt.X + w
                                    sizeFE = New Size(d, d)
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then

                                                pQ = New Point(X1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X1, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X1, Y1 + _esp * ic1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(X1, _pt.Y + _x1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(X1, _pt.Y + calcT / 2)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If

                                    End If
                                End If
                            ' Adds a second column of circles at the same Y positions, mirrored dc
                            ' in from the right edge.
                            Case "FACE Y ESPELHADA"
                                If qtFA > 0 Then
                                    calcT = hh - _x1 - _y1
                                    Dim _esp As Single = calcT / qtTran
                                    Dim Y1 As Single = _pt.Y + _x1 - 1
                                    Dim Y2 As Single = _pt.Y + h - _y1 - 1
                                    Dim X1 As Single = _pt.X + dc
                                    ' Example: _pt.X 10, w 320 and dc 40 put the two columns at x
                                    ' 50 and x 290.
                                    Dim X2 As Single = _pt.X + w - dc
                                    sizeFE = New Size(d, d)
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then

                                                pQ = New Point(X1, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X1, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X1, Y1 + _esp * ic1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(X1, _pt.Y + _x1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(X1, _pt.Y + calcT / 2)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If
                                    End If
                                    ' Repeats the first column's Y logic, so each hole on the left
                                    ' has a partner at the same height on the right.
                                    If qtFA > 1 Then
                                        For ic1 = 0 To qtFA - 1
                                            If ic1 = 0 Then
                                                pQ = New Point(X2, Y1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            ElseIf ic1 = qtFA - 1 Then
                                                pQ = New Point(X2, Y2)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            Else
                                                pQ = New Point(X2, Y1 + _esp * ic1)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                            End If
                                        Next
                                    Else
                                        If _x1 > 0 Then
                                            pQ = New Point(X2, _pt.Y + _x1)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))
                                        Else
                                            pQ = New Point(X2, _pt.Y + calcT / 2)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pQ, sizeFE))

                                        End If

                                    End If

                                End If
                        End Select
                    End If
                Next
            End If
        Catch ez As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught and shown with their stack trace. Any
            ' other exception type propagates to the caller, here the Paint handler.
            MsgBox("Graficos: " & ez.Message & vbCrLf & ez.StackTrace)
        Finally
            ' Finally also runs after Exit Sub, so the pen and the Graphics are released on every
            ' path out of the method.
            If pena IsNot Nothing Then pena.Dispose()
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the factor that fits a w by h shape inside GrPreview, less 10 pixels in each
    ''' direction, keeping its proportions. The multiply and divide by 100 cancel, leaving (size -
    ''' 10) / dimension. Example: a 330 by 260 GrPreview with w 2000 and h 600 gives 320 / 2000 =
    ''' 0.16; h * sc = 96 fits within 250, so 0.16 is returned.
    ''' </summary>
    Private Function ScaleSet(ByVal w As Single, ByVal h As Single) As Single
        Dim sc As Single = 1
        ' The longer side is fitted first, and the factor shrinks to the other axis only if that
        ' side would overflow. Dividing by a zero dimension gives a non-finite Single rather than
        ' an exception.
        If w > h Then
            sc = ((GrPreview.Width - 10) * 100) / w / 100
            If (h * sc) > (GrPreview.Height - 10) Then
                sc = ((GrPreview.Height - 10) * 100) / h / 100
            End If
        Else
            ' Example: a 330 by 260 GrPreview with w 500 and h 1000 gives 250 / 1000 = 0.25; w *
            ' sc = 125 fits within 320, so 0.25 stands.
            sc = ((GrPreview.Height - 10) * 100) / h / 100
            If (w * sc) > (GrPreview.Width - 10) Then
                sc = ((GrPreview.Width - 10) * 100) / w / 100
            End If
        End If
        Return sc
    End Function
    ''' <summary>
    ''' Every repaint of GrPreview redraws the whole preview unscaled, with a white 320 by 250 body
    ''' spanning x 10 to 330 and y 20 to 270 in the control.
    ''' </summary>
    Private Sub GrPreview_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GrPreview.Paint
        PreviewFura(GrPreview, 320, 250, Brushes.White)
    End Sub
End Class
