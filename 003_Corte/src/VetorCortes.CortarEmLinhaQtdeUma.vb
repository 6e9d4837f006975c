' Places the current piece into a leftover (pedaço) of the sheet (chapa) by choosing between a
' horizontal and a vertical cut, then hands the geometry to DivideX or DivideY. CortarEmLinhaHeV
' runs MaxEncaixe_Busca once per direction and compares the counts and limits it returns. It then
' picks CortarEmLinhaH or CortarEmLinhaV, which cut a row of pieces, or CortarQtdeUmaHeV, which
' chooses a one-piece cut through CortarQtdeUmaH or CortarQtdeUmaV. Everything shares class
' fields: MaxEncaixe_Busca leaves a piece size in wpecas/hpecas that must be copied at once, and
' wpeca/hpeca must be set before any CortarQtdeUma call. The Fase counters in ListaPedacos and the
' ByRef mmm index are updated along the way.
Partial Public Class VetorCortes


    ''' <summary>
    ''' Picks the direction for the piece in pedaço indicepedaco. Both searches run first, then the
    ''' horizontal test is tried before the vertical one, so horizontal wins whenever its condition
    ''' holds. On a tie the choice falls to the Index groups below.
    ''' </summary>
    Private Sub CortarEmLinhaHeV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True)

        If flagMsg = True Then MsgBox("CortarEmLinhaHeV")
        'PROCURANDO MELHOR CORTE VERTICAL OU HORIZONTAL
        'Horizontal
        Dim limiteH As Single = -1
        ' limiteH starts at -1 and is read after the call, so the search only counts here if it
        ' sets a limit of 0 or more.
        Maxqtde1 = MaxEncaixe_Busca(Me.ListaPecas, vlcur, indicepedaco, "h", rotate, limiteH)
        ' The vertical search below overwrites wpecas/hpecas, so the horizontal size must be saved
        ' in wp1/hp1 now.
        wp1 = wpecas
        hp1 = hpecas
        'Vertical
        Dim limiteV As Single = -1
        Maxqtde2 = MaxEncaixe_Busca(ListaPecas, vlcur, indicepedaco, "v", rotate, limiteV)
        wp2 = wpecas
        hp2 = hpecas

        ' For these four Index values contafases is False, which switches off the limit comparison
        ' and leaves only the piece counts to decide.
        Dim contafases As Boolean = If(Index = 8 Or Index = 13 Or Index = 19 Or Index = 26, False, True)

        'VETOR HORIZONTAL

        If (limiteH < limiteV And limiteH >= 0 And contafases = True) Or Maxqtde1 > Maxqtde2 Then 'mais quantidade coloca como horizontal
            ' Horizontal is chosen when it fits more pieces, e.g. Maxqtde1 = 3 against Maxqtde2 =
            ' 2, whatever the limits say.
            wpeca = wp1 : hpeca = hp1
            ' In a single-line If both statements after Then are conditional: the Fase of the
            ' pedaço goes up only when it spans the full sheet height.
            If hpedaco = hChapa Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)
            'VETOR VERTICAL

        ElseIf (limiteV < limiteH And limiteV >= 0 And contafases = True) Or Maxqtde1 < Maxqtde2 Then 'mais quantidade coloca como vertical
            ' Mirrors the horizontal case: Fase goes up only when the pedaço spans the full sheet
            ' width.
            wpeca = wp2 : hpeca = hp2
            If wpedaco = wChapa Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)

        Else 'Mais quantidade coloca como cortado... se tiver apenas um coloca uma só portanto...
            ' Reached when the counts are equal and neither limit decides. The Index group sets
            ' the direction, and a row cut is used only if more than one piece fits.
            Select Case Me.Index
                Case 0, 5, 10 'VETOR HORIZONTAL
                    If Maxqtde1 > 1 Then
                        wpeca = wp1 : hpeca = hp1
                        If hpedaco = hChapa Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)
                    Else
                        ' With one piece or none, CortarQtdeUmaHeV runs both searches again and
                        ' picks the single-cut direction itself.
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, rotate)
                    End If
                Case 1, 6, 11 'VETOR VERTICAL
                    If Maxqtde2 > 1 Then
                        wpeca = wp2 : hpeca = hp2
                        If wpedaco = wChapa Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)
                    Else
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, rotate)
                    End If

                Case Else
                    ' Every other Index goes to the single-piece chooser, even when several pieces
                    ' would fit.
                    CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, rotate)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Cuts a horizontal row of up to Maxqtde1 pieces. If only one fits, it falls back to a single
    ''' cut. The jump to label 1 ends the whole method, not just the current iteration, once a piece
    ''' no longer fits or its stock quantity is zero.
    ''' </summary>
    Private Sub CortarEmLinhaH(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True)
        If flagMsg = True Then MsgBox("CortarEmLinhaH")
        ' Passes a literal -1 as the limit, so only the count and the size left in wpecas/hpecas
        ' are used here.
        Maxqtde1 = MaxEncaixe_Busca(Me.ListaPecas, vlcur, indicepedaco, "h", rotate, -1)
        wp1 = wpecas
        hp1 = hpecas

        'PEGAR o Maior (horizontal X vertical)
        If Index = 14 Or Index = 22 Or Index = 34 Then
            ' For these Index values the piece is turned so its longer side becomes the width, but
            ' only if turned it still fits and rota = 1. Example: wp1 = 300, hp1 = 500 in a pedaço
            ' 600 wide by 400 high gives wp1 = 500, hp1 = 300.
            If hp1 > wp1 And hpecas <= wpedaco And wpecas <= hpedaco And rota = 1 Then
                wp1 = hpecas : hp1 = wpecas
            End If
        End If

        ' A count of 0 or 1 goes to the single-cut branch at the end.
        If Maxqtde1 > 1 Then
            wpeca = wp1 : hpeca = hp1
            ' usohrct is True when FasesCorte is 0. Otherwise it needs Fase < FasesCorte - 1 and
            ' TipoTira 0 or 1. Example: FasesCorte = 3 gives True for Fase = 1 but False for Fase
            ' = 2.
            Dim usohrct As Boolean = If(FasesCorte <> 0, If(Fase < FasesCorte - 1 And (TipoTira = 0 Or TipoTira = 1), True, False), True)
            ' btxmaior only restricts Maqatual = 4, where the piece must be strictly shorter than
            ' the pedaço.
            Dim btxmaior As Boolean = If(Maqatual = 4, If(hpeca < hpedaco, True, False), True)
            ' Reads ListaPedacos with the incoming mmm before the loop reassigns it, so the
            ' caller's mmm must already be a valid index. An uncut full sheet with TipoCorte 1
            ' turns usohrct off.
            If ListaPedacos(mmm).Base = wChapa And ListaPedacos(mmm).Altura = hChapa And TipoCorte = 1 Then usohrct = False

            For i = 0 To Maxqtde1 - 1
                ' The first piece goes into pedaço indicepedaco and later pieces go into
                ' TiraAtual, which must point at the strip left by the previous cut. Because mmm
                ' is ByRef, the caller sees the last index used.
                mmm = IIf(i > 0, TiraAtual, indicepedaco)
                ' An index out of range skips just this iteration, and the loop keeps going.
                If mmm > -1 And mmm < ListaPedacos.Count Then
                    If wpeca > ListaPedacos(mmm).Base Or hpeca > ListaPedacos(mmm).Altura Then GoTo 1
                    ' Takes the DivideX path when the piece fills more than 85% of the pedaço
                    ' height, e.g. Altura 1000 accepts hpeca from 851 to 1000. The machine, strip,
                    ' phase and Index 10–19 conditions must also hold.
                    If hpeca > ListaPedacos(mmm).Altura * 0.85 And hpeca <= ListaPedacos(mmm).Altura And (((Maqhoriz = 1 And TipoTira = 1) Or (Maqhoriz = 1 Or Maqhoriz = 0) And ListaPedacos(mmm).Altura = hChapa)) And usohrct = True And Index >= 10 And Index <= 19 And btxmaior = True Then
                        ' Stock is checked before every piece, so the row can end before Maxqtde1
                        ' pieces are cut.
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 1 'Não tem mais peças pelo Index não Cortea outras
                        ' A size that differs from the original means the piece was turned, so the
                        ' borda values go in the order 3, 4, 2, 1 to follow the turned piece.
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, True)
                        Else
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, True)
                        End If
                    ElseIf Maqatual = 0 And TipoTira = 1 And Index >= 10 And Index <= 19 Then
                        ' Second DivideX path: Maqatual = 0 with TipoTira 1 in Index 10–19 needs
                        ' no 85% fill.
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 1 'Não tem mais peças pelo Index não Cortea outras
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, True)
                        Else
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, True)
                        End If
                    Else
                        ' Default path cuts with DivideY and passes False as the last argument,
                        ' where both DivideX paths pass True.
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 1 'Não tem mais peças pelo Index não Cortea outras
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, False)
                        Else
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, False)
                        End If
                    End If
                End If
            Next
        Else 'corta normal horizontal
            ' The CortarQtdeUma routines read wpeca/hpeca, so these are set first. TipoTira 1
            ' sends the single piece to a vertical cut even though this is the horizontal routine.
            wpeca = wp1 : hpeca = hp1
            If TipoTira = 1 Then
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
            Else
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
            End If
        End If
1:
    End Sub

    ''' <summary>
    ''' Mirrors CortarEmLinhaH for a vertical row. The differences: the usohrct threshold is
    ''' FasesCorte - 2 with TipoTira 0 or 2, there is no btxmaior test, the 85% test uses the width,
    ''' the second branch checks Maqhoriz, and the full-sheet check uses TipoCorte 2.
    ''' </summary>
    Private Sub CortarEmLinhaV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True)
        If flagMsg = True Then MsgBox("CortarEmLinhaV")
        Maxqtde2 = MaxEncaixe_Busca(ListaPecas, vlcur, indicepedaco, "v", rotate, -1)
        wp2 = wpecas
        hp2 = hpecas

        'PEGAR o Maior (horizontal X vertical)
        If Index = 16 Or Index = 24 Or Index = 36 Then
            ' For these Index values a piece wider than tall is turned so its shorter side is the
            ' width. Example: wp2 = 500, hp2 = 300 becomes 300 by 500 if 300 ≤ wpedaco and 500 ≤
            ' hpedaco.
            If wp2 > hp2 And hpecas <= wpedaco And wpecas <= hpedaco And rota = 1 Then
                wp2 = hpecas : hp2 = wpecas
            End If
        End If

        If Maxqtde2 > 1 Then
            wpeca = wp2 : hpeca = hp2
            ' Example: FasesCorte = 4 with TipoTira 2 gives True for Fase = 1 and False for Fase =
            ' 2.
            Dim usohrct As Boolean = If(FasesCorte <> 0, If(Fase < FasesCorte - 2 And (TipoTira = 0 Or TipoTira = 2), True, False), True)
            If ListaPedacos(mmm).Base = wChapa And ListaPedacos(mmm).Altura = hChapa And TipoCorte = 2 Then usohrct = False

            For i = 0 To Maxqtde2 - 1
                ' Same index rule as the horizontal loop: indicepedaco first, then TiraAtual.
                mmm = IIf(i > 0, TiraAtual, indicepedaco)
                If mmm > -1 And mmm < ListaPedacos.Count Then
                    ' A piece that no longer fits ends the method through label 2.
                    If wpeca > ListaPedacos(mmm).Base Or hpeca > ListaPedacos(mmm).Altura Then GoTo 2
                    ' The piece must fill more than 85% of the pedaço width, e.g. Base 1200
                    ' accepts wpeca from 1021 to 1200.
                    If wpeca > ListaPedacos(mmm).Base * 0.85 And wpeca <= ListaPedacos(mmm).Base And (((Maqhoriz = 1 And TipoTira = 2) Or (Maqhoriz = 1 Or Maqhoriz = 0) And ListaPedacos(mmm).Base = wChapa)) And usohrct = True And Index >= 10 And Index <= 19 Then
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 2 'Não tem mais peças pelo Index não Cortea outras
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, True)
                        Else
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, True)
                        End If
                    ElseIf Maqhoriz = 0 And TipoTira = 2 And Index >= 10 And Index <= 19 Then
                        ' Second DivideY path: Maqhoriz = 0 with TipoTira 2 in Index 10–19 needs
                        ' no 85% fill.
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 2 'Não tem mais peças pelo Index não Cortea outras
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, True)
                        Else
                            DivideY(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, True)
                        End If
                    Else
                        ' Default path cuts with DivideX and passes False as the last argument.
                        If ListaPecas.Find(Function(pe) pe.Id = id).Quantidade = 0 Then GoTo 2 'Não tem mais peças pelo Index não Cortea outras
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda3, borda4, borda2, borda1, ListaPedacos(mmm).Tira, encx, True, False)
                        Else
                            DivideX(p, mmm, ListaPedacos(mmm).Base, ListaPedacos(mmm).Altura, ListaPedacos(mmm).X, ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).Plano, id, descpeca, qp, ListaPedacos(mmm).Fase, borda1, borda2, borda3, borda4, ListaPedacos(mmm).Tira, encx, True, False)
                        End If
                    End If
                End If
            Next
        Else 'corta normal vertical
            ' TipoTira 2 sends the single piece to a horizontal cut.
            wpeca = wp2 : hpeca = hp2
            If TipoTira = 2 Then
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
            Else
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
            End If
        End If
2:
    End Sub

    ''' <summary>
    ''' Chooses between a one-piece horizontal and vertical cut. It uses the same count and limit
    ''' tests as CortarEmLinhaHeV and settles ties by the piece's shape and by whether it may turn.
    ''' Every branch sets wpeca/hpeca before delegating.
    ''' </summary>
    Private Sub CortarQtdeUmaHeV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True) 'o mais de Horizontal ou Vertical

        ' Points the caller's ByRef mmm at the pedaço being cut.
        mmm = indicepedaco
        If flagMsg = True Then MsgBox("CortarQtdeUmaHeV")
        Dim limiteH As Single = -1
        ' Both searches run again here, and wpecas/hpecas are copied right after each one for the
        ' same reason as in CortarEmLinhaHeV.
        Maxqtde1 = MaxEncaixe_Busca(Me.ListaPecas, vlcur, indicepedaco, "h", rotate, limiteH)
        wp1 = wpecas
        hp1 = hpecas

        Dim limiteV As Single = -1
        Maxqtde2 = MaxEncaixe_Busca(ListaPecas, vlcur, indicepedaco, "v", rotate, limiteV)
        wp2 = wpecas
        hp2 = hpecas

        Dim contafases As Boolean = If(Index = 8 Or Index = 13 Or Index = 19 Or Index = 26, False, True)
        If (limiteH < limiteV And limiteH >= 0 And contafases = True) Or Maxqtde1 > Maxqtde2 Then 'Mais Quantidade coloca como horizontal
            wpeca = wp1 : hpeca = hp1
            If flagMsg = True Then MsgBox("1 Max1 > Max2: wpeca=" & wpeca & " and hpeca=" & hpeca)
            ' Even after choosing horizontal, Index 2, 7 or 12 on Maqatual 0 switch to vertical
            ' when the piece fills more than 85% of the height. Example: hpedaco 1000, hpeca 900.
            If hpeca > hpedaco * 0.85 And hpeca <= hpedaco And ((FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 2))) And Maqatual = 0 And (Index = 2 Or Index = 7 Or Index = 12) Then 'VETOR VERTICAL
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
            Else 'Horizontal
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
            End If
        ElseIf (limiteV < limiteH And limiteV >= 0 And contafases = True) Or Maxqtde1 < Maxqtde2 Then 'Mais Quantidade coloca como vertical
            wpeca = wp2 : hpeca = hp2
            If flagMsg = True Then MsgBox("2 Max1 > Max2: wpeca=" & wpeca & " and hpeca=" & hpeca)
            ' The mirror switch to horizontal applies when the piece fills more than 85% of the
            ' pedaço width.
            If wpeca > wpedaco * 0.85 And wpeca <= wpedaco And ((FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 2))) And Maqatual = 0 And (Index = 2 Or Index = 7 Or Index = 12) Then 'VETOR HORIZONTAL
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
            Else 'Vertical
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
            End If
        Else 'caso Quantidade seja igual - pego o de maior área proporcional
            'ver caso 1500,350  1150,850 - montando 2 ou 3 peças de 500,850 ficar  melhor, na horizontal 350,500 vertical ???
            If wpecaOrig > hpecaOrig Then
                ' A landscape piece that may turn. The upright position is tried first.
                If rota = 1 Then 'esta peça pode girar
                    '************  TESTAR AS 2 Posicoes Horizontal ou Vertical ************
                    'Vetor horizontal
                    If wpecaOrig > hpedaco * 0.85 And wpecaOrig <= hpedaco And hpecaOrig <= wpedaco Then 'caso tenha peças cortando o leftover então posso  cortar em Linha pois vai pegar as peças encaixadas
                        ' Stands the long side up when it fills more than 85% of the pedaço
                        ' height. Example: a 900 by 400 piece in a pedaço 500 wide by 1000 high
                        ' gives wpeca 400, hpeca 900.
                        wpeca = hpecaOrig : hpeca = wpecaOrig
                        If flagMsg = True Then MsgBox("3 wpecaOrig > hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                        ' Vertical when strips are of type 1 or the pedaço spans the full sheet
                        ' height, otherwise horizontal.
                        If TipoTira = 1 Or hpedaco = hChapa Then
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                        Else
                            CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                        End If
                        Exit Sub
                    Else 'Não Cabe como Vertical , Testar como Horizontal agora se as peças cabe no leftover
                        ' Keeps the original size unless it overflows the pedaço, then turns it
                        ' without testing the fit. CortarQtdeUmaH/V check the fit again and may
                        ' swap back.
                        If wpecaOrig > wpedaco Or hpecaOrig > hpedaco Then wpeca = hpecaOrig : hpeca = wpecaOrig Else wpeca = wpecaOrig : hpeca = hpecaOrig
                        If flagMsg = True Then MsgBox("4 wpecaOrig > hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                        If TipoTira = 1 Or hpedaco = hChapa Then
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                        Else
                            CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                        End If
                        Exit Sub
                    End If
                Else 'esta peça não pode virar
                    ' A piece that may not turn always uses its original size.
                    wpeca = wpecaOrig : hpeca = hpecaOrig
                    If flagMsg = True Then MsgBox("5 wpecaOrig > hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                    If TipoTira = 1 Or hpedaco = hChapa Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                    End If
                    Exit Sub
                End If

            ElseIf wpecaOrig < hpecaOrig Then
                ' A portrait piece that may turn. This test uses 90% of the pedaço width instead
                ' of 85%.
                If rota = 1 Then 'esta peça pode girar
                    '******** TESTAR se Horizontal cabe... *************
                    If hpecaOrig > wpedaco * 0.9 And hpecaOrig <= wpedaco And wpecaOrig <= hpedaco Then ' melhor comparar o maior 90% da largura - SE CABER COM Maiores, RECORTA
                        ' Example: wpedaco 1000 and hpecaOrig 950, which is over 900, so the piece
                        ' lies flat with wpeca 950.
                        wpeca = hpecaOrig : hpeca = wpecaOrig 'Vira pra cortar a linha depois
                        If flagMsg = True Then MsgBox("6 wpecaOrig < hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                        ' Horizontal when strips are of type 2 or the pedaço spans the full sheet
                        ' width.
                        If TipoTira = 2 Or wpedaco = wChapa Then
                            CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                        End If
                        Exit Sub
                    Else 'Não Cabe como Horizontal, Testar como vertical agora se as peças cabe no leftover
                        ' Same fallback as in the landscape case: turn only if the original size
                        ' overflows.
                        If wpecaOrig > wpedaco Or hpecaOrig > hpedaco Then wpeca = hpecaOrig : hpeca = wpecaOrig Else wpeca = wpecaOrig : hpeca = hpecaOrig
                        If flagMsg = True Then MsgBox("7 wpecaOrig < hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                        If TipoTira = 2 Or wpedaco = wChapa Then
                            CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                        End If
                        Exit Sub
                    End If
                Else 'esta peça não pode virar
                    ' Original size is kept. The direction depends only on TipoTira and whether
                    ' the pedaço spans the full width.
                    wpeca = wpecaOrig : hpeca = hpecaOrig
                    If flagMsg = True Then MsgBox("8 wpecaOrig < hpecaOrig: wpeca=" & wpeca & " and hpeca=" & hpeca)
                    If TipoTira = 2 Or wpedaco = wChapa Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                    End If
                    Exit Sub
                End If

            Else 'wpecaOrig = hpecaOrig 'Quadrado, corta qualquer direção, melhor rota Quem deixar a sobra maior
                ' For a square both sides are equal, so wpeca and hpeca come out as the side
                ' length either way.
                If wpecaOrig > wpedaco Or hpecaOrig > hpedaco Then wpeca = hpecaOrig : hpeca = wpecaOrig Else wpeca = wpecaOrig : hpeca = hpecaOrig

                '**********************************
                Dim sV As Single = (hpedaco - (wpeca * wpedaco)) ' Altura maior - (Largura . Largura menor)
                Dim sH As Single = (wpedaco - (hpeca * hpedaco)) ' Largura maior - (Altura . Altura menor)

                ' A pedaço with equal width and height makes sV equal sH, which goes to the
                ' horizontal branch.
                If sV > sH Then
                    '*******************************************
                    If flagMsg = True Then MsgBox("9 sH > sV: wpeca=" & wpeca & " and hpeca=" & hpeca)
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, rotate)
                    '*******************************************
                Else
                    '*****************************************
                    If flagMsg = True Then MsgBox("10 sH < sV: wpeca=" & wpeca & " and hpeca=" & hpeca)
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, rotate)
                    '*****************************************
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cuts one piece with DivideY from the size in wpeca/hpeca. The pedaço geometry comes from
    ''' wpedaco, hpedaco, psX and psY, not from ListaPedacos(mmm).
    ''' </summary>
    Private Sub CortarQtdeUmaH(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True)
        '*** A INDICAÇÃO DE PEÇA HORIZONTAL DEVE ESTAR APENAS SE COUBER HORIZONTAL, SE COUBER APENAS VERTICAL ESTARIA ERRADO, E SE COUBER AMBOS DEVE ESTAR INDICADO A MELHOR OPÇÃO...HORIZONTAL****
        If flagMsg = True Then MsgBox("CortarQtdeUmaH")

        If rota = 1 Then
            ' Turns the piece only when it does not fit as it is but fits turned. Example: an 800
            ' by 400 piece in a pedaço 500 by 1000 becomes 400 by 800.
            If (wpeca > wpedaco Or hpeca > hpedaco) And (hpeca <= wpedaco And wpeca <= hpedaco) Then
                If flagMsg = True Then MsgBox("CortarQtdeUmaH >> Virou a peça" & vbCr & "(wpeca > wpedaco Or hpeca > hpedaco) And (hpeca <= wpedaco And wpeca <= hpedaco)" & vbCr & "hpeca: " & hpeca & " | hpedaco: " & hpedaco & vbCr & "wpeca: " & wpeca & " | wpedaco: " & wpedaco)
                Dim t As Single = hpeca : hpeca = wpeca : wpeca = t 'troca
            End If
        Else
            ' When rota is not 1, any turn made by the caller is undone.
            wpeca = wpecaOrig : hpeca = hpecaOrig
        End If

        ' Both statements depend on TipoTira = 1, so Fase stays in step with the pedaço's counter.
        If TipoTira = 1 Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
        ' The borda values are passed in turned order whenever the final size differs from the
        ' original.
        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
            DivideY(p, indicepedaco, wpedaco, hpedaco, psX, psY, wpeca, hpeca, ir, id, descpeca, qp, Fase, borda3, borda4, borda2, borda1, TipoTira, encx, True, False) 'id = id peca, descpeca = texto que vai no topo da peça, qp = quantidade de peças no plano
        Else
            DivideY(p, indicepedaco, wpedaco, hpedaco, psX, psY, wpeca, hpeca, ir, id, descpeca, qp, Fase, borda1, borda2, borda3, borda4, TipoTira, encx, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CortarQtdeUmaH: it cuts with DivideX and raises Fase when TipoTira is 2.
    ''' </summary>
    Private Sub CortarQtdeUmaV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean, Optional ByVal rotate As Boolean = True)
        If flagMsg = True Then MsgBox("CortarQtdeUmaV")

        If rota = 1 Then
            ' Same fit test as CortarQtdeUmaH. The piece turns only if it overflows as it is and
            ' fits turned.
            If (hpeca > hpedaco Or wpeca > wpedaco) And (hpeca <= wpedaco And wpeca <= hpedaco) Then
                If flagMsg = True Then MsgBox("CortarQtdeUmaV >> Virou a peça" & vbCr & "(hpeca > hpedaco Or wpeca > wpedaco) And (hpeca <= wpedaco And wpeca <= hpedaco)" & vbCr & "hpeca: " & hpeca & " | hpedaco: " & hpedaco & vbCr & "wpeca: " & wpeca & " | wpedaco: " & wpedaco)
                Dim t As Single = hpeca : hpeca = wpeca : wpeca = t 'troca
            End If
        Else
            wpeca = wpecaOrig : hpeca = hpecaOrig
        End If

        ' In a single-line If, Fase changes only for TipoTira 2.
        If TipoTira = 2 Then ListaPedacos(indicepedaco).Fase += 1 : Fase = ListaPedacos(indicepedaco).Fase
        ' A turned piece gets its borda values in the order 3, 4, 2, 1, the same as in the other
        ' cuts.
        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
            DivideX(p, indicepedaco, wpedaco, hpedaco, psX, psY, wpeca, hpeca, ir, id, descpeca, qp, Fase, borda3, borda4, borda2, borda1, TipoTira, encx, True, False)
        Else
            DivideX(p, indicepedaco, wpedaco, hpedaco, psX, psY, wpeca, hpeca, ir, id, descpeca, qp, Fase, borda1, borda2, borda3, borda4, TipoTira, encx, True, False)
        End If
    End Sub
End Class
