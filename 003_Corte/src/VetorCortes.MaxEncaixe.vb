Imports System.Collections.Generic

Partial Public Class VetorCortes

    ''' <summary>
    ''' Finds the next piece in ListaPecas that fits offcut pp and loads its data into the
    ''' current-piece fields. The first search needs Base, Altura and Rotaciona all equal. If that
    ''' fails, tipo "h" matches Altura only and tipo "v" matches Base only. Any other tipo returns
    ''' False. Sizes are Single values compared with exact equality, so a tiny difference in the
    ''' stored sizes counts as no match.
    ''' </summary>
    Private Function BuscaPecaCorte(ByVal pp As Lista, ByVal tipo As String) As Boolean 'Função que busca a próxima peça do corte

        Dim ind As Integer
        Dim flagIgual As Boolean = False

        'Tenta buscar uma peça exatamente igual - comprimento, largura, sentido igual do veio da madeira e rotação

        ind = Me.ListaPecas.FindIndex(Function(peca) _
                (peca.Base = pp.Base) _
                And (peca.Altura = pp.Altura) _
                And (peca.Rotaciona = pp.Rotaciona))

        ' FindIndex returns -1 when nothing matches and otherwise the first match, so the order of
        ' ListaPecas decides which of several equal pieces is cut first.
        If ind >= 0 Then
            Me.Idatual = Nothing
            Me.vlcur = ind
            flagMultiW = 1
            flagMultiH = 1
            Me.id = Me.ListaPecas(Me.vlcur).Id
            Me.QtdW = 1
            Me.QtdH = 1
            Me.wpecaOrig = Me.ListaPecas(Me.vlcur).Base
            Me.hpecaOrig = Me.ListaPecas(Me.vlcur).Altura
            Me.descpeca = Me.ListaPecas(Me.vlcur).Descricao
            Me.area = Me.wpecaOrig * Me.hpecaOrig
            Me.rota = Me.ListaPecas(Me.vlcur).Rotaciona
            Me.QtdePeca = Me.ListaPecas(Me.vlcur).Quantidade
            Me.borda1 = Me.ListaPecas(Me.vlcur).BordaS
            Me.borda2 = Me.ListaPecas(Me.vlcur).BordaI
            Me.borda3 = Me.ListaPecas(Me.vlcur).BordaE
            Me.borda4 = Me.ListaPecas(Me.vlcur).BordaD
            Me.pecabar = Me.ListaPecas(Me.vlcur).CodigoBarra
            Me.pecaimg = Me.ListaPecas(Me.vlcur).Imagem
            Me.pecacli = Me.ListaPecas(Me.vlcur).Cliente
            Me.pecaobs = Me.ListaPecas(Me.vlcur).Obs
            Me.pecaped = Me.ListaPecas(Me.vlcur).Pedido
            Me.pecabar2 = Me.ListaPecas(Me.vlcur).CodigoBarra2
            ' Every match resets the grid to a single piece (QtdW = QtdH = 1, so both products are
            ' 1) until MaxEncaixeXY works out the real counts.
            Me.qp = 1
            Me.QtdMultH = (QtdW * QtdH)
            Me.QtdMultV = (QtdW * QtdH)
            If Me.ListaPecas(ind).Rotaciona = 1 Then
                'Se for possível inverter o sentido da peça para maximizar o encaixe
                'quando as dimensões não combinarem com a chapa ou pedaço, isto acarretará
                'na necessidade de inverter a peça/chapa/pedaço pela função realizarCorte
                If Me.wpecaOrig <> pp.Base Or Me.hpecaOrig <> pp.Altura Then
                    'caso as medidas das peças não estejam em concordância com as do pedaço,
                    'deve-se fazer com que ela seja girada caso necessário
                    'inverte-se as medidas para zerar este rótulo GIRAR_PEÇA em RealizarCorte
                    Me.wpeca = hpecaOrig
                    Me.hpeca = wpecaOrig
                Else
                    Me.wpeca = wpecaOrig
                    Me.hpeca = hpecaOrig
                End If
                ' A rotatable piece always reports a fit, whichever orientation was chosen above.
                flagIgual = True
            Else
                'Se não for rotaciona, então a peça ficará no sentido em que foi selecionada
                If Me.wpecaOrig <> pp.Base Or Me.hpecaOrig <> pp.Altura Then
                    flagIgual = False
                Else
                    flagIgual = True
                End If
            End If
        Else
            ' This runs only when no exact match exists. It relaxes the search to one shared
            ' dimension: the strip height for "h" and the strip width for "v".
            Select Case tipo
                Case "h"
                    ind = Me.ListaPecas.FindIndex(Function(peca) _
                            (peca.Altura = pp.Altura) _
                            And (peca.Rotaciona = pp.Rotaciona))

                    If ind >= 0 Then
                        Me.Idatual = Nothing
                        Me.vlcur = ind
                        flagMultiW = 1
                        flagMultiH = 1
                        Me.id = Me.ListaPecas(Me.vlcur).Id
                        Me.QtdW = 1
                        Me.QtdH = 1
                        Me.wpecaOrig = Me.ListaPecas(Me.vlcur).Base
                        Me.hpecaOrig = Me.ListaPecas(Me.vlcur).Altura
                        Me.descpeca = Me.ListaPecas(Me.vlcur).Descricao
                        Me.area = Me.wpecaOrig * Me.hpecaOrig
                        Me.rota = Me.ListaPecas(Me.vlcur).Rotaciona
                        Me.QtdePeca = Me.ListaPecas(Me.vlcur).Quantidade
                        Me.borda1 = Me.ListaPecas(Me.vlcur).BordaS
                        Me.borda2 = Me.ListaPecas(Me.vlcur).BordaI
                        Me.borda3 = Me.ListaPecas(Me.vlcur).BordaE
                        Me.borda4 = Me.ListaPecas(Me.vlcur).BordaD
                        Me.pecabar = Me.ListaPecas(Me.vlcur).CodigoBarra
                        Me.pecaimg = Me.ListaPecas(Me.vlcur).Imagem
                        Me.pecacli = Me.ListaPecas(Me.vlcur).Cliente
                        Me.pecaobs = Me.ListaPecas(Me.vlcur).Obs
                        Me.pecaped = Me.ListaPecas(Me.vlcur).Pedido
                        Me.pecabar2 = Me.ListaPecas(Me.vlcur).CodigoBarra2
                        Me.qp = 1
                        Me.QtdMultH = (QtdW * QtdH)
                        Me.QtdMultV = (QtdW * QtdH)
                        If Me.ListaPecas(ind).Rotaciona = 1 Then
                            'Se for possível inverter o sentido da peça para maximizar o encaixe
                            'quando as dimensões não combinarem com a chapa ou pedaço, isto acarretará
                            'na necessidade de inverter a peça/chapa/pedaço pela função realizarCorte
                            If Me.hpecaOrig <> pp.Altura Then
                                'caso as medidas das peças não estejam em concordância com as do pedaço,
                                'deve-se fazer com que ela seja girada caso necessário
                                'inverte-se as medidas para zerar este rótulo GIRAR_PEÇA em RealizarCorte
                                Me.wpeca = hpecaOrig
                                Me.hpeca = wpecaOrig
                            Else
                                Me.wpeca = wpecaOrig
                                Me.hpeca = hpecaOrig
                            End If
                            flagIgual = True
                        Else
                            'Se não for rotaciona, então a peça ficará no sentido em que foi selecionada
                            If Me.hpecaOrig <> pp.Altura Then
                                flagIgual = False
                            Else
                                flagIgual = True
                            End If
                        End If
                    Else
                        ' No piece shares the strip height, so the current-piece fields keep
                        ' whatever the previous call left in them.
                        flagIgual = False
                    End If

                Case "v"

                    ind = Me.ListaPecas.FindIndex(Function(peca) _
                            (peca.Base = pp.Base) _
                            And (peca.Rotaciona = pp.Rotaciona))

                    If ind >= 0 Then
                        Me.Idatual = Nothing
                        Me.vlcur = ind
                        flagMultiW = 1
                        flagMultiH = 1
                        Me.id = Me.ListaPecas(Me.vlcur).Id
                        Me.QtdW = 1
                        Me.QtdH = 1
                        Me.wpecaOrig = Me.ListaPecas(Me.vlcur).Base
                        Me.hpecaOrig = Me.ListaPecas(Me.vlcur).Altura
                        Me.descpeca = Me.ListaPecas(Me.vlcur).Descricao
                        Me.area = Me.wpecaOrig * Me.hpecaOrig
                        Me.rota = Me.ListaPecas(Me.vlcur).Rotaciona
                        Me.QtdePeca = Me.ListaPecas(Me.vlcur).Quantidade
                        Me.borda1 = Me.ListaPecas(Me.vlcur).BordaS
                        Me.borda2 = Me.ListaPecas(Me.vlcur).BordaI
                        Me.borda3 = Me.ListaPecas(Me.vlcur).BordaE
                        Me.borda4 = Me.ListaPecas(Me.vlcur).BordaD
                        Me.pecabar = Me.ListaPecas(Me.vlcur).CodigoBarra
                        Me.pecaimg = Me.ListaPecas(Me.vlcur).Imagem
                        Me.pecacli = Me.ListaPecas(Me.vlcur).Cliente
                        Me.pecaobs = Me.ListaPecas(Me.vlcur).Obs
                        Me.pecaped = Me.ListaPecas(Me.vlcur).Pedido
                        Me.pecabar2 = Me.ListaPecas(Me.vlcur).CodigoBarra2
                        Me.qp = 1
                        Me.QtdMultH = (QtdW * QtdH)
                        Me.QtdMultV = (QtdW * QtdH)
                        If Me.ListaPecas(ind).Rotaciona = 1 Then
                            'Se for possível inverter o sentido da peça para maximizar o encaixe
                            'quando as dimensões não combinarem com a chapa ou pedaço, isto acarretará
                            'na necessidade de inverter a peça/chapa/pedaço pela função realizarCorte
                            If Me.wpecaOrig <> pp.Base Then
                                'caso as medidas das peças não estejam em concordância com as do pedaço,
                                'deve-se fazer com que ela seja girada caso necessário
                                'inverte-se as medidas para zerar este rótulo GIRAR_PEÇA em RealizarCorte
                                Me.wpeca = hpecaOrig
                                Me.hpeca = wpecaOrig
                            Else
                                Me.wpeca = wpecaOrig
                                Me.hpeca = hpecaOrig
                            End If
                            flagIgual = True
                        Else
                            'Se não for rotaciona, então a peça ficará no sentido em que foi selecionada
                            If Me.wpecaOrig <> pp.Base Then
                                flagIgual = False
                            Else
                                flagIgual = True
                            End If
                        End If
                    Else
                        flagIgual = False
                    End If
            End Select
        End If

        Return flagIgual

    End Function


    ''' <summary>
    ''' Counts how many copies of the piece fit in one row of the offcut: along wpedaco for "h" and
    ''' along hpedaco for "v". Each copy takes its length plus one saw kerf, except the last.
    ''' Example: wpedaco 2750, piece 500, saw 4, lsobramin 10, Tira 0. Six copies use 3020, which is
    ''' too long. Five copies use 2516 and leave 234, so the result is 5. The chosen orientation is
    ''' left in wpecas/hpecas.
    ''' </summary>
    Private Function MaxEncaixe(ByVal indicepeca As Integer, ByVal indiceped As Integer, ByVal tipoCorte As String) As Integer


        flagRota = False
        Dim pedprincipal As Single = ListaPecas(indicepeca).Base
        Dim peprincipal As Single = ListaPecas(indicepeca).Altura
        Dim qtpeca As Integer = ListaPecas(indicepeca).Quantidade
        Dim tira As Integer = ListaPedacos(indiceped).Tira
        Dim werp As Single = pedprincipal
        Dim herp As Single = peprincipal
        Dim mxcorte As Integer = qtpeca
        Dim comp As Single = 0.0
        Dim comp2 As Single = 0.0
        Dim sobra As Single = 0.0
        Dim sobra2 As Single = 0.0
        Dim itens As Integer = mxcorte
        Dim mxcorte2 As Integer = mxcorte
        Dim sentido As String = Nothing
        Dim identpe As Integer = ListaPecas(indicepeca).Id
        Dim listaRota As List(Of Lista)
        Dim sumTrecho As Integer = 0

        If tipoCorte = "h" Then
            'Primeiro será feito o calculo sem inverter as dimensões da peça
            If rota = 1 Then
                If ListaPecas(indicepeca).Base = pedprincipal And ListaPecas(indicepeca).Altura = peprincipal Then

                    ' With rotation allowed, a piece that does not fit as stored is swapped before
                    ' counting. Without rotation, such a piece returns 0 (280, 344).
                    If pedprincipal > Me.wpedaco Or peprincipal > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Altura
                        peprincipal = ListaPecas(indicepeca).Base
                    End If
                Else
                    If peprincipal > Me.wpedaco Or pedprincipal > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Base
                        peprincipal = ListaPecas(indicepeca).Altura
                    End If
                End If
            Else
                If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                    ListaPecas(indicepeca).Altura > Me.hpedaco Then

                    Return 0
                End If
            End If

            ' The upper bound for the count is qtpeca plus the summed Quantidade of every entry
            ' with the same Id. This sum includes the entry at indicepeca itself.
            listaRota = Me.ListaPecas.FindAll(Function(pe) pe.Id = identpe)

            If listaRota.Count > 0 Then
                sumTrecho = listaRota.Sum(Function(pe) pe.Quantidade)
                mxcorte = qtpeca + sumTrecho
            End If

            ' Counts down from the upper bound and stops at the first count whose leftover reaches
            ' lsobramin. RefiloInterno is added to that minimum when the offcut has a non-zero
            ' Tira. If no count fits, a VB For loop leaves the counter at 0. If the bound is below
            ' 1, the body never runs and itens keeps the bound.
            For itens = mxcorte To 1 Step -1
                'Aqui é testado se pode colocar mais peças
                comp = (pedprincipal + saw) * itens
                sobra = Me.wpedaco - (comp - saw)
                If sobra >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                    'para o calculo assim que a sobra atinja o mínimo
                    Exit For
                End If
            Next

            'Checa se o sentido rota é no comprimento ou na largura(altura) da peça
            'testa somente girar as peças principais
            If peprincipal = Me.hpedaco Or pedprincipal = Me.wpedaco Then
                sentido = "Horizontal"
            ElseIf pedprincipal <= Me.hpedaco - lsobramin And peprincipal <= Me.wpedaco - lsobramin And rota = 1 Then
                Me.flagRota = True
                'testa colocar peças girando
                listaRota = Me.ListaPecas.FindAll(Function(pe) pe.Id = identpe)
                If listaRota.Count > 0 Then
                    sumTrecho = listaRota.Sum(Function(pe) pe.Quantidade)
                    mxcorte = qtpeca + sumTrecho
                End If
                ' mxcorte2 also ends at 0 when nothing fits rotated, so the unrotated count wins
                ' the comparison below.
                For mxcorte2 = mxcorte To 1 Step -1
                    'Aqui é testado se pode colocar mais peças girando a peça principal
                    comp2 = (peprincipal + saw) * mxcorte2
                    sobra2 = Me.wpedaco - (comp2 - saw)
                    If sobra2 >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                        'para o calculo assim que a sobra atinja o mínimo
                        Exit For
                    End If
                Next
            End If
            sentido = "Horizontal"
        End If
        ' Same steps as "h", but the row runs along hpedaco, using Altura unrotated and Base
        ' rotated.
        If tipoCorte = "v" Then
            'Primeiro será feito o calculo sem inverter as dimensões da peça
            If rota = 1 Then
                If ListaPecas(indicepeca).Base = pedprincipal And ListaPecas(indicepeca).Altura = peprincipal Then

                    If pedprincipal > Me.wpedaco Or peprincipal > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Altura
                        peprincipal = ListaPecas(indicepeca).Base
                    End If
                Else
                    If peprincipal > Me.wpedaco Or pedprincipal > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Base
                        peprincipal = ListaPecas(indicepeca).Altura
                    End If
                End If
            Else
                If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                    ListaPecas(indicepeca).Altura > Me.hpedaco Then

                    Return 0
                End If
            End If

            listaRota = Me.ListaPecas.FindAll(Function(pe) pe.Id = identpe)

            If listaRota.Count > 0 Then
                sumTrecho = listaRota.Sum(Function(pe) pe.Quantidade)
                mxcorte = qtpeca + sumTrecho
            End If

            For itens = mxcorte To 1 Step -1
                'Aqui é testado se pode colocar mais peças
                comp = (peprincipal + saw) * itens
                sobra = Me.hpedaco - (comp - saw)
                If sobra >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                    'para o calculo assim que a sobra atinja o mínimo
                    Exit For
                End If
            Next

            'Checa se o sentido rota é no comprimento ou na largura(altura) da peça
            'testa somente girar as peças principais dando uma mudança de sentido
            If pedprincipal = Me.wpedaco Or peprincipal = Me.hpedaco Then
                'Não pode colocar peça girando
                sentido = "Vertical"
            ElseIf peprincipal <= Me.wpedaco - lsobramin And pedprincipal <= Me.hpedaco - lsobramin And rota = 1 Then
                flagRota = True
                'testa colocar peças girando
                listaRota = Me.ListaPecas.FindAll(Function(pe) pe.Id = identpe)

                If listaRota.Count > 0 Then
                    sumTrecho = listaRota.Sum(Function(pe) pe.Quantidade)
                    mxcorte = qtpeca + sumTrecho
                End If

                For mxcorte2 = mxcorte To 1 Step -1
                    'Aqui é testado se pode colocar mais peças girando a peça principal
                    'nos 3 cortes exige que o girar seja no comprimento para obter um sobra
                    'com comprimento maior
                    comp2 = (pedprincipal + saw) * mxcorte2
                    sobra2 = Me.hpedaco - (comp2 - saw)
                    If sobra2 >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                        'para o calculo assim que a sobra atinja o mínimo
                        Exit For
                    End If
                Next
            End If
            sentido = "Vertical"
        End If
        ' Choosing an orientation: the higher count wins. On a tie, the orientation with the
        ' smaller leftover that still meets lsobramin wins. Otherwise the unrotated orientation is
        ' kept. werp and herp follow the choice.
        If Not flagRota Then

            MaxEncaixe = itens
            werp = pedprincipal
            herp = peprincipal

            If sentido = "Horizontal" Then
                MaxSobraHoriz = sobra
            ElseIf sentido = "Vertical" Then
                MaxSobraVert = sobra
            End If

        ElseIf mxcorte2 < itens Then
            MaxEncaixe = itens
            werp = pedprincipal
            herp = peprincipal

            If sentido = "Horizontal" Then
                MaxSobraHoriz = sobra
            ElseIf sentido = "Vertical" Then
                MaxSobraVert = sobra
            End If

        ElseIf itens < mxcorte2 Then
            MaxEncaixe = mxcorte2
            werp = peprincipal
            herp = pedprincipal

            If sentido = "Horizontal" Then
                MaxSobraHoriz = sobra2
            ElseIf sentido = "Vertical" Then
                MaxSobraVert = sobra2
            End If

        ElseIf sobra < sobra2 And sobra >= lsobramin Then
            MaxEncaixe = itens
            werp = pedprincipal
            herp = peprincipal

        ElseIf sobra2 < sobra And sobra2 >= lsobramin Then
            MaxEncaixe = mxcorte2
            werp = peprincipal
            herp = pedprincipal
        Else
            MaxEncaixe = itens
            werp = pedprincipal
            herp = peprincipal
        End If

        If sentido = "Horizontal" Then
            MaxSobraHoriz = If(flagRota AndAlso werp = peprincipal, sobra2, sobra)
        ElseIf sentido = "Vertical" Then
            MaxSobraVert = If(flagRota AndAlso werp = peprincipal, sobra2, sobra)
        End If

        'esse valor de werp e herp são sempre de uma peça para as duas a serem cortadas
        wpecas = werp
        hpecas = herp
        Return MaxEncaixe

    End Function

    ''' <summary>
    ''' Works out a grid of pieces for the offcut. First it finds the count in a row, as in
    ''' MaxEncaixe. Then it finds how many such rows to stack in the other direction. The counts are
    ''' written to the ByRef QtdW and QtdH, which hide the fields of the same names inside this
    ''' method. The return value is the chosen row length times ptComp3, and each factor includes one trailing saw
    ''' kerf.
    ''' </summary>
    Private Function MaxEncaixeXY(ByVal indicepeca As Integer, ByVal indiceped As Integer, ByRef QtdW As Integer, ByRef QtdH As Integer, ByVal tipoCorte As String) As Single
        Try
            flagRota = False
            Dim pedprincipal As Single = ListaPecas(indicepeca).Base
            Dim peprincipal As Single = ListaPecas(indicepeca).Altura
            Dim qtpeca As Integer = ListaPecas(indicepeca).Quantidade
            Dim tira As Integer = ListaPedacos(indiceped).Tira
            Dim werp As Single = pedprincipal
            Dim herp As Single = peprincipal
            Dim mxcorte As Integer = qtpeca
            Dim qtW1 As Integer = 1
            Dim ptComp As Single = 0.0
            Dim ptComp2 As Single = 0.0
            Dim ptComp3 As Single = 0.0
            Dim ptSobra As Single = 0.0
            Dim ptSobra2 As Single = 0.0
            Dim qt1 As Integer = 0
            Dim qt2 As Integer = 0
            Dim qt3 As Integer = 0
            Dim identpe As Integer = ListaPecas(indicepeca).Id
            Dim sumTrecho As Integer = 0
            Dim ListaPed As List(Of Lista) = Nothing

            If tipoCorte = "h" Then
                'Primeiro será feito o calculo sem inverter as dimensões da peça
                If rota = 1 Then
                    If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                        ListaPecas(indicepeca).Altura > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Altura
                        peprincipal = ListaPecas(indicepeca).Base

                    End If
                Else
                    If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                        ListaPecas(indicepeca).Altura > Me.hpedaco Then

                        Return 0.0
                    End If
                End If

                ' Here the upper bound adds the quantities of the entries with a different Id, and
                ' only for Maqatual 0 or 3.
                If Maqatual = 0 Or Maqatual = 3 Then
                    ListaPed = ListaPecas.FindAll(Function(pe) pe.Id <> identpe)
                End If

                If ListaPed IsNot Nothing AndAlso ListaPed.Count > 0 Then

                    sumTrecho = ListaPed.Sum(Function(pe) pe.Quantidade)
                    mxcorte = qtpeca + sumTrecho

                End If

                For qt1 = mxcorte To 1 Step -1
                    'Aqui é testado se pode colocar mais peças
                    ptComp = (pedprincipal + saw) * qt1
                    ptSobra = Me.wpedaco - (ptComp - saw)
                    ' With flagMsg set, every tested count opens a modal message box, which stops
                    ' the calculation until it is closed.
                    If flagMsg Then
                        MsgBox("Horiz - Qtde testada: " & qt1 & " | Comprimento da Qtde testada: " & ptComp & " | Sobra result.: " & ptSobra)
                    End If
                    If ptSobra >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                        'para o calculo assim que a sobra atinja o mínimo
                        Exit For
                    End If
                Next

                'Checa se o sentido rota é no comprimento ou na largura(altura) da peça
                'testa somente girar as peças principais
                If peprincipal <> Me.hpedaco AndAlso (pedprincipal <= Me.hpedaco - lsobramin And peprincipal <= Me.wpedaco - lsobramin And rota = 1) Then

                    flagRota = True
                    'testa colocar peças girando
                    For qt2 = mxcorte To 1 Step -1
                        'Aqui é testado se pode colocar mais peças girando a peça principal
                        ptComp2 = (peprincipal + saw) * qt2
                        ptSobra2 = Me.wpedaco - (ptComp2 - saw)
                        If flagMsg Then
                            MsgBox("Horiz - Qtde testada: " & qt2 & " | Comprimento da Qtde testada: " & ptComp2 & " | Sobra result.: " & ptSobra2)
                        End If

                        If ptSobra2 >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                            'para o calculo assim que a sobra atinja o mínimo
                            Exit For
                        End If
                    Next
                End If

                ' This choice differs from MaxEncaixe. An orientation whose count equals qtpeca
                ' exactly is preferred. After that comes the smaller leftover, and ties keep the
                ' unrotated piece. A larger count does not win by itself.
                If Not flagRota Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf qt1 = qtpeca Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf qt2 = qtpeca Then
                    mxcorte = qt2
                    werp = peprincipal
                    herp = pedprincipal
                ElseIf ptSobra < ptSobra2 Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf ptSobra2 < ptSobra Then
                    mxcorte = qt2
                    werp = peprincipal
                    herp = pedprincipal
                Else
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                End If

                ' The count is forced to at least 1 even when nothing fit, so the division at 571
                ' never divides by zero and the grid is never empty.
                If mxcorte <= 0 Then
                    mxcorte = 1
                End If

                ' The / operator gives a Double here, so rows are stacked only when the pieces
                ' need at least two full rows. Example: qtpeca 12 with 5 per row gives 2.4, so up
                ' to Ceiling(2.4) = 3 rows are tested. qtpeca 8 with 5 per row gives 1.6, so a
                ' single row is used.
                If mxcorte > 1 And qtpeca / mxcorte >= 2 Then
                    If flagMsg Then
                        MsgBox("Id da peça = " & id & vbCrLf & _
                               "qtp = " & qtpeca & vbCrLf & _
                               "qtpeca = " & mxcorte & vbCrLf & _
                               "Calculo em HORIZ - VERT = " & qtpeca / mxcorte)
                    End If
                    qtW1 = CInt(Math.Ceiling(qtpeca / mxcorte))
                    For qt3 = qtW1 To 1 Step -1
                        ' For "h" the rows stack along hpedaco using herp. For "v" (705) they
                        ' stack along wpedaco using werp. The same kerf and minimum-leftover rule
                        ' applies.
                        ptComp3 = (herp + saw) * qt3
                        If Me.hpedaco - (ptComp3 - saw) >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                            Exit For
                        End If
                    Next
                Else
                    qt3 = 1
                    ptComp3 = herp + saw
                End If

                QtdW = mxcorte
                ' qt3 is 0 when no row count met the leftover rule, and 0 is treated as one row.
                QtdH = If(qt3 = 0, 1, qt3)
                ' Drops one row when the grid holds more than qtpeca. QtdH starts at most at
                ' Ceiling(qtpeca / QtdW), so one step is enough. Example: 12 pieces, 5 per row, 3
                ' rows = 15, so 2 rows = 10. A single row is kept even if QtdW alone exceeds
                ' qtpeca.
                If (qtpeca < (QtdW * QtdH)) And QtdH > 1 Then
                    QtdH = QtdH - 1
                End If
                ' QtdMultH holds the grid total for "h". QtdMultV (719) holds it for "v".
                QtdMultH = (QtdW * QtdH)

                If flagMsg Then
                    MsgBox("QtdW = " & QtdW & " QtdH = " & QtdH & " QtdMultH = " & (QtdW * QtdH))
                End If

                MaxEncaixeXY = If(werp = pedprincipal, ptComp, ptComp2) * ptComp3
            End If

            ' Mirror of the "h" branch. The row runs along hpedaco and the rows stack along
            ' wpedaco, so QtdW and QtdH swap roles.
            If tipoCorte = "v" Then
                'Primeiro será feito o calculo sem inverter as dimensões da peça
                If rota = 1 Then
                    If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                        ListaPecas(indicepeca).Altura > Me.hpedaco Then
                        pedprincipal = ListaPecas(indicepeca).Altura
                        peprincipal = ListaPecas(indicepeca).Base

                    End If
                Else
                    If ListaPecas(indicepeca).Base > Me.wpedaco Or _
                        ListaPecas(indicepeca).Altura > Me.hpedaco Then

                        Return 0.0
                    End If
                End If

                If Maqatual = 0 Or Maqatual = 3 Then
                    ListaPed = ListaPecas.FindAll(Function(pe) pe.Id <> identpe)
                End If

                If ListaPed IsNot Nothing AndAlso ListaPed.Count > 0 Then

                    sumTrecho = ListaPed.Sum(Function(pe) pe.Quantidade)
                    mxcorte = qtpeca + sumTrecho

                End If

                For qt1 = mxcorte To 1 Step -1
                    'Aqui é testado se pode colocar mais peças
                    ptComp = (peprincipal + saw) * qt1
                    ptSobra = Me.hpedaco - (ptComp - saw)
                    If flagMsg Then
                        MsgBox("Verti - Qtde testada: " & qt1 & " | Comprimento da Qtde testada: " & ptComp & " | Sobra result.: " & ptSobra)
                    End If
                    If ptSobra >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                        'para o calculo assim que a sobra atinja o mínimo
                        Exit For
                    End If
                Next

                ' Rotation is skipped when the piece already spans the full offcut width.
                If pedprincipal <> Me.wpedaco AndAlso (peprincipal <= Me.wpedaco - lsobramin And pedprincipal <= Me.hpedaco - lsobramin _
                    And rota = 1) Then

                    flagRota = True
                    For qt2 = mxcorte To 1 Step -1
                        'Aqui é testado se pode colocar mais peças girando a peça principal
                        'nos 3 cortes exige que o girar seja no comprimento para obter um sobra
                        'com comprimento maior
                        ptComp2 = (pedprincipal + saw) * qt2
                        ptSobra2 = Me.hpedaco - (ptComp2 - saw)
                        If flagMsg Then
                            MsgBox("Verti - Qtde testada: " & qt2 & " | Comprimento da Qtde testada: " & ptComp2 & " | Sobra result.: " & ptSobra2)
                        End If

                        If ptSobra2 >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                            'para o calculo assim que a sobra atinja o mínimo
                            Exit For
                        End If
                    Next

                End If

                If Not flagRota Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf qt1 = qtpeca Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf qt2 = qtpeca Then
                    mxcorte = qt2
                    werp = peprincipal
                    herp = pedprincipal
                ElseIf ptSobra < ptSobra2 Then
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                ElseIf ptSobra2 < ptSobra Then
                    mxcorte = qt2
                    werp = peprincipal
                    herp = pedprincipal
                Else
                    mxcorte = qt1
                    werp = pedprincipal
                    herp = peprincipal
                End If

                If mxcorte <= 0 Then
                    mxcorte = 1
                End If

                If mxcorte > 1 And qtpeca / mxcorte >= 2 Then
                    If flagMsg Then
                        MsgBox("Id da peça = " & id & vbCrLf & _
                           "qtp = " & qtpeca & vbCrLf & _
                           "qtpeca = " & mxcorte & vbCrLf & _
                           "Calculo em VERTI - HORIZ = " & qtpeca / mxcorte)
                    End If
                    qtW1 = CInt(Math.Ceiling(qtpeca / mxcorte))
                    For qt3 = qtW1 To 1 Step -1
                        ptComp3 = (werp + saw) * qt3
                        If Me.wpedaco - (ptComp3 - saw) >= lsobramin + (If(tira <> 0, RefiloInterno, 0)) Then
                            Exit For
                        End If
                    Next
                Else
                    qt3 = 1
                    ptComp3 = werp + saw
                End If

                QtdW = If(qt3 = 0, 1, qt3)
                QtdH = mxcorte
                ' Same single-step trim as 591, applied to the stacked direction QtdW.
                If (qtpeca < (QtdW * QtdH)) And QtdW > 1 Then
                    QtdW = QtdW - 1
                End If
                QtdMultV = (QtdW * QtdH)
                If flagMsg Then
                    MsgBox("QtdW = " & QtdW & " QtdH = " & QtdH & " QtdMultH = " & (QtdW * QtdH))
                End If

                MaxEncaixeXY = If(werp = pedprincipal, ptComp, ptComp2) * ptComp3
            End If

            'esse valor de werp e herp são sempre de uma peça para as duas a serem cortadas
            wpecas = werp
            hpecas = herp
        Catch ex As Exception
            ' Any error is only shown to the user. The function then returns the value assigned so
            ' far (0 if none), and wpecas and hpecas are not updated.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical)
        End Try

    End Function

End Class
