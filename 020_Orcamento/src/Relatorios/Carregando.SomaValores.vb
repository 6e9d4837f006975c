Imports Orcamento.Modulo
Imports Orcamento.Opcionais

Namespace Relatorios
    Partial Public Class Carregando
        Inherits Form

#Region "Calcular Valor de Peça"

        ''' <summary>
        ''' Prices one piece and records its material and service usage. The materials and services
        ''' in the global lists are changed in place, so usage builds up over every piece priced.
        ''' Components and detail lines are added to Modulo, and the piece value is added to both
        ''' module totals.
        ''' </summary>
        Private Sub SomaValores(ByRef Modulo As Modulos, ByVal Peca As Pecas)
            ' cnpe is declared at method level because two separate sections read it: the hardware
            ' spacing rule inside the non-optional branch and the labour step after both branches.
            ' It stays unassigned until the hardware section copies the trimmed piece code into it
            ' and collapses variant codes to their base code.
            Dim cnpe As String

            ' The value fields are class-level and are reset for each piece, so nothing carries
            ' over from the previous piece. After an early exit Globals.ltpValor stays 0 and the
            ' module totals are unchanged.
            Globals.ltpValor = 0
            ' ltpValorFita gathers the cost of all four edge tapes of this piece. Under tipocalc 0
            ' or 1, each cost is already multiplied by its mat_ factor. It is also passed to
            ' SomaCola after every taped edge, so each of those calls receives the tape total as
            ' it stands after that edge.
            ltpValorFita = 0
            ' ltpValorChapa takes one of two values: the panel cost when the panel material is
            ' found, or the glass price for doors and drawers that reach the glass pricing. A
            ' found panel leaves the Try before the glass pricing, so a single piece never adds
            ' both.
            ltpValorChapa = 0
            ' ltpValorRevest takes the outer coating first and then the inner coating. Both use
            ' the same type filter and mat_ factors, so the final sum treats them as one coating
            ' value.
            ltpValorRevest = 0
            ltpValorAcc = 0

            ' A piece whose pricing stops through Exit Sub, or through an exception caught only
            ' here, adds nothing to the module. Only the handle handler and the optional-item
            ' handler let the piece go on to the labour and total steps after an error.
            Try
                ' CodPeca keeps the piece code untrimmed. The optional-item lookup compares a
                ' material Codigo to it exactly, so an optional code with stray spaces finds no
                ' material, and the optional block then adds nothing.
                Dim CodPeca As String = Peca.Codigo
                ' Base and Altura stay in centimetres under "cm" and are turned into tenths of the
                ' Peca value otherwise. Every later division by 100 or 1000 then yields the same
                ' metres either way. For example, Peca.Base 60 gives 60 / 100 = 0.6 under "cm" and
                ' 600 / 1000 = 0.6 otherwise.
                Dim Base As Single = Peca.Base * If(Globals.tipoexp = "cm", 1, 10)
                ' Altura is scaled the same way as Base. Edge lengths, areas, coating margins and
                ' hardware spacing all read these two locals. The glass material code and the
                ' per-metre optional item are the exceptions: they use Peca.Base and Peca.Altura
                ' as stored.
                Dim Altura As Single = Peca.Altura * If(Globals.tipoexp = "cm", 1, 10)
                ' Ch is the panel code. A blank code skips the cutting charge, the panel cost and
                ' the glass pricing together, because all three sit inside the check on Trim(Ch).
                Dim Ch As String = Peca.Ch
                ' Rex and Rin are the outer and inner coating codes. Each has its own block, and a
                ' blank code skips only that block.
                Dim Rex As String = Peca.Rex
                Dim Rin As String = Peca.Rin
                ' The edge codes are copied as stored and are trimmed only at each comparison and
                ' lookup. A code padded with spaces therefore still finds its material. The Fitas
                ' text on the panel row keeps the untrimmed codes.
                Dim F1 As String = Peca.F1
                Dim F2 As String = Peca.F2
                Dim F3 As String = Peca.F3
                Dim F4 As String = Peca.F4
                Dim Puxador As String = Peca.Puxador
                Dim RevBoarda As Integer = Peca.RevBordas
                ' A Numero of -1 marks an optional item. Optional items skip all panel, edge,
                ' coating, hardware and machining steps and are priced from their own material
                ' entry by code.
                Dim Opc As Boolean = Peca.Numero = -1

                ' These locals start at 0 on every call, and each feeds one term of the final sum.
                ' ValorAcc takes handles, hardware and optional items; ValorCola takes gluing;
                ' ValorTT takes cutting; ValorUsinagem takes machining. ValorTP and ValorGanhoMO
                ' take the labour cost and the labour gain.
                Dim ValorAcc, ValorCola, ValorTT, ValorUsinagem, ValorTP, ValorGanhoMO As Single
                ' PrecoX, DX and MpX hold a price per metre, a waste length in metres and the
                ' resulting cost. The F2 edge, the profile handle and the per-metre optional item
                ' all use these same three variables.
                Dim PrecoX, DX, MpX As Single
                ' VlChP and MpP are a unit price and its extended cost. They are used by unit
                ' handles, hardware items and unit optional items, and MpP is cleared again before
                ' the hardware list.
                Dim VlChP, MpP As Single
                Dim AplicarBordas As Boolean

                ' Up to its End If, this branch prices a normal piece: edges, handle, panel or
                ' glass, coatings, hardware and machining. Optional pieces skip it and go to the
                ' Opc block. Both paths then meet at the labour step and the final total.
                If Not Opc Then
                    ' PortasChapa marks the door codes listed below, and PortasChapaVidro marks
                    ' "gaveta". Between them they decide three things: whether the glass check
                    ' applies, whether door and drawer detail lines are written, and whether the
                    ' glass pricing is reached when no panel material is found.
                    Dim PortasChapa As Boolean = False
                    Dim PortasChapaVidro As Boolean = False

                    ' The door codes here must match the cnpe mapping further down. A code missing
                    ' from one list is priced as a door but charged labour as a plain piece, or
                    ' the reverse.
                    Select Case Peca.Codigo
                        ' Only these exact codes set PortasChapa. The door counts for the detail
                        ' lines further down instead match any piece code that contains "pt".
                        Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                            PortasChapa = True
                        Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                            PortasChapa = True
                        Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                            PortasChapa = True
                        Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                            PortasChapa = True
                        Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                            PortasChapa = True
                        Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                            PortasChapa = True
                        Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                            PortasChapa = True
                        Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                            PortasChapa = True
                        ' "gaveta" is the only code that sets PortasChapaVidro. Every other code,
                        ' including the four grouped later with no labour hours, is priced here as
                        ' a plain piece.
                        Case "gaveta"
                            PortasChapaVidro = True
                    End Select

                    ' Glass doors and drawers, those with TipoPorta not 0 and a VPorta above 0,
                    ' skip edge tapes, handles and the connection reset. Their value comes only
                    ' from the glass pricing further down.
                    If (PortasChapa Or PortasChapaVidro) And Peca.TipoPorta <> 0 And Peca.VPorta > 0 Then
                        'Se a peça for uma porta de vidro, não faz nada, não soma componente
                    Else
                        ' The connection is reopened here, but each material step closes it again.
                        ' Code added after a step must not assume the connection is open.
                        Globals.conexão.Close()
                        Globals.conexão.Open()

                        ' F3 and F4 run along Altura, and F1 and F2 along Base. Edge tapes are
                        ' charged only when RevBordas is 0, meaning the edges are not covered by
                        ' the coating. Trim turns Nothing into an empty string, so a missing code
                        ' skips the edge.
                        If Trim(F3) <> vbNullString And RevBoarda = 0 Then 'Se a peça possuir fita aplicada no proprio corpo da peça, ex: PV2F1
                            Try
                                ' Find returns the first material with this trimmed code. When
                                ' none matches, the edge is left out silently: no message, no
                                ' cost, no usage and no component row.
                                Dim FF As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(F3))
                                If Not IsNothing(FF) Then
                                    Dim PF As Single = FF.Preco
                                    ' Desp is a waste percentage of the edge length. For example,
                                    ' Altura 700 under mm with Desp 10 gives 10 * 700 / 100 / 1000
                                    ' = 0.07 m. At a Preco of 2.00 per metre the cost is 2.00 *
                                    ' (0.7 + 0.07) = 1.54.
                                    Dim DF As Single = FF.Desp * Altura / 100 / If(Globals.tipoexp = "cm", 100, 1000)
                                    ' MpF is the cost of this edge. The same value goes into the
                                    ' tape's usage and into the component row, and, with its mat_
                                    ' factor under tipocalc 0 or 1, into ltpValorFita.
                                    Dim MpF As Single = PF * ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + DF)
                                    Globals.conexão.Close()

                                    ' These totals live on the shared material object, so they
                                    ' build up over every piece in the quote. For edges,
                                    ' QtdPercent simply mirrors the metres used.
                                    FF.ValorUtilizado += MpF
                                    ' Metres are added with the waste included. For the 700 mm
                                    ' edge with 10% waste this adds 0.77, so a tape used on many
                                    ' edges across the quote shows its total length.
                                    FF.QtdUtilizada += ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + DF)
                                    FF.QtdPercent = FF.QtdUtilizada

                                    ' The row is looked up by tape code only, so every edge of the
                                    ' module that uses this tape keeps finding the same first row.
                                    ' What happens next depends on whether the tape is sold in cut
                                    ' lengths (types 4 and 5) or by the metre.
                                    Dim CompF As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(F3))

                                    ' The gluing service is the one with Tipo 1. Without it,
                                    ' nothing is charged for gluing even when cobrarscolagem is 1.
                                    If Globals.cobrarscolagem = 1 Then
                                        ' The gluing service is looked up again for every edge.
                                        ' Each glued edge adds to the same global service object,
                                        ' so its quantities cover the whole quote.
                                        Dim ServicoColagem As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 1)
                                        If Not IsNothing(ServicoColagem) Then
                                            ' QtdUtilizada gets the metres of glued edge. For a
                                            ' 700 mm edge with DF 0.07, it adds 0.77 when
                                            ' somardespcol is 1 and 0.7 otherwise.
                                            ServicoColagem.QtdUtilizada += ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DF, 0))
                                            ServicoColagem.QtdUtilizada2 += 1
                                            ' For example, at a service Valor of 0.50,
                                            ' tiposcolagem 1 adds 0.50 for this edge. Any other
                                            ' tiposcolagem, using the 0.77 m above, adds 0.385.
                                            ' ValorCola reaches the piece value only through the
                                            ' cobrarscolagem check in the final sum.
                                            ValorCola += ServicoColagem.Valor * If(Globals.tiposcolagem = 1, 1, ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DF, 0)))
                                        End If
                                    End If

                                    ' Tape types 4 and 5 are listed as cut pieces grouped by
                                    ' length; every other tape type builds up in metres under
                                    ' "(Metros)".
                                    If FF.Tipo = 4 Or FF.Tipo = 5 Then
                                        ' The mat_ factors apply only under tipocalc 0 or 1. Under
                                        ' any other tipocalc the raw cost is added.
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ' Type 4 uses mat_4 and type 5 uses mat_5. The
                                            ' enclosing check ensures that one of these two cases
                                            ' runs.
                                            Select Case FF.Tipo
                                                Case 4
                                                    ltpValorFita += MpF * Globals.mat_4
                                                Case 5
                                                    ltpValorFita += MpF * Globals.mat_5
                                            End Select
                                        Else
                                            ' Outside tipocalc 0 and 1, both cut tape types add
                                            ' MpF with no factor.
                                            Select Case FF.Tipo
                                                Case 4
                                                    ltpValorFita += MpF
                                                Case 5
                                                    ltpValorFita += MpF
                                            End Select
                                        End If
                                        ' CompF, when found, is the first row with this tape code.
                                        ' Its Unidades text is parsed to see whether it already
                                        ' holds cuts of this edge's length.
                                        If Not IsNothing(CompF) Then
                                            Dim qt As Integer = 0
                                            Dim ms As Single = 0
                                            Dim ds As String = CompF.Unidades.ToString
                                            ' Unidades is written as "(qt x length)" and read back
                                            ' here. For "(3 x 700)", x sits at index 3, so
                                            ' Substring(1, 2) gives "3 " for qt and Substring(5,
                                            ' 3) gives "700" for ms. Text without an "x", such as
                                            ' "(Metros)" or "(Unidades)", leaves qt and ms at 0.
                                            If ds.Contains("x") Then
                                                ' A count that is not numeric raises a conversion
                                                ' error. The catch below only handles AutoCAD
                                                ' runtime exceptions, so such an error ends in the
                                                ' outer handler and the piece adds nothing to the
                                                ' module.
                                                qt = ds.Substring(1, ds.IndexOf("x") - 1)
                                                ms = ds.Substring(ds.IndexOf("x") + 2, ds.Length - (ds.IndexOf("x") + 3))
                                            End If

                                            ' A cut of the same length adds one to the count in
                                            ' the existing row; any other length starts a new row
                                            ' with the same code. Only the first component found
                                            ' with this code is compared. The text format written
                                            ' in the lines below must stay exactly "(n x length)"
                                            ' with single spaces, or the next parse fails to
                                            ' match.
                                            If ms = Altura + (DF * 1000) Then
                                                CompF.Quantidade += (Altura + (DF * 1000))
                                                CompF.Unidades = "(" & qt + 1 & " x " & Altura + (DF * 1000) & ")"
                                                CompF.Valor += MpF
                                            Else
                                                ' A cut length that differs from the first row's
                                                ' starts another row with the same code. One cut
                                                ' tape can therefore appear in several rows of one
                                                ' module, but only the first of them is ever
                                                ' compared again.
                                                Dim CompF1 As New Componentes
                                                With CompF1
                                                    ' Index is the row's position at the time it is
                                                    ' added, so rows must only ever be appended to
                                                    ' ListaComponentes.
                                                    .Index = Modulo.ListaComponentes.Count
                                                    .CodModulo = Modulo.Codigo
                                                    .CodMat = Trim(F3)
                                                    .CodMat2 = Trim(FF.Codigo2)
                                                    .DescriMat = FF.Descricao
                                                    .Quantidade += (Altura + (DF))
                                                    .Unidades = "(" & 1 & " x " & Altura + (DF * 1000) & ")"
                                                    .DescriPeca = ""
                                                    .Fitas = ""
                                                    .Valor += MpF
                                                    .Tipo = 3
                                                End With
                                                Modulo.ListaComponentes.Add(CompF1)
                                            End If
                                        Else
                                            ' With no row yet for this tape in the module, the
                                            ' first cut row is created with a count of 1 and this
                                            ' edge's length in its Unidades text.
                                            Dim CompF1 As New Componentes
                                            With CompF1
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F3)
                                                .CodMat2 = Trim(FF.Codigo2)
                                                .DescriMat = FF.Descricao
                                                .Quantidade += (Altura + (DF * 1000))
                                                .Unidades = "(" & 1 & " x " & Altura + (DF * 1000) & ")"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpF
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompF1)
                                        End If
                                    Else
                                        ' Every tape type other than 4 and 5 is costed with mat_3
                                        ' under tipocalc 0 or 1.
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ltpValorFita += MpF * Globals.mat_3
                                        Else
                                            ltpValorFita += MpF
                                        End If
                                        ' Tapes sold by the metre keep a single row per code, and
                                        ' each edge adds its metres and value to it.
                                        If Not IsNothing(CompF) Then
                                            ' A metre row adds the metres with waste, 0.77 for the
                                            ' 700 mm example. Valor adds the same MpF that went
                                            ' into the tape's usage.
                                            CompF.Quantidade += (Altura / If(Globals.tipoexp = "cm", 100, 1000) + DF)
                                            CompF.Valor += MpF
                                        Else
                                            Dim CompF1 As New Componentes
                                            With CompF1
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F3)
                                                .CodMat2 = Trim(FF.Codigo2)
                                                .DescriMat = FF.Descricao
                                                .Quantidade += (Altura / If(Globals.tipoexp = "cm", 100, 1000) + DF)
                                                .Unidades = "(Metros)"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpF
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompF1)
                                        End If
                                    End If

                                    ' SomaCola is called once per taped edge, after the edge cost
                                    ' is already in ltpValorFita. For edges along Altura, the
                                    ' tape's own Altura is passed before the piece Altura. The F1
                                    ' and F2 calls pass the piece Base first and the tape's Altura
                                    ' second.
                                    SomaCola(Modulo, FF, FF.Altura, Altura, ltpValorFita, DF)
                                End If
                            Catch exx As Autodesk.AutoCAD.Runtime.Exception
                                ' Exit Sub here leaves the piece out of the module totals
                                ' entirely, including any edges already counted in material usage.
                                MsgBox(exx.Message & ": " & vbNewLine & "O material 'Fita'= " & F3.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & F3.ToString)
                                Exit Sub
                            End Try
                        End If

                        ' F1 runs along Base. The edges are handled in the order F3, F1, F4, F2,
                        ' which is also the order in which their new rows are appended and given
                        ' their Index values.
                        If Trim(F1) <> vbNullString And RevBoarda = 0 Then 'Se a peça possuir fita aplicada no mesmo corpo da peça, ex: PV2F1
                            Try
                                Dim FI As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(F1))
                                If Not IsNothing(FI) Then
                                    Dim PI As Single = FI.Preco
                                    ' DI is the waste in metres along Base. For example, Base 600
                                    ' under mm with Desp 10 gives 10 * 600 / 100 / 1000 = 0.06.
                                    Dim DI As Single = FI.Desp * Base / 100 / If(Globals.tipoexp = "cm", 100, 1000)
                                    ' MpE is the tape price times the edge metres plus waste. At a
                                    ' Preco of 2.00, the 600 mm edge costs 2.00 * (0.6 + 0.06) =
                                    ' 1.32.
                                    Dim MpE As Single = PI * ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + DI)
                                    Globals.conexão.Close()

                                    FI.ValorUtilizado += MpE
                                    FI.QtdUtilizada += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DI)
                                    FI.QtdPercent = FI.QtdUtilizada

                                    ' CompEnc is the first row of this module with the F1 tape
                                    ' code. When F3 and F1 use one tape, both edges meet in the
                                    ' same row.
                                    Dim CompEnc As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(F1))

                                    ' tiposcolagem 1 charges the gluing service once per edge;
                                    ' otherwise it charges by the metres of edge, plus the waste
                                    ' when somardespcol is 1. QtdUtilizada2 counts the edges
                                    ' glued.
                                    If Globals.cobrarscolagem = 1 Then
                                        Dim ServicoColagem As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 1)
                                        If Not IsNothing(ServicoColagem) Then
                                            ServicoColagem.QtdUtilizada += (Base / If(Globals.tipoexp = "cm", 100, 1000) + If(Globals.somardespcol = 1, DI, 0))
                                            ServicoColagem.QtdUtilizada2 += 1
                                            ValorCola += ServicoColagem.Valor * If(Globals.tiposcolagem = 1, 1, ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DI, 0)))
                                        End If
                                    End If

                                    ' Cut tapes of types 4 and 5 again use mat_4 and mat_5 and the
                                    ' "(n x length)" rows. Every other tape uses mat_3 and a
                                    ' single metre row.
                                    If FI.Tipo = 4 Or FI.Tipo = 5 Then
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            Select Case FI.Tipo
                                                Case 4
                                                    ltpValorFita += MpE * Globals.mat_4
                                                Case 5
                                                    ltpValorFita += MpE * Globals.mat_5
                                            End Select
                                        Else
                                            Select Case FI.Tipo
                                                Case 4
                                                    ltpValorFita += MpE
                                                Case 5
                                                    ltpValorFita += MpE
                                            End Select
                                        End If
                                        If Not IsNothing(CompEnc) Then
                                            Dim Qt As Integer = 0
                                            Dim MsMod As Single = 0
                                            Dim DsMod As String = CompEnc.Unidades.ToString
                                            If DsMod.Contains("x") Then
                                                Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                                MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                            End If

                                            ' The row is reused only when its parsed length equals
                                            ' Base plus the waste in millimetres, 660 for a 600 mm
                                            ' edge with 0.06 m of waste. A row first written for
                                            ' an F3 edge of another length does not match.
                                            If MsMod = Base + (DI * 1000) Then
                                                CompEnc.Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DI)
                                                ' The count goes up by one, and the length text is
                                                ' rewritten in the same "(n x length)" form, so the
                                                ' next F1 or F2 edge of this length can parse it.
                                                CompEnc.Unidades = "(" & Qt + 1 & " x " & Base + (DI * 1000) & ")"
                                                CompEnc.Valor += MpE
                                            Else
                                                Dim CompE As New Componentes
                                                With CompE
                                                    .Index = Modulo.ListaComponentes.Count
                                                    .CodModulo = Modulo.Codigo
                                                    .CodMat = Trim(F1)
                                                    .CodMat2 = Trim(FI.Codigo2)
                                                    .DescriMat = FI.Descricao
                                                    .Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DI)
                                                    .Unidades = "(" & 1 & " x " & Base + (DI * 1000) & ")"
                                                    .DescriPeca = ""
                                                    .Fitas = ""
                                                    .Valor += MpE
                                                    .Tipo = 3
                                                End With
                                                Modulo.ListaComponentes.Add(CompE)
                                            End If
                                        Else
                                            ' With no row yet for this tape, the F1 edge creates
                                            ' the first cut row of the module with a count of 1.
                                            Dim CompE As New Componentes
                                            With CompE
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F1)
                                                .CodMat2 = Trim(FI.Codigo2)
                                                .DescriMat = FI.Descricao
                                                .Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DI)
                                                .Unidades = "(" & 1 & " x " & Base + (DI * 1000) & ")"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpE
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE)
                                        End If
                                    Else
                                        ' As for F3, a tape sold by the metre takes mat_3 under
                                        ' tipocalc 0 or 1 and its raw cost otherwise.
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ltpValorFita += MpE * Globals.mat_3
                                        Else
                                            ltpValorFita += MpE
                                        End If
                                        ' The metre row of this tape gathers the metres and value
                                        ' of every Base edge and Altura edge that uses it in the
                                        ' module.
                                        If Not IsNothing(CompEnc) Then
                                            CompEnc.Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DI)
                                            CompEnc.Valor += MpE
                                        Else
                                            Dim CompE As New Componentes
                                            With CompE
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F1)
                                                .CodMat2 = Trim(FI.Codigo2)
                                                .DescriMat = FI.Descricao
                                                .Quantidade += Base / If(Globals.tipoexp = "cm", 100, 1000) + DI
                                                .Unidades = "(Metros)"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpE
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE)
                                        End If
                                    End If

                                    SomaCola(Modulo, FI, Base, FI.Altura, ltpValorFita, DI)
                                End If
                            Catch exx As Autodesk.AutoCAD.Runtime.Exception
                                MsgBox(exx.Message & ": " & vbNewLine & "O material 'Fita'= " & F1.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & F1.ToString)
                                Exit Sub
                            End Try
                        End If

                        ' F4 is the second edge along Altura and is handled third. Its waste DI4
                        ' follows the same Desp rule as F3.
                        If Trim(F4) <> vbNullString And RevBoarda = 0 Then 'Se a peça possuir fita aplicada no mesmo corpo da peça, ex: PV2F1
                            Try
                                Dim FF4 As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(F4))
                                If Not IsNothing(FF4) Then
                                    Dim PI4 As Single = FF4.Preco
                                    ' For example, Altura 700 under mm with Desp 5 gives DI4 = 5 *
                                    ' 700 / 100 / 1000 = 0.035 m.
                                    Dim DI4 As Single = FF4.Desp * Altura / 100 / If(Globals.tipoexp = "cm", 100, 1000)
                                    ' At a Preco of 2.00, that edge costs 2.00 * (0.7 + 0.035) =
                                    ' 1.47.
                                    Dim MpE4 As Single = PI4 * ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + DI4)
                                    Globals.conexão.Close()

                                    FF4.ValorUtilizado += MpE4
                                    FF4.QtdUtilizada += ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + DI4)
                                    FF4.QtdPercent = FF4.QtdUtilizada

                                    ' CompEnc4 is the same row as F3's when both Altura edges use
                                    ' one tape. For example, F3 and F4 both 700 mm with 10% waste
                                    ' turn "(1 x 770)" into "(2 x 770)".
                                    Dim CompEnc4 As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(F4))
                                    If Globals.cobrarscolagem = 1 Then
                                        Dim ServicoColagem As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 1)
                                        If Not IsNothing(ServicoColagem) Then
                                            ServicoColagem.QtdUtilizada += ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DI4, 0))
                                            ServicoColagem.QtdUtilizada2 += 1
                                            ValorCola += ServicoColagem.Valor * If(Globals.tiposcolagem = 1, 1, ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DI4, 0)))
                                        End If
                                    End If

                                    If FF4.Tipo = 4 Or FF4.Tipo = 5 Then
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            Select Case FF4.Tipo
                                                Case 4
                                                    ltpValorFita += MpE4 * Globals.mat_4
                                                Case 5
                                                    ltpValorFita += MpE4 * Globals.mat_5
                                            End Select
                                        Else
                                            Select Case FF4.Tipo
                                                Case 4
                                                    ltpValorFita += MpE4
                                                Case 5
                                                    ltpValorFita += MpE4
                                            End Select
                                        End If
                                        If Not IsNothing(CompEnc4) Then
                                            Dim Qt As Integer = 0
                                            Dim MsMod As Single = 0
                                            Dim DsMod As String = CompEnc4.Unidades.ToString
                                            If DsMod.Contains("x") Then
                                                Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                                MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                            End If

                                            If MsMod = Altura + (DI4 * 1000) Then
                                                CompEnc4.Quantidade += ((Altura / If(Globals.tipoexp = "cm", 100, 1000)) + DI4)
                                                CompEnc4.Unidades = "(" & Qt + 1 & " x " & Altura + (DI4 * 1000) & ")"
                                                CompEnc4.Valor += MpE4
                                            Else
                                                Dim CompE4 As New Componentes
                                                With CompE4
                                                    .Index = Modulo.ListaComponentes.Count
                                                    .CodModulo = Modulo.Codigo
                                                    .CodMat = Trim(F4)
                                                    .CodMat2 = Trim(FF4.Codigo2)
                                                    .DescriMat = FF4.Descricao
                                                    .Quantidade += (Altura / If(Globals.tipoexp = "cm", 100, 1000) + DI4)
                                                    .Unidades = "(" & 1 & " x " & Altura + (DI4 * 1000) & ")"
                                                    .DescriPeca = ""
                                                    .Fitas = ""
                                                    .Valor += MpE4
                                                    .Tipo = 3
                                                End With
                                                Modulo.ListaComponentes.Add(CompE4)
                                            End If
                                        Else
                                            Dim CompE4 As New Componentes
                                            With CompE4
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F4)
                                                .CodMat2 = Trim(FF4.Codigo2)
                                                .DescriMat = FF4.Descricao
                                                .Quantidade += (Altura / If(Globals.tipoexp = "cm", 100, 1000) + DI4)
                                                .Unidades = "(" & 1 & " x " & Altura + (DI4 * 1000) & ")"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpE4
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE4)
                                        End If
                                    Else
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ltpValorFita += MpE4 * Globals.mat_3
                                        Else
                                            ltpValorFita += MpE4
                                        End If
                                        If Not IsNothing(CompEnc4) Then
                                            CompEnc4.Quantidade += (Altura / If(Globals.tipoexp = "cm", 100, 1000) + DI4)
                                            CompEnc4.Valor += MpE4
                                        Else
                                            Dim CompE4 As New Componentes
                                            With CompE4
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F4)
                                                .CodMat2 = Trim(FF4.Codigo2)
                                                .DescriMat = FF4.Descricao
                                                .Quantidade += (Altura + (DI4 * 1000))
                                                .Unidades = "(Metros)"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpE4
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE4)
                                        End If
                                    End If

                                    SomaCola(Modulo, FF4, FF4.Altura, Altura, ltpValorFita, DI4)
                                End If
                            Catch exx As Autodesk.AutoCAD.Runtime.Exception
                                MsgBox(exx.Message & ": " & vbNewLine & "O material 'Fita'= " & F4.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & F4.ToString)
                                Exit Sub
                            End Try
                        End If

                        ' F2, the second edge along Base, is handled last. It writes into the
                        ' shared PrecoX, DX and MpX, which keep its values until a later step
                        ' assigns them again.
                        If Trim(F2) <> vbNullString And RevBoarda = 0 Then 'Se a peça possuir fita aplicada no mesmo corpo da peça, ex: PV2F1
                            Try
                                Dim FF3 As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(F2))
                                If Not IsNothing(FF3) Then
                                    PrecoX = FF3.Preco
                                    ' DX is the waste in metres along Base, built like DI. Base
                                    ' 600 under mm with Desp 10 gives 0.06.
                                    DX = FF3.Desp * Base / 100 / If(Globals.tipoexp = "cm", 100, 1000)
                                    MpX = PrecoX * ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + DX)
                                    Globals.conexão.Close()

                                    FF3.ValorUtilizado += MpX
                                    FF3.QtdUtilizada += ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + DX)
                                    FF3.QtdPercent = FF3.QtdUtilizada

                                    ' CompEnc3 is the first row with the F2 tape code. It may be
                                    ' the row already written by F1, F3 or F4 when they use the
                                    ' same tape.
                                    Dim CompEnc3 As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(F2))
                                    If Globals.cobrarscolagem = 1 Then
                                        Dim ServicoColagem As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 1)
                                        If Not IsNothing(ServicoColagem) Then
                                            ServicoColagem.QtdUtilizada += ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DX, 0))
                                            ServicoColagem.QtdUtilizada2 += 1
                                            ValorCola += ServicoColagem.Valor * If(Globals.tiposcolagem = 1, 1, ((Base / If(Globals.tipoexp = "cm", 100, 1000)) + If(Globals.somardespcol = 1, DX, 0)))
                                        End If
                                    End If

                                    If FF3.Tipo = 4 Or FF3.Tipo = 5 Then
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            Select Case FF3.Tipo
                                                Case 4
                                                    ltpValorFita += MpX * Globals.mat_4
                                                Case 5
                                                    ltpValorFita += MpX * Globals.mat_5
                                            End Select
                                        Else
                                            Select Case FF3.Tipo
                                                Case 4
                                                    ltpValorFita += MpX
                                                Case 5
                                                    ltpValorFita += MpX
                                            End Select
                                        End If

                                        If Not IsNothing(CompEnc3) Then
                                            Dim Qt As Integer = 0
                                            Dim MsMod As Single = 0
                                            Dim DsMod As String = CompEnc3.Unidades.ToString
                                            If DsMod.Contains("x") Then
                                                Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                                MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                            End If

                                            ' When F1 and F2 use one tape and have the same
                                            ' length, F1 has already written "(1 x length)", and
                                            ' this step raises it to 2.
                                            If MsMod = Base + (DX * 1000) Then
                                                CompEnc3.Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                CompEnc3.Unidades = "(" & Qt + 1 & " x " & Base + (DX * 1000) & ")"
                                                CompEnc3.Valor += MpX
                                            Else
                                                Dim CompE3 As New Componentes
                                                With CompE3
                                                    .Index = Modulo.ListaComponentes.Count
                                                    .CodModulo = Modulo.Codigo
                                                    .CodMat = Trim(F2)
                                                    .CodMat2 = Trim(FF3.Codigo2)
                                                    .DescriMat = FF3.Descricao
                                                    .Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                    .Unidades = "(" & 1 & " x " & Base + (DX * 1000) & ")"
                                                    .DescriPeca = ""
                                                    .Fitas = ""
                                                    .Valor += MpX
                                                    .Tipo = 3
                                                End With
                                                Modulo.ListaComponentes.Add(CompE3)
                                            End If
                                        Else
                                            Dim CompE3 As New Componentes
                                            With CompE3
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F2)
                                                .CodMat2 = Trim(FF3.Codigo2)
                                                .DescriMat = FF3.Descricao
                                                .Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                .Unidades = "(" & 1 & " x " & Base + DX & ")"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpX
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE3)
                                        End If
                                    Else
                                        ' A tape sold by the metre adds its cost with mat_3 under
                                        ' tipocalc 0 or 1 and its raw cost otherwise, as for the
                                        ' other three edges.
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ltpValorFita += MpX * Globals.mat_3
                                        Else
                                            ltpValorFita += MpX
                                        End If
                                        If Not IsNothing(CompEnc3) Then
                                            CompEnc3.Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                            CompEnc3.Valor += MpX
                                        Else
                                            Dim CompE3 As New Componentes
                                            With CompE3
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(F2)
                                                .CodMat2 = Trim(FF3.Codigo2)
                                                .DescriMat = FF3.Descricao
                                                .Quantidade += (Base / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                .Unidades = "(Metros)"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpX
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(CompE3)
                                        End If
                                    End If

                                    SomaCola(Modulo, FF3, Base, FF3.Altura, ltpValorFita, DX)
                                End If
                            Catch exx As Autodesk.AutoCAD.Runtime.Exception
                                MsgBox(exx.Message & ": " & vbNewLine & "O material 'Fita'= " & F2.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre uma Fita com o código --> " & F2.ToString)
                                Exit Sub
                            End Try
                        End If

                        ' Errors while pricing the handle show a message and do not stop the
                        ' piece, so the piece is still priced without its handle.
                        Try
                            'Atualizar os valores do puxador
                            If Puxador <> "" Then
                                ' The handle material is looked up by the trimmed code. An unknown
                                ' handle code adds nothing and shows no message.
                                Dim PX As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(Puxador))
                                If Not IsNothing(PX) Then
                                    ' Tipo 8 handles are profiles priced per metre of the door
                                    ' side. Any other handle type is one unit at its Valor.
                                    If PX.Tipo = 8 Then
                                        ' MC1 is the length taken off the profile. It stays 0
                                        ' unless the linked material below is found, so the
                                        ' profile then covers the full side.
                                        Dim MC1 As Single = 0
                                        ' With dd equal to 1 and a Link1 code, each handle also
                                        ' uses two units of the linked material. The profile
                                        ' length is then shortened by ee.
                                        If CInt(PX.dd) = 1 And PX.Link1 <> "" Then
                                            ' The linked material is looked up by the trimmed
                                            ' Link1. When it is missing, no linked units are
                                            ' charged and MC1 stays 0.
                                            Dim MMP1 As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(PX.Link1))
                                            If Not IsNothing(MMP1) Then
                                                ' ee is divided by 10 under "cm" so that MC1 is in
                                                ' the same unit as Base and Altura. For example, ee
                                                ' 20 under "cm" makes MC1 2, so a Base of 60 is
                                                ' charged as 58.
                                                MC1 = PX.ee / If(Globals.tipoexp = "cm", 10, 1)
                                                ' For example, a linked Valor of 3.50 gives an MVP1
                                                ' of 7.00 for the two units.
                                                Dim MVP1 As Single = MMP1.Valor * 2
                                                MMP1.ValorUtilizado += MVP1
                                                ' The linked material's QtdUtilizada counts units,
                                                ' two per handle, and QtdPercent mirrors it.
                                                MMP1.QtdUtilizada += 2
                                                MMP1.QtdPercent = MMP1.QtdUtilizada

                                                Dim Comp1 As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Puxador))
                                                If Not IsNothing(Comp1) Then
                                                    Comp1.Quantidade += 2
                                                    Comp1.Valor += MVP1
                                                Else
                                                    Dim Comp11 As New Componentes
                                                    With Comp11
                                                        .Index = Modulo.ListaComponentes.Count
                                                        .CodModulo = Modulo.Codigo
                                                        .CodMat = Trim(MMP1.Codigo)
                                                        .CodMat2 = Trim(MMP1.Codigo2)
                                                        .DescriMat = MMP1.Descricao
                                                        .Quantidade += 2
                                                        .Unidades = "(Unidades)"
                                                        .DescriPeca = ""
                                                        .Fitas = ""
                                                        .Valor += MVP1
                                                        .Tipo = MMP1.Tipo
                                                    End With
                                                    Modulo.ListaComponentes.Add(Comp11)
                                                End If

                                                'Adicionar lista de acessórios
                                                If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                                    ' The linked units go into ValorAcc with the mat_10
                                                    ' factor under tipocalc 0 or 1. The profile itself
                                                    ' is added later with mat_8.
                                                    ValorAcc += (MVP1 * Globals.mat_10)
                                                Else
                                                    ValorAcc += MVP1
                                                End If
                                            End If
                                        End If

                                        ' PosPuxador 1 or 2 runs the profile along Base, and 3 or
                                        ' 4 along Altura. DX is set to 0, so no waste is added to
                                        ' the handle.
                                        Select Case Peca.PosPuxador
                                            Case 1, 2
                                                ' PrecoX, DX and MpX are shared with the F2 edge
                                                ' step and are overwritten here.
                                                PrecoX = PX.Preco
                                                DX = 0
                                                ' For example, Base 600 under mm with MC1 20 and a
                                                ' Preco of 40 per metre gives 40 * (580 / 1000) =
                                                ' 23.20.
                                                MpX = PrecoX * ((Base - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                Globals.conexão.Close()

                                                ' Profile usage is recorded in metres of the
                                                ' shortened length: 0.58 in the example, with
                                                ' QtdPercent mirroring it.
                                                PX.ValorUtilizado += MpX
                                                PX.QtdUtilizada += ((Base - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                PX.QtdPercent = PX.QtdUtilizada

                                                ' The profile row is found by the handle code. As
                                                ' with cut tapes, it is reused only when its parsed
                                                ' length matches this handle's length.
                                                Dim CompX As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Puxador))
                                                If Not IsNothing(CompX) Then
                                                    Dim Qt As Integer = 0
                                                    Dim MsMod As Single = 0
                                                    Dim DsMod As String = CompX.Unidades.ToString
                                                    If DsMod.Contains("x") Then
                                                        Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                                        MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                                    End If

                                                    ' In the example the length is 580, so a second
                                                    ' handle on a door of the same width raises "(1 x
                                                    ' 580)" to "(2 x 580)".
                                                    If MsMod = Base - MC1 + (DX * 1000) Then
                                                        CompX.Quantidade += ((Base - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                        CompX.Unidades = "(" & Qt + 1 & " x " & Base - MC1 + (DX * 1000) & ")"
                                                        CompX.Valor += MpX
                                                    Else
                                                        Dim Comp1 As New Componentes
                                                        With Comp1
                                                            .Index = Modulo.ListaComponentes.Count
                                                            .CodModulo = Modulo.Codigo
                                                            .CodMat = Trim(PX.Codigo)
                                                            .CodMat2 = Trim(PX.Codigo2)
                                                            .DescriMat = PX.Descricao
                                                            .Quantidade += ((Base - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                            .Unidades = "(" & 1 & " x " & Base - MC1 + (DX * 1000) & ")"
                                                            .DescriPeca = ""
                                                            .Fitas = ""
                                                            .Valor += MpX
                                                            .Tipo = 3
                                                        End With
                                                        Modulo.ListaComponentes.Add(Comp1)
                                                    End If
                                                Else
                                                    Dim Comp1 As New Componentes
                                                    With Comp1
                                                        .Index = Modulo.ListaComponentes.Count
                                                        .CodModulo = Modulo.Codigo
                                                        .CodMat = Trim(Puxador)
                                                        .CodMat2 = Trim(PX.Codigo2)
                                                        .DescriMat = PX.Descricao
                                                        .Quantidade += ((Base - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                        .Unidades = "(" & 1 & " x " & Base - MC1 + (DX * 1000) & ")"
                                                        .DescriPeca = ""
                                                        .Fitas = ""
                                                        .Valor += MpX
                                                        .Tipo = 3
                                                    End With
                                                    Modulo.ListaComponentes.Add(Comp1)
                                                End If

                                            ' Positions 3 and 4 run the profile along Altura less
                                            ' MC1. Altura 700 with MC1 20 gives 0.68 m, which
                                            ' costs 27.20 at 40 per metre.
                                            Case 3, 4
                                                PrecoX = PX.Preco
                                                DX = 0
                                                MpX = PrecoX * ((Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                Globals.conexão.Close()

                                                PX.ValorUtilizado += MpX
                                                PX.QtdUtilizada += ((Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                PX.QtdPercent = PX.QtdUtilizada

                                                Dim CompX As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Puxador))
                                                If Not IsNothing(CompX) Then
                                                    Dim Qt As Integer = 0
                                                    Dim MsMod As Single = 0
                                                    Dim DsMod As String = CompX.Unidades.ToString
                                                    If DsMod.Contains("x") Then
                                                        Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                                        MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                                    End If

                                                    If MsMod = ((Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000)) + DX Then
                                                        CompX.Quantidade += ((Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                        CompX.Unidades = "(" & Qt + 1 & " x " & (Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX & ")"
                                                        CompX.Valor += MpX
                                                    Else
                                                        Dim Comp1 As New Componentes
                                                        With Comp1
                                                            .Index = Modulo.ListaComponentes.Count
                                                            .CodModulo = Modulo.Codigo
                                                            .CodMat = Trim(Puxador)
                                                            .CodMat2 = Trim(PX.Codigo2)
                                                            .DescriMat = PX.Descricao
                                                            .Quantidade += ((Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX)
                                                            .Unidades = "(" & 1 & " x " & Altura - MC1 + (DX) & ")"
                                                            .DescriPeca = ""
                                                            .Fitas = ""
                                                            .Valor += MpX
                                                            .Tipo = 3
                                                        End With
                                                        Modulo.ListaComponentes.Add(Comp1)
                                                    End If
                                                Else
                                                    Dim Comp1 As New Componentes
                                                    With Comp1
                                                        .Index = Modulo.ListaComponentes.Count
                                                        .CodModulo = Modulo.Codigo
                                                        .CodMat = Trim(Puxador)
                                                        .CodMat2 = Trim(PX.Codigo2)
                                                        .DescriMat = PX.Descricao
                                                        .Quantidade += (Altura - MC1) / If(Globals.tipoexp = "cm", 100, 1000) + DX
                                                        .Unidades = "(" & 1 & " x " & Altura - MC1 + (DX * 1000) & ")"
                                                        .DescriPeca = ""
                                                        .Fitas = ""
                                                        .Valor += MpX
                                                        .Tipo = 3
                                                    End With
                                                    Modulo.ListaComponentes.Add(Comp1)
                                                End If
                                            Case Else

                                        End Select

                                        'Adicionar lista de acessórios
                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ' MpX, the profile cost, goes into ValorAcc with the
                                            ' mat_8 factor under tipocalc 0 or 1. The linked units
                                            ' were added separately with mat_10.
                                            ValorAcc += (MpX * Globals.mat_8)
                                        Else
                                            ValorAcc += MpX
                                        End If

                                        ' This method only sets the handle flag and never clears
                                        ' it, so the handle detail line is written once until the
                                        ' flag is cleared again.
                                        If flagInfoPux = False Then
                                            ' Detail type 3 is the handle line. SomaTudo clears
                                            ' flagInfoPux before each module, so each module gets
                                            ' at most one handle line, naming the first handle
                                            ' priced.
                                            Modulo.ListaDetalhes.Add(New Detalhes(3, "- " & PX.Descricao))
                                            flagInfoPux = True
                                        End If

                                    Else
                                        ' A handle that is not a profile counts as one unit per
                                        ' piece, with the mat_9 factor.
                                        Dim QtPx As Single = 1
                                        ' For a unit handle, VlChP is its Valor and MpP is that
                                        ' value times one.
                                        VlChP = PX.Valor
                                        MpP = VlChP * QtPx

                                        ' Usage of a unit handle counts one unit and its value per
                                        ' piece, with QtdPercent mirroring the count.
                                        PX.ValorUtilizado += MpP
                                        PX.QtdUtilizada += (QtPx)
                                        PX.QtdPercent = PX.QtdUtilizada

                                        If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                            ValorAcc += (MpP * Globals.mat_9)
                                        Else
                                            ValorAcc += MpP
                                        End If

                                        ' The unit handle row is found by the handle code, so each
                                        ' piece with this handle adds 1 to Quantidade and its
                                        ' Valor to the row.
                                        Dim CompP As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Puxador))
                                        If Not IsNothing(CompP) Then
                                            CompP.Quantidade += QtPx
                                            CompP.Valor += MpP
                                        Else
                                            Dim CompP1 As New Componentes
                                            With CompP1
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(Puxador)
                                                .CodMat2 = Trim(PX.Codigo2)
                                                .DescriMat = PX.Descricao
                                                .Quantidade += QtPx
                                                .Unidades = "(Unidades)"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpP
                                                .Tipo = PX.Tipo
                                            End With
                                            Modulo.ListaComponentes.Add(CompP1)
                                        End If

                                        ' SomaRelacoes gets the handle material and the current
                                        ' ValorAcc. Only this unit branch calls it; the profile
                                        ' branch does not.
                                        SomaRelacoes(Modulo, PX, ValorAcc)

                                        If flagInfoPux = False Then
                                            Modulo.ListaDetalhes.Add(New Detalhes(3, "- " & PX.Descricao))
                                            flagInfoPux = True
                                        End If
                                    End If

                                End If
                            End If

                        Catch ex As Exception
                            ' The message shows the stack trace, and the code then goes on to the
                            ' panel step. Whatever the handle added before the error stays in
                            ' ValorAcc and in material usage.
                            MsgBox("Erro ao calcular puxador: " & ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
                        End Try
                    End If

                    ' This step sits outside the glass check above, so glass doors and drawers
                    ' with a panel code also pass through here.
                    If Trim(Ch) <> vbNullString Then
                        ' This Try covers cutting, the panel and the glass pricing. Its catch
                        ' takes every exception and ends the method.
                        Try
                            ' Chapa stays Nothing for glass pieces, which never look up the panel
                            ' material.
                            Dim Chapa As Materiais
                            ' Glass doors and drawers get no cutting charge and no panel cost, but
                            ' they still reach the glass pricing below.
                            If Peca.TipoPorta <> 0 And Peca.VPorta > 0 Then
                            Else
                                ' Cutting is charged only when cobrarscorte is 1. The cuts come
                                ' from the optimiser piece with the same Id; with no such
                                ' piece, or an empty Cortes, nothing is charged.
                                If Globals.cobrarscorte = 1 Then
                                    ' QtdCortes counts cuts, duplicates included, and MetrosCorte
                                    ' sums their lengths in the optimiser's own coordinates.
                                    Dim QtdCortes As Single = 0
                                    Dim MetrosCorte As Single = 0
                                    ' The optimiser piece is matched against Peca.Id converted to
                                    ' text. SomaTudo gives each piece the Id of its merged
                                    ' cut-list entry, so all pieces merged into one entry find the
                                    ' same optimiser piece, and each of them is charged its cuts.
                                    Dim Pedaco = Globals.Opt.ListaPedacos.Find(Function(p) p.Id = CStr(Peca.Id))
                                    If Not IsNothing(Pedaco) Then
                                        If Pedaco.Cortes IsNot Nothing And Pedaco.Cortes IsNot String.Empty Then
                                            ' Cortes holds cut numbers separated by ";". Entries
                                            ' that are not numeric, or numbers not found in
                                            ' ListaCortes, are skipped.
                                            Dim ListaCortes As String() = Pedaco.Cortes.Split(";"c)
                                            ' Each item of the split Cortes text is one cut
                                            ' number.
                                            For Each ItemCorte As String In ListaCortes
                                                If IsNumeric(ItemCorte) Then
                                                    ' IdxCorte locates the cut by Numero in ListaCortes.
                                                    ' A result of -1 skips the item.
                                                    Dim IdxCorte As Integer = Globals.Opt.ListaCortes.FindIndex(Function(c) c.Numero = CInt(ItemCorte))
                                                    If IdxCorte > -1 Then
                                                        ' Trim cuts, marked RX or RY in Texto, are left out
                                                        ' unless cobrarrefilo is not 0.
                                                        If (Globals.Opt.ListaCortes(IdxCorte).Texto.Contains("RX") Or Globals.Opt.ListaCortes(IdxCorte).Texto.Contains("RY")) And Globals.cobrarrefilo = 0 Then
                                                            Continue For
                                                        End If
                                                        ' A cut with Duplicatas above 0 counts that many
                                                        ' times in QtdCortes; otherwise it counts once.
                                                        QtdCortes += If(Globals.Opt.ListaCortes(IdxCorte).Duplicatas > 0, Globals.Opt.ListaCortes(IdxCorte).Duplicatas, 1)
                                                        ' A cut whose text contains "Y" is measured along X,
                                                        ' and one containing "X" is measured along Y. The
                                                        ' "Y" test comes first.
                                                        If Globals.Opt.ListaCortes(IdxCorte).Texto.Contains("Y") Then
                                                            ' Along X the length is X2 - X1. For example, X1 100
                                                            ' and X2 700 give 600.
                                                            MetrosCorte += Globals.Opt.ListaCortes(IdxCorte).X2 - Globals.Opt.ListaCortes(IdxCorte).X1
                                                        ElseIf Globals.Opt.ListaCortes(IdxCorte).Texto.Contains("X") Then
                                                            ' Along Y the length is Y2 - Y1.
                                                            MetrosCorte += Globals.Opt.ListaCortes(IdxCorte).Y2 - Globals.Opt.ListaCortes(IdxCorte).Y1
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ' The summed lengths are divided by 1000 and rounded
                                            ' to two places. For example, cuts of 600 and 400 give
                                            ' 1.00.
                                            MetrosCorte = Math.Round(MetrosCorte / 1000, 2)

                                            ' The cutting service is the one with Tipo 0. Without
                                            ' it, the cuts are counted here, but nothing is
                                            ' recorded on a service or charged.
                                            Dim ServicoCorte As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 0)
                                            If Not IsNothing(ServicoCorte) Then
                                                ' The service's QtdUtilizada builds up the number of
                                                ' cuts, and QtdUtilizada2 builds up the metres, over
                                                ' the whole quote. For example, 3 cuts totalling
                                                ' 1.00 m at a Valor of 0.40 cost 0.40 under
                                                ' tiposcorte 1 and 1.20 otherwise.
                                                ServicoCorte.QtdUtilizada += QtdCortes
                                                ServicoCorte.QtdUtilizada2 += MetrosCorte
                                                ' tiposcorte 1 charges by metres of cut; any other
                                                ' value charges by number of cuts.
                                                ValorTT += ServicoCorte.Valor * If(Globals.tiposcorte = 1, MetrosCorte, QtdCortes)
                                            End If
                                        End If
                                    End If
                                End If

                                ' The panel is looked up only after the cutting step. A piece
                                ' whose panel code is unknown is still charged for its cuts; then,
                                ' if it is a door or drawer, it goes on to the glass pricing.
                                Chapa = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(Ch))
                                If Not IsNothing(Chapa) Then
                                    ' ValorCh is the price of a whole sheet, and the piece is
                                    ' charged the fraction of it that it uses.
                                    Dim ValorCh As Single = Chapa.Valor
                                    ' Sheet sizes are divided by 1000 and Desp by 100, giving
                                    ' metres and a waste fraction. The piece area is in square
                                    ' metres through the same divisor used for Base and Altura.
                                    Dim BaseCh As Single = Math.Round(Chapa.Base / 1000, 5)
                                    Dim AlturaCh As Single = Math.Round(Chapa.Altura / 1000, 5)
                                    ' DespCh turns a Desp of 10 into 0.1.
                                    Dim DespCh As Single = Math.Round(Chapa.Desp / 100, 3)
                                    Dim DescCh As String = Trim(Chapa.Descricao)
                                    Dim ValorPeca As Single = 0
                                    Dim QtdCh As Single = 0
                                    ' AreaPeca is rounded to five places. A 600 x 700 piece under
                                    ' mm gives 0.42.
                                    Dim AreaPeca As Single = Math.Round(Altura / If(Globals.tipoexp = "cm", 100, 1000) * (Base / If(Globals.tipoexp = "cm", 100, 1000)), 5)
                                    ' A 2.75 x 1.84 sheet gives an AreaChapa of 5.06.
                                    Dim AreaChapa As Single = Math.Round(BaseCh * AlturaCh, 5)
                                    Dim AreaDesp As Single = 0

                                    ' A zero or negative Desp adds no waste area rather than
                                    ' reducing the area.
                                    AreaDesp = Math.Round(AreaPeca * If(DespCh > 0, DespCh, 0), 5)
                                    ' QtdCh is the fraction of one sheet that the piece uses,
                                    ' waste included. For example, a 0.6 x 0.7 piece is 0.42 m²;
                                    ' adding 10% waste gives 0.462. A 2.75 x 1.84 sheet is 5.06
                                    ' m², so QtdCh is 0.462 / 5.06 = 0.0913, and at a sheet value
                                    ' of 300 the piece costs 27.39.
                                    QtdCh = Math.Round((AreaPeca + AreaDesp) / AreaChapa, 5)
                                    ' ValorPeca is the sheet value times the fraction used, before
                                    ' any mat_ factor.
                                    ValorPeca = ValorCh * QtdCh
                                    Globals.conexão.Close()

                                    ' The panel material builds up its value, sheet count, net
                                    ' area and QtdPercent over every piece in the quote that uses
                                    ' it.
                                    Chapa.ValorUtilizado += ValorPeca
                                    Chapa.QtdUtilizada += QtdCh
                                    ' QtdUtilizada counts sheets with waste included, while
                                    ' QtdUtilizadaM2 keeps the net piece area without waste.
                                    Chapa.QtdUtilizadaM2 += AreaPeca
                                    Chapa.QtdPercent = Chapa.QtdUtilizada

                                    ' Only panel types 0, 1 and 2 add to the piece value. A panel
                                    ' of another type is still recorded in usage and components.
                                    If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                        ' Type 0 uses mat_0, type 1 uses mat_1 and type 2 uses
                                        ' mat_2.
                                        Select Case Chapa.Tipo
                                            Case 0
                                                ltpValorChapa += ValorPeca * Globals.mat_0
                                            Case 1
                                                ltpValorChapa += ValorPeca * Globals.mat_1
                                            Case 2
                                                ltpValorChapa += ValorPeca * Globals.mat_2
                                        End Select
                                    Else
                                        Select Case Chapa.Tipo
                                            Case 0
                                                ltpValorChapa += ValorPeca
                                            Case 1
                                                ltpValorChapa += ValorPeca
                                            Case 2
                                                ltpValorChapa += ValorPeca
                                        End Select
                                    End If

                                    ' Every panel gets its own row, never merged. Its Index is the
                                    ' piece Numero, which ties the row to the piece, unlike the
                                    ' other rows whose Index is their position.
                                    Dim CompCh As New Componentes
                                    With CompCh
                                        .Index = Peca.Numero
                                        .CodModulo = Modulo.Codigo
                                        .CodMat = Peca.Ch
                                        .CodMat2 = Trim(Chapa.Codigo2)
                                        .DescriMat = DescCh
                                        .Quantidade = 1
                                        ' Unidades records the piece size in the export unit, for
                                        ' example "(600 x 700)" under mm.
                                        .Unidades = "(" & Base & " x " & Altura & ")"
                                        .DescriPeca = Peca.Descricao
                                        ' Fitas joins the four edge codes untrimmed in the order
                                        ' F1, F2, F3, F4, so an edge with no code leaves an empty
                                        ' field between the bars.
                                        .Fitas = Peca.F1 & "|" & Peca.F2 & "|" & Peca.F3 & "|" & Peca.F4
                                        ' The row's Valor is the panel cost before any mat_
                                        ' factor, while ltpValorChapa received the factored value.
                                        .Valor = ValorPeca
                                        .Tipo = 0
                                    End With
                                    Modulo.ListaComponentes.Add(CompCh)

                                    ' A door detail line is written per panel material. When every
                                    ' plain door of the module uses this panel, one line is added
                                    ' and flagInfoPta stops further lines. When the doors use
                                    ' mixed panels, each panel adds its own line once, found by
                                    ' its description. For example, 3 doors in A and 1 in B give
                                    ' "- 3 Porta(s) em A" and "- 1 Porta(s) em B".
                                    If PortasChapa And Not flagInfoPta And Peca.TipoPorta = 0 Then
                                        ' TotalPortas counts the module's plain pieces (TipoPorta
                                        ' 0) whose code contains "pt".
                                        Dim TotalPortas As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("pt") And c.TipoPorta = 0).Count
                                        ' PortasMaterial counts those same pieces that also use
                                        ' this piece's panel code.
                                        Dim PortasMaterial As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("pt") And c.TipoPorta = 0 And c.Ch = Ch).Count
                                        If PortasMaterial > 0 Then
                                            If Not TotalPortas = PortasMaterial Then
                                                ' Door lines (Tipo 1) are searched by panel
                                                ' description. A later door in the same panel finds
                                                ' the line the first door wrote and adds nothing.
                                                Dim IdxPortas As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 1 And d.Descricao.Contains(Chapa.Descricao))
                                                If IdxPortas = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(1, "- " & PortasMaterial & " Porta(s) em " & Chapa.Descricao))
                                            Else
                                                ' When every plain door uses this panel, one line
                                                ' covers them all, and the flag keeps the module's
                                                ' later doors from writing more.
                                                Modulo.ListaDetalhes.Add(New Detalhes(1, "- " & PortasMaterial & " Porta(s) em " & Chapa.Descricao))
                                                flagInfoPta = True
                                            End If
                                        Else
                                            flagInfoPta = True
                                        End If
                                    End If

                                    ' Drawers follow the door rule, with detail type 2 and
                                    ' flagInfoGav.
                                    If PortasChapaVidro And Not flagInfoGav And Peca.TipoPorta = 0 Then
                                        ' Drawer counts match piece codes that contain "gaveta".
                                        Dim TotalGavetas As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("gaveta") And c.TipoPorta = 0).Count
                                        Dim GavetasMaterial As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("gaveta") And c.TipoPorta = 0 And c.Ch = Ch).Count
                                        If GavetasMaterial > 0 Then
                                            If Not TotalGavetas = GavetasMaterial Then
                                                Dim IdxGavetas As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 2 And d.Descricao.Contains(Chapa.Descricao))
                                                If IdxGavetas = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(2, "- " & GavetasMaterial & " Gaveta(s) em " & Chapa.Descricao))
                                            Else
                                                Modulo.ListaDetalhes.Add(New Detalhes(2, "- " & GavetasMaterial & " Gaveta(s) em " & Chapa.Descricao))
                                                flagInfoGav = True
                                            End If
                                        Else
                                            flagInfoGav = True
                                        End If
                                    End If

                                    ' Glass doors that still carry a panel code get one summary
                                    ' line with the count of all doors that are not plain.
                                    ' flagInfoPtaVid keeps the line from being written again.
                                    If PortasChapa And Not flagInfoPtaVid And Peca.TipoPorta = 1 Then
                                        ' PortasVidro counts every piece whose code contains "pt"
                                        ' and whose TipoPorta is not 0.
                                        Dim PortasVidro As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("pt") And c.TipoPorta <> 0).Count
                                        If PortasVidro > 0 Then
                                            ' The line is searched by the piece description, so
                                            ' glass door pieces with one description share one
                                            ' line.
                                            Dim IdxPortasVidro As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 1 And d.Descricao.Contains(Peca.Descricao))
                                            If IdxPortasVidro = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(1, "- " & PortasVidro & " " & Peca.Descricao))
                                        End If
                                        flagInfoPtaVid = True
                                    End If

                                    ' Drawers with a glass type follow the same rule, with detail
                                    ' type 2 and flagInfoGavVid.
                                    If PortasChapaVidro And Not flagInfoGavVid And Peca.TipoPorta = 1 Then
                                        Dim GavetasVidro As Integer = Modulo.Pecas.FindAll(Function(c) c.Codigo.Contains("gaveta") And c.TipoPorta <> 0).Count
                                        If GavetasVidro > 0 Then
                                            Dim IdxGavetasVidro As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 2 And d.Descricao.Contains(Peca.Descricao))
                                            If IdxGavetasVidro = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(2, "- " & GavetasVidro & " " & Peca.Descricao))
                                        End If
                                        flagInfoGavVid = True
                                    End If
                                    ' A panel was found and priced, so the glass door pricing
                                    ' below is skipped for this piece.
                                    Exit Try
                                End If
                            End If

                            ' Only doors and drawers continue past this point. They arrive here
                            ' either as glass pieces or when their panel code is not in
                            ' ListaMateriais.
                            If Not PortasChapa And Not PortasChapaVidro Then Exit Try

                            Dim ValorPorta As Single = 0
                            Dim QtdPorta As Single = 0
                            ' Glass pieces are priced by area against a unit base of 1 m², so
                            ' QtdPorta equals the area in m². For example, 0.4 x 0.7 = 0.28 m² at
                            ' a VPorta of 500 gives 140.
                            Dim AreaPorta As Single = Math.Round(Altura / If(Globals.tipoexp = "cm", 100, 1000) * (Base / If(Globals.tipoexp = "cm", 100, 1000)), 5)
                            Dim AreaBase As Single = CSng(Math.Round(1D, 5))
                            QtdPorta = Math.Round(AreaPorta / AreaBase, 5)
                            ValorPorta = Peca.VPorta * QtdPorta

                            If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                ' The glass value joins ltpValorChapa with the mat_11 factor under
                                ' tipocalc 0 or 1.
                                ltpValorChapa += ValorPorta * Globals.mat_11
                            Else
                                ltpValorChapa += ValorPorta
                            End If

                            ' The material code is built from CPorta and the piece size as stored
                            ' in Peca. The component lookup below must build the same text, or
                            ' identical glass pieces end up split across rows.
                            Dim MatPorta As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Peca.CPorta & "-" & Peca.Base & "x" & Peca.Altura)
                            ' A glass material with this code and size already in the list gets
                            ' one more unit and this piece's value. For example, a CPorta of A
                            ' with Peca sizes 40 and 70 gives the code "A-40x70".
                            If Not IsNothing(MatPorta) Then
                                MatPorta.QtdUtilizada += 1
                                MatPorta.ValorUtilizado += ValorPorta
                            Else
                                ' A glass piece of a new size is added to the global material
                                ' list, so later pieces with the same code and size add to that
                                ' entry.
                                Dim NovaPorta As New Materiais With {
                                    .Codigo = Peca.CPorta & "-" & Peca.Base & "x" & Peca.Altura,
                                    .Codigo2 = "PTA PV",
                                    .Descricao = Peca.Descricao,
                                    .Tipo = 11,
                                    .Valor = Peca.VPorta,
                                    .Preco = Peca.VPorta,
                                    .QtdUtilizada = 1,
                                    .ValorUtilizado = ValorPorta,
                                    .Base = Base,
                                    .Altura = Altura
                                }
                                ' The new glass material starts with one unit, this piece's value,
                                ' Tipo 11 and the scaled piece sizes.
                                Globals.ListaMateriais.Add(NovaPorta)
                            End If

                            ' The component row is found by the same code text, so glass pieces of
                            ' one code and size in a module share one row.
                            Dim CompPorta As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Peca.CPorta & "-" & Peca.Base & "x" & Peca.Altura)
                            If Not IsNothing(CompPorta) Then
                                CompPorta.Quantidade += 1
                                CompPorta.Valor += ValorPorta
                            Else
                                Dim CompPorta1 As New Componentes
                                With CompPorta1
                                    ' Like the panel row, the glass row takes the piece Numero as
                                    ' its Index.
                                    .Index = Peca.Numero
                                    .CodModulo = Modulo.Codigo
                                    .CodMat = Peca.CPorta & "-" & Peca.Base & "x" & Peca.Altura
                                    .CodMat2 = "PTA PV"
                                    .DescriMat = Peca.Descricao
                                    .Quantidade = 1
                                    .Unidades = "(" & Base & " x " & Altura & ")"
                                    .DescriPeca = Peca.Descricao
                                    .Fitas = Peca.F1 & "|" & Peca.F2 & "|" & Peca.F3 & "|" & Peca.F4
                                    .Valor = ValorPorta
                                    .Tipo = 3
                                End With
                                Modulo.ListaComponentes.Add(CompPorta1)
                            End If

                            ' This step does not check whether the piece is a door or a drawer.
                            ' The count covers every piece of the module with TipoPorta not 0, and
                            ' the type 1 line is written once per module under flagInfoPtaVid.
                            If Not flagInfoPtaVid Then
                                Dim QtdPtaVid As Integer = Modulo.Pecas.FindAll(Function(c) c.TipoPorta <> 0).Count
                                If QtdPtaVid > 0 Then
                                    Dim IdxPtaVid As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 1 And d.Descricao.Contains(Peca.Descricao))
                                    If IdxPtaVid = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(1, "- " & QtdPtaVid & " " & Peca.Descricao))
                                End If
                                flagInfoPtaVid = True
                            End If

                            ' The type 2 line uses the same count of all pieces with TipoPorta not
                            ' 0 and is written once per module under flagInfoGavVid.
                            If Not flagInfoGavVid Then
                                Dim QtdGavVid As Integer = Modulo.Pecas.FindAll(Function(c) c.TipoPorta <> 0).Count
                                If QtdGavVid > 0 Then
                                    Dim IdxGavVid As Integer = Modulo.ListaDetalhes.FindIndex(Function(d) d.Tipo = 2 And d.Descricao.Contains(Peca.Descricao))
                                    If IdxGavVid = -1 Then Modulo.ListaDetalhes.Add(New Detalhes(2, "- " & QtdGavVid & " " & Peca.Descricao))
                                End If
                                flagInfoGavVid = True
                            End If
                        Catch ex As Exception
                            ' This catch takes any exception, and Exit Sub leaves the piece out of
                            ' the module totals.
                            MsgBox(ex.Message & ": " & vbNewLine & "O material 'Chapa'= " & Ch.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre uma Chapa com o código --> " & Ch.ToString)
                            ' The message names Ch as the panel code, whatever the actual cause.
                            ' The piece then adds nothing to the module.
                            Exit Sub
                        End Try
                    End If

                    ' The connection is reset again before the coating steps for the same reason.
                    Globals.conexão.Close()
                    Globals.conexão.Open()

                    ' The outer coating is priced by area, like the panel, but with a side margin
                    ' added to the piece sizes.
                    If Trim(Rex) <> vbNullString Then
                        Try
                            ' An unknown coating code is skipped with no message, no cost and no
                            ' usage.
                            Dim Revest As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(Rex))
                            If Not IsNothing(Revest) Then
                                ' ValorRex is the price of a whole coating sheet.
                                Dim ValorRex As Single = Revest.Valor
                                ' Desp is used twice for coatings. Divided by 10 under "cm", it is
                                ' a margin added to each side of the piece. Divided by 100, it is
                                ' a waste fraction of the area.
                                Dim DespRex As Single = Revest.Desp / If(Globals.tipoexp = "cm", 10, 1)
                                ' Coating sheet sizes are divided by 1000 under either tipoexp, as
                                ' for panels.
                                Dim BaseRex As Single = Revest.Base / 1000
                                Dim AlturaRex As Single = Revest.Altura / 1000
                                ' DespPerc turns the same Desp into a fraction: 5 becomes 0.05.
                                Dim DespPerc As Single = Revest.Desp / 100
                                Dim ValorRevest As Single = 0
                                Dim QtdRevest As Single = 0
                                Dim DescRevest As String = Trim(Revest.Descricao)
                                ' For example, under mm with Desp 5 and a 600 x 700 piece, the
                                ' area is 605 * 705 / 1000000 = 0.42653 m². Adding 5% gives
                                ' 0.44786, and on a 2.75 x 1.22 sheet of 3.355 m² that is about
                                ' 0.1335 sheets.
                                Dim AreaRevest As Single = Math.Round((Altura + DespRex) / If(Globals.tipoexp = "cm", 100, 1000) * ((Base + DespRex) / If(Globals.tipoexp = "cm", 100, 1000)), 5)
                                ' A 2.75 x 1.22 coating sheet gives an AreaMatRevest of 3.355 m².
                                Dim AreaMatRevest As Single = Math.Round(BaseRex * AlturaRex, 5)
                                Dim AreaDespRevest As Single = 0

                                ' The waste is Desp percent of the area already enlarged by the
                                ' margin. A zero or negative Desp adds nothing.
                                AreaDespRevest = Math.Round(AreaRevest * If(DespPerc > 0, DespPerc, 0), 5)
                                ' Unlike the panel, this quantity is not rounded, so coating usage
                                ' keeps full Single precision.
                                QtdRevest = (AreaRevest + AreaDespRevest) / AreaMatRevest
                                ' ValorRevest is the sheet price times the sheets used. At 200 per
                                ' sheet, 0.1335 sheets cost about 26.70.
                                ValorRevest = ValorRex * QtdRevest

                                ' Only coating types 26, 27 and 28 add to the piece value. A
                                ' coating of any other type is still recorded in usage and
                                ' components.
                                If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                    ' Type 26 uses mat_26, type 27 uses mat_27 and type 28 uses
                                    ' mat_28.
                                    Select Case Revest.Tipo
                                        Case 26
                                            ltpValorRevest += ValorRevest * Globals.mat_26
                                        Case 27
                                            ltpValorRevest += ValorRevest * Globals.mat_27
                                        Case 28
                                            ltpValorRevest += ValorRevest * Globals.mat_28
                                    End Select
                                Else
                                    Select Case Revest.Tipo
                                        Case 26
                                            ltpValorRevest += ValorRevest
                                        Case 27
                                            ltpValorRevest += ValorRevest
                                        Case 28
                                            ltpValorRevest += ValorRevest
                                    End Select
                                End If

                                Globals.conexão.Close()
                                Revest.ValorUtilizado += ValorRevest
                                Revest.QtdUtilizada += QtdRevest
                                ' QtdUtilizadaM2 adds the area with the side margin but without
                                ' the percentage waste: 0.42653 in the example.
                                Revest.QtdUtilizadaM2 += AreaRevest
                                Revest.QtdPercent = Revest.QtdUtilizada

                                ' Coating rows are merged by code, with quantities in sheets and
                                ' values added together.
                                Dim CompRevest As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Rex))
                                ' This coating's row in the module gathers sheets and value from
                                ' every piece that uses the coating.
                                If Not IsNothing(CompRevest) Then
                                    CompRevest.Quantidade += QtdRevest
                                    CompRevest.Valor += ValorRevest
                                Else
                                    Dim CompRevest1 As New Componentes
                                    With CompRevest1
                                        .Index = Modulo.ListaComponentes.Count
                                        .CodModulo = Modulo.Codigo
                                        .CodMat = Trim(Rex)
                                        .CodMat2 = Trim(Revest.Codigo2)
                                        .DescriMat = DescRevest
                                        .Quantidade += QtdRevest
                                        ' A new outer coating row stores the coating's Valor as
                                        ' text in Unidades, not a unit name.
                                        .Unidades = CStr(Revest.Valor)
                                        .DescriPeca = ""
                                        .Fitas = ""
                                        .Valor += ValorRevest
                                        .Tipo = Revest.Tipo
                                    End With
                                    Modulo.ListaComponentes.Add(CompRevest1)
                                End If

                                ' SomaCola receives the coating, the scaled piece sizes,
                                ' ltpValorRevest and the side margin DespRex.
                                SomaCola(Modulo, Revest, Base, Altura, ltpValorRevest, DespRex)

                                If AplicarBordas And RevBoarda = 1 Then
                                    For Lado As Integer = 0 To 2
                                        Select Case Lado
                                            Case 0
                                                ValorRevest = 0
                                                QtdRevest = 0
                                                AreaRevest = (Peca.Esp + DespRex) * (Base + DespRex) * 2 / If(Globals.tipoexp = "cm", 10, 1000)
                                                AreaMatRevest = BaseRex * AlturaRex * 1000
                                                QtdRevest = AreaRevest * 1.0 / AreaMatRevest
                                                ValorRevest = ValorRex * QtdRevest

                                                If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                                    Select Case Revest.Tipo
                                                        Case 26
                                                            ltpValorRevest += ValorRevest * Globals.mat_26
                                                        Case 27
                                                            ltpValorRevest += ValorRevest * Globals.mat_27
                                                        Case 28
                                                            ltpValorRevest += ValorRevest * Globals.mat_28
                                                    End Select
                                                Else
                                                    Select Case Revest.Tipo
                                                        Case 26
                                                            ltpValorRevest += ValorRevest
                                                        Case 27
                                                            ltpValorRevest += ValorRevest
                                                        Case 28
                                                            ltpValorRevest += ValorRevest
                                                    End Select
                                                End If

                                                If Not IsNothing(CompRevest) Then
                                                    CompRevest.Quantidade += QtdRevest
                                                    CompRevest.Valor += ValorRevest
                                                Else
                                                    Dim CompBorda As New Componentes
                                                    With CompBorda
                                                        .Index = Modulo.ListaComponentes.Count
                                                        .CodModulo = Modulo.Codigo
                                                        .CodMat = Trim(Rex)
                                                        .CodMat2 = Trim(Revest.Codigo2)
                                                        .DescriMat = DescRevest
                                                        .Quantidade += QtdRevest
                                                        .Unidades = CStr(Revest.Valor)
                                                        .DescriPeca = ""
                                                        .Fitas = ""
                                                        .Valor += ValorRevest
                                                        .Tipo = Revest.Tipo
                                                    End With
                                                    Modulo.ListaComponentes.Add(CompBorda)
                                                End If

                                                SomaCola(Modulo, Revest, Base, Peca.Esp, ltpValorRevest, DespRex)
                                            Case 1
                                                ValorRevest = 0
                                                QtdRevest = 0
                                                AreaRevest = (Altura + DespRex) * (Peca.Esp + DespRex) * 2 / If(Globals.tipoexp = "cm", 10, 1000)
                                                AreaMatRevest = BaseRex * AlturaRex * 1000
                                                QtdRevest = AreaRevest * 1.0 / AreaMatRevest
                                                ValorRevest = ValorRex * QtdRevest

                                                If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                                    Select Case Revest.Tipo
                                                        Case 26
                                                            ltpValorRevest += ValorRevest * Globals.mat_26
                                                        Case 27
                                                            ltpValorRevest += ValorRevest * Globals.mat_27
                                                        Case 28
                                                            ltpValorRevest += ValorRevest * Globals.mat_28
                                                    End Select
                                                Else
                                                    Select Case Revest.Tipo
                                                        Case 26
                                                            ltpValorRevest += ValorRevest
                                                        Case 27
                                                            ltpValorRevest += ValorRevest
                                                        Case 28
                                                            ltpValorRevest += ValorRevest
                                                    End Select
                                                End If

                                                If Not IsNothing(CompRevest) Then
                                                    CompRevest.Quantidade += QtdRevest
                                                    CompRevest.Valor += ValorRevest
                                                Else
                                                    Dim CompBorda As New Componentes
                                                    With CompBorda
                                                        .Index = Modulo.ListaComponentes.Count
                                                        .CodModulo = Modulo.Codigo
                                                        .CodMat = Trim(Rex)
                                                        .CodMat2 = Trim(Revest.Codigo2)
                                                        .DescriMat = DescRevest
                                                        .Quantidade += QtdRevest
                                                        .Unidades = "Área (" & AreaRevest & ")"
                                                        .DescriPeca = ""
                                                        .Fitas = ""
                                                        .Valor += ValorRevest
                                                        .Tipo = Revest.Tipo
                                                    End With
                                                    Modulo.ListaComponentes.Add(CompBorda)
                                                End If

                                                SomaCola(Modulo, Revest, Peca.Esp, Altura, ltpValorRevest, DespRex)
                                        End Select
                                    Next
                                End If
                            End If
                        Catch exx As Autodesk.AutoCAD.Runtime.Exception
                            ' Only AutoCAD runtime exceptions are handled here; other errors go to
                            ' the outer handler, and the piece adds nothing to the module.
                            MsgBox(exx.Message & ": " & vbNewLine & "O material 'Revestimento'= " & Rex.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre um Revestimento com o código --> " & Rex.ToString)
                            Exit Sub
                        End Try
                    End If

                    ' The connection is reset once more before the inner coating, which also
                    ' closes it after its lookup.
                    Globals.conexão.Close()
                    Globals.conexão.Open()

                    ' The inner coating runs independently of the outer one. A piece may carry
                    ' either, both or neither.
                    If Trim(Rin) <> vbNullString Then
                        Try
                            Dim RevInt As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = Trim(Rin))
                            If Not IsNothing(RevInt) Then
                                Dim ValorRin As Single = RevInt.Valor
                                Dim BaseRin As Single = RevInt.Base / 1000
                                Dim AlturaRin As Single = RevInt.Altura / 1000
                                ' DespRin is the side margin, divided by 10 under "cm" just as for
                                ' the outer coating.
                                Dim DespRin As Single = RevInt.Desp / If(Globals.tipoexp = "cm", 10, 1)
                                Dim DespPercRin As Single = RevInt.Desp / 100
                                Dim ValorRevInt As Single = 0
                                Dim QtdRevInt As Single = 0
                                Dim DescRevInt As String = Trim(RevInt.Descricao)
                                ' The inner coating follows the same rules as the outer one: the
                                ' side margin from Desp, the waste fraction, and types 26 to 28
                                ' only. Its value goes into the same ltpValorRevest total.
                                Dim AreaRevInt As Single = Math.Round((Altura + DespRin) / If(Globals.tipoexp = "cm", 100, 1000) * ((Base + DespRin) / If(Globals.tipoexp = "cm", 100, 1000)), 5)
                                Dim AreaMatRevInt As Single = Math.Round(BaseRin * AlturaRin, 5)
                                Dim AreaDespRevInt As Single = 0

                                AreaDespRevInt = Math.Round(AreaRevInt * If(DespPercRin > 0, DespPercRin, 0), 5)
                                ' QtdRevInt is left unrounded, like the outer coating quantity.
                                QtdRevInt = (AreaRevInt + AreaDespRevInt) / AreaMatRevInt
                                ValorRevInt = ValorRin * QtdRevInt

                                If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                    Select Case RevInt.Tipo
                                        Case 26
                                            ltpValorRevest += ValorRevInt * Globals.mat_26
                                        Case 27
                                            ltpValorRevest += ValorRevInt * Globals.mat_27
                                        Case 28
                                            ltpValorRevest += ValorRevInt * Globals.mat_28
                                    End Select
                                Else
                                    Select Case RevInt.Tipo
                                        Case 26
                                            ltpValorRevest += ValorRevInt
                                        Case 27
                                            ltpValorRevest += ValorRevInt
                                        Case 28
                                            ltpValorRevest += ValorRevInt
                                    End Select
                                End If

                                Globals.conexão.Close()
                                RevInt.ValorUtilizado += ValorRevInt
                                RevInt.QtdUtilizada += QtdRevInt
                                ' The inner coating's usage builds up in the same fields as the
                                ' outer one: value, sheets, area with margin, and QtdPercent
                                ' mirroring the sheets.
                                RevInt.QtdUtilizadaM2 += AreaRevInt
                                RevInt.QtdPercent = RevInt.QtdUtilizada

                                Dim CompRevInt As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(Rin))
                                If Not IsNothing(CompRevInt) Then
                                    CompRevInt.Quantidade += QtdRevInt
                                    CompRevInt.Valor += ValorRevInt
                                Else
                                    Dim CompRevInt1 As New Componentes
                                    With CompRevInt1
                                        .Index = Modulo.ListaComponentes.Count
                                        .CodModulo = Modulo.Codigo
                                        .CodMat = Trim(Rin)
                                        .CodMat2 = Trim(RevInt.Codigo2)
                                        .DescriMat = DescRevInt
                                        .Quantidade += QtdRevInt
                                        ' A new inner coating row stores "Área (" plus the area in
                                        ' Unidades, unlike the outer row, which stores the Valor.
                                        .Unidades = "Área (" & AreaRevInt & ")"
                                        .DescriPeca = ""
                                        .Fitas = ""
                                        .Valor += ValorRevInt
                                        .Tipo = RevInt.Tipo
                                    End With
                                    Modulo.ListaComponentes.Add(CompRevInt1)
                                End If

                                ' SomaCola for the inner coating receives the inner margin DespRin
                                ' and adds into the shared ltpValorRevest.
                                SomaCola(Modulo, RevInt, Base, Altura, ltpValorRevest, DespRin)
                            End If
                        Catch exx As Autodesk.AutoCAD.Runtime.Exception
                            MsgBox(exx.Message & ": " & vbNewLine & "O material 'Revestimento'= " & Rin.ToString & " utilizado na tabela atual não está cadastrado!" & vbNewLine & vbNewLine & "DICA: Cadastre um Revestimento com o código --> " & Rin.ToString)
                            Exit Sub
                        End Try
                    End If

                    ' MpP is cleared so that a value left over from the handle cannot flow into
                    ' the hardware totals.
                    MpP = 0

                    'Adicionando as ferragens no relatório
                    '##########################################################################
                    cnpe = Trim(Peca.Codigo)
                    ' Variant codes are collapsed to their base code so that the hardware spacing
                    ' rule and the labour hours treat all variants alike.
                    Select Case cnpe
                        ' All top variants collapse to "topo". Since "topo" has no labour case of
                        ' its own, it takes the general tmodulo hours.
                        Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                            cnpe = "topo"
                        Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                            cnpe = "ptabrir"
                        Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                            cnpe = "ptbasc"
                        Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"
                            cnpe = "ptintinf"
                        Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"
                            cnpe = "ptextinf"
                        Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"
                            cnpe = "ptintsup"
                        Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"
                            cnpe = "ptextsup"
                        Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"
                            cnpe = "ptinttot"
                        Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"
                            cnpe = "ptexttot"

                    End Select
                    ' Each hardware item of the piece is priced by itself, and its count depends
                    ' on cnpe and TipoFix.
                    If Peca.ListaFerragens.Count > 0 Then

                        For i404 = 0 To Peca.ListaFerragens.Count - 1
                            Try
                                ' The hardware code is trimmed and matched exactly against the
                                ' material codes.
                                Dim CodigoFerragem As String = Trim(Peca.ListaFerragens(i404).Codigo)
                                ' An unknown hardware code is skipped silently and the loop moves
                                ' on to the next item.
                                Dim Ferragem As Materiais = Globals.ListaMateriais.Find(Function(m) m.Codigo = CodigoFerragem)
                                If Not IsNothing(Ferragem) Then
                                    Dim LarguraTotal As Single = Base
                                    Dim AlturaTotal As Single = Altura
                                    Dim Qtda_fer_rel As Single = 0

                                    ' tipoFix is trimmed and compared exactly with the two
                                    ' double-sided texts.
                                    Dim tipoFix As String = Trim(Peca.ListaFerragens(i404).TipoFix)
                                    ' quantFer is either a count or, for ptabrir and ptbasc above
                                    ' 30, a spacing.
                                    Dim quantFer As Single = Peca.ListaFerragens(i404).Quant
                                    Dim distan1 As Single = Peca.ListaFerragens(i404).Dist1
                                    Dim distan2 As Single = Peca.ListaFerragens(i404).Dist2
                                    ' The two distances are taken off both dimensions. The result
                                    ' only matters for the spacing rule below; a fixed Quant
                                    ' ignores it.
                                    LarguraTotal = LarguraTotal - (distan1 + distan2)
                                    ' Both dimensions lose Dist1 plus Dist2. Altura 700 with
                                    ' distances of 100 and 100 leaves 500.
                                    AlturaTotal = AlturaTotal - (distan1 + distan2)

                                    ' For ptabrir and ptbasc, a Quant above 30 is read as a
                                    ' spacing, not a count. The count is 1 plus the usable length
                                    ' divided by that spacing, truncated, with at least 2 in
                                    ' total. For example, Altura 700 with Dist1 100 and Dist2 100
                                    ' leaves 500, and a spacing of 250 gives 1 + 2 = 3.
                                    If cnpe = "ptabrir" And quantFer > 30 Then
                                        Qtda_fer_rel = 1
                                        ' Math.Truncate drops the fraction, so 500 / 250 gives 2
                                        ' and 500 / 300 gives 1.
                                        Dim incremento = Math.Truncate(AlturaTotal / quantFer)
                                        ' A usable length shorter than the spacing still gives 1,
                                        ' so these doors get at least 2 pieces of hardware. For
                                        ' example, 200 / 250 truncates to 0 and is raised to 1.
                                        If incremento < 1 Then incremento = 1
                                        Qtda_fer_rel += incremento
                                    ElseIf cnpe = "ptbasc" And quantFer > 30 Then
                                        Qtda_fer_rel = 1
                                        ' ptbasc measures spacing along the width in LarguraTotal,
                                        ' while ptabrir uses the height.
                                        Dim incremento = Math.Truncate(LarguraTotal / quantFer)
                                        If incremento < 1 Then incremento = 1
                                        Qtda_fer_rel += incremento
                                    Else
                                        ' Under these two fixing types the quantity is doubled,
                                        ' one set for each side; every other TipoFix uses Quant as
                                        ' it is.
                                        Qtda_fer_rel = quantFer * (If(tipoFix = "DIREITA E ESQUERDA" Or tipoFix = "ACIMA E ABAIXO", 2, 1))
                                    End If
                                    Dim QtdFer As Single = Qtda_fer_rel

                                    VlChP = Ferragem.Valor
                                    ' MpP is the unit value times the count. For example, 3 items
                                    ' at 8.50 give 25.50.
                                    MpP = VlChP * QtdFer

                                    ' Hardware usage builds up value and count over every piece in
                                    ' the quote.
                                    Ferragem.ValorUtilizado += MpP
                                    Ferragem.QtdUtilizada += QtdFer
                                    Ferragem.QtdPercent += QtdFer

                                    ' Only hardware types 9, 10 and 12 to 25 add to the accessory
                                    ' value. Other types are still recorded in usage and
                                    ' components.
                                    If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                        ' Each type from 9 to 25, except 11, is multiplied by its
                                        ' own mat_ factor under tipocalc 0 or 1.
                                        Select Case Ferragem.Tipo
                                            Case 9
                                                ValorAcc += (MpP * Globals.mat_9)
                                            Case 10
                                                ValorAcc += (MpP * Globals.mat_10)
                                            Case 12
                                                ValorAcc += (MpP * Globals.mat_12)
                                            Case 13
                                                ValorAcc += (MpP * Globals.mat_13)
                                            Case 14
                                                ValorAcc += (MpP * Globals.mat_14)
                                            Case 15
                                                ValorAcc += (MpP * Globals.mat_15)
                                            Case 16
                                                ValorAcc += (MpP * Globals.mat_16)
                                            Case 17
                                                ValorAcc += (MpP * Globals.mat_17)
                                            Case 18
                                                ValorAcc += (MpP * Globals.mat_18)
                                            Case 19
                                                ValorAcc += (MpP * Globals.mat_19)
                                            Case 20
                                                ValorAcc += (MpP * Globals.mat_20)
                                            Case 21
                                                ValorAcc += (MpP * Globals.mat_21)
                                            Case 22
                                                ValorAcc += (MpP * Globals.mat_22)
                                            Case 23
                                                ValorAcc += (MpP * Globals.mat_23)
                                            Case 24
                                                ValorAcc += (MpP * Globals.mat_24)
                                            Case 25
                                                ValorAcc += (MpP * Globals.mat_25)
                                        End Select
                                    Else
                                        Select Case Ferragem.Tipo
                                            Case 9
                                                ValorAcc += MpP
                                            Case 10
                                                ValorAcc += MpP
                                            Case 12
                                                ValorAcc += MpP
                                            Case 13
                                                ValorAcc += MpP
                                            Case 14
                                                ValorAcc += MpP
                                            Case 15
                                                ValorAcc += MpP
                                            Case 16
                                                ValorAcc += MpP
                                            Case 17
                                                ValorAcc += MpP
                                            Case 18
                                                ValorAcc += MpP
                                            Case 19
                                                ValorAcc += MpP
                                            Case 20
                                                ValorAcc += MpP
                                            Case 21
                                                ValorAcc += MpP
                                            Case 22
                                                ValorAcc += MpP
                                            Case 23
                                                ValorAcc += MpP
                                            Case 24
                                                ValorAcc += MpP
                                            Case 25
                                                ValorAcc += MpP
                                        End Select
                                    End If

                                    ' Hardware rows are merged by code over all pieces of the
                                    ' module.
                                    Dim CompFerr As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = CodigoFerragem)
                                    If Not IsNothing(CompFerr) Then
                                        CompFerr.Quantidade += QtdFer
                                        CompFerr.Valor += MpP
                                    Else
                                        Dim CompFerr1 As New Componentes
                                        With CompFerr1
                                            .Index = Modulo.ListaComponentes.Count
                                            .CodModulo = Modulo.Codigo
                                            .CodMat = CodigoFerragem
                                            .DescriMat = Ferragem.Descricao
                                            ' A new hardware row takes QtdFer directly, and later
                                            ' items with the same code in the module add to it.
                                            .Quantidade = QtdFer
                                            .Unidades = "(Unidades)"
                                            .DescriPeca = ""
                                            .Fitas = ""
                                            .Valor += MpP
                                            .Tipo = Ferragem.Tipo
                                        End With
                                        Modulo.ListaComponentes.Add(CompFerr1)
                                    End If

                                    ' SomaRelacoes is called after each hardware item with the
                                    ' current ValorAcc.
                                    SomaRelacoes(Modulo, Ferragem, ValorAcc)

                                    ' The detail lines for pistons, kits, hinges and slides are
                                    ' each written once, by their flags.
                                    Select Case Ferragem.Tipo
                                        ' Detail types are 7 for pistons, 6 for kits, 4 for hinges
                                        ' and 5 for slides. Each is written once per module,
                                        ' because SomaTudo clears these flags before each module.
                                        Case 13 'Pistões
                                            If flagInfoPis = False Then
                                                Modulo.ListaDetalhes.Add(New Detalhes(7, "- " & Ferragem.Descricao))
                                                flagInfoPis = True
                                            End If
                                        Case 15 'Kits
                                            If flagInfoKit = False Then
                                                Modulo.ListaDetalhes.Add(New Detalhes(6, "- " & Ferragem.Descricao))
                                                flagInfoKit = True
                                            End If
                                        Case 16 'Dobradiça
                                            If flagInfoDob = False Then
                                                Modulo.ListaDetalhes.Add(New Detalhes(4, "- " & Ferragem.Descricao))
                                                flagInfoDob = True
                                            End If
                                        Case 17 'Corredicas
                                            If flagInfoCor = False Then
                                                Modulo.ListaDetalhes.Add(New Detalhes(5, "- " & Ferragem.Descricao))
                                                flagInfoCor = True
                                            End If
                                    End Select

                                End If
                            Catch ex As Exception
                                ' Any error in a hardware item stops the piece; none of its value
                                ' reaches the module totals.
                                MsgBox(ex.Message & ": " & vbNewLine & "A ferragem utilizada na peça atual não está cadastrado!")
                                ' The message names no code. Exit Sub drops the piece, although
                                ' usage from earlier hardware items and edges stays on the
                                ' materials.
                                Exit Sub
                            End Try
                            ' DoEvents lets the loading form repaint during long hardware lists.
                            ' It also lets other queued form events run in the middle of the
                            ' calculation.
                            Application.DoEvents()
                        Next
                    End If

                    'Adicionar serviço de usinagem
                    '##########################################################################
                    If Peca.ListaUsinagens.Count > 0 Then

                        'Apenas para contagem do tipo de serviço, 'Qtde de furos'
                        Dim ServicoUsinagem As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 2)
                        ' Without a service of Tipo 2, machining is neither counted nor charged.
                        If Not IsNothing(ServicoUsinagem) Then
                            ' Qtd_ counts operations and Volume sums their volumes for this piece.
                            Dim Qtd_ As Integer = 0
                            Dim Volume As Single = 0
                            Dim ValorServico As Single = 0

                            ' Channels (Tipo 1) are priced as boxes, and every other Tipo as a
                            ' cylinder.
                            For i33 = 0 To Peca.ListaUsinagens.Count - 1
                                Dim Usin As Usinagem = Peca.ListaUsinagens(i33)
                                ' Every operation counts as one, whether it is a channel or a
                                ' hole.
                                Qtd_ += 1

                                If Usin.Tipo = 1 Then 'Canal
                                    ' Channels are priced as boxes and holes as cylinders. Each
                                    ' size is divided by 10, and the volume by 1000. For example,
                                    ' X 100, Y 6 and Prof 10 give 10 * 0.6 * 1 / 1000 = 0.006.
                                    ' Diam 35 with Prof 12 gives 1.75² * π * 1.2 / 1000 ≈ 0.0115.
                                    Dim _X As Single = ((Usin.X1 - Usin.X0) / 10)
                                    Dim _Y As Single = ((Usin.Y1 - Usin.Y0) / 10)
                                    Dim _Z As Single = (Usin.Prof / 10)

                                    Volume += (_X * _Y * _Z) / 1000
                                Else
                                    ' Raio is half the diameter divided by 10, so Diam 35 gives
                                    ' 1.75.
                                    Dim Raio As Single = ((Usin.Diam / 2) / 10)
                                    Dim _Pi As Single = CSng(Math.PI)
                                    Dim _H As Single = (Usin.Prof / 10)

                                    Volume += ((Raio ^ 2) * _Pi * _H) / 1000
                                End If
                            Next

                            ' The machining service builds up operations and volume over the whole
                            ' quote.
                            ServicoUsinagem.QtdUtilizada += Qtd_
                            ServicoUsinagem.QtdUtilizada2 += Volume
                            ' tiposusinagem 1 charges by volume; any other value charges by the
                            ' number of operations.
                            ValorServico = ServicoUsinagem.Valor * If(Globals.tiposusinagem = 1, Volume, Qtd_)
                            ' For example, 4 operations at a Valor of 1.50 add 6.00 when charged
                            ' by count. ValorUsinagem reaches the piece value only through the
                            ' cobrarsusinagem check in the final sum.
                            ValorUsinagem += ValorServico
                        End If
                    End If
                End If

                ' Optional pieces are priced here from the material whose code equals the piece
                ' code.
                If Opc Then
                    Try
                        Dim para As Materiais = Globals.ListaMateriais.Find(Function(p) p.Codigo = CodPeca)
                        If Not IsNothing(para) Then
                            ' Types 7 and 11 are per metre, and every other type counts as one
                            ' unit.
                            Select Case para.Tipo
                                ' Optional types 7 and 11 are priced per metre of Peca.Base from
                                ' Preco. Every other optional type is one unit at its Valor.
                                Case 7, 11
                                    PrecoX = para.Preco
                                    VlChP = CType(para.Valor, Single)
                                    ' For example, Peca.Base 120 under "cm" gives 1.2 m, which at
                                    ' a Preco of 25 costs 30.
                                    MpX = PrecoX * (Peca.Base / If(Globals.tipoexp = "cm", 100, 1000))

                                    If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                        Select Case para.Tipo
                                            Case 7
                                                ValorAcc += (MpX * Globals.mat_7)
                                            Case 11
                                                ValorAcc += (MpX * Globals.mat_11)
                                        End Select
                                    Else
                                        Select Case para.Tipo
                                            Case 7
                                                ValorAcc += MpX
                                            Case 11
                                                ValorAcc += MpX
                                        End Select
                                    End If

                                    ' The bar usage adds the cost and the metres, 30 and 1.2 in
                                    ' the example.
                                    Globals.conexão.Close()
                                    para.ValorUtilizado += MpX
                                    ' QtdUtilizada adds the metres used by this piece.
                                    para.QtdUtilizada += Peca.Base / If(Globals.tipoexp = "cm", 100, 1000)
                                    ' QtdPercent here is the fraction of one bar used, with the
                                    ' bar length in para.Base divided by 1000. For example, 1.2 m
                                    ' used from a bar of 3000 gives 0.4.
                                    para.QtdPercent = para.QtdUtilizada / (para.Base / 1000)

                                    ' The row is found by the trimmed code and reused only when
                                    ' its parsed length matches this piece.
                                    Dim CompF As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = Trim(para.Codigo))
                                    If Not IsNothing(CompF) Then
                                        Dim Qt As Integer = 0
                                        Dim MsMod As Single = 0
                                        Dim DsMod As String = CompF.Unidades.ToString

                                        If DsMod.Contains("x") Then
                                            Qt = DsMod.Substring(1, DsMod.IndexOf("x") - 1)
                                            ' This uses the same "(n x length)" text as the edge
                                            ' rows, so the format written below must stay the
                                            ' same.
                                            MsMod = DsMod.Substring(DsMod.IndexOf("x") + 2, DsMod.Length - (DsMod.IndexOf("x") + 3))
                                        End If

                                        If MsMod = (Peca.Base * If(Globals.tipoexp = "cm", 0.1, 1)) Then
                                            CompF.Quantidade += (Peca.Base / If(Globals.tipoexp = "cm", 100, 1000))
                                            CompF.Unidades = "(" & Qt + 1 & " x " & (Peca.Base * If(Globals.tipoexp = "cm", 0.1, 1)) & ")"
                                            CompF.Valor += MpX
                                        Else
                                            Dim Comp1 As New Componentes
                                            With Comp1
                                                .Index = Modulo.ListaComponentes.Count
                                                .CodModulo = Modulo.Codigo
                                                .CodMat = Trim(para.Codigo)
                                                .CodMat2 = Trim(para.Codigo2)
                                                .DescriMat = para.Descricao
                                                .Quantidade += (Peca.Base / If(Globals.tipoexp = "cm", 100, 1000))
                                                .Unidades = "(" & 1 & " x " & (Peca.Base * If(Globals.tipoexp = "cm", 0.1, 1)) & ")"
                                                .DescriPeca = ""
                                                .Fitas = ""
                                                .Valor += MpX
                                                .Tipo = 3
                                            End With
                                            Modulo.ListaComponentes.Add(Comp1)
                                        End If
                                    Else
                                        Dim Comp1 As New Componentes
                                        With Comp1
                                            .Index = Modulo.ListaComponentes.Count
                                            .CodModulo = Modulo.Codigo
                                            .CodMat = Trim(para.Codigo)
                                            .CodMat2 = Trim(para.Codigo2)
                                            .DescriMat = para.Descricao
                                            .Quantidade += (Peca.Base / If(Globals.tipoexp = "cm", 100, 1000))
                                            .Unidades = "(" & 1 & " x " & (Peca.Base * If(Globals.tipoexp = "cm", 0.1, 1)) & ")"
                                            .DescriPeca = ""
                                            .Fitas = ""
                                            .Valor += MpX
                                            .Tipo = 3
                                        End With
                                        Modulo.ListaComponentes.Add(Comp1)
                                    End If

                                ' A unit optional item adds one unit at its Valor to usage and to
                                ' the component row.
                                Case Else
                                    VlChP = CType(para.Valor, Single)
                                    MpP = VlChP
                                    para.ValorUtilizado += VlChP
                                    para.QtdUtilizada += 1
                                    para.QtdPercent = para.QtdUtilizada

                                    ' para was found with a Codigo equal to CodPeca, so the new
                                    ' row's CodMat is the same text, and the next unit of this
                                    ' item in the module finds it.
                                    Dim CompP As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = CodPeca)
                                    If Not IsNothing(CompP) Then
                                        CompP.Quantidade += 1
                                        CompP.Valor += MpP
                                    Else
                                        Dim CompP1 As New Componentes
                                        With CompP1
                                            .Index = Modulo.ListaComponentes.Count
                                            .CodModulo = Modulo.Codigo
                                            .CodMat = para.Codigo
                                            .CodMat2 = Trim(para.Codigo2)
                                            .DescriMat = para.Descricao
                                            .Quantidade += 1
                                            .Unidades = "(Unidades)"
                                            .DescriPeca = ""
                                            .Fitas = ""
                                            .Valor += MpP
                                            .Tipo = para.Tipo
                                        End With
                                        Modulo.ListaComponentes.Add(CompP1)
                                    End If

                            End Select

                            ' Types 7 and 11 were already added to the accessory value above. MpP
                            ' is 0 for them, so this block only prices unit items, and only types
                            ' 9, 10 and 12 to 25 add anything.
                            If Globals.tipocalc = 0 Or Globals.tipocalc = 1 Then
                                Select Case para.Tipo
                                    Case 9
                                        ValorAcc += (MpP * Globals.mat_9)
                                    Case 10
                                        ValorAcc += (MpP * Globals.mat_10)
                                    Case 12
                                        ValorAcc += (MpP * Globals.mat_12)
                                    Case 13
                                        ValorAcc += (MpP * Globals.mat_13)
                                    Case 14
                                        ValorAcc += (MpP * Globals.mat_14)
                                    Case 15
                                        ValorAcc += (MpP * Globals.mat_15)
                                    Case 16
                                        ValorAcc += (MpP * Globals.mat_16)
                                    Case 17
                                        ValorAcc += (MpP * Globals.mat_17)
                                    Case 18
                                        ValorAcc += (MpP * Globals.mat_18)
                                    Case 19
                                        ValorAcc += (MpP * Globals.mat_19)
                                    Case 20
                                        ValorAcc += (MpP * Globals.mat_20)
                                    Case 21
                                        ValorAcc += (MpP * Globals.mat_21)
                                    Case 22
                                        ValorAcc += (MpP * Globals.mat_22)
                                    Case 23
                                        ValorAcc += (MpP * Globals.mat_23)
                                    Case 24
                                        ValorAcc += (MpP * Globals.mat_24)
                                    Case 25
                                        ValorAcc += (MpP * Globals.mat_25)
                                End Select
                            Else
                                Select Case para.Tipo
                                    Case 9
                                        ValorAcc += MpP
                                    Case 10
                                        ValorAcc += MpP
                                    Case 12
                                        ValorAcc += MpP
                                    Case 13
                                        ValorAcc += MpP
                                    Case 14
                                        ValorAcc += MpP
                                    Case 15
                                        ValorAcc += MpP
                                    Case 16
                                        ValorAcc += MpP
                                    Case 17
                                        ValorAcc += MpP
                                    Case 18
                                        ValorAcc += MpP
                                    Case 19
                                        ValorAcc += MpP
                                    Case 20
                                        ValorAcc += MpP
                                    Case 21
                                        ValorAcc += MpP
                                    Case 22
                                        ValorAcc += MpP
                                    Case 23
                                        ValorAcc += MpP
                                    Case 24
                                        ValorAcc += MpP
                                    Case 25
                                        ValorAcc += MpP
                                End Select
                            End If

                            ' SomaRelacoes is called for every optional item whose material is
                            ' found, per-metre types included.
                            SomaRelacoes(Modulo, para, ValorAcc)

                            ' Types 10 and 11 both write detail type 8, each once under its own
                            ' flag.
                            Select Case para.Tipo
                                ' Types 10 and 11 write the same detail type 8, but each under its
                                ' own flag, so a module can get two type 8 lines.
                                Case 10
                                    If flagInfoAra = False Then
                                        Modulo.ListaDetalhes.Add(New Detalhes(8, "- " & para.Descricao))
                                        flagInfoAra = True
                                    End If
                                Case 11
                                    If flagInfoCab = False Then
                                        Modulo.ListaDetalhes.Add(New Detalhes(8, "- " & para.Descricao))
                                        flagInfoCab = True
                                    End If
                            End Select
                        End If
                    Catch ex As Exception
                        ' Unlike the other steps, this catch does not exit. The piece still gets
                        ' labour and whatever accessory value was added before the error.
                        MsgBox("Houve um problema ao adicionar itens no relatório!" & ex.Message & vbCrLf & ex.StackTrace)
                    End Try
                End If

                ' Without a service of Tipo 3, no labour is charged under any tipocalc.
                Dim SM As Servicos = Globals.ListaServicos.Find(Function(s) s.Tipo = 3)
                ' SM is the labour service. Its QtdUtilizada builds up hours over the whole quote.
                If Not IsNothing(SM) Then
                    'INICIO MAO DE OBRA
                    If Globals.tipocalc = 0 Or Globals.tipocalc = 4 Then
                        'Inserir os serviços de mão de obra
                        'Extrair do valor montado, valor de hora de serviço:
                        Select Case cnpe
                            ' Each door piece adds tporta hours. QtdUtilizada2 adds this piece's
                            ' labour gain, since only one case runs per call.
                            Case "ptbasc", "ptabrir", "ptintinf", "ptextinf", "ptintsup", "ptextsup", "ptinttot", "ptexttot"
                                ' A tporta of 0 or less adds no hours for doors.
                                If Globals.tporta > 0 Then
                                    ' For example, custohora 30 and tporta 0.5 add 15 to the
                                    ' labour cost, and ganhohora 20 adds 10 to the labour gain.
                                    ValorTP += (Globals.custohora * Globals.tporta)
                                    ValorGanhoMO += (Globals.ganhohora * Globals.tporta)

                                    SM.QtdUtilizada += Globals.tporta
                                    SM.QtdUtilizada2 += ValorGanhoMO
                                End If
                            Case "gaveta"
                                ' A drawer adds tgaveta hours at the same hourly cost and gain.
                                If Globals.tgaveta > 0 Then
                                    ValorTP += (Globals.custohora * Globals.tgaveta)
                                    ValorGanhoMO += (Globals.ganhohora * Globals.tgaveta)

                                    SM.QtdUtilizada += Globals.tgaveta
                                    SM.QtdUtilizada2 += ValorGanhoMO
                                End If
                            ' Drawer parts add no hours, because the drawer itself is charged
                            ' through tgaveta.
                            Case "lat_gavi", "cont_fre", "tras_gav", "fundo_gv"

                            ' Every piece not matched above adds tmodulo hours. This includes
                            ' optional items, whose cnpe is never set.
                            Case Else
                                'Serviço geral do módulo, voltado para móduolos Planejados...
                                If Globals.tmodulo > 0 Then
                                    ' With tmodulo 0.2 and custohora 30, each such piece adds 6 to
                                    ' the labour cost.
                                    ValorTP += (Globals.custohora * Globals.tmodulo)
                                    ValorGanhoMO += (Globals.ganhohora * Globals.tmodulo)

                                    SM.QtdUtilizada += Globals.tmodulo
                                    SM.QtdUtilizada2 += ValorGanhoMO
                                End If

                        End Select
                    End If
                    'FIM MAO DE OBRA
                End If

                ' The piece value is built in a fixed order. First the material values, which
                ' already carry their mat_ factors under tipocalc 0 or 1. Then the services, each
                ' only when its cobrar flag is 1. Then labour under tipocalc 0 or 4. Markup is
                ' applied last, under tipocalc 0 or 2. For example, with tipocalc 0, materials
                ' 100, labour cost 20, labour gain 10 and Markup 1.5, the result is (100 + 20 +
                ' 10) * 1.5 = 195.
                Globals.ltpValor = ltpValorFita + ltpValorChapa + ltpValorRevest + ValorAcc + If(Globals.cobrarscorte = 1, ValorTT, 0) + If(Globals.cobrarscolagem = 1, ValorCola, 0) + If(Globals.cobrarsusinagem = 1, ValorUsinagem, 0)
                ' Labour cost and labour gain are both added before the markup, so under tipocalc
                ' 0 the markup also multiplies the labour.
                If Globals.tipocalc = 0 Or Globals.tipocalc = 4 Then Globals.ltpValor += ValorTP + ValorGanhoMO
                ' tipocalc picks the steps: 0 applies mat_ factors, labour and markup; 1 applies
                ' factors only; 2 applies markup only; 4 applies labour only; any other value
                ' keeps the raw sum.
                If Globals.tipocalc = 0 Or Globals.tipocalc = 2 Then
                    ' A Markup of 1 or less leaves the value unchanged, so a zero or empty markup
                    ' never wipes out the piece value.
                    Globals.ltpValor *= If(Globals.Markup > 1, Globals.Markup, 1)
                End If

                ' The same value is added to both Valor and ValorTotal of the module.
                Modulo.Valor += Globals.ltpValor
                ' Both module totals grow by the same piece value. A piece that exits early adds
                ' nothing to either.
                Modulo.ValorTotal += Globals.ltpValor
            Catch ex As Exception
                ' Any exception that reaches this point leaves the module totals unchanged for
                ' this piece. Usage already recorded on the materials and services is kept.
                MsgBox("Item identificado: " & Modulo.Codigo & " - " & Peca.Codigo & " - " & Peca.Descricao & vbCr & "Apresenta algum problema com os materiais aplicados." & vbCr & vbCr & "DICA: Reaplique os materiais na tabela de ajustes." & vbCr & vbCr & "Referência do erro: " & ex.Message & vbCr & ex.ToString, MsgBoxStyle.Exclamation)
            End Try
        End Sub
#End Region
    End Class
End Namespace
