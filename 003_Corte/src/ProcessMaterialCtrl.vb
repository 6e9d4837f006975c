' Plans the cutting of one material on a worker thread. It first copies the shared global lists
' into its own, then runs rounds: each round launches 30 VetorCortes candidate layouts on the
' remaining pieces, waits for all of them, picks one by the strategy set in Index and adopts that
' candidate's lists as the new state. Rounds go on until no piece of the material's code has a
' positive quantity left. Progress goes to the OtimizadorCtrl form, through Invoke when off the UI
' thread, using the counters OtiPrss, OtiProgress and OtiPercent. At the end it counts sheets,
' turns used, leftover and wasted area into percentages and marks leftovers that meet the
' material's minimums; the caller starts Trd and watches Finalizado.
Imports System.Threading
Public Class ProcessMaterialCtrl

    ''' <summary>
    ''' Form whose lbPercent label and ProgressBar1 show progress; it is also the target of the
    ''' Invoke calls made from the worker thread.
    ''' </summary>
    Dim frm As OtimizadorCtrl
    ''' <summary>
    ''' Selection strategy for each round's best candidate: 1, 2 and 3 take their own branches in
    ''' OtimizarMaterial and any other value takes the default tie-break. The value 2 also changes
    ''' how shared edges are weighed.
    ''' </summary>
    Public Index As Integer = 0
    ''' <summary>
    ''' Working lists owned by this instance. CopiarVetores fills them from the global lists, every
    ''' VetorCortes candidate receives them, and AtualizarVetores overwrites or extends them after
    ''' each round.
    ''' </summary>
    Public ListaPecas As List(Of Lista)
    Public ListaChapas As List(Of Chapa)
    Public ListaPedacos As List(Of Pedaco)
    Public ListaCortes As List(Of Corte)
    Public ListaFitas As List(Of Borda)
    Public ListaSobras As List(Of Sobra)
    Public MyColagem As Colagem
    ''' <summary>
    ''' Position of this run's material in xListaMateriais; it fixes the Codigo that every list is
    ''' filtered by.
    ''' </summary>
    Dim indiceMat0 As Integer = 0
    ''' <summary>
    ''' Copied from flagMensagens1 when OtimizarMaterial starts; when set, message boxes appear
    ''' during the wait for candidates and at the end.
    ''' </summary>
    Dim flagMsg As Boolean = False
    ''' <summary>
    ''' Number of VetorCortes candidates launched per round.
    ''' </summary>
    Dim QtdPassos As Integer = 30
    ''' <summary>
    ''' Round counter, passed to each candidate as Irr and raised after a layout is adopted.
    ''' </summary>
    Dim i As Integer = 0

    Dim wpedaco As Single = 0
    Dim hpedaco As Single = 0
    ''' <summary>
    ''' Running sum in m² of every sheet planned by the adopted candidates; it is the denominator of
    ''' the final percentages.
    ''' </summary>
    Dim AreaChapa As Single = 0
    ''' <summary>
    ''' AreaSobrante and AreaUtilizada are first summed in m² after the loop and then turned into
    ''' percentages of AreaChapa; Desperdicio is what is left of 100.
    ''' </summary>
    Public AreaSobrante As Single = 0
    Public Desperdicio As Single = 0
    Public AreaUtilizada As Single = 0
    ''' <summary>
    ''' Count of sheets of this material with eSobra = 0 in ListaChapas once the rounds are over.
    ''' </summary>
    Public ChapasTotal As Integer = 0
    ''' <summary>
    ''' Created in the constructor but not started there; the caller starts it to run Executar.
    ''' </summary>
    Public Trd As Thread
    ''' <summary>
    ''' Set True only as the last step of OtimizarMaterial, after all totals are written, so a
    ''' watcher can read them once it sees True.
    ''' </summary>
    Public Finalizado As Boolean = False

    ''' <summary>
    ''' Sets up empty working lists and the thread but copies no data; the copying happens in
    ''' Executar, on the new thread.
    ''' </summary>
    Sub New(ByVal ind As Integer, indMat As Integer, oti As OtimizadorCtrl)
        Index = ind
        indiceMat0 = indMat
        frm = oti
        ListaChapas = New List(Of Chapa)
        ListaPecas = New List(Of Lista)
        ListaPedacos = New List(Of Pedaco)
        ListaFitas = New List(Of Borda)
        ListaCortes = New List(Of Corte)
        ListaSobras = New List(Of Sobra)
        MyColagem = New Colagem
        ' Writes the global xColagem before CopiarVetores copies it into MyColagem, so the copied
        ' Valor is valorscolagem.
        xColagem.Valor = valorscolagem
        Finalizado = False
        Trd = New Thread(AddressOf Executar)

    End Sub

    ''' <summary>
    ''' Thread entry. CopiarVetores must come first, because OtimizarMaterial and its candidates
    ''' work only on this instance's lists.
    ''' </summary>
    Private Sub Executar()
        CopiarVetores()
        OtimizarMaterial()
    End Sub

    ''' <summary>
    ''' Runs rounds for one material until its pieces are used up, then computes the totals. The
    ''' material record is read once into locals, so later changes to xListaMateriais during the run
    ''' are not seen.
    ''' </summary>
    Public Sub OtimizarMaterial()
        flagMsg = flagMensagens1
        Dim Codigo As String = xListaMateriais(indiceMat0).Codigo
        Dim Descric As String = xListaMateriais(indiceMat0).Descricao
        Dim Base As Single = xListaMateriais(indiceMat0).Base
        Dim Altura As Single = xListaMateriais(indiceMat0).Altura
        Dim Espessura As Single = xListaMateriais(indiceMat0).Espessura
        Dim Base0 As Single = xListaMateriais(indiceMat0).Base
        Dim Altura0 As Single = xListaMateriais(indiceMat0).Altura
        Dim BaseMin As Single = xListaMateriais(indiceMat0).BaseMin
        Dim AlturaMin As Single = xListaMateriais(indiceMat0).AlturaMin
        Dim AreaMin As Single = xListaMateriais(indiceMat0).AreaMin
        Dim Refilar As Boolean = xListaMateriais(indiceMat0).Refilar
        ' ListaP comes from the global pieces list, not the working copy; its total quantity tt is
        ' the 100% mark for progress. For quantities 10, 20 and 10, tt is 40.
        Dim ListaP = xListaPecas.FindAll(Function(pec) pec.Codigo = Codigo).ToList
        Dim tt = ListaP.Sum(Function(pec) pec.Quantidade)
        ' ListaPecasCount gives 1 while any working piece of this code has Quantidade above 0.
        ' AtualizarVetores replaces ListaPecas with the adopted candidate's remainder, and that is
        ' what ends the loop.
        Do While ListaPecasCount(Codigo) > 0
            Dim vetCorte As New List(Of VetorCortes)
            'Criar vetores de cortes
            For k = 0 To QtdPassos - 1
                ' Every candidate gets the same list objects and the same settings and differs
                ' only by its Index k.
                Dim vCort As VetorCortes = New VetorCortes(ListaPecas, ListaCortes, ListaFitas, ListaSobras, MyColagem)
                vCort.Index = k
                vCort.Codigo = Codigo
                vCort.Descricao = Descric
                vCort.BaseChapa = Base
                vCort.AlturaChapa = Altura
                vCort.EspChapa = Espessura
                vCort.Irr = i
                vCort.TipoCorte = TipoCorte
                vCort.FasesCorte = FasesCorte
                vCort.OrdenPecas = ordenpecas
                vCort.Unificar = unificar
                vCort.Refilar = Refilar
                ' Each candidate starts its own thread at once, so all 30 can work at the same
                ' time.
                vCort.Trd.Start()
                vetCorte.Add(vCort)
                Windows.Forms.Application.DoEvents()
            Next

            'arbitrar o primeiro 
            Dim z As Integer = 0
            ' Spins until no candidate reports Otimizado = False. With flagMsg set, a message box
            ' naming the first unfinished candidate appears on every pass.
            Do
                Dim zz = vetCorte.FindIndex(Function(vvvv) vvvv.Otimizado = False)
                If zz = -1 Then
                    Exit Do
                Else
                    If flagMsg Then
                        MsgBox("O Vetor ainda não finalizou" & vbNewLine & "Vetor selecionado = " & zz)
                    End If
                End If
            Loop
            ' Candidate 0 is the baseline: im and ib default to it, and iT = -1 means nothing has
            ' been chosen yet.
            z = 0
            Dim im As Integer = z
            Dim ib As Integer = z
            Dim iT As Integer = -1
            'arbitrar melhor vetor
            'buscar melhor imediato
            Dim dupliMax As Integer = vetCorte(z).Duplicatas
            Dim AreaSobrMin As Single = vetCorte(im).AreaSobr
            Dim SobrasMin As Integer = vetCorte(im).QuantSobras
            Dim CortesMin As Integer = vetCorte(im).QuantCortes
            Dim FaltantesMin As Integer = vetCorte(im).PecasFaltantes
            Dim SobMaxMin As Single = vetCorte(im).MaiorSobra
            Dim FaseMax As Integer = vetCorte(im).FaseMax

            ' Candidates that placed every remaining piece take priority over all other rules.
            Dim Lista As List(Of VetorCortes) = vetCorte.FindAll(Function(vvvv) vvvv.PecasFaltantes = 0)
            If Lista.Count > 0 Then
                ' Targets among the complete candidates: the largest MaiorSobra, then the fewest
                ' leftovers, the fewest cuts and the lowest phase. Each fallback drops some
                ' criteria and the last keeps only the largest MaiorSobra, which the candidate
                ' holding that maximum always meets, so indSolve ends non-negative.
                Dim MyMaiorSobra As Single = Lista.Max(Function(c) c.MaiorSobra)
                Dim MyMenorSobras As Integer = Lista.Min(Function(c) c.QuantSobras)
                Dim MyFaseMax As Integer = Lista.Min(Function(c) c.FaseMax)
                Dim MyMenorCortes As Integer = Lista.Min(Function(c) c.QuantCortes)
                Dim indSolve As Integer = -1
                indSolve = Lista.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And
                                                       (c.QuantSobras = MyMenorSobras) And
                                                       (c.QuantCortes = MyMenorCortes) And
                                                       (c.FaseMax = MyFaseMax) And (c.PecasFaltantes = 0))
                If indSolve < 0 Then
                    indSolve = Lista.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And
                                                           (c.QuantCortes = MyMenorCortes) And
                                                           (c.QuantSobras = MyMenorSobras) And (c.PecasFaltantes = 0))
                    If indSolve < 0 Then
                        indSolve = Lista.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And
                                                               (c.QuantCortes = MyMenorCortes) And (c.PecasFaltantes = 0))
                        If indSolve < 0 Then
                            indSolve = Lista.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And
                                                           (c.QuantSobras = MyMenorSobras) And (c.PecasFaltantes = 0))
                            If indSolve < 0 Then
                                indSolve = Lista.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.PecasFaltantes = 0))
                            End If
                        End If
                    End If
                End If
                If indSolve > -1 Then
                    ' Maps the position in Lista back to a position in vetCorte through the
                    ' candidate's Index.
                    iT = vetCorte.FindIndex(Function(vvvvv) vvvvv.Index = Lista(indSolve).Index)
                End If


            Else
                ' No candidate is complete. If some candidate shares more edges than candidate 0,
                ' the first with the highest Duplicatas is taken and edge priority stays on.
                Dim MaxDupli As Integer = vetCorte.Max(Function(c) c.Duplicatas)
                Dim PriorizarBordas As Boolean = True
                If MaxDupli > dupliMax Then
                    'Priorize os que compartilham maior número de bordas entre pedaços
                    iT = vetCorte.FindIndex(Function(vvvv) vvvv.Duplicatas = MaxDupli)
                    dupliMax = vetCorte(iT).Duplicatas
                    AreaSobrMin = vetCorte(iT).AreaSobr
                    SobrasMin = vetCorte(iT).QuantSobras
                    CortesMin = vetCorte(iT).QuantCortes
                    FaltantesMin = vetCorte(iT).PecasFaltantes
                    SobMaxMin = vetCorte(iT).MaiorSobra
                    FaseMax = vetCorte(iT).FaseMax
                Else
                    ' Candidate 0 already has the most shared edges. If it shares at most one,
                    ' edge priority is turned off and leftover area plus the Index strategy
                    ' decide. Otherwise iT stays 0 and goes to the edge-priority step.
                    iT = z
                    If dupliMax <= 1 Then
                        PriorizarBordas = False
                        ' Takes the first candidate with the smallest AreaSobr and keeps candidate
                        ' 0 on a tie. For areas 6, 4 and 4 it picks position 1.
                        Dim minAreaSobra = vetCorte.Min(Function(c) c.AreaSobr)
                        If minAreaSobra < AreaSobrMin Then
                            iT = vetCorte.FindIndex(Function(c) (c.AreaSobr = minAreaSobra))
                        Else
                            iT = im
                        End If
                        Dim vetBestHorizontal As VetorCortes = vetCorte(iT)
                        ' vHorizontal holds every candidate tied at that smallest area, so it
                        ' always has at least the chosen one.
                        Dim vHorizontal As List(Of VetorCortes) = vetCorte.FindAll(Function(vvvv) vvvv.AreaSobr = vetBestHorizontal.AreaSobr)

                        'Lista de maior dispersão de peças
                        If Index = 1 Then
                            ' Strategy 1 takes the second-smallest distinct leftover area: for
                            ' areas 4, 4, 6 and 9 it picks the first 6.
                            Dim vOrdenados As List(Of VetorCortes) = vetCorte.OrderBy(Function(vvvv) vvvv.AreaSobr).ToList
                            Dim vBest As VetorCortes = vOrdenados.Find(Function(vec) vec.AreaSobr > minAreaSobra)
                            ' With every candidate on the same area there is none above it, and iT
                            ' keeps the minimum-area choice.
                            If vBest IsNot Nothing Then iT = vetCorte.FindIndex(Function(vec) vec.Index = vBest.Index)

                        ElseIf Index = 2 Then
                            Dim vOrdenados As List(Of VetorCortes) = vetCorte.OrderBy(Function(vvvv) vvvv.AreaSobr).ToList
                            Dim vPrimeiro As VetorCortes = vOrdenados.Find(Function(vec) vec.AreaSobr > minAreaSobra)
                            ' vSegundo is the first area strictly above vPrimeiro's. For areas 4,
                            ' 4, 6, 6, 9 that picks the 9. With fewer than three distinct areas
                            ' there is none, and iT keeps the minimum-area choice.
                            Dim vSegundo As VetorCortes = vOrdenados.Find(Function(vec) vPrimeiro IsNot Nothing AndAlso vec.AreaSobr > vPrimeiro.AreaSobr)
                            If vSegundo IsNot Nothing Then iT = vetCorte.FindIndex(Function(vec) vec.Index = vSegundo.Index)

                        ElseIf Index = 3 Then
                            'duplicadas / menor pecas faltantes
                            Dim PFaltMin = vetCorte.Min(Function(vec) vec.PecasFaltantes)
                            ' Strategy 3 looks at the candidates missing the fewest pieces. If
                            ' only one candidate has that count, it is taken directly.
                            Dim ValsPF = vetCorte.FindAll(Function(vec) vec.PecasFaltantes = PFaltMin)
                            If ValsPF.Count > 1 Then
                                ' The targets are drawn from ValsPF, but the matches are searched
                                ' in vHorizontal, the smallest-area ties. When no tie meets even
                                ' the MaiorSobra target, iT keeps the smallest-area choice.
                                Dim MyMaiorSobra As Single = ValsPF.Max(Function(c) c.MaiorSobra)
                                Dim MyMenorSobras As Integer = ValsPF.Min(Function(c) c.QuantSobras)
                                Dim MyMenorFase As Integer = ValsPF.Min(Function(c) c.FaseMax)
                                Dim MyMenorCortes As Integer = ValsPF.Min(Function(c) c.QuantCortes)
                                Dim indSolve As Integer = -1
                                indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantSobras = MyMenorSobras) And (c.QuantCortes = MyMenorCortes) And (c.FaseMax = MyMenorFase))
                                If indSolve < 0 Then
                                    indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantCortes = MyMenorCortes) And (c.QuantSobras = MyMenorSobras))
                                    If indSolve < 0 Then
                                        indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantCortes = MyMenorCortes))
                                        If indSolve < 0 Then
                                            indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantSobras = MyMenorSobras))
                                            If indSolve < 0 Then
                                                indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra))
                                            End If
                                        End If
                                    End If
                                End If
                                If indSolve > -1 Then
                                    iT = vetCorte.FindIndex(Function(vvvvv) vvvvv.Index = vHorizontal(indSolve).Index)
                                End If
                            Else
                                ' Only one candidate has the fewest missing pieces, and it is
                                ' taken whatever its area.
                                iT = vetCorte.FindIndex(Function(vec) vec.PecasFaltantes = PFaltMin)
                            End If
                        Else
                            ' Any other Index breaks the smallest-area tie by the largest
                            ' MaiorSobra, then the fewest leftovers, cuts and phases, dropping
                            ' criteria in the same order as the complete-candidate search. The
                            ' last test always matches, because its maximum comes from vHorizontal
                            ' itself.
                            If vHorizontal.Count > 0 Then
                                Dim MyMaiorSobra As Single = vHorizontal.Max(Function(c) c.MaiorSobra)
                                Dim MyMenorSobras As Integer = vHorizontal.Min(Function(c) c.QuantSobras)
                                Dim MyMenorFase As Integer = vHorizontal.Min(Function(c) c.FaseMax)
                                Dim MyMenorCortes As Integer = vHorizontal.Min(Function(c) c.QuantCortes)
                                Dim indSolve As Integer = -1
                                indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantSobras = MyMenorSobras) And (c.QuantCortes = MyMenorCortes) And (c.FaseMax = MyMenorFase))
                                If indSolve < 0 Then
                                    indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantCortes = MyMenorCortes) And (c.QuantSobras = MyMenorSobras))
                                    If indSolve < 0 Then
                                        indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantCortes = MyMenorCortes))
                                        If indSolve < 0 Then
                                            indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra) And (c.QuantSobras = MyMenorSobras))
                                            If indSolve < 0 Then
                                                indSolve = vHorizontal.FindIndex(Function(c) (c.MaiorSobra = MyMaiorSobra))
                                            End If
                                        End If
                                    End If
                                End If
                                If indSolve > -1 Then
                                    iT = vetCorte.FindIndex(Function(vvvvv) vvvvv.Index = vHorizontal(indSolve).Index)
                                End If
                            End If
                        End If
                    End If
                End If

                ' Edge priority weighs the smallest-area candidates against the one that shares
                ' the most edges.
                If PriorizarBordas Then
                    'priorize os que compartilham bordas
                    Dim vetCMin = vetCorte.Min(Function(c) c.AreaSobr)
                    Dim vetbestDupli = vetCorte(iT)
                    Dim vDup As List(Of VetorCortes)

                    If Index = 2 Then
                        ' Strategy 2 looks only at candidates sharing more than one edge; the
                        ' other strategies also keep every smallest-area candidate in play.
                        vDup = vetCorte.FindAll(Function(vvvv) vvvv.Duplicatas > 1)
                    Else
                        vDup = vetCorte.FindAll(Function(vvvv) (vvvv.Duplicatas > 1) Or (vvvv.AreaSobr = vetCMin))
                    End If

                    If vDup.Count > 0 Then
                        Dim vetCDupMax = vDup.Max(Function(c) c.MaiorSobra)
                        Dim vetCDupMinS = vDup.Min(Function(c) c.QuantSobras)
                        Dim vetCDupMinF As Integer = vDup.Min(Function(c) c.FaseMax)
                        Dim vetCDupMinC = vDup.Min(Function(c) c.QuantCortes)
                        Dim vetCDupMinP = vDup.Min(Function(c) c.PecasFaltantes)
                        Dim vetCMin0 = -1
                        Dim vetC0 = -1

                        ' Positions inside vDup of the first smallest-area candidate and of the
                        ' first candidate with MaxDupli shared edges, or -1 where none is found.
                        vetCMin0 = vDup.FindIndex(Function(c) c.AreaSobr = vetCMin)
                        vetC0 = vDup.FindIndex(Function(c) (c.Duplicatas = MaxDupli))

                        If Index = 2 Then
                            ' Strategy 2 switches to the most-shared candidate when its leftover
                            ' area is less than 10 above the minimum, or when it shares more
                            ' edges. For example, areas 12 and 5 give a difference of 7, which
                            ' switches even with equal shares. A minimum-area candidate sharing at
                            ' most one edge is not in vDup, so the most-shared one is taken.
                            If vetCMin0 < 0 OrElse ((vDup(vetC0).AreaSobr - vDup(vetCMin0).AreaSobr < 10) Or (vDup(vetC0).Duplicatas > vDup(vetCMin0).Duplicatas)) Then
                                vetCMin0 = vetC0
                            End If
                        Else
                            If vetCMin0 >= 0 Then
                                ' Other strategies switch to the most-shared candidate only when
                                ' its area is less than 5 above the minimum and it shares at least
                                ' two more edges. Areas 7 and 4 with shares 4 and 2 switch, but
                                ' shares 3 and 2 do not.
                                If (vDup(vetC0).AreaSobr - vDup(vetCMin0).AreaSobr < 5) And (vDup(vetC0).Duplicatas > vDup(vetCMin0).Duplicatas + 1) Then
                                    vetCMin0 = vetC0
                                End If
                            End If
                        End If

                        ' Maps the vDup choice back to vetCorte. If vetCMin0 is still -1, iT keeps
                        ' its earlier value.
                        If vetCMin0 > -1 Then
                            iT = vetCorte.FindIndex(Function(vvvvv) vvvvv.Index = vDup(vetCMin0).Index)
                        End If

                    Else
                        ' Reached only under strategy 2 when no candidate shares more than one
                        ' edge, because the other filter always includes the smallest-area
                        ' candidate. Candidate 0 is then used.
                        iT = im
                    End If
                End If


            End If

            ' iT is an Integer, so only the sign test matters here; a negative iT leaves candidate
            ' 0 in ib.
            If Not IsNothing(iT) And iT >= 0 Then
                ib = iT
            End If

            'atualize as listas
            Dim vetBestCorte As VetorCortes
            vetBestCorte = vetCorte(ib)
            ' AreaChapa adds up the plans of the chosen layout in m², as the areas below are. A
            ' 2750 × 1830 sheet gives 5.0325.
            For Each cha As Chapa In vetBestCorte.vListaChapas
                AreaChapa += (cha.Base * cha.Altura) / 1000000
            Next
            ' Adopts the chosen candidate: pieces, cuts, tapes, leftovers and gluing are replaced,
            ' while sheets and pedacos are appended. This relies on the wait above, since the
            ' refilled lists are the same objects handed to the candidates.
            AtualizarVetores(vetBestCorte)
            i += 1
            ' Drops all candidates; the next round builds 30 new ones on the updated lists.
            vetCorte.Clear()

            Dim ic As Integer = 0
            ' Counts newly placed pedacos from OtiProgress on and skips Ids "0" and "s" as well as
            ' empty or Nothing Ids, because VB compares Nothing as an empty string. Each count
            ' raises the share of tt: with tt = 40, the 10th piece gives 25.
            For k = OtiProgress To ListaPedacos.Count - 1
                If (ListaPedacos(k).Id <> "0") And (ListaPedacos(k).Id <> "s") And (ListaPedacos(k).Id <> Nothing) Then
                    OtiPrss += 1
                    OtiPercent = (OtiPrss * 100) / tt
                    ' The cap keeps the label and the bar from showing more than 100.
                    If OtiPercent > 100 Then OtiPercent = 100
                    ' Off the UI thread the form's controls are set through Invoke, which runs
                    ' DefinirTexto and DefinirValueProgress on the form's thread and waits for
                    ' them.
                    If (frm.lbPercent.InvokeRequired) Or (frm.ProgressBar1.InvokeRequired) Then
                        frm.Invoke(New MethodInvoker(AddressOf DefinirTexto))
                        frm.Invoke(New MethodInvoker(AddressOf DefinirValueProgress))
                    Else
                        frm.lbPercent.Text = OtiPercent & " % Processado..."
                        frm.ProgressBar1.Value = OtiPercent
                        frm.ProgressBar1.Update()
                    End If
                    ic = k
                End If
                Windows.Forms.Application.DoEvents()
            Next
            ' The next round resumes after the last pedaco counted here, so earlier ones are not
            ' counted twice.
            OtiProgress = ic + 1
            Windows.Forms.Application.DoEvents()
        Loop
        Dim ici As Integer = 0
        ' Sheets of this code copied in from xListaChapas count along with those planned here,
        ' because ListaChapas holds both.
        For k = 0 To ListaChapas.Count - 1
            If (ListaChapas(k).Codigo = Codigo) And (ListaChapas(k).eSobra = 0) Then
                ChapasTotal += 1
            End If
        Next
        Dim itot As Integer = ListaPedacos.Count - 1
        ici = 0
        For k = 0 To itot
            ' Ids "0", "s" and "su" mark leftover pieces, and every other pedaco of this code
            ' counts as used. Pedacos of this code copied in from xListaPedacos are part of both
            ' sums.
            If (ListaPedacos(k).Codigo = Codigo) And ((ListaPedacos(k).Id = "0") Or (ListaPedacos(k).Id = "s") Or (ListaPedacos(k).Id = "su")) Then
                'sobra
                AreaSobrante += ((ListaPedacos(k).Base * ListaPedacos(k).Altura) / 1000) / 1000
                ' Leftover areas are summed in m², so 500 × 400 gives 0.2. If a base or height
                ' minimum is set, a leftover is marked "s"/"sobra" when both sides reach the
                ' minimums, or, failing that, when its area reaches AreaMin.
                If (BaseMin > 0) Or (AlturaMin > 0) Then
                    wpedaco = ListaPedacos(k).Base
                    hpedaco = ListaPedacos(k).Altura
                    If (wpedaco >= BaseMin) And (hpedaco >= AlturaMin) Then
                        ListaPedacos(k).Id = "s"
                        ListaPedacos(k).Descricao = "sobra"
                    Else
                        If (AreaMin > 0) Then
                            ' AreaMin is compared with Base × Altura in the same units as the
                            ' sides, not in m². Minimums of 300 × 200 reject a 250 × 600 piece,
                            ' but an AreaMin of 100000 accepts its 150000.
                            If (wpedaco * hpedaco) >= AreaMin Then
                                ListaPedacos(k).Id = "s"
                                ListaPedacos(k).Descricao = "sobra"
                            End If
                        End If
                    End If
                Else
                    ' With no side minimums only AreaMin decides; if AreaMin is also 0, nothing is
                    ' marked. Pieces that fail keep their "0" or "su" Id.
                    wpedaco = ListaPedacos(k).Base
                    hpedaco = ListaPedacos(k).Altura
                    If (AreaMin > 0) Then
                        If (wpedaco * hpedaco) >= AreaMin Then
                            ListaPedacos(k).Id = "s"
                            ListaPedacos(k).Descricao = "sobra"
                        End If
                    End If
                End If

            Else
                ' Used area in m², summed the same way.
                AreaUtilizada += ((ListaPedacos(k).Base * ListaPedacos(k).Altura) / 1000) / 1000
            End If
            Windows.Forms.Application.DoEvents()
        Next
        ' Percentages of the planned sheet area. With AreaChapa 5.0325, a used area of 3.5 and a
        ' leftover of 1.0 give about 69.5 and 19.9, and Desperdicio is about 10.6. If no sheet was
        ' planned, AreaChapa is 0 and these Single divisions give Infinity or NaN instead of
        ' failing.
        AreaUtilizada = (AreaUtilizada * 100) / AreaChapa
        AreaSobrante = (AreaSobrante * 100) / AreaChapa
        Desperdicio = 100 - AreaUtilizada - AreaSobrante
        Finalizado = True
        If flagMsg Then
            MsgBox("chegou ao final da rotina", MsgBoxStyle.Information)
        End If
    End Sub




    ''' <summary>
    ''' Works as a yes/no test that returns 1 or 0 rather than a count. An empty list gives 0, and
    ''' any exception shows a message and also gives 0, which ends the rounds in OtimizarMaterial.
    ''' </summary>
    Private Function ListaPecasCount(ccur As String) As Integer
        Try
            ListaPecasCount = 0
            If ListaPecas.Count > 0 Then
                If Not IsNothing(ListaPecas.Find(Function(c) c.Codigo = ccur And c.Quantidade > 0)) Then
                    ListaPecasCount = 1
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro ao obter a lista de peças!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            ListaPecasCount = 0
        End Try
        Return ListaPecasCount
    End Function

    ''' <summary>
    ''' Runs on the form's thread through Invoke; both helpers read the current OtiPercent.
    ''' </summary>
    Private Sub DefinirTexto()
        frm.lbPercent.Text = OtiPercent & " % Processado..."
    End Sub
    Private Sub DefinirValueProgress()
        frm.ProgressBar1.Value = OtiPercent
        frm.ProgressBar1.Update()
    End Sub

    ''' <summary>
    ''' Fills this instance's lists from the global lists and builds a new object for every entry,
    ''' so changes to these entries do not alter the global ones. On an exception a message is shown
    ''' and the lists stay as far as they got, and OtimizarMaterial still runs.
    ''' </summary>
    Private Sub CopiarVetores()
        Try
            'Listas de peças para cortar
            For k = 0 To xListaPecas.Count - 1
                Dim pe As New Lista
                ' Index is reset to 0 here instead of copied.
                pe.Index = 0
                pe.Id = xListaPecas(k).Id
                pe.Codigo = xListaPecas(k).Codigo
                pe.Quantidade = xListaPecas(k).Quantidade
                pe.QuantidadeLista = xListaPecas(k).QuantidadeLista
                pe.Base = xListaPecas(k).Base
                pe.Altura = xListaPecas(k).Altura
                pe.Descricao = xListaPecas(k).Descricao
                pe.Rotaciona = xListaPecas(k).Rotaciona
                pe.BordaS = xListaPecas(k).BordaS
                pe.BordaI = xListaPecas(k).BordaI
                pe.BordaE = xListaPecas(k).BordaE
                pe.BordaD = xListaPecas(k).BordaD
                pe.CodigoBarra = xListaPecas(k).CodigoBarra
                pe.Imagem = xListaPecas(k).Imagem
                pe.Cliente = xListaPecas(k).Cliente
                pe.Obs = xListaPecas(k).Obs
                pe.Pedido = xListaPecas(k).Pedido
                pe.CodigoBarra2 = xListaPecas(k).CodigoBarra2
                ListaPecas.Add(pe)
                Windows.Forms.Application.DoEvents()
            Next
            'Lista de chapas para cortar
            For k = 0 To xListaChapas.Count - 1
                Dim ch As New Chapa
                ch.Index = xListaChapas(k).Index
                ch.Codigo = xListaChapas(k).Codigo
                ch.QuantiCh = xListaChapas(k).QuantiCh
                ch.Base = xListaChapas(k).Base
                ch.Altura = xListaChapas(k).Altura
                ch.Plano = xListaChapas(k).Plano
                ch.eSobra = xListaChapas(k).eSobra
                ch.IdSobra = xListaChapas(k).IdSobra
                ch.Corte = xListaChapas(k).Corte
                ch.Duplicatas = xListaChapas(k).Duplicatas
                ch.Descricao = xListaChapas(k).Descricao
                ch.CodigoBarra = xListaChapas(k).CodigoBarra
                ch.Imagem = xListaChapas(k).Imagem
                ch.Cliente = xListaChapas(k).Cliente
                ch.Obs = xListaChapas(k).Obs
                ch.Pedido = xListaChapas(k).Pedido
                ListaChapas.Add(ch)
            Next

            'Lista de pedaços de chapas ou sobras
            For k = 0 To xListaPedacos.Count - 1
                ' Pedacos with a negative Index are not copied.
                If xListaPedacos(k).Index > -1 Then
                    Dim pe As New Pedaco
                    pe.Index = xListaPedacos(k).Index
                    pe.Codigo = xListaPedacos(k).Codigo
                    pe.QuantiCh = xListaPedacos(k).QuantiCh
                    pe.Id = xListaPedacos(k).Id
                    pe.Rotaciona = xListaPedacos(k).Rotaciona
                    pe.Descricao = xListaPedacos(k).Descricao
                    pe.Base = xListaPedacos(k).Base
                    pe.Altura = xListaPedacos(k).Altura
                    pe.X = xListaPedacos(k).X
                    pe.Y = xListaPedacos(k).Y
                    pe.Fase = xListaPedacos(k).Fase
                    pe.Tira = xListaPedacos(k).Tira
                    pe.Plano = xListaPedacos(k).Plano
                    pe.Tipo = xListaPedacos(k).Tipo
                    pe.BordaS = xListaPedacos(k).BordaS
                    pe.BordaI = xListaPedacos(k).BordaI
                    pe.BordaE = xListaPedacos(k).BordaE
                    pe.BordaD = xListaPedacos(k).BordaD
                    pe.Cortes = xListaPedacos(k).Cortes
                    pe.CodigoBarra = xListaPedacos(k).CodigoBarra
                    pe.Imagem = xListaPedacos(k).Imagem
                    pe.Cliente = xListaPedacos(k).Cliente
                    pe.Obs = xListaPedacos(k).Obs
                    pe.Pedido = xListaPedacos(k).Pedido
                    pe.MultiW = xListaPedacos(k).MultiW
                    pe.MultiH = xListaPedacos(k).MultiH
                    pe.CodigoBarra2 = xListaPedacos(k).CodigoBarra2
                    pe.Duplicatas = xListaPedacos(k).Duplicatas
                    ListaPedacos.Add(pe)
                End If
                Windows.Forms.Application.DoEvents()
            Next

            'Lista de cortes feitos na chapa
            For k = 0 To xListaCortes.Count - 1
                Dim co As New Corte
                co.Index = xListaCortes(k).Index
                co.Codigo = xListaCortes(k).Codigo
                co.Plano = xListaCortes(k).Plano
                co.X1 = xListaCortes(k).X1
                co.Y1 = xListaCortes(k).Y1
                co.X2 = xListaCortes(k).X2
                co.Y2 = xListaCortes(k).Y2
                co.Texto = xListaCortes(k).Texto
                co.Fase = xListaCortes(k).Fase
                co.Duplicatas = xListaCortes(k).Duplicatas
                co.Espessura = xListaCortes(k).Espessura
                co.Ok = xListaCortes(k).Ok
                ListaCortes.Add(co)
                Windows.Forms.Application.DoEvents()
            Next

            'Lista de consumo de fita de borda
            For k = 0 To xListaFitas.Count - 1
                Dim bo As New Borda
                bo.Index = xListaFitas(k).Index
                bo.Codigo = xListaFitas(k).Codigo
                bo.Quantidade = xListaFitas(k).Quantidade
                bo.Valor = xListaFitas(k).Valor
                bo.Acresc = xListaFitas(k).Acresc
                bo.Espessura = xListaFitas(k).Espessura
                bo.Percent = xListaFitas(k).Percent
                ListaFitas.Add(bo)
                Windows.Forms.Application.DoEvents()
            Next

            'Tempo total da Colagem
            With MyColagem
                ' Overwrites MyColagem with the global gluing values, including the Valor that the
                ' constructor wrote.
                .Quantidade = xColagem.Quantidade
                .Medida = xColagem.Medida
                .Valor = xColagem.Valor
            End With

            'Lista de sobras entrantes
            For k = 0 To xListaSobras.Count - 1
                If ((k >= 0) And (k <= xListaSobras.Count - 1)) Then
                    Dim so As New Sobra
                    so.Index = xListaSobras(k).Index
                    so.Codigo = xListaSobras(k).Codigo
                    so.Descricao = xListaSobras(k).Descricao
                    so.Base = xListaSobras(k).Base
                    so.Altura = xListaSobras(k).Altura
                    so.Quantidade = xListaSobras(k).Quantidade
                    so.QuantidadeOrig = xListaSobras(k).QuantidadeOrig
                    so.Usado = xListaSobras(k).Usado
                    so.Retalho = xListaSobras(k).Retalho
                    ListaSobras.Add(so)
                End If

            Next
        Catch ex As Exception
            MsgBox("Erro ao  atualizar listas" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the chosen candidate's result the new working state. Pieces, cuts, tapes, leftovers
    ''' and gluing are replaced so the next round starts from what is still to cut, while sheets and
    ''' pedacos are appended and build up over all rounds. An error shows a message and leaves the
    ''' lists as far as they got.
    ''' </summary>
    Private Sub AtualizarVetores(ByVal vetor As VetorCortes)
        Try
            'atualiza Lista de peças para cortar
            If vetor.vListaPecas.Count > 0 Then
                'Listas de peças para cortar
                ListaPecas.Clear()
                For k = 0 To vetor.vListaPecas.Count - 1
                    Dim pe As New Lista
                    pe.Index = 0
                    pe.Id = vetor.vListaPecas(k).Id
                    pe.Codigo = vetor.vListaPecas(k).Codigo
                    pe.Quantidade = vetor.vListaPecas(k).Quantidade
                    pe.QuantidadeLista = vetor.vListaPecas(k).QuantidadeLista
                    pe.Base = vetor.vListaPecas(k).Base
                    pe.Altura = vetor.vListaPecas(k).Altura
                    pe.Descricao = vetor.vListaPecas(k).Descricao
                    pe.Rotaciona = vetor.vListaPecas(k).Rotaciona
                    pe.BordaS = vetor.vListaPecas(k).BordaS
                    pe.BordaI = vetor.vListaPecas(k).BordaI
                    pe.BordaE = vetor.vListaPecas(k).BordaE
                    pe.BordaD = vetor.vListaPecas(k).BordaD
                    pe.CodigoBarra = vetor.vListaPecas(k).CodigoBarra
                    pe.Imagem = vetor.vListaPecas(k).Imagem
                    pe.Cliente = vetor.vListaPecas(k).Cliente
                    pe.Obs = vetor.vListaPecas(k).Obs
                    pe.Pedido = vetor.vListaPecas(k).Pedido
                    pe.CodigoBarra2 = vetor.vListaPecas(k).CodigoBarra2
                    ListaPecas.Add(pe)
                    Windows.Forms.Application.DoEvents()
                Next
            Else
                ' If nothing is left the list is only emptied, and ListaPecasCount then ends the
                ' rounds.
                ListaPecas.Clear()
            End If

            'Lista de chapas para cortar
            For k = 0 To vetor.vListaChapas.Count - 1
                ' ListaChapas is not cleared first: each round's sheets are added after the
                ' earlier ones, and ChapasTotal counts them all at the end.
                Dim ch As New Chapa
                ch.Index = vetor.vListaChapas(k).Index
                ch.Codigo = vetor.vListaChapas(k).Codigo
                ch.QuantiCh = vetor.vListaChapas(k).QuantiCh
                ch.Base = vetor.vListaChapas(k).Base
                ch.Altura = vetor.vListaChapas(k).Altura
                ch.Plano = vetor.vListaChapas(k).Plano
                ch.eSobra = vetor.vListaChapas(k).eSobra
                ch.IdSobra = vetor.vListaChapas(k).IdSobra
                ch.Corte = vetor.vListaChapas(k).Corte
                ch.Duplicatas = vetor.vListaChapas(k).Duplicatas
                ch.Descricao = vetor.vListaChapas(k).Descricao
                ch.CodigoBarra = vetor.vListaChapas(k).CodigoBarra
                ch.Imagem = vetor.vListaChapas(k).Imagem
                ch.Cliente = vetor.vListaChapas(k).Cliente
                ch.Obs = vetor.vListaChapas(k).Obs
                ch.Pedido = vetor.vListaChapas(k).Pedido
                ListaChapas.Add(ch)
            Next

            'Lista de pedaços de chapas ou sobras
            For k = 0 To vetor.vListaPedacos.Count - 1
                ' Same filter as in CopiarVetores: pedacos with a negative Index are dropped, and
                ' the rest are appended to ListaPedacos, where the progress loop and the final
                ' sums find them.
                If vetor.vListaPedacos(k).Index > -1 Then
                    Dim pe As New Pedaco
                    pe.Index = vetor.vListaPedacos(k).Index
                    pe.Codigo = vetor.vListaPedacos(k).Codigo
                    pe.QuantiCh = vetor.vListaPedacos(k).QuantiCh
                    pe.Id = vetor.vListaPedacos(k).Id
                    pe.Rotaciona = vetor.vListaPedacos(k).Rotaciona
                    pe.Descricao = vetor.vListaPedacos(k).Descricao
                    pe.Base = vetor.vListaPedacos(k).Base
                    pe.Altura = vetor.vListaPedacos(k).Altura
                    pe.X = vetor.vListaPedacos(k).X
                    pe.Y = vetor.vListaPedacos(k).Y
                    pe.Fase = vetor.vListaPedacos(k).Fase
                    pe.Tira = vetor.vListaPedacos(k).Tira
                    pe.Plano = vetor.vListaPedacos(k).Plano
                    pe.Tipo = vetor.vListaPedacos(k).Tipo
                    pe.BordaS = vetor.vListaPedacos(k).BordaS
                    pe.BordaI = vetor.vListaPedacos(k).BordaI
                    pe.BordaE = vetor.vListaPedacos(k).BordaE
                    pe.BordaD = vetor.vListaPedacos(k).BordaD
                    pe.Cortes = vetor.vListaPedacos(k).Cortes
                    pe.CodigoBarra = vetor.vListaPedacos(k).CodigoBarra
                    pe.Imagem = vetor.vListaPedacos(k).Imagem
                    pe.Cliente = vetor.vListaPedacos(k).Cliente
                    pe.Obs = vetor.vListaPedacos(k).Obs
                    pe.Pedido = vetor.vListaPedacos(k).Pedido
                    pe.MultiW = vetor.vListaPedacos(k).MultiW
                    pe.MultiH = vetor.vListaPedacos(k).MultiH
                    pe.CodigoBarra2 = vetor.vListaPedacos(k).CodigoBarra2
                    pe.Duplicatas = vetor.vListaPedacos(k).Duplicatas
                    ListaPedacos.Add(pe)
                End If
                Windows.Forms.Application.DoEvents()
            Next

            'Lista de cortes feitos na chapa
            ListaCortes.Clear()
            ' Cuts are replaced by the candidate's full list rather than appended.
            For k = 0 To vetor.vListaCortes.Count - 1
                Dim co As New Corte
                co.Index = vetor.vListaCortes(k).Index
                co.Codigo = vetor.vListaCortes(k).Codigo
                co.Plano = vetor.vListaCortes(k).Plano
                co.X1 = vetor.vListaCortes(k).X1
                co.Y1 = vetor.vListaCortes(k).Y1
                co.X2 = vetor.vListaCortes(k).X2
                co.Y2 = vetor.vListaCortes(k).Y2
                co.Texto = vetor.vListaCortes(k).Texto
                co.Fase = vetor.vListaCortes(k).Fase
                co.Duplicatas = vetor.vListaCortes(k).Duplicatas
                co.Espessura = vetor.vListaCortes(k).Espessura
                co.Ok = vetor.vListaCortes(k).Ok
                ListaCortes.Add(co)
                Windows.Forms.Application.DoEvents()
            Next

            'Lista de consumo de fita de borda
            ListaFitas.Clear()
            For k = 0 To vetor.vListaFitas.Count - 1
                Dim bo As New Borda
                bo.Index = vetor.vListaFitas(k).Index
                bo.Codigo = vetor.vListaFitas(k).Codigo
                bo.Quantidade = vetor.vListaFitas(k).Quantidade
                bo.Valor = vetor.vListaFitas(k).Valor
                bo.Acresc = vetor.vListaFitas(k).Acresc
                bo.Espessura = vetor.vListaFitas(k).Espessura
                bo.Percent = vetor.vListaFitas(k).Percent
                ListaFitas.Add(bo)
                Windows.Forms.Application.DoEvents()
            Next

            'Tempo total da Colagem
            With MyColagem
                ' Gluing totals are replaced by the candidate's values, not added to.
                .Quantidade = vetor.vColagem.Quantidade
                .Medida = vetor.vColagem.Medida
                .Valor = vetor.vColagem.Valor
            End With

            'Lista de sobras entrantes
            ListaSobras.Clear()
            For k = 0 To vetor.vListaSobras.Count - 1
                If ((k >= 0) And (k <= vetor.vListaSobras.Count - 1)) Then

                    Dim so As New Sobra
                    so.Index = vetor.vListaSobras(k).Index
                    so.Codigo = vetor.vListaSobras(k).Codigo
                    so.Descricao = vetor.vListaSobras(k).Descricao
                    so.Base = vetor.vListaSobras(k).Base
                    so.Altura = vetor.vListaSobras(k).Altura
                    so.Quantidade = vetor.vListaSobras(k).Quantidade
                    so.QuantidadeOrig = vetor.vListaSobras(k).QuantidadeOrig
                    so.Usado = vetor.vListaSobras(k).Usado
                    so.Retalho = vetor.vListaSobras(k).Retalho
                    ListaSobras.Add(so)
                End If

            Next
        Catch ex As Exception
            MsgBox("Erro ao  atualizar listas" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub



End Class
