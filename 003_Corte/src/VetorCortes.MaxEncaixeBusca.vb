' Two routines that work out how many copies of a piece fit side by side across one sheet piece
' from ListaPedacos, each reserving lsobramin, a RefiloInterno when the sheet piece has a Tira,
' and one saw kerf between neighbours. MaxEncaixe_Busca is the working search: it picks an
' orientation, counts copies in the unrotated and, where allowed, the rotated direction, and keeps
' the better count and leftover. Under some conditions it then tries trading current copies for
' another piece to shrink the leftover. Both write shared fields such as wpedaco, hpedaco,
' flagRota, wpecas, hpecas and proxPeca, which other code reads after the call.
Imports System
Imports System.Xml.Serialization
Imports System.Math

Partial Public Class VetorCortes

#Region "codigo anterior"
    ''' <summary>
    ''' Returns False on every path, since nothing after the first assignment changes the result;
    ''' its effects are the shared fields wpedaco, hpedaco and flagRota that it writes.
    ''' </summary>
    Private Function MaxEncaixe_Chapa(ByVal ppp As List(Of Lista), ByVal indiceped As Integer) As Boolean
        MaxEncaixe_Chapa = False

        Dim qtdePossivelRota0 As Single
        Dim qtdePossivelRota1 As Single

        ' Writes the sheet piece size into shared fields, so a later reader sees the last sheet
        ' piece processed here.
        wpedaco = Me.ListaPedacos.Item(indiceped).Base
        hpedaco = Me.ListaPedacos.Item(indiceped).Altura
        Dim Tir As Integer = Me.ListaPedacos.Item(indiceped).Tira

        Dim peca_ppp As Integer = 0
        Dim wpeca_ppp As Single = 0
        Dim hpeca_ppp As Single = 0
        Dim qt_pecas As Integer = 0
        Dim rota_ppp As Integer = 0

        Dim a1 As Single = 0
        Dim a2 As Single = 0

        Dim a3 As Single = -1
        Dim a4 As Single = -1

        Dim maxRota0 As Integer = 0
        Dim maxRota1 As Integer = 0

        Dim ListaCorte As New List(Of Lista)

        For i = 0 To ppp.Count - 1
            'pega os itens da tabela
            peca_ppp = ppp.Item(i).Id
            wpeca_ppp = ppp.Item(i).Base
            hpeca_ppp = ppp.Item(i).Altura
            qt_pecas = ppp.Item(i).Quantidade
            rota_ppp = ppp.Item(i).Rotaciona

            ' Uses the class member TipoCorte; for any value other than "h" the loop body does
            ' nothing.
            If (Me.TipoCorte = "h") Then                                                                                                                  'aplica apenas se o corte for horizontal

                ' 0
                qtdePossivelRota0 = 0                                                                                                                               'inicializa as quantidades de possiveis pecas
                qtdePossivelRota1 = 0

                a3 = -1
                Dim a3temp, a4temp As Single
                a3temp = 0
                a4temp = 0

                Dim qt_pecash As Single
                Dim hp As Single                                                                                                                   'variavel auxiliar para calcular o numero de pecas
                qt_pecash = 0                                                                                                               'variavel auxiliar para calcular o numero de pecas
                ' Each piece is counted with a blade after it. With usable width 1000 (no
                ' lsobramin or RefiloInterno), Base 246 and saw 4, Floor(1000 / 250) gives 4.
                qt_pecash = Math.Floor((wpedaco - lsobramin - If(Tir <> 0, RefiloInterno, 0)) / (wpeca_ppp + saw))                          'calcula quantas pecas cabem
                If (qt_pecash >= 1) Then                                                                                                                        'se compoe pelo menos uma peca
                    If (qt_pecash > qt_pecas) Then qt_pecash = qt_pecas                                                                                    'limita a quantidade de pecas pela quantidade disponivel
                    ' The occupied length drops the trailing blade: (246 + 4) * 4 - 4 = 996.
                    qtdePossivelRota0 = (wpeca_ppp + saw) * qt_pecash - saw                                                                         'calcula a quantidade que ira ocupar(concatenando as pecas)
                    hp = CInt(qt_pecash)
                    ' a3 is the leftover across the width, 1000 - 996 = 4 in the example; it stays
                    ' -1 when not even one piece fits.
                    a3 = wpedaco - lsobramin - If(Tir <> 0, RefiloInterno, 0) - qtdePossivelRota0
                End If


                '1
                If Not (hpeca_ppp = hpedaco) And Not (wpeca_ppp = wpedaco) Then                                                                       'descarta os casos da peça caber 'ex:chapa 100x100,
                    'peça 50x100. O caso cabe no corte default
                    If (wpeca_ppp <= hpedaco) And hpeca_ppp <= wpedaco And rota_ppp = 1 Then                                                          'descarta os casos em q compoe apenas uma peça            
                        ' Sets the shared rotation flag whenever the rotated layout is possible,
                        ' whether or not it gives more pieces.
                        flagRota = True                                                                                                               '                         <modo de rotacao do maxencaixe>
                        Dim qt_pecash2 As Single
                        qt_pecash2 = 0
                        qt_pecash2 = Math.Floor((wpedaco - lsobramin - If(Tir <> 0, RefiloInterno, 0)) / (hpeca_ppp + saw))
                        If (qt_pecash2 >= 1) Then
                            If (qt_pecash2 > qt_pecas) Then qt_pecash2 = qt_pecas
                            qtdePossivelRota1 = (hpeca_ppp + saw) * qt_pecash2 - saw
                            Dim hp2 As Integer = qt_pecash2
                        End If

                    End If
                End If


                ' Only leftovers wider than lcortemin plus one kerf are searched for other pieces
                ' from ListaCorte, counting each one in both orientations.
                If (a3 > lcortemin + saw) Then
                    ' A sobra esta dentro da faixa de tolerancia permitida
                    For z = 0 To ListaCorte.Count - 1
                        If (ListaCorte.Item(z).Id <> peca_ppp) Then
                            a3temp = 0
                            a4temp = 0
                            a3temp = Math.Floor((a3 - lsobramin - If(Tir <> 0, RefiloInterno, 0)) / (ListaCorte.Item(z).Base + saw))
                            If ((ListaCorte.Item(z).Rotaciona) = 1) Then
                                a4temp = Math.Floor((a3 - lsobramin - If(Tir <> 0, RefiloInterno, 0)) / (ListaCorte.Item(z).Altura + saw))
                            End If
                            If (a3temp >= a4temp) = True And a3temp > 0 Then
                                If a4 = -1 Then
                                End If
                            Else
                            End If
                        End If
                    Next z
                End If
            End If
        Next i

    End Function
#End Region

    ''' <summary>
    ''' Returns how many copies of ppp(indicepeca) fit along the cut over ListaPedacos(indiceped).
    ''' The chosen orientation goes to wpecas and hpecas, and the leftover goes to Sobra. It returns
    ''' 0 when the piece cannot fit and 1 for an exact rotated fit. The tipoCorte parameter hides
    ''' the class member of the same name, because Visual Basic ignores case. rotate = False turns
    ''' off the general rotated count but not the exact-fit shortcut.
    ''' </summary>
    Private Function MaxEncaixe_Busca(ByVal ppp As List(Of Lista), ByVal indicepeca As Integer, ByVal indiceped As Integer, ByVal tipoCorte As String, Optional ByVal rotate As Boolean = True, Optional ByRef Sobra As Single = -1) As Single
        ' Any exception shows a message box, and the function returns whatever value it held at
        ' that point, 0 if none was assigned.
        Try
            ' Resets the shared outputs, so a caller sees proxPeca = -1 unless the final
            ' verification finds a better partner piece.
            qtPecaTemp = -1
            proxPeca = -1
            flagRota = False

            Dim wpeca As Single
            Dim hpeca As Single
            Dim peca_ppp As Integer
            Dim qt_pecas As Integer

            Dim wpecaT As Single
            Dim hpecaT As Single

            Dim rota_ppp As Integer
            Dim Tira As Integer

            Dim listaTemp As List(Of Lista)
            Dim qtdeTemp As Single

            Dim qtdePossivelRota0 As Single
            Dim qtdePossivelRota1 As Single

            Dim qtdePossivelSobra0 As Single = -1
            Dim qtdePossivelSobra1 As Single = -1

            Dim maxRota0 As Integer
            Dim maxRota1 As Integer

            Dim Pass As String = Nothing

            ' Overwrites the shared sheet size fields that MaxEncaixe_Chapa also writes.
            wpedaco = ListaPedacos.Item(indiceped).Base
            hpedaco = ListaPedacos.Item(indiceped).Altura

            wpeca = ppp.Item(indicepeca).Base
            hpeca = ppp.Item(indicepeca).Altura

            peca_ppp = ppp.Item(indicepeca).Id
            qt_pecas = ppp.Item(indicepeca).Quantidade
            rota_ppp = ppp.Item(indicepeca).Rotaciona
            Tira = ListaPedacos.Item(indiceped).Tira

            Dim qt_actual As Integer = 0

            ' Picks the starting orientation before any counting; the early exits return 0 and
            ' leave Sobra, wpecas and hpecas unchanged.
            If rota_ppp = 1 Then  'hab. disp.

                If wpeca <= wpedaco And hpeca <= hpedaco Then

                    ' And binds tighter than Or, so this tests whether the rotated piece matches
                    ' the sheet height or the sheet width exactly; an exact match is preferred
                    ' over the unrotated fit.
                    If (wpeca = hpedaco) And (hpeca <= wpedaco) Or (hpeca = wpedaco) And (wpeca <= hpedaco) Then  'hab disp, coloca no sentido vertical

                        wpeca = ppp.Item(indicepeca).Altura
                        hpeca = ppp.Item(indicepeca).Base

                    Else 'hab. disp, coloca no sentido horiz.

                        wpeca = ppp.Item(indicepeca).Base
                        hpeca = ppp.Item(indicepeca).Altura

                    End If

                Else ' hab disp, coloca no sent V

                    ' The piece does not fit unrotated, so it is used rotated if that fits,
                    ' otherwise the search gives up.
                    If (wpeca <= hpedaco) And (hpeca <= wpedaco) Then

                        wpeca = ppp.Item(indicepeca).Altura
                        hpeca = ppp.Item(indicepeca).Base

                    Else
                        MaxEncaixe_Busca = 0
                        Exit Function

                    End If
                End If

            Else 'hab n disp
                ' Without rotation the piece must fit as given in both sides.
                If ((wpeca > wpedaco) Or (hpeca > hpedaco)) Then
                    MaxEncaixe_Busca = 0
                    Exit Function
                End If

            End If

            ' Index gates the verification block near the end; outside these two ranges that block
            ' never runs.
            Dim chk = (Index >= 10 And Index <= 24) Or (Index >= 60 And Index <= 75)

            ' Horizontal cut: pieces are laid along wpedaco, using wpeca for the unrotated count
            ' and hpeca for the rotated one.
            If (tipoCorte = "h") Then

                Pass = "Horizontal"

                mxBaseH = 0
                mxAltuH = 0
                listaTemp = ppp.FindAll(Function(pe As Lista) pe.Base <= hpedaco And pe.Altura <= lcortemin + saw And pe.Rotaciona = 1)

                Dim mxun As Integer = 0
                If listaTemp.Count > 0 Then
                    qt_actual = listaTemp.Sum(Function(pe) pe.Quantidade)
                    mxun = qt_pecas + qt_actual
                End If


                Dim qt_pecash As Single
                Dim qt_pecash2 As Single
                Dim hp As Single
                ' Adding one saw to the space means n pieces need n * (w + saw) - saw. With
                ' wpedaco 1000, saw 4 and wpeca 246, Floor(1004 / 250) = 4.
                qt_pecash = Math.Floor((wpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (wpeca + saw))
                If ((wpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (wpeca + saw)) < qt_pecash Then qt_pecash -= 1
                If (qt_pecash >= 1) Then
                    ' Never plans more copies than the order still has (Quantidade).
                    If (qt_pecash > qt_pecas) Then qt_pecash = qt_pecas
                    qtdePossivelRota0 = (wpeca + saw) * qt_pecash - saw
                    maxRota0 = CInt(qt_pecash)

                    ' Leftover for the unrotated layout. It stays -1 when no copy fits, which
                    ' makes that orientation fail the >= 0 tests in the choice below.
                    qtdePossivelSobra0 = wpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0) - qtdePossivelRota0
                End If


                ' A side matching the sheet exactly keeps the unrotated count only; no rotated
                ' alternative is computed.
                If ((hpeca = hpedaco) Or (wpeca = wpedaco)) Then 'caso o corte seja + q ideal

                    Pass = "Horizontal"


                ElseIf hpeca = wpedaco And wpeca <= hpedaco And rota_ppp = 1 Then  'hab disp.

                    ' The rotated piece spans the full width in one copy, so the function returns
                    ' 1 at once with swapped sizes and leaves Sobra untouched.
                    flagRota = True

                    wpecas = hpeca
                    hpecas = wpeca
                    qtdeTemp = 0
                    MaxEncaixe_Busca = 1
                    Exit Function


                ElseIf ((wpeca <= hpedaco) And (hpeca <= wpedaco) And (rota_ppp = 1)) And rotate = True Then  'hab disp.

                    'carrega a lista temporaria com todas as peças que possam ser cortadas ao longo do corte
                    'se nao for disp., considera rota = 0
                    flagRota = True

                    ' Refilters candidates for the rotated case; the result feeds only mxun.
                    listaTemp = ppp.FindAll(Function(pe As Lista) pe.Base <= lcortemin + saw And pe.Altura <= hpedaco And pe.Rotaciona = 1)

                    'calcula a qtde total de pecas com rota, menos as pecas em rotação que ja foram quebradas, pois o Max encaixe so deva
                    'contabilizar as pecas q cabem na chapa
                    mxun = 0
                    If listaTemp.Count > 0 Then
                        qt_actual = listaTemp.Sum(Function(pe) pe.Quantidade)
                        mxun = qt_pecas + qt_actual
                    End If


                    Dim hp2 As Single
                    ' Same count as above but along hpeca, i.e. with the piece turned.
                    qt_pecash2 = Math.Floor((wpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (hpeca + saw))
                    If ((wpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (hpeca + saw)) < qt_pecash2 Then qt_pecash2 -= 1
                    If (qt_pecash2 >= 1) Then
                        If (qt_pecash2 > qt_pecas) Then qt_pecash2 = qt_pecas
                        qtdePossivelRota1 = (hpeca + saw) * qt_pecash2 - saw
                        maxRota1 = CInt(qt_pecash2)

                        ' Leftover for the rotated layout, compared against qtdePossivelSobra0
                        ' when choosing.
                        qtdePossivelSobra1 = wpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0) - qtdePossivelRota1
                    End If

                End If

                ' flagMsg only shows diagnostic values; the results are not affected.
                If (flagMsg = True) Then
                    MsgBox(Pass & vbCr & "Rotaciona:" & vbCr & "rh1 = " & qt_pecash & vbCr & "rh2 = " & qt_pecash2 & vbCr &
                           "qtdePossivelRota0 = " & qtdePossivelRota0 & vbCr &
                           "qtdePossivelRota1 = " & qtdePossivelRota1)
                End If

            End If

            ' Vertical cut mirrors the horizontal block, laying pieces along hpedaco, with hpeca
            ' unrotated and wpeca rotated.
            If (tipoCorte = "v") Then

                Pass = "Vertical"

                mxBaseV = 0
                mxAltuV = 0
                listaTemp = ppp.FindAll(Function(pe As Lista) pe.Altura <= wpedaco And pe.Base <= lsobramin And pe.Rotaciona = 1)

                Dim mxun As Integer = 0
                If listaTemp.Count > 0 Then
                    qt_actual = listaTemp.Sum(Function(pe) pe.Quantidade)
                    mxun = qt_pecas + qt_actual
                End If


                Dim qt_pecash As Single
                Dim qt_pecash2 As Single
                Dim hp As Single
                ' Example: hpedaco 600, saw 4, hpeca 146 gives Floor(604 / 150) = 4, occupying 4 *
                ' 150 - 4 = 596 and leaving 4.
                qt_pecash = Math.Floor((hpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (hpeca + saw))
                If ((hpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (hpeca + saw)) < qt_pecash Then qt_pecash -= 1
                If (qt_pecash >= 1) Then
                    If (qt_pecash > qt_pecas) Then qt_pecash = qt_pecas
                    qtdePossivelRota0 = (hpeca + saw) * qt_pecash - saw

                    maxRota0 = CInt(qt_pecash)

                    qtdePossivelSobra0 = hpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0) - qtdePossivelRota0
                End If

                ' Exact match of a side keeps only the unrotated count.
                If ((wpeca = wpedaco) Or (hpeca = hpedaco)) Then 'caso o corte seja + q ideal

                    Pass = "Vertical"


                ElseIf ((hpeca <= wpedaco And wpeca = hpedaco) And rota_ppp = 1) Then  'hab disp.

                    ' Exact rotated fit across the height: one copy, returned immediately.
                    flagRota = True

                    wpecas = hpeca
                    hpecas = wpeca
                    qtdeTemp = 0
                    MaxEncaixe_Busca = 1
                    Exit Function

                ElseIf ((hpeca <= wpedaco And wpeca <= hpedaco) And rota_ppp = 1) And rotate = True Then   'hab disp.
                    flagRota = True

                    listaTemp = ppp.FindAll(Function(pe As Lista) pe.Altura <= wpedaco And pe.Base <= lcortemin + saw And pe.Rotaciona = 1)

                    'calcula a qtde total de pecas com rota, menos as pecas em rotação que ja foram quebradas, pois o Max encaixe so deva
                    'contabilizar as pecas q cabem na chapa
                    mxun = 0
                    If listaTemp.Count > 0 Then
                        qt_actual = listaTemp.Sum(Function(pe) pe.Quantidade)
                        mxun = qt_pecas + qt_actual
                    End If


                    Dim hp2 As Single
                    ' Rotated count along the height, using wpeca as the length per copy.
                    qt_pecash2 = Math.Floor((hpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (wpeca + saw))
                    If ((hpedaco + saw - lsobramin - If(Tira <> 0, RefiloInterno, 0)) / (wpeca + saw)) < qt_pecash2 Then qt_pecash2 -= 1
                    If (qt_pecash2 >= 1) Then
                        If (qt_pecash2 > qt_pecas) Then qt_pecash2 = qt_pecas
                        qtdePossivelRota1 = (wpeca + saw) * qt_pecash2 - saw
                        maxRota1 = CInt(qt_pecash2)

                        qtdePossivelSobra1 = hpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0) - qtdePossivelRota1
                    End If
                End If

                If (flagMsg = True) Then
                    MsgBox(Pass & vbCr & "Rotaciona:" & vbCr & "rv1 = " & qt_pecash & vbCr & "rv2 = " & qt_pecash2 & vbCr &
                           "qtdePossivelRota0 = " & qtdePossivelRota0 & vbCr &
                           "qtdePossivelRota1 = " & qtdePossivelRota1)
                End If

            End If

            ' Without a rotated candidate the unrotated count is final, and wpecas and hpecas keep
            ' the orientation chosen earlier.
            If Not (flagRota) Then
                MaxEncaixe_Busca = maxRota0
                qtdeTemp = qtdePossivelSobra0
                wpecas = wpeca
                hpecas = hpeca
                Sobra = qtdeTemp


            Else
                ' First preference is the layout that is better on both counts: more pieces and a
                ' smaller non-negative leftover. Example: 4 copies leaving 4 against 3 copies
                ' leaving 50 picks the first.
                If maxRota0 > maxRota1 And qtdePossivelSobra0 < qtdePossivelSobra1 And qtdePossivelSobra0 >= 0 Then
                    MaxEncaixe_Busca = maxRota0
                    qtdeTemp = qtdePossivelSobra0
                    wpecas = wpeca
                    hpecas = hpeca
                    Sobra = qtdeTemp
                ElseIf maxRota1 > maxRota0 And qtdePossivelSobra1 < qtdePossivelSobra0 And qtdePossivelSobra1 >= 0 Then
                    ' The rotated layout wins outright; wpecas and hpecas get the swapped sizes.
                    MaxEncaixe_Busca = maxRota1
                    qtdeTemp = qtdePossivelSobra1
                    wpecas = hpeca
                    hpecas = wpeca
                    Sobra = qtdeTemp
                ElseIf maxRota0 > maxRota1 Then
                    ' Next, more pieces wins even if its leftover is larger.
                    MaxEncaixe_Busca = maxRota0
                    qtdeTemp = qtdePossivelSobra0
                    wpecas = wpeca
                    hpecas = hpeca
                    Sobra = qtdeTemp
                ElseIf maxRota1 > maxRota0 Then
                    MaxEncaixe_Busca = maxRota1
                    qtdeTemp = qtdePossivelSobra1
                    wpecas = hpeca
                    hpecas = wpeca
                    Sobra = qtdeTemp
                ElseIf qtdePossivelSobra0 < qtdePossivelSobra1 And qtdePossivelSobra0 >= 0 Then
                    ' With equal counts, the smaller non-negative leftover decides.
                    MaxEncaixe_Busca = maxRota0
                    qtdeTemp = qtdePossivelSobra0
                    wpecas = wpeca
                    hpecas = hpeca
                    Sobra = qtdeTemp
                ElseIf qtdePossivelSobra1 < qtdePossivelSobra0 And qtdePossivelSobra1 >= 0 Then
                    MaxEncaixe_Busca = maxRota1
                    qtdeTemp = qtdePossivelSobra1
                    wpecas = hpeca
                    hpecas = wpeca
                    Sobra = qtdeTemp
                Else
                    ' Ties or no valid leftover fall back to the unrotated layout.
                    MaxEncaixe_Busca = maxRota0
                    qtdeTemp = qtdePossivelSobra0
                    wpecas = wpeca
                    hpecas = hpeca
                    Sobra = qtdeTemp
                End If
            End If

            '--------------------------------------VERIFICAçÃO do max encaixe vetor-------------------------------------


            If qtdeTemp >= 50 And chk Then

                ' This verification runs only when the leftover is at least 50 and chk holds. It
                ' tries giving up some copies of the current piece in exchange for t copies of
                ' another piece, so that less space is left over.
                Dim maxEnc As Integer = CInt(MaxEncaixe_Busca)

                ' qtdeTemp, the leftover of the chosen layout, is the baseline any combination
                ' must beat.
                Dim sobraAtual As Single = qtdeTemp
                Dim sobraMenor As Single = qtdeTemp
                Dim sobraMenorReal As Single = qtdeTemp


                Dim sobraAtualTemp As Single = sobraAtual
                Dim maxEnBuscaTemp As Single = maxEnc
                Dim proxPecaTemp As Integer = -1
                ' Usable lengths along each direction, with the same deductions as the counts
                ' above.
                Dim wUtil As Single = wpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0)
                Dim hUtil As Single = hpedaco - lsobramin - If(Tira <> 0, RefiloInterno, 0)


                ' In the last cut phase (FasesCorte between 1 and 5) any piece that fits the sheet
                ' rotated qualifies. In earlier phases, or with FasesCorte 0, only pieces whose
                ' cut-direction side is at most lcortemin plus a kerf qualify. Otherwise listaTemp
                ' keeps the list filtered earlier.
                If Fase + 1 = FasesCorte And FasesCorte > 0 And FasesCorte <= 5 Then
                    If tipoCorte = "h" Then
                        listaTemp = ppp.FindAll(Function(c) c.Base <= hpedaco And c.Altura <= wpedaco)
                    ElseIf tipoCorte = "v" Then
                        listaTemp = ppp.FindAll(Function(c) c.Altura <= wpedaco And c.Base <= hpedaco)
                    End If

                ElseIf Fase + 1 < FasesCorte Or FasesCorte = 0 Then
                    If tipoCorte = "h" Then
                        listaTemp = ppp.FindAll(Function(c) (c.Base <= hpedaco And c.Altura <= lcortemin + saw))
                    ElseIf tipoCorte = "v" Then
                        listaTemp = ppp.FindAll(Function(c) (c.Altura <= wpedaco And c.Base <= lcortemin + saw))
                    End If
                End If

                ' Stops without changing the result when no candidate list was built.
                If IsNothing(listaTemp) Then Exit Function
                ' Tries first the candidates with the largest total area still ordered (quantity
                ' times base times height).
                listaTemp = (From c As Lista In listaTemp Order By c.Quantidade * c.Base * c.Altura Descending).ToList

                For z = 0 To listaTemp.Count - 1
                    ' Each candidate starts again from the full count of the current piece.
                    maxEnc = CInt(MaxEncaixe_Busca)

                    If listaTemp.Item(z).Quantidade > 0 Then
                        Dim t = 1
                        ' t is how many copies of the candidate are added; it can never exceed the
                        ' candidate's Quantidade.
                        While t < (listaTemp.Item(z).Quantidade + 1)

                            ' Stops once no copy of the current piece would remain.
                            If (maxEnc < 1) Or (t > listaTemp.Item(z).Quantidade) Then Exit While

                            Dim wpecastemp As Single = 0
                            Dim wptemp As Single = 0
                            Dim hpecastemp As Single = 0
                            Dim hptemp As Single = 0

                            ' -1 means this step found no usable leftover.
                            sobraAtual = -1

                            ' Both leftovers start at the baseline value, which the tests below
                            ' treat as "no fit found".
                            sobraMenor = qtdeTemp
                            sobraMenorReal = qtdeTemp

                            If (tipoCorte = "h") Then

                                ' This is the combined length of maxEnc current pieces and t
                                ' candidates, with a blade between each. It is checked against the
                                ' wpedaco less lsobramin and any RefiloInterno. Example: 1000,
                                ' lsobramin 0, no Tira,
                                ' saw 4, wpecas 246, maxEnc 3, candidate Base 240, t 1 gives 750 +
                                ' 244 - 4 = 990, leftover 10.
                                wpecastemp = ((wpecas + saw) * maxEnc)
                                ' Candidate copies laid by their Base along the width.
                                wptemp = ((listaTemp.Item(z).Base + saw) * t)
                                If wUtil - (wpecastemp + wptemp - saw) >= 0 Then
                                    sobraMenor = wUtil - (wpecastemp + wptemp - saw)
                                End If
                                ' If the candidate may rotate, it is also tried laid by its
                                ' Altura.
                                If (listaTemp.Item(z).Rotaciona = 1 And listaTemp.Item(z).Base <= hpedaco) Then
                                    hpecastemp = ((wpecas + saw) * maxEnc)
                                    hptemp = ((listaTemp.Item(z).Altura + saw) * t)

                                    If wUtil - (hpecastemp + hptemp - saw) >= 0 Then
                                        sobraMenorReal = wUtil - (hpecastemp + hptemp - saw)
                                        ' The rotated leftover counts as the main option only when
                                        ' the candidate's Base is within 10% below hpedaco, so it
                                        ' almost fills the strip height.
                                        If (listaTemp.Item(z).Base <= hpedaco) And (listaTemp.Item(z).Base >= hpedaco - (hpedaco * 0.1)) Then
                                            sobraMenor = sobraMenorReal
                                        End If
                                    End If

                                End If

                            End If

                            If (tipoCorte = "v") Then

                                ' Vertical version: current pieces by hpecas and candidates by
                                ' Altura along hUtil.
                                wpecastemp = ((hpecas + saw) * maxEnc)
                                wptemp = ((listaTemp.Item(z).Altura + saw) * t)
                                If hUtil - (wpecastemp + wptemp - saw) >= 0 Then
                                    sobraMenor = hUtil - (wpecastemp + wptemp - saw)
                                End If
                                If (listaTemp.Item(z).Rotaciona = 1 And listaTemp.Item(z).Altura <= wpedaco) Then
                                    hpecastemp = ((hpecas + saw) * maxEnc)
                                    hptemp = ((listaTemp.Item(z).Base + saw) * t)

                                    If hUtil - (hpecastemp + hptemp - saw) >= 0 Then
                                        sobraMenorReal = hUtil - (hpecastemp + hptemp - saw)
                                        If (listaTemp.Item(z).Altura <= wpedaco) And (listaTemp.Item(z).Altura >= wpedaco - (wpedaco * 0.1)) Then
                                            sobraMenor = sobraMenorReal
                                        End If
                                    End If

                                End If

                            End If

                            ' Takes the smaller of the two leftovers, skipping any still equal to
                            ' the baseline.
                            If sobraMenor <= sobraMenorReal And sobraMenor <> qtdeTemp Then
                                sobraAtual = sobraMenor
                            ElseIf sobraMenorReal <= sobraMenor And sobraMenorReal <> qtdeTemp Then
                                sobraAtual = sobraMenorReal
                            End If

                            ' Only a combination that fit moves t up; a failed step only lowers
                            ' maxEnc, which frees space for the next try.
                            If sobraAtual >= 0 Then
                                If (sobraAtual < sobraAtualTemp) Then

                                    sobraAtualTemp = sobraAtual
                                    maxEnBuscaTemp = maxEnc
                                    proxPecaTemp = listaTemp.Item(z).Id

                                    ' Stops searching all candidates once the leftover is at most
                                    ' 10% of the sheet side, e.g. 100 or less on a 1000-wide
                                    ' sheet.
                                    If (tipoCorte = "h") And (sobraAtualTemp <= wpedaco * 0.1) Then Exit For
                                    If (tipoCorte = "v") And (sobraAtualTemp <= hpedaco * 0.1) Then Exit For

                                End If

                                ' One more candidate copy is tried next, with one fewer current
                                ' copy.
                                t = t + 1
                            End If

                            ' Each pass gives up one current copy, so the loop ends after at most
                            ' the original count of passes.
                            maxEnc = maxEnc - 1
                            ' Keeps the Windows Forms interface responsive during the nested
                            ' search.
                            Application.DoEvents()
                        End While
                    End If
                    Application.DoEvents()
                Next z

                ' Results are replaced only when a combination beats the original leftover.
                If sobraAtualTemp < qtdeTemp Then
                    If flagMsg Then MsgBox("Verificação de peças" &
                          " - Id atual: " & peca_ppp & vbCr &
                          "MaxEncaixe_Busca: " & vbTab & MaxEncaixe_Busca & vbCr &
                          "Id Prox Peça: " & vbTab & proxPecaTemp & vbCr &
                          "MaxEncaixe_Busca New: " & vbTab & maxEnBuscaTemp & vbCr &
                          "sobraAtual: " & vbTab & sobraAtualTemp)
                    ' proxPeca tells the caller which piece id to place beside the current one.
                    proxPeca = proxPecaTemp

                    Sobra = sobraAtualTemp
                    ' The returned count is the reduced number of current copies; the candidate
                    ' copies t are not included in it.
                    MaxEncaixe_Busca = maxEnBuscaTemp
                End If
            End If


        Catch ex As Exception
            ' Reports the error with its stack trace and returns without rethrowing.
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
            Exit Function
        End Try

    End Function



End Class
