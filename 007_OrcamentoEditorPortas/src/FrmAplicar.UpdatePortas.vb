Imports Autodesk.AutoCAD.DatabaseServices
Imports System.IO

Partial Public Class FrmAplicar
    Inherits Form

    ''' <summary>
    ''' Refreshes every door front in the current space that matches tipo. Values 1, 2 and 3 pick
    ''' lower, upper and tall modules by their type, 4 every front, 5 only the module ModSelect. cod
    ''' becomes the door model of each refreshed front. chapa, borda, trav and pux are material
    ''' codes. pos is the starting position, and 0 lets each front's position be derived. qtrav is
    ''' written as the last field of each front's data string. tipopta 1 bands every edge with
    ''' borda. Any other value only rebands edges that already had a band, and 2 also lets a door
    ''' model drawing replace the generic front block.
    ''' </summary>
    Private Sub UpdatePortas(cod As String, tipo As Integer, tipopta As String, chapa As String, borda As String, trav As String, pux As String,
        pos As Integer, dwg As String, qtrav As Integer, postrav As String)

        FrmLoad.Show()
        ' ListaPecas is cleared so that the handle checks of this run start empty.
        ListaPecas.Clear()

        ' Everything from the document lock to the second commit is inside this Try. A failure in
        ' attribute parsing, the table file, a material lookup or an insertion therefore leaves
        ' through the Catch below and does not reach the caller.
        Try
            ' This first status text stays on screen through the handle pass. The second pass
            ' replaces it for each front with the part code being processed.
            FrmLoad.LbCarregando.Text = "Atualizando frentes..."

            ' pposition starts at pos. It is changed per front only by the rules further down.
            Dim pposition As Integer = pos
            ' mark document locked
            Using doc.LockDocument()

            ' PopCodigoTipo runs once per call, after the document lock is taken and before any
            ' material lookup or GetTipoMovel query in this method.
            PopCodigoTipo()
            ' Only line feeds are removed before the exact code lookups below; carriage returns
            ' stay.
            chapa = chapa.Replace(vbLf, String.Empty)
            ' The cleaned borda is the exact text later written into F1 to F4 and compared with
            ' the front's current band. A trailing line feed left in the argument would make that
            ' comparison differ from the stored band.
            borda = borda.Replace(vbLf, String.Empty)
            trav = trav.Replace(vbLf, String.Empty)
            pux = pux.Replace(vbLf, String.Empty)
            ' Each code is passed to SetMat before the lookups in ListaMateriais below.
            SetMat(chapa, False)
            SetMat(borda, False)
            ' trav is never looked up in ListaMateriais here. After SetMat it is only carried into
            ' Travessa, the change test and the InsertFile calls.
            SetMat(trav, False)
            SetMat(pux, False)

            If chapa <> Nothing Then
                If IsNothing(ListaMateriais.Find(Function(h As Materiais) h.Codigo = chapa)) Then
                End If
            End If

            ' These three are locals, but the values they supply are copied into variables
            ' declared outside this method. When a lookup below finds nothing, those variables
            ' keep what an earlier call left in them.
            Dim matbrd, matpux, matterm As Materiais

            ' Edge band sizes are loaded only for tipopta 1.
            If tipopta = 1 Then
                ' The test above compares the String tipopta with the number 1, so the text is
                ' converted to a number first, and text that is not numeric raises an exception
                ' that the outer Catch reports. An empty borda also skips the lookup, because
                ' comparing a String with Nothing tests for the empty string.
                If borda <> Nothing Then
                    ' Find returns the first material whose Codigo equals borda, or Nothing when
                    ' there is none. In that case no edge-band field is changed.
                    matbrd = ListaMateriais.Find(Function(h As Materiais) h.Codigo = borda)
                    If Not IsNothing(matbrd) Then
                        dwgBorda = matbrd.Dwg
                        ' A drawing name of "0" or empty means no drawing. Any other name is
                        ' prefixed with filetex.
                        If dwgBorda = "0" Or dwgBorda = "" Then
                            dwgBorda = Nothing
                        Else
                            dwgBorda = filetex & dwgBorda
                        End If
                        ' Base, Altura, Espessura, aa and bb are divided by 10, so a Base of 22
                        ' gives 2.2. cc, dd and ee are copied unscaled.
                        BordaLarg = matbrd.Base / 10
                        BordaAlto = matbrd.Altura / 10
                        BordaEspe = matbrd.Espessura / 10
                        aa = matbrd.aa / 10
                        bb = matbrd.bb / 10
                        cc = matbrd.cc
                        dd = matbrd.dd
                        ee = matbrd.ee
                    End If
                End If
            Else
                If borda <> Nothing Then
                    If IsNothing(ListaMateriais.Find(Function(h As Materiais) h.Codigo = borda)) Then
                    End If
                End If
            End If

            ' When pux is empty or not in ListaMateriais, tipopux, xff and the other handle fields
            ' keep the values from an earlier call. The banding rules further down still read
            ' tipopux and xff.
            If pux <> Nothing Then
                matpux = ListaMateriais.Find(Function(h As Materiais) h.Codigo = pux)
                If Not IsNothing(matpux) Then
                    dwgPux = matpux.Dwg
                    ' tipopux and xff decide below which edge loses its band: type 8 together with
                    ' xff 1.
                    tipopux = matpux.Tipo
                    ' Link1 of the handle material names a second material, which is read below as
                    ' the terminal when it is not empty.
                    terminal = matpux.Link1
                    ' A Dwg of "0" or empty clears dwgPux, the same rule used for the edge-band
                    ' drawing. Any other name gets the filetex prefix.
                    If dwgPux = "0" Or dwgPux = "" Then
                        dwgPux = Nothing
                    Else
                        dwgPux = filetex & dwgPux
                    End If

                    ' The handle sizes are scaled like the edge band: Base, Altura, Espessura, aa
                    ' and bb are divided by 10, so a Base of 160 gives PuxLarg 16.
                    PuxLarg = matpux.Base / 10
                    PuxAlto = matpux.Altura / 10
                    PuxEspe = matpux.Espessura / 10
                    xaa = matpux.aa / 10
                    xbb = matpux.bb / 10
                    xcc = matpux.cc
                    xdd = matpux.dd
                    ' xee is scaled by 10, while xcc, xdd and xff are kept as stored.
                    xee = matpux.ee / 10
                    xff = matpux.ff

                    ' The linked material goes through SetMat before it is searched in
                    ' ListaMateriais, the same order used for the four main codes above.
                    If terminal <> "" Then
                        SetMat(terminal, False)
                        matterm = ListaMateriais.Find(Function(h As Materiais) h.Codigo = terminal)
                        If Not IsNothing(matterm) Then
                            dwgterminal = filetex & matterm.Dwg
                            ' zaa, zbb and zee are divided by 10, while zcc, zdd and zff are kept
                            ' as stored. This is the same split used for the handle's own x
                            ' fields.
                            zaa = matterm.aa / 10
                            zbb = matterm.bb / 10
                            zcc = matterm.cc
                            zdd = matterm.dd
                            zee = matterm.ee / 10
                            zff = matterm.ff
                        End If
                    End If
                End If
            End If

            ' bref holds the block being examined in both passes. In the second pass it is
            ' switched to the newly inserted block once InsertFile returns one.
            Dim bref As BlockReference
            ' obj is set only inside the Select Case on tipo. A tipo outside 1 to 5 therefore
            ' filters no front out, leaves obj as Nothing, and produces layer names that end in
            ' "$".
            Dim obj As String = Nothing

            ' The first pass erases the handle blocks in its own transaction and commits it before
            ' the fronts are rebuilt in the second pass.
            Using MAIN_TRANS As Transaction = db.TransactionManager.StartTransaction
                ' CurrentSpaceId is the space active in the editor, so from a paper layout that
                ' layout's space is scanned instead of model space. The third argument opens the
                ' record even if it is marked erased.
                MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, True)

                ' Handle blocks are recognised only by the seven names below. Every other entity,
                ' whether a block or not, reaches ProximoPux untouched.
                For Each OID As ObjectId In MODEL_SPACE
                    ' Entities are opened for read, and only a handle that is to be erased is
                    ' upgraded to write.
                    Dim ENT As Entity = MAIN_TRANS.GetObject(OID, OpenMode.ForRead)
                    ' check if the object is type block reference
                    If TypeOf ENT Is BlockReference Then
                        bref = ENT
                        ' This is the variable that hold the name of the instance , use it to compare
                        bName = bref.Name

                        ' The module type of each matching handle is looked up separately, so
                        ' handles of different modules in the same drawing are judged one by one
                        ' against tipo.
                        If (bName = "puxadorie" Or bName = "puxadorid" Or bName = "puxadorse" Or bName = "puxadorsd" Or bName = "puxadorte" Or bName = "puxadortd" Or bName = "puxadorm") Then
                            ' The module type is that of the handle's own group (its module); a
                            ' handle of no module has none. Tipo 1 to 3 erase the handles of lower,
                            ' upper or tall modules, 4 every handle, and 5 the handles of the
                            ' picked module ModSelect.
                            gr = FindGroup(ENT, db)
                            TipoModulo = If(gr = "", "", GetTipoMovel(gr))

                            ' A tipo outside 1 to 5 matches no Case, so no handle is erased in
                            ' this pass.
                            Select Case tipo
                                Case 1 'INFERIOR
                                    If TipoModulo = "inf" Then
                                        bref.UpgradeOpen()
                                        ' Erase marks the handle as erased within this
                                        ' transaction, and the commit at the end of the pass makes
                                        ' that final.
                                        bref.Erase()
                                    End If
                                Case 2 'SUPERIOR
                                    If TipoModulo = "sup" Then
                                        bref.UpgradeOpen()
                                        bref.Erase()
                                    End If
                                Case 3 'TOTAL
                                    If TipoModulo = "tot" Then
                                        bref.UpgradeOpen()
                                        bref.Erase()
                                    End If
                                Case 4 'TODOS
                                    bref.UpgradeOpen()
                                    bref.Erase()
                                Case 5 'ARMÁRIO
                                    ' The ModSelect <> "" test matters because gr is "" for a
                                    ' handle that belongs to no group. Without it, an empty
                                    ' ModSelect would equal that "" and erase every ungrouped
                                    ' handle.
                                    If ModSelect <> "" AndAlso ModSelect = gr Then
                                        bref.UpgradeOpen()
                                        bref.Erase()
                                    End If
                            End Select
                        End If
                        ' The jump lands on the label just below, which is the same point that
                        ' non-block entities reach by falling through.
                        GoTo ProximoPux
                    End If


' DoEvents lets the loading form repaint between entities while the document stays locked and the
' transaction stays open.
ProximoPux:
                    ' importante
                    Application.DoEvents()
                Next
                MAIN_TRANS.Commit()

            End Using


            ' The second transaction is stored in MAIN_TRANS, which is not declared in this
            ' method, before the Using takes it. Every GetObject of this pass and the
            ' AplicaMatUpdate call near the end use this same transaction, and End Using disposes
            ' it.
            MAIN_TRANS = db.TransactionManager.StartTransaction
            Using MAIN_TRANS
                ' The group dictionary is opened for write so that the inserted blocks can be
                ' added to their module's group.
                GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite)

                ' retorno a area do model
                MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                ' MODEL_SPACE, MAIN_BT and GRDICTIONARY are kept in variables declared outside
                ' this method, so they stay open through this transaction for as long as it lasts.
                MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)

                ' CONT counts every entity of the loop, not only fronts. It is shown in the status
                ' text when an already recorded block is skipped.
                Dim CONT As Integer = 0

                For Each OID As ObjectId In MODEL_SPACE
                    Dim ENT As Entity = MAIN_TRANS.GetObject(OID, OpenMode.ForRead)
                    ' These values are not locals of this loop, so each is cleared for every
                    ' block; otherwise data read from the previous front would carry into this
                    ' one. CodPeca, La, Al and Pr are not cleared here and keep the last block's
                    ' value until an attribute overwrites them.
                    flagFerr = Nothing
                    CONT = CONT + 1

                    ' check if the object is type block reference
                    If TypeOf ENT Is BlockReference Then

                        ' The entity is a type of ENTITY
                        Dim flagDel As Boolean
                        ' In VB, a Dim without an initializer inside a loop keeps the value from
                        ' the previous pass. That is why blocoExt is set to Nothing just below,
                        ' and why flagDel carries over until it is set before the group lookup.
                        Dim blocoExt As BlockReference
                        flagEdit = False
                        cPorta = Nothing
                        blocoExt = Nothing
                        ' This is the variable that hold the name of the instance , use it to compare
                        bref = CType(ENT, BlockReference)
                        ' idHand is the key used in ListaPecas. It starts as the handle of the
                        ' block found in the drawing and is replaced by the inserted block's
                        ' handle further down.
                        idHand = bref.Handle.ToString
                        ' idlayer is the layer read from the block before any change. Its part
                        ' before the first "$" becomes the prefix of the new layer name.
                        idlayer = bref.Layer.ToString
                        id = bref.Id.ToString
                        Dim attc As AttributeCollection = bref.AttributeCollection
                        bName = bref.Name
                        ' The XData is read once here. Later tests use this snapshot, not the
                        ' FERRAGENS data written below.
                        Dim rbref As ResultBuffer = bref.XData
                        Dim rbc As New ResultBuffer
                        nvalxdata = Nothing
                        flag3 = False
                        flagPorta = False
                        flagCorr = False
                        flagFerr = False
                        Modulo = Nothing
                        ' When the XData has no DOMUS_ORCA_NOME entry, Ch and DescriPeca stay
                        ' Nothing. The test before UpdateMatsPecas treats that as empty text, so
                        ' the part is then filled from the table.
                        Ch = Nothing
                        F1 = Nothing
                        F2 = Nothing
                        F3 = Nothing
                        F4 = Nothing
                        Fin = Nothing
                        Fex = Nothing
                        ' outros, rota, flagMat, RevBordas and Borda2 restart at 0. A block whose
                        ' stored list has 8 entries or fewer fills none of them, so it goes on
                        ' with all five at 0.
                        outros = 0
                        Tabela = Nothing
                        rota = 0
                        flagMat = 0
                        RevBordas = 0
                        Borda2 = 0
                        DescriPeca = Nothing
                        Travessa = Nothing
                        Puxador = Nothing
                        XdataAju = String.Empty
                        XdataString = String.Empty
                        XdataCorr = String.Empty
                        XdataFerr = String.Empty

                        ' A handle already in ListaPecas was handled earlier in this run. This
                        ' includes inserted blocks, whose handles are recorded below.
                        If Not IsNothing(ListaPecas.Find(Function(h As Pecas) h.Handle = idHand)) Then
                            Application.DoEvents()
                            ' The count keeps the status moving even while only already recorded
                            ' blocks are passing by.
                            FrmLoad.LbCarregando.Text = "Verificando itens..." & CONT
                            GoTo Proximo
                        End If

                        ' Only the "np" prefix test ignores case. The "frente" test is
                        ' case-sensitive on bName.
                        If bName.Length > 2 AndAlso (LCase(bName.Substring(0, 2)) = "np" Or LCase(bName.Contains("frente"))) Then
                            ' When a tag occurs more than once, the last attribute read wins,
                            ' because each match overwrites the value.
                            For Each atc As ObjectId In attc
                                Dim getatt As AttributeReference = MAIN_TRANS.GetObject(atc, OpenMode.ForRead)
                                Dim ATTDEF As New AttributeDefinition

                                ' Tags match only when they are all upper case or all lower case.
                                If getatt.Tag = "NOME" Or getatt.Tag = "nome" Then
                                    Modulo = getatt.TextString
                                End If

                                If getatt.Tag = "CODIGO" Or getatt.Tag = "codigo" Then
                                    CodPeca = getatt.TextString
                                End If

                                If getatt.Tag = "LARGURA" Or getatt.Tag = "largura" Then
                                    La = getatt.TextString
                                End If
                                If getatt.Tag = "ALTURA" Or getatt.Tag = "altura" Then
                                    Al = getatt.TextString
                                End If
                                If getatt.Tag = "PROFUNDIDADE" Or getatt.Tag = "profundidade" Then
                                    Pr = getatt.TextString
                                End If
                                ATTDEF.Dispose()
                                Application.DoEvents()
                            Next

                            ' IsDBNull is False for Nothing and for any text, so the real filter
                            ' is the next test. A block without a NOME attribute keeps Modulo as
                            ' Nothing, which equals "", and is left unchanged.
                            If IsDBNull(Modulo) = False Then
                                If Modulo <> "" Then
                                    ' The length test excludes a NOME of two characters or fewer.
                                    ' "np" alone is not taken as a door, while "np1" is. Such a
                                    ' block falls through to Proximo without any change.
                                    If Modulo.ToString.Length > 2 Then
                                        ' This prefix test is case-sensitive, unlike the test on
                                        ' the block name. cPorta takes the NOME value before
                                        ' CODIGO can replace Modulo.
                                        If Modulo.ToString.Substring(0, 2) = "np" Then
                                            ' cPorta holds the door model stored on the front, for
                                            ' example "np01". It is compared with cod in the
                                            ' change test and then replaced by cod before the
                                            ' layer and insertion steps.
                                            cPorta = Modulo
                                            flagPorta = True
                                        Else
                                            flagPorta = False
                                            GoTo Proximo
                                        End If
                                        If CodPeca <> "" Then

                                            ' CODIGO may hold "part;module". For example,
                                            ' "ptabrir_id;M01" gives CodPeca "ptabrir_id" and
                                            ' Modulo "M01".
                                            contlista3 = CodPeca.Split(";")

                                            ' When CODIGO has more than one ";", only the first
                                            ' two parts are kept; for example "a;b;c" gives
                                            ' CodPeca "a" and Modulo "b".
                                            If contlista3.Count > 1 Then
                                                CodPeca = contlista3(0)
                                                Modulo = contlista3(1)
                                            End If
                                        End If

                                        ' Modulo is the module name only when CODIGO held one.
                                        ' Otherwise it still holds the NOME value, so a CODIGO of
                                        ' "ptabrir_id" with a NOME of "np01" asks GetTipoMovel
                                        ' about "np01".
                                        TipoModulo = GetTipoMovel(Modulo)
                                        ' With flagMsg True, message boxes at each stage pause the
                                        ' loop until they are dismissed. With flagMsg False these
                                        ' blocks do nothing.
                                        If flagMsg = True Then
                                            MsgBox("Obteve o tipo de Módulo: " & TipoModulo)
                                        End If

                                        ' obj becomes the layer suffix INF, SUP or TOT (tipo 4:
                                        ' the front's own type), or the module name for tipo 5. A
                                        ' front that does not match tipo goes to the next block.
                                        Select Case tipo
                                            Case 1 'INFERIOR
                                                obj = "INF"
                                                If TipoModulo <> "inf" Then
                                                    GoTo Proximo
                                                End If
                                            Case 2 'SUPERIOR
                                                obj = "SUP"
                                                If TipoModulo <> "sup" Then
                                                    GoTo Proximo
                                                End If
                                            Case 3 'TOTAL
                                                obj = "TOT"
                                                If TipoModulo <> "tot" Then
                                                    GoTo Proximo
                                                End If
                                            Case 4 'TODOS
                                                ' Tipo 4 uses the front's own type in upper case, so
                                                ' "inf" gives "INF". A type other than the three
                                                ' gives its own upper-case text, and an empty type
                                                ' gives an empty suffix.
                                                obj = UCase(TipoModulo)
                                            Case 5 'ARMÁRIO
                                                obj = Modulo
                                                ' Under tipo 5 the front must belong to the picked
                                                ' module. The comparison uses Modulo as it stands
                                                ' after the CODIGO split.
                                                If ModSelect <> Modulo Then
                                                    GoTo Proximo
                                                End If

                                        End Select

                                        ' pposition starts again at pos for each front, so a
                                        ' value set for one front does not carry to the next.
                                        ' Lower fronts get 1 and upper fronts get 2. Tall fronts
                                        ' get 2 when the code contains "ptbasc" and 4 otherwise.
                                        ' These apply only when pos is 0 or tipo is 4.
                                        pposition = pos
                                        Select Case TipoModulo
                                            Case "inf"
                                                If tipo = 4 Or pos = 0 Then
                                                    pposition = 1
                                                End If
                                            Case "sup"
                                                If tipo = 4 Or pos = 0 Then
                                                    pposition = 2
                                                End If
                                            Case "tot"
                                                If tipo = 4 Or pos = 0 Then
                                                    ' Contains is a substring test, so every ptbasc
                                                    ' variant such as "ptbasc_ss" counts. Any tall front
                                                    ' with a different code gets 4.
                                                    If CodPeca.Contains("ptbasc") = True Then
                                                        pposition = 2
                                                    Else
                                                        pposition = 4
                                                    End If
                                                End If

                                            ' Any other module type is resolved by part code, and
                                            ' only when pos is 0. A code that is not listed sets 1
                                            ' even when pos is not 0.
                                            Case Else
                                                Select Case CodPeca
                                                    ' Worked case: a front whose module type is none of
                                                    ' the three and whose code is "ptabrir_sd" gets 2
                                                    ' when pos is 0. Otherwise it keeps pos, for example
                                                    ' 3 when pos is 3.
                                                    Case "ptabrir_id"
                                                        If pos = 0 Then
                                                            pposition = 1
                                                        End If
                                                    Case "ptabrir_ie"
                                                        If pos = 0 Then
                                                            pposition = 1
                                                        End If
                                                    Case "ptabrir_sd"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptabrir_se"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptabrir_td"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptabrir_te"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    ' Among the ptbasc codes only _id, _is and _ss give
                                                    ' 1; _si, _ii, _sd, _se, _te and _td give 2. The
                                                    ' plain "ptbasc" code is not listed and falls to
                                                    ' Case Else.
                                                    Case "ptbasc_id"
                                                        If pos = 0 Then
                                                            pposition = 1
                                                        End If
                                                    Case "ptbasc_is"
                                                        If pos = 0 Then
                                                            pposition = 1
                                                        End If
                                                    Case "ptbasc_ss"
                                                        If pos = 0 Then
                                                            pposition = 1
                                                        End If
                                                    Case "ptbasc_si"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptbasc_ii"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptbasc_sd"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptbasc_se"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptbasc_te"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    Case "ptbasc_td"
                                                        If pos = 0 Then
                                                            pposition = 2
                                                        End If
                                                    ' Every interior and exterior inf, sup and tot code
                                                    ' listed from here on gives 4 when pos is 0. The
                                                    ' middle variants among them are turned into 3 right
                                                    ' after this Select.
                                                    Case "ptintinf"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintinf_id"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintinf_ie"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintinf_im"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextinf"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextinf_id"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextinf_ie"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextinf_im"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintsup"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintsup_sd"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintsup_se"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptintsup_sm"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextsup"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextsup_sd"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextsup_se"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptextsup_sm"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptinttot"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptinttot_td"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptinttot_te"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptinttot_tm"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptexttot"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptexttot_td"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptexttot_te"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case "ptexttot_tm"
                                                        If pos = 0 Then
                                                            pposition = 4
                                                        End If
                                                    Case Else
                                                        pposition = 1
                                                End Select

                                        End Select

                                        ' Middle fronts (codes ending in _tm, _im or _sm) become
                                        ' position 3 whenever a branch above set 4. Position 3 is
                                        ' the one that leaves F3 and F4 unbanded when the handle
                                        ' rule applies below.
                                        If pposition = 4 AndAlso (CodPeca = "ptexttot_tm" Or CodPeca = "ptinttot_tm" Or CodPeca = "ptextinf_im" Or CodPeca = "ptintinf_im" Or CodPeca = "ptextsup_sm" Or CodPeca = "ptintsup_sm") Then
                                            pposition = 3
                                        End If


                                        If flagMsg = True Then
                                            MsgBox(Modulo & " - " & CodPeca & " - " & La & " - " & Al & " - " & Pr)
                                        End If

                                        ' Everything from the XData to the new block and the part
                                        ' record runs only for a front with a non-empty part code.
                                        ' Without one, the front reaches Proximo unchanged.
                                        If CodPeca <> "" Then
                                            ' The block is upgraded to write here because its
                                            ' XData and layer are written below, before it serves
                                            ' as the reference for the inserted block.
                                            bref.UpgradeOpen()

                                            ' Parsing follows the current culture, so a "." in the
                                            ' attribute is turned into "," and a comma decimal
                                            ' separator is expected. "45.5" then reads as 45.5.
                                            pWidth = CDbl(La.Replace(".", ","))
                                            pHeight = CDbl(Al.Replace(".", ","))

                                            ' The status names the part code, so the loading form
                                            ' shows which front is being rebuilt.
                                            FrmLoad.LbCarregando.Text = "Atualizando frentes..." & CodPeca

                                            ' A block with no XData skips everything down to the
                                            ' matching End If. It gets no FERRAGENS list and no
                                            ' UpdateMatsPecas call, and goes on with Ch, Tabela
                                            ' and DescriPeca empty and the numeric fields at 0.
                                            If Not IsNothing(rbref) Then
                                                '_______________________________________________________________________________________
                                                If rbref.ToString.Contains("tipoaju") Then
                                                    ' The value after the XTIPOAJU key, up to the next
                                                    ' ")", is the table name. It is also kept in
                                                    ' XdataAju.
                                                    Dim TabelaS As String = rbref.ToString.Substring(rbref.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                                    ' A value that itself contains ")" is cut at that
                                                    ' character, because the search stops at the first
                                                    ' ")" after the key.
                                                    Dim substr As String = TabelaS.Substring(0, TabelaS.IndexOf(")"))
                                                    ' Tabela chooses both the rows that
                                                    ' UpdateOutrosPecas returns and the text file read
                                                    ' further down.
                                                    Tabela = Trim(substr)
                                                    XdataAju = Trim(substr)
                                                End If
                                                '_______________________________________________________________________________________
                                                If rbref.ToString.Contains("DOMUS_ORCA_NOME") Then

                                                    Dim substr As String = Quarovia.FrmAplicaMat.ValorXdata(rbref, "DOMUS_ORCA_NOME")
                                                    ' Field order of this list: 0 part name, 1 Ch, 2
                                                    ' Fex, 3 Fin, 4 to 7 F1 to F4, 8 outros, 10 rota, 11
                                                    ' flagMat, 12 RevBordas, 13 DescriPeca, 14 Borda2,
                                                    ' 15 Travessa, 16 Puxador. Index 9 is not read here.
                                                    ' Fields are taken only when there are at least 9
                                                    ' entries, and each later field only when the list
                                                    ' is long enough to hold it.
                                                    contlista = Split(substr, ";")

                                                    ' When confTampos is 1, worktops and backsplashes
                                                    ' ("tampo", "espelho") are left as they are.
                                                    If confTampos = 1 Then
                                                        ' The skip needs both the stored part name and the
                                                        ' block's own code to be "tampo" or "espelho", in
                                                        ' either combination, and it ignores case and
                                                        ' surrounding blanks. A skipped worktop reaches
                                                        ' Proximo with its XData, layer and block untouched.
                                                        If (LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                            flag3 = False
                                                            GoTo Proximo
                                                        ElseIf (LCase(Trim(substr)) = "tampo" Or LCase(Trim(substr)) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                            flag3 = False
                                                            GoTo Proximo
                                                        End If
                                                    End If

                                                    If contlista.Count > 8 Then
                                                        Ch = contlista(1)
                                                        Fex = contlista(2)
                                                        Fin = contlista(3)
                                                        F1 = contlista(4)
                                                        F2 = contlista(5)
                                                        F3 = contlista(6)
                                                        F4 = contlista(7)

                                                        ' An empty field is stored as 0 instead of as the
                                                        ' empty text.
                                                        If contlista(8) = "" Then
                                                            outros = 0
                                                        Else
                                                            outros = contlista(8)
                                                        End If

                                                        ' Each optional field is read only when the list
                                                        ' reaches its index. For example, a list of 11
                                                        ' entries sets rota from index 10, while flagMat,
                                                        ' RevBordas and Borda2 fall to 0 and DescriPeca,
                                                        ' Travessa and Puxador stay Nothing.
                                                        If contlista.Count > 10 Then
                                                            If contlista(10) = "" Then
                                                                rota = 0
                                                            Else
                                                                rota = contlista(10)
                                                            End If
                                                        Else
                                                            rota = 0
                                                        End If

                                                        If contlista.Count > 11 Then
                                                            If contlista(11) = "" Then
                                                                flagMat = 0
                                                            Else
                                                                flagMat = contlista(11)
                                                            End If

                                                        Else
                                                            flagMat = 0
                                                        End If

                                                        If contlista.Count > 12 Then
                                                            If contlista(12) = "" Then
                                                                RevBordas = 0
                                                            Else
                                                                RevBordas = contlista(12)
                                                            End If
                                                        Else
                                                            RevBordas = 0
                                                        End If

                                                        If contlista.Count > 13 Then
                                                            DescriPeca = contlista(13)
                                                        End If

                                                        If contlista.Count > 14 Then
                                                            ' Only Borda2 is tested after Trim, so a field
                                                            ' holding just a blank gives 0 here. For rota,
                                                            ' flagMat and RevBordas a blank is not treated as
                                                            ' empty.
                                                            If Trim(contlista(14)) = "" Then
                                                                Borda2 = 0
                                                            Else
                                                                Borda2 = contlista(14)
                                                            End If
                                                        Else
                                                            Borda2 = 0
                                                        End If

                                                        If contlista.Count > 15 Then
                                                            Travessa = contlista(15)
                                                        End If

                                                        If contlista.Count > 16 Then
                                                            Puxador = contlista(16)
                                                        End If
                                                    End If

                                                End If

                                                ' With no panel or no description in the stored
                                                ' data, UpdateMatsPecas fills the part from the
                                                ' table. The numeric fields are then zeroed whatever
                                                ' the call did, so outros is 0 and the hardware list
                                                ' below is rebuilt.
                                                If Ch = "" Or DescriPeca = "" Then
                                                    UpdateMatsPecas(CodPeca, Tabela, TipoModulo, Ch, Fex, Fin, F1, F2, F3, F4, rota, flagMat, DescriPeca)
                                                    rota = 0
                                                    flagMat = 0
                                                    RevBordas = 0
                                                    Borda2 = 0
                                                    outros = 0
                                                End If

                                                '_______________________________________________________________________________________
                                                If rbref.ToString.Contains(XCORR) Then

                                                    ' Like the table name, the slide text runs from the
                                                    ' end of the XCORR key to the next ")".
                                                    Dim xstring As String = rbref.ToString.Substring(rbref.ToString.IndexOf(XCORR) + XCORR.Length)
                                                    Dim substr As String = xstring.Substring(0, xstring.IndexOf(")"))
                                                    flagCorr = True
                                                    ' Only the part before the first ":" is used as the
                                                    ' code; for example "CR4502:x" gives CodCorr
                                                    ' "CR4502".
                                                    Dim dimcorr As String() = Trim(substr).Split(":")
                                                    CodCorr = dimcorr(0)
                                                    ' The last two characters of the slide code are its
                                                    ' quantity and the rest is the code. For example,
                                                    ' "CR4502" gives codc "CR45" and qntd 2. A code
                                                    ' shorter than two characters throws here and ends
                                                    ' the run through the outer Catch.
                                                    Dim codc As String = CodCorr.Substring(0, CodCorr.Length - 2)
                                                    Dim qntd As Single = CodCorr.Substring(CodCorr.Length - 2)

                                                    ' descCorr, valCorr, qtdCorr and valTotalCorr are
                                                    ' the values later appended to the hardware list as
                                                    ' the slide entry whenever flagCorr is True.
                                                    Call GetCorredica(codc, qntd, CodCorr, descCorr, valCorr, qtdCorr, valTotalCorr)

                                                    ' XdataCorr keeps the whole text after the key,
                                                    ' including anything after the ":".
                                                    XdataCorr = substr

                                                End If
                                                '_______________________________________________________________________________________
                                                If rbref.ToString.Contains(XFERRAGENS) Then 'última ferragem
                                                    Dim xstring As String = rbref.ToString.Substring(rbref.ToString.IndexOf(XFERRAGENS) + XFERRAGENS.Length)
                                                    Dim substr As String = xstring.Substring(0, xstring.IndexOf(")"))
                                                    flagFerr = True


                                                    ' Each "|" record is one hardware entry, in the same
                                                    ' form that UpdateOutrosPecas builds and this method
                                                    ' writes back.
                                                    contFerragens = Split(substr, "|")
                                                    Dim FFerr As Integer = contFerragens.Count

                                                    ' Only a part with outros 0 has its hardware list
                                                    ' rebuilt and rewritten. Otherwise the stored
                                                    ' FERRAGENS text is kept unchanged in XdataFerr.
                                                    If outros = "0" Then
                                                        ' UpdateOutrosPecas first asks for rows of this
                                                        ' table, part and module type, and falls back to
                                                        ' rows of any type when none match. La and Al are
                                                        ' text passed to Single parameters, so they are
                                                        ' converted on the way in, without the "." to ","
                                                        ' replacement used for pWidth.
                                                        nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, TipoModulo, La, Al)
                                                        ' Worked case: with one table row "a;..." and a
                                                        ' slide present, the list becomes
                                                        ' "a;...|CR4502;...;NENHUM;0;0;0;0;0;0". With no
                                                        ' rows, the slide entry alone is written. With
                                                        ' neither, the XData value is empty.
                                                        If nvalxdata <> "" Then
                                                            ' A slide entry has twelve ";" fields: code,
                                                            ' description, value, quantity, total, "NENHUM" and
                                                            ' six zeros. It is joined with "|" only when the
                                                            ' rebuilt list is not empty.
                                                            nvalxdata &= If(flagCorr = False, Nothing, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0)
                                                        Else
                                                            nvalxdata &= If(flagCorr = False, Nothing, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0)
                                                        End If
                                                        ' StrFerragens keeps the last list written. It is
                                                        ' declared outside this method, so later code can
                                                        ' still read it.
                                                        StrFerragens = nvalxdata
                                                        ' Setting XData with the "FERRAGENS" application
                                                        ' replaces only that application's data on the
                                                        ' block.
                                                        Dim rb As New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, nvalxdata))
                                                        bref.XData = rb
                                                    End If

                                                    ' XdataFerr gets the text read before any rewrite,
                                                    ' also when the list was just rebuilt above.
                                                    XdataFerr = substr
                                                Else
                                                    ' There is no FERRAGENS key in the XData, so the
                                                    ' next block registers the name and writes a fresh
                                                    ' list.
                                                    flagFerr = False
                                                End If

                                                ' No hardware data was stored on this block. The
                                                ' application name is registered first because XData
                                                ' can only be written under a registered name, and
                                                ' then the list is built from the table.
                                                If flagFerr = False Then
                                                    AddRegAppTableRecord("FERRAGENS")
                                                    nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, TipoModulo, La, Al)
                                                    If nvalxdata <> "" Then
                                                        nvalxdata &= If(flagCorr = False, Nothing, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0)
                                                    Else
                                                        nvalxdata &= If(flagCorr = False, Nothing, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0 & ";" & 0)
                                                    End If
                                                    StrFerragens = nvalxdata
                                                    ' Group code 1001 names the application and 1000
                                                    ' holds the whole list as one string.
                                                    Dim rb As New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, nvalxdata))
                                                    bref.XData = rb
                                                End If

                                            End If

                                            ' A stored flagMat of 1 leaves the front as it is: no
                                            ' banding, no layer change, no new block and no record
                                            ' in ListaPecas. flagMat is reset to 0 whenever
                                            ' UpdateMatsPecas ran above, so such parts always
                                            ' continue.
                                            If flagMat <> 1 Then
                                                If flagMsg = True Then
                                                    MsgBox("Passou RB")
                                                End If

                                                ' The table text is cached by name across blocks and
                                                ' calls, and is read again only when Tabela changes.
                                                ' The file is "<Tabela>.txt" in the parent of the
                                                ' application folder, so for a folder ...\Prog\bin
                                                ' it is ...\Prog\<Tabela>.txt.
                                                If TabelaAtual <> Tabela Then
                                                    TabelaAtual = Tabela
                                                    FrmLoad.LbCarregando.Text = CodPeca & "...Obtendo dados da tabela"
                                                    ' The path comes from the application folder, not
                                                    ' from the drawing, so every drawing opened in the
                                                    ' same installation reads the same table files.
                                                    Dim leitor As New StreamReader(My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & Tabela & ".txt")
                                                    ContentTabela = leitor.ReadToEnd()
                                                    leitor.Close()
                                                    ' The split is on vbCr only, so every entry after
                                                    ' the first keeps the leading vbLf of a CRLF file.
                                                    ' The fixed indices below need at least 193 entries,
                                                    ' or this throws.
                                                    ItemTabela = ContentTabela.Split(vbCr)
                                                    posInfH = ItemTabela(54)
                                                    posInfV = ItemTabela(55)
                                                    posSupH = ItemTabela(102)
                                                    posSupV = ItemTabela(103)
                                                    posTotH = ItemTabela(191)
                                                    posTotV = ItemTabela(192)
                                                End If

                                                ' Rt takes the rotation of the original front, in
                                                ' radians as AutoCAD stores it, before any
                                                ' replacement. It is kept in a variable declared
                                                ' outside this method.
                                                Rt = bref.Rotation
                                                ' flagDel is set to False before the lookup so that
                                                ' a value left over from an earlier front cannot add
                                                ' the new block to this front's group when the
                                                ' lookup fails.
                                                flagDel = False
                                                Try
                                                    ' The module's group is looked up by its name. A
                                                    ' missing entry throws, and that is caught here, so
                                                    ' flagDel stays False and the new block is not added
                                                    ' to any group.
                                                    grp = MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite)
                                                    flagDel = True
                                                Catch exGrp As Exception
                                                    flagDel = False
                                                End Try

                                                ' bordaAtual is the first of F1 to F4 that is not
                                                ' empty.
                                                Dim bordaAtual As String = If(F1 = Nothing, If(F2 = Nothing, If(F3 = Nothing, If(F4 = Nothing, Nothing, F4), F3), F2), F1)

                                                ' Worked case: a front that already has chapa, trav,
                                                ' pux and borda but model "np01" against a cod of
                                                ' "np02" sets flagEdit True. flagEdit is set back to
                                                ' False just before the model file lookup below.
                                                If Ch <> chapa Or Travessa <> trav Or Puxador <> pux Or bordaAtual <> borda Or cPorta <> cod Then
                                                    flagEdit = True
                                                End If

                                                If flagMsg = True Then
                                                    MsgBox("Passou Group")
                                                End If

                                                'Código antigo Ajuste para a Divisão
                                                If tipopta = 1 Then
                                                    ' With tipopta 1 every edge gets borda, except the
                                                    ' edge taken by the handle. That edge is left empty
                                                    ' only when the handle type is 8 and xff is 1.
                                                    Select Case pposition
                                                        ' A pposition outside 1 to 4, which only a pos
                                                        ' argument such as 5 can produce, matches no Case.
                                                        ' F1 to F4 then keep the values read from the block
                                                        ' and are written back as they were.
                                                        Case 1
                                                            ' Position 1 leaves F1 empty, position 2 leaves F2,
                                                            ' and position 3 leaves F3 and F4. At position 4,
                                                            ' left-column codes leave F3 and right-column codes
                                                            ' leave F4.
                                                            If tipopux = 8 Then
                                                                If xff = 1 Then
                                                                    F1 = Nothing
                                                                    F2 = borda
                                                                    F3 = borda
                                                                    F4 = borda
                                                                Else
                                                                    F1 = borda
                                                                    F2 = borda
                                                                    F3 = borda
                                                                    F4 = borda
                                                                End If
                                                            Else
                                                                F1 = borda
                                                                F2 = borda
                                                                F3 = borda
                                                                F4 = borda
                                                            End If

                                                        ' Worked case: take a front of a module whose type
                                                        ' is none of inf, sup and tot, coded "ptabrir_sd",
                                                        ' with pos 0, a type 8 handle and xff 1. It reaches
                                                        ' here with 2 and ends with F2 empty and F1, F3 and
                                                        ' F4 set to borda.
                                                        Case 2
                                                            If tipopux = 8 Then
                                                                If xff = 1 Then
                                                                    F1 = borda
                                                                    F2 = Nothing
                                                                    F3 = borda
                                                                    F4 = borda
                                                                Else
                                                                    F1 = borda
                                                                    F2 = borda
                                                                    F3 = borda
                                                                    F4 = borda
                                                                End If
                                                            Else
                                                                F1 = borda
                                                                F2 = borda
                                                                F3 = borda
                                                                F4 = borda
                                                            End If

                                                        ' Position 3 comes either from a pos of 3 or from a
                                                        ' middle code whose position was 4.
                                                        Case 3
                                                            If tipopux = 8 Then
                                                                If xff = 1 Then 'modelo duplo pux base
                                                                    pposition = 3
                                                                    F1 = borda
                                                                    F2 = borda
                                                                    F3 = Nothing
                                                                    F4 = Nothing
                                                                Else
                                                                    F1 = borda
                                                                    F2 = borda
                                                                    F3 = borda
                                                                    F4 = borda
                                                                End If
                                                            Else
                                                                F1 = borda
                                                                F2 = borda
                                                                F3 = borda
                                                                F4 = borda
                                                            End If

                                                        ' Position 4 comes from a pos of 4, from tall fronts
                                                        ' without "ptbasc" under tipo 4 or pos 0, or from
                                                        ' codes mapped to 4 above when pos is 0.
                                                        Case 4

                                                            Select Case CodPeca
                                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptexttot_td", "ptinttot_td", "ptextinf_id",
                                                                     "ptintinf_id", "ptextsup_sd", "ptintsup_sd"
                                                                    'Coluna Esquerda ou primeiro elemento
                                                                    If tipopux = 8 Then
                                                                        ' Worked case: "ptabrir_se" at position 4 with a
                                                                        ' type 8 handle and xff 1 leaves F3 empty and bands
                                                                        ' F1, F2 and F4.
                                                                        If xff = 1 Then
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = Nothing
                                                                            F4 = borda
                                                                        Else
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = borda
                                                                            F4 = borda
                                                                        End If
                                                                    Else
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = borda
                                                                        F4 = borda
                                                                    End If

                                                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptexttot_te", "ptinttot_te", "ptextinf_ie",
                                                                    "ptintinf_ie", "ptextsup_se", "ptintsup_se"
                                                                    ' This right-hand list mirrors the left one: under
                                                                    ' the same handle rule, F4 is left empty instead of
                                                                    ' F3.
                                                                    If tipopux = 8 Then
                                                                        If xff = 1 Then
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = borda
                                                                            F4 = Nothing
                                                                        Else
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = borda
                                                                            F4 = borda
                                                                        End If
                                                                    Else
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = borda
                                                                        F4 = borda
                                                                    End If


                                                                Case "ptexttot_tm", "ptinttot_tm", "ptextinf_im", "ptintinf_im", "ptextsup_sm", "ptintsup_sm"
                                                                    If tipopux = 8 Then
                                                                        If xff = 1 Then
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = Nothing
                                                                            F4 = Nothing
                                                                        Else
                                                                            F1 = borda
                                                                            F2 = borda
                                                                            F3 = borda
                                                                            F4 = borda
                                                                        End If
                                                                    Else
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = borda
                                                                        F4 = borda
                                                                    End If

                                                                ' A code at position 4 that is in none of the three
                                                                ' lists gets all four edges banded, whatever the
                                                                ' handle.
                                                                Case Else
                                                                    F1 = borda
                                                                    F2 = borda
                                                                    F3 = borda
                                                                    F4 = borda

                                                            End Select


                                                    End Select

                                                    ' From here the front carries the chosen materials.
                                                    ' Fin and Fex are cleared, and the stored door model
                                                    ' is replaced by cod.
                                                    cPorta = cod
                                                    ' From this line on, the values describe the new
                                                    ' front and no longer the stored one. XdataString
                                                    ' and the part record are built from them.
                                                    Ch = chapa
                                                    Fin = ""
                                                    Fex = ""
                                                    Puxador = pux
                                                    Travessa = trav
                                                    ' The thickness comes from the new panel material
                                                    ' and is divided by 10; a stored 18 gives Pr 1.8.
                                                    Pr = GetPropMat(chapa, 12) / 10
                                                    'XData QT TRAV
                                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & Borda2 & ";" & Travessa & ";" & Puxador & ";" & pposition & ";" & qtrav


                                                Else
                                                    ' Here an edge keeps no band if it had none, and an
                                                    ' edge that had one gets borda. A handle of type 8
                                                    ' alone empties the handle edge, without the xff
                                                    ' test.
                                                    Select Case pposition
                                                        Case 1
                                                            ' Unlike the tipopta 1 branch, a type 8 handle here
                                                            ' also bands the other three edges with borda, even
                                                            ' where they had no band before.
                                                            If tipopux = 8 Then
                                                                F1 = Nothing
                                                                F2 = borda
                                                                F3 = borda
                                                                F4 = borda
                                                            Else
                                                                ' For example, F1 "" with F2 "B10" becomes F1 "" and
                                                                ' F2 borda.
                                                                F1 = If(F1 = Nothing, "", borda)
                                                                F2 = If(F2 = Nothing, "", borda)
                                                                F3 = If(F3 = Nothing, "", borda)
                                                                F4 = If(F4 = Nothing, "", borda)
                                                            End If

                                                        ' Worked case: position 2 with F1 "B10", F2 "", F3
                                                        ' "" and F4 "B10" and a handle that is not type 8
                                                        ' gives F1 borda, F2 "", F3 "" and F4 borda.
                                                        Case 2
                                                            If tipopux = 8 Then
                                                                F1 = borda
                                                                F2 = Nothing
                                                                F3 = borda
                                                                F4 = borda
                                                            Else
                                                                F1 = If(F1 = Nothing, "", borda)
                                                                F2 = If(F2 = Nothing, "", borda)
                                                                F3 = If(F3 = Nothing, "", borda)
                                                                F4 = If(F4 = Nothing, "", borda)
                                                            End If


                                                        ' Position 3 with a type 8 handle leaves both F3 and
                                                        ' F4 empty. Without that handle, the keep-or-reband
                                                        ' rule applies to all four edges.
                                                        Case 3
                                                            If tipopux = 8 Then
                                                                F1 = borda
                                                                F2 = borda
                                                                F3 = Nothing
                                                                F4 = Nothing
                                                            Else
                                                                F1 = If(F1 = Nothing, "", borda)
                                                                F2 = If(F2 = Nothing, "", borda)
                                                                F3 = If(F3 = Nothing, "", borda)
                                                                F4 = If(F4 = Nothing, "", borda)
                                                            End If

                                                        ' As in the tipopta 1 branch, the code lists decide
                                                        ' which single edge the handle takes at position 4.
                                                        Case 4

                                                            Select Case CodPeca
                                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptexttot_td", "ptinttot_td", "ptextinf_id",
                                                                     "ptintinf_id", "ptextsup_sd", "ptintsup_sd"
                                                                    'Coluna Esquerda ou primeiro elemento
                                                                    If tipopux = 8 Then
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = Nothing
                                                                        F4 = borda

                                                                    Else
                                                                        F1 = If(F1 = Nothing, "", borda)
                                                                        F2 = If(F2 = Nothing, "", borda)
                                                                        F3 = If(F3 = Nothing, "", borda)
                                                                        F4 = If(F4 = Nothing, "", borda)
                                                                    End If

                                                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptexttot_te", "ptinttot_te", "ptextinf_ie",
                                                                    "ptintinf_ie", "ptextsup_se", "ptintsup_se"
                                                                    If tipopux = 8 Then
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = borda
                                                                        F4 = Nothing

                                                                    Else
                                                                        F1 = If(F1 = Nothing, "", borda)
                                                                        F2 = If(F2 = Nothing, "", borda)
                                                                        F3 = If(F3 = Nothing, "", borda)
                                                                        F4 = If(F4 = Nothing, "", borda)
                                                                    End If

                                                                Case "ptexttot_tm", "ptinttot_tm", "ptextinf_im", "ptintinf_im", "ptextsup_sm", "ptintsup_sm"
                                                                    If tipopux = 8 Then
                                                                        F1 = borda
                                                                        F2 = borda
                                                                        F3 = Nothing
                                                                        F4 = Nothing
                                                                    Else
                                                                        F1 = If(F1 = Nothing, "", borda)
                                                                        F2 = If(F2 = Nothing, "", borda)
                                                                        F3 = If(F3 = Nothing, "", borda)
                                                                        F4 = If(F4 = Nothing, "", borda)
                                                                    End If

                                                                ' Any other code at position 4 only rebands the
                                                                ' edges that already had a band.
                                                                Case Else
                                                                    F1 = If(F1 = Nothing, "", borda)
                                                                    F2 = If(F2 = Nothing, "", borda)
                                                                    F3 = If(F3 = Nothing, "", borda)
                                                                    F4 = If(F4 = Nothing, "", borda)

                                                            End Select

                                                    End Select

                                                    ' The same assignments close both banding branches.
                                                    ' After either one, the front carries cod, chapa,
                                                    ' pux and trav, with Fin and Fex empty.
                                                    cPorta = cod
                                                    Ch = chapa
                                                    Fin = ""
                                                    Fex = ""
                                                    Puxador = pux
                                                    Travessa = trav
                                                    ' XdataString, built after the thickness, has 19
                                                    ' fields in the order the DOMUS_ORCA_NOME list is
                                                    ' read above: index 9 is Tabela, 17 is pposition and
                                                    ' 18 is qtrav.
                                                    Pr = GetPropMat(chapa, 12) / 10

                                                    'XData Qt Travessa
                                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & Borda2 & ";" & Travessa & ";" & Puxador & ";" & pposition & ";" & qtrav

                                                End If

                                                ' Comparing a String with Nothing in VB tests for
                                                ' the empty string, so an empty or blank Modulo
                                                ' becomes "ARMARIO".
                                                If Trim(Modulo) = Nothing Then
                                                    Modulo = "ARMARIO"
                                                End If

                                                ' A block name with three or more "$" parts takes
                                                ' the first of the two identical branches below.
                                                contlista2 = bName.Split("$")
                                                ' contlista2 holds the "$" parts of the block name
                                                ' for the test below; for example "np01$a$b" has
                                                ' three parts.
                                                contlayer = idlayer.Split("$")


                                                If flagMsg = True Then
                                                    MsgBox("Passou XdataString " & vbCr & "Porta = " & cPorta & vbCr & "Layer = " & idlayer)
                                                End If

                                                contlayer = idlayer.Split("$")
                                                ' The new layer keeps the prefix before the first
                                                ' "$" of the current layer. With tipo 1 to 4 it
                                                ' becomes "<prefix>$<cPorta>$<obj>", plus "H" when
                                                ' rota is 1, for example "COZ$np01$INF" and cPorta
                                                ' "np02" giving "COZ$np02$INF". With tipo 5, or a
                                                ' layer without "$", it is "<prefix>$<cPorta>", so
                                                ' "COZ" gives "COZ$np02".
                                                If contlayer.Count > 1 And tipo <> 5 Then
                                                    ' Check if the layer exists and if not create a new one
                                                    Dim lt As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)


                                                    ' Worked case: prefix "COZ", cPorta "np02", obj
                                                    ' "SUP" and rota 1 give "COZ$np02$SUPH". A tipo
                                                    ' outside 1 to 5 leaves obj empty and gives
                                                    ' "COZ$np02$".
                                                    If lt.Has(contlayer(0) & "$" & cPorta & "$" & obj & If(rota = 1, "H", "")) Then
                                                        bref.Layer = contlayer(0) & "$" & cPorta & "$" & obj & If(rota = 1, "H", "")
                                                    Else
                                                        Dim acLyrTblRec As New LayerTableRecord

                                                        If Not lt.IsWriteEnabled Then lt.UpgradeOpen()

                                                        acLyrTblRec.Name = contlayer(0) & "$" & cPorta & "$" & obj & If(rota = 1, "H", "")

                                                        ' A created layer takes the front's own color.
                                                        acLyrTblRec.Color = ENT.Color

                                                        lt.Add(acLyrTblRec)
                                                        ' The new layer record belongs to the second-pass
                                                        ' transaction, so it is kept only if that
                                                        ' transaction reaches its commit.
                                                        MAIN_TRANS.AddNewlyCreatedDBObject(acLyrTblRec, True)

                                                        bref.Layer = acLyrTblRec.Name
                                                    End If
                                                Else

                                                    Dim lt As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite)


                                                    ' With tipo 5, the module name held in obj is not
                                                    ' used, and the layer only carries the door model.
                                                    If lt.Has(contlayer(0) & "$" & cPorta) Then
                                                        bref.Layer = contlayer(0) & "$" & cPorta
                                                    Else

                                                        Dim acLyrTblRec As New LayerTableRecord

                                                        If Not lt.IsWriteEnabled Then lt.UpgradeOpen()

                                                        acLyrTblRec.Name = contlayer(0) & "$" & cPorta

                                                        acLyrTblRec.Color = ENT.Color

                                                        lt.Add(acLyrTblRec)
                                                        MAIN_TRANS.AddNewlyCreatedDBObject(acLyrTblRec, True)

                                                        bref.Layer = acLyrTblRec.Name
                                                    End If

                                                End If

                                                ' The part record below stores the layer name that
                                                ' was just applied, not the one read at the top.
                                                idlayer = bref.Layer

                                                If flagMsg = True Then
                                                    MsgBox("Passou Layer: " & CodPeca & " ; " & Modulo)
                                                End If

                                                ' The two branches run the same steps; the test is
                                                ' only whether the block name holds at least two
                                                ' "$".
                                                If contlista2.Count > 2 Then
                                                    If Not IsNothing(ListaPecas.Find(Function(h As Pecas) h.Handle = idHand)) Then
                                                        GoTo Proximo
                                                    End If

                                                    flagEdit = False

                                                    ' The minus signs are removed from the width before
                                                    ' the model file is looked up. With tipopta 2 and an
                                                    ' existing model file, the block is named after the
                                                    ' file without its extension. Otherwise the generic
                                                    ' "frente.dwg" from Globals.mpath is used.
                                                    Dim fileSTK As String = FindModelosPorta(cPorta, La.Replace("-", ""), Al)
                                                    ' And evaluates both sides, so File.Exists runs even
                                                    ' when tipopta is not 2.
                                                    If tipopta = 2 And System.IO.File.Exists(fileSTK) Then
                                                        ' Worked case: a file path ending in "\np02_45.dwg"
                                                        ' gives bnome "np02_45.dwg" and the block name
                                                        ' "np02_45".
                                                        Dim bnome As String = fileSTK.Substring(fileSTK.LastIndexOf("\") + 1)
                                                        Dim blk As String = bnome.Substring(0, bnome.LastIndexOf("."))
                                                        blknome = blk
                                                        Dim completePath As String = fileSTK
                                                        If File.Exists(completePath) Then
                                                        Else
                                                            MsgBox("O componente: " & vbCrLf & completePath & " não foi encontrado!" & vbCrLf &
                                                       "Algumas frentes não puderam ser atualizadas",
                                            MsgBoxStyle.Critical, "Alerta")
                                                            ' Jumping to Errado leaves the method without the
                                                            ' UCS command and without closing FrmLoad. The
                                                            ' handle erasures from the first pass were already
                                                            ' committed and stay.
                                                            MAIN_TRANS.Abort()
                                                            GoTo Errado
                                                        End If

                                                        ' The code argument joins CodPeca and Modulo with
                                                        ' ";", for example "ptabrir_id;M01", the same
                                                        ' "part;module" form that the CODIGO split above
                                                        ' handles. The original front bref is passed along
                                                        ' with the new materials, the handle type and the
                                                        ' position.
                                                        blocoExt = InsertFile(completePath, blknome, bref, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pposition, tipopta, chapa, borda, trav)
                                                    Else

                                                        ' The generic block is always named "frente",
                                                        ' whatever model cod names.
                                                        blknome = "frente"
                                                        'Obtém o arquivo atual para renomenação
                                                        Dim DatabasePath As String = Globals.mpath
                                                        ' The generic front drawing is "frente.dwg" in the
                                                        ' folder named by Globals.mpath.
                                                        Dim completePath As String = DatabasePath & LCase("frente") & ".dwg"
                                                        If System.IO.File.Exists(completePath) Then
                                                        Else
                                                            MsgBox("O componente: " & vbCrLf & completePath & " não foi encontrado!" & vbCrLf &
                                                       "Algumas frentes não puderam ser atualizadas",
                                            MsgBoxStyle.Critical, "Alerta")
                                                            MAIN_TRANS.Abort()
                                                            GoTo Errado
                                                        End If

                                                        blocoExt = InsertFile(completePath, blknome, bref, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pposition, tipopta, chapa, borda, trav)
                                                    End If

                                                    ' When no block comes back, the front is skipped and
                                                    ' not recorded in ListaPecas.
                                                    If IsNothing(blocoExt) Then
                                                        GoTo Proximo
                                                    Else
                                                        ' From here the record, the group membership and
                                                        ' later handle checks refer to the inserted block.
                                                        bref = blocoExt
                                                        idHand = bref.Handle.ToString
                                                    End If

                                                    ' Modules named "XXX", and modules whose group was
                                                    ' not found, get no group membership. InsertAt(0)
                                                    ' places the block first in the group.
                                                    If Modulo <> "XXX" And flagDel = True Then
                                                        grp.InsertAt(0, bref.ObjectId)
                                                    End If

                                                Else
                                                    ' These are the same steps as the branch above. Only
                                                    ' the missing generic-file message differs: it
                                                    ' speaks of "peças" where the other says "frentes".
                                                    If Not IsNothing(ListaPecas.Find(Function(h As Pecas) h.Handle = idHand)) Then
                                                        GoTo Proximo
                                                    End If

                                                    flagEdit = False

                                                    Dim fileSTK As String = FindModelosPorta(cPorta, La.Replace("-", ""), Al)
                                                    If tipopta = 2 And System.IO.File.Exists(fileSTK) Then
                                                        Dim bnome As String = fileSTK.Substring(fileSTK.LastIndexOf("\") + 1)
                                                        Dim blk As String = bnome.Substring(0, bnome.LastIndexOf("."))
                                                        blknome = blk
                                                        Dim completePath As String = fileSTK
                                                        If File.Exists(completePath) Then
                                                        Else
                                                            MsgBox("O componente: " & vbCrLf & completePath & " não foi encontrado!" & vbCrLf &
                                                       "Algumas frentes não puderam ser atualizadas",
                                            MsgBoxStyle.Critical, "Alerta")
                                                            MAIN_TRANS.Abort()
                                                            GoTo Errado
                                                        End If
                                                        blocoExt = InsertFile(completePath, blknome, bref, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pposition, tipopta, chapa, borda, trav)
                                                    Else
                                                        blknome = "frente"
                                                        'Obtém o arquivo atual para renomenação
                                                        Dim DatabasePath As String = Globals.mpath
                                                        Dim completePath As String = DatabasePath & LCase("frente") & ".dwg"
                                                        If System.IO.File.Exists(completePath) Then
                                                        Else
                                                            MsgBox("O componente: " & vbCrLf & completePath & " não foi encontrado!" & vbCrLf &
                                                       "Algumas peças não puderam ser atualizadas",
                                            MsgBoxStyle.Critical, "Alerta")
                                                            MAIN_TRANS.Abort()
                                                            GoTo Errado
                                                        End If
                                                        blocoExt = InsertFile(completePath, blknome, bref, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pposition, tipopta, chapa, borda, trav)
                                                    End If

                                                    If IsNothing(blocoExt) Then
                                                        GoTo Proximo
                                                    Else
                                                        bref = blocoExt
                                                        idHand = bref.Handle.ToString
                                                    End If

                                                    If Modulo <> "XXX" And flagDel = True Then
                                                        grp.InsertAt(0, bref.ObjectId)
                                                    End If

                                                End If

                                                If flagMsg = True Then
                                                    MsgBox("Passou Insert: " & vbCr & "ppeca = New Pecas " & vbCr & "With ppeca" & vbCr & vbTab & ".Numero = " & ListaPecas.Count & vbCr & vbTab & ".Handle = " & idHand & vbCr & vbTab & ".Codigo = " & CodPeca & vbCr & vbTab & ".Descricao = " & DescriPeca & vbCr & vbTab & ".Base = " & La & vbCr & vbTab & ".Altura = " & Al & vbCr & vbTab & ".Esp = " & Pr & vbCr & vbTab & ".Layer = " & idlayer & vbCr & vbTab & ".Ch = " & Ch & vbCr & vbTab & ".Rex = " & Fex & vbCr & vbTab & ".Rin = " & Fin & vbCr & vbTab & ".F1 = " & F1 & vbCr & vbTab & ".F2 = " & F2 & vbCr & vbTab & ".F3 = " & F3 & vbCr & vbTab & ".F4 = " & F4 & vbCr & vbTab & ".Outros = " & outros & vbCr & vbTab & ".Rota = " & rota & vbCr & vbTab & ".FlagMat = " & flagMat & vbCr & vbTab & ".RevBordas = " & RevBordas & vbCr & vbTab & ".Borda2 = " & Borda2 & vbCr & "End With")
                                                End If

                                                ' Numero is the count before adding, so records are
                                                ' numbered from 0.
                                                Dim ppeca As Pecas = ListaPecas.Find(Function(h As Pecas) h.Handle = idHand)

                                                ' A record already stored under this handle is left
                                                ' as it is. Otherwise a new record is built from the
                                                ' values after banding and the material change.
                                                If IsNothing(ppeca) Then
                                                    ppeca = New Pecas
                                                    With ppeca
                                                        .Numero = ListaPecas.Count
                                                        .Handle = idHand
                                                        .Codigo = CodPeca
                                                        .Descricao = DescriPeca
                                                        .Base = CSng(La.Replace(".", ","))
                                                        .Altura = CSng(Al.Replace(".", ","))
                                                        ' Pr now holds the thickness computed from
                                                        ' GetPropMat, so Esp reflects the new panel and not
                                                        ' the PROFUNDIDADE attribute.
                                                        .Esp = CSng(Pr.Replace(".", ","))
                                                        .Layer = idlayer
                                                        .Ch = Ch
                                                        .Rex = Fex
                                                        .Rin = Fin
                                                        .F1 = F1
                                                        .F2 = F2
                                                        .F3 = F3
                                                        .F4 = F4
                                                        ' Outros, Rota, FlagMat, RevBordas and Borda2 are
                                                        ' the values read from the XData, or 0 when
                                                        ' UpdateMatsPecas ran.
                                                        .Outros = outros
                                                        .Rota = rota
                                                        .FlagMat = flagMat
                                                        .RevBordas = RevBordas
                                                        .Borda2 = Borda2
                                                    End With
                                                    ' After Add, Numero equals this record's index in
                                                    ' ListaPecas.
                                                    ListaPecas.Add(ppeca)
                                                End If

                                                If flagMsg = True Then
                                                    MsgBox("Passou add lista: " & XdataString)
                                                End If

                                                FrmLoad.LbCarregando.Text = CodPeca & "...Atualizando os materiais..."
                                                ' AplicaMatUpdate receives the inserted block and
                                                ' this pass's open transaction, so whatever it
                                                ' changes is committed or discarded together with
                                                ' the rest of the pass. pux is passed where other
                                                ' fields use the front's variables; Puxador was set
                                                ' to pux above, so both carry the same code.
                                                Call AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, Travessa, pux, pposition, qtrav, db, MAIN_TRANS, bref)

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
' Every skip of the second loop lands here: the handle check, the filters on name, module and
' tipo, the worktop rule, and a missing inserted block.
Proximo:
                    ' importante
                    Application.DoEvents()
                Next

                FrmLoad.LbCarregando.Text = "Validando alterações..."
                Application.DoEvents()

                ' All layer, XData, group and block changes of the second pass are committed
                ' together here.
                MAIN_TRANS.Commit()

            End Using
            End Using


        Catch ex As Exception
            ' Any exception ends the run. The second transaction is disposed without Commit, so
            ' none of its changes are kept, while the first pass was already committed.
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try

        ' "_ucs p" restores the previous UCS. The command is queued to run after this code
        ' returns, and it also runs after the Catch.
        doc.SendStringToExecute("_ucs p ", True, False, False)

        ' The loading form is closed on the normal path and after the Catch, once the UCS command
        ' has been queued.
        FrmLoad.Close()

' A GoTo out of the two Using blocks still disposes the aborted transaction and releases the
' document lock, as any exit from a Using block does.
Errado:
    End Sub

End Class
