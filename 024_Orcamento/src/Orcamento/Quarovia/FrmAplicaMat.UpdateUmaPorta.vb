' Applies one chosen set of chapa, borda, puxador and trav codes to every front block in a
' selection and replaces each front in the drawing. The material records are found in
' ListaMateriais once, before any drawing change, and their sizes and codes stay in shared form
' fields for the later steps. Inside one document lock and one transaction, each selected block
' reference is checked to be a front. Its attributes and stored xdata string are read into shared
' fields that are cleared per object, its edge values are recomputed from pos and the handle type,
' and it is moved to a layer named after cod. InsertPorta then places the replacement, whose xdata
' is rewritten and whose definition faces get materials by their own xdata tag, with ValorXdata
' pulling stored strings out of result buffers. None of the transaction's changes are kept unless
' the walk finishes and the transaction commits.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.IO
Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tipopta must hold numeric text, since it is compared with 1 and 3 and passed through CDbl
    ''' and CInt; text that is not numeric throws into the Catch at the end. pos is a starting value
    ''' that each object may adjust for itself. acSSPrompt.Value is walked directly, so a prompt
    ''' that returned no selection set fails on the first step and is reported by the same Catch.
    ''' </summary>
    Private Sub UpdateUmaPorta(cod As String, tipo As Integer, tipopta As String, chapa As String, borda As String, trav As String, pux As String, pos As Integer, dwg As String, qtrav As Integer, postrav As String, ByRef acSSPrompt As PromptSelectionResult)
        ' tipoPux stays 0 when no puxador record matches, so every tipoPux = 8 test below then
        ' fails and the other edge rules apply.
        Dim tipoPux As Integer
        Dim larg1 As Double
        Dim prof1 As Double
        Dim alt1 As Double
        ' mat is set only by the chapa lookup. Its Espessura gives the prof passed for every
        ' front, and when no chapa record matches, prof becomes "0".
        Dim mat As Materiais
        ' fe carries the three codes, and its verificachapa, verificaborda and verificaPux methods
        ' serve as the Find predicates against ListaMateriais.
        Dim fe As New Freeframe
        fe.Chapa = chapa
        fe.Borda = borda
        fe.Puxador = pux
        Try
            Dim LLine2 As Boolean = False
            Dim strXdata As String = String.Empty
            Dim posqtd As String = ""
            Dim j As Integer = 0
            Dim larg As String = String.Empty
            Dim alt As String = String.Empty
            Dim prof As String = String.Empty
            Dim ModRotation As String = String.Empty
            Dim lista2() As String
            Dim boolFrente As Boolean = False
            Dim ModuloFrente As String = Nothing
            Dim posBase As Integer = pos

            ' The lock covers the material creation as well as the drawing edits, and End Using
            ' releases it even when a check below leaves through Exit Sub.
            Using doc.LockDocument()
            'Inserção de material nas portas e gavetas
            Call SetMat(fe.Chapa, False)
            Call SetMat(fe.Borda, False)
            Call SetMat(trav, False)
            Call SetMat(fe.Puxador, False)
            Dim lista As Materiais
            ' On a String, <> Nothing is also False for "", so an empty code skips its lookup just
            ' as a missing one does. Find returns the first record the predicate accepts, or
            ' Nothing when none does.
            If fe.Chapa <> Nothing Then
                lista = ListaMateriais.Find(AddressOf fe.verificachapa)
                If Not IsNothing(lista) Then
                    mat = lista
                    ' Only the chapa material is created with the record's texture; the borda and
                    ' puxador calls below pass Nothing in its place.
                    Call CriaMat(lista.Codigo, lista.Textura, CInt(lista.Cor), lista.Glossness, lista.Reflectivity, lista.Transparecy, False)
                End If
            End If
            ' The borda record is read only when tipopta is 1. For any other type, dwgBorda,
            ' BordaLarg and the related shared fields keep whatever an earlier call left in them.
            If tipopta = 1 Then
                If fe.Borda <> Nothing Then
                    lista = ListaMateriais.Find(AddressOf fe.verificaborda)
                    If Not IsNothing(lista) Then
                        Call CriaMat(lista.Codigo, Nothing, CInt(lista.Cor), lista.Glossness, lista.Reflectivity, lista.Transparecy, False)
                        dwgBorda = lista.Dwg
                        ' A dwg entry of "0" or empty means no drawing file; any other entry is
                        ' taken as a file name and prefixed with filetex as it stands.
                        If dwgBorda = "0" Or dwgBorda = "" Then
                            dwgBorda = Nothing
                        Else
                            Dim bordalocal As String = CStr(dwgBorda)
                            dwgBorda = filetex & bordalocal
                        End If
                        ' Record sizes are divided by 10 and stored as Single, so a Base of 180
                        ' gives BordaLarg 18. aa and bb are scaled the same way, while cc, dd and
                        ' ee are copied unscaled.
                        BordaLarg = CSng(lista.Base / 10)
                        BordaAlto = CSng(lista.Altura / 10)
                        BordaEspe = CSng(lista.Espessura / 10)
                        aa = CSng(lista.aa / 10)
                        bb = CSng(lista.bb / 10)
                        cc = lista.cc
                        dd = lista.dd
                        ee = lista.ee
                    End If
                End If
            End If
            If fe.Puxador <> Nothing Then
                ' This follows the same pattern as the borda lookup, plus tipoPux from the
                ' record's Tipo, which picks the edge rules below. Unlike the borda lookup, this
                ' one runs for every tipopta.
                lista = ListaMateriais.Find(AddressOf fe.verificaPux)
                If Not IsNothing(lista) Then
                    Call CriaMat(lista.Codigo, Nothing, CInt(lista.Cor), lista.Glossness, lista.Reflectivity, lista.Transparecy, False)
                    dwgPux = lista.Dwg
                    tipoPux = lista.Tipo
                    If dwgPux = "0" Or dwgPux = "" Then
                        dwgPux = Nothing
                    Else
                        Dim puxlocal As String = CStr(dwgPux)
                        dwgPux = filetex & puxlocal
                    End If
                    ' These are scaled like the borda sizes: an Altura of 35 gives PuxAlto 3.5.
                    ' xaa and xbb are divided too; xcc to xff are copied as stored, and xff is
                    ' later compared with 1.
                    PuxLarg = CSng(lista.Base / 10)
                    PuxAlto = CSng(lista.Altura / 10)
                    PuxEspe = CSng(lista.Espessura / 10)
                    xaa = CSng(lista.aa / 10)
                    xbb = CSng(lista.bb / 10)
                    xcc = lista.cc
                    xdd = lista.dd
                    xee = lista.ee
                    xff = lista.ff
                End If
            End If
            ' One transaction covers every object in the selection. Each Exit Sub below leaves
            ' through End Using without Commit, so fronts already handled in this call are
            ' discarded along with the current one.
            Using trans As Transaction = db.TransactionManager.StartTransaction()
                Dim blkrecordId As ObjectId
                ' The group dictionary is opened for write so the group named by Modulo can be
                ' fetched and extended after each replacement.
                Dim DOMUSdictionary As DBDictionary = trans.GetObject(db.GroupDictionaryId, OpenMode.ForWrite)
                Dim acBlkTblRec As BlockTableRecord = trans.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
                Dim acBlkTbl As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForRead, False)
                Dim selecao As SelectionSet = acSSPrompt.Value
                For Each acSSObj As SelectedObject In selecao
                    ' IsDBNull is False for any selected object, so every entry is opened for
                    ' write. Only block references go further, and other entities are left
                    ' unchanged.
                    If Not IsDBNull(acSSObj) Then
                        Dim entselecionada As Entity = trans.GetObject(acSSObj.ObjectId, OpenMode.ForWrite)
                        flagFerr = False
                        ' DoEvents lets the form repaint between objects of a long selection.
                        Application.DoEvents()
                        If TypeOf entselecionada Is BlockReference Then
                            ' ModuloFrente is cleared here and set from cod only once the block
                            ' passes the front test below.
                            ModuloFrente = Nothing
                            blkref = entselecionada
                            Dim path As String
                            ' The handle, layer, id and name of the picked block go into shared
                            ' fields; idlayer is replaced later by the layer the front is moved
                            ' to.
                            idHand = entselecionada.Handle.ToString
                            idlayer = entselecionada.Layer.ToString
                            id = entselecionada.Id.ToString
                            blkrefnovo = Nothing
                            attCol = blkref.AttributeCollection
                            bName = blkref.Name
                            rb0 = blkref.XData 'obtem xdata associada as portas
                            rb1 = New ResultBuffer
                            strXdata = Nothing
                            boolFrente = False
                            flagCorr = False
                            flagFerr = False
                            Dim btrFrente As BlockTableRecord = trans.GetObject(acBlkTbl(blkref.Name), OpenMode.ForWrite)
                            'Limpa variaveis
                            Modulo = Nothing
                            ' These shared fields would otherwise carry the previous object's
                            ' values into this one. larg, alt, prof and CodPeca are not cleared,
                            ' so a block lacking one of those attributes keeps the value read from
                            ' the object before it.
                            Ch = Nothing
                            F1 = Nothing
                            F2 = Nothing
                            F3 = Nothing
                            F4 = Nothing
                            Fin = Nothing
                            Fex = Nothing
                            Tabela = Nothing
                            rota = Nothing
                            flagMat = Nothing
                            RevBordas = Nothing
                            DescriPeca = Nothing
                            XdataAju = String.Empty
                            XdataString = String.Empty
                            XdataCorr = String.Empty
                            XdataFerr = String.Empty
                            ' Only all-upper or all-lower tags match, so a tag spelled "Nome" is
                            ' ignored. When a tag occurs twice, the later attribute's text wins.
                            For Each att As ObjectId In attCol
                                attid = att
                                Dim attRef As AttributeReference
                                attRef = trans.GetObject(attid, OpenMode.ForWrite)
                                'obtem Modulo do armário
                                If attRef.Tag = "NOME" Or attRef.Tag = "nome" Then
                                    Modulo = attRef.TextString
                                End If
                                'obtem descrição peça
                                If attRef.Tag = "CODIGO" Or attRef.Tag = "codigo" Then
                                    CodPeca = attRef.TextString
                                End If
                                If attRef.Tag = "LARGURA" Or attRef.Tag = "largura" Then
                                    larg = attRef.TextString
                                End If
                                If attRef.Tag = "ALTURA" Or attRef.Tag = "altura" Then
                                    alt = attRef.TextString
                                End If
                                If attRef.Tag = "PROFUNDIDADE" Or attRef.Tag = "profundidade" Then
                                    prof = attRef.TextString
                                End If
                            Next
                            ' IsDBNull is False for Nothing and for any text, so the real tests
                            ' are the empty check and the case-sensitive "np" prefix. "np12"
                            ' passes, while "np", "NP12" and a block with no NOME attribute do
                            ' not. Each failure shows a message and ends the whole call,
                            ' discarding fronts already handled.
                            If Not IsDBNull(Modulo) Then
                                If Modulo <> "" Then
                                    If Modulo.ToString.Length > 2 Then
                                        If Modulo.ToString.Substring(0, 2) = "np" Then
                                            ' ModuloFrente comes from cod, not from the block, and
                                            ' becomes the suffix of the layer the front moves to.
                                            ModuloFrente = cod
                                            boolFrente = True
                                        Else
                                            boolFrente = False
                                            MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                        Exit Sub
                                    End If
                                    ' CODIGO is split at ';': "ptabrir_se;arm01" gives CodPeca
                                    ' "ptabrir_se" and replaces Modulo with "arm01", which then
                                    ' keys the group lookup and GetTipoMovel. Fields past the
                                    ' second are ignored.
                                    If CodPeca <> "" Then
                                        contlista3 = CodPeca.Split(";"c)
                                        If contlista3.Count > 1 Then
                                            CodPeca = contlista3(0)
                                            Modulo = contlista3(1)
                                            posqtd = GetTipoMovel(Modulo)
                                        End If
                                    End If
                                Else
                                    MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                    Exit Sub
                                End If
                            Else
                                MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                Exit Sub
                            End If
                            ' Forces pos to suit the furniture type of the module. Example: with
                            ' posqtd "inf", a pos of 0 or 2 becomes 1. With "sup", 0 or 1 becomes
                            ' 2. With "tot", 0 becomes 4. pos starts again from the value passed
                            ' in for every object, so a value forced here applies to this object
                            ' only.
                            pos = posBase
                            Select Case posqtd
                                Case "inf"
                                    If pos = 0 Or pos = 2 Then
                                        pos = 1
                                    End If
                                Case "sup"
                                    If pos = 0 Or pos = 1 Then
                                        pos = 2
                                    End If
                                Case "tot"
                                    If pos = 0 Then
                                        pos = 4
                                    End If
                                ' An unknown or empty posqtd leaves pos as passed in. This
                                ' includes a CODIGO value with no ';', because posqtd then keeps
                                ' its previous value.
                            End Select
                            'Obtem a posição
                            If blkref.Bounds.HasValue Then
                                ' The position and scale factors are passed to InsertPorta for the
                                ' replacement block.
                                larg1 = blkref.Position.X
                                prof1 = blkref.Position.Y
                                alt1 = blkref.Position.Z
                                Largura = blkref.ScaleFactors.X
                                Profundidade = blkref.ScaleFactors.Y
                                Espessura = blkref.ScaleFactors.Z
                                outros = 0
                            End If
                            path = Nothing
                            ' Blocks with no code, or named rede, trilhoinf or trilhosup, get no
                            ' change at all: no layer move, no replacement and no xdata update.
                            If CodPeca <> "" And bName <> "rede" And bName <> "trilhoinf" And bName <> "trilhosup" Then
                                If Not IsNothing(rb0) Then
                                    ' The buffer's text form is searched. For
                                    ' "(1001,tipoaju)(1000,tab01)", the text after the prefix is
                                    ' cut at its first ")", giving "tab01". A value that holds ")"
                                    ' is cut short at that point.
                                    If rb0.ToString.Contains("tipoaju") Then
                                        Dim xs0 As String = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)
                                        Dim xs1 As String = xs0.Substring(0, xs0.IndexOf(")"))
                                        ' Tabela names the table file read below and is written
                                        ' back as field 9; XdataAju keeps the same text.
                                        Tabela = Trim(xs1)
                                        XdataAju = Trim(xs1)
                                    End If
                                    ' The presence test uses the buffer's text, while the value
                                    ' itself comes from the typed values through ValorXdata.
                                    If rb0.ToString.Contains("DOMUS_ORCA_NOME") Then
                                        ' The value is the 1000 string that follows the
                                        ' application name, read whole (a ")" in it included).
                                        Dim xs1 As String = ValorXdata(rb0, "DOMUS_ORCA_NOME")
                                        ' XdataString first holds the stored string as read; it is
                                        ' overwritten by the rebuilt string once the edges are
                                        ' recomputed.
                                        XdataString = xs1
                                        ' The field order is the same as in the string written
                                        ' back below: 0 code, 1 Ch, 2 Fex, 3 Fin, 4 to 7 F1 to F4,
                                        ' 8 outros, 9 Tabela, 10 rota, 11 flagMat, 12 RevBordas,
                                        ' 13 DescriPeca, 14 a value written as 0, then trav,
                                        ' puxador, pos and qtrav.
                                        contlista = Split(xs1, ";")
                                        ' With confTampos 1, a piece whose code is tampo or
                                        ' espelho (trimmed, any case) is skipped when its stored
                                        ' string, or that string's first field, is also tampo or
                                        ' espelho. A skipped piece keeps its block, layer and
                                        ' xdata.
                                        If confTampos = 1 AndAlso ((LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") OrElse (LCase(Trim(xs1)) = "tampo" Or LCase(Trim(xs1)) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho")) Then
                                            Continue For
                                        End If
                                        ' At least nine fields are needed before any is read.
                                        ' Field 9 is passed over because Tabela comes from
                                        ' tipoaju, and fields from 10 on are read only when
                                        ' present. A shorter string leaves Ch, F1 to F4 and the
                                        ' later fields as cleared above, so they are written back
                                        ' empty.
                                        If contlista.Count > 8 Then
                                            Ch = contlista(1)
                                            Fex = contlista(2)
                                            Fin = contlista(3)
                                            F1 = contlista(4)
                                            F2 = contlista(5)
                                            F3 = contlista(6)
                                            F4 = contlista(7)
                                            outros = contlista(8)
                                            If contlista.Count > 10 Then
                                                rota = contlista(10)
                                            End If
                                            If contlista.Count > 11 Then
                                                flagMat = contlista(11)
                                            End If
                                            If contlista.Count > 12 Then
                                                RevBordas = contlista(12)
                                            End If
                                            If contlista.Count > 13 Then
                                                DescriPeca = contlista(13)
                                            End If
                                            ' Field 14 is always written back as 0, so after one
                                            ' update Borda2 reads "0"; an empty field is also
                                            ' taken as 0.
                                            If contlista.Count > 14 Then
                                                If contlista(14) = "" Then
                                                    Borda2 = 0
                                                Else
                                                    Borda2 = contlista(14)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' The table file sits in the parent of the application folder.
                                ' With the application in C:\App\bin and Tabela "tab01", the path
                                ' is C:\App\tab01.txt. The reader is closed as soon as the text is
                                ' read.
                                Dim LeituraTab As New StreamReader(My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & Tabela & ".txt")
                                ContentTabela = LeituraTab.ReadToEnd
                                LeituraTab.Close()
                                ItemTabela = ContentTabela.Split(vbCrLf)
                                ' These fixed line positions require the table file to have at
                                ' least 194 lines. A shorter file raises an
                                ' IndexOutOfRangeException, which the Catch below shows, and no
                                ' front is saved.
                                posInfH = ItemTabela(54)
                                posInfV = ItemTabela(55)
                                posSupH = ItemTabela(102)
                                posSupV = ItemTabela(103)
                                posTotH = ItemTabela(192)
                                posTotV = ItemTabela(193)
                                ' Rotation is kept as text here and turned back into a Double by
                                ' CDbl when InsertPorta is called.
                                ModRotation = blkref.Rotation
                                Dim bool_gab As Boolean = False
                                ' The dictionary indexer throws when no group is named Modulo.
                                ' bool_gab records the outcome, and the replacement is added to a
                                ' group only when one was found.
                                Try
                                    grp = trans.GetObject(DOMUSdictionary(Modulo), OpenMode.ForWrite)
                                    bool_gab = True
                                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                    bool_gab = False
                                End Try
                                ' Both branches rebuild F1 to F4 from pos and then set the same
                                ' fields. With tipopta 1, the pos rules need xff equal to 1 as
                                ' well as tipoPux 8, and when that test fails the edges keep the
                                ' stored values. Otherwise tipoPux 8 alone triggers them, and any
                                ' other handle maps each stored edge onto the new borda.
                                If CDbl(tipopta) = 1 Then
                                    Select Case pos
                                        Case 1
                                            ' Comparison binds tighter than And, so this reads
                                            ' (xff = 1) And (tipoPux = 8), with xff compared as a
                                            ' number when numeric and as the text "1" otherwise.
                                            ' Traced: borda "B2", xff 1 and tipoPux 8 give F1
                                            ' Nothing and F2 to F4 "B2".
                                            If xff = If(IsNumeric(xff), 1, "1") And tipoPux = 8 Then
                                                F1 = Nothing
                                                F2 = fe.Borda
                                                F3 = fe.Borda
                                                F4 = fe.Borda
                                            End If
                                        Case 2
                                            If xff = If(IsNumeric(xff), 1, "1") And tipoPux = 8 Then
                                                F1 = fe.Borda
                                                F2 = Nothing
                                                F3 = fe.Borda
                                                F4 = fe.Borda
                                            End If
                                        ' pos 3 depends on the code's suffix: ptabrir_se, _ie and
                                        ' _te clear F3, ptabrir_sd, _id and _td clear F4, and any
                                        ' other code leaves F1 to F4 as read.
                                        Case 3
                                            Select Case CodPeca
                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                                    If xff = If(IsNumeric(xff), 1, "1") And tipoPux = 8 Then
                                                        F1 = fe.Borda
                                                        F2 = fe.Borda
                                                        F3 = Nothing
                                                        F4 = fe.Borda
                                                    End If
                                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                                    If xff = If(IsNumeric(xff), 1, "1") And tipoPux = 8 Then
                                                        F1 = fe.Borda
                                                        F2 = fe.Borda
                                                        F3 = fe.Borda
                                                        F4 = Nothing
                                                    End If
                                            End Select
                                        ' pos 4 clears both F3 and F4 and gives F1 and F2 the new
                                        ' borda.
                                        Case 4
                                            If xff = If(IsNumeric(xff), 1, "1") And tipoPux = 8 Then
                                                F1 = fe.Borda
                                                F2 = fe.Borda
                                                F3 = Nothing
                                                F4 = Nothing
                                            End If
                                        ' pos 0, or any value outside 1 to 4, puts the new borda
                                        ' on all four edges with no xff or tipoPux test. pos 0
                                        ' only gets here when posqtd is none of inf, sup or tot.
                                        Case Else
                                            F1 = fe.Borda
                                            F2 = fe.Borda
                                            F3 = fe.Borda
                                            F4 = fe.Borda
                                    End Select
                                    ' Fex and Fin are emptied and Ch takes the new chapa, so the
                                    ' strings written below never carry the stored Fex or Fin.
                                    ModuloFrente = cod
                                    Ch = fe.Chapa
                                    Fin = ""
                                    Fex = ""
                                    Puxador = fe.Puxador
                                    travessa = trav
                                    ' prof becomes the chapa thickness divided by 10, as text in
                                    ' the current culture: an Espessura of 18 gives 1.8. This
                                    ' replaces the PROFUNDIDADE value before InsertPorta receives
                                    ' it.
                                    prof = CStr(If(mat IsNot Nothing, mat.Espessura / 10, 0))
                                    ' XdataString ends up with the same text as strXdata built
                                    ' later, since travessa and Puxador equal trav and fe.Puxador
                                    ' here.
                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & 0 & ";" & travessa & ";" & Puxador & ";" & pos & ";" & qtrav
                                Else
                                    Select Case pos
                                        Case 1
                                            If tipoPux = 8 Then
                                                F1 = Nothing
                                                F2 = fe.Borda
                                                F3 = fe.Borda
                                                F4 = fe.Borda
                                            Else
                                                ' With any other handle type, each edge that had a
                                                ' value takes the new borda and an empty one stays
                                                ' empty: F1 "B1" and F2 "" become fe.Borda and "".
                                                ' Nothing counts as empty in this test.
                                                F1 = If(F1 <> Nothing, fe.Borda, "")
                                                F2 = If(F2 <> Nothing, fe.Borda, "")
                                                F3 = If(F3 <> Nothing, fe.Borda, "")
                                                F4 = If(F4 <> Nothing, fe.Borda, "")
                                            End If
                                        Case 2
                                            If tipoPux = 8 Then
                                                F1 = fe.Borda
                                                F2 = Nothing
                                                F3 = fe.Borda
                                                F4 = fe.Borda
                                            Else
                                                F1 = If(F1 <> Nothing, fe.Borda, "")
                                                F2 = If(F2 <> Nothing, fe.Borda, "")
                                                F3 = If(F3 <> Nothing, fe.Borda, "")
                                                F4 = If(F4 <> Nothing, fe.Borda, "")
                                            End If
                                        Case 3
                                            Select Case CodPeca
                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                                    If tipoPux = 8 Then
                                                        F1 = fe.Borda
                                                        F2 = fe.Borda
                                                        F3 = Nothing
                                                        F4 = fe.Borda
                                                    Else
                                                        F1 = If(F1 <> Nothing, fe.Borda, "")
                                                        F2 = If(F2 <> Nothing, fe.Borda, "")
                                                        F3 = If(F3 <> Nothing, fe.Borda, "")
                                                        F4 = If(F4 <> Nothing, fe.Borda, "")
                                                    End If
                                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                                    If tipoPux = 8 Then
                                                        F1 = fe.Borda
                                                        F2 = fe.Borda
                                                        F3 = fe.Borda
                                                        F4 = Nothing
                                                    Else
                                                        F1 = If(F1 <> Nothing, fe.Borda, "")
                                                        F2 = If(F2 <> Nothing, fe.Borda, "")
                                                        F3 = If(F3 <> Nothing, fe.Borda, "")
                                                        F4 = If(F4 <> Nothing, fe.Borda, "")
                                                    End If
                                            End Select
                                        Case 4
                                            If tipoPux = 8 Then
                                                F1 = fe.Borda
                                                F2 = fe.Borda
                                                F3 = Nothing
                                                F4 = Nothing
                                            Else
                                                F1 = If(F1 <> Nothing, fe.Borda, "")
                                                F2 = If(F2 <> Nothing, fe.Borda, "")
                                                F3 = If(F3 <> Nothing, fe.Borda, "")
                                                F4 = If(F4 <> Nothing, fe.Borda, "")
                                            End If
                                        Case Else
                                            F1 = fe.Borda
                                            F2 = fe.Borda
                                            F3 = fe.Borda
                                            F4 = fe.Borda
                                    End Select
                                    ModuloFrente = cod
                                    Ch = fe.Chapa
                                    Fin = ""
                                    Fex = ""
                                    Puxador = fe.Puxador
                                    travessa = trav
                                    prof = CStr(If(mat IsNot Nothing, mat.Espessura / 10, 0))
                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & 0 & ";" & travessa & ";" & Puxador & ";" & pos & ";" & qtrav
                                End If
                                ' Modulo can be empty after the CODIGO split, as with
                                ' "ptabrir_se;", and then becomes "ARMARIO". The group lookup
                                ' above has already run with the empty name.
                                If Trim(Modulo) = Nothing Then
                                    Modulo = "ARMARIO"
                                End If
                                ' j counts the '$'-separated parts of the block name, so "a$b$c"
                                ' gives 3 and takes the first branch below, while "frente" gives
                                ' 1.
                                contlista2 = bName.Split("$"c)
                                j = contlista2.Count
                                lista2 = idlayer.Split("$"c)
                                ' Every object that reaches this point has boolFrente True, since
                                ' each other path above ends the call.
                                If boolFrente = True Then
                                    ' A layer "frentes$np01" with cod "np07" moves the front to
                                    ' "frentes$np07", which is made first when missing. Only parts
                                    ' 0 and 1 are used, so "a$b$c" turns into "a$np07". A front
                                    ' already on its cod layer stays where it is.
                                    If lista2.Count > 1 Then
                                        If lista2(1).ToString <> ModuloFrente Then
                                            Dim lypsel As LayerTable = CType(trans.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                                            If lypsel.Has(lista2(0) + "$" + ModuloFrente) Then
                                                blkref.Layer = lista2(0) + "$" + ModuloFrente
                                            Else
                                                Dim ltr As New LayerTableRecord

                                                If Not lypsel.IsWriteEnabled Then lypsel.UpgradeOpen()
                                                ' Give the layer a name
                                                ltr.Name = lista2(0) + "$" + ModuloFrente
                                                ' The new layer takes the entity's own colour, which
                                                ' can be a by-layer value rather than a fixed one.
                                                ltr.Color = entselecionada.Color
                                                ' Append the new layer to the Layer table and the transaction
                                                lypsel.Add(ltr)
                                                ' The new record has to be registered with the
                                                ' transaction as well as added to the table for it
                                                ' to be saved at commit.
                                                trans.AddNewlyCreatedDBObject(ltr, True)
                                                blkref.Layer = ltr.Name
                                            End If
                                        End If
                                    Else
                                        ' The layer name has no '$'. If "<layer>$<ModuloFrente>"
                                        ' does not exist yet, it is made with the colour of the
                                        ' existing layer and only this front moves to it.
                                        Dim lypsel As LayerTable = CType(trans.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                                        If lypsel.Has(entselecionada.Layer + "$" + ModuloFrente) Then
                                            blkref.Layer = entselecionada.Layer + "$" + ModuloFrente
                                        Else
                                            ' The existing layer record is opened only to copy its
                                            ' colour onto the new one.
                                            Dim lypsel_id As ObjectId = lypsel(entselecionada.Layer)
                                            Dim ltrExistente As LayerTableRecord = CType(trans.GetObject(lypsel_id, OpenMode.ForRead), LayerTableRecord)
                                            Dim ltrNova As New LayerTableRecord
                                            ltrNova.Name = entselecionada.Layer + "$" + ModuloFrente
                                            ltrNova.Color = ltrExistente.Color
                                            lypsel.Add(ltrNova)
                                            trans.AddNewlyCreatedDBObject(ltrNova, True)
                                            blkref.Layer = ltrNova.Name
                                        End If
                                    End If
                                End If
                                ' From here, idlayer is the layer after the move, and that is the
                                ' layer InsertPorta receives.
                                idlayer = blkref.Layer
                                ' Both branches replace the front the same way. This one, for
                                ' names with at least two '$', first skips any front whose block
                                ' name contains its layer name, case ignored. A skipped front
                                ' keeps the layer move above, which the commit saves.
                                If j > 2 Then
                                    If LCase(bName).Contains(LCase(idlayer)) Then
                                        Continue For
                                    End If
                                    ' The model lookup drops every '-' from the width, so "-600"
                                    ' is passed as "600". Only tipopta 3 with an existing model
                                    ' file uses that model; every other case uses frente.dwg under
                                    ' mpath.
                                    Dim pfpathef As String = FindModelosPorta(ModuloFrente, larg.Replace("-", ""), alt)
                                    If tipopta = 3 And IO.File.Exists(pfpathef) Then
                                        ' The block name is the file name without its extension:
                                        ' "C:\mod\pt60x70.dwg" gives "pt60x70".
                                        Dim nadwg As String = pfpathef.Substring(pfpathef.LastIndexOf("\") + 1)
                                        blknome = nadwg.Substring(0, nadwg.LastIndexOf("."))
                                        path = pfpathef
                                        If Not File.Exists(path) Then
                                            MsgBox("O componente: " & vbCrLf & path & " não foi encontrado!" & vbCrLf & "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            ' Abort discards everything done through this
                                            ' transaction in the call, including fronts already
                                            ' replaced, before the method returns.
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        ' InsertPorta receives the old reference with its
                                        ' position, scale, rotation, layer, sizes and all codes,
                                        ' and its result takes the place of blkref from here on.
                                        blkrefnovo = InsertPorta(db, trans, acBlkTbl, acBlkTblRec, larg1, prof1, alt1, Largura, Profundidade, Espessura, CDbl(ModRotation), path, blknome, idlayer, blkref, ModuloFrente, larg, alt, prof, CodPeca & ";" & Modulo, fe.Puxador, tipoPux, pos, CInt(tipopta), fe.Chapa, fe.Borda, trav)
                                        blkref = blkrefnovo
                                    Else
                                        blknome = "frente"
                                        ' mpath is used as a prefix unchanged, so it must end with
                                        ' a separator: "C:\mod\" gives "C:\mod\frente.dwg".
                                        path = mpath & LCase("frente") & ".dwg"
                                        If Not File.Exists(path) Then
                                            MsgBox("O componente: " & vbCrLf & path & " não foi encontrado!" & vbCrLf & "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blkrefnovo = InsertPorta(db, trans, acBlkTbl, acBlkTblRec, larg1, prof1, alt1, Largura, Profundidade, Espessura, CDbl(ModRotation), path, blknome, idlayer, blkref, ModuloFrente, larg, alt, prof, CodPeca & ";" & Modulo, fe.Puxador, tipoPux, pos, CInt(tipopta), fe.Chapa, fe.Borda, trav)
                                        blkref = blkrefnovo
                                    End If
                                    ' A Nothing result from InsertPorta skips the group, xdata and
                                    ' material steps for this object.
                                    If IsNothing(blkref) Then
                                        Continue For
                                    End If
                                    blkrecordId = blkref.ObjectId
                                    'Verifica se a frente não pertence ao módulo de Ferragem conjunta (frente vai ser removida, para instalar apenas a ferragem)
                                    If Modulo <> "XXX" And bool_gab = True Then
                                        grp.InsertAt(0, blkrecordId)
                                    End If
                                Else
                                    ' This is the same replacement as above, without the
                                    ' block-name test; only the wording of the missing-file
                                    ' message differs.
                                    Dim pfpathef As String = FindModelosPorta(ModuloFrente, larg.Replace("-", ""), alt)
                                    If tipopta = 3 And IO.File.Exists(pfpathef) Then
                                        Dim nadwg As String = pfpathef.Substring(pfpathef.LastIndexOf("\") + 1)
                                        blknome = nadwg.Substring(0, nadwg.LastIndexOf("."))
                                        path = pfpathef
                                        If Not File.Exists(path) Then
                                            MsgBox("O componente: " & vbCrLf & path & " não foi encontrado!" & vbCrLf & "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blkrefnovo = InsertPorta(db, trans, acBlkTbl, acBlkTblRec, larg1, prof1, alt1, Largura, Profundidade, Espessura, CDbl(ModRotation), path, blknome, idlayer, blkref, ModuloFrente, larg, alt, prof, CodPeca & ";" & Modulo, fe.Puxador, tipoPux, pos, CInt(tipopta), fe.Chapa, fe.Borda, trav)
                                        blkref = blkrefnovo
                                    Else
                                        blknome = "frente"
                                        path = mpath & LCase("frente") & ".dwg"
                                        If Not File.Exists(path) Then
                                            MsgBox("O componente: " & vbCrLf & path & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blkrefnovo = InsertPorta(db, trans, acBlkTbl, acBlkTblRec, larg1, prof1, alt1, Largura, Profundidade, Espessura, CDbl(ModRotation), path, blknome, idlayer, blkref, ModuloFrente, larg, alt, prof, CodPeca & ";" & Modulo, fe.Puxador, tipoPux, pos, CInt(tipopta), fe.Chapa, fe.Borda, trav)
                                        blkref = blkrefnovo
                                    End If
                                    If IsNothing(blkref) Then
                                        Continue For
                                    End If
                                    blkrecordId = blkref.ObjectId
                                    'Verifica se a frente não pertence ao módulo de Ferragem conjunta (frente vai ser removida, para instalar apenas a ferragem)
                                    If Modulo <> "XXX" And bool_gab = True Then
                                        grp.InsertAt(0, blkrecordId)
                                    End If
                                End If
                                'Atualiza XDATA
                                strXdata = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & 0 & ";" & trav & ";" & fe.Puxador & ";" & pos & ";" & qtrav
                                rb1 = New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"), New TypedValue(1000, strXdata))
                                blkref.XData = rb1
                                ' The faces changed below belong to the block definition and to
                                ' definitions nested one level inside it, so every reference
                                ' sharing those definitions shows the new materials. Deeper levels
                                ' are not visited.
                                Dim btr0 As BlockTableRecord = blkref.BlockTableRecord.GetObject(OpenMode.ForWrite)
                                For Each objId_ As ObjectId In btr0
                                    Dim ent As Entity = trans.GetObject(objId_, OpenMode.ForWrite)
                                    If TypeOf ent Is BlockReference Then
                                        Dim btr As BlockTableRecord = CType(ent, BlockReference).BlockTableRecord.GetObject(OpenMode.ForWrite)
                                        For Each objId As ObjectId In btr
                                            Dim ent1 As Entity = trans.GetObject(objId, OpenMode.ForWrite)
                                            ' Only Face entities that carry xdata are changed; any
                                            ' other entity in the nested definition is left as it
                                            ' is.
                                            If TypeOf ent1 Is Face Then
                                                Dim objFace As Face = CType(ent1, Face)
                                                rb = objFace.XData
                                                rb2 = New ResultBuffer
                                                Dim ref As String = Nothing
                                                contlista = Nothing
                                                If Not IsNothing(rb) Then
                                                    Dim iterator3 As ResultBufferEnumerator
                                                    iterator3 = rb.GetEnumerator()
                                                    ' The walk starts tagging at the 1001 application
                                                    ' name tested below. Each following 1000 string sets
                                                    ' ref from its first ';' field, and the first fex,
                                                    ' fin or f1 to f4 tag ends the tagging. Example: a
                                                    ' face holding "f2;frentes$np01" gets material F2
                                                    ' and new xdata "f2;" plus the front's current
                                                    ' layer.
                                                    While iterator3.MoveNext()
                                                        Dim typedValue3 As TypedValue
                                                        typedValue3 = iterator3.Current
                                                        If typedValue3.TypeCode = 1001 And typedValue3.Value.ToString = "DOMUS" Then
                                                            ' LLine2 is declared once for the call and not reset
                                                            ' per face, so a tag left open at the end of one
                                                            ' face's buffer still applies to the next face's
                                                            ' first 1000 string.
                                                            LLine2 = True
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And LLine2 = True Then
                                                            contlista2 = Trim(typedValue3.Value.ToString).Split(";"c)
                                                            ref = contlista2(0)
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And ref = "fex" And LLine2 = True Then
                                                            ' rb2 keeps the tag and pairs it with the front's
                                                            ' layer as moved above, since entselecionada is the
                                                            ' same object the layer was set on.
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            ' Fex was emptied above, so a fex face takes Ch with
                                                            ' line feeds removed and trimmed, plus "H" when rota
                                                            ' is 1: Ch "CH18" with rota 1 gives "CH18H". With Ch
                                                            ' empty too, no material is set and the walk goes
                                                            ' on.
                                                            If Fex <> "" Then
                                                                ent1.Material = Fex & If(rota = 1, "H", "")
                                                                Exit While
                                                            ElseIf Ch <> "" Then
                                                                ent1.Material = Trim(Ch.Replace(vbLf, "")) & If(rota = 1, "H", "")
                                                                Exit While
                                                            End If
                                                        End If
                                                        ' fin works like fex but uses Fin, which is also
                                                        ' empty here, so a fin face takes Ch the same way.
                                                        If typedValue3.TypeCode = 1000 And ref = "fin" And LLine2 = True Then
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            If Fin <> "" Then
                                                                ent1.Material = Fin & If(rota = 1, "H", "")
                                                                Exit While
                                                            ElseIf Ch <> "" Then
                                                                ent1.Material = Trim(Ch.Replace(vbLf, "")) & If(rota = 1, "H", "")
                                                                Exit While
                                                            End If
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And ref = "f1" And LLine2 = True Then
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            ' An edge face takes Fex only when RevBordas is 1
                                                            ' and Fex has text; otherwise it takes F1 when F1
                                                            ' has a value. An empty F1 leaves the face's
                                                            ' material unchanged, while rb2 still records the
                                                            ' tag.
                                                            If Fex <> "" And RevBordas = 1 Then
                                                                ent1.Material = Fex
                                                                Exit While
                                                            ElseIf F1 <> "" Then
                                                                ent1.Material = F1
                                                                Exit While
                                                            End If
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And ref = "f2" And LLine2 = True Then
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            If Fex <> "" And RevBordas = 1 Then
                                                                ent1.Material = Fex
                                                                Exit While
                                                            ElseIf F2 <> "" Then
                                                                ent1.Material = F2
                                                                Exit While
                                                            End If
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And ref = "f3" And LLine2 = True Then
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            If Fex <> "" And RevBordas = 1 Then
                                                                ent1.Material = Fex
                                                                Exit While
                                                            ElseIf F3 <> "" Then
                                                                ent1.Material = F3
                                                                Exit While
                                                            End If
                                                        End If
                                                        If typedValue3.TypeCode = 1000 And ref = "f4" And LLine2 = True Then
                                                            rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                            LLine2 = False
                                                            If Fex <> "" And RevBordas = 1 Then
                                                                ent1.Material = Fex
                                                                Exit While
                                                            ElseIf F4 <> "" Then
                                                                ent1.Material = F4
                                                                Exit While
                                                            End If
                                                        End If
                                                    End While
                                                    ' The face's xdata is replaced by rb2, which stays
                                                    ' empty when no fex, fin or f1 to f4 tag was met.
                                                    objFace.XData = rb2
                                                End If
                                            End If
                                        Next
                                    ElseIf TypeOf ent Is Face Then
                                        ' Faces placed directly in the front's definition get the
                                        ' same tag walk and material rules as the nested ones
                                        ' above.
                                        Dim objFace As Face = CType(ent, Face)
                                        rb = objFace.XData
                                        rb2 = New ResultBuffer
                                        Dim ref As String = Nothing
                                        contlista = Nothing
                                        If Not IsNothing(rb) Then
                                            Dim iterator3 As ResultBufferEnumerator
                                            iterator3 = rb.GetEnumerator()
                                            While iterator3.MoveNext()
                                                Dim typedValue3 As TypedValue
                                                typedValue3 = iterator3.Current
                                                If typedValue3.TypeCode = 1001 And typedValue3.Value.ToString = "DOMUS" Then
                                                    LLine2 = True
                                                End If
                                                If typedValue3.TypeCode = 1000 And LLine2 = True Then
                                                    contlista2 = Trim(typedValue3.Value.ToString).Split(";"c)
                                                    ref = contlista2(0)
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "fex" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fex <> "" Then
                                                        ent.Material = Fex & If(rota = 1, "H", "")
                                                        Exit While
                                                    ElseIf Ch <> "" Then
                                                        ent.Material = Trim(Ch.Replace(vbLf, "")) & If(rota = 1, "H", "")
                                                        Exit While
                                                    End If
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "fin" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fin <> "" Then
                                                        ent.Material = Fin & If(rota = 1, "H", "")
                                                        Exit While
                                                    ElseIf Ch <> "" Then
                                                        ent.Material = Trim(Ch.Replace(vbLf, "")) & If(rota = 1, "H", "")
                                                        Exit While
                                                    End If
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "f1" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fex <> "" And RevBordas = 1 Then
                                                        ent.Material = Fex
                                                        Exit While
                                                    ElseIf F1 <> "" Then
                                                        ent.Material = F1
                                                        Exit While
                                                    End If
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "f2" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fex <> "" And RevBordas = 1 Then
                                                        ent.Material = Fex
                                                        Exit While
                                                    ElseIf F2 <> "" Then
                                                        ent.Material = F2
                                                        Exit While
                                                    End If
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "f3" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fex <> "" And RevBordas = 1 Then
                                                        ent.Material = Fex
                                                        Exit While
                                                    ElseIf F3 <> "" Then
                                                        ent.Material = F3
                                                        Exit While
                                                    End If
                                                End If
                                                If typedValue3.TypeCode = 1000 And ref = "f4" And LLine2 = True Then
                                                    rb2 = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, ref & ";" & entselecionada.Layer))
                                                    LLine2 = False
                                                    If Fex <> "" And RevBordas = 1 Then
                                                        ent.Material = Fex
                                                        Exit While
                                                    ElseIf F4 <> "" Then
                                                        ent.Material = F4
                                                        Exit While
                                                    End If
                                                End If
                                            End While
                                            objFace.XData = rb2
                                        End If
                                    End If
                                    ' DoEvents runs after each entity of the definition so the
                                    ' form keeps responding during long updates.
                                    Application.DoEvents()
                                Next
                            End If
                        End If
                    End If
                Next
                ' Commit runs only after the whole selection is handled; an exception or Exit Sub
                ' before this point keeps none of this transaction's changes.
                trans.Commit()
            End Using
            End Using
        Catch ex As System.Exception
            ' Any exception, such as a missing table file when the front has no tipoaju entry,
            ' is shown here. The transaction is disposed without commit.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The 1000 string that follows the application name app in rb, whole (a ")" in it
    ''' included), or "" when there is none.
    ''' </summary>
    Public Shared Function ValorXdata(ByVal rb As ResultBuffer, ByVal app As String) As String
        ' AsArray gives the values in order, so each 1001 entry can be checked together with the
        ' one after it.
        Dim valores As TypedValue() = rb.AsArray()
        ' The loop ends one short of the last value because a match needs a following entry; a
        ' single-value buffer, or a name in last place, gives "".
        For i As Integer = 0 To valores.Length - 2
            ' Only a 1000 string right after the name counts: for (1001,app)(1070,5)(1000,x) the
            ' result is "". With two matching names, the first one followed by a 1000 string wins.
            If valores(i).TypeCode = 1001 AndAlso CStr(valores(i).Value) = app AndAlso valores(i + 1).TypeCode = 1000 Then
                Return CStr(valores(i + 1).Value)
            End If
        Next
        ' The caller above splits "" into one empty field, which fails the nine-field test and
        ' leaves the edge fields as cleared.
        Return ""
    End Function

End Class
End Namespace
