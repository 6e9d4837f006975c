' Lets the user select pieces in the current space and, for each one, reads its stored record,
' inverts its rota flag and reapplies its materials with that rotation. Solids take their record
' from DOMUS extended data and their sizes from it or from their bounding box. Block references
' take module, code and sizes from attributes, and their materials from DOMUS_ORCA_NOME extended
' data. Both paths fill the same form-level fields, which are reset before every entity, call
' SetMat for seven material codes and then AddOrGetPartModulo. The piece found in
' ModuloAtual.Pecas by handle is then passed to SetMatHandleSelection. All work runs in one
' transaction held in MAIN_TRANS and committed at the end, while PICKSTYLE is set to 0 and
' restored in the Finally block.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Windows

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The selection prompt, the per-entity loop and the commit all happen inside one transaction,
    ''' so any exception thrown in the loop discards every attribute rewrite, group description and
    ''' material change made in that run.
    ''' </summary>
    Private Sub RotacionarVeioPecas()
        ' PICKSTYLE is read first so the Finally block can put back exactly the user's setting,
        ' whether the run ends normally, is cancelled or throws.
        Dim pickOriginal As Object = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("PICKSTYLE")
        Try
            ' These two calls run before the transaction opens and before the selection, so their
            ' effects come before any piece is processed; an exception from either goes straight
            ' to the error message box.
            PopCodigoTipo()
            PopTiposPortas()

            ' PICKSTYLE 0 turns off group selection in AutoCAD, so picking a piece that belongs to
            ' a group selects only that entity and not the whole group; UpdateScreen refreshes the
            ' display after the change.
            Call Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", 0)
            ed.UpdateScreen()
            Using Trans As Transaction = db.TransactionManager.StartTransaction()
                ' Style 64 shows an information icon; the prompt appears after the transaction
                ' opens and before GetSelection, so the user reads it and then picks.
                MsgBox("Selecione as peças para rotacionar a textura e finalize com a tecla 'ENTER'!", 64)
                'Definindo variaveis globais
                MAIN_TRANS = Trans

                ' Both dictionaries, the current space and the block table are opened for write up
                ' front; the group dictionary is later indexed by module name to find the group of
                ' a piece.
                GRDICTIONARY = CType(MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                MATDICTIONARY = CType(MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False), DBDictionary)

                ' CurrentSpaceId is the space active in the editor, so MODEL_SPACE can hold a
                ' paper-space layout when one is current.
                MODEL_SPACE = CType(MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False), BlockTableRecord)
                MAIN_BT = CType(MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False), BlockTable)

                ' If the user cancels or selects nothing the status is not OK, the loop is
                ' skipped, and the transaction is still committed below with no changes.
                Dim Resultado As PromptSelectionResult = ed.GetSelection()
                If Resultado.Status = PromptStatus.OK Then
                    'Limpando varianveis para receber valores
                    ListaModulos = New List(Of Modulos)
                    ListaEstrutura = New List(Of Estruturas)
                    ListaFrentes = New List(Of Frentes)
                    ListaMateriais = New List(Of Materiais)
                    ListaFitas = New List(Of Fitas)
                    ' confTampos set to 1 is the switch tested before the block record is parsed,
                    ' turning on the tampo/espelho skip in the block branch.
                    filetex = dirtex
                    confTampos = 1

                    ListaEstrutura.Clear()
                    ListaFrentes.Clear()
                    ListaMateriais.Clear()
                    ListaModulos.Clear()

                    Dim sset As SelectionSet = Resultado.Value
                    ' Each selected entity is handled on its own; GoTo NextPeca lands on the Next,
                    ' and Continue For also moves to the next entity, and both skip the handle
                    ' lookup and the DoEvents call at the end of the body.
                    For Each acSSObj As SelectedObject In sset
                        'Pra cada objeto na seleção, executaremos as ações: 
                        If Not IsDBNull(acSSObj) Then
                            ' Every selected entity is opened for write, even one that is neither
                            ' a solid nor a block and falls through both branches.
                            ENTIDADE = CType(MAIN_TRANS.GetObject(acSSObj.ObjectId, OpenMode.ForWrite), Entity)
                            If Not IsDBNull(ENTIDADE) Then
                                ' The per-piece form fields are reset before each entity because
                                ' the parsing below only assigns the fields a record actually
                                ' holds; without this a short record would inherit materials, rota
                                ' or sizes from the previous piece.
                                flag3 = False
                                flagPorta = False
                                flagCorr = False
                                CodPeca = String.Empty
                                Parte = String.Empty
                                Ch = String.Empty
                                F1 = String.Empty
                                F2 = String.Empty
                                F3 = String.Empty
                                F4 = String.Empty
                                Fin = String.Empty
                                Fex = String.Empty
                                outros = 1
                                Tabela = String.Empty
                                rota = 0
                                flagMat = 0
                                DescriPeca = String.Empty
                                RevBordas = 0
                                Borda2 = 0
                                travessa = String.Empty
                                pux = String.Empty
                                pospux = 0
                                qtdtravess = 0
                                Largura = 0
                                Profundidade = 0
                                Espessura = 0
                                La = 0
                                Pr = 0
                                Al = 0
                                grp = Nothing
                                Dim PL As Pecas

                                ' Only solids carrying DOMUS extended data are processed; a solid
                                ' without extended data, or whose part type is not in the list
                                ' further down, gets no material call.
                                If TypeOf ENTIDADE Is Solid3d Then
                                    Solido = ENTIDADE
                                    ' idHand holds the handle string later used to find this piece
                                    ' in ModuloAtual.Pecas.
                                    idHand = Solido.Handle.ToString
                                    idlayer = Solido.Layer.ToString
                                    id = Solido.Id.ToString
                                    rb = Solido.XData

                                    If Not IsNothing(rb) Then
                                        If rb.ToString.Contains("(1001,DOMUS)(1000,") Then
                                            ' The record is the text between the DOMUS
                                            ' application-name marker and the first closing
                                            ' parenthesis of the ResultBuffer's string form: for
                                            ' '((1001,DOMUS)(1000,lateral;M01;...))' Xclean
                                            ' becomes 'lateral;M01;...'. A ')' inside the stored
                                            ' text would end the record early.
                                            Dim Xscop As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,DOMUS)(1000,") + "(1001,DOMUS)(1000,".Length)
                                            Dim Xclean As String = Xscop.Substring(0, Xscop.IndexOf(")"))
                                            ' Solid record layout by index: 0 part type, 1 module,
                                            ' 2 Ch, 3 Fex, 4 Fin, 5 to 8 F1 to F4, 9 outros, 10
                                            ' Tabela, 11 rota, 12 flagMat, 13 RevBordas, 14
                                            ' DescriPeca, 15 Borda2, 16 Largura, 17 Profundidade,
                                            ' 18 Espessura.
                                            PecaOriginal = Split(Xclean, ";")
                                            ' Pieces whose type is tampo or espelho, in any letter
                                            ' case, leave through NextPeca with no change; a
                                            ' record with only one field is tested as a whole.
                                            Parte = PecaOriginal(0)
                                            Dim Lista As Integer = PecaOriginal.Count
                                            If Lista > 1 Then
                                                If Strings.LCase(Parte) = "tampo" Or Strings.LCase(Parte) = "espelho" Then
                                                    GoTo NextPeca
                                                End If
                                            Else
                                                If Strings.LCase(Xclean) = "tampo" Or Strings.LCase(Xclean) = "espelho" Then
                                                    GoTo NextPeca
                                                End If
                                            End If


                                            ' With two or more fields, field 1 becomes both Modulo
                                            ' and Movel. Material fields are read only once the
                                            ' record has at least ten fields, and each later field
                                            ' only when the record is long enough to hold it.
                                            If Lista > 1 Then
                                                Modulo = PecaOriginal(1)
                                                Movel = Modulo
                                                If Lista > 9 Then
                                                    Ch = Trim(PecaOriginal(2))
                                                    Fex = Trim(PecaOriginal(3))
                                                    Fin = Trim(PecaOriginal(4))
                                                    F1 = Trim(PecaOriginal(5))
                                                    F2 = Trim(PecaOriginal(6))
                                                    F3 = Trim(PecaOriginal(7))
                                                    F4 = Trim(PecaOriginal(8))
                                                    ' Non-numeric counters and flags fall back to 0
                                                    ' instead of raising a conversion error, so a record
                                                    ' with text in a numeric slot is still processed.
                                                    If Not IsNumeric(PecaOriginal(9)) Then
                                                        outros = 0
                                                    Else
                                                        outros = PecaOriginal(9)
                                                    End If
                                                    If Lista > 10 Then
                                                        Tabela = Trim(PecaOriginal(10))
                                                    End If
                                                    If Lista > 11 Then
                                                        If IsNumeric(PecaOriginal(11)) = False Then
                                                            rota = 0
                                                        Else
                                                            rota = CInt(PecaOriginal(11))
                                                        End If
                                                    End If
                                                    If Lista > 12 Then
                                                        If IsNumeric(PecaOriginal(12)) = False Then
                                                            flagMat = 0
                                                        Else
                                                            flagMat = CInt(PecaOriginal(12))
                                                        End If
                                                    End If
                                                    If Lista > 13 Then
                                                        If IsNumeric(PecaOriginal(13)) = False Then
                                                            RevBordas = 0
                                                        Else
                                                            RevBordas = CInt(PecaOriginal(13))
                                                        End If
                                                    End If
                                                    If Lista > 14 Then
                                                        DescriPeca = PecaOriginal(14)
                                                    End If
                                                    If Lista > 15 Then
                                                        If Not IsNumeric(PecaOriginal(15)) Then
                                                            Borda2 = 0
                                                        Else
                                                            Borda2 = CInt(PecaOriginal(15))
                                                        End If
                                                    End If
                                                    ' A missing or non-numeric size is left at 0 here,
                                                    ' which marks it to be taken from the bounding box
                                                    ' once the part type is accepted.
                                                    If Lista > 16 Then
                                                        If Not IsNumeric(PecaOriginal(16)) Then
                                                            Largura = 0
                                                        Else
                                                            Largura = PecaOriginal(16)
                                                        End If
                                                    Else
                                                        Largura = 0
                                                    End If
                                                    If Lista > 17 Then
                                                        If Not IsNumeric(PecaOriginal(17)) Then
                                                            Profundidade = 0
                                                        Else
                                                            Profundidade = PecaOriginal(17)
                                                        End If
                                                    Else
                                                        Profundidade = 0
                                                    End If
                                                    If Lista > 18 Then
                                                        If Not IsNumeric(PecaOriginal(18)) Then
                                                            Espessura = 0
                                                        Else
                                                            Espessura = CDbl(PecaOriginal(18))
                                                        End If
                                                    Else
                                                        Espessura = 0
                                                    End If
                                                    ' Surrounding spaces and line feeds are stripped
                                                    ' from each code before it is used; travessa and pux
                                                    ' are never read from a solid record, so they stay
                                                    ' at their reset value.
                                                    Ch = LTrim(RTrim(Ch)).Replace(vbLf, "")
                                                    Fex = LTrim(RTrim(Fex)).Replace(vbLf, "")
                                                    Fin = LTrim(RTrim(Fin)).Replace(vbLf, "")
                                                    F1 = LTrim(RTrim(F1)).Replace(vbLf, "")
                                                    F2 = LTrim(RTrim(F2)).Replace(vbLf, "")
                                                    F3 = LTrim(RTrim(F3)).Replace(vbLf, "")
                                                    F4 = LTrim(RTrim(F4)).Replace(vbLf, "")
                                                    travessa = LTrim(RTrim(travessa)).Replace(vbLf, "")
                                                    pux = LTrim(RTrim(pux)).Replace(vbLf, "")
                                                End If
                                                ' In VB, a trimmed blank string compares equal to
                                                ' Nothing, so a record whose module field is empty
                                                ' or only spaces gets Movel set to IRREGULAR, while
                                                ' Modulo keeps the blank value.
                                                If Trim(Movel) = Nothing Then
                                                    Movel = "IRREGULAR" ' para movel sem codigo de identificação
                                                End If
                                            End If
                                        End If

                                        ' The match is exact and case-sensitive. Only the listed
                                        ' spellings set Peca; any other type, including a
                                        ' different capitalisation such as 'Lateral', gives an
                                        ' empty Peca, and the solid gets no material update.
                                        Select Case Parte

                                            Case "TAMPO", "tampo"

                                                Peca = Parte

                                            Case "lateral", "laterali", "arremate"

                                                Peca = Parte

                                            Case "PORTA", "ptabrir", "ptbasc"

                                                Peca = Parte

                                            Case "GAVETA", "gaveta"

                                                Peca = Parte

                                            Case "prateleira", "maleiro"

                                                Peca = Parte

                                            Case "FUNDO", "fundo"

                                                Peca = Parte

                                            Case "topo"

                                                Peca = Parte

                                            Case "BASE", "basei", "bases", "basesi", "basess"

                                                Peca = Parte

                                            Case "BOLEADO"

                                                Peca = Parte

                                            Case "VIDRO", "vidro"

                                                Peca = Parte

                                            Case "PAINEL", "painel"

                                                Peca = Parte

                                            Case "rodateto", "rodape"

                                                Peca = Parte

                                            Case Else
                                                Peca = ""

                                        End Select


                                        If Peca <> "" Then
                                            CodPeca = Peca

                                            ' Only sizes still at 0 are replaced, using the
                                            ' solid's world-axis extents: with Largura 0 and X
                                            ' bounds 100 to 700, Largura becomes 600, while a
                                            ' stored Profundidade of 550 is kept.
                                            If Solido.Bounds.HasValue Then
                                                maxPt = ENTIDADE.Bounds.Value.MaxPoint
                                                maxX = maxPt.X
                                                maxY = maxPt.Y
                                                maxZ = maxPt.Z

                                                minPt = ENTIDADE.Bounds.Value.MinPoint
                                                minX = minPt.X
                                                minY = minPt.Y
                                                minZ = minPt.Z

                                                Largura = If(Largura = 0, maxX - minX, Largura)
                                                Profundidade = If(Profundidade = 0, maxY - minY, Profundidade)
                                                Espessura = If(Espessura = 0, maxZ - minZ, Espessura)

                                            End If
                                            ' These are reset so that a thickness matching none of
                                            ' the three sizes leaves pWidth and pHeight at 0.
                                            pWidth = 0
                                            pHeight = 0
                                            Esp = 0


                                            ' The module description is fetched only while
                                            ' grDescri is Nothing, and only for the module held in
                                            ' gr. It fills an empty group description and an empty
                                            ' Descricao of the matching Modulos entry.
                                            If Movel = gr And grDescri = Nothing Then

                                                grDescri = GetModulo(Movel)
                                                Try
                                                    ' Any AutoCAD exception here, such as a module name
                                                    ' not present in the group dictionary, is caught and
                                                    ' leaves the descriptions unchanged while the piece
                                                    ' continues. grDescri is already set by then, so the
                                                    ' fetch is not repeated.
                                                    grp = CType(MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite), Group)

                                                    If Not IsDBNull(grp) Then
                                                        If grp.Description = String.Empty Then
                                                            grp.UpgradeOpen()
                                                            grp.Description = grDescri
                                                        End If
                                                        flagGroup = True
                                                    End If

                                                    Dim mdl As Modulos = ListaModulos.Find(Function(c) c.Codigo = Modulo)
                                                    If Not IsNothing(mdl) Then
                                                        If mdl.Descricao = String.Empty Then
                                                            mdl.Descricao = grDescri
                                                        End If
                                                        flagGroup = True
                                                    End If

                                                Catch gr_ex As Autodesk.AutoCAD.Runtime.Exception
                                                End Try
                                            End If

                                            ' The value EncEsp returns is matched against the
                                            ' three sizes in order; the first equal one is taken
                                            ' as thickness and the other two become pWidth and
                                            ' pHeight. For 600, 18 and 700, an Esp of 18 gives
                                            ' pWidth 600, pHeight 700 and tipopeca 2. On a tie the
                                            ' earlier case wins, and if none match, tipopeca keeps
                                            ' its previous value.
                                            Esp = EncEsp(Largura, Profundidade, Espessura)
                                            Select Case Esp

                                                Case Largura
                                                    pWidth = Profundidade
                                                    pHeight = Espessura
                                                    tipopeca = 1

                                                Case Profundidade
                                                    pWidth = Largura
                                                    pHeight = Espessura
                                                    tipopeca = 2

                                                Case Espessura
                                                    pWidth = Largura
                                                    pHeight = Profundidade
                                                    tipopeca = 0

                                            End Select

                                            ' This inversion is the rotation itself: a stored rota
                                            ' of 0 becomes 1 and any other value becomes 0, and
                                            ' the result decides the flag passed to
                                            ' SetMatHandleSelection at the end of the loop body.
                                            If rota = 0 Then
                                                rota = 1
                                            Else
                                                rota = 0
                                            End If

                                            ' The seven material codes go to SetMat with False
                                            ' before AddOrGetPartModulo runs. AddOrGetPartModulo
                                            ' takes no arguments, so the piece data set above can
                                            ' reach it only through the form fields, which must be
                                            ' complete at this point.
                                            SetMat(Ch, False)
                                            SetMat(Fex, False)
                                            SetMat(Fin, False)
                                            SetMat(F1, False)
                                            SetMat(F2, False)
                                            SetMat(F3, False)
                                            SetMat(F4, False)
                                            AddOrGetPartModulo()

                                        End If

                                    End If

                                ElseIf TypeOf ENTIDADE Is BlockReference Then ' Se for um bloco: Portas, Gavetas, Modulos
                                    ' In the block branch, module, code and sizes come from
                                    ' attributes, and materials come from DOMUS_ORCA_NOME extended
                                    ' data.
                                    blkref = CType(ENTIDADE, BlockReference)

                                    idHand = blkref.Handle.ToString
                                    idlayer = blkref.Layer.ToString
                                    id = blkref.Id.ToString
                                    attCol = blkref.AttributeCollection
                                    rb = blkref.XData
                                    rb1 = New ResultBuffer
                                    nvalxdata = Nothing


                                    ' The block path resets its fields to Nothing and also clears
                                    ' the extended-data strings. CodPeca keeps the empty string
                                    ' set before the type test, so a block without a CODIGO
                                    ' attribute leaves it empty.
                                    flag3 = False
                                    flagPorta = False
                                    flagCorr = False
                                    CPorta = Nothing
                                    Modulo = Nothing
                                    Ch = Nothing
                                    F1 = Nothing
                                    F2 = Nothing
                                    F3 = Nothing
                                    F4 = Nothing
                                    Fin = Nothing
                                    Fex = Nothing
                                    outros = 0
                                    bName = blkref.Name
                                    Tabela = Nothing
                                    rota = 0
                                    flagMat = 0
                                    RevBordas = 0
                                    DescriPeca = Nothing
                                    Borda2 = 0
                                    travessa = Nothing
                                    pux = Nothing
                                    pospux = 0
                                    qtdtravess = 0
                                    tipopeca = 0
                                    grp = Nothing
                                    XdataAju = String.Empty
                                    XdataString = String.Empty
                                    XdataCorr = String.Empty
                                    XdataFerr = String.Empty

                                    ' Each attribute is opened for write because NOME may be
                                    ' rewritten; DoEvents lets the Windows message loop run
                                    ' between attributes.
                                    For Each attid In attCol
                                        Dim attref As AttributeReference
                                        Dim attdef As AttributeDefinition
                                        System.Windows.Forms.Application.DoEvents()
                                        attref = CType(MAIN_TRANS.GetObject(attid, OpenMode.ForWrite), AttributeReference)
                                        attdef = New AttributeDefinition

                                        ' Tags match only in all capitals or all lowercase; a tag
                                        ' spelled 'Nome' is ignored.
                                        If attref.Tag = "NOME" Or attref.Tag = "nome" Then
                                            ' For a block named rede, the NOME text is replaced by
                                            ' gr when gr is set; otherwise an empty NOME becomes
                                            ' MODULO.
                                            If bName = "rede" Then
                                                If gr <> Nothing Then
                                                    attref.TextString = gr
                                                Else
                                                    If attref.TextString = Nothing Then
                                                        attref.TextString = "MODULO"
                                                    End If
                                                End If

                                            End If
                                            Modulo = attref.TextString

                                            If blkref.Name.Length > 2 Then
                                                ' A block whose name is longer than two characters
                                                ' and starts with lowercase np, but whose NOME does
                                                ' not start with np, gets NOME rewritten to npb.
                                                ' NOME is compared in lowercase, or whole when it
                                                ' has two characters or fewer. A block npPorta with
                                                ' NOME M01 ends with Modulo npb; any other block
                                                ' turns a blank NOME into MODULO.
                                                If blkref.Name.Substring(0, 2) = "np" And If(Modulo.Length > 2, Strings.LCase(Modulo.Substring(0, 2)), Modulo) <> "np" Then

                                                    attref.TextString = "npb"
                                                    Modulo = attref.TextString

                                                Else

                                                    If Trim(Modulo) <> "" Then
                                                        Modulo = attref.TextString
                                                    Else
                                                        attref.TextString = "MODULO"
                                                        Modulo = attref.TextString
                                                    End If

                                                End If

                                            End If


                                        End If
                                        ' The code and the three sizes are taken as text straight
                                        ' from the attributes; La, Al and Pr receive that text
                                        ' through VB's implicit conversion to whatever type those
                                        ' fields have.
                                        If attref.Tag = "CODIGO" Or attref.Tag = "codigo" Then

                                            CodPeca = attref.TextString
                                        End If
                                        If attref.Tag = "LARGURA" Or attref.Tag = "largura" Then
                                            La = attref.TextString
                                        End If
                                        If attref.Tag = "ALTURA" Or attref.Tag = "altura" Then
                                            Al = attref.TextString
                                        End If
                                        If attref.Tag = "PROFUNDIDADE" Or attref.Tag = "profundidade" Then
                                            Pr = attref.TextString
                                        End If

                                    Next

                                    ' Tratamentos 
                                    If IsDBNull(Modulo) Then
                                        Continue For
                                    End If
                                    ' Modulo was reset to Nothing above, and VB string comparison
                                    ' treats Nothing as "". A block with no NOME attribute, or an
                                    ' empty one on a name of two characters or fewer, is therefore
                                    ' skipped before any material work.
                                    If Modulo = "" Then
                                        Continue For
                                    Else
                                        ' A module longer than two characters that starts with
                                        ' lowercase np sets flagPorta and is copied into CPorta;
                                        ' this happens before CODIGO can replace Modulo below.
                                        If Modulo.ToString.Length > 2 Then

                                            If Modulo.ToString.Substring(0, 2) = "np" Then
                                                CPorta = Modulo
                                                flagPorta = True

                                            Else
                                                flagPorta = False
                                            End If
                                        Else

                                            flagPorta = False
                                        End If
                                    End If
                                    ' CODIGO may hold 'code;module': 'gaveta;M02' gives CodPeca
                                    ' 'gaveta' and Modulo 'M02', overriding the NOME value. A code
                                    ' without a semicolon is kept as is.
                                    If CodPeca <> "" Then
                                        contlista3 = CodPeca.Split(";")
                                        Dim count As Integer = contlista3.Count
                                        If count > 1 Then
                                            CodPeca = contlista3(0)
                                            Modulo = contlista3(1)
                                        End If
                                    End If
                                    ' rede, trilhoinf and trilhosup blocks and the codes triptcsup
                                    ' and triptcinf skip parsing and material calls, but still
                                    ' reach the handle lookup at the end of the body with rota at
                                    ' 0.
                                    If CodPeca <> "" And bName <> "rede" And bName <> "trilhoinf" And bName <> "trilhosup" And CodPeca <> "triptcsup" And CodPeca <> "triptcinf" Then

                                        pWidth = 0
                                        pHeight = 0
                                        Esp = 0

                                        ' The block's X, Y and Z scale factors become Largura,
                                        ' Profundidade and Espessura. They are the sizes used for
                                        ' tamburato and sarrafo, while every other code uses the
                                        ' LARGURA, PROFUNDIDADE and ALTURA attributes.
                                        Largura = blkref.ScaleFactors.X
                                        Profundidade = blkref.ScaleFactors.Y
                                        Espessura = blkref.ScaleFactors.Z


                                        If CodPeca = "tamburato" Or CodPeca = "sarrafo" Then
                                            Esp = EncEsp(Largura, Profundidade, Espessura)
                                            Select Case Esp

                                                Case Largura
                                                    pWidth = Profundidade
                                                    pHeight = Espessura
                                                    tipopeca = 1

                                                Case Profundidade
                                                    pWidth = Largura
                                                    pHeight = Espessura
                                                    tipopeca = 2

                                                Case Espessura
                                                    pWidth = Largura
                                                    pHeight = Profundidade
                                                    tipopeca = 0

                                            End Select
                                        Else
                                            ' Cases are tested in the order La, Pr, Al, so on a
                                            ' tie the earlier one is taken as thickness: with La
                                            ' 400, Pr 18, Al 18 and an Esp of 18, Pr is the
                                            ' thickness, pWidth is 400, pHeight is 18 and tipopeca
                                            ' is 2.
                                            Esp = EncEsp(La, Pr, Al)

                                            Select Case Esp

                                                Case La
                                                    pWidth = Pr
                                                    pHeight = Al
                                                    tipopeca = 1

                                                Case Pr
                                                    pWidth = La
                                                    pHeight = Al
                                                    tipopeca = 2
                                                Case Al
                                                    pWidth = La
                                                    pHeight = Pr
                                                    tipopeca = 0

                                            End Select

                                        End If

                                        ' Signs are dropped only after the thickness case is
                                        ' chosen, so a negative scale factor from a mirrored block
                                        ' still gives positive sizes downstream; Rt keeps the
                                        ' block rotation in radians.
                                        pWidth = Math.Abs(pWidth)
                                        pHeight = Math.Abs(pHeight)
                                        Esp = Math.Abs(Esp)
                                        Rt = blkref.Rotation

                                        If IsNothing(Modulo) = False Then

                                            Dim Lista As Boolean = False

                                            ' A module counts as a group key when it has one or
                                            ' two characters, or when it is longer and does not
                                            ' start with np in any case. np modules and empty ones
                                            ' set flagGroup to False.
                                            If Modulo.Length > 2 Then

                                                If Strings.LCase(Modulo.Substring(0, 2)) <> "np" Then
                                                    'Grupos
                                                    Lista = True
                                                End If
                                            ElseIf Modulo.Length > 0 Then
                                                Lista = True

                                            End If

                                            If Lista = True Then
                                                Try
                                                    ' Indexing the group dictionary with a name it lacks
                                                    ' throws an AutoCAD exception, which is caught below
                                                    ' to set flagGroup to False; a found group sets it
                                                    ' to True.
                                                    grp = CType(MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite), Group)
                                                    flagGroup = True

                                                    ' This is the same one-time description fill as in
                                                    ' the solid path, but here the group lookup must
                                                    ' also have succeeded.
                                                    If Modulo = gr And grDescri = Nothing Then

                                                        grDescri = GetModulo(Modulo)
                                                        Try
                                                            If Not IsDBNull(grp) Then
                                                                If grp.Description = String.Empty Then
                                                                    grp.UpgradeOpen()
                                                                    grp.Description = grDescri
                                                                End If
                                                            End If
                                                            ' Modulos
                                                            Dim mdl As Modulos = ListaModulos.Find(Function(c) c.Codigo = Modulo)
                                                            If Not IsNothing(mdl) Then
                                                                If mdl.Descricao = String.Empty Then
                                                                    mdl.Descricao = grDescri
                                                                End If
                                                            End If
                                                        Catch ex_mdl As Autodesk.AutoCAD.Runtime.Exception
                                                        End Try
                                                    End If

                                                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                                    flagGroup = False
                                                End Try

                                            Else
                                                flagGroup = False

                                            End If
                                        Else
                                            flagGroup = False

                                        End If

                                        If IsNothing(rb) = False Then
                                            If rb.ToString.Contains("DOMUS_ORCA_NOME") Then 'Encontrei Materiais no bloco
                                                ' XdataString keeps the raw record text, which ends
                                                ' at the first ')' after the marker, as in the solid
                                                ' path.
                                                Dim Xscop As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,DOMUS_ORCA_NOME)(1000,") + "(1001,DOMUS_ORCA_NOME)(1000,".Length)
                                                Dim Xclean As String = Xscop.Substring(0, Xscop.IndexOf(")"))
                                                XdataString = Xclean
                                                ' The block record sits one place left of the solid
                                                ' layout because the module comes from the NOME
                                                ' attribute: 0 part type, 1 Ch, 2 Fex, 3 Fin, 4 to 7
                                                ' F1 to F4, 8 outros, 9 Tabela, 10 rota, 11 flagMat, 12
                                                ' RevBordas, 13 DescriPeca, 14 Borda2, 15 travessa,
                                                ' 16 pux, 17 pospux, 18 qtdtravess.
                                                contlista = Split(Xclean, ";")
                                                ' With confTampos at 1, a block whose record type
                                                ' (the first field, or the whole record) and CODIGO
                                                ' are both tampo or espelho is skipped through
                                                ' NextPeca and never reaches SetMatHandleSelection.
                                                If confTampos = 1 Then
                                                    If (Strings.LCase(Strings.Trim(contlista(0))) = "tampo" Or Strings.LCase(Strings.Trim(contlista(0))) = "espelho") And (Strings.LCase(Strings.Trim(CodPeca)) = "tampo" Or Strings.LCase(Strings.Trim(CodPeca)) = "espelho") Then
                                                        GoTo NextPeca
                                                    ElseIf (Strings.LCase(Strings.Trim(Xclean)) = "tampo" Or Strings.LCase(Strings.Trim(Xclean)) = "espelho") And (Strings.LCase(Strings.Trim(CodPeca)) = "tampo" Or Strings.LCase(Strings.Trim(CodPeca)) = "espelho") Then
                                                        GoTo NextPeca
                                                    End If
                                                End If
                                                ' Material fields are read only when the record has
                                                ' at least nine fields; a shorter record, or a block
                                                ' without the record, keeps the materials at Nothing
                                                ' and rota at 0.
                                                Dim lista_xdata As Integer = contlista.Count

                                                If lista_xdata > 8 Then
                                                    Ch = Trim(contlista(1))     ' Chapa
                                                    Fex = Trim(contlista(2))     ' Frente externa
                                                    Fin = Trim(contlista(3))     ' Frente Interna
                                                    F1 = Trim(contlista(4))       'Fita 1
                                                    F2 = Trim(contlista(5))       'Fita 2
                                                    F3 = Trim(contlista(6))       'Fita 3
                                                    F4 = Trim(contlista(7))       'Fita 4
                                                    ' Non-numeric values in numeric slots fall back to
                                                    ' 0, as in the solid path.
                                                    If Not IsNumeric(contlista(8)) Then 'Ajson
                                                        outros = 0
                                                    Else
                                                        outros = contlista(8)
                                                    End If
                                                    If lista_xdata > 9 Then
                                                        Tabela = Trim(contlista(9))
                                                    End If
                                                    If lista_xdata > 10 Then
                                                        If Not IsNumeric(contlista(10)) Then

                                                            rota = 0

                                                        Else
                                                            rota = CInt(contlista(10))

                                                        End If
                                                    End If
                                                    If lista_xdata > 11 Then
                                                        If Not IsNumeric(contlista(11)) Then
                                                            flagMat = 0
                                                        Else
                                                            flagMat = CInt(contlista(11))
                                                        End If
                                                    End If

                                                    If lista_xdata > 12 Then
                                                        If Not IsNumeric(contlista(12)) Then
                                                            RevBordas = 0
                                                        Else
                                                            RevBordas = CInt(contlista(12))
                                                        End If

                                                    End If
                                                    If lista_xdata > 13 Then
                                                        DescriPeca = contlista(13)
                                                    End If
                                                    If lista_xdata > 14 Then
                                                        If Not IsNumeric(contlista(14)) Then
                                                            Borda2 = 0
                                                        Else
                                                            Borda2 = CInt(contlista(14))
                                                        End If
                                                    End If
                                                    ' travessa, pux, pospux and qtdtravess exist only in
                                                    ' the block record.
                                                    If lista_xdata > 15 Then
                                                        travessa = contlista(15)
                                                    End If
                                                    If lista_xdata > 16 Then
                                                        pux = contlista(16)
                                                    End If
                                                    If lista_xdata > 17 Then
                                                        If Not IsNumeric(contlista(17)) Then
                                                            pospux = 0
                                                        Else
                                                            pospux = contlista(17)
                                                        End If
                                                    End If
                                                    If lista_xdata > 18 Then
                                                        If Not IsNumeric(contlista(18)) Then
                                                            qtdtravess = 0
                                                        Else
                                                            qtdtravess = contlista(18)
                                                        End If
                                                    End If

                                                    ' Spaces and line feeds are removed from every code
                                                    ' before the materials are applied.
                                                    Ch = LTrim(RTrim(Ch)).Replace(vbLf, "")
                                                    Fex = LTrim(RTrim(Fex)).Replace(vbLf, "")
                                                    Fin = LTrim(RTrim(Fin)).Replace(vbLf, "")
                                                    F1 = LTrim(RTrim(F1)).Replace(vbLf, "")
                                                    F2 = LTrim(RTrim(F2)).Replace(vbLf, "")
                                                    F3 = LTrim(RTrim(F3)).Replace(vbLf, "")
                                                    F4 = LTrim(RTrim(F4)).Replace(vbLf, "")
                                                    travessa = LTrim(RTrim(travessa)).Replace(vbLf, "")
                                                    pux = LTrim(RTrim(pux)).Replace(vbLf, "")
                                                End If
                                            End If


                                            ' rota is inverted as in the solid path; a block with
                                            ' no DOMUS_ORCA_NOME record starts from 0 and so ends
                                            ' with 1.
                                            If rota = 0 Then
                                                rota = 1
                                            Else
                                                rota = 0
                                            End If

                                            ' The material and registration order matches the
                                            ' solid path, with the block's codes and sizes in the
                                            ' form fields.
                                            SetMat(Ch, False)
                                            SetMat(Fex, False)
                                            SetMat(Fin, False)
                                            SetMat(F1, False)
                                            SetMat(F2, False)
                                            SetMat(F3, False)
                                            SetMat(F4, False)
                                            AddOrGetPartModulo() 'Adiciona Peças e seus 

                                        End If

                                    End If
                                End If
                                ' The piece is looked up in ModuloAtual.Pecas by the handle of the
                                ' current entity. When it is present, SetMatHandleSelection
                                ' receives True if rota ended as 1 and False otherwise. Entities
                                ' that skipped the material work, such as a solid with an unlisted
                                ' type, reach this point with their stored rota not inverted.
                                PL = ModuloAtual.Pecas.Find(Function(c) c.Handle = idHand)
                                If PL IsNot Nothing Then
                                    If rota = 1 Then
                                        Call SetMatHandleSelection(Modulo, PL, MAIN_TRANS, db, ENTIDADE, True)
                                    Else
                                        Call SetMatHandleSelection(Modulo, PL, MAIN_TRANS, db, ENTIDADE, False)

                                    End If
                                End If
                            End If
                        End If


                        ' DoEvents sits before the NextPeca label, so pieces skipped through GoTo
                        ' bypass it.
                        System.Windows.Forms.Application.DoEvents()
NextPeca:
                    Next


                End If


                ' Commit runs whether or not a selection was made, saving attribute rewrites,
                ' group descriptions and anything the helper calls changed. An exception before
                ' this point leaves the Using block without a commit, so the transaction is
                ' aborted when it is disposed.
                MAIN_TRANS.Commit()

            End Using

        Catch ex As System.Exception
            ' Style 16 shows a critical icon; the message and stack trace appear after the
            ' transaction has already been disposed.
            MsgBox(ex.Message & Chr(13) & ex.StackTrace, 16)
        Finally
            'Retorna o ACAD ao estado original
            Call Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", pickOriginal)
            ' PICKSTYLE goes back to the value read at the start even after an error, and the
            ' screen is refreshed after the change.
            ed.UpdateScreen()
        End Try

    End Sub

End Class
End Namespace
