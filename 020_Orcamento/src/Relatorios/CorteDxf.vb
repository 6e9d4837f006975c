' Turns the global module list into a tab-separated cutting file made of bracketed sections. Each
' piece of each module becomes a cutting record with its material, dimensions, edge bands,
' barcodes and machining. Pieces with the same material, size and description are then merged into
' one record with a summed quantity, and the records are written out with the material catalogue.
' WriteDccFile reads Globals.ListaModulos, Globals.ListaMateriais and Globals.tipoexp and uses the
' Cliente and Projeto properties, so those must be set before the call. Failures are shown in a
' message box rather than thrown.
Option Explicit On
Imports System.IO

Namespace Relatorios
Public Class CorteDxf

    ''' <summary>
    ''' Section markers for the output file, where each opening tag has a matching FIM closing tag.
    ''' MdlNomePro and MdlPlano both hold "[PLANO]", and their closing tags are equal too.
    ''' </summary>
    Public Const MdlDados As String = "[DADOS]"
    Public Const MdlFimDados As String = "[FIMDADOS]"
    Public Const MdlNomePro As String = "[PLANO]"
    Public Const MdlFimNomePro As String = "[FIMPLANO]"
    Public Const MdlLista As String = "[LISTA]"
    Public Const MdlFimLista As String = "[FIMLISTA]"
    Public Const MdlListaUsi As String = "[LISTAUSI]"
    Public Const MdlFimListaUsi As String = "[FIMLISTAUSI]"
    Public Const MdlFimArq As String = "[FIMARQUIVO]"
    Public Const MdlPasso As String = "[PASSO]"
    Public Const MdlFimPasso As String = "[FIMPASSO]"
    Public Const MdlCodigos As String = "[CODIGOS]"
    Public Const MdlFimCodigos As String = "[FIMCODIGOS]"
    Public Const MdlPlacas As String = "[PLACAS]"
    Public Const MdlFimPlacas As String = "[FIMPLACAS]"
    Public Const MdlPlano As String = "[PLANO]"
    Public Const MdlFimPlano As String = "[FIMPLANO]"
    Public Const MdlPlanoUsi As String = "[PLANOUSI]"
    Public Const MdlFimPlanoUsi As String = "[FIMPLANOUSI]"
    Public Const MdlBordas As String = "[BORDAS]"
    Public Const MdlFimBordas As String = "[FIMBORDAS]"
    Public Const MdlSerra As String = "[SERRA]"
    Public Const MdlFimSerra As String = "[FIMSERRA]"
    Public Const MdlSobraPlano As String = "[SOBRASPLANO]"
    Public Const MdlFimSobraPlano As String = "[FIMSOBRASPLANO]"
    Public Const MdlSobrasUtil As String = "[SOBRAUTIL]"
    Public Const MdlFimSobrasUtil As String = "[FIMSOBRAUTIL]"
    Public Const MdlRelatorio As String = "[RELATORIO]"
    Public Const MdlFimRelatorio As String = "[FIMRELATORIO]"
    ''' <summary>
    ''' These four markers are written as KEY=value lines instead of open and close blocks.
    ''' </summary>
    Public Const MdlStatus As String = "[STATUS]"
    Public Const MdlManual As String = "[MANUAL]"
    Public Const MdlQtdCola As String = "[QTDCOLAGEM]"
    Public Const MdlMedCola As String = "[MEDCOLAGEM]"
    Public Const MdlValCola As String = "[VALCOLAGEM]"

    ''' <summary>
    ''' Cliente is written to the DADOS section and copied into every piece record, and Projeto goes
    ''' to the same section and to each record's Obs field.
    ''' </summary>
    Property Cliente As String
    Property Projeto As String

    Public Sub WriteDccFile(ByVal filename As String)
        Try
            Dim listaMaterial As Materiais
            Dim listapeca As New List(Of PecasCorte)
            ' Stays at 1 until a material is found, then is set again each time the material
            ' changes: Veio = 1 gives 0, any other Veio gives 1.
            Dim rotacioneMaterialSelecionado As Integer = 1

            For i = 0 To Globals.ListaModulos.Count - 1
                For j = 0 To Globals.ListaModulos(i).Pecas.Count - 1

                    ' The main barcode joins the module number and the piece number, each padded
                    ' to four digits, so module 12, piece 3 gives "00120003".
                    Dim nummod As String = Globals.ListaModulos(i).Numero.ToString("0000")
                    Dim numpec As String = Globals.ListaModulos(i).Pecas(j).Numero.ToString("0000")
                    Dim codigobarra1 As String = nummod + numpec
                    Dim codigobarra2 As String = ""

                    ' A face counts as machined if at least one machining on the piece has that
                    ' face number.
                    Dim usFace0 As Boolean = Not IsNothing(Globals.ListaModulos(i).Pecas(j).ListaUsinagens.Find(Function(f) f.Face = 0)) 'Selecionando usinagens da face 0.
                    Dim usFace1 As Boolean = Not IsNothing(Globals.ListaModulos(i).Pecas(j).ListaUsinagens.Find(Function(f) f.Face = 1)) 'Selecionando usinagens da face 1.

                    Dim usTipoPerfil As Usinagem = Globals.ListaModulos(i).Pecas(j).ListaUsinagens.Find(Function(c) c.Tipo = 1) 'Selecionando usinagens de perfil.
                    Dim usinagemFacePerfil As Integer = -1

                    If Not IsNothing(usTipoPerfil) Then
                        usinagemFacePerfil = usTipoPerfil.Face
                    End If

                    'Face Verso
                    If usFace0 And usFace1 Then     'Se tiver peça de face verso.
                        codigobarra2 = 1 & codigobarra1.Substring(1)
                    End If

                    ' The material lookup is cached and only searched again when the piece's Ch
                    ' differs from the current material code. A piece whose Ch matches no material
                    ' is skipped entirely by Continue For, and because listaMaterial is then
                    ' Nothing, the next piece takes the Else branch and searches again.
                    If Not IsNothing(listaMaterial) Then
                        If Not listaMaterial.Codigo = Globals.ListaModulos(i).Pecas(j).Ch Then

                            listaMaterial = Globals.ListaMateriais.Find(Function(m) m.Codigo = Globals.ListaModulos(i).Pecas(j).Ch)

                            If IsNothing(listaMaterial) Then
                                Continue For
                            End If

                            rotacioneMaterialSelecionado = If(listaMaterial.Veio = 1, 0, 1)
                        End If
                    Else
                        listaMaterial = Globals.ListaMateriais.Find(Function(m) m.Codigo = Globals.ListaModulos(i).Pecas(j).Ch)
                        If IsNothing(listaMaterial) Then
                            Continue For
                        End If
                        rotacioneMaterialSelecionado = If(listaMaterial.Veio = 1, 0, 1)
                    End If

                    Dim inverterLB As Boolean = False

                    ' Door, drawer, side, panel and similar codes mark the piece for a
                    ' length/width swap, but the "topo" family only does so when Tipo is 2. A code
                    ' not listed leaves inverterLB False.
                    Select Case Globals.ListaModulos(i).Pecas(j).Codigo
                        Case "topo", "topoa", "topob", "topoc", "topod", "topoe" 'Topo
                            If Globals.ListaModulos(i).Pecas(j).Tipo = 2 Then inverterLB = True
                        Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd" 'Pt abrir
                            inverterLB = True
                        Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td" 'Basculantes
                            inverterLB = True
                        Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im" 'Pt interno inferior
                            inverterLB = True
                        Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im" 'Pt externo inferior
                            inverterLB = True
                        Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm" 'Pt interno superior
                            inverterLB = True
                        Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm" 'Pt externo superior
                            inverterLB = True
                        Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm" 'Pt interno total
                            inverterLB = True
                        Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm" 'Pt externo total
                            inverterLB = True
                        Case "gaveta"
                            inverterLB = True
                        Case "lateral",
                             "laterali",
                             "laterais",
                             "painel",
                             "tamburato"
                            inverterLB = True
                    End Select

                    Dim base As Single
                    Dim altura As Single
                    Dim f1 As String = Globals.ListaModulos(i).Pecas(j).F1
                    Dim f2 As String = Globals.ListaModulos(i).Pecas(j).F2
                    Dim f3 As String = Globals.ListaModulos(i).Pecas(j).F3
                    Dim f4 As String = Globals.ListaModulos(i).Pecas(j).F4

                    base = Globals.ListaModulos(i).Pecas(j).Base
                    altura = Globals.ListaModulos(i).Pecas(j).Altura

                    ' A fresh GUID per piece links its machining lines in LISTAUSI to its line in
                    ' LISTA through the PUID column.
                    Dim uid As String = Guid.NewGuid().ToString
                    Dim grupo As String = Globals.ListaModulos(i).Codigo

                    Dim aux1 = ""
                    Dim aux2 = ""
                    Dim aux3 = ""
                    Dim aux4 = ""
                    Dim aux5 = ""
                    Dim aux6 = ""
                    Dim aux7 = ""
                    Dim aux8 = ""
                    Dim aux9 = ""
                    Dim aux10 = ""

                    ' The swap exchanges base and altura and turns the edge bands: the new
                    ' top/bottom/left/right come from the old F3/F4/F2/F1.
                    If inverterLB Then

                        base = Globals.ListaModulos(i).Pecas(j).Altura
                        altura = Globals.ListaModulos(i).Pecas(j).Base

                        f1 = Globals.ListaModulos(i).Pecas(j).F3
                        f2 = Globals.ListaModulos(i).Pecas(j).F4
                        f3 = Globals.ListaModulos(i).Pecas(j).F2
                        f4 = Globals.ListaModulos(i).Pecas(j).F1

                    End If

                    ' Rota = 1 swaps base and altura again, so a piece with both Rota = 1 and
                    ' inverterLB keeps its original sizes but keeps the remapped edges. Sizes are
                    ' multiplied by 10 unless tipoexp is "cm": base 45 and altura 70 with Rota 0
                    ' give Base 450 and Altura 700, and with Rota 1 give 700 and 450.
                    Dim peca As New PecasCorte With {
                    .Id = 0,
                    .Codigo = Globals.ListaModulos(i).Pecas(j).Ch,
                    .Quantidade = 1,
                    .QuantidadeLista = 1,
                    .Base = If(Globals.ListaModulos(i).Pecas(j).Rota = 1, altura * If(Globals.tipoexp = "cm", 1, 10), base * If(Globals.tipoexp = "cm", 1, 10)),
                    .Altura = If(Globals.ListaModulos(i).Pecas(j).Rota = 1, base * If(Globals.tipoexp = "cm", 1, 10), altura * If(Globals.tipoexp = "cm", 1, 10)),
                    .Descricao = Globals.ListaModulos(i).Codigo & "-" & Globals.ListaModulos(i).Pecas(j).Descricao,
                    .Rotaciona = rotacioneMaterialSelecionado,
                    .BordaS = f1,
                    .BordaI = f2,
                    .BordaE = f3,
                    .BordaD = f4,
                    .Imagem = Globals.ListaModulos(i).Pecas(j).Imagem,
                    .CodigoBarra = codigobarra1,
                    .CodigoBarra2 = codigobarra2,
                    .Cliente = Cliente,
                    .Obs = Projeto,
                    .Pedido = "",
                    .PUID = uid,
                    .Grupo = grupo,
                    .aux1 = aux1,
                    .aux2 = aux2,
                    .aux3 = aux3,
                    .aux4 = aux4,
                    .aux5 = aux5,
                    .aux6 = aux6,
                    .aux7 = aux7,
                    .aux8 = aux8,
                    .aux9 = aux9,
                    .aux10 = aux10
                }
                    ' Every machining on the source piece goes onto the record, with its own
                    ' coordinates and no swap or scaling.
                    peca.Usinagens.AddRange(Globals.ListaModulos(i).Pecas(j).ListaUsinagens)
                    listapeca.Add(peca)
                Next
            Next

            ' Sorting by material code orders the output, and the merge below scans all later
            ' entries, so merging does not depend on this order.
            Dim pList As List(Of PecasCorte) = listapeca.OrderBy(Function(p) p.Codigo).ToList()

            ' Each surviving record gets the next Id. Any later record with the same Codigo, Base,
            ' Altura and Descricao adds its Quantidade and is removed, and n is not advanced after
            ' RemoveAt because the next item moves into slot n. Three identical pieces become one
            ' record with Quantidade 3. The merged record keeps only the first piece's PUID,
            ' barcodes, edges and machining.
            Dim id As Integer = 0, k As Integer = 0, n As Integer = 0

            While k < pList.Count
                id += 1
                pList(k).Id = id
                n = k + 1
                While n < pList.Count
                    If (Not k = n) And (pList(k).Codigo = pList(n).Codigo) And (pList(k).Base = pList(n).Base) And (pList(k).Altura = pList(n).Altura) And (pList(k).Descricao = pList(n).Descricao) Then
                        pList(k).Quantidade += pList(n).Quantidade
                        pList(k).QuantidadeLista = pList(k).Quantidade
                        pList.RemoveAt(n)
                    Else
                        n += 1
                    End If
                End While
                k += 1
            End While


            ' This StreamWriter constructor overwrites any existing file at the path.
            Dim file As New StreamWriter(filename)

            'Cabecalho
            file.WriteLine("CyneVex Corte ")
            ' WriteLine(vbCrLf) writes the CRLF plus its own line end, which leaves two blank
            ' lines between sections.
            file.WriteLine(vbCrLf)

            'Dados
            file.WriteLine(MdlDados)
            ' The DADOS block is the output path, a dd/MM/yyyy HH:mm timestamp, the client, the
            ' project and two empty lines.
            file.WriteLine(filename)
            Dim data = DateTime.Now.ToString("dd/MM/yyyy HH:mm")
            file.WriteLine(data)
            file.WriteLine(Cliente)
            file.WriteLine(Projeto)
            file.WriteLine("")
            file.WriteLine("")
            file.WriteLine(MdlFimDados)
            file.WriteLine(vbCrLf)

            'Usinagens
            file.WriteLine(MdlListaUsi)

            ' One line per machining, led by the owning record's PUID. Only records left after
            ' merging contribute, so machining of merged-away pieces is not written.
            For i = 0 To pList.Count - 1
                If pList(i).Usinagens.Count > 0 Then
                    For j = 0 To pList(i).Usinagens.Count - 1
                        ' Replacing "." with "," gives comma decimals when the current culture
                        ' formats with a point, so 12.5 is written as "12,5". Under a comma
                        ' culture the text is already like that.
                        file.WriteLine(pList(i).PUID & vbTab & pList(i).Usinagens(j).Tipo & vbTab & pList(i).Usinagens(j).Base.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Altura.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Face & vbTab & pList(i).Usinagens(j).X0.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Y0.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).X1.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Y1.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Diam.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Prof.ToString.Replace(".", ",") & vbTab & pList(i).Usinagens(j).Contato.ToString.Replace(".", ","))
                    Next
                End If
            Next

            file.WriteLine(MdlFimListaUsi)
            file.WriteLine(vbCrLf)

            'Pecas
            file.WriteLine(MdlLista)

            ' Each record is one line of 29 tab-separated fields in a fixed order: Id, material,
            ' quantity, sizes, description, rotation flag, four edges, barcodes, image, client,
            ' notes, order, PUID, group and ten auxiliary fields.
            For i = 0 To pList.Count - 1
                file.WriteLine(pList(i).Id & vbTab & pList(i).Codigo & vbTab & pList(i).Quantidade & vbTab & pList(i).Base.ToString.Replace(".", ",") & vbTab & pList(i).Altura.ToString.Replace(".", ",") & vbTab & pList(i).Descricao & vbTab & pList(i).Rotaciona & vbTab & pList(i).BordaS & vbTab & pList(i).BordaI & vbTab & pList(i).BordaE & vbTab & pList(i).BordaD & vbTab & pList(i).CodigoBarra & vbTab & pList(i).Imagem & vbTab & pList(i).Cliente & vbTab & pList(i).Obs & vbTab & pList(i).Pedido & vbTab & pList(i).CodigoBarra2 & vbTab & pList(i).PUID & vbTab & pList(i).Grupo & vbTab & pList(i).aux1 & vbTab & pList(i).aux2 & vbTab & pList(i).aux3 & vbTab & pList(i).aux4 & vbTab & pList(i).aux5 & vbTab & pList(i).aux6 & vbTab & pList(i).aux7 & vbTab & pList(i).aux8 & vbTab & pList(i).aux9 & vbTab & pList(i).aux10)
            Next

            file.WriteLine(MdlFimLista)
            file.WriteLine(vbCrLf)

            'Passo
            file.WriteLine(MdlPasso)
            file.WriteLine(MdlFimPasso)
            file.WriteLine(vbCrLf)

            'Codigos
            If Not IsNothing(Globals.ListaMateriais) Then
                file.WriteLine(MdlCodigos)

                ' Every material in the catalogue is listed, including ones no piece uses.
                For i = 0 To Globals.ListaMateriais.Count - 1
                    file.WriteLine(Globals.ListaMateriais(i).Codigo & vbTab & Globals.ListaMateriais(i).Descricao & vbTab & Globals.ListaMateriais(i).Base & vbTab & Globals.ListaMateriais(i).Altura & vbTab & Globals.ListaMateriais(i).Espessura & vbTab & Globals.ListaMateriais(i).BaseMin & vbTab & Globals.ListaMateriais(i).AlturaMin & vbTab & 0 & vbTab & Globals.ListaMateriais(i).Valor & vbTab & Globals.ListaMateriais(i).Codigo2 & vbTab & Globals.ListaMateriais(i).Textura & vbTab & Globals.ListaMateriais(i).TipoCalculo & vbTab & 1 & vbTab & Globals.ListaMateriais(i).Desp & vbTab & Globals.ListaMateriais(i).Tipo)
                Next

                file.WriteLine(MdlFimCodigos)
                file.WriteLine(vbCrLf)
            End If

            'Placas
            file.WriteLine(MdlPlacas)
            file.WriteLine(MdlFimPlacas)
            file.WriteLine(vbCrLf)

            'PLANO
            file.WriteLine("[PLANO]")
            file.WriteLine("[FIMPLANO]")
            file.WriteLine(vbCrLf)

            'Serra
            file.WriteLine(MdlSerra)
            file.WriteLine(MdlFimSerra)
            file.WriteLine(vbCrLf)

            'Bordas
            file.WriteLine(MdlBordas)
            file.WriteLine(MdlFimBordas)
            file.WriteLine(vbCrLf)

            'Sobra uteis
            file.WriteLine(MdlSobrasUtil)
            file.WriteLine(MdlFimSobrasUtil)
            file.WriteLine(vbCrLf)

            'Status
            file.WriteLine(MdlStatus & "=aberto")
            file.WriteLine(MdlManual & "=" & 0)
            file.WriteLine(MdlQtdCola & "=" & 0)
            file.WriteLine(MdlMedCola & "=" & 0)
            file.WriteLine(MdlValCola & "=" & 0)
            file.WriteLine(vbCrLf)

            'Fim
            file.WriteLine(MdlFimArq)
            ' Closing flushes the buffered text to disk, and it is reached only when all the
            ' writes before it succeed.
            file.Close()

            ' The success message shows the saved path on a new line.
            MsgBox("Arquivo Gravado!" & vbCr & filename, MsgBoxStyle.Information, "Mensagem")
        Catch ex As Exception
            ' Any exception, such as a bad path or a missing global list, is only shown to the
            ' user, so the caller cannot tell that the write failed.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Atenção!")
        End Try

    End Sub

End Class
End Namespace
