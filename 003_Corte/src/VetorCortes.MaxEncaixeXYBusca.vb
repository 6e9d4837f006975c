' Sizes a grid of one piece type inside a stock chunk, ListaPedacos(indiceped), for a cut run
' along the width ("h") or the height ("v"). It returns a leftover-based score, and the grid
' counts come back through QtdW and QtdH. The method first picks the piece's orientation. It then
' counts how many pieces fit along the run axis and searches for a count along the other axis,
' trying the rotated orientation when rotate is set. The result is written to shared fields:
' wpedaco/hpedaco, mxBaseH/mxAltuH or mxBaseV/mxAltuV, QtdMultH, wpecas/hpecas, flagRota and
' proxPeca. The Lista_* predicates read wpecas/hpecas, so they must run after those fields are
' set. For some Index ranges, a final pass tries to shrink the leftover by trading pieces of the
' current line for pieces of another line from ppp.
Partial Public Class VetorCortes


    ''' <summary>
    ''' Returns (leftover along the run axis × filled span on the other axis) / 1000, or 0 when the
    ''' piece fits the chunk in neither allowed orientation. Sobra is written only when the leftover
    ''' pass finds a smaller leftover; otherwise it keeps the caller's value (-1 by default).
    ''' </summary>
    Private Function MaxEncaixeXY_Busca(ByVal ppp As List(Of Lista), ByVal indicepeca As Integer, ByVal indiceped As Integer, ByRef QtdW As Integer, ByRef QtdH As Integer, ByVal tipoCorte As String, Optional ByVal rotate As Boolean = False, Optional ByRef Sobra As Single = -1) As Single

        ' Stays 0 when tipoCorte is neither "h" nor "v", and that 0 is what gets returned.
        Dim maxEncaixe_Busca As Single = 0
        Try
            ' flagRota is shared state: it is reset here and set to True only when the rotated
            ' count is actually computed, and the later choice between orientations reads it.
            flagRota = False
            wpedaco = ListaPedacos(indiceped).Base
            hpedaco = ListaPedacos(indiceped).Altura
            Dim sobraEncaixe As Single = 0
            Dim wpeca As Single
            Dim hpeca As Single
            ' qtpeca is the pieces still to place. It is overwritten by each fit count, while
            ' qtpeca_aux keeps the full demand for the comparisons further down.
            Dim qtpeca As Integer = ppp(indicepeca).Quantidade
            Dim qtpeca_aux As Integer = ppp(indicepeca).Quantidade
            ' A non-zero Tira on the chunk makes every usable length below also subtract
            ' RefiloInterno.
            Dim tiraPedaco As Integer = ListaPedacos(indiceped).Tira
            Dim qths As Integer
            Dim qtvs As Integer

            Dim maxAreaH_temp As Single = 0
            Dim maxAreaV_temp As Single = 0
            Dim resto_found As Single = 0

            Dim maxAreaH_temp_rota As Single = 0
            Dim maxAreaV_temp_rota As Single = 0
            Dim resto_found_rota As Single = 0


            Dim maxAreaH As Single = 0
            Dim maxAreaV As Single = 0
            Dim wpeca_temp As Single = 0
            Dim hpeca_temp As Single = 0

            Dim qths_rota As Integer = 0
            Dim qtvs_rota As Integer = 0

            Dim areahtotal As Single = 0
            Dim areavtotal As Single = 0

            ' Sets the working width/height (wpeca_temp, hpeca_temp), swapping Base and Altura
            ' when rotation is allowed and it helps.
            If ppp(indicepeca).Rotaciona = 1 Then

                If (ppp(indicepeca).Base <= wpedaco And ppp(indicepeca).Altura <= hpedaco) Then
                    ' When the piece fits as given but one side exactly matches the crossing chunk
                    ' side, it is swapped so that side fills the chunk exactly. Example: chunk
                    ' 1000x600, piece Base 600 / Altura 400 gives width 400, height 600.
                    If (ppp(indicepeca).Base = hpedaco And ppp(indicepeca).Altura <= wpedaco _
                    Or ppp(indicepeca).Altura = wpedaco And ppp(indicepeca).Base <= hpedaco) Then

                        wpeca_temp = ppp(indicepeca).Altura
                        hpeca_temp = ppp(indicepeca).Base

                    Else
                        wpeca_temp = ppp(indicepeca).Base
                        hpeca_temp = ppp(indicepeca).Altura

                    End If
                ElseIf ppp(indicepeca).Base <= hpedaco And ppp(indicepeca).Altura <= wpedaco Then
                    ' The piece fits only when turned, so it is used rotated.
                    wpeca_temp = ppp(indicepeca).Altura
                    hpeca_temp = ppp(indicepeca).Base

                Else
                    ' Fits neither way, so the method returns 0 before touching the mx* fields,
                    ' QtdW, QtdH or wpecas/hpecas.
                    Return 0

                End If

            Else
                ' Non-rotatable pieces must fit as given.
                If ppp(indicepeca).Base <= wpedaco And ppp(indicepeca).Altura <= hpedaco Then
                    wpeca_temp = ppp(indicepeca).Base
                    hpeca_temp = ppp(indicepeca).Altura
                Else
                    Return 0
                End If

            End If

            ' Horizontal run: pieces are laid side by side along the chunk width, and rows are
            ' stacked along the height.
            If tipoCorte = "h" Then
                mxBaseH = 0
                mxAltuH = 0

                Dim ppp_prudId_teste As List(Of Lista)

                ' Only for Maqatual 0 or 3, the demand grows by the stock of the other lines of
                ' the same material and size. On other machines the list stays Nothing and the
                ' demand is the current line's quantity alone.
                If Maqatual = 0 Or Maqatual = 3 Then
                    ppp_prudId_teste = ppp.FindAll(AddressOf Lista_vprud)
                End If

                Dim qtpecaTotalProd As Integer = 0
                If Not IsNothing(ppp_prudId_teste) Then
                    If ppp_prudId_teste.Count > 0 Then
                        qtpecaTotalProd = ((From pe In ppp_prudId_teste Select pe.Quantidade).Sum)
                        qtpeca = ppp(indicepeca).Quantidade + qtpecaTotalProd
                        qtpeca_aux = ppp(indicepeca).Quantidade + qtpecaTotalProd
                    End If

                End If

                ' Counts down from the demand to the first count that fits, so qths is the largest
                ' count not above demand. If the demand is 0 the loop never runs, and qths,
                ' maxAreaH_temp and resto_found stay 0.
                For Hs As Integer = qtpeca To 1 Step -1

                    ' A row of n pieces takes (w+saw)*n - saw, with saw only between neighbours.
                    ' Example: usable 1000-10=990, w=300, saw=4: n=4 needs 1212, n=3 needs 908, so
                    ' 3 pieces fit and resto_found=82.
                    If (((wpeca_temp + saw) * Hs) - saw) <= wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then

                        qths = Hs
                        maxAreaH_temp = (((wpeca_temp + saw) * Hs) - saw)

                        resto_found = (wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaH_temp
                        Exit For

                    End If
                    Application.DoEvents()
                Next

                ' The rotated trial is run only when the chosen orientation does not already fill
                ' the chunk height or width exactly.
                If rotate Then

                    If Not (hpeca_temp = hpedaco Or wpeca_temp = wpedaco) Then
                        ' Uses hpeca_temp as the width along the run, giving the rotated count
                        ' qths_rota and its leftover.
                        If wpeca_temp <= hpedaco And hpeca_temp <= wpedaco And ppp(indicepeca).Rotaciona = 1 Then

                            flagRota = True

                            For HsRot As Integer = qtpeca To 1 Step -1

                                If (((hpeca_temp + saw) * HsRot) - saw) <= wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then

                                    qths_rota = HsRot
                                    maxAreaH_temp_rota = (((hpeca_temp + saw) * HsRot) - saw)

                                    resto_found_rota = (wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaH_temp_rota
                                    Exit For

                                End If
                                Application.DoEvents()
                            Next

                        End If


                    End If


                End If

                ' Without a rotated trial, the unrotated count, leftover and dimensions are taken
                ' directly.
                If flagRota = False Then

                    maxAreaH = maxAreaH_temp
                    qtpeca = qths
                    areahtotal = resto_found
                    wpeca = wpeca_temp
                    hpeca = hpeca_temp

                Else

                    ' When both orientations meet the full demand, the one with the smaller
                    ' non-negative leftover wins, and ties go to the unrotated one.
                    If (qths = qtpeca_aux And qths_rota = qtpeca_aux) = True Then
                        If resto_found < resto_found_rota And resto_found >= 0 Then
                            maxAreaH = maxAreaH_temp
                            qtpeca = qths
                            areahtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf resto_found_rota < resto_found And resto_found_rota >= 0 Then
                            maxAreaH = maxAreaH_temp_rota
                            qtpeca = qths_rota
                            areahtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp
                        Else
                            maxAreaH = maxAreaH_temp
                            qtpeca = qths
                            areahtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        End If
                    Else


                        ' Otherwise an orientation that meets the demand wins, unrotated first.
                        ' Failing that, the smaller non-negative leftover wins. A rotated result
                        ' also needs at least one piece, and anything else falls back to
                        ' unrotated.
                        If qths = qtpeca_aux Then
                            maxAreaH = maxAreaH_temp
                            qtpeca = qths
                            areahtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf qths_rota = qtpeca_aux Then
                            maxAreaH = maxAreaH_temp_rota
                            qtpeca = qths_rota
                            areahtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp

                        ElseIf resto_found < resto_found_rota And resto_found >= 0 Then
                            maxAreaH = maxAreaH_temp
                            qtpeca = qths
                            areahtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf resto_found_rota < resto_found And resto_found_rota >= 0 And qths_rota > 0 Then
                            ' Choosing rotated swaps the dimensions, so wpeca/hpeca describe the
                            ' piece as it is laid.
                            maxAreaH = maxAreaH_temp_rota
                            qtpeca = qths_rota
                            areahtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp
                        Else
                            maxAreaH = maxAreaH_temp
                            qtpeca = qths
                            areahtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        End If
                    End If

                End If


                ' Clamped to 1 so the ratio below never divides by zero.
                If qtpeca <= 0 Then qtpeca = 1
                ' Stacked rows are searched only when the demand is at least twice the row count.
                ' The / is floating division, so demand 5 over 3 per row (1.67) stays at one row.
                If (qtpeca_aux / qtpeca) >= 2 Then
                    If flagMsg Then MsgBox("Id da peça = " & id & vbCrLf & "qtTemp = " & qtpeca_aux & vbCrLf & "qtpeca = " & qtpeca & vbCrLf & "Calculo em HORIZ - VERT = " & (ppp(indicepeca).Quantidade / qtpeca))
                    ' Starts at the rows needed to cover the demand and goes down to the first
                    ' stack that fits, with aumento added to its height. Example: demand 7, 3 per
                    ' row: start at 3 rows. With h=200, saw=4, usable 590 and aumento 0, 608 fails
                    ' and 404 fits, giving 2 rows.
                    For Vs As Integer = Math.Ceiling(qtpeca_aux / qtpeca) To 1 Step -1
                        If aumento + (((hpeca + saw) * Vs) - saw) <= hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then
                            qtvs = Vs
                            maxAreaV = (((hpeca + saw) * Vs) - saw)
                            areavtotal = (hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaV
                            Exit For
                        End If
                        Application.DoEvents()
                    Next
                Else
                    ' Single row. The height fit is not re-checked here, because the piece height
                    ' already passed the chunk check.
                    qtvs = 1
                    maxAreaV = (((hpeca + saw) * qtvs) - saw)
                    areavtotal = (hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaV

                End If


                QtdW = qtpeca
                ' qtvs is 0 when no stack height fit, and it is reported as one row.
                QtdH = If(qtvs = 0, 1, qtvs)


                ' When the grid holds more than the demand, a single column of all pieces is used
                ' if it takes at most half the chunk height; otherwise one row is dropped.
                ' Example: demand 5, grid 3x2, column of 5 at h=100 takes 516 > 300, so QtdH
                ' becomes 1.
                If qtpeca_aux < (QtdW * QtdH) And QtdH > 1 Then
                    If (((hpeca + saw) * qtpeca_aux) - saw) <= (hpedaco * 0.5) Then
                        QtdW = 1
                        QtdH = qtpeca_aux

                    Else
                        QtdH = QtdH - 1
                    End If
                End If

                ' Published extents of the block: row length, and the stack height plus aumento.
                mxBaseH = maxAreaH
                mxAltuH = aumento + maxAreaV
                ' Score is leftover width times stack height, using maxAreaV from the row search.
                maxEncaixe_Busca = (areahtotal * maxAreaV) / 1000
                sobraEncaixe = areahtotal

                Me.QtdMultH = (QtdW * QtdH)
                ' wpecas/hpecas must hold the laid orientation before the FindAll with
                ' Lista_hvprud below, which compares against hpecas.
                wpecas = wpeca
                hpecas = hpeca

                If (flagMsg) Then MsgBox("MaxEncaixeXY --> H | qtpeca = " & qtpeca & vbCr & "Pedaço = " & wpedaco & " x " & hpedaco & vbCr & vbCr & _
                                         "QtdW = " & QtdW & vbCr & "QtdH = " & QtdH & vbCr & "AreaH = " & maxAreaH & vbCr & "AreaV = " & maxAreaV & vbCr & vbCr & _
                                         "wpecas = " & wpecas & vbCr & "hpecas = " & hpecas)
            End If



            ' Vertical run: the mirror of "h". Pieces are stacked along the chunk height first,
            ' then repeated across the width.
            If tipoCorte = "v" Then
                mxBaseV = 0
                mxAltuV = 0

                Dim ppp_prudId_teste As List(Of Lista)

                ' Lista_hprud applies the same same-size filter as Lista_vprud.
                If Maqatual = 0 Or Maqatual = 3 Then
                    ppp_prudId_teste = ppp.FindAll(AddressOf Lista_hprud)
                End If

                Dim qtpecaTotalProd As Integer = 0

                If Not IsNothing(ppp_prudId_teste) Then
                    If ppp_prudId_teste.Count > 0 Then
                        qtpecaTotalProd = ((From pe In ppp_prudId_teste Select pe.Quantidade).Sum)
                        qtpeca = ppp(indicepeca).Quantidade + qtpecaTotalProd
                        qtpeca_aux = ppp(indicepeca).Quantidade + qtpecaTotalProd
                    End If
                End If

                ' Same descending fit search as the horizontal case, but using piece height
                ' against usable chunk height.
                For Vs As Integer = qtpeca To 1 Step -1
                    If ((hpeca_temp + saw) * Vs) - saw <= hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then

                        qtvs = Vs
                        maxAreaV_temp = (((hpeca_temp + saw) * Vs) - saw)

                        resto_found = (hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaV_temp
                        Exit For
                    End If
                    Application.DoEvents()
                Next

                If rotate Then
                    ' The rotated trial is skipped only when the piece width already equals the
                    ' chunk width, and it uses wpeca_temp as the length along the height.
                    If wpeca_temp <> wpedaco Then
                        If wpeca_temp <= hpedaco And hpeca_temp <= wpedaco And ppp(indicepeca).Rotaciona = 1 Then

                            flagRota = True

                            For HsRot As Integer = qtpeca To 1 Step -1
                                If ((wpeca_temp + saw) * HsRot) - saw <= hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then

                                    qtvs_rota = HsRot
                                    maxAreaV_temp_rota = (((wpeca_temp + saw) * HsRot) - saw)

                                    resto_found_rota = (hpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaV_temp_rota
                                    Exit For
                                End If
                                Application.DoEvents()
                            Next

                        End If
                    End If

                End If

                If flagRota = False Then

                    maxAreaV = maxAreaV_temp
                    qtpeca = qtvs
                    areavtotal = resto_found
                    wpeca = wpeca_temp
                    hpeca = hpeca_temp

                Else

                    If (qtvs = qtpeca_aux And qtvs_rota = qtpeca_aux) = True Then

                        If resto_found < resto_found_rota And resto_found >= 0 Then
                            maxAreaV = maxAreaV_temp
                            qtpeca = qtvs
                            areavtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf resto_found_rota < resto_found And resto_found_rota >= 0 Then
                            maxAreaV = maxAreaV_temp_rota
                            qtpeca = qtvs_rota
                            areavtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp
                        Else
                            maxAreaV = maxAreaV_temp
                            qtpeca = qtvs
                            areavtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        End If

                    Else

                        ' Besides meeting the demand, an orientation also wins outright when its
                        ' width equals the chunk width, unrotated checked first.
                        If qtvs = qtpeca_aux Or wpeca_temp = wpedaco Then
                            maxAreaV = maxAreaV_temp
                            qtpeca = qtvs
                            areavtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf qtvs_rota = qtpeca_aux Or hpeca_temp = wpedaco Then
                            maxAreaV = maxAreaV_temp_rota
                            qtpeca = qtvs_rota
                            areavtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp

                        ElseIf resto_found < resto_found_rota And resto_found >= 0 Then
                            maxAreaV = maxAreaV_temp
                            qtpeca = qtvs
                            areavtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        ElseIf resto_found_rota < resto_found And resto_found_rota >= 0 And qtvs_rota > 0 Then
                            maxAreaV = maxAreaV_temp_rota
                            qtpeca = qtvs_rota
                            areavtotal = resto_found_rota
                            wpeca = hpeca_temp
                            hpeca = wpeca_temp
                        Else
                            maxAreaV = maxAreaV_temp
                            qtpeca = qtvs
                            areavtotal = resto_found
                            wpeca = wpeca_temp
                            hpeca = hpeca_temp
                        End If
                    End If
                End If

                ' Same division guard as in the horizontal case.
                If qtpeca <= 0 Then qtpeca = 1

                If (qtpeca_aux / qtpeca) >= 2 Then
                    If flagMsg Then MsgBox("Id da peça = " & id & vbCrLf & "qtTemp = " & qtpeca_aux & vbCrLf & "qtpeca = " & qtpeca & vbCrLf & "Calculo em HORIZ - VERT = " & (ppp(indicepeca).Quantidade / qtpeca))
                    ' Columns are searched from ceil(demand / per-column count) down, with aumento
                    ' added to the total width.
                    For Hs As Integer = Math.Ceiling(qtpeca_aux / qtpeca) To 1 Step -1
                        If aumento + (((wpeca + saw) * Hs) - saw) <= wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0) Then
                            qths = Hs
                            maxAreaH = (((wpeca + saw) * Hs) - saw)
                            areahtotal = (wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaH
                            Exit For
                        End If

                        Application.DoEvents()
                    Next
                Else
                    qths = 1
                    maxAreaH = (((wpeca + saw) * qths) - saw)
                    areahtotal = (wpedaco - lsobramin - If(tiraPedaco <> 0, RefiloInterno, 0)) - maxAreaH


                End If


                ' QtdW is the columns (at least 1) and QtdH is the per-column count.
                QtdW = If(qths = 0, 1, qths)
                QtdH = qtpeca

                ' Mirror of the horizontal trim: a single row of all pieces is used if it takes at
                ' most half the chunk width; otherwise one column is dropped.
                If qtpeca_aux < (QtdW * QtdH) And QtdW > 1 Then
                    If (((wpeca + saw) * qtpeca_aux) - saw) <= (wpedaco * 0.5) Then
                        QtdW = qtpeca_aux
                        QtdH = 1
                    Else
                        QtdW = QtdW - 1
                    End If
                End If

                mxBaseV = aumento + maxAreaH
                mxAltuV = maxAreaV
                ' Score is leftover height times block width.
                maxEncaixe_Busca = (areavtotal * maxAreaH) / 1000
                sobraEncaixe = areavtotal

                Me.QtdMultH = (QtdW * QtdH)
                wpecas = wpeca
                hpecas = hpeca


                If (flagMsg) Then MsgBox("MaxEncaixeXY --> V | qtpeca = " & qtpeca & vbCr & "Pedaço = " & wpedaco & " x " & hpedaco & vbCr & vbCr & _
                                         "QtdW = " & QtdW & vbCr & "QtdH = " & QtdH & vbCr & "AreaH = " & maxAreaH & vbCr & "AreaV = " & maxAreaV & vbCr & vbCr & _
                                         "wpecas = " & wpecas & vbCr & "hpecas = " & hpecas)
            End If

            ' The leftover pass runs only for these Index ranges, and only when the leftover is at
            ' least 50.
            Dim tipoEspecial As Boolean = If((Index >= 10 And Index <= 24) Or (Index >= 60 And Index <= 75), True, False)


            If sobraEncaixe >= 50 And tipoEspecial Then

                Dim maiornossoarea As Single = sobraEncaixe
                Dim sobraApoio As Single = sobraEncaixe
                Dim qtpecaApoio As Integer = 0
                Dim mxApoio_Teste As Single = 0
                ' qtpecaApoio is the count along the axis that still has leftover: the run axis
                ' when it holds more than one piece, otherwise the other axis. mxApoio_Teste
                ' starts as that axis' leftover.
                If tipoCorte = "v" Then
                    If QtdH > 1 Then
                        qtpecaApoio = QtdH
                        mxApoio_Teste = areavtotal
                    Else
                        qtpecaApoio = QtdW
                        mxApoio_Teste = areahtotal
                    End If
                End If

                If tipoCorte = "h" Then
                    If QtdW > 1 Then
                        qtpecaApoio = QtdW
                        mxApoio_Teste = areahtotal
                    Else
                        qtpecaApoio = QtdH
                        mxApoio_Teste = areavtotal

                    End If


                End If

                ' sobraAtual is the best leftover so far, starting from the plain grid.
                ' qtAntMdf_teste keeps the piece count that produced it, and proxPecaTeste the Id
                ' of the other line, -1 while none is found.
                Dim sobraAtual As Single = mxApoio_Teste
                Dim qtAntMdf_teste As Single = qtpecaApoio
                Dim proxPecaTeste As Integer = -1
                Dim ppp_teste_sobra As List(Of Lista)

                ' Candidates are other lines of the same material with stock whose crossing side
                ' fits within the laid piece.
                If tipoCorte = "h" Then
                    ppp_teste_sobra = ppp.FindAll(AddressOf Lista_hvprud)

                Else
                    ppp_teste_sobra = ppp.FindAll(AddressOf Lista_vvprud)

                End If


                For i As Integer = 0 To ppp_teste_sobra.Count - 1

                    If ppp_teste_sobra(i).Quantidade > 0 Then

                        Dim b As Integer = 1

                        ' b is how many candidate pieces share the axis. A candidate with quantity
                        ' 1 never enters the loop.
                        While b < ppp_teste_sobra(i).Quantidade
                            ' Exit For leaves the whole candidate search once only one current
                            ' piece would remain.
                            If Not qtpecaApoio > 1 Then
                                Exit For
                            End If

                            Dim xMod_sob As Single = 0
                            Dim yMod_sob As Single = 0
                            Dim xMod_sob_rota As Single = 0
                            Dim yMod_sob_rota As Single = 0

                            ' -1 marks that no leftover was found for this mix.
                            mxApoio_Teste = -1

                            ' Both values reset to sobraEncaixe, which the selection below treats
                            ' as not computed.
                            maiornossoarea = sobraEncaixe
                            sobraApoio = sobraEncaixe

                            ' Along the width: qtpecaApoio current pieces plus b candidates by
                            ' Base. Example: wpedaco 1000, wpecas 300, saw 4, 3 pieces and one
                            ' candidate of Base 80 leave 1000-(912+84-4)=8.
                            If tipoCorte = "h" And QtdW > 1 Then
                                xMod_sob = ((wpecas + saw) * qtpecaApoio)
                                yMod_sob = ((ppp_teste_sobra(i).Base + saw) * b)

                                If (wpedaco - ((xMod_sob + yMod_sob) - saw)) >= 0 Then
                                    maiornossoarea = wpedaco - ((xMod_sob + yMod_sob) - saw)
                                End If

                                ' The candidate turned (Altura along the width) sets sobraApoio.
                                ' It becomes the main figure only when the candidate's Base lies
                                ' within 90–100% of the chunk height.
                                If ppp_teste_sobra(i).Rotaciona = 1 And ppp_teste_sobra(i).Base <= hpedaco Then

                                    xMod_sob_rota = ((wpecas + saw) * qtpecaApoio)
                                    yMod_sob_rota = ((ppp_teste_sobra(i).Altura + saw) * b)

                                    If (wpedaco - ((xMod_sob_rota + yMod_sob_rota) - saw)) >= 0 Then

                                        sobraApoio = (wpedaco - ((xMod_sob_rota + yMod_sob_rota) - saw))

                                        If (ppp_teste_sobra(i).Base <= hpedaco And ppp_teste_sobra(i).Base >= (hpedaco - (hpedaco * 0.1))) Then
                                            maiornossoarea = sobraApoio
                                        End If

                                    End If

                                End If
                            End If

                            ' Along the height, used for "v" and for "h" with a single column:
                            ' current pieces by hpecas, candidates by Altura, and the turned trial
                            ' gated on Altura lying within 90–100% of the chunk width.
                            If tipoCorte = "v" Or (tipoCorte = "h" And QtdW <= 1) Then
                                xMod_sob = ((hpecas + saw) * qtpecaApoio)
                                yMod_sob = ((ppp_teste_sobra(i).Altura + saw) * b)

                                If (hpedaco - ((xMod_sob + yMod_sob) - saw)) >= 0 Then
                                    maiornossoarea = hpedaco - ((xMod_sob + yMod_sob) - saw)

                                End If

                                If ppp_teste_sobra(i).Rotaciona = 1 And ppp_teste_sobra(i).Altura <= wpedaco Then

                                    xMod_sob_rota = ((hpecas + saw) * qtpecaApoio)
                                    yMod_sob_rota = ((ppp_teste_sobra(i).Base + saw) * b)

                                    If (hpedaco - ((xMod_sob_rota + yMod_sob_rota) - saw)) >= 0 Then
                                        sobraApoio = hpedaco - ((xMod_sob_rota + yMod_sob_rota) - saw)
                                        If ppp_teste_sobra(i).Altura <= wpedaco And ppp_teste_sobra(i).Altura >= (wpedaco - (wpedaco * 0.1)) Then

                                            maiornossoarea = sobraApoio

                                        End If

                                    End If

                                End If
                            End If

                            ' Takes the smaller of the two figures that differ from the reset
                            ' value. If neither differs, mxApoio_Teste stays -1.
                            If maiornossoarea <= sobraApoio And maiornossoarea <> sobraEncaixe Then
                                mxApoio_Teste = maiornossoarea
                            ElseIf sobraApoio <= maiornossoarea And sobraApoio <> sobraEncaixe Then
                                mxApoio_Teste = sobraApoio
                            End If

                            ' A fitting mix records a better leftover: the current count kept, the
                            ' candidate Id, and Sobra. The search stops early once the leftover
                            ' falls to 10% of wpedaco ("h") or of hpedaco ("v").
                            If mxApoio_Teste >= 0 Then


                                If mxApoio_Teste < sobraAtual Then
                                    sobraAtual = mxApoio_Teste
                                    qtAntMdf_teste = qtpecaApoio
                                    proxPecaTeste = ppp_teste_sobra(i).Id
                                    Sobra = sobraAtual

                                    If tipoCorte = "h" Then
                                        If Sobra <= wpedaco * 0.1 Then
                                            Exit For
                                        End If
                                    ElseIf tipoCorte = "v" Then
                                        If Sobra <= hpedaco * 0.1 Then
                                            Exit For
                                        End If
                                    End If


                                End If

                                ' Trades one current piece for one more candidate piece on the
                                ' next pass.
                                b = b + 1
                                qtpecaApoio -= 1
                            Else

                                ' Once a mix with more than one candidate has failed, more
                                ' candidates cannot fit, so this candidate is abandoned. With b=1,
                                ' only a current piece is dropped and the loop retries.
                                If b > 1 Then
                                    Exit While
                                End If
                                qtpecaApoio -= 1
                            End If
                            Application.DoEvents()
                        End While


                        ' Restores the starting count so each candidate is tried from the full
                        ' grid.
                        If tipoCorte = "v" Then
                            If QtdH > 1 Then
                                qtpecaApoio = QtdH
                            Else
                                qtpecaApoio = QtdW
                            End If
                        End If
                        If tipoCorte = "h" Then
                            If QtdW > 1 Then
                                qtpecaApoio = QtdW
                            Else
                                qtpecaApoio = QtdH
                            End If
                        End If
                    End If
                    Application.DoEvents()
                Next

                ' If the pass beat the plain leftover, the count on the adjusted axis is replaced
                ' and proxPeca names the other line. The score becomes leftover times the full
                ' crossing chunk side.
                If tipoCorte = "v" Then
                    If QtdH > 1 Then
                        If sobraAtual < areavtotal Then
                            If flagMsg Then

                                MsgBox("Verificação de peças - Id atual: " & Idatual & vbCr & "MaxEncaixe_Busca: " & vbTab & maxEncaixe_Busca &
                                   vbCr & "Prox Peça: " & vbTab & proxPecaTeste &
                                   vbCr & "MaxEncaixe_Busca New: " & vbTab & qtPecaTemp &
                                   vbCr & "sobraAtual: " & vbTab & sobraAtual, MsgBoxStyle.Exclamation)
                            End If
                            proxPeca = proxPecaTeste
                            QtdH = CInt(qtAntMdf_teste)
                            maxEncaixe_Busca = (sobraAtual * wpedaco) / 1000


                        End If
                    Else
                        If sobraAtual < areahtotal Then
                            If flagMsg Then

                                MsgBox("Verificação de peças - Id atual: " & Idatual & vbCr & "MaxEncaixe_Busca: " & vbTab & maxEncaixe_Busca &
                                   vbCr & "Prox Peça: " & vbTab & proxPecaTeste &
                                   vbCr & "MaxEncaixe_Busca New: " & vbTab & qtPecaTemp &
                                   vbCr & "sobraAtual: " & vbTab & sobraAtual)
                            End If
                            proxPeca = proxPecaTeste
                            QtdW = CInt(qtAntMdf_teste)
                            maxEncaixe_Busca = (sobraAtual * hpedaco) / 1000


                        End If
                    End If
                End If

                ' Same update for horizontal runs, with the axis chosen by whether QtdW exceeds 1.
                If tipoCorte = "h" Then
                    If QtdW > 1 Then
                        If sobraAtual < areahtotal Then
                            If flagMsg Then

                                MsgBox("Verificação de peças - Id atual: " & Idatual & vbCr & "MaxEncaixe_Busca: " & vbTab & maxEncaixe_Busca &
                                   vbCr & "Prox Peça: " & vbTab & proxPecaTeste &
                                   vbCr & "MaxEncaixe_Busca New: " & vbTab & qtPecaTemp &
                                   vbCr & "sobraAtual: " & vbTab & sobraAtual, MsgBoxStyle.Exclamation)
                            End If
                            proxPeca = proxPecaTeste
                            QtdW = CInt(qtAntMdf_teste)
                            maxEncaixe_Busca = (sobraAtual * hpedaco) / 1000

                        End If
                    Else
                        If sobraAtual < areavtotal Then
                            If flagMsg Then

                                MsgBox("Verificação de peças - Id atual: " & Idatual & vbCr & "MaxEncaixe_Busca: " & vbTab & maxEncaixe_Busca &
                                   vbCr & "Prox Peça: " & vbTab & proxPecaTeste &
                                   vbCr & "MaxEncaixe_Busca New: " & vbTab & qtPecaTemp &
                                   vbCr & "sobraAtual: " & vbTab & sobraAtual)
                            End If
                            proxPeca = proxPecaTeste
                            QtdH = CInt(qtAntMdf_teste)
                            maxEncaixe_Busca = (sobraAtual * wpedaco) / 1000

                        End If
                    End If
                End If
                ' QtdMultH is recomputed because QtdW or QtdH may have changed.
                Me.QtdMultH = (QtdW * QtdH)
            End If

        Catch ex As Exception
            ' On any exception the error is shown and the method falls through to return the score
            ' as it stood.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
        Return maxEncaixe_Busca
    End Function




    ''' <summary>
    ''' Predicates of MaxEncaixeXY_Busca over ListaPecas, measured against the current piece
    ''' ListaPecas(vlcur). The *prud ones pick the other lines of the same material and the same
    ''' size, which can share the run; hvprud and vvprud pick the other lines with stock that fit
    ''' across the strip (height for "h", width for "v") to fill its leftover.
    ''' </summary>
    Private Function Lista_vprud(ByVal l As Lista) As Boolean
        ' When vlcur is out of range, every predicate rejects all lines, so FindAll yields an
        ' empty list.
        If vlcur < 0 OrElse vlcur > ListaPecas.Count - 1 Then Return False
        Dim atual As Lista = ListaPecas(vlcur)
        ' IsNot compares references, so only the current line object itself is excluded. Equal
        ' size is an exact Single comparison.
        Return (l IsNot atual) And (l.Codigo = ccur) And (l.Quantidade > 0) And (l.Base = atual.Base) And (l.Altura = atual.Altura)
    End Function

    Private Function Lista_hprud(ByVal l As Lista) As Boolean
        ' Delegates, so "v" runs use the same same-size rule as "h" runs.
        Return Lista_vprud(l)
    End Function

    Private Function Lista_hvprud(ByVal l As Lista) As Boolean
        If vlcur < 0 OrElse vlcur > ListaPecas.Count - 1 Then Return False
        ' hpecas is the laid piece height set earlier in the same MaxEncaixeXY_Busca call.
        Return (l IsNot ListaPecas(vlcur)) And (l.Codigo = ccur) And (l.Quantidade > 0) And (l.Altura <= hpecas)
    End Function

    Private Function Lista_vvprud(ByVal l As Lista) As Boolean
        If vlcur < 0 OrElse vlcur > ListaPecas.Count - 1 Then Return False
        ' wpecas is the laid piece width from the same call.
        Return (l IsNot ListaPecas(vlcur)) And (l.Codigo = ccur) And (l.Quantidade > 0) And (l.Base <= wpecas)
    End Function

End Class
