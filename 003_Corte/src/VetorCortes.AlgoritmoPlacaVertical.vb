' Picks one cutting routine for the current piece, ListaPecas(vlcur), and calls it with the shared
' arguments p, mmm, indicepedaco and qp, often followed by encx. The choice comes from a fixed
' tree read entirely from instance state. The tree tests whether Maqhoriz is zero, then whether
' the piece repeats, then which band Index falls in, and finally the stage test on FasesCorte and
' Fase and the Unificar flag. Nothing is returned; any result comes from the called routine and
' the fields it changes. In some Index bands the Sub first copies wpeca1/hpeca1 or wpeca2/hpeca2
' into wpeca and hpeca, so those pairs must be set before the call.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class VetorCortes

        ''' <summary>
        ''' At most one cutting routine runs per call. With Maqhoriz = 0 every Index reaches exactly
        ''' one call. With any other Maqhoriz, Index must lie in 0 to 99, or nothing is cut.
        ''' </summary>
        Public Sub Algoritmo_PlacaVertical()
            ' Only a Maqhoriz of exactly zero takes this tree. Any other value, negatives
            ' included, takes the Else tree, which walks Index in fixed bands from 0 to 99.
            If Maqhoriz = 0 Then
                ' A piece counts as repeated when Quantidade exceeds 1 or PecasIguais reports a
                ' match. Or does not short-circuit in VB, so PecasIguais runs even when Quantidade
                ' alone decides. Repeated pieces go to the row or multiple cutters, single pieces
                ' to the CortarQtdeUma routines.
                If ListaPecas(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas(vlcur)) Then
                    ' Index below 20, negatives included, is the only band here that consults the
                    ' stage count.
                    If Index < 20 Then
                        ' And binds tighter than Or, so this reads FasesCorte = 0 Or (FasesCorte >
                        ' 0 And Fase < FasesCorte - 1). It holds when stages are unlimited (zero)
                        ' or before the last stage. With FasesCorte = 3 it is true for Fase 0 and
                        ' 1 and false for Fase 2. The same test recurs below. The last phase
                        ' cuts V only, as the single-piece path does.
                        If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                            ' Unificar equal to 1 selects the CortarMultiplos routine. Any other
                            ' value, zero included, selects CortarEmLinha, which also receives
                            ' encx.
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
                    Else
                        ' For Index 20 to 39 the 80-to-89 test and the ElseIf below both fail, so
                        ' this is the only call. Example: Index 25 with Unificar 0 calls
                        ' CortarEmLinhaV(..., encx, False) once.
                        If Index >= 20 And Index < 40 Then
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                            End If
                        End If
                        ' Index 80 to 89 splits by parity, odd passing True and even False as the
                        ' last argument. Any other Index of 40 or more, including 100 and above,
                        ' reaches the ElseIf below.
                        If Index >= 80 And Index < 90 Then
                            ' Example: Index 83 is odd and passes True, while Index 84 passes
                            ' False. Both use CortarQtdeUmaHeV whatever Unificar and the stage
                            ' count hold.
                            If Index Mod 2 <> 0 Then
                                CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, True)
                            Else
                                CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, False)
                            End If
                        ElseIf Index >= 40 Then
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        End If
                    End If
                Else
                    ' Single pieces follow the same Index bands as repeated ones but call the
                    ' CortarQtdeUma routines. These take two Booleans after qp instead of encx.
                    If Index < 20 Then
                        If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                            CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                        End If
                    Else
                        If Index >= 20 And Index < 40 Then
                            ' Index 20 to 39 passes False before True. Every other Index of 20 or
                            ' more passes True, True.
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                        End If
                    End If
                End If
            Else
                ' Same repeated-piece test as above. Here Index is split into disjoint bands
                ' covering 0 to 99, so exactly one block runs inside that range and none runs for
                ' a negative Index or one of 100 and above.
                If ListaPecas(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas(vlcur)) Then
                    ' Index 0 to 4 calls CortarMultiplosEmV when Unificar is 1 and CortarEmLinhaV
                    ' otherwise, with True as the last argument either way.
                    If Index >= 0 And Index <= 4 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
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
                    ' Bands 5 to 9, 25 to 29, 35 to 39 and 50 to 54 share this shape: Unificar
                    ' picks the cutter, and the last argument is False.
                    If Index >= 5 And Index <= 9 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    ' Bands 10 to 14, 20 to 24, 30 to 34 and 45 to 49 call CortarEmLinhaV with
                    ' True even when Unificar is 1. Bands 40 to 44 and 55 to 59 make the same call
                    ' with False.
                    If Index >= 10 And Index <= 14 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                    If Index >= 15 And Index <= 19 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        Else
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        End If
                    End If
                    If Index >= 20 And Index <= 24 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                    If Index >= 25 And Index <= 29 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    If Index >= 30 And Index <= 34 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                    If Index >= 35 And Index <= 39 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    If Index >= 40 And Index <= 44 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If
                    If Index >= 45 And Index <= 49 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                    If Index >= 50 And Index <= 54 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                        Else
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    If Index >= 55 And Index <= 59 Then
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If
                    ' From 60 to 99 the piece size alternates by row. Odd Index copies wpeca2 and
                    ' hpeca2 into wpeca and hpeca, and even Index copies wpeca1 and hpeca1, before
                    ' the call. Example: Index 61 uses the second pair and Index 62 the first. The
                    ' copied values stay in the fields after this Sub returns.
                    If Index >= 60 And Index <= 74 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        End If
                    End If
                    ' Index 75 to 89 always goes through CortarQtdeUmaV, even for repeated pieces,
                    ' with encx as the fifth argument. The last argument is True only on even
                    ' Index: Index 76 passes True and Index 77 passes False.
                    If Index >= 75 And Index <= 89 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                    ' In 90 to 99 parity also flips the last argument, with odd rows passing False
                    ' and even rows True, while Unificar still picks the cutter. Example: Index 91
                    ' with Unificar 1 loads the second pair, then calls CortarMultiplosEmV(...,
                    ' False).
                    If Index >= 90 And Index <= 94 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                            End If
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        End If
                    End If
                    If Index >= 95 And Index <= 99 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                            End If
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            If Unificar = 1 Then
                                CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                            Else
                                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                            End If
                        End If
                    End If
                Else
                    ' Single pieces here use the same disjoint bands, so an Index outside 0 to 99
                    ' calls nothing.
                    If Index >= 0 And Index <= 4 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
                            CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                        End If
                    End If
                    If Index >= 5 And Index <= 9 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
                            CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, False, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                        End If
                    End If
                    ' Up to 39 the fifth argument is a literal, and the last is True throughout.
                    ' The fifth is True in bands 10 to 14, 20 to 24 and 35 to 39, and False in 15
                    ' to 19 and 25 to 29.
                    If Index >= 10 And Index <= 14 Then

                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                    If Index >= 15 And Index <= 19 Then

                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                    End If
                    If Index >= 20 And Index <= 24 Then

                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                    If Index >= 25 And Index <= 29 Then

                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                    End If
                    If Index >= 30 And Index <= 34 Then
                        If (FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1) And Maqhoriz = 0 Then
                            CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                        End If
                    End If
                    If Index >= 35 And Index <= 39 Then

                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                    End If
                    ' Bands 40 to 49 load the second pair for every Index, with no parity test.
                    ' Band 40 to 44 passes False then True, and 45 to 49 passes encx then True.
                    If Index >= 40 And Index <= 44 Then
                        Me.wpeca = wpeca2
                        Me.hpeca = hpeca2
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                    End If
                    If Index >= 45 And Index <= 49 Then
                        Me.wpeca = wpeca2
                        Me.hpeca = hpeca2
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                    ' In 50 to 54 both parities make the same call; only the pair copied into
                    ' wpeca and hpeca differs. Example: Index 53 cuts with wpeca2 and Index 54
                    ' with wpeca1.
                    If Index >= 50 And Index <= 54 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                        End If
                    End If
                    ' From 55 on the fifth argument is encx. The last argument is False for 55 to
                    ' 59 and 75 to 89, and True for 60 to 74. From 90 to 99 it is False on odd
                    ' Index and True on even Index.
                    If Index >= 55 And Index <= 59 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    If Index >= 60 And Index <= 74 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                    If Index >= 75 And Index <= 89 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        End If
                    End If
                    If Index >= 90 And Index <= 94 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                    If Index >= 95 And Index <= 99 Then
                        If Index Mod 2 <> 0 Then
                            'linhas impares
                            Me.wpeca = wpeca2
                            Me.hpeca = hpeca2
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                        Else
                            Me.wpeca = wpeca1
                            Me.hpeca = hpeca1
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
            End If
        End Sub

End Class
