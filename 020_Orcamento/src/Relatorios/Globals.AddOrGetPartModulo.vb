' Records one drawn part into the in-memory budget lists. It finds or creates the module in
' ListaModulos whose code matches Modulo, then adds a Pecas entry built from the shared
' module-level fields (handle, size, edges, handle hardware, insertion point) unless a piece with
' the same handle is already there, and attaches the hardware listed in StrFerragens. Before
' building the piece it passes the edge, banding and other material codes to SetMat and shrinks
' pWidth and pHeight by the edge thicknesses read through GetMat, with extra rules for door pieces
' whose handle is a rail. flagPorta chooses between the door path, which also keeps rail entries
' in ListaTrilhos and sets ModuloAtual, and the plain path. Every input is read from shared fields
' that must be filled before the call.
Imports System.Linq
Imports Acad = Autodesk.AutoCAD.ApplicationServices
Imports acAp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Namespace Relatorios
Partial Module Globals

    ''' <summary>
    ''' Returns True when the part was processed, which includes the case where its handle was
    ''' already present, and False after any exception has been shown to the user; the Boolean
    ''' result is returned boxed in an Object.
    ''' </summary>
    Public Function AddOrGetPartModulo() As Object
        Dim Material As String
        Dim grModulo As Modulos
        Try
            ' Door branch. When tipoPta is nonzero and VPorta is positive, edge registration and
            ' size deductions are skipped entirely and the piece keeps pWidth and pHeight as
            ' given; otherwise they run before the module lookup.
            If flagPorta = True Then

                ' VERIFICAÇÃO SE OS LADOS SÃO PORTAS - INICIO
                If (tipoPta <> 0 And VPorta > 0) Then
                    '
                Else
                    ' Every non-empty edge among F1..F4 is passed to SetMat on this path.
                    ' The flagPorta = False path also registers every edge that is set.
                    Material = F1
                    ' A VB string compared with Nothing is equal when it is Nothing or empty, so
                    ' an edge holding "" is treated exactly like an unset one and is neither
                    ' registered nor deducted.
                    If F1 <> Nothing Then
                        Material = F1
                        SetMat(Material, False)
                    End If
                    If F2 <> Nothing Then
                        Material = F2
                        SetMat(Material, False)
                    End If
                    If F3 <> Nothing Then
                        Material = F3
                        SetMat(Material, False)
                    End If
                    If F4 <> Nothing Then
                        Material = F4
                        SetMat(Material, False)
                    End If
                    ' Ch, Fex, Fin, travessa and pux go to SetMat without the emptiness check used
                    ' for the four edges, so whatever SetMat does with an empty code happens here.
                    SetMat(Ch, False)
                    SetMat(Fex, False)
                    SetMat(Fin, False)
                    SetMat(travessa, False)
                    SetMat(pux, False)

                    'os lados só são discontados quando a pux não for o fundo
                    If tipoPta = 0 Then
                        ' Thickness of each edge band, left at 0 for an empty edge so the
                        ' deductions below only ever subtract a value that was actually read.
                        Dim Esp1, Esp2, Esp3, Esp4 As Single

                        ' The thickness from GetMat is multiplied by 0.1 whichever unit tipoexp
                        ' names, because both arms of the inner If give the same factor; for
                        ' example an espessura of 10 becomes 1.0.
                        Esp1 = (If(F1 = Nothing, 0, GetMat(F1, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                        Esp2 = (If(F2 = Nothing, 0, GetMat(F2, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                        Esp3 = (If(F3 = Nothing, 0, GetMat(F3, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                        Esp4 = (If(F4 = Nothing, 0, GetMat(F4, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                        Dim tipoPux As Integer
                        ' -1 marks a missing handle, so an empty pux can never reach the rail
                        ' branch; otherwise the handle material's "tipo" attribute is converted to
                        ' Integer on assignment and compared with 8 below.
                        tipoPux = If(pux = Nothing, -1, GetMat(pux, "tipo")) ' verifica se o puxador é trilho.

                        ' For a rail handle, the edge on the side where the rail sits is not
                        ' deducted, and the rail's own depth difference is deducted in its place.
                        If tipoPux = 8 Then ' se for trilho

                            ' pospux 1 spares the F1 edge and pospux 2 spares F2; both are height
                            ' edges, so the width edges are still deducted in those cases.
                            If F1 <> Nothing And pospux <> 1 Then pHeight = pHeight - Esp1
                            If F2 <> Nothing And pospux <> 2 Then pHeight = pHeight - Esp2
                            ' pospux 3 or 4 spares both width edges F3 and F4. Example: pWidth 50
                            ' with F3 and F4 each of espessura 10 and pospux 1 becomes 50 - 1 - 1
                            ' = 48.
                            If F3 <> Nothing And pospux <> 4 And pospux <> 3 Then pWidth = pWidth - Esp3
                            If F4 <> Nothing And pospux <> 4 And pospux <> 3 Then pWidth = pWidth - Esp4

                            ' ----- DESCONTO DE ESPESSURA DE LADOS -----
                            Dim dif As Single = CSng(GetMat(pux, "espessura") - GetMat(pux, "aa")) * If(tipoexp = "cm", 0.1, 0.1)

                            ' dif is the handle's espessura minus its aa value, times 0.1.
                            ' Example: espessura 20 and aa 5 give dif 1.5, so pospux 4 takes 1.5
                            ' off pWidth, pospux 3 takes 3.0 off pWidth, and pospux 1 or 2 take
                            ' 1.5 off pHeight. Any other pospux leaves the size as the edge step
                            ' set it.
                            If pospux = 4 Then ' trilho esquerdo
                                pWidth = pWidth - dif
                            ElseIf pospux = 3 Then ' trilho direito
                                ' This position removes the difference twice from the width, the
                                ' other side position only once.
                                pWidth = pWidth - (dif * 2)
                            ElseIf pospux = 1 Or pospux = 2 Then ' trilho fundo
                                pHeight = pHeight - dif
                            End If

                        Else

                            ' Without a rail handle every filled edge is deducted. Example:
                            ' pHeight 70 with F1 and F2 of espessura 10 becomes 68. These steps
                            ' overwrite the shared pHeight and pWidth rather than local copies, so
                            ' the piece stores the reduced size and the fields keep it after the
                            ' call.
                            If F1 <> Nothing Then pHeight = pHeight - Esp1
                            If F2 <> Nothing Then pHeight = pHeight - Esp2
                            If F3 <> Nothing Then pWidth = pWidth - Esp3
                            If F4 <> Nothing Then pWidth = pWidth - Esp4

                        End If
                    End If
                End If

                ' The match ignores case and leading or trailing spaces, so " M01" and "m01 " find
                ' the same module; Find returns the first match if several exist.
                grModulo = ListaModulos.Find(Function(c) LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo))))

                If Not IsNothing(grModulo) Then ' o módulo já está na lista adiciona apenas a peça

                    ' On the door path ModuloAtual points at the found module whether or not a new
                    ' piece is added afterwards.
                    ModuloAtual = grModulo
                    ' ----- VERIFICAÇÃO SE A PEÇA JÁ EXISTE NA LISTA ------
                    Dim grPeca As Pecas
                    ' Pieces are keyed by drawing handle within a module. A repeated idHand adds
                    ' nothing and leaves the existing piece, its size and its hardware as they
                    ' were, although the SetMat calls and size deductions above have already run.
                    grPeca = grModulo.Pecas.Find(Function(ppp) ppp.Handle = idHand)
                    If IsNothing(grPeca) Then

                        ' Numero is the zero-based position the piece will take, since Count is
                        ' read before the Add at the end. Y0 reverses the sign of the point's Y in
                        ' both arms: Y 12 gives -12 and Y -4 gives 4.
                        grPeca = New Pecas With {
                            .Id = -1,
                            .Numero = grModulo.Pecas.Count,
                            .Handle = idHand,
                            .Codigo = CodPeca,
                            .BlockName = blknome,
                            .Descricao = DescriPeca,
                            .Modulo = Modulo,
                            .Base = pWidth,
                            .Altura = pHeight,
                            .Esp = Esp,
                            .Layer = idlayer,
                            .Ch = Ch,
                            .Ch2 = Ch2,
                            .Rex = Fex,
                            .Rin = Fin,
                            .F1 = (F1),
                            .F2 = (F2),
                            .F3 = (F3),
                            .F4 = (F4),
                            .Outros = outros,
                            .Rota = (rota),
                            .FlagMat = flagMat,
                            .RevBordas = (RevBordas),
                            .Tipo = (tipopeca),
                            .X0 = CSng(NewPt.X),
                            .Y0 = If(NewPt.Y > 0, -NewPt.Y, Math.Abs(NewPt.Y)),
                            .Z0 = CSng(NewPt.Z),
                            .Borda2 = Borda2,
                            .Travessa = travessa,
                            .Puxador = pux,
                            .PosPuxador = pospux,
                            .QtTravessas = qtdtravess,
                            .TipoPorta = tipoPta,
                            .CPorta = CPorta,
                            .VPorta = VPorta
                        }

                        'ADICIONA FERRAGENS DA PEÇA (SE HOUVEREM)
                        If Trim(StrFerragens) <> "" Then
                            ' Hardware text is a list of records separated by "|", each record
                            ' holding ";"-separated fields in the order listed below.
                            Dim DadosFerragens As String() = StrFerragens.Split(CChar("|"))
                            ' Split returns at least one element, so this check and the one on
                            ' DadosFerr pass whenever the text is non-blank.
                            If DadosFerragens.Count > 0 Then
                                For d = 0 To DadosFerragens.Count - 1
                                    ' Blank records, such as the empty one produced by a trailing
                                    ' "|", are skipped.
                                    If Trim(DadosFerragens(d)) <> Nothing Then
                                        Dim DadosFerr As String() = DadosFerragens(d).Split(";")
                                        If DadosFerr.Count > 0 Then
                                            ' 0    'KTLCODMP;
                                            ' 1    'KTLDESMP;
                                            ' 2    'KTLPRCUNIMP;
                                            ' 3    'KTLQTDMP;
                                            ' 4    'KTLUNIMP;
                                            ' 5    'KTLTIPOMP;
                                            ' 6    'KTLDIST1;
                                            ' 7    'KTLDIST2;
                                            ' 8    'KTLDIST3;
                                            ' 9    'KTLINVERT;
                                            ' 10    'KTLDIAMETRO;
                                            ' 11    'KTLPROF;

                                            Dim CodDeFerr As String
                                            ' Line feeds are removed from the code field and it is
                                            ' trimmed, so a record that starts on a new line still
                                            ' matches by code.
                                            CodDeFerr = Trim(DadosFerr(0).Replace(vbLf, ""))
                                            ' The code reaches SetMat before the lookup below, and
                                            ' does so even when no material with that code turns
                                            ' out to exist.
                                            SetMat(CodDeFerr, False)
                                            Dim MatFerragem As Materiais
                                            ' The match on Codigo is exact and case-sensitive; a
                                            ' code with no material in ListaMateriais is dropped
                                            ' without any message.
                                            MatFerragem = ListaMateriais.Find(Function(m) m.Codigo = CodDeFerr)
                                            If IsNothing(MatFerragem) Then
                                                ' objeto não encontrado
                                            Else

                                                ' Materials of Tipo 7 are not stored on the piece as
                                                ' hardware; they update this module's rail entry
                                                ' instead, chosen by the fixing text in field 5.
                                                If MatFerragem.Tipo = 7 Then
                                                    ' Only the exact texts "SOMENTE ACIMA" and "SOMENTE
                                                    ' ABAIXO" are handled; any other field-5 value on a
                                                    ' Tipo 7 material records nothing at all.
                                                    Select Case DadosFerr(5)
                                                        Case "SOMENTE ACIMA"
                                                            ' At most one "sup" rail is kept per module code:
                                                            ' lookup is on Modulo and Tipo, and a found entry is
                                                            ' reused rather than duplicated.
                                                            Dim tril As Trilhos = ListaTrilhos.Find(Function(T) T.Modulo = Modulo And T.Tipo = "sup")
                                                            If IsNothing(tril) Then
                                                                ' A new rail starts with Largura 0 and is appended
                                                                ' to the shared ListaTrilhos, not to the module
                                                                ' object.
                                                                tril = New Trilhos With {
                                                                    .Modulo = Modulo,
                                                                    .Codigo = MatFerragem.Codigo,
                                                                    .Descricao = MatFerragem.Descricao,
                                                                    .Tipo = "sup",
                                                                    .Largura = 0
                                                                }
                                                                ListaTrilhos.Add(tril)
                                                            Else
                                                                ' An existing rail takes the latest material's code
                                                                ' and description, so when several records qualify
                                                                ' the last one wins.
                                                                tril.Codigo = MatFerragem.Codigo
                                                                tril.Descricao = MatFerragem.Descricao

                                                                ' The first piece of this module still coded
                                                                ' "trilhosup" is renamed to the rail material's
                                                                ' code; other such pieces, if any, keep the old
                                                                ' code.
                                                                Dim peca As Pecas = grModulo.Pecas.Find(Function(ppp) ppp.Codigo = "trilhosup")
                                                                If Not IsNothing(peca) Then
                                                                    peca.Codigo = MatFerragem.Codigo
                                                                End If

                                                            End If
                                                        ' Same handling as the upper rail, keyed on Tipo
                                                        ' "inf" and renaming a piece coded "trilhoinf".
                                                        Case "SOMENTE ABAIXO"
                                                            Dim tril As Trilhos = ListaTrilhos.Find(Function(T) T.Modulo = Modulo And T.Tipo = "inf")
                                                            If IsNothing(tril) Then
                                                                tril = New Trilhos With {
                                                                    .Modulo = Modulo,
                                                                    .Codigo = MatFerragem.Codigo,
                                                                    .Descricao = MatFerragem.Descricao,
                                                                    .Tipo = "inf",
                                                                    .Largura = 0
                                                                }
                                                                ListaTrilhos.Add(tril)
                                                            Else
                                                                tril.Codigo = MatFerragem.Codigo
                                                                tril.Descricao = MatFerragem.Descricao

                                                                Dim peca As Pecas = grModulo.Pecas.Find(Function(ppp) ppp.Codigo = "trilhoinf")
                                                                If Not IsNothing(peca) Then
                                                                    peca.Codigo = MatFerragem.Codigo
                                                                End If

                                                            End If
                                                    End Select
                                                Else
                                                    ' Fields 1, 2, 3, 5, 6 and 7 are read without a
                                                    ' count check, so each record needs at least eight
                                                    ' fields; a shorter one throws, is reported by the
                                                    ' Catch and ends the call with False before this
                                                    ' piece is added. Fields 8 to 11 are optional and
                                                    ' default to 0, non-numeric numeric text becomes 0,
                                                    ' and field 4 is not read. The material's attributes
                                                    ' aa to zz are copied across unchanged.
                                                    Dim Ferr As New Ferragens With {
                                                        .Codigo = CodDeFerr,
                                                        .Descicao = DadosFerr(1),
                                                        .Valor = If(IsNumeric(DadosFerr(2)), DadosFerr(2), 0),
                                                        .Quant = If(IsNumeric(DadosFerr(3)), DadosFerr(3), 0),
                                                        .TipoFix = DadosFerr(5),
                                                        .Dist1 = If(IsNumeric(DadosFerr(6)), DadosFerr(6), 0),
                                                        .Dist2 = If(IsNumeric(DadosFerr(7)), DadosFerr(7), 0),
                                                        .Dist3 = If(DadosFerr.Count > 8, If(IsNumeric(DadosFerr(8)), DadosFerr(8), 0), 0),
                                                        .Invert = If(DadosFerr.Count > 9, If(IsNumeric(DadosFerr(9)), DadosFerr(9), 0), 0),
                                                        .Diam = If(DadosFerr.Count > 10, If(IsNumeric(DadosFerr(10)), DadosFerr(10), 0), 0),
                                                        .Prof = If(DadosFerr.Count > 11, If(IsNumeric(DadosFerr(11)), DadosFerr(11), 0), 0),
                                                        .Tipo = MatFerragem.Tipo,
                                                        .aa = MatFerragem.aa,
                                                        .bb = MatFerragem.bb,
                                                        .cc = MatFerragem.cc,
                                                        .dd = MatFerragem.dd,
                                                        .ee = MatFerragem.ee,
                                                        .ff = MatFerragem.ff,
                                                        .gg = MatFerragem.gg,
                                                        .hh = MatFerragem.hh,
                                                        .ii = MatFerragem.ii,
                                                        .jj = MatFerragem.jj,
                                                        .kk = MatFerragem.kk,
                                                        .ll = MatFerragem.ll,
                                                        .mm = MatFerragem.mm,
                                                        .nn = MatFerragem.nn,
                                                        .oo = MatFerragem.oo,
                                                        .pp = MatFerragem.pp,
                                                        .qq = MatFerragem.qq,
                                                        .rr = MatFerragem.rr,
                                                        .ss = MatFerragem.ss,
                                                        .tt = MatFerragem.tt,
                                                        .uu = MatFerragem.uu,
                                                        .vv = MatFerragem.vv,
                                                        .ww = MatFerragem.ww,
                                                        .xx = MatFerragem.xx,
                                                        .yy = MatFerragem.yy,
                                                        .zz = MatFerragem.zz
                                                    }
                                                    ' The hardware goes onto the new piece before the
                                                    ' piece itself is added to the module.
                                                    grPeca.ListaFerragens.Add(Ferr)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        ' The piece is added only after all of its hardware records have been
                        ' parsed, so a failing record leaves the module without it.
                        grModulo.Pecas.Add(grPeca)
                    End If
                Else

                    ' A new module is numbered by the count of modules already listed, starts with
                    ' Quantidade 1 and uses ValM2Modulo as both its unit and total value.
                    grModulo = New Modulos With {
                                 .Numero = ListaModulos.Count,
                                 .Codigo = Modulo,
                                 .Descricao = grDescri,
                                 .Tabela = Tabela,
                                 .Ecs = GrEcs,
                                 .Quantidade = 1,
                                .Valor = ValM2Modulo,
                                .ValorTotal = ValM2Modulo
                             }
                    ' The dimension detail lists ScX, then ScZ, then ScY, in that order.
                    grModulo.ListaDetalhes.Add(New Detalhes(0, "- Dimensões: ( " & ScX & " x " & ScZ & " x " & ScY & " )"))
                    ' ModuloAtual is set before the module is added to ListaModulos, so it stays
                    ' set even if a later step throws.
                    ModuloAtual = grModulo

                    ' Built with the same fields as on the existing-module branch; as the first
                    ' piece of the module its Numero is 0.
                    Dim grPeca = New Pecas With {
                        .Id = -1,
                        .Numero = grModulo.Pecas.Count,
                        .Handle = idHand,
                        .Codigo = CodPeca,
                        .BlockName = blknome,
                        .Descricao = DescriPeca,
                        .Modulo = Modulo,
                        .Base = pWidth,
                        .Altura = pHeight,
                        .Esp = Esp,
                        .Layer = idlayer,
                        .Ch = Ch,
                        .Ch2 = Ch2,
                        .Rex = Fex,
                        .Rin = Fin,
                        .F1 = (F1),
                        .F2 = (F2),
                        .F3 = (F3),
                        .F4 = (F4),
                        .Outros = outros,
                        .Rota = (rota),
                        .FlagMat = flagMat,
                        .RevBordas = (RevBordas),
                        .Tipo = (tipopeca),
                        .X0 = CSng(NewPt.X),
                        .Y0 = If(NewPt.Y > 0, -NewPt.Y, Math.Abs(NewPt.Y)),
                        .Z0 = CSng(NewPt.Z),
                        .Borda2 = Borda2,
                        .Travessa = travessa,
                        .Puxador = pux,
                        .PosPuxador = pospux,
                        .QtTravessas = qtdtravess,
                        .TipoPorta = tipoPta,
                        .CPorta = CPorta,
                       .VPorta = VPorta
                    }

                    'ADICIONA FERRAGENS DA PEÇA (SE HOUVEREM)
                    If Trim(StrFerragens) <> Nothing Then
                        ' Parsing matches the existing-module branch, except that no "trilhosup"
                        ' or "trilhoinf" piece is renamed, since the new module has no pieces yet.
                        Dim DadosFerragens As String() = StrFerragens.Split(CChar("|"))
                        If DadosFerragens.Count > 0 Then
                            For d = 0 To DadosFerragens.Count - 1

                                If Trim(DadosFerragens(d)) <> Nothing Then
                                    Dim DadosFerr As String() = DadosFerragens(d).Split(";")
                                    If DadosFerr.Count > 0 Then
                                        ' 0    'KTLCODMP;
                                        ' 1    'KTLDESMP;
                                        ' 2    'KTLPRCUNIMP;
                                        ' 3    'KTLQTDMP;
                                        ' 4    'KTLUNIMP;
                                        ' 5    'KTLTIPOMP;
                                        ' 6    'KTLDIST1;
                                        ' 7    'KTLDIST2;
                                        ' 8    'KTLDIST3;
                                        ' 9    'KTLINVERT;
                                        ' 10    'KTLDIAMETRO;
                                        ' 11    'KTLPROF;

                                        Dim CodDeFerr As String
                                        CodDeFerr = Trim(DadosFerr(0).Replace(vbLf, ""))
                                        SetMat(CodDeFerr, False)
                                        Dim MatFerragem As Materiais
                                        MatFerragem = ListaMateriais.Find(Function(m) m.Codigo = CodDeFerr)
                                        If IsNothing(MatFerragem) Then
                                            ' objeto não encontrado
                                        Else

                                            ' Tipo 7 materials again update the module's rail
                                            ' entry in ListaTrilhos and are not stored on the
                                            ' piece.
                                            If MatFerragem.Tipo = 7 Then
                                                Select Case DadosFerr(5)
                                                    Case "SOMENTE ACIMA"
                                                        ' Rails are looked up by module code in the shared
                                                        ' ListaTrilhos, so an entry already there for this
                                                        ' same code is reused even though the module itself
                                                        ' is new.
                                                        Dim tril As Trilhos = ListaTrilhos.Find(Function(T) T.Modulo = Modulo And T.Tipo = "sup")
                                                        If IsNothing(tril) Then
                                                            tril = New Trilhos With {
                                                                .Modulo = Modulo,
                                                                .Codigo = MatFerragem.Codigo,
                                                                .Descricao = MatFerragem.Descricao,
                                                                .Tipo = "sup",
                                                                .Largura = 0
                                                            }
                                                            ' A new upper rail starts with Largura 0.
                                                            ListaTrilhos.Add(tril)
                                                        Else
                                                            tril.Codigo = MatFerragem.Codigo
                                                            tril.Descricao = MatFerragem.Descricao

                                                        End If
                                                    Case "SOMENTE ABAIXO"
                                                        ' Same lookup for the lower rail, keyed on Tipo
                                                        ' "inf".
                                                        Dim tril = ListaTrilhos.Find(Function(T) T.Modulo = Modulo And T.Tipo = "inf")
                                                        If IsNothing(tril) Then
                                                            tril = New Trilhos With {
                                                                .Modulo = Modulo,
                                                                .Codigo = MatFerragem.Codigo,
                                                                .Descricao = MatFerragem.Descricao,
                                                                .Tipo = "inf",
                                                                .Largura = 0
                                                            }
                                                            ListaTrilhos.Add(tril)
                                                        Else
                                                            ' An existing lower rail takes the latest material's
                                                            ' code and description.
                                                            tril.Codigo = MatFerragem.Codigo
                                                            tril.Descricao = MatFerragem.Descricao

                                                        End If
                                                End Select
                                            Else
                                                ' Same field rules as above: at least eight fields
                                                ' per record, optional fields 8 to 11, and 0 for
                                                ' non-numeric text.
                                                Dim Ferr As New Ferragens With {
                                                    .Codigo = CodDeFerr,
                                                    .Descicao = DadosFerr(1),
                                                    .Valor = If(IsNumeric(DadosFerr(2)), DadosFerr(2), 0),
                                                    .Quant = If(IsNumeric(DadosFerr(3)), DadosFerr(3), 0),
                                                    .TipoFix = DadosFerr(5),
                                                    .Dist1 = If(IsNumeric(DadosFerr(6)), DadosFerr(6), 0),
                                                    .Dist2 = If(IsNumeric(DadosFerr(7)), DadosFerr(7), 0),
                                                    .Dist3 = If(DadosFerr.Count > 8, If(IsNumeric(DadosFerr(8)), DadosFerr(8), 0), 0),
                                                    .Invert = If(DadosFerr.Count > 9, If(IsNumeric(DadosFerr(9)), DadosFerr(9), 0), 0),
                                                    .Diam = If(DadosFerr.Count > 10, If(IsNumeric(DadosFerr(10)), DadosFerr(10), 0), 0),
                                                    .Prof = If(DadosFerr.Count > 11, If(IsNumeric(DadosFerr(11)), DadosFerr(11), 0), 0),
                                                    .Tipo = MatFerragem.Tipo,
                                                    .aa = MatFerragem.aa,
                                                    .bb = MatFerragem.bb,
                                                    .cc = MatFerragem.cc,
                                                    .dd = MatFerragem.dd,
                                                    .ee = MatFerragem.ee,
                                                    .ff = MatFerragem.ff,
                                                    .gg = MatFerragem.gg,
                                                    .hh = MatFerragem.hh,
                                                    .ii = MatFerragem.ii,
                                                    .jj = MatFerragem.jj,
                                                    .kk = MatFerragem.kk,
                                                    .ll = MatFerragem.ll,
                                                    .mm = MatFerragem.mm,
                                                    .nn = MatFerragem.nn,
                                                    .oo = MatFerragem.oo,
                                                    .pp = MatFerragem.pp,
                                                    .qq = MatFerragem.qq,
                                                    .rr = MatFerragem.rr,
                                                    .ss = MatFerragem.ss,
                                                    .tt = MatFerragem.tt,
                                                    .uu = MatFerragem.uu,
                                                    .vv = MatFerragem.vv,
                                                    .ww = MatFerragem.ww,
                                                    .xx = MatFerragem.xx,
                                                    .yy = MatFerragem.yy,
                                                    .zz = MatFerragem.zz
                                                }
                                                grPeca.ListaFerragens.Add(Ferr)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' The module enters ListaModulos only with its first piece attached; an
                    ' exception before this line leaves no new module in the list.
                    grModulo.Pecas.Add(grPeca)
                    ListaModulos.Add(grModulo)
                End If
            ElseIf flagPorta = False Then
                ' Plain path: materials are registered and every filled edge is deducted, with no
                ' rail-handle rules and no tipoPta or VPorta check; travessa and pux are not
                ' passed to SetMat here.
                SetMat(Ch, False)
                SetMat(Fex, False)
                SetMat(Fin, False)
                If F1 <> Nothing Then SetMat(F1, False)
                If F2 <> Nothing Then SetMat(F2, False)
                If F3 <> Nothing Then SetMat(F3, False)
                If F4 <> Nothing Then SetMat(F4, False)

                ' Same thickness rule as the door path: espessura times 0.1, and 0 for an empty
                ' edge.
                Dim Esp1, Esp2, Esp3, Esp4 As Single

                Esp1 = (If(F1 = Nothing, 0, GetMat(F1, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                Esp2 = (If(F2 = Nothing, 0, GetMat(F2, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                Esp3 = (If(F3 = Nothing, 0, GetMat(F3, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)
                Esp4 = (If(F4 = Nothing, 0, GetMat(F4, "espessura"))) * If(tipoexp = "cm", 0.1, 0.1)

                ' Example: pWidth 60 with F3 and F4 of espessura 10 becomes 58; the new values are
                ' written back to the shared fields and stored on the piece.
                If F1 <> Nothing Then pHeight = pHeight - Esp1
                If F2 <> Nothing Then pHeight = pHeight - Esp2
                If F3 <> Nothing Then pWidth = pWidth - Esp3
                If F4 <> Nothing Then pWidth = pWidth - Esp4

                ' Same case-insensitive, trimmed module match as on the door path.
                grModulo = ListaModulos.Find(Function(c) LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo))))

                ' Unlike the door path, ModuloAtual is not changed on either branch of this path.
                If Not IsNothing(grModulo) Then ' o módulo já está na lista


                    ' ----- VERIFICAÇÃO SE A PEÇA JÁ EXISTE NA LISTA ------
                    Dim grPeca As Pecas
                    ' A repeated handle is ignored here too, after the SetMat calls and deductions
                    ' have already run.
                    grPeca = grModulo.Pecas.Find(Function(ppp) ppp.Handle = idHand)

                    If IsNothing(grPeca) Then

                        ' CPorta and VPorta are not set on pieces built by this path.
                        grPeca = New Pecas With {
                        .Id = -1,
                        .Numero = grModulo.Pecas.Count,
                        .Handle = idHand,
                        .Codigo = CodPeca,
                        .BlockName = blknome,
                        .Descricao = DescriPeca,
                        .Modulo = Modulo,
                        .Base = pWidth,
                        .Altura = pHeight,
                        .Esp = Esp,
                        .Layer = idlayer,
                        .Ch = Ch,
                        .Ch2 = Ch2,
                        .Rex = Fex,
                        .Rin = Fin,
                        .F1 = (F1),
                        .F2 = (F2),
                        .F3 = (F3),
                        .F4 = (F4),
                        .Outros = outros,
                        .Rota = (rota),
                        .FlagMat = flagMat,
                        .RevBordas = (RevBordas),
                        .Tipo = (tipopeca),
                        .X0 = CSng(NewPt.X),
                        .Y0 = If(NewPt.Y > 0, -NewPt.Y, Math.Abs(NewPt.Y)),
                        .Z0 = CSng(NewPt.Z),
                        .Borda2 = Borda2,
                        .Travessa = travessa,
                        .Puxador = pux,
                        .PosPuxador = pospux,
                        .QtTravessas = qtdtravess,
                        .TipoPorta = tipoPta
                    }

                        'ADICIONA FERRAGENS DA PEÇA (SE HOUVEREM)
                        If Trim(StrFerragens) <> "" Then

                            ' Hardware records follow the same layout and field-count rule as on
                            ' the door path.
                            Dim DadosFerragens As String() = StrFerragens.Split(CChar("|"))

                            If DadosFerragens.Count > 0 Then

                                For d = 0 To DadosFerragens.Count - 1

                                    If Trim(DadosFerragens(d)) <> Nothing Then

                                        Dim DadosFerr As String() = DadosFerragens(d).Split(";")

                                        If DadosFerr.Count > 0 Then
                                            ' 0    'KTLCODMP;
                                            ' 1    'KTLDESMP;
                                            ' 2    'KTLPRCUNIMP;
                                            ' 3    'KTLQTDMP;
                                            ' 4    'KTLUNIMP;
                                            ' 5    'KTLTIPOMP;
                                            ' 6    'KTLDIST1;
                                            ' 7    'KTLDIST2;
                                            ' 8    'KTLDIST3;
                                            ' 9    'KTLINVERT;
                                            ' 10    'KTLDIAMETRO;
                                            ' 11    'KTLPROF;

                                            Dim CodDeFerr As String
                                            CodDeFerr = Trim(DadosFerr(0).Replace(vbLf, ""))
                                            ' The code is registered through SetMat before the
                                            ' lookup and whether or not a material is then found.
                                            SetMat(CodDeFerr, False)
                                            Dim MatFerragem As Materiais = ListaMateriais.Find(Function(m) m.Codigo = CodDeFerr)

                                            ' A code with no material in ListaMateriais is dropped
                                            ' without any message.
                                            If IsNothing(MatFerragem) Then
                                                ' objeto não encontrado
                                            Else
                                                ' There is no Tipo 7 rail handling here, so every
                                                ' material that is found, whatever its type, becomes
                                                ' a Ferragens entry on the piece.
                                                Dim Ferr As New Ferragens With {
                                                .Codigo = CodDeFerr,
                                                .Descicao = DadosFerr(1),
                                                .Valor = If(IsNumeric(DadosFerr(2)), DadosFerr(2), 0),
                                                .Quant = If(IsNumeric(DadosFerr(3)), DadosFerr(3), 0),
                                                .TipoFix = DadosFerr(5),
                                                .Dist1 = If(IsNumeric(DadosFerr(6)), DadosFerr(6), 0),
                                                .Dist2 = If(IsNumeric(DadosFerr(7)), DadosFerr(7), 0),
                                                .Dist3 = If(DadosFerr.Count > 8, If(IsNumeric(DadosFerr(8)), DadosFerr(8), 0), 0),
                                                .Invert = If(DadosFerr.Count > 9, If(IsNumeric(DadosFerr(9)), DadosFerr(9), 0), 0),
                                                .Diam = If(DadosFerr.Count > 10, If(IsNumeric(DadosFerr(10)), DadosFerr(10), 0), 0),
                                                .Prof = If(DadosFerr.Count > 11, If(IsNumeric(DadosFerr(11)), DadosFerr(11), 0), 0),
                                                .Tipo = MatFerragem.Tipo,
                                                .aa = MatFerragem.aa,
                                                .bb = MatFerragem.bb,
                                                .cc = MatFerragem.cc,
                                                .dd = MatFerragem.dd,
                                                .ee = MatFerragem.ee,
                                                .ff = MatFerragem.ff,
                                                .gg = MatFerragem.gg,
                                                .hh = MatFerragem.hh,
                                                .ii = MatFerragem.ii,
                                                .jj = MatFerragem.jj,
                                                .kk = MatFerragem.kk,
                                                .ll = MatFerragem.ll,
                                                .mm = MatFerragem.mm,
                                                .nn = MatFerragem.nn,
                                                .oo = MatFerragem.oo,
                                                .pp = MatFerragem.pp,
                                                .qq = MatFerragem.qq,
                                                .rr = MatFerragem.rr,
                                                .ss = MatFerragem.ss,
                                                .tt = MatFerragem.tt,
                                                .uu = MatFerragem.uu,
                                                .vv = MatFerragem.vv,
                                                .ww = MatFerragem.ww,
                                                .xx = MatFerragem.xx,
                                                .yy = MatFerragem.yy,
                                                .zz = MatFerragem.zz
                                            }
                                                ' Hardware is attached before the piece is added to
                                                ' the module.
                                                grPeca.ListaFerragens.Add(Ferr)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        ' The piece joins the module only after all of its hardware records have
                        ' parsed without error.
                        grModulo.Pecas.Add(grPeca)

                    End If
                Else

                    ' A new module is set up the same way as on the door path: numbered by current
                    ' count, Quantidade 1, ValM2Modulo as unit and total value.
                    grModulo = New Modulos With {
                    .Numero = ListaModulos.Count,
                    .Codigo = Modulo,
                    .Descricao = grDescri,
                    .Tabela = Tabela,
                    .Ecs = GrEcs,
                    .Quantidade = 1,
                    .Valor = ValM2Modulo,
                    .ValorTotal = ValM2Modulo
                }

                    ' The dimension detail uses the order ScX, ScZ, ScY, the same as on the door
                    ' path.
                    grModulo.ListaDetalhes.Add(New Detalhes(0, "- Dimensões: ( " & ScX & " x " & ScZ & " x " & ScY & " )"))

                    ' ------- PEÇAS --------
                    Dim grPeca = New Pecas With {
                    .Id = -1,
                    .Numero = grModulo.Pecas.Count,
                    .Handle = idHand,
                    .Codigo = CodPeca,
                    .BlockName = blknome,
                    .Descricao = DescriPeca,
                    .Modulo = Modulo,
                    .Base = pWidth,
                    .Altura = pHeight,
                    .Esp = Esp,
                    .Layer = idlayer,
                    .Ch = Ch,
                    .Ch2 = Ch2,
                    .Rex = Fex,
                    .Rin = Fin,
                    .F1 = (F1),
                    .F2 = (F2),
                    .F3 = (F3),
                    .F4 = (F4),
                    .Outros = outros,
                    .Rota = (rota),
                    .FlagMat = flagMat,
                    .RevBordas = (RevBordas),
                    .Tipo = (tipopeca),
                    .X0 = CSng(NewPt.X),
                    .Y0 = If(NewPt.Y > 0, -NewPt.Y, Math.Abs(NewPt.Y)),
                    .Z0 = CSng(NewPt.Z),
                    .Borda2 = Borda2,
                    .Travessa = travessa,
                    .Puxador = pux,
                    .PosPuxador = pospux,
                    .QtTravessas = qtdtravess,
                    .TipoPorta = tipoPta
                }

                    'ADICIONA FERRAGENS DA PEÇA (SE HOUVEREM)
                    If Trim(StrFerragens) <> Nothing Then

                        ' Parsing matches the existing-module branch of this path, with no rail
                        ' handling.
                        Dim DadosFerragens As String() = StrFerragens.Split(CChar("|"))

                        If DadosFerragens.Count > 0 Then

                            For d = 0 To DadosFerragens.Count - 1

                                If Trim(DadosFerragens(d)) <> Nothing Then

                                    Dim DadosFerr As String() = DadosFerragens(d).Split(";")

                                    If DadosFerr.Count > 0 Then
                                        ' 0    'KTLCODMP;
                                        ' 1    'KTLDESMP;
                                        ' 2    'KTLPRCUNIMP;
                                        ' 3    'KTLQTDMP;
                                        ' 4    'KTLUNIMP;
                                        ' 5    'KTLTIPOMP;
                                        ' 6    'KTLDIST1;
                                        ' 7    'KTLDIST2;
                                        ' 8    'KTLDIST3;
                                        ' 9    'KTLINVERT;
                                        ' 10    'KTLDIAMETRO;
                                        ' 11    'KTLPROF;

                                        Dim CodDeFerr As String
                                        ' Line feeds are removed and the code trimmed before it is
                                        ' registered and looked up.
                                        CodDeFerr = Trim(DadosFerr(0).Replace(vbLf, ""))

                                        SetMat(CodDeFerr, False)

                                        ' Exact, case-sensitive match on the material code.
                                        Dim MatFerragem As Materiais = ListaMateriais.Find(Function(m) m.Codigo = CodDeFerr)

                                        If IsNothing(MatFerragem) Then
                                            ' objeto não encontrado
                                        Else
                                            ' Each record needs at least eight fields; fields 8 to
                                            ' 11 default to 0 when missing, and non-numeric values
                                            ' become 0.
                                            Dim Ferr As New Ferragens With {
                                            .Codigo = CodDeFerr,
                                            .Descicao = DadosFerr(1),
                                            .Valor = If(IsNumeric(DadosFerr(2)), DadosFerr(2), 0),
                                            .Quant = If(IsNumeric(DadosFerr(3)), DadosFerr(3), 0),
                                            .TipoFix = DadosFerr(5),
                                            .Dist1 = If(IsNumeric(DadosFerr(6)), DadosFerr(6), 0),
                                            .Dist2 = If(IsNumeric(DadosFerr(7)), DadosFerr(7), 0),
                                            .Dist3 = If(DadosFerr.Count > 8, If(IsNumeric(DadosFerr(8)), DadosFerr(8), 0), 0),
                                            .Invert = If(DadosFerr.Count > 9, If(IsNumeric(DadosFerr(9)), DadosFerr(9), 0), 0),
                                            .Diam = If(DadosFerr.Count > 10, If(IsNumeric(DadosFerr(10)), DadosFerr(10), 0), 0),
                                            .Prof = If(DadosFerr.Count > 11, If(IsNumeric(DadosFerr(11)), DadosFerr(11), 0), 0),
                                            .Tipo = MatFerragem.Tipo,
                                            .aa = MatFerragem.aa,
                                            .bb = MatFerragem.bb,
                                            .cc = MatFerragem.cc,
                                            .dd = MatFerragem.dd,
                                            .ee = MatFerragem.ee,
                                            .ff = MatFerragem.ff,
                                            .gg = MatFerragem.gg,
                                            .hh = MatFerragem.hh,
                                            .ii = MatFerragem.ii,
                                            .jj = MatFerragem.jj,
                                            .kk = MatFerragem.kk,
                                            .ll = MatFerragem.ll,
                                            .mm = MatFerragem.mm,
                                            .nn = MatFerragem.nn,
                                            .oo = MatFerragem.oo,
                                            .pp = MatFerragem.pp,
                                            .qq = MatFerragem.qq,
                                            .rr = MatFerragem.rr,
                                            .ss = MatFerragem.ss,
                                            .tt = MatFerragem.tt,
                                            .uu = MatFerragem.uu,
                                            .vv = MatFerragem.vv,
                                            .ww = MatFerragem.ww,
                                            .xx = MatFerragem.xx,
                                            .yy = MatFerragem.yy,
                                            .zz = MatFerragem.zz
                                        }
                                            grPeca.ListaFerragens.Add(Ferr)

                                        End If

                                    End If

                                End If

                            Next

                        End If

                    End If

                    ' The piece is attached first, so the module enters ListaModulos already
                    ' holding it.
                    grModulo.Pecas.Add(grPeca)
                    ' An exception before this point leaves the new module out of ListaModulos.
                    ListaModulos.Add(grModulo)

                End If
            End If
        Catch ex As Exception
            ' Any exception, including a hardware record with too few fields, is shown with its
            ' message and stack trace. Entries added to shared lists before the failure, such as
            ' rails in ListaTrilhos, remain there.
            MsgBox("Erro ao adicionar parte." + vbCr + ex.Message + vbCr + ex.StackTrace, vbExclamation)
            Return False
        End Try

        ' Reached after success, and also when the module already held a piece with this handle
        ' and nothing new was added.
        Return True


    End Function

End Module
End Namespace
