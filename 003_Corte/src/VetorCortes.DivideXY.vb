' Splits a free rectangle of the sheet (a pedaço) into a band that holds a part and a leftover
' rectangle, recording each saw cut and registering the new rectangles. DivideY cuts across the
' height first and DivideX across the width first. When called with r = True, each hands the band
' it created to the other, passing r = False, so the part is freed by a second, perpendicular cut
' and the exchange stops after one level. Both read and write shared class state (Idatual,
' TipoTira, TipoSobra, TiraAtual and the edge trim flags), so the order of calls changes the cuts
' produced.
Partial Public Class VetorCortes

    'Variaveis Privadas

#Region "Rotinas para respeitar regra de corte perpendicular nas linhas seguintes"

    ''' <summary>
    ''' Places part w x h inside rectangle b (size pw x ph at px, py) with a horizontal cut at
    ''' height h. nfase carries the running cut count and tt the type given to the leftover. r asks
    ''' for a follow-up DivideX when width remains. qp is by value, so clearing it below only
    ''' affects what is passed on. A negative b does nothing.
    ''' </summary>
    Private Sub DivideY(p As Integer, b As Integer, pw As Single, ph As Single, px As Single, py As Single, w As Single, h As Single, ir As Integer, id As Integer, desc As String, qp As Integer, nfase As Integer, b1 As String, b2 As String, b3 As String, b4 As String, tt As Integer, ByRef encx As Boolean, Optional r As Boolean = False, Optional t2 As Boolean = False)

        Try

            ' TipoTira comes from the rectangle being split and decides below whether an internal
            ' trim strip is taken.
            If b > -1 Then TipoTira = ListaPedacos(b).Tira

            Dim Id1 As Integer = -1
            Dim Id2 As Integer = -1
            Dim nCortes As Integer = nfase
            Dim corte As String = Nothing
            ' The internal trim applies only when it is configured, the cut count is past 2 and
            ' this call will not hand off to DivideX.
            Dim RefilaTemp As Single = If(Globals.RefiloInterno > 0 And nCortes > 2 And r = False, Globals.RefiloInterno, 0)

            If b > -1 Then

                ' Fit test: the part's height may equal the rectangle's height, and its width may
                ' not exceed the rectangle's width.
                If (ph - h >= 0 And w <= pw) Then

                    If nCortes = 0 Then nCortes = 1
                    'Refila perpendicular as peças
                    If RY > 0 And py = RY And flagRy = False Then
                        ' Edge trim on the rectangle that starts exactly at RY. The cut sits half
                        ' the alignment allowance below py when both sides are trimmed
                        ' (Refila2Lados = 1), otherwise a full allowance below. For example, py =
                        ' RY = 10 and aligns = 4 with both sides trimmed gives a cut at y 8
                        ' labelled RY5.
                        Dim pyn = py - aligns / If(Refila2Lados = 1, 2, 1)
                        corte = SetSerra(p, ccur, ir, 0, saw, px, pyn, px + pw, pyn, "RY" & py / If(Refila2Lados = 1, 2, 1), nCortes)
                        Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        ' flagRy and the sheet's Corte mark are set only by the first edge trim of
                        ' either direction, because flagCorte is shared with the RX trim.
                        If flagCorte = False Then
                            flagCorte = True
                            flagRy = True
                            ListaChapas(0).Corte = "RY"
                        End If
                    End If

                    ' There is no room for a trim strip when the remaining height is no larger
                    ' than the trim; for example, ph 500, h 495 and trim 5 drops it.
                    If (ph - h <= RefilaTemp) Then RefilaTemp = 0

                    ' The trim cut is taken only on strip type 2 with qp = 1, and it clears qp.
                    ' Any other case zeroes RefilaTemp, so the offsets below ignore it.
                    If r = False And nCortes > 2 And RefilaTemp > 0 And h < ph And TipoTira = 2 And qp = 1 Then
                        qp = 0
                        corte = SetSerra(p, ccur, ir, 0, saw, px, RefilaTemp + py + aligns, px + pw, RefilaTemp + py + aligns, "RY" & RefilaTemp, nCortes)
                        Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                    Else
                        RefilaTemp = 0
                    End If

                    ' The cut line lies at py + trim + h + aligns. Every cut string is appended to
                    ' Idatual, separated by semicolons.
                    If ph - (h + RefilaTemp) >= 0 Then

                        ' An exact fit still gets a closing cut when the band reaches the sheet's
                        ' far edge hChapa and both sides are trimmed. An exact fit anywhere else
                        ' makes no cut and clears qp.
                        If (ph - (h + RefilaTemp)) = 0 And (tipotira = 0 Or tipotira = 2) And Refila2Lados = 1 And (py + h) >= hChapa Then
                            corte = SetSerra(p, ccur, ir, 0, saw, px, RefilaTemp + h + py + aligns, px + pw, RefilaTemp + h + py + aligns, "Y" & h - If(nCortes > 2, 0.0, 0.0), nCortes)
                            Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        ElseIf ph - (h + RefilaTemp) > 0 Then
                            corte = SetSerra(p, ccur, ir, 0, saw, px, RefilaTemp + h + py + aligns, px + pw, RefilaTemp + h + py + aligns, "Y" & h, nCortes)
                            Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        Else
                            qp = 0
                        End If

                    End If

                    TipoSobra = "Y"

                    ' The band holding the part keeps the full width pw and starts below any trim
                    ' strip.
                    Id1 = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, h, px, py + RefilaTemp, nCortes, 1, ir)

                    ' A leftover exists only if more than one saw kerf remains. Example: ph 1000,
                    ' h 300, no trim and saw 4 give a leftover 696 high starting at py + 304.
                    If ph - (RefilaTemp + h + Globals.saw) > 0 Then
                        Dim nfaz = tt
                        ' The leftover's cut count depends on tt: types -2 to 0 restart at 1 only
                        ' on the first phase, 1 adds a cut, and 2 keeps nfase unless r is set.
                        ' nfaz keeps tt as the leftover's type.
                        Select Case tt
                            Case -2, -1, 0
                                If nfase = 0 Then nCortes = 1
                            Case 1
                                nCortes = nCortes + 1
                            Case 2
                                If r = False Then nCortes = nfase
                        End Select
                        TipoSobra = "X"

                        Id2 = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, pw, ph + py - (RefilaTemp + h + py + Globals.saw), px, RefilaTemp + h + py + Globals.saw, nCortes, nfaz, ir) 'id sobra parte de baixo
                        ' And binds tighter than Or in VB, so this holds exactly when t2 equals r;
                        ' the leftover then becomes the current strip.
                        If t2 = True And r = True Or t2 = False And r = False Then TiraAtual = Id2

                    End If
                    ' TipoTira is read from the new band before the original rectangle b is
                    ' cleared.
                    TipoTira = ListaPedacos(Id1).Tira
                    SetNull(b)
                    ' With r set and width to spare, or an RX trim pending, the band is split
                    ' again by DivideX with tt = 1. With r set, RefilaTemp is always 0, so the
                    ' band starts exactly at px, py.
                    If r = True Then

                        If pw - w > 0 Or RX > 0 Then

                            If ph - h > 0 Then
                                nCortes = nCortes + 1
                            ElseIf ph - h = 0 And (tt = 0 Or tt = 2 And Refila2Lados = 1 And (py + h >= hChapa)) Or nCortes = 1 Then
                                nCortes = nCortes + 1
                            End If
                            If flagMsg Then MsgBox("Div Y: Vai cortar em X - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                            ' The nested call gets r = False, so it places the part itself instead
                            ' of calling back here.
                            DivideX(p, Id1, ListaPedacos(Id1).Base, ListaPedacos(Id1).Altura, px, py, w, h, ir, id, desc, qp, nCortes, b1, b2, b3, b4, 1, encx, False, t2)
                        Else
                            'Encaixar peca e vincula a tira à peça
                            If flagMsg Then MsgBox("Div Y: Vai encaixar peça em - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                            ' The part is placed at the band's stored corner and linked to band
                            ' Id1. Idatual is then reset, so the next part starts a fresh cut
                            ' list.
                            SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(Id1).X, ListaPedacos(Id1).Y, nCortes, 1, Id1, ir, b1, b2, b3, b4)
                            Idatual = Nothing
                        End If
                    Else
                        If flagMsg Then MsgBox("Div Y: Vai encaixar peça em - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                        SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(Id1).X, ListaPedacos(Id1).Y, nCortes, 1, Id1, ir, b1, b2, b3, b4)
                        Idatual = Nothing
                    End If
                Else
                    ' A part that does not fit creates no cuts or rectangles; the report appears
                    ' only when flagMsg is set.
                    If flagMsg Then MsgBox("====A PEÇA NÃO ENTRA NO PEDAÇO=======" & vbNewLine & vbNewLine &
                                           "INDICE DO PEDAÇO ONDE TENTOU ENCAIXAR: " & Id1 & vbNewLine &
                                           "PASSO: " & p & vbNewLine &
                                           "MATERIAL: " & ccur & vbNewLine &
                                           "BASE DO PEDAÇO: " & wpedaco & vbNewLine &
                                           "ALTURA DO PEDAÇO: " & hpedaco & vbNewLine &
                                           "Pos X: " & psX & vbNewLine &
                                           "Pos Y: " & psY & vbNewLine &
                                           "TIPO DE TIRA: " & TipoTira & vbNewLine &
                                           "ID DA PLACA: " & ir & vbNewLine & vbNewLine &
                                           "___________________________________" & vbNewLine &
                                           "ID DA PEÇA: " & id & vbNewLine &
                                           "DETALHE DA PEÇA: " & descpeca & vbNewLine &
                                           "BASE DA PEÇA: " & wpeca & vbNewLine &
                                           "ALTURA DA PEÇA: " & hpeca, MsgBoxStyle.Exclamation)
                End If

            End If
        Catch ex As Exception
            ' Exceptions are shown and swallowed, so the caller continues with whatever shared
            ' state was changed before the failure.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' Mirror of DivideY on the other axis: a vertical cut at width w keeps a band w wide and ph
    ''' high, with the leftover to its right. The internal trim applies to strip type 1, the closing
    ''' cut checks wChapa, and the tt cases 1 and 2 swap roles.
    ''' </summary>
    Private Sub DivideX(p As Integer, b As Integer, pw As Single, ph As Single, px As Single, py As Single, w As Single, h As Single, ir As Integer, id As Integer, desc As String, qp As Integer, nfase As Integer, b1 As String, b2 As String, b3 As String, b4 As String, tt As Integer, ByRef encx As Boolean, Optional r As Boolean = False, Optional t2 As Boolean = False)

        Try

            If b > -1 Then TipoTira = ListaPedacos(b).Tira

            Dim Id1 As Integer = -1
            Dim Id2 As Integer = -1
            Dim nCortes As Integer = nfase
            Dim corte As String = Nothing
            Dim RefilaTemp As Single = If(Globals.RefiloInterno > 0 And nCortes > 2 And r = False, Globals.RefiloInterno, 0)

            If b > -1 Then

                If pw - w >= 0 And h <= ph Then

                    If nCortes = 0 Then nCortes = 1
                    'Refila perpendicular as peças
                    If RX > 0 And px = RX And flagRx = False Then
                        ' The once-only edge trim is a vertical line at px minus half or a full
                        ' alignment allowance, spanning the rectangle's height.
                        Dim pxn = px - aligns / If(Refila2Lados = 1, 2, 1)
                        corte = SetSerra(p, ccur, ir, 0, saw, pxn, py, pxn, ph + py, "RX" & px / If(Refila2Lados = 1, 2, 1), nCortes)
                        Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        If flagCorte = False Then
                            flagCorte = True
                            flagRx = True
                            ListaChapas(0).Corte = "RX"
                        End If
                    End If

                    ' If the spare width is no larger than the trim, no trim strip is taken.
                    If (pw - w <= RefilaTemp) Then RefilaTemp = 0

                    ' The internal trim is taken on strip type 1 only, as a vertical cut at x = px
                    ' + trim + aligns.
                    If r = False And nCortes > 2 And RefilaTemp > 0 And w < pw And TipoTira = 1 And qp = 1 Then
                        qp = 0
                        corte = SetSerra(p, ccur, ir, 0, saw, RefilaTemp + px + aligns, py, RefilaTemp + px + aligns, ph + py, "RX" & RefilaTemp, nCortes)
                        Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                    Else
                        RefilaTemp = 0
                    End If

                    If pw - (w + RefilaTemp) >= 0 Then

                        ' An exact width fit gets a closing cut only when it reaches the sheet
                        ' width wChapa and both sides are trimmed.
                        If (pw - (w + RefilaTemp)) = 0 And (TipoTira = 0 Or TipoTira = 1) And Refila2Lados = 1 And (px + w >= wChapa) Then
                            corte = SetSerra(p, ccur, ir, 0, saw, RefilaTemp + w + px + aligns, py, RefilaTemp + w + px + aligns, ph + py, "X" & w - If(nCortes > 2, 0.0, 0.0), nCortes)
                            Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        ElseIf pw - (w + RefilaTemp) > 0 Then
                            corte = SetSerra(p, ccur, ir, 0, saw, RefilaTemp + w + px + aligns, py, RefilaTemp + w + px + aligns, ph + py, "X" & w, nCortes)
                            Idatual &= If(Idatual = Nothing, corte, ";" & corte)
                        Else
                            qp = 0
                        End If

                    End If
                    TipoSobra = "X"

                    ' The band is w wide with the full height ph, and is registered with type 2.
                    Id1 = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, w, ph, px + RefilaTemp, py, nCortes, 2, ir)

                    'abaixo cria o pedaco de cima

                    If pw - (RefilaTemp + w + Globals.saw) > 0 Then
                        Dim nfaz = tt
                        ' Compared with DivideY, tt 1 keeps nfase unless r is set, and tt 2 adds a
                        ' cut.
                        Select Case tt
                            Case -2, -1, 0
                                If nfase = 0 Then nCortes = 1
                            Case 1
                                If r = False Then nCortes = nfase
                            Case 2
                                nCortes = nCortes + 1
                        End Select
                        TipoSobra = "Y"
                        ' The leftover width is pw - trim - w - saw, starting after the kerf. For
                        ' example, pw 2000, w 600 and saw 4 give 1396 starting at px + 604.
                        Id2 = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, (pw + px) - (RefilaTemp + w + px + Globals.saw), ph, RefilaTemp + px + w + Globals.saw, py, nCortes, nfaz, ir) 'id sobra parte de cima
                        ' As in DivideY, this is true when t2 equals r.
                        If t2 = True And r = True Or t2 = False And r = False Then TiraAtual = Id2
                    End If
                    TipoTira = ListaPedacos(Id1).Tira

                    SetNull(b)
                    If r = True Then

                        ' Remaining height or a pending RY trim sends the band to DivideY with tt
                        ' = 2 for the perpendicular cut.
                        If ph - h > 0 Or RY > 0 Then
                            If pw - w > 0 Then
                                nCortes = nCortes + 1
                            ElseIf pw - w = 0 And (tt = 0 Or tt = 1 And Refila2Lados = 1 And (px + w >= wChapa)) Or nCortes = 1 Then
                                nCortes = nCortes + 1
                            End If
                            If flagMsg Then MsgBox("Div X: Vai cortar em Y - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                            DivideY(p, Id1, ListaPedacos(Id1).Base, ListaPedacos(Id1).Altura, px, py, w, h, ir, id, desc, qp, nCortes, b1, b2, b3, b4, 2, encx, False, t2)


                        Else
                            'Encaixar peca e vincula a tira à peça
                            If flagMsg Then MsgBox("Div X: Vai encaixar peça em - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                            ' encx is set only on this path, telling the caller by reference that
                            ' the part was fitted directly after an X split requested with r.
                            encx = True
                            SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(Id1).X, ListaPedacos(Id1).Y, nCortes, 2, Id1, ir, b1, b2, b3, b4)
                            Idatual = Nothing
                        End If
                    Else
                        If flagMsg Then MsgBox("Div X: Vai encaixar peça em - Pedaço: " & Id1 & "   " & ListaPedacos(Id1).Base & " x " & ListaPedacos(Id1).Altura & vbNewLine & "Peça: " & id & " - " & desc & "  " & w & " x " & h)
                        SetPeca(p, ccur, 1, id, qp, desc, w, h, ListaPedacos(Id1).X, ListaPedacos(Id1).Y, nCortes, 2, Id1, ir, b1, b2, b3, b4)
                        Idatual = Nothing
                    End If
                Else
                    ' As in DivideY, nothing is created when the part does not fit; the message
                    ' appears only with flagMsg.
                    If flagMsg Then MsgBox("====A PEÇA NÃO ENTRA NO PEDAÇO=======" & vbNewLine & vbNewLine &
                                               "INDICE DO PEDAÇO ONDE TENTOU ENCAIXAR: " & Id1 & vbNewLine &
                                               "PASSO: " & p & vbNewLine &
                                               "MATERIAL: " & ccur & vbNewLine &
                                               "BASE DO PEDAÇO: " & wpedaco & vbNewLine &
                                               "ALTURA DO PEDAÇO: " & hpedaco & vbNewLine &
                                               "Pos X: " & psX & vbNewLine &
                                               "Pos Y: " & psY & vbNewLine &
                                               "TIPO DE TIRA: " & TipoTira & vbNewLine &
                                               "ID DA PLACA: " & ir & vbNewLine & vbNewLine &
                                               "___________________________________" & vbNewLine &
                                               "ID DA PEÇA: " & id & vbNewLine &
                                               "DETALHE DA PEÇA: " & descpeca & vbNewLine &
                                               "BASE DA PEÇA: " & wpeca & vbNewLine &
                                               "ALTURA DA PEÇA: " & hpeca, MsgBoxStyle.Exclamation)

                End If

            End If
        Catch ex As Exception
            ' Errors are shown and swallowed, leaving any partial changes to the shared lists in
            ' place.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

#End Region

End Class
