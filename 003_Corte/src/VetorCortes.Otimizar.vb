Imports System.Threading

Partial Public Class VetorCortes


    ''' <summary>
    ''' Resets the totals, then places pieces of material Codigo on one stock sheet or offcut.
    ''' Afterwards it totals used, leftover and wasted area, missing pieces and cuts, and sets
    ''' _Otimizado when done.
    ''' </summary>
    Private Sub Otimizar()

        ' Stays False until one of the two finishing paths sets it.
        _Otimizado = False
        p = 0
        ' Half of saw. For example, saw 4 gives 2.
        aligns = saw / 2
        ccur = Codigo
        flagOtimizar = False '= global agora
        CopiaLista()

        descteste = " "
        Fase = 0
        Percent = 0
        Prss = 0
        qp = 0
        flgBase = False
        flgAltura = False
        flgrever = 0
        lista = 0
        flagEncx = 0
        countV = 0
        mmm = 0
        QtdeChapas = 0
        CsobraUtil = 0
        wChRx = 0
        hChRy = 0
        RxTemp = RX
        RyTemp = RY
        _PecasFaltantes = 0
        AreaFaltante = 0
        AreaUtilizada = 0
        AreaSobrante = 0
        Desperdicio = 0
        PecasTotal = 0
        ChapasTotal = 0
        QtdSobra = 0
        QtdChapa = 0
        flagTemSobras = False

        ' Set so the first pass of the loop opens a sheet or offcut.
        flagInitChapa = True

        ' Without Refilar no trim is applied. The sheet keeps its full size and the first area
        ' starts at offset 0. RX and RY are this candidate's copies.
        If Not Refilar Then
            RX = 0
            RY = 0
        End If

        Dim idxSobra As Integer = 0
        Dim retalhoSobra As Integer = 0

        '######################################################################################## MAIN ###################################################################
        '##################################################################################################################################################################
        While (ListaPecasCount(ccur) > 0) 'Verifica se existe alguma peça com esse CÓDIGO na lista PRINCIPAL;

            ' Reset for every pass of the While loop.
            qp = 0

            '##################################################################################################################################################################
L0:
            Do 'Loop que é executado, até não ter mais peças para serem encaixadas (ou seja, enquando existem peças + no vetor ListaPecas...)
                '>>>>>> ************************************************************************************************************************** <<<<<<
                'LOOP DE CRIAÇÃO DE CHAPA; PASSO 0 !
                '>>>>>> ************************************************************************************************************************** <<<<<<
                indexSob = -1
                'Se a flag de "Inicializar nova chapa" estiver marcada...
                If flagInitChapa = True Then

                    ' Offcuts are tried before a new sheet. The first match wins: the same code
                    ' (trimmed, case-insensitive), not marked used, and with stock left. Taking
                    ' one lowers Quantidade, and at zero it is marked Usado = 1.
                    For ctSobra As Integer = 0 To ListaSobras.Count - 1
                        If Trim(LCase(ListaSobras(ctSobra).Codigo)) = Trim(LCase(ccur)) And ListaSobras(ctSobra).Usado = 0 And ListaSobras(ctSobra).Quantidade > 0 Then
                            Dim sob As Integer = ctSobra
                            Dim baseSobra As Single = ListaSobras(ctSobra).Base
                            Dim alturaSobra As Single = ListaSobras(ctSobra).Altura
                            ' This test checks only that some piece of material ccur exists in
                            ' ListaPecas. The comparison is exact here, not trimmed or
                            ' case-insensitive like the one above.
                            If Not IsNothing(ListaPecas.Find(Function(ByVal peca As Lista) peca.Codigo = ccur)) Then
                                idxSobra = sob
                                indexSob = ctSobra
                                flagTemSobras = True
                                ListaSobras(ctSobra).Quantidade -= 1
                                If ListaSobras(ctSobra).Quantidade = 0 Then
                                    ListaSobras(ctSobra).Usado = 1
                                End If
                                retalhoSobra = ListaSobras(ctSobra).Retalho
                                Exit For
                            End If
                        End If
                    Next

                    ' flagTemSobras stays True from the loop only when an offcut was taken.
                    If indexSob = -1 Then flagTemSobras = False

                    RxTemp = RX
                    RyTemp = RY

                    If flagTemSobras = True Then
                        Idsobra = ListaSobras(idxSobra).Index
                        wChapa = ListaSobras(idxSobra).Base
                        hChapa = ListaSobras(idxSobra).Altura
                        flagUtilizandoSobra = True
                        flagTemSobras = False
                        Issobra = 1
                        ' With RefilarSobras the trim is taken off the offcut as well. Without it
                        ' the trim offsets become 0, so the offcut is used from its edge.
                        If RefilarSobras Then
                            If RX > 0 Then wChapa -= RX
                            If RY > 0 Then hChapa -= RY
                        Else
                            RxTemp = 0
                            RyTemp = 0
                        End If
                        PrimeiroCorte = 0
                        QtdChapa += 1
                        TipoSobra = Nothing
                        ' Passes the offcut's untrimmed Base and Altura and its Retalho number,
                        ' where a new sheet passes its running count QtdChapa.
                        SetChapa(p, ccur, retalhoSobra, ListaSobras(idxSobra).Base, ListaSobras(idxSobra).Altura, i, i, PrimeiroCorte, Issobra, Idsobra)
                    Else

                        Idsobra = -1
                        Issobra = 0

                        flagUtilizandoSobra = False
                        wChapa = BaseChapa
                        hChapa = AlturaChapa

                        If RX > 0 Then
                            wChapa -= RX
                        End If
                        If RY > 0 Then
                            hChapa -= RY
                        End If

                        PrimeiroCorte = 0 '0 = Não / 1 = Sim
                        QtdChapa += 1
                        TipoSobra = Nothing
                        SetChapa(p, ccur, QtdChapa, BaseChapa, AlturaChapa, i, i, PrimeiroCorte, Issobra, Idsobra)

                    End If

                    ' Area uses the trimmed size divided by 1,000,000. For example, 2750 x 1830
                    ' gives 5.0325.
                    AreaChapa = (wChapa * hChapa) / 1000 / 1000

                    Fase = 0

                    ChapasTotal = QtdChapa

                    ' The whole sheet becomes the first free area, at phase 0. Its index is kept
                    ' in TiraAtual.
                    TiraAtual = SetPedaco(p, ccur, QtdChapa, 0, QtdSobra, wChapa, hChapa, RxTemp, RyTemp, Fase, 0, i)

                    ' Cleared so later passes of the Do loop place pieces on this sheet instead of
                    ' opening another one.
                    flagInitChapa = False

                    flagRx = False
                    flagRy = False
                    flagCorte = False


                End If


                '>>>>>> ************************************************************************************************************************** <<<<<<
                'LOOP ENQUANTO MAIS ALTERNATIVAS... PASSO 3 !
                '>>>>>> ************************************************************************************************************************** <<<<<<

                Dim b1 As Integer = -1

                Try 'Tenta encontrar um espaço para encaixe no próprio pedaço de CHAPA (Que inicialmente é inteira! Peça MAIOR do que o pedaço (espaço), ou igual);

                    ' If TiraAtual is out of range, every free area is searched instead, through
                    ' RecorteAtual(-1, ...).
                    If TiraAtual > -1 And TiraAtual <= ListaPedacos.Count - 1 Then

                        If ListaPedacos(TiraAtual).Id = "0" Then 'No começo do processo, ou seja, na primeira chapa, sempre será pedaço ID = 0... (Depois vai formando pedaços com IDs sequênciais;

                            If VerificaEncaixes(ccur, ListaPedacos(TiraAtual).Base, ListaPedacos(TiraAtual).Altura, ListaPedacos(TiraAtual).Fase, ListaPedacos(TiraAtual).Tira) > -1 Then

                                indicepedaco = TiraAtual

                                'Função que verifica se existe algum pedaço que tem dimensão maior que a peça;
                                'Return... (Retorna o índice do pedaço que foi encontrado, OU -1 caso não seja encontrado nenhum pedaço com dimensões > (OU =) a peça) 
                                b1 = RecorteAtual(TiraAtual, p, ccur, 0)

                                ' RecorteAtual may point to a different free area than the current
                                ' strip. In that case placement moves there.
                                If b1 <> TiraAtual And b1 > -1 Then
                                    'Encontrou um índice !... (Não será corte da própria tira, mas sim de outro pedaço;
                                    If flagMsg Then MsgBox(" THREAD = " & Index & " (((1- TiraAtual > -1))) Encontrou pedaços com tamanhos utilizáveis!" & vbCrLf & "USAR: b1 = " & b1 & " Dimensão: " & ListaPedacos(b1).Base & " x " & ListaPedacos(b1).Altura & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & ListaPedacos(TiraAtual).Base & " x " & ListaPedacos(TiraAtual).Altura)
                                    indicepedaco = b1
                                End If

                            Else

                                b1 = RecorteAtual(-1, p, ccur, 0) 'No primeiro passo, a tira atual será sempre o PASSO 0, ou seja, a própria chapa;

                                If b1 > -1 Then
                                    'Encontrou um índice !...
                                    If flagMsg Then MsgBox(" THREAD = " & Index & " (((2- TiraAtual > -1))) Encontrou pedaços com tamanhos utilizáveis!" & vbCrLf & "USAR: b1 = " & b1 & " Dimensão: " & ListaPedacos(b1).Base & " x " & ListaPedacos(b1).Altura & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & ListaPedacos(TiraAtual).Base & " x " & ListaPedacos(TiraAtual).Altura)
                                    indicepedaco = b1
                                Else
                                    If flagMsg Then MsgBox(" THREAD = " & Index & " (((3- TiraAtual > -1))) Não encontrou pedaços com tamanhos utilizáveis!" & vbCrLf & "b1 = " & "-1" & " Dimensão: " & "0" & " x " & "0" & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & ListaPedacos(TiraAtual).Base & " x " & ListaPedacos(TiraAtual).Altura)
                                    ' No usable area is left on this sheet, so placement stops.
                                    Exit Do
                                End If

                            End If

                        Else

                            indicepedaco = RecorteAtual(-1, p, ccur, 0)

                            If indicepedaco > -1 Then
                                'Encontrou um índice !...
                                If flagMsg Then MsgBox(" THREAD = " & Index & " (((4- ListaPedacos(TiraAtual).Id <> 0))) Encontrou pedaços com tamanhos utilizáveis (Quando TiraAtual é <> 0)!" & vbCrLf & "USAR: indicepedaco = " & indicepedaco & " Dimensão: " & ListaPedacos(indicepedaco).Base & " x " & ListaPedacos(indicepedaco).Altura & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & ListaPedacos(TiraAtual).Base & " x " & ListaPedacos(TiraAtual).Altura)
                            Else
                                If flagMsg Then MsgBox(" THREAD = " & Index & " (((5- ListaPedacos(TiraAtual).Id <> 0))) Não encontrou pedaços com tamanhos utilizáveis!" & vbCrLf & "indicepedaco = " & "-1" & " Dimensão: " & "0" & " x " & "0" & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & ListaPedacos(TiraAtual).Base & " x " & ListaPedacos(TiraAtual).Altura)
                                Exit Do
                            End If


                        End If
                    Else

                        indicepedaco = RecorteAtual(-1, p, ccur, 0)

                        If indicepedaco > -1 Then
                            'Encontrou um índice !...
                            If flagMsg Then MsgBox(" THREAD = " & Index & " (((6- TiraAtual = -1)))  Encontrou pedaços com tamanhos utilizáveis (Quando TiraAtual é <> 0)!" & vbCrLf & "USAR: indicepedaco = " & indicepedaco & " Dimensão: " & ListaPedacos(indicepedaco).Base & " x " & ListaPedacos(indicepedaco).Altura & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & "0" & " x " & "0")
                        Else
                            If flagMsg Then MsgBox(" THREAD = " & Index & " (((7- TiraAtual = -1))) Não encontrou pedaços com tamanhos utilizáveis!" & vbCrLf & "b1 = " & "-1" & " Dimensão: " & "0" & " x " & "0" & vbCrLf & "Tira = " & TiraAtual & " Dimensão: " & "0" & " x " & "0")
                            Exit Do
                        End If

                    End If

                Catch ex As Exception
                    ' An error is shown and the pass goes on with whatever indicepedaco already
                    ' holds.
                    MsgBox(ex.Message)
                End Try

                'SE OS PEDAÇOS TIVEREM COM INDICE = -1 então assume que terminou...
                If indicepedaco = -1 OrElse ListaPedacos(indicepedaco).Id <> "0" Then GoTo L0
                '###########################################################################################################################################################################################################
                '###########################################################################################################################################################################################################
                'PASSO >> 5 //// VERIFICAÇÃO SE TEM PEÇAS PARA ENCAIXE ///////////////////////////////////////////////////////////////////////////////////////

                psX = ListaPedacos(indicepedaco).X
                psY = ListaPedacos(indicepedaco).Y

                'no Primeiro Passo, o PEÇAO é o lugar da própria CHAPA (Espaço inteiro, e as ingormações que eu capturo do Pedaçao neste momento é a sua própria altura x largura...
                wpedaco = ListaPedacos(indicepedaco).Base
                hpedaco = ListaPedacos(indicepedaco).Altura
                Fase = ListaPedacos(indicepedaco).Fase
                TipoTira = ListaPedacos(indicepedaco).Tira
                ir = ListaPedacos(indicepedaco).Plano

                ' Strip types above 2 are handled as vertical strips. Negative types pass through
                ' unchanged to CortesCombinados.
                If TipoTira > 2 Then
                    TipoTira = 2
                End If


                ' A preselected piece id is used only if the piece fits the chosen area. When
                ' Rotaciona is 1, either orientation may fit. Otherwise BuscarPeca picks the
                ' piece. proxPeca is cleared so the preselection applies to one pass only.
                If proxPeca <> -1 Then
                    Prox = ListaPecas.FindIndex(Function(peca) peca.Id = proxPeca)
                    wpecas = ListaPecas(Prox).Base
                    hpecas = ListaPecas(Prox).Altura

                    proxPeca = -1

                    If ListaPecas(Prox).Rotaciona = 1 Then
                        If (wpecas <= wpedaco And hpecas <= hpedaco) Or (hpecas <= wpedaco And wpecas <= hpedaco) Then
                        Else
                            Prox = BuscarPeca(indicepedaco, ccur, TipoTira)
                        End If
                    Else
                        If wpecas <= wpedaco And hpecas <= hpedaco Then
                        Else
                            Prox = BuscarPeca(indicepedaco, ccur, TipoTira)
                        End If
                    End If
                Else
                    Prox = BuscarPeca(indicepedaco, ccur, TipoTira)
                End If

                ' A result of -1 means no remaining piece fits any area, which ends placement.
                If Prox > -1 Then

                    Idatual = Nothing

                    vlcur = Prox

                    flagMultiW = 1
                    flagMultiH = 1

                    id = ListaPecas(vlcur).Id
                    wpeca = wpecas
                    hpeca = hpecas
                    wpecaAnt = wpeca
                    hpecaAnt = hpeca
                    wpecaOrig = ListaPecas(vlcur).Base
                    hpecaOrig = ListaPecas(vlcur).Altura
                    descpeca = ListaPecas(vlcur).Descricao
                    area = wpeca * hpeca
                    rota = ListaPecas(vlcur).Rotaciona
                    QtdePeca = ListaPecas(vlcur).Quantidade
                    borda1 = ListaPecas(vlcur).BordaS
                    borda2 = ListaPecas(vlcur).BordaI
                    borda3 = ListaPecas(vlcur).BordaE
                    borda4 = ListaPecas(vlcur).BordaD
                    pecabar = ListaPecas(vlcur).CodigoBarra
                    pecaimg = ListaPecas(vlcur).Imagem
                    pecacli = ListaPecas(vlcur).Cliente
                    pecaobs = ListaPecas(vlcur).Obs
                    pecaped = ListaPecas(vlcur).Pedido
                    pecabar2 = ListaPecas(vlcur).CodigoBarra2

                    ' The second orientation is the swapped one only if the swap fits the area.
                    ' For example, a 600 x 400 piece in a 500 x 700 area gives 400 x 600.
                    ' Otherwise both orientations are the same.
                    If rota = 1 Then
                        wpeca1 = wpeca
                        hpeca1 = hpeca

                        If wpeca <= hpedaco And hpeca <= wpedaco Then
                            wpeca2 = hpeca
                            hpeca2 = wpeca
                        Else
                            wpeca2 = wpeca
                            hpeca2 = hpeca
                        End If
                    Else
                        wpeca1 = wpeca
                        hpeca1 = hpeca
                        wpeca2 = wpeca
                        hpeca2 = hpeca
                    End If

                    qp = 1
                    ' Both counts start from the same product QtdW * QtdH.
                    QtdMultH = QtdW * QtdH
                    QtdMultV = QtdW * QtdH

                    If flagMsg Then MsgBox(" THREAD = " & Index & " (PEÇA) PEÇA ENCONTRADA PARA ENCAIXE: " & vbCrLf & "Passo: " & p & vbCrLf & "Codigo Ch: " & ccur & vbCrLf & "Contador Ch: " & QtdChapa & vbCrLf & "Id peça: " & id & vbCrLf & "Descrição: " & descpeca & vbCrLf & "Base: " & wpeca & vbCrLf & "Altura: " & hpeca & vbCrLf & "Qtde: " & QtdePeca & vbCrLf & "Rotaciona: " & rota & vbCrLf)

                Else
                    'Else Não existem peças para encaixes !...
                    If flagMsg Then MsgBox("Não encontrou espaços para encaixe")
                    Exit Do
                End If

                '__________________________________________________________________________________________________________________________________________
                'Proximo >>> PASSO >>> ENTENDER COMO  O ALGORITMO DE ENCAIXES FUNCIONA:

                'PASSO ---> 0 (CHAPA INTEIRA)
                '____________________________
                'Algoritmo de encaixes (SE, E SOMENTE SE, a CHAPA INTEIRA estiver totalmente disponível para encaixes (pois ela será a primeira do algoritmo de cortes), e ela será sempre o PASSO 0;
                'Depois que ela assume o PASSO 0, eu já passo a utilizar TIRAS ou PEDAÇOS daí pra frente...
                'Existem 3 TIPOS de tiras disponíveis para encaixes durante o algoritmo de CORTES:
                '1- TIPO (1) --> Corte no SENTIDO HORIZONTAL;
                '2- TIPO (2) --> Corte no SENTIDO VERTICAL;
                '3- TIPO (0) --> Corte nos 2 SENTIDOS (Horiz. e Vert.), que é o caso da CHAPA INTEIRA, e de SOBRAS também...
                'Sempre que é criado uma chapa (TIRA do tipo 3) o PASSO 0 é o total disponível 100% para realizar encaixes);
                'Quando é encontrada uma peça para encaixe, obviamente ela é do tamanho total da chapa ou menor, e é realziado então o corte no sentido indicado na TIRA inicial do PASSO 0.
                'Com isso, é gerado 2 PEDAÇOS para o PASSO 1;
                '1- Uma TIRA do mesmo TIPO da TIRA do PASSO 0, onde esta TIRA (1) será utilizada para encaixes no PASSO ACIMA (2);
                '2- Outra TIRA de sentido oposto à TIRA (1) do PASSO 1, que será uma sobra que apenas "acompanha" aquele corte que foi realizado, mas que conterá a informação daquele corte realizado, para que seja possível desfazer posteriormente.

                'PASSO ---> 1 (TIRAS 1 e 2)
                '____________________________
                'No mesmo momento em que é criado o PASSO 1, são criadas 2 TIRAS com as informações sobre as dimensões;
                'Como já foi citado acima, as informações ficam armazenadas nos 2 PEDAÇOS, independentemente se é um ESPAÇO para encaixes (Formando TIRAS ou outros PEDAÇOS do TIPO (1) ou (2)), SOBRA;
                'No PASSO 1, as TIRAS tem as seguintes informações:
                'TIRA 1 = TD = TIRA Direita > Dimensões da TIRA 1, sendo estão de acordo com os cálculos do PASSO 0;
                'TIRA 2 = TE = TIRA Esquerda > Gerada com o TAMANHO DA CHAPA, ou seja, é uma SOBRA dos cortes efetuados e só possuirá dimensões ao final da LINHA DE CORTE, quando será fechado este PASSO 1, e sendo a segunda sobra do PASSO 0 (que seria a primeira), assumirá o valor do PEDAÇO :)

                'PASSO ---> 2 (TIRAS 3 e 4)
                '____________________________
                'No mesmo momento em que é criado o PASSO 1, são criadas 2 TIRAS com as informações sobre as dimensões;
                'Como já foi citado acima, as informações ficam armazenadas nos 2 PEDAÇOS, independentemente se é um ESPAÇO para encaixes (Formando TIRAS ou outros PEDAÇOS do TIPO (1) ou (2)), SOBRA;
                'No Passo 1, as TIRAS tem as seguintes informações:
                'TIRA 3 = TD = TIRA Direita > Dimensões da TIRA 3, que será defininitiva! (Não irá mais sofrer alterações durante o TRATAMENTO DESTE PASSO);
                'TIRA 4 = TE = TIRA Esquerda > Esta TIRA será defininitiva apenas ao final do TRATAMENTO desta TIRA (3), quando então será fechada a linha de corte desta tira. Neste momento em diante, tanto o PEDAÇO 3 como o PEDAÇO 4 assumirão as dimensões da ALTURA desta nova LINHA DE CORTE criada neste instante;

                If flagMsg Then MsgBox(" THREAD = " & Index & " INICIANDO TENTATIVA DE ENCAIXAR A PEÇA:" & vbCrLf & vbCrLf & "INDICE DO PEDAÇO PARA ENCAIXAR: " & indicepedaco & vbCrLf & "PASSO: " & p & vbCrLf & "MATERIAL: " & ccur & vbCrLf & "BASE DO PEDAÇO: " & wpedaco & vbCrLf & "ALTURA DO PEDAÇO: " & hpedaco & vbCrLf & "Pos X: " & psX & vbCrLf & "Pos Y: " & psY & vbCrLf & "TIPO DE TIRA: " & TipoTira & vbCrLf & "ID DA PLACA: " & ir & vbCrLf & vbCrLf & "___________________________________" & vbCrLf & "ID DA PEÇA: " & id & vbCrLf & "QTD FALTANTE: " & QtdePeca & vbCrLf & "DETALHE DA PEÇA: " & descpeca & vbCrLf & "BASE DA PEÇA: " & wpeca & vbCrLf & "ALTURA DA PEÇA: " & hpeca, MsgBoxStyle.Exclamation)

                ' TipoCorte 1 cuts horizontally, 2 vertically and 0 combines both directions.
                Dim restantes As Integer = ListaPecas.Sum(Function(pe) pe.Quantidade)
                If TipoCorte = 1 Then
                    CortesHorizontais(p, mmm, indicepedaco, qp, encx)
                End If 'Fim se corte Horizontal ou Combinado

                'Considera o que já foi realizado anteriormente, e segue para tramtar o corte VERTICAL (Na base do Pedaço original - dimensões Vertical da chapa inteira !

                If TipoCorte = 2 Then
                    CortesVerticais(p, mmm, indicepedaco, qp, encx)
                End If 'Fim corte Vertical

                If TipoCorte = 0 Then
                    CortesCombinados(p, mmm, indicepedaco, qp, encx)
                End If

                ' A pass that placed no piece would only repeat itself on this area: the sheet ends.
                If ListaPecas.Sum(Function(pe) pe.Quantidade) = restantes Then Exit Do

                ' Continue While leaves the Do loop and goes back to the While test, so placement
                ' goes on only while pieces of this material remain. qp is reset and the next Do
                ' pass starts again. flagInitChapa stays False, so the next pass keeps working on
                ' the same sheet or offcut.
                Continue While

            Loop

            If ListaPecasCount(ccur) > 0 Then
                ' Pieces still remain, so the next call must pick a fresh area.
                TiraAtual = -1
                If flagMsg Then MsgBox("Index = " & Index & " Concluiu a chapa!")
            End If

            ' This line is reached only through an Exit Do, when no free area or no fitting piece
            ' is found, or a pass places nothing. That ends the While loop, so one call plans at
            ' most one sheet or offcut.
            Exit While

        End While

        'PEÇAS RESTANTES QUE SOBRARAM, DEVEM SER FEITAS APENAS MANUAL...
        'NÃO CONSIDERAR AS PEÇAS RESTANTES...
        'APENAS AS SOBRAS QUE FICARAM...

        AreaChapa = (wChapa * hChapa) / 1000 / 1000

        '##########################################################################################################################################################################################################
        '##########################################################################################################################################################################################################
        'FINALIZOU OTIMIZAÇÃO....
        Dim indices As Integer = 0
        ' This list takes leftovers of every material code, unlike the loop below, which filters
        ' on ccur.
        Dim ListaMaioresPedacos As List(Of Pedaco) = ListaPedacos.FindAll(Function(c) c.Id = "0" Or c.Id = "s" Or c.Id = "su").ToList

        If Not IsNothing(ListaMaioresPedacos) AndAlso ListaMaioresPedacos.Count > 0 Then
            Dim _mMaiorComprimento As Single = ListaMaioresPedacos.Max(Function(c) c.Base)
            Dim _mMaiorAltura As Single = ListaMaioresPedacos.Max(Function(c) c.Altura)

            ' Keeps the larger of the longest base and the tallest height. For example, max base
            ' 1200 and max height 1500 give 1500.
            If _mMaiorAltura > _mMaiorComprimento Then
                _MaiorComprimento = _mMaiorAltura
            Else
                _MaiorComprimento = _mMaiorComprimento
            End If

        End If

        ' Entries with Id "0", "s" or "su" count as leftovers. Numeric ids other than "0" count as
        ' placed pieces. Any other id is counted in neither total.
        For indices = 0 To ListaPedacos.Count - 1
            If ListaPedacos(indices).Codigo = ccur And (ListaPedacos(indices).Id = "0" Or ListaPedacos(indices).Id = "s" Or ListaPedacos(indices).Id = "su") Then
                SobrasC += 1

                AreaSobrante += ((ListaPedacos(indices).Base * ListaPedacos(indices).Altura) / 1000 / 1000)

                ' The running maximum is seeded only when entry 0 is itself a leftover. Otherwise
                ' it starts from the value _MaiorSobra already holds.
                If indices = 0 Then
                    _MaiorSobra = ((ListaPedacos(indices).Base * ListaPedacos(indices).Altura) / 1000 / 1000)
                Else
                    If ((ListaPedacos(indices).Base * ListaPedacos(indices).Altura) / 1000 / 1000) > _MaiorSobra Then
                        _MaiorSobra = ((ListaPedacos(indices).Base * ListaPedacos(indices).Altura) / 1000 / 1000)
                    End If
                End If


            End If

            If IsNumeric(ListaPedacos(indices).Id) AndAlso (ListaPedacos(indices).Codigo = ccur And ListaPedacos(indices).Id <> "0" And ListaPedacos(indices).Id <> "s" And ListaPedacos(indices).Id <> "su") Then

                AreaUtilizada += ((ListaPedacos(indices).Base * ListaPedacos(indices).Altura) / 1000 / 1000)
                PecasTotal += 1

            End If

            If ListaPedacos(indices).Fase > _FaseMax Then
                _FaseMax += 1
            End If


        Next

        ' The sum built in the loop above is replaced here. Leftover becomes everything on the
        ' sheet that was not used, measured against the trimmed sheet area.
        AreaSobrante = AreaChapa - AreaUtilizada

        ' Used and leftover become percentages of AreaChapa. For example, 3.2 used out of 5.0
        ' gives 64.0, leftover 1.8 gives 36.0, and the waste below comes out as 0.0.
        AreaUtilizada = Math.Round((AreaUtilizada * 100) / AreaChapa, 1)
        AreaSobrante = Math.Round((AreaSobrante * 100) / AreaChapa, 1)

        Desperdicio = Math.Round((100 - AreaUtilizada - AreaSobrante), 1)

        ' QtdCortes is not zeroed in this method, so cuts on plan i add to any earlier count.
        For i5 As Integer = 0 To ListaCortes.Count - 1
            If ListaCortes(i5).Plano = i Then
                QtdCortes += 1
            End If
        Next
        '=======================================================================================================================================
        '=======================================================================================================================================
        If PecasTotal = 0 AndAlso Issobra = 1 Then
            ' An offcut that received no pieces is taken out: its whole-area entry at index 0 is
            ' removed, and its entry in this candidate's ListaSobras gets the offcut back and is
            ' marked Usado, so later passes skip it (the chosen candidate's list replaces the
            ' stock afterwards). idxSobra still holds it when a later pass reset indexSob. The
            ' method then returns before the missing-piece totals are counted.
            ListaPedacos.RemoveAt(0)
            ListaSobras(idxSobra).Quantidade += 1
            ListaSobras(idxSobra).Usado = 1

            _Otimizado = True

            Exit Sub
        Else
            ' Identical sheets are grouped only for a new sheet (not an offcut) and only while
            ' pieces remain. The result goes to _Duplicatas.
            If flagUtilizandoSobra = False And ListaPecasCount(ccur) > 0 Then
                Dim chapas As Integer = AgruparChapasCorte(ccur, QtdChapa, ir)
                _Duplicatas = chapas
            End If
        End If

        ' Counts what is left to cut for this material. For example, a 600 x 400 piece with
        ' quantity 3 adds 3 pieces and 0.72 area, rounded to 4 places per entry.
        For ict As Integer = 0 To ListaPecas.Count - 1
            If ListaPecas(ict).Codigo = ccur AndAlso ListaPecas(ict).Quantidade > 0 Then
                _PecasFaltantes += ListaPecas(ict).Quantidade
                AreaFaltante += Math.Round(((ListaPecas(ict).Base * ListaPecas(ict).Altura * ListaPecas(ict).Quantidade) / 1000000), 4)
            End If
        Next

        _Otimizado = True

    End Sub


    'Algoritmo de CORTES DE chapas 100% = inteiras // TIRAS // PEDAÇOS !
    Private Sub CortesCombinados(ByVal p As Integer, ByRef mmm As Integer, ByRef indicepedaco As Integer, ByRef qp As Integer, ByRef encx As Boolean)

        ' Two-phase cutting overrides the strip type completely.
        If FasesCorte = 2 Then
            Algoritmo_2Fases()
        Else

            Select Case TipoTira
                Case -2, -1, 0
                    ' An area equal to the trimmed sheet or offcut is a whole board. The listed
                    ' Index values force the horizontal or vertical whole-board method.
                    If wpedaco = wChapa And hpedaco = hChapa Then

                        If Index = 7 Or Index = 14 Or Index = 22 Then 'Sentido Horizontal (Retilíneo);
                            Algoritmo_PlacaInteira_Horizontal()
                        ElseIf Index = 8 Or Index = 16 Or Index = 24 Then
                            Algoritmo_PlacaInteira_Vertical()
                        Else
                            Algoritmo_PlacaInteira()
                        End If

                    ElseIf wpedaco = wChapa Or TipoTira = -1 Then
                        ' Width is checked first, so a full-width area goes horizontal even when
                        ' TipoTira is -2.
                        Algoritmo_PlacaHorizontal()
                    ElseIf hpedaco = hChapa Or TipoTira = -2 Then
                        Algoritmo_PlacaVertical()
                    Else
                        Algoritmo_PlacaInteira()
                    End If

                    'TIRAs (Que fará tratamentos diferentes, para os estilos de corte = 1 ou 2;
                Case 1 'Tira - Corte HORIZONTAL;
                    Algoritmo_TiraHorizontal()
                Case 2 'Tira - Corte VERTICAL;
                    Algoritmo_TiraVertical()

            End Select
        End If
    End Sub

End Class
