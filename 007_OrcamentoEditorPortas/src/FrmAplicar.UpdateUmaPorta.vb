' Re-applies a chosen front configuration (panel, edge, rail and handle codes) to the block
' references of an AutoCAD selection, re-inserting each front from a drawing file. Before the
' transaction it prepares materials and copies the edge, handle and terminal records from
' ListaMateriais into form-level fields, which the loop then reads (tipopux and xff drive the edge
' rules). Inside one transaction each selected block is recognised by its NOME attribute starting
' with "np". For each such block the code rebuilds the FERRAGENS xdata and decides which of the
' four edge slots get the edge code. It then moves the block to a layer named after the code and
' panel, swaps the reference through InsertFile and finishes with AplicaMatUpdate. Per-front state
' lives in shared fields, cleared before each block's attributes are read and again at
' ProximaFrente, and nothing is saved until the single Commit after the loop.
Imports System.IO
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.EditorInput

Partial Public Class FrmAplicar
    Inherits System.Windows.Forms.Form

    'Die Update Database für Neu montierte Frente
    'Fast identische Routine zum "Update Database" für Selection
    'hier jedoch zwangsläufig nur mit Block Insert!
    Private Sub UpdateUmaPorta(cod As String, tipo As Integer, tipopta As String, chapa As String, borda As String, trav As String, pux As String, pos As Integer, dwg As String, qtrav As Integer, postrav As String,
                               ByRef acSSPrompt As PromptSelectionResult)
        ' Any System.Exception raised below, such as a missing table file or a split array shorter
        ' than an index, ends in the Catch at the bottom. By then the transaction has been
        ' disposed without Commit, so no change from this selection is kept.
        Try
            ' pta starts as the caller's position and changes only when pos is 0, where the module
            ' type picks a default. pta is what InsertFile and AplicaMatUpdate receive, while the
            ' edge rules further down still branch on pos itself.
            Dim pta As Integer = pos
            'Lock document for addressing
            Using doc.LockDocument()

            'GET MATERIALCODE SELECTED DROPDOWN
            PopCodigoTipo()
            ' Line feeds are stripped from the four codes so they can equal Materiais.Codigo in
            ' the Find calls below and compose cleanly into the layer name and the rebuilt xdata
            ' string.
            chapa = chapa.Replace(vbLf, "")
            borda = borda.Replace(vbLf, "")
            trav = trav.Replace(vbLf, "")
            pux = pux.Replace(vbLf, "")

            ' Each code goes through SetMat first, even when it is empty, and only afterwards are
            ' records looked up, so SetMat always runs before any CriaMat call in this method.
            SetMat(chapa, False)
            SetMat(borda, False)
            SetMat(trav, False)
            SetMat(pux, False)
            ' In VB a String compared with Nothing is equal when it is empty too, so both a null
            ' and an empty panel code skip the lookup. Find returns the first record with that
            ' Codigo, and its texture, colour and surface values go to CriaMat; with no match
            ' nothing is created and the update still goes on with the bare code.
            If Not chapa = Nothing Then
                Dim teste = ListaMateriais.Find(Function(o As Materiais) o.Codigo = chapa)

                If Not IsNothing(teste) Then
                    CriaMat(teste.Codigo, teste.Textura, CInt(teste.Cor), teste.Glossness, teste.Reflectivity, teste.Transparecy, False, False)
                End If

            End If

            ' For front type 1 the edge code is not created as a material. Its record instead
            ' supplies a profile drawing and dimensions held in form fields. For any other type
            ' the edge is created with CriaMat exactly like the panel.
            If tipopta = 1 Then
                If Not borda = Nothing Then
                    Dim teste = ListaMateriais.Find(Function(o As Materiais) o.Codigo = borda)
                    If Not IsNothing(teste) Then

                        ' A Dwg value of "0" or "" means no profile drawing, so dwgBorda becomes
                        ' Nothing. Any other value is prefixed with filetex, e.g. filetex &
                        ' "perfil.dwg".
                        dwgBorda = teste.Dwg
                        If dwgBorda = "0" Or dwgBorda = "" Then
                            dwgBorda = Nothing
                        Else
                            Dim tex = dwgBorda
                            dwgBorda = filetex & tex
                        End If
                        ' Base, Altura, Espessura, aa and bb are divided by 10, while cc, dd and
                        ' ee are copied unscaled; a record with Base 180 gives BordaLarg 18. If
                        ' the code has no record, these fields keep whatever an earlier call left
                        ' in them.
                        BordaLarg = teste.Base / 10
                        BordaAlto = teste.Altura / 10
                        BordaEspe = teste.Espessura / 10
                        aa = teste.aa / 10
                        bb = teste.bb / 10
                        cc = teste.cc
                        dd = teste.dd
                        ee = teste.ee

                    End If
                End If
            Else
                If Not borda = Nothing Then
                    Dim teste = ListaMateriais.Find(Function(o As Materiais) o.Codigo = borda)
                    If Not IsNothing(teste) Then
                        CriaMat(teste.Codigo, teste.Textura, CInt(teste.Cor), teste.Glossness, teste.Reflectivity, teste.Transparecy, False, False)
                    End If
                End If
            End If

            ' The handle record is read like the edge one, plus tipopux from Tipo and terminal
            ' from Link1. Here ee is divided by 10 as well, and ff is copied. An empty handle code
            ' or one without a record leaves tipopux, xff and the other handle fields from a
            ' previous call, and those still steer the edge rules in the loop.
            If Not pux = Nothing Then
                Dim teste = ListaMateriais.Find(Function(o As Materiais) o.Codigo = pux)
                If Not IsNothing(teste) Then

                    dwgPux = teste.Dwg
                    tipopux = teste.Tipo
                    terminal = teste.Link1
                    If dwgPux = "0" Or dwgPux = "" Then
                        dwgPux = Nothing
                    Else
                        Dim tex = dwgPux
                        dwgPux = filetex & tex
                    End If
                    PuxLarg = teste.Base / 10
                    PuxAlto = teste.Altura / 10
                    PuxEspe = teste.Espessura / 10
                    xaa = teste.aa / 10
                    xbb = teste.bb / 10
                    xcc = teste.cc
                    xdd = teste.dd
                    xee = teste.ee / 10
                    xff = teste.ff

                    ' When the handle record links to another code, that code also goes through
                    ' SetMat. Its own record fills the terminal drawing path and the z-fields with
                    ' the same scaling as the handle (aa, bb and ee divided by 10).
                    If Not terminal = "" Then
                        SetMat(terminal, False)
                        Dim teste2 = ListaMateriais.Find(Function(o As Materiais) o.Codigo = terminal)
                        If Not IsNothing(teste2) Then
                            dwgterminal = filetex & teste2.Dwg
                            zaa = teste2.aa / 10
                            zbb = teste2.bb / 10
                            zcc = teste2.cc
                            zdd = teste2.dd
                            zee = teste2.ee / 10
                            zff = teste2.ff
                        End If
                    End If
                End If
            End If

            ' One transaction covers the whole selection: entity edits, new layers and inserted
            ' blocks are committed together after the loop. Any Exit Sub before that disposes it
            ' uncommitted, which also discards the fronts already handled earlier in the same
            ' selection.
            Using trans As Transaction = db.TransactionManager.StartTransaction()
                ' These three objects are stored in form-level fields rather than locals and
                ' opened for write. Within this method only GRDICTIONARY is read, for the group
                ' lookup by Modulo. Objects obtained through a transaction are not usable after it
                ' is disposed.
                GRDICTIONARY = CType(trans.GetObject(db.GroupDictionaryId, OpenMode.ForWrite), DBDictionary)
                MODEL_SPACE = CType(trans.GetObject(db.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
                MAIN_BT = CType(trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False), BlockTable)

                If IsDBNull(acSSPrompt) Then
                    MsgBox("Porta não selecionada!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' The selection result is only read here; each selected ObjectId is opened for
                ' write through the same transaction.
                Dim acSSet As SelectionSet = acSSPrompt.Value

                'Step through the objects in the selection set
                For Each acSSObj As SelectedObject In acSSet
                    ' Check to make sure a valid SelectedObject object was returned
                    If Not IsDBNull(acSSObj) Then
                        'Open the selected object for write
                        Dim acEnt As Autodesk.AutoCAD.DatabaseServices.Entity = trans.GetObject(acSSObj.ObjectId,
                                                                                                OpenMode.ForWrite)
                        ' DoEvents lets the form handle pending window messages between objects,
                        ' so the UI can repaint during a long selection. It runs while the lock is
                        ' held and the transaction is open.
                        flagFerr = False
                        Windows.Forms.Application.DoEvents()

                        'TEMOS QUE RECONHECER SE É PORTA OU GAVETA
                        If TypeOf acEnt Is BlockReference Then

                            ' Before the attributes are read, the fields describing the current
                            ' front are cleared so the previous object's values don't leak into
                            ' this one. CodPeca is cleared at ProximaFrente, but La, Al, Pr and
                            ' TipoModulo are not reset here. They carry over when a block lacks
                            ' the matching attribute or its CODIGO has no ";".
                            cPorta = Nothing
                            Dim blRef As BlockReference = acEnt
                            ' idlayer keeps the block's current layer name, whose first
                            ' "$"-segment becomes the prefix of the new layer below.
                            idHand = blRef.Handle.ToString
                            idlayer = blRef.Layer.ToString

                            id = blRef.Id.ToString
                            Dim Attributes As AttributeCollection = blRef.AttributeCollection
                            bName = blRef.Name
                            Dim xdata As ResultBuffer = blRef.XData
                            Dim novoBuffer As ResultBuffer = New ResultBuffer
                            nvalxdata = Nothing
                            flag3 = False
                            flagPorta = False
                            flagCorr = False
                            flagFerr = False
                            Modulo = Nothing
                            Ch = Nothing
                            F1 = Nothing
                            F2 = Nothing
                            F3 = Nothing
                            F4 = Nothing
                            Fin = Nothing
                            Fex = Nothing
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

                            ''XDados do Modulo
                            For Each objID As Object In Attributes
                                ' Tags are matched only in all-upper or all-lower case, so a tag
                                ' such as "Nome" is ignored. If a tag repeats in the same block,
                                ' the last attribute read wins. The texts are kept as read; La and
                                ' Al are converted to numbers only later.
                                Dim Id2 As ObjectId = objID

                                Dim attRef As DBObject = trans.GetObject(Id2, OpenMode.ForWrite)
                                Dim att As AttributeReference = CType(attRef, AttributeReference)
                                Dim attdef As AttributeDefinition = New AttributeDefinition

                                If att.Tag = "NOME" Or att.Tag = "nome" Then
                                    Modulo = att.TextString
                                End If
                                If att.Tag = "CODIGO" Or att.Tag = "codigo" Then
                                    CodPeca = att.TextString
                                End If

                                If att.Tag = "LARGURA" Or att.Tag = "largura" Then
                                    La = att.TextString
                                End If

                                If att.Tag = "ALTURA" Or att.Tag = "altura" Then
                                    Al = att.TextString
                                End If
                                If att.Tag = "PROFUNDIDADE" Or att.Tag = "profundidade" Then
                                    Pr = att.TextString
                                End If
                                attdef.Dispose()
                            Next
                            ''XDados do Modulo
                            If Not IsDBNull(Modulo) Then
                                If Not Modulo = "" Then
                                    If Modulo.ToString.Length > 2 Then
                                        If Modulo.ToString.Substring(0, 2) = "np" Then
                                            cPorta = cod
                                            flagPorta = True
                                        Else
                                            flagPorta = False
                                            MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Frente inváida! Selecione uma porta ou gaveta.", MsgBoxStyle.Exclamation)
                                        Exit Sub
                                    End If
                                    ' When CODIGO holds "code;module", e.g. "ptabrir_se;gabinete",
                                    ' CodPeca becomes "ptabrir_se", Modulo becomes "gabinete" and
                                    ' TipoModulo comes from FindTipoMovel on that name. Without a
                                    ' ";" Modulo stays the NOME text and TipoModulo keeps its
                                    ' previous value.
                                    If Not CodPeca = "" Then
                                        contlista3 = CodPeca.Split(";")

                                        If contlista3.Count > 1 Then
                                            CodPeca = contlista3(0)
                                            Modulo = contlista3(1)
                                            TipoModulo = FindTipoMovel(Modulo)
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
                            ' The default position applies only when the caller passed pos 0:
                            ' "inf" gives pta 1, "sup" gives 2 and "tot" gives 4. Any other module
                            ' type, or a nonzero pos, leaves pta equal to pos.
                            Select Case TipoModulo
                                Case "inf"
                                    If pos = 0 Then
                                        pta = 1
                                    End If

                                Case "sup"
                                    If pos = 0 Then
                                        pta = 2
                                    End If
                                Case "tot"
                                    If pos = 0 Then
                                        pta = 4
                                    End If
                            End Select


                            ' XDados da Peça
                            If Not CodPeca = "" And Not bName = "rede" And Not bName = "trilhoinf" And Not bName = "trilhosup" Then

                                If Not IsNothing(xdata) Then

                                    If xdata.ToString.Contains("tipoaju") Then
                                        ' The table name is the text after its marker, up to the
                                        ' first ")" in the buffer's text form. A value that
                                        ' contains ")" is cut short at that point.
                                        Dim xDax = xdata.ToString.Substring(xdata.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                        Dim selected As String = xDax.Substring(0, xDax.IndexOf(")"))
                                        ' The name found here becomes Tabela, which names the text
                                        ' file read further down; when the block has no such
                                        ' entry, Tabela stays Nothing.
                                        Tabela = Trim(selected)
                                        XdataAju = Trim(selected)
                                    End If

                                    ' ValorXdata returns the value stored under DOMUS_ORCA_NOME,
                                    ' which is split on ";" into contlista and read by position
                                    ' below; position 0 is compared with CodPeca for the worktop
                                    ' check.
                                    If xdata.ToString.Contains("DOMUS_ORCA_NOME") Then
                                        Dim selected As String = Quarovia.FrmAplicaMat.ValorXdata(xdata, "DOMUS_ORCA_NOME")
                                        XdataString = selected
                                        contlista = Split(selected, ";")

                                        ' With confTampos 1, a piece whose first stored field, or
                                        ' whole stored value, is "tampo" or "espelho" and whose
                                        ' CodPeca is one of those too is skipped. The test ignores
                                        ' case and surrounding spaces, and the skip jumps straight
                                        ' to ProximaFrente without touching the block.
                                        If confTampos = 1 Then
                                            If (LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho") And
                                                (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                flag3 = False
                                                GoTo ProximaFrente
                                            ElseIf (LCase(Trim(selected)) = "tampo" Or LCase(Trim(selected)) = "espelho") And
                                                (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                flag3 = False
                                                GoTo ProximaFrente
                                            End If
                                        End If

                                        ' Positions 1 to 8 are copied only when there are at least
                                        ' nine fields; position 9 is not read because Tabela comes
                                        ' from the tipoaju entry. Empty numeric fields become 0,
                                        ' and missing ones default to 0 or stay Nothing. For
                                        ' example, "ptabrir_se;CH;;;B;B;B;B;0;tab;1" has 11
                                        ' fields, giving rota 1 with flagMat, RevBordas and Borda2
                                        ' at 0 and DescriPeca, Travessa and Puxador left Nothing.
                                        If contlista.Count > 8 Then
                                            Ch = contlista(1)
                                            Fex = contlista(2)
                                            Fin = contlista(3)
                                            F1 = contlista(4)
                                            F2 = contlista(5)
                                            F3 = contlista(6)
                                            F4 = contlista(7)
                                            If contlista(8) = "" Then
                                                outros = 0
                                            Else
                                                outros = contlista(8)
                                            End If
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
                                            ' Of the values read here, Ch, Fex, Fin, Travessa and
                                            ' Puxador are overwritten from the parameters further
                                            ' down. The F1 to F4 values matter only in the
                                            ' type-other-than-1 branch, where they decide which
                                            ' edges keep an edge code.
                                            If contlista.Count > 13 Then
                                                DescriPeca = contlista(13)
                                            End If
                                            If contlista.Count > 14 Then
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


                                    ' The slide entry, the text after XCORR up to the first ")",
                                    ' is split on ":" and its first part is the full slide code.
                                    ' The last two characters of that code are read as a number
                                    ' and the rest as the base code. For example, "COR40" gives
                                    ' codigo "COR" and valor 40.
                                    If xdata.ToString.Contains(XCORR) Then

                                        Dim xDat = xdata.ToString.Substring(xdata.ToString.IndexOf(XCORR) + XCORR.Length)
                                        Dim selected As String = xDat.Substring(0, xDat.IndexOf(")"))
                                        flagCorr = True
                                        Dim cont As String() = Trim(selected).Split(":")
                                        CodCorr = cont(0)
                                        Dim codigo = CodCorr.Substring(0, CodCorr.Length - 2)
                                        Dim valor As Single = CodCorr.Substring(CodCorr.Length - 2)

                                        ' GetCorredica is given the code parts together with the
                                        ' description, price and quantity variables; whatever
                                        ' values those hold after the call are appended to the
                                        ' hardware string below.
                                        GetCorredica(codigo, valor, CodCorr, descCorr, valCorr, qtdCorr, valTotalCorr)
                                        XdataCorr = selected

                                    End If

                                    ' When hardware xdata already exists and outros is "0", the
                                    ' hardware list is regenerated by UpdateOutrosPecas from the
                                    ' piece code, table, module type and size. The slide, if
                                    ' present, is added as one more record ending in "NENHUM" and
                                    ' six zeros. The block's xdata is then set to a buffer naming
                                    ' only the FERRAGENS application.
                                    If xdata.ToString.Contains(XFERRAGENS) Then

                                        Dim xDat = xdata.ToString.Substring(xdata.ToString.IndexOf(XFERRAGENS) + XFERRAGENS.Length)
                                        Dim selected As String = xDat.Substring(0, xDat.IndexOf(")"))
                                        flagFerr = True
                                        contFerragens = Split(selected, "|")
                                        Dim qtdFerrage As Integer = contFerragens.Count
                                        If outros = "0" Then
                                            nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, TipoModulo, La, Al)
                                            If nvalxdata <> "" Then
                                                ' The "|" separator is added only when the generated
                                                ' list is non-empty, so a slide-only result starts
                                                ' directly with the slide code. With no slide,
                                                ' appending Nothing leaves the list unchanged.
                                                nvalxdata += If(flagCorr = False, Nothing, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";0;0;0;0;0;0")
                                            Else
                                                nvalxdata += If(flagCorr = False, Nothing, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";0;0;0;0;0;0")
                                            End If
                                            StrFerragens = nvalxdata
                                            Dim bufferInsert As New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "FERRAGENS"),
                                                                                 New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), nvalxdata))
                                            blRef.XData = bufferInsert
                                        End If

                                        ' XdataFerr keeps the hardware text that was on the block
                                        ' before the rewrite, not the regenerated one.
                                        XdataFerr = selected
                                    Else
                                        flagFerr = False
                                    End If


                                    ' When the block has xdata but no hardware entry, the
                                    ' FERRAGENS application name is registered first, since xdata
                                    ' can be attached only under a registered name. The same list
                                    ' is then built and attached. Blocks with no xdata at all
                                    ' never enter this branch.
                                    If flagFerr = False And outros = "0" Then
                                        AddRegAppTableRecord("FERRAGENS")
                                        nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, TipoModulo, La, Al)
                                        If nvalxdata <> "" Then
                                            nvalxdata += If(flagCorr = False, Nothing, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";0;0;0;0;0;0")
                                        Else
                                            nvalxdata += If(flagCorr = False, Nothing, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM" & ";0;0;0;0;0;0")
                                        End If
                                        StrFerragens = nvalxdata
                                        Dim bufferInsert As New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "FERRAGENS"),
                                                                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), nvalxdata))
                                        blRef.XData = bufferInsert
                                    End If
                                End If

                                ' The table file is looked up in the parent folder of the
                                ' application's directory as Tabela & ".txt". If Tabela is Nothing
                                ' or the file is missing, the StreamReader throws and the outer
                                ' Catch ends the method with nothing committed.
                                Dim srt As New StreamReader(My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & Tabela & ".txt")
                                ContentTabela = srt.ReadToEnd()
                                srt.Close()

                                ' The table is read by fixed entry indexes, so after splitting it
                                ' must have at least 193 entries or indexing 192 throws. The six
                                ' values are kept in the pos fields for the lower, upper and tall
                                ' layouts.
                                ItemTabela = ContentTabela.Split(vbNewLine)
                                posInfH = ItemTabela(54)
                                posInfV = ItemTabela(55)
                                posSupH = ItemTabela(102)
                                posSupV = ItemTabela(103)
                                posTotH = ItemTabela(191)
                                posTotV = ItemTabela(192)

                                Rt = blRef.Rotation
                                ' The front's size, for the block name and the texture scale.
                                pWidth = CDbl(La.Replace(".", ","))
                                ' Replacing "." with "," lets CDbl, which follows the current
                                ' culture, read a dotted value under a culture whose decimal
                                ' separator is a comma, e.g. "45.5" becomes "45,5".
                                pHeight = CDbl(Al.Replace(".", ","))
                                Dim posGroup As Group = Nothing
                                Dim grExiste As Boolean = False
                                ' Indexing the group dictionary with a name that has no entry
                                ' throws an AutoCAD runtime exception. Catching it turns the miss
                                ' into grExiste False, so the front is still updated, only without
                                ' being added to a group.
                                Try
                                    posGroup = trans.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite)
                                    grExiste = True
                                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                    grExiste = False
                                End Try


                                ''IDENTIFICA TIPO DE FRENTE E APLICA OS MATERIAIS E TIPOS
                                If tipopta = 1 Then
                                    ' With front type 1, each edge slot gets the edge code unless
                                    ' the handle is of type 8 and xff is 1. In that case the sides
                                    ' tied to the position stay Nothing: pos 1 clears F1, pos 2
                                    ' clears F2 and pos 3 clears F3 and F4. For example, pos 2
                                    ' with tipopux 8 and xff 1 gives F1, F3 and F4 the edge code
                                    ' and leaves F2 Nothing.
                                    Select Case pos
                                        Case 1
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
                                        Case 3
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
                                        Case 4
                                            ' With pos 4 the cleared side depends on the piece
                                            ' code. The first list clears F3, the mirrored list
                                            ' clears F4 and the third list clears both. A CodPeca
                                            ' outside all three lists leaves F1 to F4 as they came
                                            ' from the xdata.
                                            Select Case CodPeca
                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptexttot_td", "ptinttot_td", "ptextinf_id", "ptintinf_id",
                                                        "ptextsup_sd", "ptintsup_sd"
                                                    If tipopux = 8 Then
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
                                            End Select
                                        ' Any other pos, including 0, puts the edge code on all
                                        ' four slots whatever the handle; the edge rules branch on
                                        ' pos, not on pta.
                                        Case Else
                                            F1 = borda
                                            F2 = borda
                                            F3 = borda
                                            F4 = borda
                                    End Select

                                    ' After the edges, the panel, handle and rail from the
                                    ' parameters replace the stored ones, Fin and Fex are emptied,
                                    ' and Pr is recomputed from a property of the panel material
                                    ' scaled by 10.
                                    cPorta = cod
                                    Ch = chapa
                                    Fin = ""
                                    Fex = ""
                                    Puxador = pux
                                    Travessa = trav
                                    Pr = CDbl(GetPropMat(chapa, 12)) / 10
                                    ' XdataString is rebuilt with 19 ";"-separated fields in the
                                    ' same order the parsing above reads them. Position 14 is
                                    ' written as 0, position 17 holds pos (not pta) and position
                                    ' 18 holds qtrav.
                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & 0 & ";" & Travessa & ";" & Puxador & ";" & pos & ";" & qtrav
                                Else

                                    ' For front types other than 1, a type 8 handle clears the
                                    ' same sides as above without looking at xff. For other
                                    ' handles, each slot keeps an edge only if the stored xdata
                                    ' had one there; since "" equals Nothing in VB, an empty or
                                    ' missing slot becomes "". For example, stored F1 "B1" and F2
                                    ' "" with borda "B2" give F1 "B2" and F2 "".
                                    Select Case pos
                                        Case 1
                                            If tipopux = 8 Then
                                                F1 = Nothing
                                                F2 = borda
                                                F3 = borda
                                                F4 = borda
                                            Else
                                                F1 = If(F1 = Nothing, "", borda)
                                                F2 = If(F2 = Nothing, "", borda)
                                                F3 = If(F3 = Nothing, "", borda)
                                                F4 = If(F4 = Nothing, "", borda)
                                            End If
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
                                        Case 4
                                            Select Case CodPeca
                                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te", "ptexttot_td", "ptinttot_td", "ptextinf_id", "ptintinf_id",
                                                        "ptextsup_sd", "ptintsup_sd"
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
                                            End Select
                                        ' In this branch too, any pos outside 1 to 4 gives all
                                        ' four slots the edge code regardless of the handle type.
                                        Case Else
                                            F1 = borda
                                            F2 = borda
                                            F3 = borda
                                            F4 = borda
                                    End Select

                                    cPorta = cod
                                    Ch = chapa
                                    Fin = ""
                                    Fex = ""
                                    Puxador = pux
                                    Travessa = trav
                                    Pr = CDbl(GetPropMat(chapa, 12)) / 10
                                    ' The string has the same 19-field layout as in the type 1
                                    ' branch, so both branches leave XdataString in one format.
                                    XdataString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & DescriPeca & ";" & 0 & ";" & Travessa & ";" & Puxador & ";" & pos & ";" & qtrav
                                End If


                                'TRATAMENTO DA VARIAVEL MODULO NO CASO DELA SER A RAIZ PADRAO XXX
                                If Trim(Modulo) = Nothing Then
                                    Modulo = "ARMARIO"
                                End If

                                ''TRATAMENTO DE LAYERS
                                contlista2 = bName.Split("$")
                                contlayer = idlayer.Split("$")
                                Dim layerTable As LayerTable = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)
                                If layerTable.Has(contlayer(0) & "$" & cPorta & "$" & Ch & If(rota = 1, "H", "")) Then
                                    blRef.Layer = contlayer(0) & "$" & cPorta & "$" & Ch & If(rota = 1, "H", "")
                                Else
                                    Dim layerTableRec As New LayerTableRecord
                                    If Not layerTable.IsWriteEnabled Then layerTable.UpgradeOpen()
                                    layerTableRec.Name = contlayer(0) & "$" & cPorta & "$" & Ch & If(rota = 1, "H", "")
                                    layerTableRec.Color = acEnt.Color
                                    layerTable.Add(layerTableRec)
                                    trans.AddNewlyCreatedDBObject(layerTableRec, True)
                                    blRef.Layer = layerTableRec.Name
                                End If
                                ' idlayer is refreshed to the layer the block now sits on.
                                idlayer = blRef.Layer

                                ''TRATAMENTO DE LAYERS

                                Dim bId As ObjectId
                                ' MODELOS PARA C/TRAVESSAS
                                If contlista2.Count > 2 Then
                                    ' The model file from FindModelosPorta is used only for front
                                    ' type 2 and when it exists, with its file name minus
                                    ' extension as the block name; e.g. "...\P10_45x70.dwg" gives
                                    ' blknome "P10_45x70". In every other case the generic
                                    ' "frente.dwg" from mpath is inserted as block "frente".
                                    Dim strCaminhoFile = FindModelosPorta(cPorta, La.Replace("-", ""), Al)
                                    If tipopta = 2 And File.Exists(strCaminhoFile) Then
                                        Dim filename = strCaminhoFile.Substring(strCaminhoFile.LastIndexOf("\") + 1)
                                        Dim blknome2 = filename.Substring(0, filename.LastIndexOf("."))
                                        blknome = blknome2
                                        Dim strCaminho = strCaminhoFile

                                        If Not File.Exists(strCaminho) Then
                                            MsgBox("O componente: " & vbNewLine &
                                        strCaminho & " não foi encontrado!" & vbNewLine &
                                        "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        ' InsertFile gets the current reference and all the front
                                        ' data and returns the reference used from then on; its
                                        ' ObjectId goes into the group and AplicaMatUpdate
                                        ' receives it.
                                        blRef = InsertFile(strCaminho, blknome, blRef, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pta, tipopta, chapa, borda, trav)

                                    Else
                                        blknome = "frente"
                                        Dim strCaminho = mpath & LCase("frente") & ".dwg"
                                        ' A missing generic drawing aborts the whole transaction
                                        ' and leaves the method, so fronts already updated earlier
                                        ' in this selection are rolled back too.
                                        If Not File.Exists(strCaminho) Then
                                            MsgBox("O componente: " & vbNewLine &
                                            strCaminho & " não foi encontrado!" & vbNewLine &
                                            "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blRef = InsertFile(strCaminho, blknome, blRef, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pta, tipopta, chapa, borda, trav)
                                    End If

                                    ' A Nothing result skips the group and material steps for this
                                    ' front and goes straight to the reset.
                                    If IsNothing(blRef) Then GoTo ProximaFrente
                                    bId = blRef.ObjectId
                                    ' The new reference is put at the first position of the group
                                    ' named after the module, provided such a group was found and
                                    ' the module is not "XXX".
                                    If Not Modulo = "XXX" And grExiste = True Then
                                        posGroup.InsertAt(0, bId)
                                    End If
                                Else
                                    Dim strCaminhoFile = FindModelosPorta(cPorta, La.Replace("-", ""), Al)
                                    If tipopta = 2 And File.Exists(strCaminhoFile) Then
                                        Dim filename = strCaminhoFile.Substring(strCaminhoFile.LastIndexOf("\") + 1)
                                        Dim blknome2 = filename.Substring(0, filename.LastIndexOf("."))
                                        blknome = blknome2
                                        Dim strCaminho = strCaminhoFile

                                        If Not File.Exists(strCaminho) Then
                                            MsgBox("O componente: " & vbNewLine &
                                        strCaminho & " não foi encontrado!" & vbNewLine &
                                        "Algumas frentes não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blRef = InsertFile(strCaminho, blknome, blRef, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pta, tipopta, chapa, borda, trav)

                                    Else
                                        blknome = "frente"
                                        Dim strCaminho = mpath & LCase("frente") & ".dwg"
                                        If Not File.Exists(strCaminho) Then
                                            MsgBox("O componente: " & vbNewLine &
                                            strCaminho & " não foi encontrado!" & vbNewLine &
                                            "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                            trans.Abort()
                                            Exit Sub
                                        End If
                                        blRef = InsertFile(strCaminho, blknome, blRef, cPorta, La, Al, Pr, CodPeca & ";" & Modulo, pux, tipopux, pta, tipopta, chapa, borda, trav)
                                    End If
                                    ' The same rules as in the first branch apply: a Nothing
                                    ' result skips to the reset, otherwise the new reference may
                                    ' join the group.
                                    If IsNothing(blRef) Then GoTo ProximaFrente
                                    bId = blRef.ObjectId
                                    If Not Modulo = "XXX" And grExiste = True Then
                                        posGroup.InsertAt(0, bId)
                                    End If
                                End If


                                ' AplicaMatUpdate receives the final per-front values, pta rather
                                ' than pos, the open transaction and the new reference, so its
                                ' changes are part of the same single commit.
                                AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, Travessa, pux, pta, qtrav, db, trans, blRef)
                            End If
' This label is reached after a normal update, after a skipped block, by the worktop skip and by a
' Nothing insert result. The fields are cleared here so the next selected object starts from empty
' values.
ProximaFrente:
                            Modulo = Nothing
                            Largura = 0
                            Profundidade = 0
                            Espessura = 0
                            CodPeca = Nothing
                            idlayer = Nothing
                            idHand = Nothing
                            id = Nothing
                            Ch = Nothing
                            F1 = Nothing
                            F2 = Nothing
                            F3 = Nothing
                            F4 = Nothing
                            Fin = Nothing
                            Fex = Nothing
                            outros = Nothing
                        End If
                    End If
                Next
                ' The commit is reached only when no Exit Sub or exception interrupted the loop,
                ' and it saves every front of the selection at once.
                trans.Commit()

            End Using
            End Using

        Catch ex As System.Exception
            ' By the time this runs, the Using blocks have disposed the uncommitted transaction
            ' and released the document lock. All that remains is to show the message with its
            ' stack trace.
            MsgBox(ex.Message & vbCr & ex.StackTrace)
        End Try
    End Sub
End Class
