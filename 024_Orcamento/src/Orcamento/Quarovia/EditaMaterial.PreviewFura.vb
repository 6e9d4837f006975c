' Draws a panel preview on a control: a filled rectangle at a fixed origin, then marks or circles
' for each row of the DtvOutros grid, placed by that row's count, edge offsets and layout text.
' GrPreview_Paint drives it, calling PreviewFura with a fixed 216 by 190 size and a white brush on
' every repaint of GrPreview. PreviewFura rewrites the fields _pt, _sz and _rectC on each call and
' measures every mark from _pt, so all positions are relative to that one origin. ScaleSet
' separately works out a factor that fits a given width and height inside GrPreview with a 10 px
' margin.
Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ww and hh are the panel size in pixels and c is the fill brush. Each grid row then adds 7 by
    ''' 2 rectangles on the left or right edge, 2 by 7 rectangles on the top or bottom edge, or
    ''' dfu-sized circles set ql in from an edge, spread between the offsets from columns 5 and 6.
    ''' </summary>
    Private Sub PreviewFura(ByRef cc As Control, ByVal ww As Single, ByVal hh As Single, ByVal c As Brush)
        ' Declared before the Try so the Finally block can dispose whichever of them was created,
        ' even when an exception is thrown partway.
        Dim g As Graphics = Nothing
        Dim pena As Pen = Nothing

        Try
            ' Fixed origin on every call, leaving a 10 px left and 20 px top margin inside the
            ' control. Every edge position below is computed from this point.
            _pt = New Point(10, 20)
            ' Whole-pixel copies of the size, used for the edge positions, while the Single values
            ' ww and hh still feed the spacing spans.
            Dim wwf As Integer = ww 'comprimento
            Dim hhf As Integer = hh 'altura
            ' sw is wide and flat for marks on the left and right edges; sh is narrow and tall for
            ' the top and bottom edges, so both stick 7 px into the panel.
            Dim sw As New Size(7, 2)
            Dim sh As New Size(2, 7)
            ' Only a default; every circle case replaces it with a dfu by dfu size before drawing.
            Dim si As New Size(3, 3)
            Dim pt As Point
            Dim pth As Point
            Dim pti As Point

            ' The Graphics comes from the control itself rather than from the paint event, so it
            ' must be disposed here, which the Finally block does.
            g = cc.CreateGraphics
            ' The fields keep the last drawn panel rectangle after the call. The Single size is
            ' converted to whole pixels by the Size constructor call.
            _sz = New Size(ww, hh)
            _rectC = New Rectangle(_pt, _sz)

            pena = New Pen(c)
            g.DrawRectangle(_pena, _rectC)
            g.FillRectangle(c, _rectC)

            ' With no rows, only the blank panel is drawn.
            If DtvOutros.Rows.Count > 0 Then
                For rr As Integer = 0 To DtvOutros.Rows.Count - 1
                    ' Rows whose first cell compares equal to Nothing, such as an unfilled row,
                    ' are skipped and the loop moves on.
                    If DtvOutros.Item(0, rr).Value <> Nothing Then

                        ' A non-numeric count or offset leaves the whole method, so rows already
                        ' processed stay drawn and later rows are not drawn; the Finally block
                        ' still runs and disposes the resources.
                        If Not IsNumeric(DtvOutros.Item(3, rr).Value) Then Exit Sub
                        If Not IsNumeric(DtvOutros.Item(5, rr).Value) Then Exit Sub
                        If Not IsNumeric(DtvOutros.Item(6, rr).Value) Then Exit Sub
                        If Not IsNumeric(DtvOutros.Item(7, rr).Value) Then Exit Sub

                        ' Column 3 is the mark count, column 5 the offset from the start edge,
                        ' column 6 the offset from the end edge, and column 7 the inset used by
                        ' the FACE cases. A fractional count is rounded to a whole number.
                        Dim qua As Integer = DtvOutros.Item(3, rr).Value
                        Dim qf As Single = DtvOutros.Item(5, rr).Value
                        Dim qt As Single = DtvOutros.Item(6, rr).Value
                        Dim ql As Single = DtvOutros.Item(7, rr).Value
                        ' Columns 9 and 10 count as 0 when empty or not a number. Only the
                        ' round-hole cases use dfu, as the circle size.
                        Dim dfu As Single = If(IsNumeric(DtvOutros.Item(9, rr).Value), CSng(DtvOutros.Item(9, rr).Value), 0.0F) 'DI
                        Dim dfm As Single = If(IsNumeric(DtvOutros.Item(10, rr).Value), CSng(DtvOutros.Item(10, rr).Value), 0.0F) 'DM
                        ' qdf is the number of gaps between qua evenly spread marks. The floor of
                        ' 1 keeps the divisions below from dividing by zero when qua is 1 or less;
                        ' the spacing is unused then anyway.
                        Dim qdf As Integer = qua - 1
                        If qdf < 1 Then qdf = 1
                        ' Column 4 picks the layout; text that matches no Case draws nothing for
                        ' the row but does not stop the loop.
                        Select Case DtvOutros.Item(4, rr).Value

                            ' Marks along the right edge only.
                            Case "SOMENTE DIREITA" '------------------------------------------------------------------------------------------------------  SOMENTE DIREITA
                                If qua > 0 Then

                                    ' ha is the span between the first and last mark. For example,
                                    ' with hh 190, qf 10 and qt 10, ha is 170 and with qua 4 the
                                    ' spacing dfa is 170 / 3, about 56.67.
                                    Dim ha As Single = hh - qf - qt
                                    Dim dfa As Single = ha / qdf
                                    ' First and last mark Y. With the numbers above, dff is 20 +
                                    ' 10 - 1 = 29 and dft is 20 + 190 - 10 - 1 = 199, so dft
                                    ' equals dff + ha and the last mark lands where the spacing
                                    ' would put it.
                                    Dim dff As Single = _pt.Y + qf - 1
                                    Dim dft As Single = _pt.Y + hhf - qt - 1
                                    ' Two or more marks: the first and last use dff and dft
                                    ' exactly, and the marks between step by dfa.
                                    If qua > 1 Then
                                        For fu As Integer = 0 To qua - 1
                                            If fu = 0 Then
                                                ' X is the right edge less the mark width: 10 + 216
                                                ' - 7 = 219, so the 7 px mark ends at 226, flush
                                                ' with the panel's right side.
                                                pt = New Point(_pt.X + wwf - 7, dff)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            ElseIf fu = qua - 1 Then
                                                pt = New Point(_pt.X + wwf - 7, dft)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            Else
                                                ' Middle marks are rounded to whole pixels; with the
                                                ' example numbers they land at 29 + 56.67, about 86,
                                                ' and 29 + 113.33, about 142.
                                                pt = New Point(_pt.X + wwf - 7, dff + (dfa * fu))
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            End If
                                        Next
                                    Else
                                        ' A single mark sits at qf below the top, without the 1 px
                                        ' shift used in the loop; with qf 0 it goes to half of ha
                                        ' instead, for example 20 + 95 = 115 with hh 190 and qt 0.
                                        If qf > 0 Then
                                            pt = New Point(_pt.X + wwf - 7, _pt.Y + qf)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        Else
                                            pt = New Point(_pt.X + wwf - 7, _pt.Y + (ha / 2))
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        End If
                                    End If
                                End If
                            ' Marks along the left edge only, at X = _pt.X, with the same vertical
                            ' spacing as the right-edge case.
                            Case "SOMENTE ESQUERDA" '------------------------------------------------------------------------------------------------------  SOMENTE ESQUERDA
                                If qua > 0 Then

                                    Dim ha As Single = hh - qf - qt
                                    Dim dfa As Single = ha / qdf
                                    Dim dff As Single = _pt.Y + qf - 1
                                    Dim dft As Single = _pt.Y + hhf - qt - 1
                                    If qua > 1 Then
                                        For fu As Integer = 0 To qua - 1
                                            If fu = 0 Then
                                                pt = New Point(_pt.X, dff)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            ElseIf fu = qua - 1 Then
                                                pt = New Point(_pt.X, dft)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            Else
                                                pt = New Point(_pt.X, dff + (dfa * fu))
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pt = New Point(_pt.X, _pt.Y + qf)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        Else
                                            pt = New Point(_pt.X, _pt.Y + (ha / 2))
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        End If
                                    End If
                                End If

                            ' Marks along both edges: the left column is drawn first, then the
                            ' right column with the same Y positions.
                            Case "DIREITA E ESQUERDA" '------------------------------------------------------------------------------------------------------  DIREITA E ESQUERDA
                                If qua > 0 Then

                                    Dim ha As Single = hh - qf - qt
                                    Dim dfa As Single = ha / qdf
                                    Dim dff As Single = _pt.Y + qf - 1
                                    Dim dft As Single = _pt.Y + hhf - qt - 1
                                    ' Left column, identical to the left-only case.
                                    If qua > 1 Then
                                        For fu As Integer = 0 To qua - 1
                                            If fu = 0 Then
                                                pt = New Point(_pt.X, dff)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            ElseIf fu = qua - 1 Then
                                                pt = New Point(_pt.X, dft)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            Else
                                                pt = New Point(_pt.X, dff + (dfa * fu))
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pt = New Point(_pt.X, _pt.Y + qf)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        Else
                                            pt = New Point(_pt.X, _pt.Y + (ha / 2))
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        End If
                                    End If

                                    ' Second pass for the right column at X = _pt.X + wwf - 7; its
                                    ' Y positions still come from dff, dft and dfa computed for
                                    ' the left pass.
                                    Dim has As Single = hh - qf - qt
                                    Dim dfas As Single = has / qdf
                                    If qua > 1 Then
                                        For fus As Integer = 0 To qua - 1
                                            If fus = 0 Then
                                                pt = New Point(_pt.X + wwf - 7, dff)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            ElseIf fus = qua - 1 Then
                                                pt = New Point(_pt.X + wwf - 7, dft)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            Else
                                                pt = New Point(_pt.X + wwf - 7, dff + (dfa * fus))
                                                g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                            End If
                                        Next
                                    Else
                                        ' With one mark, the right column follows the same rule as
                                        ' the left: qf below the top, or half of the span when qf
                                        ' is 0.
                                        If qf > 0 Then
                                            pt = New Point(_pt.X + wwf - 7, _pt.Y + qf)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        Else
                                            pt = New Point(_pt.X + wwf - 7, _pt.Y + (has / 2))
                                            g.DrawRectangle(Pens.Black, New Rectangle(pt, sw))
                                        End If
                                    End If
                                End If

                            ' Marks along the top edge, spread across the width with the same
                            ' first, last and step rule as the side cases but on X.
                            Case "SOMENTE ACIMA" '------------------------------------------------------------------------------------------------------  SOMENTE ACIMA
                                If qua > 0 Then
                                    ' la is the horizontal span. For example, ww 216 with qf 20
                                    ' and qt 20 gives la 176; with qua 3, qdf is 2 and dla 88, and
                                    ' the marks land at X 29, 117 and 205.
                                    Dim la As Single = ww - qf - qt
                                    Dim dla As Single = la / qdf
                                    Dim dlf As Single = _pt.X + qf - 1
                                    Dim dlt As Single = _pt.X + wwf - qt - 1
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                ' Y is _pt.Y, so the 2 by 7 mark hangs down from the
                                                ' top edge into the panel.
                                                pth = New Point(dlf, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            ElseIf fs = qua - 1 Then
                                                pth = New Point(dlt, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            Else
                                                pth = New Point(dlf + (dla * fs), _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pth = New Point(_pt.X + qf, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        Else
                                            ' A single mark with qf 0 goes half of la in from the
                                            ' left; with ww 216 and qt 0 that is 10 + 108 = 118.
                                            pth = New Point(_pt.X + (la / 2), _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        End If
                                    End If
                                End If

                            ' Marks along the bottom edge, with the same X spacing as the top
                            ' case.
                            Case "SOMENTE ABAIXO" '------------------------------------------------------------------------------------------------------  SOMENTE ABAIXO
                                If qua > 0 Then
                                    Dim la As Single = ww - qf - qt
                                    Dim dla As Single = la / qdf
                                    Dim dlf As Single = _pt.X + qf - 1
                                    Dim dlt As Single = _pt.X + wwf - qt - 1
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                ' Y is the bottom edge less the mark height: 20 +
                                                ' 190 - 7 = 203, so the 7 px mark ends at 210, flush
                                                ' with the panel's bottom.
                                                pth = New Point(dlf, _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            ElseIf fs = qua - 1 Then
                                                pth = New Point(dlt, _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            Else
                                                pth = New Point(dlf + (dla * fs), _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pth = New Point(_pt.X + qf, _pt.Y + hhf - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        Else
                                            pth = New Point(_pt.X + (la / 2), _pt.Y + hhf - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        End If
                                    End If
                                End If

                            ' Marks along both the top and bottom edges; the top row is drawn
                            ' first with dla, then the bottom row.
                            Case "ACIMA E ABAIXO" '------------------------------------------------------------------------------------------------------  ACIMA E ABAIXO
                                If qua > 0 Then

                                    Dim la As Single = ww - qf - qt
                                    Dim dla As Single = la / qdf
                                    Dim dlf As Single = _pt.X + qf - 1
                                    Dim dlt As Single = _pt.X + wwf - qt - 1
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                pth = New Point(dlf, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            ElseIf fs = qua - 1 Then
                                                pth = New Point(dlt, _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            Else
                                                pth = New Point(dlf + (dla * fs), _pt.Y)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pth = New Point(_pt.X + qf, _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        Else
                                            pth = New Point(_pt.X + (la / 2), _pt.Y)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        End If
                                    End If

                                    ' Second pass for the bottom row; las equals la, so dlas gives
                                    ' the same step, and dlf and dlt are reused from the top pass.
                                    Dim las As Single = ww - qf - qt
                                    Dim dlas As Single = las / qdf
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                ' Bottom row at Y 203 for the 190 px panel, matching
                                                ' the bottom-only case.
                                                pth = New Point(dlf, _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            ElseIf fs = qua - 1 Then
                                                pth = New Point(dlt, _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            Else
                                                pth = New Point(dlf + (dlas * fs), _pt.Y + hhf - 7)
                                                g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pth = New Point(_pt.X + qf, _pt.Y + hhf - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        Else
                                            pth = New Point(_pt.X + (las / 2), _pt.Y + hhf - 7)
                                            g.DrawRectangle(Pens.Black, New Rectangle(pth, sh))
                                        End If
                                    End If
                                End If

                            ' A row of dfu-sized circles set ql down from the top edge, spread
                            ' across the width like the top-edge marks.
                            Case "FACE X" '------------------------------------------------------------------------------------------------------  FACE X
                                If qua > 0 Then
                                    Dim la As Single = ww - qf - qt
                                    Dim dla As Single = la / qdf
                                    Dim dlf As Single = _pt.X + qf - 1
                                    Dim dlt As Single = _pt.X + wwf - qt - 1
                                    ' ft is the top of each circle's bounding box; for example, ql
                                    ' 30 puts it at Y 50, so the circle starts 30 px below the top
                                    ' edge.
                                    Dim ft As Single = _pt.Y + ql
                                    Dim fu As Single = _pt.Y + hhf
                                    ' dfu is converted to whole pixels for the circle size; when
                                    ' column 9 is empty it is 0 and the circles have no size.
                                    si = New Size(dfu, dfu)
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                ' The circle's bounding box starts at the mark
                                                ' position, so the circle lies to the right of and
                                                ' below that point.
                                                pti = New Point(dlf, ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fs = qua - 1 Then
                                                pti = New Point(dlt, ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(dlf + (dla * fs), ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pti = New Point(_pt.X + qf, ft)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(_pt.X + (la / 2), ft)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If
                                End If
                            ' Two rows of circles: one set ql down from the top, and a mirrored
                            ' one whose boxes end ql above the bottom edge.
                            Case "FACE X ESPELHADA"
                                If qua > 0 Then
                                    Dim la As Single = ww - qf - qt
                                    Dim dla As Single = la / qdf
                                    Dim dlf As Single = _pt.X + qf - 1
                                    Dim dlt As Single = _pt.X + wwf - qt - 1
                                    Dim ft As Single = _pt.Y + ql
                                    ' Mirror of ft. For example, with hh 190 and ql 30, ft is 50
                                    ' and fu is 180 - dfu. The circle's box then ends 30 px above
                                    ' the bottom edge, at Y 210.
                                    Dim fu As Single = (_pt.Y + hhf) - ql - dfu
                                    si = New Size(dfu, dfu)
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                pti = New Point(dlf, ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fs = qua - 1 Then
                                                pti = New Point(dlt, ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(dlf + (dla * fs), ft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pti = New Point(_pt.X + qf, ft)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(_pt.X + (la / 2), ft)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If

                                    ' Second row at fu, using the same X positions and spacing as
                                    ' the top row.
                                    If qua > 1 Then
                                        For fs As Integer = 0 To qua - 1
                                            If fs = 0 Then
                                                pti = New Point(dlf, fu)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fs = qua - 1 Then
                                                pti = New Point(dlt, fu)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(dlf + (dla * fs), fu)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pti = New Point(_pt.X + qf, fu)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(_pt.X + (la / 2), fu)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If
                                End If

                            ' A column of circles ql in from the left edge, spread down the
                            ' panel's height.
                            Case "FACE Y"
                                If qua > 0 Then
                                    Dim ha As Single = hh - qf - qt
                                    Dim dfa As Single = ha / qdf
                                    Dim dff As Single = _pt.Y + qf - 1
                                    Dim dft As Single = _pt.Y + hhf - qt - 1
                                    ' ft is the left of each circle's bounding box, ql in from the
                                    ' left edge; for example, ql 30 puts it at X 40. The Y
                                    ' positions follow the side-edge spacing.
                                    Dim ft As Single = _pt.X + ql
                                    Dim fu As Single = _pt.X + wwf
                                    si = New Size(dfu, dfu)
                                    If qua > 1 Then
                                        For fus As Integer = 0 To qua - 1
                                            If fus = 0 Then
                                                pti = New Point(ft, dff)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fus = qua - 1 Then
                                                pti = New Point(ft, dft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(ft, dff + (dfa * fus))
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        ' A single circle follows the same rule as the edge marks:
                                        ' qf below the top, or half of ha when qf is 0.
                                        If qf > 0 Then
                                            pti = New Point(ft, _pt.Y + qf)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(ft, _pt.Y + (ha / 2))
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If
                                End If
                            ' Same layout as FACE Y, plus a second row whose circles end ql back
                            ' from _pt.X + wwf.
                            Case "FACE Y ESPELHADA"
                                ' Two columns of circles, the second mirrored against the right
                                ' edge.
                                If qua > 0 Then
                                    Dim ha As Single = hh - qf - qt
                                    Dim dfa As Single = ha / qdf
                                    Dim dff As Single = _pt.Y + qf - 1
                                    Dim dft As Single = _pt.Y + hhf - qt - 1
                                    Dim ft As Single = _pt.X + ql
                                    ' Right column's X. For example, with ww 216, ql 30 and dfu 8,
                                    ' fu is 10 + 216 - 30 - 8 = 188, so the circle's box ends at
                                    ' 196, 30 px left of the right edge at 226.
                                    Dim fu As Single = (_pt.X + wwf) - ql - dfu
                                    si = New Size(dfu, dfu)
                                    If qua > 1 Then
                                        For fus As Integer = 0 To qua - 1
                                            If fus = 0 Then
                                                pti = New Point(ft, dff)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fus = qua - 1 Then
                                                pti = New Point(ft, dft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(ft, dff + (dfa * fus))
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pti = New Point(ft, _pt.Y + qf)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(ft, _pt.Y + (ha / 2))
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If

                                    ' Second column at fu, with the same Y positions and spacing
                                    ' as the first.
                                    If qua > 1 Then
                                        For fus As Integer = 0 To qua - 1
                                            If fus = 0 Then
                                                pti = New Point(fu, dff)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            ElseIf fus = qua - 1 Then
                                                pti = New Point(fu, dft)
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            Else
                                                pti = New Point(fu, dff + (dfa * fus))
                                                g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                            End If
                                        Next
                                    Else
                                        If qf > 0 Then
                                            pti = New Point(fu, _pt.Y + qf)
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        Else
                                            pti = New Point(fu, _pt.Y + (ha / 2))
                                            g.DrawEllipse(Pens.Black, New Rectangle(pti, si))
                                        End If
                                    End If
                                End If
                        End Select
                    End If

                Next

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here. Windows Forms drawing errors leave
            ' the method uncaught.
            MsgBox("Graficos: " & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' Runs on normal completion, on an early Exit Sub and on an exception, so the pen and
            ' the Graphics created from the control are released in every case.
            If pena IsNot Nothing Then pena.Dispose()
            If g IsNot Nothing Then g.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Returns the factor that fits a w by h shape inside GrPreview with 10 px removed from each
    ''' dimension, testing the longer side first and falling back to the other side if the result
    ''' would still overflow.
    ''' </summary>
    Private Function ScaleSet(ByVal w As Single, ByVal h As Single) As Single

        ' Starting value; both branches below always overwrite it.
        Dim sc As Single = 1.0
        ' The longer side is fitted first. With GrPreview 300 by 200, w 2000 and h 1000, sc is 290
        ' / 2000 = 0.145, and h * sc is 145, which fits within 190.
        If (w > h) Then
            ' Multiplying by 100 and dividing by 100 cancel out, so the factor is the available
            ' width over w.
            sc = ((GrPreview.Width - 10) * 100) / w / 100
            ' If the shorter side still overflows, the height limit takes over; with w 2000 and h
            ' 1800, h * 0.145 is 261 > 190, so sc becomes 190 / 1800, about 0.106.
            If (h * sc > (GrPreview.Height - 10)) Then
                sc = ((GrPreview.Height - 10) * 100) / h / 100
            End If
        Else

            ' A square or tall shape is fitted by height first. A zero h here divides by zero in
            ' Single arithmetic, which gives infinity rather than an exception.
            sc = ((GrPreview.Height - 10) * 100) / h / 100
            If (w * sc > (GrPreview.Width - 10)) Then
                sc = ((GrPreview.Width - 10) * 100) / w / 100
            End If
        End If
        ' The result is returned by assigning to the function name.
        ScaleSet = sc

    End Function

    ''' <summary>
    ''' Each repaint of GrPreview redraws the whole preview from the grid's current rows.
    ''' </summary>
    Private Sub GrPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GrPreview.Paint
        ' The panel size is fixed at 216 by 190 pixels and is not scaled here, so marks are placed
        ' in those pixel units.
        PreviewFura(GrPreview, 216, 190, Brushes.White)
    End Sub

End Class

End Namespace
