' Builds a quotation's totals from its modules. When cutting is charged, each piece whose sheet
' code matches a material becomes a cut-list entry for Opt. Identical entries are then merged with
' their quantities summed, and each piece's Id is pointed at its merged entry before Opt.Processar
' runs. Machining is generated next when charged, then SomaValores runs for every piece of every
' module and SomaServicos finishes the sum. The merge and the Id re-pointing depend on the Ids
' given while the list is built, so these steps must keep this order.
Namespace Relatorios
Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    Private Sub SomaTudo()
        Dim material As Materiais
        ' Next cut-list Id; it grows only for pieces actually added, so the Ids run 1, 2, 3… with
        ' no gaps.
        Dim cont As Integer = 1
        Dim rotacao As Integer = 1
        ' With no modules nothing is listed, optimised or summed.
        If ListaModulos.Count > 0 Then
            If cobrarscorte = 1 Then
                For i = 0 To ListaModulos.Count - 1
                    Dim mod1 = ListaModulos(i)
                    If mod1.Pecas.Count > 0 Then

                        For ii = 0 To mod1.Pecas.Count - 1
                            Dim peca = mod1.Pecas(ii)
                            Lbdescri.Text = "Listando peça: " & mod1.Codigo & " - " & peca.Codigo


                            ' The material is looked up again only when the piece's sheet code
                            ' differs from the previous piece's, so consecutive pieces of one
                            ' sheet reuse the lookup.
                            If Not IsNothing(material) Then
                                If material.Codigo <> peca.Ch Then
                                    material = ListaMateriais.Find(Function(item As Materiais) item.Codigo = peca.Ch)
                                    If material Is Nothing Then
                                        ' A piece with no matching material is left out of the cut
                                        ' list and its Id is not set here; material is now
                                        ' Nothing, so the next piece takes the full lookup below.
                                        Continue For
                                    End If
                                    ' Veio = 1 gives Rotaciona 0; any other Veio gives 1.
                                    rotacao = If(material.Veio = 1, 0, 1)
                                End If

                            Else
                                material = ListaMateriais.Find(Function(item As Materiais) item.Codigo = peca.Ch)
                                If material Is Nothing Then
                                    Continue For
                                End If
                                rotacao = If(material.Veio = 1, 0, 1)
                            End If
                            ' Tops of Tipo 2, the listed door and drawer codes, and sides and
                            ' panels have their measures and edges swapped before listing.
                            Dim troca = False
                            Select Case LCase(peca.Codigo)
                                Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                                    If peca.Tipo = 2 Then
                                        troca = True
                                    End If
                                Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd", "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td", "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im", "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im", "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm", "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm", "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm", "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm", "gaveta"
                                    troca = True
                                Case "lateral", "laterali", "laterais", "painel"
                                    troca = True
                            End Select
                            Dim AA As Single = peca.Base
                            Dim BB As Single = peca.Altura
                            Dim C1 As String = peca.F1
                            Dim C2 As String = peca.F2
                            Dim C3 As String = peca.F3
                            Dim C4 As String = peca.F4

                            ' On a swap, F3 and F4 become the top and bottom edges and F2 and F1
                            ' the left and right ones.
                            If troca Then
                                AA = peca.Altura
                                BB = peca.Base
                                C1 = peca.F3
                                C2 = peca.F4
                                C3 = peca.F2
                                C4 = peca.F1
                            End If
                            Dim peca1 As New Corte.Lista
                            With peca1
                                .Id = cont
                                .Codigo = peca.Ch
                                .Quantidade = 1
                                ' Rota = 1 swaps the measures again and leaves the edges alone.
                                ' For Base 60, Altura 40, a swap gives AA 40, BB 60, and Rota 1
                                ' then lists Base 60, Altura 40.
                                If peca.Rota = 1 Then
                                    ' Any tipoexp other than "cm" multiplies by 10, so 60 becomes
                                    ' 600.
                                    .Base = BB * If(tipoexp = "cm", 1, 10)
                                    .Altura = AA * If(tipoexp = "cm", 1, 10)
                                Else
                                    .Base = AA * If(tipoexp = "cm", 1, 10)
                                    .Altura = BB * If(tipoexp = "cm", 1, 10)
                                End If
                                .Descricao = mod1.Codigo & "-" & peca.Descricao
                                .Rotaciona = rotacao
                                .BordaS = C1
                                .BordaI = C2
                                .BordaE = C3
                                .BordaD = C4
                            End With
                            Opt.ListaPartes.Add(peca1)
                            ' The piece keeps its cut-list Id so it can later be pointed at the
                            ' merged entry.
                            peca.Id = cont
                            Application.DoEvents()
                            cont += 1
                        Next
                    End If
                    Application.DoEvents()
                Next
                Dim ique As Integer
                Dim atual As Integer = 0
                ' novoId(old Id) is the Id of the entry a part was merged into.
                Dim novoId(Opt.ListaPartes.Count) As Integer
                While atual < Opt.ListaPartes.Count
                    ique = Opt.ListaPartes(atual).Quantidade
                    Dim prox As Integer = atual + 1
                    While prox < Opt.ListaPartes.Count
                        ' Quantidade and Id are not compared, so parts that differ only in these
                        ' merge.
                        If prox <> atual And Opt.ListaPartes(atual).Codigo = Opt.ListaPartes(prox).Codigo And Opt.ListaPartes(atual).Rotaciona = Opt.ListaPartes(prox).Rotaciona And Opt.ListaPartes(atual).Base = Opt.ListaPartes(prox).Base And Opt.ListaPartes(atual).Altura = Opt.ListaPartes(prox).Altura And Opt.ListaPartes(atual).Descricao = Opt.ListaPartes(prox).Descricao And Opt.ListaPartes(atual).BordaS = Opt.ListaPartes(prox).BordaS And Opt.ListaPartes(atual).BordaI = Opt.ListaPartes(prox).BordaI And Opt.ListaPartes(atual).BordaE = Opt.ListaPartes(prox).BordaE And Opt.ListaPartes(atual).BordaD = Opt.ListaPartes(prox).BordaD Then
                            ique = ique + Opt.ListaPartes(prox).Quantidade
                            novoId(Opt.ListaPartes(prox).Id) = atual + 1
                            ' prox is not advanced, because the removal moves the next part into
                            ' that slot.
                            Opt.ListaPartes.RemoveAt(prox)
                        Else
                            prox = prox + 1
                        End If
                        Application.DoEvents()
                    End While
                    Opt.ListaPartes(atual).Quantidade = ique
                    ' For parts with Ids 1, 2, 3 where 1 and 3 match, part 3 merges into the first
                    ' entry with quantity 2, and novoId ends as 1→1, 2→1… no: 1→1, 2→2, 3→1.
                    novoId(Opt.ListaPartes(atual).Id) = atual + 1
                    Opt.ListaPartes(atual).Id = atual + 1
                    atual += 1
                End While
                ' Each piece takes its merged entry's Id, the one the optimiser's pieces carry.
                For Each md As Modulos In ListaModulos
                    For Each pc As Pecas In md.Pecas
                        ' Only positive Ids are remapped.
                        If pc.Id > 0 Then pc.Id = novoId(pc.Id)
                    Next
                Next

                ' Opt is added to the form only while it processes, with View1 hidden during that
                ' time.
                View1.Visible = False
                Me.Controls.Add(Opt)
                Opt.Processar(conexão, False, False)
                Me.Controls.Remove(Opt)
                View1.Visible = True
            End If
            ' Machining is generated after the cut optimisation and before any value is summed.
            If cobrarsusinagem = 1 Then
                frmUsi.GerarUsinagens(False)
            End If
            For ib = 0 To ListaModulos.Count - 1
                Dim mod2 = ListaModulos(ib)
                ' The flags are cleared for each module, so a value set while summing one module's
                ' pieces does not carry into the next.
                flagInfoPta = False
                flagInfoGav = False
                flagInfoDob = False
                flagInfoCor = False
                flagInfoRev = False
                flagInfoPux = False
                flagInfoPis = False
                flagInfoKit = False
                flagInfoAra = False
                flagInfoCab = False
                flagInfoPtaVid = False
                flagInfoGavVid = False
                If mod2.Pecas.Count > 0 Then
                    For iib = 0 To mod2.Pecas.Count - 1
                        Dim peca = mod2.Pecas(iib)
                        Lbdescri.Text = "Somando: " & mod2.Codigo & " - " & peca.Codigo
                        SomaValores(mod2, peca)
                        Application.DoEvents()
                    Next
                End If
            Next
            ' Services are summed once, after all pieces of all modules.
            SomaServicos()
        End If
    End Sub


End Class
End Namespace
