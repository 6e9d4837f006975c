' Picks which cutting routine lays out pieces on a whole plate, using class state rather than
' arguments. CortesHorizontais and CortesVerticais store the first-cut direction in PrimeiroCorte.
' When FasesCorte is 2 they hand off to Algoritmo_2Fases; otherwise they dispatch on TipoTira to
' the strip routines or to a whole-plate selector. The whole-plate selectors first split on
' whether the entry ListaPecas(vlcur) has quantity above one or PecasIguais reports true. They
' then branch on Index ranges, and in the two-piece ranges on Index parity, which decides whether
' wpeca/hpeca are loaded from the first or the second piece. Every selector passes the shared
' members p, mmm, indicepedaco, qp and encx on to the Cortar routines.
Partial Public Class VetorCortes

    ''' <summary>
    ''' Entry for a horizontal first cut. It sets PrimeiroCorte to 1, then either gives the whole
    ''' job to Algoritmo_2Fases when FasesCorte is 2 or picks a selector by TipoTira. A TipoTira
    ''' outside -2 to 2 matches no Case, so the call returns having only set PrimeiroCorte.
    ''' </summary>
    Private Sub CortesHorizontais(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean)
        ' Set before the two-phase test so that path also runs with PrimeiroCorte already at 1;
        ' CortesVerticais writes 2 here instead.
        PrimeiroCorte = 1
        If FasesCorte = 2 Then
            'Algoritmo para corte de 2 Fases quando o Tipo de Chapa é Placa Inteira
            Algoritmo_2Fases
            ' Leaving here skips the TipoTira dispatch below, so with two phases only one selector
            ' runs per call.
            Exit Sub
        End If

        'Escolhe-se o Tipo de Tira
        Select Case TipoTira
            ' Values -2, -1 and 0 share the direction-specific whole-plate selector; strip types 1
            ' and 2 go to the same routines as in CortesVerticais.
            Case -2, -1, 0 'Pedaco Quadrado ou sem tira ou Retangular (Escolhe-se o módulo)
                Algoritmo_PlacaInteira_Horizontal()
            Case 1 'Tira horizontal
                Algoritmo_TiraHorizontal()
            Case 2 'Tira vertical
                Algoritmo_TiraVertical()
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of CortesHorizontais for a vertical first cut. It has the same two-phase exit and the
    ''' same strip routines, and differs only in PrimeiroCorte = 2 and in sending TipoTira -2 to 0
    ''' to the vertical whole-plate selector.
    ''' </summary>
    Private Sub CortesVerticais(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean)
        PrimeiroCorte = 2
        If FasesCorte = 2 Then
            'Algoritmo para corte de 2 Fases quando o Tipo de Chapa é Placa Inteira
            Algoritmo_2Fases()
            Exit Sub
        End If

        'Escolhe-se o Tipo de Tira
        Select Case TipoTira
            Case -2, -1, 0 'Pedaco Quadrado ou sem tira ou Retangular (Escolhe-se o módulo)
                Algoritmo_PlacaInteira_Vertical()
            Case 1 'Tira horizontal
                Algoritmo_TiraHorizontal()
            Case 2 'Tira vertical
                Algoritmo_TiraVertical()
        End Select
    End Sub

    ''' <summary>
    ''' Chooses a routine for two-phase cutting from TipoCorte (0, 1 or 2) and TipoTira. In all
    ''' three TipoCorte cases, TipoTira 1 leads to CortarEmLinhaV and TipoTira 2 to CortarEmLinhaH;
    ''' only TipoTira -2 to 0 differ by TipoCorte. Every call here passes True as the last argument,
    ''' and a TipoCorte or TipoTira outside the listed values runs nothing.
    ''' </summary>
    Public Sub Algoritmo_2Fases()
        Select Case TipoCorte
            Case 0 'Pecas Não Lado a Lado
                Select Case TipoTira
                    Case -2, -1, 0 'Pedaco Quadrado ou sem tira ou Retangular (Escolhe-se o módulo)
                        ' The three tests run in order and each exits on a match, so a piece
                        ' filling the plate in both directions gets CortarEmLinhaHeV even though
                        ' the next two tests would also hold. Example: wpedaco = wChapa with
                        ' hpedaco < hChapa skips this line and takes CortarEmLinhaV below.
                        If wpedaco = wChapa And hpedaco = hChapa Then CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True) : Exit Sub
                        ' TipoTira -1 forces the V routine even when the width differs from
                        ' wChapa. Because this test comes before the H test, a piece with TipoTira
                        ' -2 whose width equals wChapa still goes to CortarEmLinhaV.
                        If wpedaco = wChapa Or TipoTira = -1 Then CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True) : Exit Sub
                        If hpedaco = hChapa Or TipoTira = -2 Then CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True) : Exit Sub

                        ' Reached only when neither dimension equals the plate's and TipoTira is
                        ' 0, so the combined H and V routine handles the general rectangle.
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Case 1 'Tira horizontal
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    Case 2 'Tira vertical
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End Select
            Case 1 'Pecas Lado a Lado Horizontalmente
                Select Case TipoTira
                    Case -2, -1, 0 'Pedaco Quadrado ou sem tira ou Retangular (Escolhe-se o módulo)
                        ' For pieces side by side horizontally, quantity above one is cut in a
                        ' line and any other quantity uses the single-piece routine. PecasIguais
                        ' is not consulted here, unlike in the whole-plate selectors.
                        If ListaPecas(vlcur).Quantidade > 1 Then
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        Else
                            CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Case 1 'Tira horizontal
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    Case 2 'Tira vertical
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End Select
            Case 2 'Pecas Lado a Lado Verticalmente
                Select Case TipoTira
                    Case -2, -1, 0 'Pedaco Quadrado ou sem tira ou Retangular (Escolhe-se o módulo)
                        ' Same rule as the horizontal case, using the V routines: quantity above
                        ' one gives CortarEmLinhaV, otherwise CortarQtdeUmaV.
                        If ListaPecas(vlcur).Quantidade > 1 Then
                            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                        Else
                            CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Case 1 'Tira horizontal
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    Case 2 'Tira vertical
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' General whole-plate selector that mixes H, V and HeV routines. Inside each half of the outer
    ''' test, separate If blocks test disjoint Index ranges, so at most one block runs and an Index
    ''' below 0 or above 99 runs none. Where a range tests Unificar, the value 1 chooses a
    ''' CortarMultiplos routine over CortarEmLinha.
    ''' </summary>
    Public Sub Algoritmo_PlacaInteira()
        ' Either condition sends the entry to the multi-piece half. VB's Or does not
        ' short-circuit, so PecasIguais is evaluated even when Quantidade is already above one.
        If ListaPecas(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas(vlcur)) = True Then
            ' Ranges 0 to 59 are blocks of five. In 0 to 29 the last argument alternates by block:
            ' True for the blocks commented 'Mesma' (0-4, 10-14, 20-24) and False for the 'Contra'
            ' blocks (5-9, 15-19, 25-29).
            If Index >= 0 And Index <= 4 Then 'Mesma Peça Inteira Pombo/Macho
                If Unificar = 1 Then
                    CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 5 And Index <= 9 Then 'Peça Pombo/Macho Contra Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            If Index >= 10 And Index <= 14 Then  'Mesma Peca Inteira Sombro/Espelho
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 15 And Index <= 19 Then  'Peça Sombro/Espelho Contra Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            If Index >= 20 And Index <= 24 Then  'Mesma Peça Inteira Gemea/Macho
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True) 'Ok
                End If
            End If

            If Index >= 25 And Index <= 29 Then  'Peça Gemea/Macho Contra Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            ' Ranges 30 to 49 don't test Unificar, so they use CortarEmLinha routines whatever its
            ' value.
            If Index >= 30 And Index <= 34 Then  'Mesma Peça Inteira Macho x Pombo
                CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 35 And Index <= 39 Then  'Peça Macho/Pombo Contra Pombo/Macho Inteira
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True) 'Ok
            End If

            If Index >= 40 And Index <= 44 Then  'Mesma Peça Inteira Macho x Pombo
                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True) 'Ok
            End If

            If Index >= 45 And Index <= 49 Then  'Peça Mac/Pombo Contra Pombo/Macho Inteira
                CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True) 'Ok
            End If

            ' Ranges 0 to 59 in this half leave wpeca and hpeca untouched, so the routines run
            ' with whatever dimensions were stored before this call.
            If Index >= 50 And Index <= 54 Then  'Peça Sombro/Espelho Contra Pombo/Macho Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 55 And Index <= 59 Then  'Peça Gemea/Macho Contra Pombo/Macho Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            ' Fifteen-wide range for two different pieces: Index parity chooses which piece's
            ' dimensions are copied into wpeca and hpeca before the cut call. Example: Index 61 is
            ' odd and loads wpeca2/hpeca2, while Index 62 is even and loads wpeca1/hpeca1. Both
            ' branches then make the same call with True.
            If Index >= 60 And Index <= 74 Then  'Duas Pecas Diferentes Maior/Menor Pombo Ou Macho
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            ' Here parity also sets the last argument of CortarQtdeUmaHeV: odd Index (second
            ' piece) passes False and even Index (first piece) passes True. Example: Index 75
            ' loads wpeca2 and passes False.
            If Index >= 75 And Index <= 89 Then 'Duas Peças Diferentes Maior E Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            ' For 90 to 99 the parity rule again sets the last argument: the second piece (odd
            ' Index) gets False and the first (even Index) gets True, in both the Multiplos and
            ' EmLinha calls.
            If Index >= 90 And Index <= 94 Then  'Duas Peças Diferentes Sombro/Espelho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            If Index >= 95 And Index <= 99 Then  'Duas Peças Diferentes Gemea/Macho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

        Else 'se tem somente uma peça com quantidade 1-----------------------------------------------------
            ' In this half, ranges 0 to 44 and 50 to 54 call CortarQtdeUma routines with a literal
            ' fifth argument and True as the last; every other range forwards encx.
            If Index >= 0 And Index <= 4 Then 'Mesma Peça Inteira Pombo/Macho
                CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 5 And Index <= 9 Then 'Peça Pombo/Macho Contra Inteira
                CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, False, True)
            End If

            If Index >= 10 And Index <= 14 Then  'Mesma Peca Inteira Sombro/Espelho
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 15 And Index <= 19 Then  'Peça Sombro/Espelho Contra Inteira
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
            End If

            ' Unlike the multi-piece half, ranges 20 to 39 here load the second piece's dimensions
            ' before cutting, with no parity test.
            If Index >= 20 And Index <= 24 Then  'Mesma Peça Inteira Gemea/Macho
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 25 And Index <= 29 Then  'Peça Gemea/Macho Contra Inteira
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, False, True)
            End If

            If Index >= 30 And Index <= 34 Then  'Mesma Peça Inteira Macho x Pombo
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 35 And Index <= 39 Then  'Peça Macho/Pombo Contra Pombo/Macho Inteira
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
            End If

            If Index >= 40 And Index <= 44 Then  'Mesma Peça Inteira Macho x Pombo
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 45 And Index <= 49 Then  'Peça Mac/Pombo Contra Pombo/Macho Inteira
                CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 50 And Index <= 54 Then  'Peça Sombro/Espelho Contra Pombo/Macho Inteira
                ' Parity here only changes which dimensions are loaded, and the call is
                ' CortarQtdeUmaH with False, True either way. Example: Index 51 cuts with
                ' wpeca2/hpeca2 and Index 52 with wpeca1/hpeca1.
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                End If
            End If

            If Index >= 55 And Index <= 59 Then  'Peça Gemea/Macho Contra Pombo/Macho Inteira
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            If Index >= 60 And Index <= 74 Then  'Duas Pecas Diferentes Maior Menor Pombo OU Macho
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 75 And Index <= 89 Then 'Duas Peças Diferentes Maior E Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            ' In this half, 90-94 cuts with V routines and 95-99 with H routines, the reverse of
            ' the multi-piece half.
            If Index >= 90 And Index <= 94 Then  'Duas Peças Diferentes Sombro/Espelho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 95 And Index <= 99 Then  'Duas Peças Diferentes Gemea/Macho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whole-plate selector for a horizontal first cut, with the same outer split and Index ranges
    ''' as Algoritmo_PlacaInteira. In the multi-piece half it calls only H routines, except the odd
    ''' branch of 90-94, which uses V routines. The single-piece half uses CortarQtdeUmaH for Index
    ''' 0-44 and 50-54, and CortarQtdeUmaV for 45-49 and 55 onward.
    ''' </summary>
    Public Sub Algoritmo_PlacaInteira_Horizontal()
        If ListaPecas(vlcur).Quantidade > 1 Or PecasIguais(ListaPecas(vlcur)) = True Then
            If Index >= 0 And Index <= 4 Then 'Mesma Peça Inteira Pombo/Macho
                ' The phase test holds when FasesCorte is 0, or when Fase is below FasesCorte - 1,
                ' and in either case only if Maqhoriz is 0. Example: FasesCorte = 3 gives true for
                ' Fase 0 and 1 and false for Fase 2, and any nonzero Maqhoriz makes it false.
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

            If Index >= 5 And Index <= 9 Then 'Peça Pombo/Macho Contra Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 10 And Index <= 14 Then  'Mesma Peca Inteira Sombro/Espelho
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 15 And Index <= 19 Then  'Peça Sombro/Espelho Contra Inteira
                ' When the phase test holds, this range always uses CortarEmLinhaH.
                ' CortarMultiplosEmH is reached only when the test fails and Unificar is 1.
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

            If Index >= 20 And Index <= 24 Then  'Mesma Peça Inteira Gemea/Macho
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 25 And Index <= 29 Then  'Peça Gemea/Macho Contra Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            If Index >= 30 And Index <= 34 Then  'Mesma Peça Inteira Macho x Pombo
                ' The reverse of range 15-19: the Unificar choice applies only while the phase
                ' test holds, and a failing test cuts with CortarEmLinhaH.
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 35 And Index <= 39 Then  'Peça Macho/Pombo Contra Pombo/Macho Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            ' Neither 40-44 nor 45-49 tests Unificar; 40-44 passes False as the last argument and
            ' 45-49 passes True.
            If Index >= 40 And Index <= 44 Then  'Mesma Peça Inteira Macho x Pombo
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
            End If

            If Index >= 45 And Index <= 49 Then  'Peça Mac/Pombo Contra Pombo/Macho Inteira
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 50 And Index <= 54 Then  'Peça Sombro/Espelho Contra Pombo/Macho Inteira
                If Unificar = 1 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                Else
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            If Index >= 55 And Index <= 59 Then  'Peça Gemea/Macho Contra Pombo/Macho Inteira
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False) 'Ok
            End If

            ' Odd Index loads the second piece and even Index the first, then both cut with H
            ' routines and True, so here parity affects only the stored dimensions.
            If Index >= 60 And Index <= 74 Then  'Duas Pecas Diferentes Maior/Menor Pombo Ou Macho
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            ' This multi-piece range still uses CortarQtdeUmaH, with encx as the fifth argument
            ' and parity setting the last: False for odd, True for even. Example: Index 80 loads
            ' wpeca1/hpeca1 and passes True.
            If Index >= 75 And Index <= 89 Then 'Duas Peças Diferentes Maior E Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            ' Only an odd Index in this range switches to the V routines with False, while an even
            ' Index stays with H and True. Example: Index 93 gives CortarEmLinhaV, or
            ' CortarMultiplosEmV when Unificar is 1, on wpeca2/hpeca2.
            If Index >= 90 And Index <= 94 Then  'Duas Peças Diferentes Sombro/Espelho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmV(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If

            If Index >= 95 And Index <= 99 Then  'Duas Peças Diferentes Gemea/Macho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, False)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                    End If
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
            End If
        Else 'se tem somente uma peça com quantidade 1-----------------------------------------------------
            If Index >= 0 And Index <= 4 Then 'Mesma Peça Inteira Pombo/Macho
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                Else
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
            End If

            If Index >= 5 And Index <= 9 Then 'Peça Pombo/Macho Contra Inteira
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                Else
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                End If
            End If

            If Index >= 10 And Index <= 14 Then  'Mesma Peca Inteira Sombro/Espelho
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 15 And Index <= 19 Then  'Peça Sombro/Espelho Contra Inteira
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
            End If

            If Index >= 20 And Index <= 24 Then  'Mesma Peça Inteira Gemea/Macho
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 25 And Index <= 29 Then  'Peça Gemea/Macho Contra Inteira
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
            End If

            ' Ranges 30 to 44 load the second piece's dimensions before the single-piece H cut;
            ' 30-39 pass True and 40-44 pass False as the fifth argument.
            If Index >= 30 And Index <= 34 Then  'Mesma Peça Inteira Macho x Pombo
                wpeca = wpeca2 : hpeca = hpeca2
                If (FasesCorte = 0 Or (FasesCorte > 0 And Fase < FasesCorte - 1)) And Maqhoriz = 0 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                Else
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
            End If

            If Index >= 35 And Index <= 39 Then  'Peça Macho/Pombo Contra Pombo/Macho Inteira
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
            End If

            If Index >= 40 And Index <= 44 Then  'Mesma Peça Inteira Macho x Pombo
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
            End If

            ' From here on, except for 50-54, the single-piece half uses CortarQtdeUmaV with encx
            ' as the fifth argument.
            If Index >= 45 And Index <= 49 Then  'Peça Mac/Pombo Contra Pombo/Macho Inteira
                wpeca = wpeca2 : hpeca = hpeca2
                CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
            End If

            If Index >= 50 And Index <= 54 Then  'Peça Sombro/Espelho Contra Pombo/Macho Inteira
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                End If
            End If

            If Index >= 55 And Index <= 59 Then  'Peça Gemea/Macho Contra Pombo/Macho Inteira
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            ' Parity only picks the dimensions, and both branches pass True. Example: Index 73
            ' loads wpeca2/hpeca2 and Index 74 loads wpeca1/hpeca1.
            If Index >= 60 And Index <= 74 Then  'Duas Pecas Diferentes Maior Menor Pombo OU Macho
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            ' This range passes False for both parities, unlike the multi-piece half, where an
            ' even Index passes True.
            If Index >= 75 And Index <= 89 Then 'Duas Peças Diferentes Maior E Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                End If
            End If

            ' For 90 to 99 the even Index (first piece) passes True and the odd Index (second
            ' piece) passes False, matching the parity rule of the multi-piece half.
            If Index >= 90 And Index <= 94 Then  'Duas Peças Diferentes Sombro/Espelho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If

            If Index >= 95 And Index <= 99 Then  'Duas Peças Diferentes Gemea/Macho Maior Ou Menor
                If Index Mod 2 <> 0 Then
                    wpeca = wpeca2 : hpeca = hpeca2
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, False)
                Else
                    wpeca = wpeca1 : hpeca = hpeca1
                    CortarQtdeUmaV(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If
        End If
    End Sub
End Class
