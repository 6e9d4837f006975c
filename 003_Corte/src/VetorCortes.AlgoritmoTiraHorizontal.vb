Partial Public Class VetorCortes

#Region "Corte"

    ''' <summary>
    ''' Picks the cutting method for the current piece's horizontal strip and calls it once. Index
    ''' is read in bands of five (0-4, 5-9, up to 45-49), with 50 and above open-ended. The bands
    ''' are disjoint, so for Index &gt;= 0 exactly one If fires, and a negative Index cuts nothing.
    ''' ListaPecas(vlcur) must be a valid entry, or the quantity test throws.
    ''' </summary>
    Public Sub Algoritmo_TiraHorizontal()

        ' Only machines 0 and 3 ever get the combined horizontal-and-vertical (HeV) methods; every
        ' other machine value gets vertical-only cuts.
        If Globals.Maqatual = 0 Or Globals.Maqatual = 3 Then

            ' A quantity of one, zero or less goes to the single-piece branch below.
            If ListaPecas(vlcur).Quantidade > 1 Then
                ' For many pieces on machines 0 and 3, this band and the band for 50 and above are
                ' the only ones that read both the phase and Unificar; every other band reads one
                ' of them or neither.
                If Index >= 0 And Index <= 4 Then

                    ' VB's And binds tighter than Or, so this reads FasesCorte = 0 Or (FasesCorte
                    ' > 0 And Fase < FasesCorte - 1). With FasesCorte = 3, phases 0 and 1 get the
                    ' horizontal-and-vertical cut and phase 2, the last, gets vertical only.
                    ' FasesCorte = 0 means no phase limit, and a negative FasesCorte always falls
                    ' to the Else. Neither operator short-circuits, so every comparison is
                    ' evaluated.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        ' Unificar = 1 groups identical pieces into a multiple cut; any other
                        ' value cuts them in line, and only the in-line methods take encx.
                        If Unificar = 1 Then
                            ' The grouped methods take no encx. The last argument is True on every
                            ' call in this method, whichever method is chosen.
                            CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                        End If

                    Else
                        ' This Else is reached on the last phase, or when FasesCorte is negative.
                        ' With FasesCorte = 1, Fase 0 fails the test (0 &lt; 0 is false), so a
                        ' one-phase limit always cuts vertical only.
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If

                    End If

                End If

                ' These bands are separate If blocks, not ElseIf, so all eleven band tests run on
                ' each call. Each later test reads Index after an earlier matching cut method has
                ' already returned.
                If Index >= 5 And Index <= 9 Then
                    ' This band never reads Unificar. It always cuts in line, and the phase only
                    ' decides between horizontal-and-vertical and vertical only.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                ' Here the phase picks between two vertical methods. Early phases group the pieces
                ' with CortarMultiplosEmV even when Unificar is not 1, and the last phase cuts
                ' them in line.
                If Index >= 10 And Index <= 14 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                ' Bands 15 to 29 ignore the phase and choose only on Unificar.
                If Index >= 15 And Index <= 19 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                If Index >= 20 And Index <= 24 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

                If Index >= 25 And Index <= 29 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                ' This band has the same shape as band 5-9: always in line,
                ' horizontal-and-vertical until the last phase.
                If Index >= 30 And Index <= 34 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                ' Bands 35 to 49 always cut in line vertically, whatever Unificar and the phase
                ' are.
                If Index >= 35 And Index <= 39 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                If Index >= 40 And Index <= 44 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                If Index >= 45 And Index <= 49 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                ' This band has the same decision tree as band 0-4. For example, Index 2 and Index
                ' 75, with the same Fase, FasesCorte and Unificar, reach the same call.
                If Index >= 50 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If

                End If
            Else
                ' In the single-piece branch Unificar is never read. Up to Index 44 the choice is
                ' only between CortarQtdeUmaHeV and CortarQtdeUmaV, and both take the two booleans
                ' True, True.
                If Index >= 0 And Index <= 4 Then

                    ' With FasesCorte = 0, every Fase takes the horizontal-and-vertical
                    ' single-piece cut. With FasesCorte = 2, only Fase 0 does.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If

                End If

                ' This band repeats band 0-4 for a single piece, so Index 0 to 9 behave alike
                ' here.
                If Index >= 5 And Index <= 9 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If

                ' From Index 10 through 29 a single piece is cut vertically whatever the phase.
                ' wpeca and hpeca are not touched yet, so the cut uses whatever values they
                ' already hold.
                If Index >= 10 And Index <= 14 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 15 And Index <= 19 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 20 And Index <= 24 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 25 And Index <= 29 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 30 And Index <= 34 Then
                    ' This copy must come before the call. Only single-piece cuts with Index 30 or
                    ' above swap in wpeca2 and hpeca2; the many-piece branch leaves wpeca and
                    ' hpeca as they are.
                    wpeca = wpeca2
                    hpeca = hpeca2
                    ' After the swap the phase test still applies. That makes 30-34 the only
                    ' swapped band that can give a single piece a horizontal-and-vertical cut;
                    ' from 35 up it is vertical only.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If

                ' The swap is repeated inside each band from 30 up rather than done once. An Index
                ' below 30 therefore never changes wpeca or hpeca.
                If Index >= 35 And Index <= 39 Then
                    wpeca = wpeca2
                    hpeca = hpeca2

                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 40 And Index <= 44 Then
                    wpeca = wpeca2
                    hpeca = hpeca2

                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                ' Even for a single piece, Index 45 and above use the in-line cut with encx rather
                ' than CortarQtdeUmaV.
                If Index >= 45 And Index <= 49 Then
                    ' This band has no phase test, and it copies wpeca2 and hpeca2 before calling,
                    ' as bands 30-44 do.
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                ' This band is identical to band 45-49. Both pass encx even though the piece
                ' quantity is one or less.
                If Index >= 50 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

            End If
        Else
            ' On these machines both arms of every phase test call the same method, so only
            ' Unificar and the Index band decide the cut.
            If ListaPecas(vlcur).Quantidade > 1 Then
                ' On these machines, many pieces with Index 0-29 or 50 and above are cut by
                ' Unificar alone: grouped vertically when it is 1, in line vertically otherwise.
                ' Index 30-49 always gives CortarEmLinhaV.
                If Index >= 0 And Index <= 4 Then

                    ' This test still evaluates FasesCorte and Fase, but both arms make the same
                    ' choice, so its result changes nothing.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If

                End If

                ' Band 5-9 here matches band 0-4 call for call. On machines 0 and 3, by contrast,
                ' band 5-9 ignores Unificar.
                If Index >= 5 And Index <= 9 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If

                ' Bands 10 through 29 on these machines have the same Unificar choice as the
                ' phase-tested bands around them, so Index 10 and Index 3 behave alike.
                If Index >= 10 And Index <= 14 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

                If Index >= 15 And Index <= 19 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                If Index >= 20 And Index <= 24 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                If Index >= 25 And Index <= 29 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                ' Both arms call CortarEmLinhaV. This band therefore always cuts in line, as bands
                ' 35-49 do.
                If Index >= 30 And Index <= 34 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                If Index >= 35 And Index <= 39 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                If Index >= 40 And Index <= 44 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                If Index >= 45 And Index <= 49 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                ' This band has the same result as band 0-4 here: only Unificar decides between
                ' CortarMultiplosEmV and CortarEmLinhaV.
                If Index >= 50 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
            Else
                ' For a single piece on these machines, every band up to 44 calls CortarQtdeUmaV.
                ' The only differences are the fifth argument and whether wpeca and hpeca are
                ' swapped first.
                If Index >= 0 And Index <= 4 Then

                    ' Both arms are the same call, so Fase and FasesCorte have no effect on a
                    ' single piece here.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If

                End If

                If Index >= 5 And Index <= 9 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If

                ' Bands 10-14, 20-24 and 25-29 pass True, True. Only band 15-19 between them
                ' differs, by its fifth argument.
                If Index >= 10 And Index <= 14 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 15 And Index <= 19 Then
                    ' This band passes False as the fifth argument where its neighbours pass True;
                    ' band 40-44 below does the same.
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                End If

                If Index >= 20 And Index <= 24 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                If Index >= 25 And Index <= 29 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                ' This copy matches the one in the machine 0 and 3 branch. So on every machine a
                ' single piece with Index 30 or above is cut after wpeca and hpeca take the values
                ' of wpeca2 and hpeca2.
                If Index >= 30 And Index <= 34 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    ' Both arms call CortarQtdeUmaV with True, True. Band 30-34 therefore behaves
                    ' exactly like 35-39 on these machines.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If

                If Index >= 35 And Index <= 39 Then
                    wpeca = wpeca2
                    hpeca = hpeca2

                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If

                ' This is the only band that both swaps in wpeca2 and hpeca2 and passes False as
                ' the fifth argument. On machines 0 and 3 every single-piece call passes True
                ' there.
                If Index >= 40 And Index <= 44 Then
                    wpeca = wpeca2
                    hpeca = hpeca2

                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                End If

                ' As on machines 0 and 3, Index 45 and above switches a single piece to the
                ' in-line vertical cut with encx, after the swap.
                If Index >= 45 And Index <= 49 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

                ' This band is identical to band 45-49, so any single piece with Index 45 or more
                ' gets the same swap and the same call.
                If Index >= 50 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If

            End If
        End If
    End Sub


#End Region

End Class
