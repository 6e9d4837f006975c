' Picks and runs one vertical cutting routine for the current piece on a whole sheet, reading all
' of its inputs from shared fields of VetorCortes rather than from parameters. The piece at
' ListaPecas(vlcur) first decides between the branch for repeated pieces and the branch for a
' single piece. Index then selects a block of values, usually five wide, and within a block the
' Unificar flag, the cutting phase (Fase, FasesCorte) and Maqhoriz choose between
' CortarMultiplosEmV, CortarEmLinhaV and CortarQtdeUmaV. In the higher Index ranges the parity of
' Index also decides which stored pair, wpeca1/hpeca1 or wpeca2/hpeca2, is copied into wpeca and
' hpeca before the call. The blocks in each branch cover disjoint ranges, so at most one cutting
' routine runs per call, and an Index outside 0 to 99 runs none.
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CorLib

Partial Public Class VetorCortes


    ''' <summary>
    ''' Takes no arguments and returns nothing; p, mmm, indicepedaco, qp, encx, vlcur and Index are
    ''' all class fields, so they must be set before this is called.
    ''' </summary>
    Public Sub Algoritmo_PlacaInteira_Vertical()
        ' The repeated-piece branch runs when the quantity exceeds 1 or PecasIguais reports a
        ' match; otherwise the single-piece branch runs. VB Or does not short-circuit, so
        ' PecasIguais is evaluated even when Quantidade is already above 1.
        If ListaPecas(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas(vlcur)) Then

            ' In this branch Unificar = 1 selects CortarMultiplosEmV and any other value selects
            ' CortarEmLinhaV with encx. The final True or False argument is fixed for each Index
            ' block.
            If Index >= 0 And Index <= 4 Then
                ' The phase test holds when no phases are configured, or when the current phase is
                ' not the last one, and only when Maqhoriz = 0. Example: with FasesCorte = 3 and
                ' Maqhoriz = 0 it is true for Fase 0 and 1 and false for Fase 2; with Maqhoriz = 1
                ' it is always false.
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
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
            ' Index 5 to 9 skips the phase test and lets Unificar alone choose the cutter, passing
            ' True.
            If Index >= 5 And Index <= 9 Then
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If


            ' Index 10 to 14 ignores both Unificar and the phase and always cuts in line with
            ' True.
            If Index >= 10 And Index <= 14 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)

            If Index >= 15 And Index <= 19 Then
                ' Here the phase test decides whether Unificar matters. Before the last phase,
                ' with Maqhoriz = 0, the line cutter runs regardless of Unificar; otherwise
                ' Unificar chooses.
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                Else
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If
            End If


            If Index >= 20 And Index <= 24 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
            ' Blocks 25-29, 35-39 and 50-54 make the same Unificar choice as 5-9 but pass False as
            ' the last argument.
            If Index >= 25 And Index <= 29 Then
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                End If

            End If

            If Index >= 30 And Index <= 34 Then
                ' This block is the reverse of 15-19: Unificar is consulted only when the phase
                ' test holds, and in the last phase or with Maqhoriz set the line cutter always
                ' runs.
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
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

            ' These are fixed calls with no Unificar choice: 40-44 and 55-59 pass False, while
            ' 45-49 passes True.
            If Index >= 40 And Index <= 44 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)

            If Index >= 45 And Index <= 49 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)

            If Index >= 50 And Index <= 54 Then
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                End If

            End If

            If Index >= 55 And Index <= 59 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)

            ' From Index 60 up, the blocks alternate between two piece sizes. Odd Index copies
            ' wpeca2/hpeca2 into wpeca/hpeca, even Index copies wpeca1/hpeca1, and the copy is
            ' made before the call. Example: Index 63 uses pair 2 and Index 64 uses pair 1. Blocks
            ' 0 to 59 of this branch leave wpeca and hpeca as they were.
            If Index >= 60 And Index <= 74 Then

                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                Else

                    wpeca = wpeca1
                    hpeca = hpeca1

                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

            End If


            ' For 75-89 this branch calls CortarQtdeUmaV with encx whatever Unificar holds. Odd
            ' Index passes False as the last argument and even Index passes True.
            If Index >= 75 And Index <= 89 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2

                    If Unificar = 1 Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                    End If

                Else

                    wpeca = wpeca1
                    hpeca = hpeca1

                    If Unificar = 1 Then
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

            End If

            ' In 90-99 parity also sets the last argument: odd Index uses pair 2 with False, and
            ' even Index uses pair 1 with True. For example, Index 91 calls with False and Index
            ' 92 calls with True.
            If Index >= 90 And Index <= 94 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If

                Else

                    wpeca = wpeca1
                    hpeca = hpeca1

                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

            End If


            If Index >= 95 And Index <= 99 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2

                    hpeca = hpeca2

                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If

                Else
                    wpeca = wpeca1
                    hpeca = hpeca1

                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If

                End If

            End If


        Else


            ' In the single-piece branch every call goes to CortarQtdeUmaV. Each call made with
            ' Index below 75 passes True as the sixth argument. The fifth argument is a literal
            ' True, a literal False or encx, depending on the block.
            If Index >= 0 And Index <= 4 Then
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                Else
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
                End If
            End If
            If Index >= 5 And Index <= 9 Then
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                Else
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                End If
            End If


            ' Index 0 to 29 alternates by block of five: 0-4, 10-14 and 20-24 pass True as the
            ' fifth argument, while 5-9, 15-19 and 25-29 pass False.
            If Index >= 10 And Index <= 14 Then CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
            If Index >= 15 And Index <= 19 Then CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)

            If Index >= 20 And Index <= 24 Then CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)

            If Index >= 25 And Index <= 29 Then CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)

            ' From Index 30 to 59 this branch always copies pair 2 into wpeca and hpeca before
            ' cutting, whatever the parity of Index.
            If Index >= 30 And Index <= 34 Then
                wpeca = wpeca2
                hpeca = hpeca2
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < (FasesCorte - 1))) And Maqhoriz = 0 Then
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

            If Index >= 40 And Index <= 44 Then
                wpeca = wpeca2
                hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
            End If

            ' Blocks 45-49 and 55-59 pass the field encx as the fifth argument instead of a
            ' literal.
            If Index >= 45 And Index <= 49 Then
                wpeca = wpeca2
                hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 50 And Index <= 54 Then
                wpeca = wpeca2
                hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
            End If

            If Index >= 55 And Index <= 59 Then
                wpeca = wpeca2
                hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 60 And Index <= 59 Then
                wpeca = wpeca2
                hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
            End If


            If Index >= 50 And Index <= 54 And Index < 50 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                Else

                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
                End If
            End If

            If Index >= 55 And Index <= 59 And Index < 55 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                End If

            End If

            ' For 60-74 parity changes only the dimension pair; both arms pass encx and True.
            If Index >= 60 And Index <= 74 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                Else
                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If

            End If

            ' From 75 to 99 odd Index uses pair 2 with False as the last argument, and even Index
            ' uses pair 1 with True. Example: Index 80 uses wpeca1 with True, and Index 81 uses
            ' wpeca2 with False.
            If Index >= 75 And Index <= 89 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else

                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            ' Index 90 to 94 follows the same parity rule as 75-89.
            If Index >= 90 And Index <= 94 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else

                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            ' Index 95 to 99 also follows that rule, which completes the 0 to 99 range handled by
            ' this branch.
            If Index >= 95 And Index <= 99 Then
                If (Index Mod 2 <> 0) Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else

                    wpeca = wpeca1
                    hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

        End If


    End Sub

End Class
