' Chooses the next piece to cut from the current free area, wpedaco wide by hpedaco high, picking
' from ListaPecas with one of many heuristics selected by Index, TipoTira, Fase and FasesCorte.
' The area and sheet sizes, lsobramin and saw are read from class fields, and the placed width and
' height of the chosen piece are written to wpecas and hpecas, so a caller reads those after a
' non-negative result. A first pass by strip direction may return early or jump straight to the
' list search. Otherwise a general size filter builds a sorted candidate list, and a second Select
' on Index mod 5 picks from it, using helper searches and fallbacks. Here vTrdCount is only read,
' and reset to 0 when it runs past the list.
Imports System.Math

Partial Public Class VetorCortes
#Region "Functions"

    ''' <summary>
    ''' Returns the position in ListaPecas of the chosen piece, or -1 when nothing fits or an
    ''' exception is caught. On success it leaves the piece's placed orientation in wpecas and
    ''' hpecas.
    ''' </summary>
    Private Function BuscarPeca(ByVal pedaco As Integer, ByVal ccur As String, ByVal tira As Integer) As Integer
        Dim pcsel As Integer = -1
        ' QtdW and QtdH are reset to 1 at the start of every call, before any branch can return.
        QtdW = 1
        QtdH = 1

        Try
            Dim trdcount As Integer = 0
            ' trdcount is the position in the candidate list used by the rotating heuristics. It
            ' takes vTrdCount only for odd Index from 21 to 39 or for any Index of 50 and above.
            ' For example, Index 23 and 55 use it, while Index 22 and 45 keep 0.
            If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then trdcount = vTrdCount

            Dim ListaEncaixe As List(Of Lista)

            ' First pass by strip direction: 1 is horizontal and 2 is vertical, and any other
            ' value only handles Index 40 to 49. Each branch either returns a piece, jumps to
            ' BuscaLista, or exits to the general filter.
            Select Case TipoTira
                Case 1 'Horizontal
                    ' For Index 30 to 39 the candidate list is built here, and the jump to
                    ' BuscaLista skips the general filter. The list therefore keeps ListaPecas
                    ' order and is not reduced to pieces with Quantidade above 0.
                    If Index >= 30 And Index <= 39 Then
                        If Fase = FasesCorte And FasesCorte > 0 And FasesCorte <= 5 Then
                            ' At the last phase, with FasesCorte between 1 and 5, only pieces
                            ' whose Base equals the strip height and that have at least two copies
                            ' left are offered.
                            ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Base = hpedaco And pe.Quantidade > 1)
                            GoTo BuscaLista
                        ElseIf Fase < FasesCorte Or FasesCorte = 0 Then 'tratamento da fase de desdobramento (fase <> FasesCorte) ou para todas as fases (fase < FasesCorte) 
                            ' In earlier phases, or with no phase limit, every piece whose Altura
                            ' equals the strip height is offered, with no quantity test.
                            ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura = hpedaco)
                            GoTo BuscaLista
                        Else
                            ' Reached when Fase is past FasesCorte, or at the last phase with
                            ' FasesCorte above 5. Nothing is chosen, and the search continues with
                            ' the checks below.
                            Debug.Print(vbCrLf)
                        End If
                    End If
                    ' Index of a piece that can be laid rotated with its Base across the strip
                    ' height, or -1 when none was found.
                    Dim itmmaxH As Integer = -1
                    'Verifica quando há peças do mesmo valor de Base e Altura
                    If Index >= 15 And Index <= 19 Then
                        ' For Index 15 to 19, takes the first square piece whose side equals the
                        ' strip height and leaves lsobramin of width. Rotaciona is not part of
                        ' this test.
                        itmmaxH = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco And pe.Base = pe.Altura And pe.Base <= wpedaco - lsobramin)

                        'somente utilizado para as peças rotacionadas, deixando de fora as peças com maior comprimento e as peças com área maior
                    Else
                        ' For other Index values, collects rotatable pieces whose Base equals the
                        ' strip height and whose Altura leaves lsobramin of width, largest area
                        ' first. Only the first of them is used, as the reference for the search
                        ' below.
                        ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Base = hpedaco And pe.Altura <= wpedaco - lsobramin And pe.Rotaciona = 1) _
                                                    .OrderByDescending(Function(pe) pe.Base * pe.Altura).ToList()
                        If ListaEncaixe.Count > 0 Then
                            ' Takes the first piece in ListaPecas order, other than the reference,
                            ' that meets all of these: Base at least the reference's Altura,
                            ' Altura different from the reference's Base, Altura within the width
                            ' less lsobramin, Base within the strip height, and rotation allowed.
                            ' Example: with reference 600 × 400 on a 2000 × 600 strip and
                            ' lsobramin 10, a rotatable 500 × 450 qualifies because 500 >= 400,
                            ' 450 <> 600, 450 <= 1990 and 500 <= 600.
                            itmmaxH = ListaPecas.FindIndex(Function(pe) pe.Base >= ListaEncaixe(0).Altura _
                                                                  And pe.Id <> ListaEncaixe(0).Id _
                                                                  And pe.Altura <> ListaEncaixe(0).Base _
                                                                  And pe.Altura <= wpedaco - lsobramin _
                                                                  And pe.Base <= hpedaco _
                                                                  And pe.Rotaciona = 1)
                        End If
                    End If
                    ' A match from either search above ends the call here, with its orientation
                    ' set.
                    If itmmaxH > -1 Then
                        Dim itm As Integer = -1 'itm -1 caso não haja correspondência
                        itm = itmmaxH
                        If itm > -1 Then
                            If ListaPecas(itm).Base = hpedaco And ListaPecas(itm).Altura <= wpedaco - lsobramin And ListaPecas(itm).Rotaciona = 1 Then
                                'Se a altura da maior peça for igual à base da tira e couber no restante do comprimento, inverter base e altura 
                                'A condição Altura <= wpedaco - lsobramin é necessária para impedir, por exemplo, que quando sobre
                                'um pequeno pedaço de tira na ponta possa ser preenchido por uma peça maior, criando apenas mais uma tira
                                wpecas = ListaPecas(itm).Altura
                                hpecas = ListaPecas(itm).Base
                            ElseIf ListaPecas(itm).Base > wpedaco - lsobramin Or ListaPecas(itm).Altura > hpedaco And ListaPecas(itm).Rotaciona = 1 Then
                                wpecas = ListaPecas(itm).Altura
                                hpecas = ListaPecas(itm).Base
                            Else
                                wpecas = ListaPecas(itm).Base
                                hpecas = ListaPecas(itm).Altura
                            End If
                            Return itm
                        Else
                            Return -1
                        End If
                    End If
                    ' For Index 20 to 29 with no match above, the helper runs in "v" mode over
                    ' pieces whose Altura fits the width less lsobramin and whose Base fits the
                    ' height. When it succeeds, the dimensions come from wpeca and hpeca rather
                    ' than from the list entry.
                    If Index >= 20 And Index <= 29 Then
                        'vetor de encaixe vertical; se não houver peça conveniente no vetor horizontal, utilizando o algoritmo GetIndexFromMaxEncaixeBuscaPeca,
                        'será buscado uma peça no vetor vertical para encaixar se localmente não couber no pedaço 
                        ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura <= wpedaco - lsobramin _
                                                                        And pe.Base <= hpedaco)
                        Dim itmmaxV As Integer = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                        If itmmaxV > -1 Then
                            wpecas = wpeca
                            hpecas = hpeca
                            Return itmmaxV
                        End If
                    End If
                    ' No early result was found, so control goes on to the general filter after
                    ' End Select.
                    Exit Select
                ' Mirrors the horizontal case with width and height exchanged. Altura is matched
                ' against the strip width wpedaco, and lsobramin is kept from the height instead
                ' of the width.
                Case 2 'Vertical
                    If Index >= 30 And Index <= 39 Then
                        If Fase = FasesCorte And FasesCorte > 0 And FasesCorte <= 5 Then
                            ' At the last phase with FasesCorte from 1 to 5, offers pieces whose
                            ' Altura equals the strip width and that have at least two copies
                            ' left.
                            ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura = wpedaco And pe.Quantidade > 1)
                            GoTo BuscaLista
                        ElseIf Fase < FasesCorte Or FasesCorte = 0 Then 'tratamento da fase de desdobramento ou para todas as fases
                            ' In earlier phases or with no phase limit, offers every piece whose
                            ' Base equals the strip width, with no quantity test.
                            ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Base = wpedaco)
                            GoTo BuscaLista
                        Else
                            ' As in the horizontal case, a later phase or a FasesCorte above 5
                            ' chooses nothing here.
                            Debug.Print(vbCrLf)
                        End If
                    End If
                    Dim itmmaxV As Integer = -1
                    'Verifica quando há peças do mesmo valor de Base e Altura
                    If Index >= 15 And Index <= 19 Then
                        ' For Index 15 to 19, takes the first rotatable square piece whose side
                        ' equals the strip width and leaves lsobramin of height.
                        itmmaxV = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco And pe.Base = pe.Altura And pe.Base <= hpedaco - lsobramin _
                                                       And pe.Rotaciona = 1)
                    Else
                        'somente utilizado para as peças rotacionadas, deixando de fora as peças com maior comprimento e as peças com área maior
                        ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura = wpedaco And pe.Base <= hpedaco - lsobramin And pe.Rotaciona = 1) _
                                    .OrderByDescending(Function(pe) pe.Base * pe.Altura).ToList()
                        If ListaEncaixe.Count > 0 Then
                            ' Takes the first other rotatable piece whose Altura is at least the
                            ' reference's Base, whose Base differs from the reference's Altura and
                            ' fits the height less lsobramin, and whose Altura is within the strip
                            ' width.
                            itmmaxV = ListaPecas.FindIndex(Function(pe) pe.Altura >= ListaEncaixe(0).Base _
                                                           And pe.Id <> ListaEncaixe(0).Id _
                                                           And pe.Base <> ListaEncaixe(0).Altura _
                                                           And pe.Base <= hpedaco - lsobramin _
                                                           And pe.Altura <= wpedaco _
                                                           And pe.Rotaciona = 1)
                        End If
                    End If
                    If itmmaxV > -1 Then
                        'verifica se encontrou alguma peça com altura = wpedaco
                        Dim itm As Integer = -1
                        itm = itmmaxV
                        If itm > -1 Then
                            ' This first case gives width Altura and height Base, the same
                            ' assignment as the second case.
                            If ListaPecas(itm).Altura = wpedaco And ListaPecas(itm).Base <= hpedaco - lsobramin And ListaPecas(itm).Rotaciona = 1 Then
                                'Se a base da maior peça for igual à altura da tira e couber no restante do comprimento, inverter base e altura 
                                'A condição Base <= hpedaco - lsobramin é necessária para impedir, por exemplo, que quando sobre
                                'um pequeno pedaço de tira na ponta possa ser preenchido por uma peça maior, criando apenas mais uma tira
                                wpecas = ListaPecas(itm).Altura
                                hpecas = ListaPecas(itm).Base
                            ElseIf ListaPecas(itm).Base > wpedaco Or ListaPecas(itm).Altura > hpedaco - lsobramin And ListaPecas(itm).Rotaciona = 1 Then
                                wpecas = ListaPecas(itm).Altura
                                hpecas = ListaPecas(itm).Base
                            Else
                                wpecas = ListaPecas(itm).Base
                                hpecas = ListaPecas(itm).Altura
                            End If
                            Return itm
                        End If
                        Return -1
                    End If
                    ' For Index 20 to 29, runs the helper in "h" mode over pieces with Altura
                    ' within the width and Base leaving lsobramin of height. On success the
                    ' dimensions again come from wpeca and hpeca.
                    If Index >= 20 And Index <= 29 Then
                        'vetor de encaixe vertical; se não houver peça conveniente no vetor horizontal, utilizando o algoritmo GetIndexFromMaxEncaixeBuscaPeca,
                        'será buscado uma peça no vetor vertical para encaixar se localmente não couber no pedaço 
                        ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura <= wpedaco _
                                                               And pe.Base <= hpedaco - lsobramin)
                        Dim itmmaxH As Integer = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                        If itmmaxH > -1 Then
                            wpecas = wpeca
                            hpecas = hpeca
                            Return itmmaxH
                        End If
                    End If
                    Exit Select
                ' When TipoTira is neither strip direction, only Index 40 to 49 is handled here,
                ' by taking the largest piece with a single copy left.
                Case Else
                    If Index >= 40 And Index <= 49 Then
                        'tratamento da pesquisa quando só há 1 peça por pedaço
                        Dim itmmaxID As Integer = -1
                        ' Keeps single-copy, non-square pieces. Because Quantidade is 1, the
                        ' product below is just the area.
                        ListaEncaixe = ListaPecas.FindAll(Function(c) c.Quantidade = 1 _
                                                                 And c.Base <> c.Altura)
                        ' When no piece has quantity 1 with unequal sides, maxQA is -1, no
                        ' piece matches it and the general search below chooses.
                        Dim maxQA As Single = If(ListaEncaixe.Count > 0, ListaEncaixe.Max(Function(c) c.Quantidade * c.Base * c.Altura), -1)
                        ' Find returns the first such piece with the largest area, and IndexOf
                        ' maps it back to its position in ListaPecas. Example: 1 × 400 × 300 =
                        ' 120000 beats 1 × 500 × 200 = 100000.
                        itmmaxID = ListaPecas.IndexOf(ListaEncaixe.Find(Function(c) c.Quantidade * c.Base * c.Altura = maxQA))
                        If itmmaxID > -1 Then
                            ' Uses the same orientation rule as elsewhere, without lsobramin. The
                            ' piece is turned when Base exceeds the width, or when Altura exceeds
                            ' the height and rotation is allowed. Example: 600 × 300 on a 500 ×
                            ' 700 area is placed 300 wide and 600 high.
                            If ListaPecas(itmmaxID).Base > wpedaco Or ListaPecas(itmmaxID).Altura > hpedaco And ListaPecas(itmmaxID).Rotaciona = 1 Then
                                wpecas = ListaPecas(itmmaxID).Altura
                                hpecas = ListaPecas(itmmaxID).Base
                            Else
                                wpecas = ListaPecas(itmmaxID).Base
                                hpecas = ListaPecas(itmmaxID).Altura
                            End If
                            ' Shows a diagnostic message only when flgMsg is set; it does not
                            ' change the result.
                            If flgMsg Then MsgBox("Busca: Peça encontrada " & vbCr & "wpeca: " & wpecas & vbCr & "hpeca: " & hpecas)
                            Return itmmaxID
                        End If
                    End If
                    Exit Select
            End Select

            ' General filter. Candidates are tested lying rotated: Base against the area
            ' height, Altura against its width, each leaving lsobramin. Example: 1000 × 500
            ' with lsobramin 10 admits Base <= 490 and Altura <= 990. On every area a piece that
            ' fits only as it lies (1800 × 900 on 2740 × 1840) is taken too, or it is never placed.
            If wpedaco = wChapa And hpedaco = hChapa Then 'no padrão horizontal
                ' Precedence groups this test as the rotated fit with margins Or the upright fit
                ' without margins. The four branches below all apply this same test, so a change
                ' to one needs the same change in the others.
                ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Base <= hpedaco - lsobramin And pe.Altura <= wpedaco - lsobramin Or pe.Base <= wpedaco And pe.Altura <= hpedaco)
            ElseIf wpedaco = wChapa Then 'no padrão horizontal sem N.
                ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Base <= hpedaco - lsobramin _
                                                        And pe.Altura <= wpedaco - lsobramin _
                                                        Or pe.Base <= wpedaco And pe.Altura <= hpedaco)
            ElseIf hpedaco = hChapa Then 'no padrão vertical
                ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura <= wpedaco - lsobramin _
                                                        And pe.Base <= hpedaco - lsobramin Or pe.Base <= wpedaco And pe.Altura <= hpedaco)
            Else 'no padrão vertical sem N.
                ListaEncaixe = ListaPecas.FindAll(Function(pe) pe.Altura <= wpedaco - lsobramin _
                                                        And pe.Base <= hpedaco - lsobramin _
                                                        Or pe.Base <= wpedaco And pe.Altura <= hpedaco)
            End If
            If Not IsNothing(ListaEncaixe) Then
                ' Pieces with none left to cut are dropped, since placing one places nothing. The
                ' rest are sorted by total remaining area, Quantidade × Base × Altura. Example: 3
                ' copies of 100 × 200 (60000) come after 1 copy of 300 × 300 (90000).
                ListaEncaixe = ListaEncaixe.FindAll(Function(pe) pe.Quantidade > 0).OrderByDescending(Function(pe) pe.Quantidade * pe.Base * pe.Altura).ToList()
            End If
' Reached both by falling through from the general filter and by the jumps for Index 30 to 39,
' whose lists are unsorted.
BuscaLista:
            '---------------------------------------INÍCIO DA BUSCA DE PEDAÇOS ATRAVÉS DA LISTA CLASSIFICADA-------------------------------------
            If ListaEncaixe.Count > 0 Then
                Dim itmm As Integer = -1
                ' Second pass: Index picks a heuristic by its remainder mod 5, from 0 to 99. Any
                ' other Index, whether negative or 100 and above, goes to Case Else.
                Select Case Index
                    Case 0, 5, 10, 15, 20, 25, 30, 35, 40, 45, 50, 55, 60, 65, 70, 75, 80, 85, 90, 95
                        ' Remainder 0. Rotating-entry indexes compare against
                        ' ListaEncaixe(trdcount) on the full sheet and use the helper searches on
                        ' a smaller area. The other indexes use ObterMenorEspaco.
                        If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then
                            If wpedaco = wChapa And hpedaco = hChapa Then
                                ' When the rotating position runs past the list, it wraps back to
                                ' the first candidate and writes 0 to vTrdCount as well. Example:
                                ' with 3 candidates, vTrdCount 5 becomes 0.
                                If trdcount > ListaEncaixe.Count - 1 Then
                                    vTrdCount = 0
                                    trdcount = vTrdCount
                                End If
                                ' On the full sheet, takes the first piece in ListaPecas whose
                                ' Base equals the sheet height and is no larger than the rotating
                                ' candidate's Base, and whose Altura leaves lsobramin of width.
                                itmm = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco _
                                                            And pe.Base <= ListaEncaixe(trdcount).Base _
                                                            And pe.Altura <= wpedaco - lsobramin)
                            Else 'se não couber o primeiro padrão 
                                ' And binds before Or. The "h" helper runs for vertical strips, or
                                ' for an area as wide as the sheet but shorter. A -1 from the
                                ' helper falls through to the fallback below.
                                If TipoTira = 2 Or wpedaco = wChapa And hpedaco <> hChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                Else
                                    ' When neither strip type nor a full sheet side applies, the
                                    ' piece is picked by the rotating candidate's Altura.
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    ' Takes the piece whose Altura equals the area width and is no
                                    ' taller than the rotating candidate's Altura, and whose Base
                                    ' leaves lsobramin of height.
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                                                    And pe.Altura <= ListaEncaixe(trdcount).Altura _
                                                                                    And pe.Base <= hpedaco - lsobramin)
                                End If
                            End If
                        Else
                            ' The other remainder-0 indexes leave the choice to ObterMenorEspaco
                            ' over the sorted candidates.
                            itmm = ObterMenorEspaco(ListaEncaixe)
                        End If

                        ' The fallback searches all of ListaPecas, so it can pick a piece the
                        ' general filter left out (lsobramin margin). sbr is 0, so
                        ' the test is Altura <= wpedaco with no margin.
                        If itmm = -1 Then
                            Dim sbr As Integer = 0
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco _
                                                         And pe.Altura <= wpedaco + sbr)
                        End If
                        Exit Select
                    Case 1, 6, 11, 16, 21, 26, 31, 36, 41, 46, 51, 56, 61, 66, 71, 76, 81, 86, 91, 96
                        ' Remainder 1. The maxima are taken over the filtered candidates. maxv
                        ' starts as the largest area but is replaced by maxb or maxa before use.
                        ' ListaEncaixe is non-empty here, so Max does not throw.
                        Dim maxb As Single = ListaEncaixe.Max(Function(pe) pe.Base)
                        Dim maxa As Single = ListaEncaixe.Max(Function(pe) pe.Altura)
                        Dim maxv As Single = ListaEncaixe.Max(Function(pe) pe.Base * pe.Altura)
                        ' Index 6, 16 and 26 go straight to ObterMenorEspaco.
                        If Index <> 6 And Index <> 16 And Index <> 26 Then
                            If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then
                                If wpedaco = wChapa And hpedaco = hChapa Then
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    ' On the full sheet, takes the rotating candidate itself,
                                    ' provided its Base equals the sheet height and its Altura
                                    ' leaves lsobramin of width.
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco _
                                                                 And pe.Id = ListaEncaixe(trdcount).Id _
                                                                 And pe.Altura <= wpedaco - lsobramin)

                                Else
                                    'Se as peças tiverem base diferentes é necessário tirar as peças de base maior a menor
                                    If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                        itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                        If itmm > -1 Then
                                            wpecas = wpeca
                                            hpecas = hpeca
                                            Return itmm
                                        End If
                                    ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                        itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                        If itmm > -1 Then
                                            wpecas = wpeca
                                            hpecas = hpeca
                                            Return itmm
                                        End If
                                    Else
                                        If trdcount > ListaEncaixe.Count - 1 Then
                                            vTrdCount = 0
                                            trdcount = vTrdCount
                                        End If
                                        ' Takes the rotating candidate if its Altura equals the
                                        ' area width and its Base leaves lsobramin of height.
                                        itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                                     And pe.Base <= hpedaco - lsobramin _
                                                                     AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                    End If
                                End If
                            Else
                                ' When the widest Base among candidates exceeds the tallest
                                ' Altura, maxv is reused to hold that Base. On the full sheet
                                ' this picks the first piece with that Base that leaves
                                ' lsobramin of width; otherwise the first with the tallest Altura.
                                If maxb > maxa Then
                                    ' Example: candidates 800 × 300 and 400 × 600 give maxb 800
                                    ' and maxa 600. On the full sheet this takes the first piece
                                    ' in ListaPecas with Base 800 whose Altura fits the width less
                                    ' lsobramin.
                                    maxv = maxb
                                    If wpedaco = wChapa And hpedaco = hChapa Then
                                        itmm = ListaPecas _
                                                .FindIndex(Function(pe) pe.Base = maxv _
                                                                     And pe.Altura <= wpedaco - lsobramin)
                                    Else
                                        itmm = ObterMenorEspaco(ListaEncaixe)
                                    End If
                                    If flagMsg Then MsgBox("Tira = 0 >> Valor maxb encontrado = " & maxb & vbCrLf & "Tira = 0 >> Item selecionado do vetor correspondente = " & itmm)

                                Else
                                    maxv = maxa
                                    If wpedaco = wChapa And hpedaco = hChapa Then
                                        ' On the full sheet, takes the first piece in ListaPecas
                                        ' whose Altura equals maxa; no width test is applied here.
                                        itmm = ListaPecas _
                                                .FindIndex(Function(pe) pe.Altura = maxv)
                                    Else
                                        itmm = ObterMenorEspaco(ListaEncaixe)
                                    End If
                                    If flagMsg Then MsgBox("Tira = 0 >> Valor maxa encontrado = " & maxa & vbCrLf & "Tira = 0 >> Item selecionado do vetor correspondente = " & itmm)
                                End If
                            End If
                        Else
                            itmm = ObterMenorEspaco(ListaEncaixe)
                        End If
                        If itmm = -1 Then
                            Dim sbr As Integer = 0
                            ' Fallback: Altura equal to the area width and Base leaving lsobramin
                            ' of height, as in the other groups.
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco + sbr _
                                                        AndAlso pe.Base <= hpedaco - lsobramin)
                        End If
                        Exit Select
                    Case 2, 7, 12, 17, 22, 27, 32, 37, 42, 47, 52, 57, 62, 67, 72, 77, 82, 87, 92, 97
                        ' Remainder 2. Index 12, 17 and 27 use ObterMenorEspaco directly.
                        If Index = 12 Or Index = 17 Or Index = 27 Then
                            'Heuristica Peça de base maior com alturas variadas
                            itmm = ObterMenorEspaco(ListaEncaixe)
                        Else
                            If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then
                                If wpedaco = wChapa And hpedaco = hChapa Then
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    ' On the full sheet, takes the rotating candidate if its
                                    ' Altura equals the sheet width and its Base leaves lsobramin
                                    ' of height.
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                                AndAlso pe.Base <= hpedaco - lsobramin _
                                                                AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                Else
                                    'Se as peças tiverem base diferentes é necessário tirar as peças de base maior a menor
                                    If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                        itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                        If itmm > -1 Then
                                            wpecas = wpeca
                                            hpecas = hpeca
                                            Return itmm
                                        End If
                                    ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                        itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                        If itmm > -1 Then
                                            wpecas = wpeca
                                            hpecas = hpeca
                                            Return itmm
                                        End If
                                    Else
                                        If trdcount > ListaEncaixe.Count - 1 Then
                                            vTrdCount = 0
                                            trdcount = vTrdCount
                                        End If
                                        ' Takes the rotating candidate if its Base exceeds the
                                        ' area height and its Altura is at least the area width.
                                        itmm = ListaPecas.FindIndex(Function(pe) pe.Base > hpedaco _
                                                                    And pe.Altura >= wpedaco _
                                                                    AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                    End If
                                End If
                            Else
                                itmm = ObterMenorEspaco(ListaEncaixe)
                            End If
                        End If
                        ' Fallback as in remainder 1: Altura equal to the area width and Base
                        ' leaving lsobramin of height.
                        If itmm = -1 Then
                            Dim sbr As Integer = 0
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco + sbr _
                                                        AndAlso pe.Base <= hpedaco - lsobramin)
                        End If
                        Exit Select
                    ' Remainder 3. Rotating-entry indexes look for an exact fit. The other indexes
                    ' score pieces with more than one copy left by how far a row of them reaches
                    ' across the width or down the height.
                    Case 3, 8, 13, 18, 23, 28, 33, 38, 43, 48, 53, 58, 63, 68, 73, 78, 83, 88, 93, 98
                        'Verifica se existe alguma peça de dimensão igual ao pedaço e com quantidade maior que 1
                        If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then
                            If wpedaco = wChapa And hpedaco = hChapa Then
                                If trdcount > ListaEncaixe.Count - 1 Then
                                    vTrdCount = 0
                                    trdcount = vTrdCount
                                End If
                                ' On the full sheet, takes the rotating candidate only if it
                                ' matches the sheet exactly, Base to height and Altura to width.
                                itmm = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco _
                                                        And pe.Altura = wpedaco _
                                                        AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                            Else
                                'Se as peças tiverem base diferentes é necessário tirar as peças de base maior a menor
                                If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                Else
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    ' Takes the rotating candidate whose Altura equals the area
                                    ' width and whose Base is at least the area height.
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Base >= hpedaco _
                                                            And pe.Altura = wpedaco _
                                                            AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                End If
                            End If
                        Else
                            Dim maxQ1 As Single = 0
                            Dim maxQ2 As Single = 0
                            Dim maxArea1 As Single = 0
                            ' Only pieces with two or more copies left are scored. If there are
                            ' none, the helper searches below decide.
                            Dim ListaQ1 As List(Of Lista) = ListaEncaixe.FindAll(Function(pe) pe.Quantidade > 1)
                            If ListaQ1.Count > 0 Then
                                Dim listarea As New List(Of Area)
                                ' For each piece, maxQ1 is the side lying across the width times
                                ' the number of copies, using the orientation that gives more
                                ' copies. maxQ2 does the same down the height. Counts are capped
                                ' at Quantidade, and Ceiling rounds up, so a partial copy counts
                                ' as one.
                                For k = 0 To ListaQ1.Count - 1
                                    maxQ1 = 0
                                    maxQ2 = 0
                                    Dim qrv1 As Single = 0
                                    Dim qrv2 As Single = 0
                                    Dim qrh1 As Single = 0
                                    Dim qrh2 As Single = 0
                                    If ListaQ1(k).Rotaciona = 1 Then
                                        ' Example: area 1000 × 600, saw 5, rotatable 300 × 200
                                        ' with 3 left. Then qrh1 = Ceiling(1000/305) = 4, qrh2 =
                                        ' Ceiling(1000/205) = 5, qrv1 = Ceiling(600/205) = 3 and
                                        ' qrv2 = Ceiling(600/305) = 2.
                                        qrh1 = Ceiling(wpedaco / (ListaQ1(k).Base + saw))
                                        qrh2 = Ceiling(wpedaco / (ListaQ1(k).Altura + saw))
                                        qrv1 = Ceiling(hpedaco / (ListaQ1(k).Altura + saw))
                                        qrv2 = Ceiling(hpedaco / (ListaQ1(k).Base + saw))
                                        ' In the example, Altura across gives more copies, so qrh2
                                        ' of 5 is capped to 3 and maxQ1 = 200 × 3 = 600.
                                        If qrh2 > qrh1 Then
                                            If qrh2 > ListaQ1(k).Quantidade Then qrh2 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Altura * qrh2
                                        Else
                                            If qrh1 > ListaQ1(k).Quantidade Then qrh1 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Base * qrh1
                                        End If
                                        ' In the example, qrv2 of 2 is not above qrv1 of 3, so
                                        ' qrv1 stays 3 and maxQ2 = 200 × 3 = 600.
                                        If qrv2 > qrv1 Then
                                            If qrv2 > ListaQ1(k).Quantidade Then qrv2 = ListaQ1(k).Quantidade
                                            maxQ2 = ListaQ1(k).Base * qrv2
                                        Else
                                            If qrv1 > ListaQ1(k).Quantidade Then qrv1 = ListaQ1(k).Quantidade
                                            maxQ2 = ListaQ1(k).Altura * qrv1
                                        End If
                                        If flagMsg Then MsgBox("Rotaciona:" & vbCr & "rh1 = " & qrh1 & vbCr & "rh2 = " & qrh2 & vbCr & "rv1 = " & qrv1 & vbCr & "rv2 = " & qrv2 & vbCr & "maxAreaH = " & maxQ1 & vbCr & "maxAreaV = " & maxQ2)

                                    Else
                                        ' Non-rotatable pieces keep their orientation: Base across
                                        ' the width and Altura down the height, each count capped
                                        ' at Quantidade. qrh2 and qrv2 stay 0 and are shown as 0
                                        ' in the message.
                                        qrh1 = Ceiling(wpedaco / (ListaQ1(k).Base + saw))
                                        qrv1 = Ceiling(hpedaco / (ListaQ1(k).Altura + saw))
                                        If qrh1 > ListaQ1(k).Quantidade Then
                                            qrh1 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Base * qrh1
                                        End If
                                        maxQ1 = ListaQ1(k).Base * qrh1
                                        If qrv1 > ListaQ1(k).Quantidade Then
                                            qrv1 = ListaQ1(k).Quantidade
                                        End If
                                        maxQ2 = ListaQ1(k).Altura * qrv1
                                        If flagMsg Then MsgBox("Não rotaciona:" & vbCr & "rh1 = " & qrh1 & vbCr & "rh2 = " & qrh2 & vbCr & "rv1 = " & qrv1 & vbCr & "rv2 = " & qrv2 & vbCr & "maxAreaH = " & maxQ1 & vbCr & "maxAreaV = " & maxQ2)
                                    End If
                                    ' The first scored piece is always recorded, with the larger
                                    ' of its two values; a tie takes maxQ2.
                                    If k = 0 Then
                                        If maxQ1 > maxQ2 Then
                                            maxArea1 = maxQ1
                                        Else
                                            maxArea1 = maxQ2
                                        End If
                                        Dim ar1 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                        listarea.Add(ar1)
                                    Else
                                        ' A later piece is recorded only when one of its values is
                                        ' strictly above both its other value and everything
                                        ' recorded so far. A piece whose two values are equal is
                                        ' not added, so maxArea1 only grows.
                                        If maxQ1 > maxQ2 And maxQ1 > maxArea1 Then
                                            maxArea1 = maxQ1
                                            Dim ar2 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                            listarea.Add(ar2)
                                        ElseIf maxQ2 > maxQ1 And maxQ2 > maxArea1 Then
                                            maxArea1 = maxQ2
                                            Dim ar3 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                            listarea.Add(ar3)
                                        End If

                                    End If
                                    ' Lets pending window messages be processed between pieces, so
                                    ' the form stays responsive while scoring.
                                    System.Windows.Forms.Application.DoEvents()
                                Next
                                If listarea.Count > 0 Then
                                    If flagMsg Then MsgBox("ListaAreas Ok = " & listarea.Count)
                                    'Se houver mais de um item do mesmo tipo, fazer a seleção pela maior área
                                    Dim areaSel As Area = listarea.OrderByDescending(Function(a) a.area).First
                                    If Not IsNothing(areaSel) Then
                                        ' Maps the winner back to ListaPecas and accepts it only
                                        ' if it fits with saw taken from each side: either way
                                        ' round when Rotaciona is 1, and upright only when it is
                                        ' 0. A misfit leaves -1 for the fallback below.
                                        itmm = ListaPecas.FindIndex(Function(pe) pe.Id = areaSel.Id _
                                                                    AndAlso ((pe.Rotaciona = 1 _
                                                                    AndAlso ((pe.Base <= wpedaco - saw AndAlso pe.Altura <= hpedaco - saw) _
                                                                    OrElse (pe.Base <= hpedaco - saw AndAlso pe.Altura <= wpedaco - saw))) _
                                                                    OrElse (pe.Rotaciona = 0 AndAlso pe.Base <= wpedaco - saw AndAlso pe.Altura <= hpedaco - saw)))
                                    End If
                                End If
                            Else
                                ' With no multi-copy piece, uses the same helper and
                                ' rotating-candidate choice as the rotating-entry path.
                                If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                Else
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Base >= hpedaco _
                                                                AndAlso pe.Altura = wpedaco _
                                                                AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                End If
                            End If
                        End If

                        ' Last resort for remainder 3: the first piece in ListaPecas with Altura
                        ' equal to the area width and Base leaving lsobramin of height.
                        If itmm = -1 Then
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                        AndAlso pe.Base <= hpedaco - lsobramin)
                        End If
                        Exit Select
                    ' Remainder 4. Scoring works as in remainder 3. Here the rotating-entry path
                    ' applies its own fallback before leaving, and the scoring loop does not call
                    ' DoEvents.
                    Case 4, 9, 14, 19, 24, 29, 34, 39, 44, 49, 54, 59, 64, 69, 74, 79, 84, 89, 94, 99
                        If (Index > 19 And Index < 40 And Index Mod 2 <> 0) Or Index > 49 Then
                            If wpedaco = wChapa And hpedaco = hChapa Then
                                If trdcount > ListaEncaixe.Count - 1 Then
                                    vTrdCount = 0
                                    trdcount = vTrdCount
                                End If
                                ' Takes the rotating candidate only on an exact fit to the full
                                ' sheet, as in remainder 3.
                                itmm = ListaPecas.FindIndex(Function(pe) pe.Base = hpedaco _
                                                        And pe.Altura = wpedaco _
                                                        AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                            Else
                                If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                Else
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Base >= hpedaco _
                                                            And pe.Altura = wpedaco _
                                                            AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                End If
                            End If
                            ' This fallback runs inside the rotating-entry path. The check at the
                            ' end of the case then finds itmm set, or repeats the same search.
                            If itmm = -1 Then
                                itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                            AndAlso pe.Base <= hpedaco - lsobramin)
                            End If
                        Else
                            Dim maxQ1 As Single = 0
                            Dim maxQ2 As Single = 0
                            Dim maxArea1 As Single = 0
                            ' Scores as in remainder 3: for each piece, the better orientation
                            ' across the width and down the height, with counts capped at
                            ' Quantidade.
                            Dim ListaQ1 As List(Of Lista) = ListaEncaixe.FindAll(Function(pe) pe.Quantidade > 1)
                            If ListaQ1.Count > 0 Then
                                Dim listarea As New List(Of Area)
                                For k = 0 To ListaQ1.Count - 1
                                    maxQ1 = 0
                                    maxQ2 = 0
                                    Dim qrh1 As Single = 0
                                    Dim qrh2 As Single = 0
                                    Dim qrv1 As Single = 0
                                    Dim qrv2 As Single = 0
                                    If ListaQ1(k).Rotaciona = 1 Then
                                        qrh1 = Ceiling(wpedaco / (ListaQ1(k).Base + saw))
                                        qrh2 = Ceiling(wpedaco / (ListaQ1(k).Altura + saw))
                                        qrv1 = Ceiling(hpedaco / (ListaQ1(k).Altura + saw))
                                        qrv2 = Ceiling(hpedaco / (ListaQ1(k).Base + saw))
                                        If qrh2 > qrh1 Then
                                            If qrh2 > ListaQ1(k).Quantidade Then qrh2 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Altura * qrh2
                                        Else
                                            If qrh1 > ListaQ1(k).Quantidade Then qrh1 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Base * qrh1
                                        End If
                                        If qrv2 > qrv1 Then
                                            If qrv2 > ListaQ1(k).Quantidade Then qrv2 = ListaQ1(k).Quantidade
                                            maxQ2 = ListaQ1(k).Base * qrv2
                                        Else
                                            If qrv1 > ListaQ1(k).Quantidade Then qrv1 = ListaQ1(k).Quantidade
                                            maxQ2 = ListaQ1(k).Altura * qrv1
                                        End If
                                        If flagMsg Then MsgBox("Rotaciona:" & vbCr & "rh1 = " & qrh1 & vbCr & "rh2 = " & qrh2 & vbCr & "rv1 = " & qrv1 & vbCr & "rv2 = " & qrv2 & vbCr & "maxAreaH = " & maxQ1 & vbCr & "maxAreaV = " & maxQ2)
                                    Else
                                        qrh1 = Ceiling(wpedaco / (ListaQ1(k).Base + saw))
                                        qrv1 = Ceiling(hpedaco / (ListaQ1(k).Altura + saw))
                                        If qrh1 > ListaQ1(k).Quantidade Then
                                            qrh1 = ListaQ1(k).Quantidade
                                            maxQ1 = ListaQ1(k).Base * qrh1
                                        End If
                                        maxQ1 = ListaQ1(k).Base * qrh1
                                        If qrv1 > ListaQ1(k).Quantidade Then
                                            qrv1 = ListaQ1(k).Quantidade
                                        End If
                                        maxQ2 = ListaQ1(k).Altura * qrv1
                                        If flagMsg Then MsgBox("Não rotaciona:" & vbCr & "rh1 = " & qrh1 & vbCr & "rh2 = " & qrh2 & vbCr & "rv1 = " & qrv1 & vbCr & "rv2 = " & qrv2 & vbCr & "maxAreaH = " & maxQ1 & vbCr & "maxAreaV = " & maxQ2)
                                    End If
                                    ' The first piece is recorded. A later one needs a value
                                    ' strictly above both its other value and the best so far.
                                    If k = 0 Then
                                        If maxQ1 > maxQ2 Then
                                            maxArea1 = maxQ1
                                        Else
                                            maxArea1 = maxQ2
                                        End If
                                        Dim ar1 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                        listarea.Add(ar1)
                                    ElseIf maxQ1 > maxQ2 And maxQ1 > maxArea1 Then
                                        maxArea1 = maxQ1
                                        Dim ar2 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                        listarea.Add(ar2)
                                    ElseIf maxQ2 > maxQ1 And maxQ2 > maxArea1 Then
                                        maxArea1 = maxQ2
                                        Dim ar3 As New Area With {.Id = ListaQ1(k).Id, .Base = ListaQ1(k).Base, .Altura = ListaQ1(k).Altura,
                                                                  .Descricao = ListaQ1(k).Descricao, .Qty = ListaQ1(k).Quantidade, .area = maxArea1}
                                        listarea.Add(ar3)
                                    End If
                                Next
                                If listarea.Count > 0 Then
                                    If flagMsg Then MsgBox("ListaAreas Ok = " & listarea.Count)
                                    'Se houver mais de um item do mesmo tipo, fazer a seleção pela maior área
                                    Dim areaSel As Area = listarea.OrderByDescending(Function(a) a.area).First
                                    If Not IsNothing(areaSel) Then
                                        ' The winner must fit with saw taken from each side,
                                        ' turned or not as Rotaciona allows. Otherwise the
                                        ' fallback below decides.
                                        itmm = ListaPecas.FindIndex(Function(pe) pe.Id = areaSel.Id _
                                                                    AndAlso ((pe.Rotaciona = 1 _
                                                                    AndAlso ((pe.Base <= wpedaco - saw AndAlso pe.Altura <= hpedaco - saw) _
                                                                    OrElse (pe.Base <= hpedaco - saw AndAlso pe.Altura <= wpedaco - saw))) _
                                                                    OrElse (pe.Rotaciona = 0 AndAlso pe.Base <= wpedaco - saw AndAlso pe.Altura <= hpedaco - saw)))
                                    End If
                                End If
                            Else
                                ' With no multi-copy piece, uses the helpers by strip type.
                                ' Failing those, it takes the rotating candidate with Altura equal
                                ' to the width and Base at least the height.
                                If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                                    itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                                    If itmm > -1 Then
                                        wpecas = wpeca
                                        hpecas = hpeca
                                        Return itmm
                                    End If
                                Else
                                    If trdcount > ListaEncaixe.Count - 1 Then
                                        vTrdCount = 0
                                        trdcount = vTrdCount
                                    End If
                                    itmm = ListaPecas.FindIndex(Function(pe) pe.Base >= hpedaco _
                                                                AndAlso pe.Altura = wpedaco _
                                                                AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                                End If
                            End If
                        End If

                        If itmm = -1 Then
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco _
                                                        AndAlso pe.Base <= hpedaco - lsobramin)
                        End If
                        Exit Select
                    ' Handles Index outside 0 to 99 with the helpers by strip type, as in the
                    ' other groups. Otherwise it takes the rotating candidate if its Altura
                    ' reaches the area height and its Base fits the width. trdcount comes from
                    ' vTrdCount for Index 100 and above, and is 0 for a negative Index.
                    Case Else
                        If TipoTira = 2 Or wpedaco = wChapa And Not hpedaco = hChapa Then
                            itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "h")
                            If itmm > -1 Then
                                wpecas = wpeca
                                hpecas = hpeca
                                Return itmm
                            End If
                        ElseIf TipoTira = 1 Or hpedaco = hChapa And Not wpedaco = wChapa Then
                            itmm = GetIndexFromMaxEncaixeBuscaPeca(ListaEncaixe, "v")
                            If itmm > -1 Then
                                wpecas = wpeca
                                hpecas = hpeca
                                Return itmm
                            End If
                        Else
                            If trdcount > ListaEncaixe.Count - 1 Then
                                vTrdCount = 0
                                trdcount = vTrdCount
                            End If
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura >= hpedaco _
                                                         AndAlso pe.Base <= wpedaco _
                                                         AndAlso pe.Id = ListaEncaixe(trdcount).Id)
                        End If

                        If itmm = -1 Then
                            Dim sbr As Integer = 0
                            itmm = ListaPecas.FindIndex(Function(pe) pe.Altura = wpedaco + sbr _
                                                        AndAlso pe.Base <= hpedaco - lsobramin)
                        End If
                        Exit Select
                End Select
                ' Common exit for every case without an early return: orients the chosen piece
                ' with the first-pass rule, without lsobramin, and returns its position in
                ' ListaPecas.
                If itmm > -1 Then
                    If ListaPecas(itmm).Base > wpedaco Or ListaPecas(itmm).Altura > hpedaco And ListaPecas(itmm).Rotaciona = 1 Then
                        wpecas = ListaPecas(itmm).Altura
                        hpecas = ListaPecas(itmm).Base
                    Else
                        wpecas = ListaPecas(itmm).Base
                        hpecas = ListaPecas(itmm).Altura
                    End If
                    If flgMsg Then MsgBox("Busca: Peça encontrada " & vbCr & "wpeca: " & wpecas & vbCr & "hpeca: " & hpecas)
                    Return itmm
                Else
                    Return -1
                End If
            Else
                Return -1
            End If

        Catch ex As Exception
            ' Any exception is reported in a message box with its stack trace, and the search
            ' returns -1, the same value as "no piece found".
            MsgBox(ex.Message & vbCr & ex.StackTrace)
            Return -1
        End Try
    End Function
#End Region

End Class
