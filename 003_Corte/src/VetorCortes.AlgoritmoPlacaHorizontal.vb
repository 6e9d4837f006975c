' Picks, for the current piece, which cutting routine runs and with which flags. It works from
' shared class state rather than parameters: Maqhoriz, the piece at ListaPecas.Item(vlcur), Index,
' Unificar, FasesCorte and Fase. Algoritmo_PlacaHorizontal passes p, mmm, indicepedaco and qp, and
' for the in-line routines also encx, to one of CortarMultiplosEmH, CortarEmLinhaH, their HeV
' forms, CortarQtdeUmaH or CortarQtdeUmaHeV. On the horizontal-machine path it may first overwrite
' wpeca and hpeca with one of two stored size pairs, so it changes state beyond the routine it
' calls. At most one routine runs per call.
Partial Public Class VetorCortes

    '==================================
    '==================================

    Public Sub Algoritmo_PlacaHorizontal()

        ' Maqhoriz equal to zero takes this branch, which splits Index into a few wide bands. Any
        ' other value takes the horizontal-machine table further down, which uses five-wide bands.
        If Maqhoriz = 0 Then
            ' A piece counts as repeated when its Quantidade exceeds one or PecasIguais reports a
            ' match. VB's Or does not short-circuit, so PecasIguais is evaluated even when
            ' Quantidade alone decides.
            If ListaPecas.Item(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas.Item(vlcur)) Then
                'Repassa pelas Pecas
                If Index < 20 Then
                    ' FasesCorte = 0 means no phase limit. Otherwise this is true for every phase
                    ' but the last. For example, FasesCorte = 3 lets Fase 0 and 1 through, and
                    ' Fase 2 goes to the Else, which cuts H only, as the single-piece path does.
                    If FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1) Then
                        ' Unificar = 1 picks the multiple-cut routine, which takes no encx. Any
                        ' other value, including 0, picks the in-line routine, which also receives
                        ' encx. The same choice repeats in every pair below.
                        If Unificar = 1 Then
                            CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        ' On the last allowed phase the same Unificar choice is made, but only an
                        ' H routine is called, still with True.
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                Else
                    ' Index 20 to 39 is the only band of this repeated-piece path that passes
                    ' False to the H routines.
                    If Index >= 20 And Index < 40 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    ElseIf Index >= 80 And Index < 90 Then
                        ' Index 80 to 89 ignores Unificar and the phase limit and alternates the
                        ' flag by parity. For example, 83 is odd and passes True, while 84 is even
                        ' and passes False.
                        If Index Mod 2 <> 0 Then CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, True) Else CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        ' Every remaining Index, 40 to 79 and 90 or above, ends here and cuts H
                        ' only with True.
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
            Else
                ' A single piece uses the same bands and the same phase rule, choosing between
                ' CortarQtdeUmaHeV and CortarQtdeUmaH, with True as the last argument in every
                ' case.
                If Index < 20 Then
                    If FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1) Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                ElseIf Index >= 20 And Index < 40 Then
                    ' As in the repeated-piece path, 20 to 39 passes False. Index 40 and above, 80
                    ' to 89 included, has no parity alternation here and gets True.
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                Else
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
            End If

        Else

            ' Maquina Horizontal

            If ListaPecas.Item(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas.Item(vlcur)) Then

                ' Index 0 to 99 is covered by consecutive five-wide bands, each tested by its own
                ' If. The bands never overlap, so at most one routine is called. An Index outside
                ' 0 to 99 matches no band: nothing is cut and wpeca and hpeca stay unchanged.
                If Index >= 0 And Index <= 4 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
                ' Bands 5-9, 25-29 and 50-54 pass False to whichever routine Unificar selects.
                If Index >= 5 And Index <= 9 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                End If
                ' Bands 10-14, 20-24 and 45-49 ignore Unificar and always call CortarEmLinhaH with
                ' True.
                If Index >= 10 And Index <= 14 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                If Index >= 15 And Index <= 19 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
                If Index >= 20 And Index <= 24 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                If Index >= 25 And Index <= 29 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                End If
                If Index >= 30 And Index <= 34 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 35 And Index <= 39 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Bands 40-44 and 55-59 ignore Unificar and always call CortarEmLinhaH with False.
                If Index >= 40 And Index <= 44 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                If Index >= 45 And Index <= 49 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                If Index >= 50 And Index <= 54 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                End If
                If Index >= 55 And Index <= 59 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                ' From 60 onward the band also picks the current size. Odd Index copies
                ' wpeca2/hpeca2 into wpeca/hpeca, and even Index copies wpeca1/hpeca1. The copy
                ' comes before the call, so anything the routine reads from wpeca and hpeca sees
                ' that pair. These fields are not declared here, so the pair stays set after
                ' return. Both parities pass True in this band: 61 cuts with pair 2 and 62 with
                ' pair 1.
                If Index >= 60 And Index <= 74 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
                ' Index 75 to 89 calls CortarQtdeUmaH, passing encx as its fifth argument. Odd
                ' Index pairs size 2 with False and even Index pairs size 1 with True, so 77 gives
                ' pair 2 and False.
                If Index >= 75 And Index <= 89 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Index 90 to 99 alternates both the size and the flag for the Unificar-chosen
                ' routine. For example, 93 gives pair 2 with False and 94 gives pair 1 with True.
                If Index >= 90 And Index <= 94 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
                If Index >= 95 And Index <= 99 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If

            Else
                ' A single piece always goes through CortarQtdeUmaH or CortarQtdeUmaHeV over the
                ' same bands, 0 to 99.
                If Index >= 0 And Index <= 4 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 5 And Index <= 9 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, False, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                    End If
                End If
                ' Bands 10 to 39 fix the first flag by band: True for 10-14, 20-24 and 35-39,
                ' False for 15-19 and 25-29. The second argument is True throughout.
                If Index >= 10 And Index <= 14 Then CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                If Index >= 15 And Index <= 19 Then CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                If Index >= 20 And Index <= 24 Then CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                If Index >= 25 And Index <= 29 Then CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                If Index >= 30 And Index <= 34 Then
                    If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 35 And Index <= 39 Then CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                ' Index 40 to 49 always takes pair 2, with no parity test. Band 40-44 passes False
                ' then True, and 45-49 passes encx then True.
                If Index >= 40 And Index <= 44 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                End If
                If Index >= 45 And Index <= 49 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                ' Index 50 to 59 alternates the pair, odd to pair 2 and even to pair 1, but makes
                ' the same call for both parities, so only the current size differs. Band 50-54
                ' passes False then True, and 55-59 passes encx then False.
                If Index >= 50 And Index <= 54 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                    End If
                End If
                If Index >= 55 And Index <= 59 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                End If
                ' Index 60 to 74 likewise changes only the size, passing encx and True for both
                ' parities: 63 uses pair 2 and 64 uses pair 1.
                If Index >= 60 And Index <= 74 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Index 75 to 99 alternates both the size and the last flag. Odd Index takes pair
                ' 2 with False and even Index takes pair 1 with True, so 90 gives pair 1 with True
                ' and 95 gives pair 2 with False.
                If Index >= 75 And Index <= 89 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 90 And Index <= 94 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' This is the last band, so an Index of 100 or more reaches no call in this
                ' single-piece branch.
                If Index >= 95 And Index <= 99 Then
                    If Index Mod 2 <> 0 Then
                        wpeca = wpeca2
                        hpeca = hpeca2
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        wpeca = wpeca1
                        hpeca = hpeca1
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

            End If

        End If

    End Sub

End Class
