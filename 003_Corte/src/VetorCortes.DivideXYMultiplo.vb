' Splits a rectangular stock piece into a grid of identical parts, qW columns by qH rows, using
' two methods that call each other. DivideYMULTIPLO cuts along Y first and DivideXMULTIPLO cuts
' along X first. Each saw cut comes from SetSerra, and its returned text is appended to Idatual
' with semicolons between entries until SetPeca places a part and Idatual is cleared. New pieces
' come from SetPedaco as indexes into ListaPedacos, and the consumed parent goes to SetNull.
' Shared fields TipoTira, TipoSobra, TiraAtual, flagCorte, flagRx/flagRy and flagMultiW/flagMultiH
' carry state between the calls, so their order matters.
Partial Public Class VetorCortes

    ''' <summary>
    ''' Y-first split of piece b, with origin px,py and size pw by ph. When r is True, one cut takes
    ''' a block of qH rows, and DivideXMULTIPLO is then called once per column. When r is False, a
    ''' single row of height h is cut and then walked across, placing up to qW parts.
    ''' </summary>
    Private Sub DivideYMULTIPLO(p As Integer, b As Integer, pw As Single, ph As Single, px As Single, py As Single, w As Single, h As Single, ir As Integer, id As Integer, desc As String, qp As Integer, nfase As Integer, b1 As String, b2 As String, b3 As String, b4 As String, tt As Integer, qW As Integer, qH As Integer, Optional r As Boolean = False)
        'r --> corte verdadeiro
        Try
            TipoTira = ListaPedacos(b).Tira

            Dim sobraX As Integer = -1
            Dim sobraY As Integer = -1
            Dim s1 As Integer
            Dim d As Integer = nfase
            Dim j As Single
            Dim xx As Integer
            Dim ret As String = Nothing

            If r Then
                'Inserido em 19/06: corte verdadeiro

                j = 0

                ' j stays zero on every path, so every offset below reduces to the block size (h +
                ' saw) * qH.
                If (Maqatual = 0) Or (Maqatual = 3) Then
                    'contabiliza dimensões da ferramenta de corte (nessa versão) no eixo x do painel
                    j = 0
                End If

                ' A zero phase is raised to 1 before it is passed to any cut or piece.
                If d = 0 Then d = 1

                ' Trim cut is emitted only when this piece starts exactly at RY and flagRy is
                ' still False. flagRy is set only when no cut has been recorded yet, which keeps
                ' the trim from repeating in later calls.
                If (RY > 0 And py = RY And flagRy = False) Then
                    ' With two-sided trimming (refila2lados = 1), the line sits half of aligns
                    ' above py and the label uses py / 2. For example, aligns = 10 gives an offset
                    ' of 5.
                    Dim Ryy = py - (aligns / (If(refila2lados = 1, 2, 1)))
                    ret = SetSerra(p, ccur, ir, 0, saw, px, Ryy, px + pw, Ryy, "RY" & (py / (If(refila2lados = 1, 2, 1))), d)
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)
                    If flagCorte = False Then
                        flagCorte = True
                        flagRy = True
                        ' Records on the first sheet entry that the first cut was the Y trim.
                        ListaChapas(0).Corte = "RY"
                    End If
                End If

                'contabiliza dimensões da ferramenta de corte (nessa versão) no eixo y do painel
                If flagMsg Then MsgBox("DivideYMULTIPLO - Cortar em Y: " & ((h + py + aligns) * qH))

                ' The block is qH rows with saws between them and none after the last. For
                ' example, h = 100, saw = 4, qH = 3 gives 104 * 3 - 4 = 308. The cut is made only
                ' if that fits within ph.
                If j + (ph - (((h + saw) * qH) - saw)) >= 0 Then '--> (py+h+saw)<=(py1-saw)
                    ' Exact fit: SetSerra gets -1 instead of p, and from phase 3 on the label is
                    ' reduced by 0.01.
                    If (j + (ph - (((h + saw) * qH) - saw))) = 0 Then
                        ret = SetSerra(-1, ccur, ir, 0, saw, px, j + py + ((h + saw) * qH) - aligns, px + pw, j + py + ((h + saw) * qH) - aligns,
                                     "Y" & ((j + ((h + saw) * qH)) - saw - If(d > 2, 0.01, 0)), d)
                    Else

                        ret = SetSerra(p, ccur, ir, 0, saw, px, j + py + ((h + saw) * qH) - aligns, px + pw, j + py + ((h + saw) * qH) - aligns,
                            "Y" & ((j + ((h + saw) * qH)) - saw), d)
                    End If

                    ' Appends the cut text, with no leading semicolon when Idatual is still empty.
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)

                End If

                ' TipoSobra is set just before each SetPedaco call, "Y" for the block piece and
                ' "X" for the remainder.
                TipoSobra = "Y"

                'Verifica se ha sobra no eixo y (canto superior ou inferior)
                sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, j + ((h + saw) * qH) - saw, px, py, d, 1, ir)

                ' Continuing the example, with ph = 500 the remainder starts at py + 312 and is
                ' 188 high. It is created only when that height is positive.
                If ph - (j + ((h + saw) * qH)) > 0 Then

                    ' A top-level call (nfase 0) builds the remainder at phase 1.
                    If nfase = 0 Then d = 1

                    s1 = tt
                    TipoSobra = "X"
                    sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, ph - (j + ((h + saw) * qH)), px, py + (j + ((h + saw) * qH)), d, s1, ir)

                    ' TiraAtual now points at the leftover below the block.
                    TiraAtual = sobraX

                End If

                TipoTira = ListaPedacos(sobraY).Tira

                ' The parent is released only if SetPedaco did not return its own index for either
                ' new piece.
                If (b <> sobraY) And (b <> sobraX) Then SetNull(b)

                ' Width remains after one part, so the block is split column by column.
                If (pw - w) > 0 Then

                    ' The phase rises one step for the cross cuts when the part height fits within
                    ' ph.
                    If (ph - h) >= 0 Then d = d + 1


                    If flagMsg Then MsgBox("DivideYMULTIPLO: Vai cortar em X - Pedaço: " & sobraY & "   " & ListaPedacos(sobraY).Base & " x " & ListaPedacos(sobraY).Altura & vbCrLf & _
"Peça: " & id & " - " & desc & "  " & w & " x " & h)

                    xx = sobraY

                    ' The first column is cut from the block itself. Later iterations continue on
                    ' TiraAtual, which DivideXMULTIPLO leaves pointing at the width still unused.
                    ' A value of -1 means nothing is left, so that iteration does nothing.
                    For s1 = 1 To qW

                        If s1 > 1 Then xx = TiraAtual

                        If xx <> -1 Then DivideXMULTIPLO(p, xx, ListaPedacos(xx).Base, ListaPedacos(xx).Altura, ListaPedacos(xx).X, ListaPedacos(xx).Y, w, h, ir, id, desc, qp, d, b1, b2, b3, b4, 1, qW, qH, False)

                    Next

                Else
                    ' The part fills the whole piece, so it is placed directly with no further
                    ' cut.
                    If ((h = ph) And (w = pw)) Then
                        SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(sobraY).X, ListaPedacos(sobraY).Y, d, 2, sobraY, ir, b1, b2, b3, b4)
                        ' Clearing Idatual closes the cut list attached to the placed part.
                        Idatual = Nothing

                        ' Multi-part flags drop back to 1 once a part is placed.
                        If flagMultiW > 1 Or flagMultiH > 1 Then
                            flagMultiW = 1
                            flagMultiH = 1
                        End If

                        If sobraX <> -1 Then b = sobraX

                    End If
                End If

            Else

                ' Non-block path: cut one row of height h, then place parts along it.
                If flagMsg Then MsgBox("DivideYMULTIPLO FALSE - Cortar em Y: " & (h + py))

                Dim SobraXX As Integer = -1
                Dim s As Integer

                ' Same one-time Y trim as above, but offset by the full aligns value and labelled
                ' with py itself.
                If (RY > 0 And py = RY And flagRy = False) Then
                    ret = SetSerra(p, ccur, ir, 0, saw, px, py - aligns, px + pw, py - aligns,
                              "RY" & py, d)
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)
                    If flagCorte = False Then
                        flagCorte = True
                        flagRy = True
                        ListaChapas(0).Corte = "RY"
                    End If
                End If

                ' A row cut is emitted only when the piece is taller than one part.
                If ph - h > 0 Then

                    If ph - h = 0 And Idatual = Nothing Then
                        ret = SetSerra(-1, ccur, ir, 0, saw, px, py + ((h + aligns) * 1), px + pw, py + ((h + aligns) * 1),
                                   "Y" & (h - 0.01), d)

                    ElseIf (ph - h) > 0 Then
                        ret = SetSerra(p, ccur, ir, 0, saw, px, py + ((h + aligns) * 1), px + pw, py + ((h + aligns) * 1),
                               "Y" & h, d)

                    End If

                    ' Appends the row cut to the pending list.
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)

                End If

                TipoSobra = "Y"

                ' The row strip is always created, full width pw and height h, at px,py.
                sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, h, px, py, d, 1, ir)


                ' Leftover below the row. For example, ph = 500, h = 100, saw = 4 gives a piece
                ' 396 high starting at py + 104.
                If (ph - (h + saw) > 0) Then
                    TipoSobra = "X"
                    sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, ph - (h + saw), px, py + (h + saw), d, tt, ir)

                    ' Saved separately because sobraX is reused inside the loop.
                    SobraXX = sobraX
                End If

                If (b <> sobraY) And (b <> sobraX) Then SetNull(b)

                ' The strip's Tira value replaces the one read from the parent.
                TipoTira = ListaPedacos(sobraY).Tira

                ' From here b walks along the row strip.
                b = sobraY

                ' Column cuts inside the row use the next phase.
                d = d + 1

                ' Each pass cuts one part width from the current strip, places the part, and moves
                ' on to what lies to its right.
                For s = 1 To qW


                    If flagMsg Then MsgBox("DivideYMULTIPLO FALSE - s: " & s & "  qW: " & qW)


                    ' A column cut is emitted only when the strip is wider than one part.
                    If (ListaPedacos(b).Base - w) > 0 Then
                        If (ListaPedacos(b).Base - w) = 0 Then
                            ret = SetSerra(-1, ccur, ir, 0, saw,
                                ListaPedacos(b).X + (w + aligns), ListaPedacos(b).Y,
                                ListaPedacos(b).X + (w + aligns), h + ListaPedacos(b).Y,
                                "X" & (w - 0), d)
                        Else

                            ret = SetSerra(p, ccur, ir, 0, saw,
                            ListaPedacos(b).X + ((w + aligns) * 1), ListaPedacos(b).Y,
                            ListaPedacos(b).X + ((w + aligns) * 1), h + ListaPedacos(b).Y,
                            "X" & w, d)
                        End If

                        Idatual &= If(Idatual = Nothing, ret, ";" & ret)

                    End If

                    TipoSobra = "X"
                    ' Part-sized piece: width w, the strip's full height, at the strip's corner.
                    sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, w, ListaPedacos(b).Altura, ListaPedacos(b).X, ListaPedacos(b).Y, d, 2, ir)

                    ' Leftover to the right of the part. For example, Base 1000, w = 300, saw = 4
                    ' gives 696 wide at X + 304.
                    If ListaPedacos(b).Base - (w + saw) > 0 Then
                        TipoSobra = "Y"
                        sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, ListaPedacos(b).Base - (w + saw), ListaPedacos(b).Altura, ListaPedacos(b).X + w + saw, ListaPedacos(b).Y, d, tt, ir)
                    End If

                    ' The strip is released before the part is placed on the new piece.
                    SetNull(b)
                    SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(sobraY).X, ListaPedacos(sobraY).Y, d, 2, sobraY, ir, b1, b2, b3, b4)
                    Idatual = Nothing

                    If flagMultiW > 1 Or flagMultiH > 1 And s = 1 Then
                        flagMultiW = 1
                        flagMultiH = 1
                    End If

                    ' With no width left, the row ends early even if fewer than qW parts were
                    ' placed.
                    If sobraX = -1 Then Exit For
                    b = sobraX

                Next

                ' Hands the leftover below the row back through TiraAtual, which is what the loop
                ' in DivideXMULTIPLO uses for its next row.
                TiraAtual = SobraXX

            End If
        Catch ex As Exception
            ' Any exception is shown in a message box and the method returns. Fields and pieces
            ' changed before the failure stay as they are.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' X-first counterpart of DivideYMULTIPLO, with the axes swapped. A block of qW columns is cut
    ''' with the r path, and each row is handed to DivideYMULTIPLO. Without r, one column of width w
    ''' is cut and walked downward, placing up to qH parts.
    ''' </summary>
    Private Sub DivideXMULTIPLO(p As Integer, b As Integer, pw As Single, ph As Single, px As Single, py As Single, w As Single, h As Single, ir As Integer, id As Integer, desc As String, qp As Integer, nfase As Integer, b1 As String, b2 As String, b3 As String, b4 As String, tt As Integer, qW As Integer, qH As Integer, Optional r As Boolean = False)
        'r --> corte verdadeiro

        Try

            TipoTira = ListaPedacos(b).Tira

            Dim sobraX As Integer = -1
            Dim sobraY As Integer = -1

            Dim d As Integer = nfase
            Dim j As Single
            Dim s1 As Integer
            Dim yy As Integer
            Dim ret As String = Nothing

            If r Then
                'Inserido em 19/06: corte verdadeiro

                j = 0

                If (Maqatual = 0) Or (Maqatual = 3) Then
                    'contabiliza dimensões da ferramenta de corte (nessa versão) no eixo x do painel
                    j = 0
                End If

                If d = 0 Then d = 1

                ' One-time X trim at RX, guarded by flagRx in the same way as the Y trim.
                If (RX > 0 And px = RX And flagRx = False) Then
                    Dim Rxx = px - (aligns / (If(refila2lados = 1, 2, 1)))
                    ret = SetSerra(p, ccur, ir, 0, saw, Rxx, py, Rxx, ph + py,
                             "RX" & (px / (If(refila2lados = 1, 2, 1))), d)
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)
                    If flagCorte = False Then
                        flagCorte = True
                        flagRx = True
                        ListaChapas(0).Corte = "RX"
                    End If
                End If


                'contabiliza dimensões da ferramenta de corte (nessa versão) no eixo X do painel

                If flagMsg Then MsgBox("DivideXMULTIPLO - Cortar em X: " & (px + ((w + aligns) * qW)))

                ' The column block is (w + saw) * qW - saw wide. For example, w = 300, saw = 4, qW
                ' = 2 gives 604.
                If j + (pw - (((w + saw) * qW) - saw)) >= 0 Then
                    If j + (pw - (((w + saw) * qW) - saw)) = 0 Then
                        ret = SetSerra(-1, ccur, ir, 0, saw, j + px + ((w + saw) * qW) - aligns, py, j + px + ((w + saw) * qW) - aligns, ph + py,
                                    "X" & (j + ((w + saw) * qW)) - saw - If(d > 2, 0, 0), d)
                    Else
                        ret = SetSerra(p, ccur, ir, 0, saw, j + px + ((w + saw) * qW) - aligns, py, j + px + ((w + saw) * qW) - aligns, ph + py,
                            "X" & (j + ((w + saw) * qW)) - saw, d)
                    End If
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)
                End If

                TipoSobra = "X"

                ' The block piece keeps the full height ph. TipoSobra "X" was set just before it.
                sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, j + ((w + saw) * qW) - saw, ph, px, py, d, 2, ir)

                If pw - (j + ((w + saw) * qW)) > 0 Then

                    If nfase = 0 Then d = 1

                    yy = tt
                    TipoSobra = "Y"
                    ' Leftover to the right starts at px plus the block width including the
                    ' trailing saw.
                    sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw - (j + ((w + saw) * qW)), ph, px + (j + ((w + saw) * qW)), py, d, yy, ir)
                    TiraAtual = sobraX
                End If

                TipoTira = ListaPedacos(sobraY).Tira

                If (b <> sobraY) And (b <> sobraX) Then SetNull(b)

                If (ph - h) > 0 Then

                    ' The phase rises when the part width fits, before the row cuts start.
                    If (pw - w) >= 0 Then d = d + 1

                    If flagMsg Then MsgBox("DivideXMULTIPLO: Vai cortar em Y - Pedaço: " & sobraY & "   " & ListaPedacos(sobraY).Base & " x " & ListaPedacos(sobraY).Altura & vbCrLf & _
                    "Peça: " & id & " - " & desc & "  " & w & " x " & h)

                    yy = sobraY

                    For s1 = 1 To qH

                        ' Later rows come from TiraAtual, which DivideYMULTIPLO sets to the
                        ' leftover below its row.
                        If s1 > 1 Then yy = TiraAtual

                        ' Passes 2 as tt, where the Y side passes 1.
                        If yy <> -1 Then DivideYMULTIPLO(p, yy, ListaPedacos(yy).Base, ListaPedacos(yy).Altura, ListaPedacos(yy).X, ListaPedacos(yy).Y, w, h, ir, id, desc, qp, d, b1, b2, b3, b4, 2, qW, qH, False)
                    Next

                Else
                    If ((h = ph) And (w = pw)) Then
                        SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(sobraY).X, ListaPedacos(sobraY).Y, d, 2, sobraY, ir, b1, b2, b3, b4)
                        Idatual = Nothing

                        If flagMultiW > 1 Or flagMultiH > 1 Then
                            flagMultiW = 1
                            flagMultiH = 1
                        End If

                        If sobraX <> -1 Then b = sobraX

                    End If
                End If

            Else

                ' Kept so TiraAtual can be restored after the loop overwrites sobraX.
                Dim XsobraX As Integer = -1

                If flagMsg Then MsgBox("DivideXMULTIPLO FALSE - Cortar em X: " & (w + px))

                If RX > 0 And px = RX And flagRx = False Then
                    ret = SetSerra(p, ccur, ir, 0, saw, px - aligns, py, px - aligns, ph + py,
                             "RX" & px, d)
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)
                    If flagCorte = False Then
                        flagCorte = True
                        flagRx = True
                        ListaChapas(0).Corte = "RX"
                    End If
                End If

                If (pw - w) > 0 Then

                    If (pw - w) = 0 And Idatual = Nothing Then
                        ret = SetSerra(-1, ccur, ir, 0, saw, px + ((w + aligns) * 1), py, px + ((w + aligns) * 1), ph + py,
                                   "X" & (w - 0), d)
                    ElseIf (pw - w) > 0 Then
                        ret = SetSerra(p, ccur, ir, 0, saw, px + ((w + aligns) * 1), py, px + ((w + aligns) * 1), ph + py,
                               "X" & w, d)
                    End If
                    Idatual &= If(Idatual = Nothing, ret, ";" & ret)

                End If

                TipoSobra = "X"
                ' The column strip is created at width w, full height ph.
                sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, w, ph, px, py, d, 2, ir)

                If pw - (w + saw) > 0 Then
                    TipoSobra = "Y"
                    sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw - (w + saw), ph, px + (w + saw), py, d, tt, ir)

                    ' Set here and again after the loop to the same leftover.
                    TiraAtual = sobraX
                    XsobraX = sobraX
                End If

                If (b <> sobraY) And (b <> sobraX) Then SetNull(b)

                TipoTira = ListaPedacos(sobraY).Tira

                b = sobraY

                ' Row cuts inside the column use the next phase.
                d = d + 1


                For s1 = 1 To qH

                    If flagMsg Then MsgBox("DivideXMULTIPLO FALSE - s: " & s1 & "  qH: " & qH)


                    ' A row cut is emitted only when the strip is taller than one part.
                    If ListaPedacos(b).Altura - h > 0 Then
                        If (ListaPedacos(b).Altura - h) = 0 Then
                            ret = SetSerra(-1, ccur, ir, 0, saw,
                                    ListaPedacos(b).X, ListaPedacos(b).Y + ((h + aligns) * 1),
                                    ListaPedacos(b).X + ListaPedacos(b).Base, ListaPedacos(b).Y + ((h + aligns) * 1),
                                    "Y" & (h - 0), d)


                        Else
                            ret = SetSerra(p, ccur, ir, 0, saw,
                                    ListaPedacos(b).X, ListaPedacos(b).Y + ((h + aligns) * 1),
                                    ListaPedacos(b).X + ListaPedacos(b).Base, ListaPedacos(b).Y + ((h + aligns) * 1),
                                    "Y" & h, d)

                        End If
                        Idatual &= If(Idatual = Nothing, ret, ";" & ret)

                    End If

                    TipoSobra = "Y"
                    ' Part-sized piece at the top of the current strip, height h.
                    sobraY = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, ListaPedacos(b).Base, h, ListaPedacos(b).X, ListaPedacos(b).Y, d, 1, ir)

                    If ListaPedacos(b).Altura - (h + saw) > 0 Then
                        TipoSobra = "X"
                        If flagMsg Then MsgBox(p & " - " & ccur & " - " & QtdChapa & " - " & 0 & " - " & QtdSobra & " - " & ListaPedacos(b).Base & " - " & ListaPedacos(b).Y - (h + saw) & " - " & ListaPedacos(b).X & " - " & ListaPedacos(b).Y + h + saw & " - " & d & " - " & tt & " - " & ir)
                        ' Leftover below the part starts at Y + h + saw.
                        sobraX = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, ListaPedacos(b).Base, ListaPedacos(b).Altura - (h + saw), ListaPedacos(b).X, ListaPedacos(b).Y + h + saw, d, tt, ir)
                    End If

                    If flagMsg And (ListaPedacos(sobraY).X >= 0) And (ListaPedacos(sobraY).Y = 0) Then
                        MsgBox("B: " & b & vbCrLf & "sobra1: " & sobraY & vbCrLf & "sobra2: " & sobraX)
                    End If

                    SetNull(b)
                    ' Places the part with 1 where the Y side passes 2.
                    SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(sobraY).X, ListaPedacos(sobraY).Y, d, 1, sobraY, ir, b1, b2, b3, b4)
                    Idatual = Nothing

                    If flagMultiW > 1 Or flagMultiH > 1 And s1 = 1 Then
                        flagMultiW = 1
                        flagMultiH = 1
                    End If

                    ' The column ends when no height remains.
                    If sobraX = -1 Then Exit For
                    b = sobraX

                Next

                ' The leftover to the right of this column is handed back through TiraAtual, which
                ' the loop in DivideYMULTIPLO reads for its next column.
                TiraAtual = XsobraX

            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

End Class
