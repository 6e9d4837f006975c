' Picks and runs the cutting routine that places the current piece, ListaPecas(vlcur), on the
' current remnant, ListaPedacos(indicepedaco), for the vertical strip algorithm.
' Algoritmo_TiraVertical branches on Maqatual, on whether more than one unit remains, on Index in
' bands of five and on the cutting phase, and then calls a line cutter, a single-unit cutter or a
' multiple-block cutter. The multiple cutters call MaxEncaixeXY_Busca and read its results back
' from QtdW, QtdH, wpecas and hpecas. They copy those values into wpeca, hpeca and the flagMulti
' fields, then split the remnant with DivideXMULTIPLO or DivideYMULTIPLO, or fall back to a
' single-line cut. State passes through class fields rather than return values, so the order of
' search, copy and cut matters.
Imports System.Windows.Forms.MessageBox
Imports System.Data.OleDb
Imports System.Math

Partial Public Class VetorCortes

#Region "Vertical"
    ''' <summary>
    ''' Pure dispatcher. The Index bands do not overlap, so at most one cutter runs per call, and a
    ''' negative Index matches no band and does nothing.
    ''' </summary>
    Public Sub Algoritmo_TiraVertical()
#Region "Busca MaxEncaixe"
        ' Maqatual 0 and 3 are the only values that may reach the combined horizontal-and-vertical
        ' (HeV) cutters. Every other machine takes the Else branch, which uses only horizontal
        ' cutters.
        If Maqatual = 0 Or Maqatual = 3 Then
            ' With more than one unit left, a line or multiple-block cutter is chosen. A single
            ' unit goes to the CortarQtdeUma cutters, except in the highest bands, which still cut
            ' in line.
            If ListaPecas(vlcur).Quantidade > 1 Then
                If Index >= 0 And Index <= 4 Then
                    ' And binds tighter than Or, so this reads FasesCorte = 0 Or (FasesCorte > 0
                    ' And Fase < FasesCorte - 1). It is true when phases are off or the current
                    ' phase is not the last. For FasesCorte = 3, Fase 0 and 1 allow HeV and Fase 2
                    ' drops to horizontal only. Or and And do not short-circuit, so both sides are
                    ' always evaluated.
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        ' Unificar = 1 selects the multiple-block cutters, which try to lay out a
                        ' grid of QtdW by QtdH units. Any other value cuts the units in a single
                        ' line.
                        If Unificar = 1 Then
                            CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
                ' Unlike bands 0 to 4, this band ignores Unificar and always cuts in line; only
                ' the phase decides between HeV and H.
                If Index >= 5 And Index <= 9 Then ' 5,6,7,8,9
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' This band ignores Unificar in the other direction: every non-final phase uses
                ' the multiple horizontal cutter.
                If Index >= 10 And Index <= 14 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Bands 15 to 29 ignore the phase and choose between multiple and line horizontal
                ' cutting by Unificar alone.
                If Index >= 15 And Index <= 19 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 20 And Index <= 24 Then ' 20,21,22,23,24
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 25 And Index <= 29 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Bands 30 to 34 behave like bands 5 to 9: line cutting, with HeV allowed only
                ' before the last phase.
                If Index >= 30 And Index <= 34 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                ' Bands 35 to 49 always use the plain horizontal line cutter, whatever the phase
                ' or Unificar.
                If Index >= 35 And Index <= 39 Then ' 35,36,37,38,39
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)

                End If
                If Index >= 40 And Index <= 44 Then
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                If Index >= 45 And Index <= 49 Then
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                ' Index 50 and above has no upper bound and repeats the logic of bands 0 to 4.
                If Index >= 50 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        If Unificar = 1 Then
                            CortarMultiplosEmHeV(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    Else
                        If Unificar = 1 Then
                            CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                        Else
                            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                        End If
                    End If
                End If
            Else 'Peca unica
                ' Single unit on machines 0 and 3. Bands 0 to 9 and 30 to 34 may use HeV before
                ' the last phase; the other bands cut horizontally.
                If Index >= 0 And Index <= 4 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 5 And Index <= 9 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                ' Bands 10 to 29 always use the horizontal single-unit cutter, regardless of
                ' phase.
                If Index >= 10 And Index <= 14 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 15 And Index <= 19 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 20 And Index <= 24 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 25 And Index <= 29 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 30 And Index <= 34 Then
                    ' From band 30 up, the piece size is replaced by the wpeca2/hpeca2 pair before
                    ' cutting. The cutter therefore works on those dimensions and not on the ones
                    ' left by earlier code.
                    wpeca = wpeca2
                    hpeca = hpeca2
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaHeV(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 35 And Index <= 39 Then ' 35,36,37,38,39
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 40 And Index <= 44 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 45 And Index <= 49 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    ' From band 45 up, a single unit is still cut with the line cutter rather than
                    ' CortarQtdeUmaH.
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                If Index >= 50 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If
        Else
            ' Other machines get the same band layout but only horizontal cutters. Where a phase
            ' test remains, both arms make the same call.
            If ListaPecas(vlcur).Quantidade > 1 Then
                If Index >= 0 And Index <= 4 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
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
                If Index >= 5 And Index <= 9 Then ' 5,6,7,8,9
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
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
                If Index >= 10 And Index <= 14 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 15 And Index <= 19 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 20 And Index <= 24 Then ' 20,21,22,23,24
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 25 And Index <= 29 Then
                    If Unificar = 1 Then
                        CortarMultiplosEmH(p, mmm, indicepedaco, qp, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If

                If Index >= 30 And Index <= 34 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    Else
                        CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                    End If
                End If
                If Index >= 35 And Index <= 39 Then ' 35,36,37,38,39
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)

                End If
                If Index >= 40 And Index <= 44 Then
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, False)
                End If

                If Index >= 45 And Index <= 49 Then
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                If Index >= 50 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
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
            Else 'Peca unica
                ' Single unit on other machines. Bands below 40 use CortarQtdeUmaH, bands 30 and
                ' up load wpeca2/hpeca2 first, and bands 40 and up switch to CortarEmLinhaH.
                If Index >= 0 And Index <= 4 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)

                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 5 And Index <= 9 Then
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)

                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If
                End If
                If Index >= 10 And Index <= 14 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 15 And Index <= 19 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)
                End If
                If Index >= 20 And Index <= 24 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If
                If Index >= 25 And Index <= 29 Then
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                End If


                If Index >= 30 And Index <= 34 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    If FasesCorte = 0 Or FasesCorte > 0 And Fase < FasesCorte - 1 Then
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    Else
                        CortarQtdeUmaH(p, mmm, indicepedaco, qp, True, True)
                    End If

                End If
                If Index >= 35 And Index <= 39 Then ' 35,36,37,38,39
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarQtdeUmaH(p, mmm, indicepedaco, qp, False, True)

                End If
                If Index >= 40 And Index <= 44 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, False, True)
                End If

                If Index >= 45 And Index <= 49 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
                If Index >= 50 Then
                    wpeca = wpeca2
                    hpeca = hpeca2
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, True)
                End If
            End If
        End If
#End Region
    End Sub
    ''' <summary>
    ''' Returns True when ListaPecas holds at least one other entry (different Id) with code ccur,
    ''' quantity above zero, the same Base and Altura as ListaPecas(vlcur), and Rotaciona = 1.
    ''' Otherwise it returns False.
    ''' </summary>
    Private Function PecasIguais(ByVal peca As Lista) As Boolean
        ' The lambda indexes ListaPecas(vlcur) for every element tested, so vlcur must be a valid
        ' index whenever the list is not empty, or the call throws.
        If ListaPecas.FindAll(Function(p As Lista) p.Codigo = ccur And
                              p.Quantidade > 0 And
                              p.Id <> ListaPecas(vlcur).Id And
                              p.Base = ListaPecas(vlcur).Base And
                              p.Altura = ListaPecas(vlcur).Altura And
                              p.Rotaciona = 1).Count > 0 Then

            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs a horizontal and a vertical search for the best grid of units in the remnant and cuts
    ''' with whichever scores lower. PrimeiroCorte records which multiple cutter ran: 1 for H, 2 for
    ''' V.
    ''' </summary>
    Private Sub CortarMultiplosEmHeV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByVal qp As Integer, Optional ByVal rotate As Boolean = False)
        ' flagMsg turns on modal debug message boxes that name each cutter as it runs; they block
        ' until dismissed.
        If flagMsg = True Then
            MsgBox("CortarMultiplosEmHeV")
        End If

        Dim XMaxEncaixeH As Single
        Dim QTDw1 As Single
        Dim QTDh1 As Single
        Dim XMaxEncaixeV As Single
        Dim QTDw2 As Single
        Dim QTDh2 As Single
        ' Both searches write to the same QtdW, QtdH, wpecas and hpecas. Each result is therefore
        ' copied into QTDw/QTDh and wp/hp right after its own search, before the next search
        ' overwrites it.
        XMaxEncaixeH = MaxEncaixeXY_Busca(ListaPecas, vlcur, indicepedaco, QtdW, QtdH, "h", rotate, -1)

        QTDw1 = QtdW
        QTDh1 = QtdH

        wp1 = wpecas
        hp1 = hpecas
        XMaxEncaixeV = MaxEncaixeXY_Busca(ListaPecas, vlcur, indicepedaco, QtdW, QtdH, "v", rotate, -1)
        QTDw2 = QtdW
        QTDh2 = QtdH

        wp2 = wpecas
        hp2 = hpecas
        ' The lower score wins. If the h search scored lower, its saved dimensions and counts are
        ' installed as the current piece size and grid.
        If XMaxEncaixeH < XMaxEncaixeV Then  'orientacao vertical ou horizontal
            wpeca = wp1
            hpeca = hp1

            ' mmm is ByRef, so the caller sees it pointed at the current remnant. The cutters
            ' receive it ByRef as well and may move it further.
            mmm = indicepedaco
            flagMultiW = QTDw1
            flagMultiH = QTDh1
            ' QtdW and QtdH still hold the v search's counts at this point, so the h counts are
            ' put back before cutting.
            QtdW = QTDw1
            QtdH = QTDh1
            ' Index 8, 13, 19 and 26 invert the usual mapping: the h result is cut with the
            ' vertical multiple cutter. Everywhere else the h result goes to the horizontal one.
            If Index = 8 Or Index = 13 Or Index = 19 Or Index = 26 Then
                CortarMultiplosEmV(p, mmm, indicepedaco, qp, rotate)
                PrimeiroCorte = 2
            Else
                CortarMultiplosEmH(p, mmm, indicepedaco, qp, rotate)
                PrimeiroCorte = 1
            End If
        ElseIf XMaxEncaixeH > XMaxEncaixeV Then
            ' Here the v search scored lower, and its counts are already in QtdW/QtdH. The same
            ' Index exceptions swap the cutter direction.
            wpeca = wp2
            hpeca = hp2
            mmm = indicepedaco
            flagMultiW = QTDw2
            flagMultiH = QTDh2
            QtdW = QTDw2
            QtdH = QTDh2
            If Index = 8 Or Index = 13 Or Index = 19 Or Index = 26 Then
                CortarMultiplosEmH(p, mmm, indicepedaco, qp, rotate)
                PrimeiroCorte = 1
            Else
                CortarMultiplosEmV(p, mmm, indicepedaco, qp, rotate)
                PrimeiroCorte = 2
            End If
        Else   ' jogo o em q tem mais peca

            ' On equal scores, the grid is judged by waste. f1 is the strip left beside the block
            ' (remnant width minus QtdW units with saw kerfs) times the block height, and f2 is
            ' the strip left above it times the block width. The values used are those current
            ' here, with counts from the v search. Example: Base 1000, Altura 500, QtdW 3, QtdH 2,
            ' wpeca 300, hpeca 200, saw 5 give f1 = 85 × 410 = 34850 and f2 = 90 × 915 = 82350. f1
            ' < f2, so the h result is used.
            Dim f1 As Single = (ListaPedacos(indicepedaco).Base - (QtdW * (wpeca + saw))) * ((hpeca + saw) * QtdH)
            Dim f2 As Single = (ListaPedacos(indicepedaco).Altura - (QtdH * (hpeca + saw))) * ((wpeca + saw) * QtdW)
            ' A smaller side strip selects the h result and a smaller top strip selects the v
            ' result, with the same Index exceptions as above.
            If f1 < f2 Then
                wpeca = wp1
                hpeca = hp1
                mmm = indicepedaco
                flagMultiW = QTDw1
                flagMultiH = QTDh1
                QtdW = QTDw1
                QtdH = QTDh1
                If Index = 8 Or Index = 13 Or Index = 19 Or Index = 26 Then
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, rotate)
                    PrimeiroCorte = 2
                Else
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, rotate)
                    PrimeiroCorte = 1
                End If
            ElseIf f2 < f1 Then
                wpeca = wp2
                hpeca = hp2
                mmm = indicepedaco
                flagMultiW = QTDw2
                flagMultiH = QTDh2
                QtdW = QTDw2
                QtdH = QTDh2
                If Index = 8 Or Index = 13 Or Index = 19 Or Index = 26 Then
                    CortarMultiplosEmH(p, mmm, indicepedaco, qp, rotate)
                    PrimeiroCorte = 1
                Else
                    CortarMultiplosEmV(p, mmm, indicepedaco, qp, rotate)
                    PrimeiroCorte = 2
                End If
            Else
                ' Both scores and both strips are equal: the grid is dropped, the flags are reset
                ' to one unit and the combined line cutter decides the direction.
                flagMultiW = 1
                flagMultiH = 1
                CortarEmLinhaHeV(p, mmm, indicepedaco, qp, encx, rotate)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cuts a grid of units stacked in rows. When more than one row fits (QtdH &gt; 1), the remnant
    ''' is split with DivideYMULTIPLO; otherwise it falls back to a single horizontal line. In the
    ''' last phase of a multi-phase job, only the line cutter is used.
    ''' </summary>
    Private Sub CortarMultiplosEmH(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByVal qp As Integer, Optional ByVal rotate As Boolean = False)
        If flagMsg = True Then
            MsgBox("CortarMultiplosEmH")
        End If
        ' Parsed as (FasesCorte <> 0 And Fase < FasesCorte - 1) Or FasesCorte = 0, the same
        ' not-last-phase test used in the dispatcher.
        If FasesCorte <> 0 And Fase < FasesCorte - 1 Or FasesCorte = 0 Then
            ' A piece as wide as the remnant needs no grid and goes to the vertical line cutter,
            ' and one as tall as the remnant goes to the horizontal one. Width is tested first, so
            ' a piece matching both sides goes vertical.
            If wpeca = wpedaco Then
                mmm = indicepedaco
                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)
            ElseIf hpeca = hpedaco Then
                mmm = indicepedaco
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)
            Else
                Dim orient As String
                ' For TipoTira 0, the search orientation follows whichever side of the remnant
                ' spans the whole sheet, width first, so a remnant equal to the sheet gives "h".
                ' TipoTira 1 forces "h", and every other case gives "v".
                If TipoTira = 0 And wpedaco = wChapa Then
                    orient = "h"
                ElseIf TipoTira = 0 And hpedaco = hChapa Then
                    orient = "v"
                ElseIf TipoTira = 1 Then
                    orient = "h"
                Else
                    orient = "v"
                End If
                ' The return value is discarded; only the counts and piece size read back from
                ' QtdW, QtdH, wpecas and hpecas are used.
                MaxEncaixeXY_Busca(ListaPecas, vlcur, indicepedaco, QtdW, QtdH, orient, rotate, -1)
                wpeca = wpecas
                hpeca = hpecas
                flagMultiW = QtdW
                flagMultiH = QtdH
                ' A row grid needs at least two rows. With one row or none, the piece is cut as a
                ' plain horizontal line below.
                If QtdH > 1 Then
                    mmm = indicepedaco
                    ' Guards the remnant index before ListaPedacos(mmm) is read. If it is out of
                    ' range, nothing is cut and the flags keep the search counts.
                    If mmm > -1 And mmm < ListaPedacos.Count Then
                        ' When the chosen size differs from wpecaOrig/hpecaOrig, the edge values
                        ' go in the order borda3, borda4, borda2, borda1 instead of borda1 to
                        ' borda4. This moves each edge value to a different side of the divided
                        ' block.
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideYMULTIPLO(p, mmm, ListaPedacos(mmm).Base,
                    ListaPedacos(mmm).Altura,
                    ListaPedacos(mmm).X,
                    ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).plano, id, _
                    descpeca, qp, ListaPedacos(mmm).fase, _
                    borda3, borda4, borda2, borda1, ListaPedacos(mmm).tira, QtdW, QtdH, True)
                        Else
                            DivideYMULTIPLO(p, mmm,
                    ListaPedacos(mmm).Base,
                    ListaPedacos(mmm).Altura,
                    ListaPedacos(mmm).X,
                    ListaPedacos(mmm).Y,
                    wpeca, hpeca,
                    ListaPedacos(mmm).plano, id, _
                    descpeca, qp, ListaPedacos(mmm).fase, _
                    borda1, borda2, borda3, borda4, ListaPedacos(mmm).tira, QtdW, QtdH, True)

                        End If

                    End If
                Else
                    ' Flags go back to one unit so later code does not treat this cut as a grid.
                    flagMultiW = 1
                    flagMultiH = 1
                    mmm = indicepedaco
                    CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)
                End If
            End If
        Else
            ' Last phase of a multi-phase job: no grid, just a horizontal line cut on the current
            ' remnant.
            mmm = indicepedaco
            CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)

        End If
    End Sub
    ''' <summary>
    ''' Column counterpart of CortarMultiplosEmH. The height match is tested before the width, the
    ''' grid needs QtdW &gt; 1, the split uses DivideXMULTIPLO and the fallback is the vertical line
    ''' cutter.
    ''' </summary>
    Private Sub CortarMultiplosEmV(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByVal qp As Integer, Optional ByVal rotate As Boolean = False)
        If flagMsg = True Then
            MsgBox("CortarMultiplosEmV")
        End If
        If FasesCorte <> 0 And Fase < FasesCorte - 1 Or FasesCorte = 0 Then
            ' Height is checked first here, so a piece matching both sides of the remnant goes to
            ' the horizontal line cutter, the opposite of CortarMultiplosEmH.
            If hpeca = hpedaco Then
                mmm = indicepedaco
                CortarEmLinhaH(p, mmm, indicepedaco, qp, encx, rotate)
            ElseIf wpeca = wpedaco Then
                mmm = indicepedaco
                CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)
            Else
                Dim orient As String
                ' Same orientation rule as in CortarMultiplosEmH: the full-sheet side for TipoTira
                ' 0, "h" for TipoTira 1, otherwise "v".
                If TipoTira = 0 And wpedaco = wChapa Then
                    orient = "h"
                ElseIf TipoTira = 0 And hpedaco = hChapa Then
                    orient = "v"
                ElseIf TipoTira = 1 Then
                    orient = "h"
                Else
                    orient = "v"
                End If
                MaxEncaixeXY_Busca(ListaPecas, vlcur, indicepedaco, QtdW, QtdH, orient, rotate, -1)
                wpeca = wpecas
                hpeca = hpecas
                flagMultiW = QtdW
                flagMultiH = QtdH
                If flagMsg = True Then
                    MsgBox("CortarMultiplosEmV wpeca = " & wpeca & " x hpeca = " & hpeca)

                End If
                ' A column grid needs at least two columns; otherwise the piece is cut in a single
                ' vertical line.
                If QtdW > 1 Then
                    mmm = indicepedaco
                    If mmm > -1 And mmm < ListaPedacos.Count Then
                        ' Same edge reordering as in the row version when the chosen size differs
                        ' from the original.
                        If wpeca <> wpecaOrig Or hpeca <> hpecaOrig Then
                            DivideXMULTIPLO(p, mmm, ListaPedacos(mmm).Base, _
                        ListaPedacos(mmm).Altura, _
                        ListaPedacos(mmm).X, _
                        ListaPedacos(mmm).Y, wpeca, hpeca, ListaPedacos(mmm).plano, id, _
                        descpeca, qp, ListaPedacos(mmm).fase, _
                        borda3, borda4, borda2, borda1, ListaPedacos(mmm).tira, QtdW, QtdH, True)
                        Else
                            DivideXMULTIPLO(p, mmm, _
                        ListaPedacos(mmm).Base, _
                            ListaPedacos(mmm).Altura, _
                            ListaPedacos(mmm).X, _
                            ListaPedacos(mmm).Y, _
                            wpeca, hpeca, ListaPedacos(mmm).plano, id, _
                        descpeca, qp, ListaPedacos(mmm).fase, _
                        borda1, borda2, borda3, borda4, ListaPedacos(mmm).tira, QtdW, QtdH, True)

                        End If

                    End If
                Else
                    ' Back to one unit before the single vertical line cut, so the flags do not
                    ' describe a grid that was never cut.
                    flagMultiW = 1
                    flagMultiH = 1
                    mmm = indicepedaco
                    CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)

                End If
            End If
        Else
            ' Last phase: no grid, just a vertical line cut on the current remnant.
            mmm = indicepedaco
            CortarEmLinhaV(p, mmm, indicepedaco, qp, encx, rotate)
        End If
    End Sub
#End Region

End Class
