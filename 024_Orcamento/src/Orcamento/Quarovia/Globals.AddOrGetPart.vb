' Files the current drawing entity, described entirely by module-level globals, into the in-memory
' budget lists. AddOrGetPartModulo finds the module whose code matches Modulo or creates one, and
' makes it ModuloAtual. It then appends a Pecas built from the globals unless the module already
' has a part with the same handle. Hardware text in StrFerragens becomes Ferragens entries filled
' from ListaMateriais. AddOrGetPartLayer keeps one entry per layer: fronts go in ListaFrentes when
' flagPorta is set, otherwise structure layers go in ListaEstrutura with edge-banding codes picked
' from F1–F4. Both expect the globals to be filled for the current entity first.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports System.IO.Ports

Namespace Orcamento.Quarovia
Partial Module Globals
#Region "Variáveis Gerais"

#End Region
    ''' <summary>
    ''' Module lookup trims and lowercases both sides, so " MOD1 " and "mod1" name the same module.
    ''' Whichever branch runs, ModuloAtual ends up pointing at the module that holds the part.
    ''' </summary>
    Public Sub AddOrGetPartModulo()
        Dim modfind As Modulos = ListaModulos.Find(Function(c) LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo))))
        If Not IsNothing(modfind) Then
            ' The description is refreshed from grDescri on every call, even when the part itself
            ' is already recorded.
            modfind.Descricao = grDescri
            If flagMsg = True Then MsgBox("Módulo: " & modfind.Codigo & " já presente na lista!")
            ModuloAtual = modfind
            ' Duplicates are detected by entity handle only. If idHand is already in this module,
            ' no part is added and the other globals are ignored.
            Dim pecfind As Pecas = modfind.Pecas.Find(Function(ppp) ppp.Handle = idHand)
            If IsNothing(pecfind) Then
                Dim pc As New Pecas
                With pc
                    ' Numero is the count before the add, so numbering is zero-based: the third
                    ' part added gets 2.
                    .Numero = modfind.Pecas.Count
                    .Handle = idHand
                    .Codigo = CodPeca
                    .BlockName = blknome
                    .Descricao = DescriPeca
                    .Base = pWidth
                    .Altura = pHeight
                    .Esp = Esp
                    .Layer = idlayer
                    .Ch = Ch
                    .Rex = Fex
                    .Rin = Fin
                    .F1 = F1
                    .F2 = F2
                    .F3 = F3
                    .F4 = F4
                    .Outros = outros
                    .Rota = rota
                    .FlagMat = flagMat
                    .RevBordas = RevBordas
                    .Tipo = tipopeca
                    ' The part's origin is copied from NewPt, so NewPt must already hold this
                    ' entity's insertion point.
                    .X0 = NewPt.X
                    .Y0 = NewPt.Y
                    .Z0 = NewPt.Z
                    .Borda2 = Borda2
                    .Travessa = travessa
                    .Puxador = pux
                    .PosPuxador = pospux
                    .QtTravessas = qtdtravess
                    .TipoPorta = tipopta
                    ' In VB a string compared with Nothing is compared with the empty string, so a
                    ' blank or whitespace-only StrFerragens skips all hardware parsing.
                    If Trim(StrFerragens) <> Nothing Then
                        ' Entries are separated by "|" and fields by ";". Field 0 is the material
                        ' code, 1 the description, 2 the value, 3 the quantity and 5 the fixing
                        ' type. Fields 6 and 7 are distances, and 8 to 11 are optional. Field 4 is
                        ' not read.
                        Dim str = StrFerragens.Split("|")
                        If str.Count > 0 Then
                            For i As Integer = 0 To str.Count - 1
                                ' Empty segments, such as the one after a trailing "|", are
                                ' skipped.
                                If Trim(str(i)) <> Nothing Then
                                    Dim str1 = str(i).Split(";")
                                    If str1.Count > 0 Then
                                        ' Line feeds are stripped before trimming, so codes split
                                        ' across lines in the source text still match material
                                        ' codes.
                                        Dim codMaterial As String = Trim(str1(0).Replace(vbLf, ""))
                                        ' SetMat is called for the code before the lookup in
                                        ' ListaMateriais.
                                        SetMat(codMaterial, False)
                                        ' This lookup is exact and case-sensitive, unlike the
                                        ' module lookup. An entry whose code is not found is
                                        ' dropped without any message.
                                        Dim mat = ListaMateriais.Find(Function(m) m.Codigo = codMaterial)
                                        If Not IsNothing(mat) Then
                                            Dim f As New Ferragens
                                            f.Codigo = codMaterial
                                            f.Tipo = mat.Tipo
                                            f.Descicao = str1(1)
                                            ' Fields 1 to 3 and 5 to 7 are read by direct index,
                                            ' so every hardware entry needs at least eight
                                            ' ";"-separated fields.
                                            f.Valor = str1(2)
                                            f.Quant = str1(3)
                                            f.TipoFix = str1(5)
                                            With f
                                                ' Non-numeric text becomes 0, so "32" gives 32 while
                                                ' "" or "abc" gives 0.
                                                .Dist1 = If(IsNumeric(str1(6)), str1(6), 0)
                                                .Dist2 = If(IsNumeric(str1(7)), str1(7), 0)
                                                ' Trailing fields are optional. An entry with nine
                                                ' fields gets Dist3 from field 8, while Invert, Diam
                                                ' and Prof fall back to 0.
                                                .Dist3 = If(str1.Count > 8,
                                                            If(IsNumeric(str1(8)), str1(8), 0), 0)
                                                .Invert = If(str1.Count > 9,
                                                            If(IsNumeric(str1(9)), str1(9), 0), 0)
                                                .Diam = If(str1.Count > 10,
                                                           If(IsNumeric(str1(10)), str1(10), 0), 0)
                                                .Prof = If(str1.Count > 11,
                                                           If(IsNumeric(str1(11)), str1(11), 0), 0)
                                                ' The material's aa through zz values are copied
                                                ' onto the hardware entry. Later changes to the
                                                ' material record therefore do not reach parts
                                                ' already filed.
                                                .aa = mat.aa
                                                .bb = mat.bb
                                                .cc = mat.cc
                                                .dd = mat.dd
                                                .ee = mat.ee
                                                .ff = mat.ff
                                                .gg = mat.gg
                                                .hh = mat.hh
                                                .ii = mat.ii
                                                .jj = mat.jj
                                                .kk = mat.kk
                                                .ll = mat.ll
                                                .mm = mat.mm
                                                .nn = mat.nn
                                                .oo = mat.oo
                                                .pp = mat.pp
                                                .qq = mat.qq
                                                .rr = mat.rr
                                                .ss = mat.ss
                                                .tt = mat.tt
                                                .uu = mat.uu
                                                .vv = mat.vv
                                                .ww = mat.ww
                                                .xx = mat.xx
                                                .yy = mat.yy
                                                .zz = mat.zz
                                            End With
                                            ' This .ListaFerragens binds to the outer With, which
                                            ' is the part pc, not the hardware f.
                                            .ListaFerragens.Add(f)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End With
                ' The part is attached only in the not-found case, after all its hardware has been
                ' collected.
                modfind.Pecas.Add(pc)
            End If
        Else
            ' Unknown module: a new one is built from the globals and receives this entity as its
            ' first part.
            If flagMsg = True Then MsgBox("Módulo: " & Modulo & " não existente na lista!")
            Dim mf As New Modulos
            With mf
                ' Like parts, modules are numbered by the list count before the add, so the first
                ' module is 0.
                .Numero = ListaModulos.Count
                .Codigo = Modulo
                .Descricao = grDescri
                ' Tabela, Ecs and Tipo are set only at creation. Later calls for the same module
                ' refresh Descricao alone.
                .Tabela = Tabela
                .Ecs = GrEcs
                .Tipo = tipomovel
            End With
            ModuloAtual = mf
            Dim pc As New Pecas
            With pc
                ' The part fields and hardware parsing repeat the existing-module branch line for
                ' line, so any change there must be made here too.
                .Numero = mf.Pecas.Count
                .Handle = idHand
                .Codigo = CodPeca
                .BlockName = blknome
                .Descricao = DescriPeca
                .Base = pWidth
                .Altura = pHeight
                .Esp = Esp
                .Layer = idlayer
                .Ch = Ch
                .Rex = Fex
                .Rin = Fin
                .F1 = F1
                .F2 = F2
                .F3 = F3
                .F4 = F4
                .Outros = outros
                .Rota = rota
                .FlagMat = flagMat
                .RevBordas = RevBordas
                .Tipo = tipopeca
                .X0 = NewPt.X
                .Y0 = NewPt.Y
                .Z0 = NewPt.Z
                .Borda2 = Borda2
                .Travessa = travessa
                .Puxador = pux
                .PosPuxador = pospux
                .QtTravessas = qtdtravess
                .TipoPorta = tipopta
                ' The StrFerragens format and fallbacks are the same as in the branch above.
                If Trim(StrFerragens) <> Nothing Then
                    Dim str = StrFerragens.Split("|")
                    If str.Count > 0 Then
                        For i As Integer = 0 To str.Count - 1
                            If Trim(str(i)) <> Nothing Then
                                Dim str1 = str(i).Split(";")
                                If str1.Count > 0 Then
                                    Dim codMaterial As String = Trim(str1(0).Replace(vbLf, ""))
                                    SetMat(codMaterial, False)
                                    Dim mat = ListaMateriais.Find(Function(m) m.Codigo = codMaterial)
                                    If Not IsNothing(mat) Then
                                        Dim f As New Ferragens
                                        f.Codigo = codMaterial
                                        f.Tipo = mat.Tipo
                                        f.Descicao = str1(1)
                                        f.Valor = str1(2)
                                        f.Quant = str1(3)
                                        f.TipoFix = str1(5)
                                        With f
                                            .Dist1 = If(IsNumeric(str1(6)), str1(6), 0)
                                            .Dist2 = If(IsNumeric(str1(7)), str1(7), 0)
                                            .Dist3 = If(str1.Count > 8,
                                                        If(IsNumeric(str1(8)), str1(8), 0), 0)
                                            .Invert = If(str1.Count > 9,
                                                        If(IsNumeric(str1(9)), str1(9), 0), 0)
                                            .Diam = If(str1.Count > 10,
                                                       If(IsNumeric(str1(10)), str1(10), 0), 0)
                                            .Prof = If(str1.Count > 11,
                                                       If(IsNumeric(str1(11)), str1(11), 0), 0)
                                            .aa = mat.aa
                                            .bb = mat.bb
                                            .cc = mat.cc
                                            .dd = mat.dd
                                            .ee = mat.ee
                                            .ff = mat.ff
                                            .gg = mat.gg
                                            .hh = mat.hh
                                            .ii = mat.ii
                                            .jj = mat.jj
                                            .kk = mat.kk
                                            .ll = mat.ll
                                            .mm = mat.mm
                                            .nn = mat.nn
                                            .oo = mat.oo
                                            .pp = mat.pp
                                            .qq = mat.qq
                                            .rr = mat.rr
                                            .ss = mat.ss
                                            .tt = mat.tt
                                            .uu = mat.uu
                                            .vv = mat.vv
                                            .ww = mat.ww
                                            .xx = mat.xx
                                            .yy = mat.yy
                                            .zz = mat.zz
                                        End With
                                        .ListaFerragens.Add(f)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End With
            ' The part is attached before the module enters ListaModulos, and ModuloAtual already
            ' refers to mf.
            mf.Pecas.Add(pc)
            ListaModulos.Add(mf)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one record per layer of ENTIDADE. The first entity seen on a layer sets its front or
    ''' structure attributes. Later entities on that layer add nothing to fronts and only update
    ''' banding codes for structures.
    ''' </summary>
    Public Sub AddOrGetPartLayer()
        If flagPorta = True Then
            Dim lay As Frentes = ListaFrentes.Find(Function(es) es.Layer = ENTIDADE.Layer)
            If IsNothing(lay) Then
                ' Borda takes the first non-empty of F1, F2, F3, F4 in that order. With F1 empty
                ' and F2 = "B", Borda is "B". If all four are empty it keeps F1's empty value.
                Borda = F1
                If F1 <> Nothing Then
                    Borda = F1
                ElseIf F2 <> Nothing Then
                    Borda = F2
                ElseIf F3 <> Nothing Then
                    Borda = F3
                ElseIf F4 <> Nothing Then
                    Borda = F4
                End If
                ' SetMat is called for every material code of the front before the record is
                ' stored.
                SetMat(Ch, False)
                SetMat(Fex, False)
                SetMat(Fin, False)
                SetMat(Borda, False)
                SetMat(travessa, False)
                SetMat(pux, False)

                Dim pc As New Frentes
                With pc

                    .Esp = Esp
                    .Layer = ENTIDADE.Layer
                    .Ch = Ch
                    .Rex = Fex
                    .Rin = Fin
                    .Borda = Borda
                    .Travessa = travessa
                    .RevBordas = RevBordas
                    .Puxador = pux
                    .Porta = CPorta
                    .PosPuxador = pospux
                    .QtTravessas = qtdtravess
                    ' The front's type comes from the door code CPorta, not from tipopeca.
                    .Tipo = FindTipoPorta(CPorta)
                End With
                ListaFrentes.Add(pc)
                ' Pointing lay at the new record lets the type check below run the same way for
                ' new and existing layers.
                lay = pc
            End If
            If lay.Tipo = 0 Then 'Codigo-10

                ' An empty pux gives -1, which never matches the material type 8 tested next.
                Dim result = If(pux = Nothing, -1, GetMat(pux, "tipo"))
                If CInt(result) = 8 Then
                    Dim espPuxador As Single = CSng(GetMat(pux, "espessura") - GetMat(pux, "aa")) * 0.1
                End If

                ' Diagnostic message, shown only when flagMsg is set.
                If flagMsg = True Then MsgBox("Depois de Add frente (Frente) = " & CodPeca & vbCrLf &
                                              "Ch = " & Ch & ", Fex = " & Fex & ", Fin = " & Fin & ", F1 =" & F1 & ", F2 = " & F2 & ", F3 = " & F3 & ", F4 = " & F4)

            End If
            If flagMsg = True Then MsgBox("Depois de Add Modulos (Frente) = " & CodPeca & vbCrLf &
                                         "Ch = " & Ch & ", Fex = " & Fex & ", Fin = " & Fin & ", F1 =" & F1 & ", F2 = " & F2 & ", F3 = " & F3 & ", F4 = " & F4)
        Else
            ' Structure branch: banding codes depend on which side the thickness Esp equals (La,
            ' Pr or Al). If Esp matches none of them, both codes stay Nothing.
            Dim layEstr As Estruturas = ListaEstrutura.Find(Function(es) es.Layer = ENTIDADE.Layer)
            If IsNothing(layEstr) Then

                ' Each later If overwrites bordaF1, so it ends as the last non-empty side in the
                ' order checked. With Esp = Pr, F1 = "A" and F3 = "C", bordaF1 is "C".
                Dim bordaF1 As String = Nothing
                Dim bordaF2 As String = Nothing
                Select Case Esp
                    ' Here F3 has a special role. When Borda2 = 1 and F3 is set, F3 becomes
                    ' bordaF2 and a provisional bordaF1, and any of F1, F2 or F4 then overrides
                    ' bordaF1. Borda2 = 1, F3 = "X", F1 = "Y" gives bordaF2 "X" and bordaF1 "Y".
                    Case = La
                        'only 3 sides
                        If Borda2 = 1 Then
                            ' Both statements after Then are conditional, because they sit on a
                            ' single-line If.
                            If F3 <> Nothing Then bordaF2 = F3 : bordaF1 = F3                          '' Rev Change
                        Else
                            If F3 <> Nothing Then bordaF1 = F3
                        End If
                        If F1 <> Nothing Then bordaF1 = F1
                        If F2 <> Nothing Then bordaF1 = F2
                        If F4 <> Nothing Then bordaF1 = F4
                    Case = Pr
                        If F1 <> Nothing Then bordaF1 = F1
                        If F2 <> Nothing Then bordaF1 = F2
                        If F3 <> Nothing Then bordaF1 = F3
                        If F4 <> Nothing Then bordaF1 = F4
                    ' Mirrors the La case with F2 in the special role instead of F3.
                    Case = Al
                        'only 3 sides
                        If Borda2 = 1 Then
                            If F2 <> Nothing Then bordaF2 = F2 : bordaF1 = F2                          '' Rev Change
                        Else
                            If F2 <> Nothing Then bordaF1 = F2
                        End If
                        If F1 <> Nothing Then bordaF1 = F1
                        If F3 <> Nothing Then bordaF1 = F3
                        If F4 <> Nothing Then bordaF1 = F4
                End Select
                ' SetMat is called even when bordaF1 or bordaF2 is still Nothing.
                SetMat(Ch, False)
                SetMat(Fex, False)
                SetMat(Fin, False)
                SetMat(bordaF1, False)
                SetMat(bordaF2, False)
                Dim pc As New Estruturas
                With pc
                    .Esp = Esp
                    .Layer = ENTIDADE.Layer
                    .Ch = Ch
                    .Rex = Fex
                    .Rin = Fin
                    .F1 = bordaF1

                    ' This value is provisional, because the block below always overwrites it.
                    .Borda2 = Borda2 ''revision

                    ' Borda2 stays 1 only when the two codes are both set and different. It is
                    ' also written back to the global, so following calls see the normalised
                    ' value. Borda2 = 1 with only F3 set gives bordaF1 = bordaF2 = F3, which
                    ' resets it to 0.
                    If bordaF2 = Nothing Or bordaF2 = bordaF1 Then
                        .Borda2 = 0
                        Borda2 = 0
                    ElseIf bordaF2 <> bordaF1 And bordaF2 <> Nothing And bordaF1 <> Nothing Then
                        .Borda2 = 1 ''revision
                        Borda2 = 1
                    Else
                        .Borda2 = 0
                        Borda2 = 0
                    End If

                    .F2 = bordaF2
                    .RevBordas = RevBordas
                End With
                ListaEstrutura.Add(pc)
            Else
                ' For a layer already recorded, the banding choice is recomputed with the same
                ' rules, but only F1 and F2 are updated. Esp, Ch, Fex, Fin, RevBordas and Borda2
                ' keep their first values.
                Dim bordaF1 As String = Nothing
                Dim bordaF2 As String = Nothing
                Select Case Esp
                    Case = La
                        'only 3 sides
                        If Borda2 = 1 Then
                            If F3 <> Nothing Then bordaF2 = F3 : bordaF1 = F3                       '' Rev Change
                        Else
                            If F3 <> Nothing Then bordaF1 = F3
                        End If
                        If F1 <> Nothing Then bordaF1 = F1
                        If F2 <> Nothing Then bordaF1 = F2
                        If F4 <> Nothing Then bordaF1 = F4
                    Case = Pr
                        If F1 <> Nothing Then bordaF1 = F1
                        If F2 <> Nothing Then bordaF1 = F2
                        If F3 <> Nothing Then bordaF1 = F3
                        If F4 <> Nothing Then bordaF1 = F4
                    Case = Al
                        'only 3 sides
                        If Borda2 = 1 Then
                            If F2 <> Nothing Then bordaF2 = F2 : bordaF1 = F2                 '' Rev Change
                        Else
                            If F2 <> Nothing Then bordaF1 = F2
                        End If
                        If F1 <> Nothing Then bordaF1 = F1
                        If F3 <> Nothing Then bordaF1 = F3
                        If F4 <> Nothing Then bordaF1 = F4
                End Select
                ' An empty result leaves the stored code untouched, so a later entity with no
                ' banding cannot clear an earlier one.
                If bordaF1 <> Nothing Then
                    SetMat(bordaF1, False)
                    layEstr.F1 = bordaF1
                End If
                If bordaF2 <> Nothing Then
                    SetMat(bordaF2, False)
                    layEstr.F2 = bordaF2
                End If
            End If
            ' Diagnostic message for the structure branch, shown only when flagMsg is set.
            If flagMsg = True Then MsgBox("Depois de Add Modulos (Estrutura) = " & CodPeca & vbCrLf &
                                         "Ch = " & Ch & ", Fex = " & Fex & ", Fin = " & Fin & ", F1 =" & F1 & ", F2 = " & F2 & ", F3 = " & F3 & ", F4 = " & F4)
        End If
    End Sub

End Module
End Namespace
