' Builds a budget from the active AutoCAD drawing by walking every entity in the current space
' inside one transaction and passing each priced piece, module or accessory to SomaValores, while
' certain text entities fill the order and customer fields. Solids are priced from their
' bounding-box extents and the fields of their DOMUS XData. Block references are priced from their
' size attributes and DOMUS_ORCA_NOME XData, or are looked up as accessories through GetAcc. A
' projetoatual.txt file beside the application remembers the last drawing read, so LimpaTudo runs
' only when a different drawing is opened. Many working variables are shared across loop
' iterations and are reset either at the top of each entity or at the noprxpeca4 label, so the
' order of those resets matters.
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gathers the drawing data through SomaValores and then calls VerificarQtdMats. Only Autodesk
    ''' runtime exceptions are caught and shown; any other exception leaves the method before
    ''' VerificarQtdMats runs.
    ''' </summary>
    Private Sub btn_RelOrca()

        Label1.Text = "Reunindo Informações..."
        ' Despite their names, qtdmodulos, descC1 and descC2 hold the X, Y and Z sizes of the
        ' current entity: bounding-box extents for solids and scale factors for blocks.
        Dim qtdmodulos As Double
        Dim descC1 As Double
        Dim descC2 As Double
        Dim posX As Double
        Dim posY As Double
        Dim posZ As Double

        Try

            ' Both lists are replaced on every run, so nothing gathered by an earlier run stays in
            ' them.
            ListaModulos = New List(Of Modulo)
            ListaPecas = New List(Of Peca)
            ' When this setting is 1, blocks whose DOMUS_ORCA_NOME and CODIGO both name tampo or
            ' espelho are left out of the budget, as checked further down.
            Dim qtddescontos As Integer = Me.ConfigDescontos("Tampos")
            ' bug1 is a local set to False, so every diagnostic MsgBox guarded by it stays silent
            ' unless this value is changed.
            Dim bug1 As Boolean = False
            Dim espNew As String = String.Empty
            Dim auxroom As String = String.Empty
            Dim module_name As String = String.Empty
            Dim boolOrca As Boolean = False
            Dim primeira As Boolean = False
            Dim FerragemAdic As Boolean = False
            Dim HandModulo As String = String.Empty
            Dim layerEnt As String = String.Empty
            Dim idEnt As String = String.Empty
            Dim contador_obs As Integer = 0
            Dim descColumnModulos1 As String = String.Empty
            Dim coluna3 As String = String.Empty
            Dim colunaPeca As String = String.Empty
            Dim auxHandPeca As String = String.Empty
            Dim materialModulo As String = String.Empty
            Dim Partek As Boolean = False
            Dim CorrChanged As Boolean = False
            Dim accCorrecao As String = Nothing
            Dim nomeCliente As String = Nothing
            Dim auxqtdmodulos As Single = 0
            Dim auxLargura As Single = 0
            Dim auxProfundidade As Single = 0
            Dim room As String = String.Empty
            Dim coluna1 As String = String.Empty
            Dim linha As String = String.Empty
            Dim GCode As String = String.Empty
            Dim auxFinalModulo As String = String.Empty
            Dim gapebordaModulo As String = String.Empty
            Dim verificadorderedeprojeto As String = String.Empty
            Dim DimensaoFerr As String = String.Empty
            Dim RedeFiveMDF As String = String.Empty
            Dim qtdArrayBase As Integer = 0
            Dim DimensaoLarg As String = String.Empty
            Dim DimensaoAlt As String = String.Empty
            Dim DimensaoProf As String = String.Empty
            Dim lnhmodulo As String = String.Empty
            Dim makeTampofinalOBS As Boolean = False
            Dim auxmodulo1 As String = Nothing
            Dim projetoatual As String = Nothing
            Dim descmodulo2 As String = Nothing
            Dim AuxNomeModulo As String = Nothing
            Dim handleperiferia As String = Nothing
            Dim qtdPecas_module As Integer = 0
            Dim qtd_modules As Integer = 0
            Dim qtdPecasFiltered As Integer = 0

            Dim coluna2 As String
            Dim pedMaterialPeca As String
            Dim pedEspessura As String
            Dim pedLargura As String
            Dim pedProfundidade As String
            Dim pedAltura As String
            Dim pedFerragem As String
            Dim auxCodPeca As String
            Dim complemento As String
            Dim tipoAjuste As String
            Dim code153 As String
            Dim vidroelemento As String
            Dim ownertampo As String
            Dim aux1modulo1 As String
            Dim codingmodulo As String
            Dim coding2 As String

            Dim aEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim aDwg As Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

            ' Only the file name, without its folder, is compared against projetoatual.txt, so two
            ' drawings with the same name in different folders count as the same project.
            projetoatual = Path.GetFileName(aDwg.Filename).ToString

            'verificar se projeto esta nesta pasta
            If File.Exists(My.Application.Info.DirectoryPath & "\projetoatual.txt") Then

                Dim srProjeto As New StreamReader(My.Application.Info.DirectoryPath & "\projetoatual.txt")
                Dim numProjatual As String = srProjeto.ReadToEnd
                srProjeto.Close()

                ' Line breaks and surrounding spaces are removed, so the newline written by
                ' WriteLine below does not cause a false mismatch on the next run.
                numProjatual = Trim(numProjatual.Replace(vbCrLf, "").Replace(vbLf, ""))

                ' Example: if the file holds "cozinha.dwg" and the open drawing is "sala.dwg",
                ' LimpaTudo runs before anything is gathered; a matching name skips it.
                If projetoatual <> numProjatual Then
                    LimpaTudo()
                End If

            End If

            ' The file is overwritten rather than appended, and is created if missing, so it holds
            ' only the drawing read most recently.
            Dim swProjeto As New StreamWriter(My.Application.Info.DirectoryPath & "\projetoatual.txt")
            swProjeto.WriteLine(projetoatual)
            swProjeto.Close()

            ' One transaction covers the whole walk; it is committed at the end so that NOME
            ' attribute text written on rede blocks is kept in the drawing.
            Using tr As Transaction = aDwg.TransactionManager.StartTransaction
                Dim gd As DBDictionary = tr.GetObject(aDwg.GroupDictionaryId, OpenMode.ForRead)
                ' Only the current space is walked; entities nested inside block definitions are
                ' read only for the few accessory names handled further down.
                Dim btr As BlockTableRecord = tr.GetObject(aDwg.CurrentSpaceId, OpenMode.ForRead)
                Dim bt As BlockTable = tr.GetObject(aDwg.BlockTableId, OpenMode.ForRead, False)

                Dim idx1obs As Integer = 0

                For Each acObjId As ObjectId In btr
                    Dim ent As Entity = tr.GetObject(acObjId, OpenMode.ForRead)
                    Dim rb As ResultBuffer
                    Dim rbNew As ResultBuffer

                    ' These values live outside the loop or on the form, so they are cleared for
                    ' each entity to stop one entity's correction, hardware or size data from
                    ' reaching the next SomaValores call.
                    accCorrecao = Nothing
                    FerragemAdic = False
                    CorrChanged = False
                    ltpValor = 0
                    ltpCusto = 0
                    ltaAltura = 0
                    ltaBase = 0
                    ltaEspessura = 0
                    StrExtents = Nothing
                    DimensaoFerr = String.Empty

                    ' FindGroup runs for every entity, whatever its type; matNew is the fallback
                    ' piece name for solids, the starting module name for blocks and the group
                    ' name for accessories.
                    Dim matNew As String = FindGroup(ent, aDwg, AuxNomeModulo)
                    ' Keeps the form responsive and lets Label1 repaint during long walks, which
                    ' also allows other UI events to run mid-walk.
                    Application.DoEvents()

                    ' A solid is priced as a single piece only when its DOMUS XData names one of
                    ' the piece types listed in the Select Case below.
                    If TypeOf ent Is Solid3d Then

                        HandModulo = ent.Handle.ToString
                        layerEnt = ent.Layer.ToString
                        idEnt = ent.Id.ToString
                        Dim Solid As Solid3d = CType(ent, Solid3d)
                        rb = Solid.XData
                        rbNew = New ResultBuffer
                        contador_obs = 0
                        descColumnModulos1 = ""
                        coluna3 = ""
                        ' colunaPeca starts as the FindGroup name and is replaced by the second
                        ' DOMUS field when one exists.
                        colunaPeca = matNew
                        auxHandPeca = Solid.Handle.ToString
                        materialModulo = Nothing
                        Partek = False
                        coluna2 = Nothing
                        pedLargura = Nothing
                        pedProfundidade = Nothing
                        pedAltura = Nothing
                        pedFerragem = Nothing
                        pedEspessura = Nothing
                        pedMaterialPeca = Nothing
                        ' GCode and auxCodPeca are strings given numeric defaults; XData fields
                        ' replace them when enough fields are present.
                        GCode = 1
                        auxCodPeca = 0
                        complemento = String.Empty

                        ' A solid with no XData is ignored entirely.
                        If IsNothing(rb) = True Then
                        Else

                            ' The XData is searched as text, relying on the ResultBuffer text form
                            ' listing each entry as (code,value); the value taken runs from the
                            ' marker to the first closing parenthesis, so a value containing ")"
                            ' is cut short there.
                            If rb.ToString.Contains("(1001,DOMUS)(1000,") = True Then

                                Dim dadosXdata As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,DOMUS)(1000,") + "(1001,DOMUS)(1000,".Length)
                                Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))
                                ' Fields are separated by semicolons: field 0 is the piece type,
                                ' field 1 the piece name and fields 2 to 9 the order data mapped
                                ' below.
                                Dim listasplit As String() = Split(dadosXdatacortar, ";")
                                coluna3 = listasplit(0)
                                Dim qtdpecas As Integer = listasplit.Count
                                ' Tampo and espelho solids are skipped in any letter case, whether
                                ' the DOMUS value has several fields or just one, and never reach
                                ' SomaValores.
                                If qtdpecas > 1 Then
                                    If LCase(coluna3) = "tampo" Or LCase(coluna3) = "espelho" Then
                                        boolOrca = False
                                        GoTo noprxpeca4
                                    End If
                                Else
                                    If LCase(dadosXdatacortar) = "tampo" Or LCase(dadosXdatacortar) = "espelho" Then
                                        boolOrca = False
                                        GoTo noprxpeca4
                                    End If
                                End If

                                If qtdpecas > 1 Then
                                    colunaPeca = listasplit(1)
                                    ' The order fields are read only when there are at least ten
                                    ' fields. Example: "PORTA;Porta 1;m1;mat;18;400;20;700;f;2"
                                    ' has ten, so coluna2 is "m1" and GCode is "2"; with nine
                                    ' fields coluna2 stays Nothing, and a solid with bounds is
                                    ' then skipped.
                                    If qtdpecas > 9 Then
                                        coluna2 = listasplit(2)
                                        pedMaterialPeca = listasplit(3)
                                        pedEspessura = listasplit(4)
                                        pedLargura = listasplit(5)
                                        pedProfundidade = listasplit(6)
                                        pedAltura = listasplit(7)
                                        pedFerragem = listasplit(8)
                                        GCode = listasplit(9)
                                        ' Fields 13 and 14 are optional extras; fields 10 to 12
                                        ' are not read here.
                                        If qtdpecas > 13 Then
                                            auxCodPeca = listasplit(13)
                                        End If
                                        If qtdpecas > 14 Then
                                            complemento = listasplit(14)
                                        End If
                                    End If
                                    ' A blank or whitespace-only name becomes "IRREGULAR", because
                                    ' VB treats Nothing and "" as equal in this comparison.
                                    If Trim(colunaPeca) = Nothing Then colunaPeca = "IRREGULAR"
                                End If
                            End If
                            Dim BoolTampo As Boolean = False

                            ' tipoAjuste takes the trimmed text that follows the
                            ' (1001,tipoaju)(1000, marker, up to the next closing parenthesis.
                            If rb.ToString.Contains("tipoaju") = True Then

                                Dim dadosXdata As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)
                                Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))
                                BoolTampo = True
                                tipoAjuste = Trim(dadosXdatacortar)
                            End If
                            boolOrca = False

                            ' DimensaoFerr is cleared at the start of each entity, so a value read
                            ' here is passed only to this entity's SomaValores call.
                            If rb.ToString.Contains("FERRAGENS") = True Then

                                Dim dadosXdata As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)
                                Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))

                                FerragemAdic = True
                                DimensaoFerr = dadosXdatacortar

                            End If

                            ' Only these exact spellings count as priced piece types. The match is
                            ' case-sensitive, so "Porta" or "gaveta" falls to Case Else and the
                            ' solid is not priced.
                            Select Case coluna3
                                Case "TAMPO"
                                    descColumnModulos1 = coluna3
                                Case "lateral"
                                    descColumnModulos1 = coluna3
                                Case "PORTA"
                                    descColumnModulos1 = coluna3
                                Case "GAVETA"
                                    descColumnModulos1 = coluna3
                                Case "prateleira"
                                    descColumnModulos1 = coluna3
                                Case "FUNDO"
                                    descColumnModulos1 = coluna3
                                Case "topo"
                                    descColumnModulos1 = coluna3
                                Case "BASE"
                                    descColumnModulos1 = coluna3
                                Case "BOLEADO"
                                    descColumnModulos1 = coluna3
                                Case "VIDRO"
                                    descColumnModulos1 = coluna3
                                Case "PAINEL"
                                    descColumnModulos1 = coluna3
                                Case "cc"
                                    descColumnModulos1 = coluna3
                                Case "painel"
                                    descColumnModulos1 = coluna3
                                Case Else
                                    descColumnModulos1 = ""
                            End Select

                            If descColumnModulos1 <> "" Then
                                ' With bounds, the X, Y and Z extents become the piece's three
                                ' sizes. Example: a box from (0,0,0) to (60,1.8,40) gives 60, 1.8
                                ' and 40.
                                If Solid.Bounds.HasValue = True Then

                                    Dim maxEx As Point3d = Solid.Bounds.Value.MaxPoint
                                    Dim pX As Double = maxEx.X
                                    Dim pY As Double = maxEx.Y
                                    Dim pZ As Double = maxEx.Z

                                    Dim minEx As Point3d = Solid.Bounds.Value.MinPoint
                                    Dim pX2 As Double = minEx.X
                                    Dim pY2 As Double = minEx.Y
                                    Dim pZ2 As Double = minEx.Z

                                    'largura
                                    qtdmodulos = pX - pX2

                                    'altura
                                    descC1 = pY - pY2

                                    'prof
                                    descC2 = pZ - pZ2

                                    ' coluna2 is Nothing unless the DOMUS value had ten or more
                                    ' fields, and VB compares Nothing equal to "", so a bounded
                                    ' solid without order data goes to the reset at noprxpeca4
                                    ' unpriced.
                                    If coluna2 = "" Then GoTo noprxpeca4

                                End If
                                boolOrca = False

                            End If

                            If descColumnModulos1 <> "" Then

                                ' AuxNomeModulo is rebuilt only when coluna1 differs from the last
                                ' module name seen. In this branch coluna1 holds the value left by
                                ' the reset at noprxpeca4 or its initial empty string, because
                                ' only the block branch sets it.
                                If descmodulo2 = coluna1 Then
                                Else
                                    descmodulo2 = coluna1
                                    If AuxNomeModulo = Nothing Then
                                        AuxNomeModulo = GetModulo(LCase(coluna1)) & StrExtents
                                    Else
                                        AuxNomeModulo = AuxNomeModulo & StrExtents
                                    End If
                                End If
                                ' EncEsp picks the thickness from the three sizes. The Select Case
                                ' then finds which size equals it and uses the other two as base
                                ' and height, checking X, then Y, then Z, so on a tie the first
                                ' match wins.
                                Dim espessura As Single = EncEsp(qtdmodulos, descC1, descC2)

                                Select Case espessura
                                    Case CSng(qtdmodulos)
                                        ' Sizes are kept as they are when tipoexp is "cm" and
                                        ' multiplied by 10 otherwise. Example: sizes 60, 1.8 and
                                        ' 40 with thickness 1.8 hit the Y case, giving base 60 and
                                        ' height 40; with another tipoexp, sizes 6, 0.18 and 4
                                        ' also give 60 and 40.
                                        ltaBase = Math.Abs(descC1 * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(descC2 * If(tipoexp = "cm", 1, 10))
                                    Case CSng(descC1)
                                        ltaBase = Math.Abs(qtdmodulos * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(descC2 * If(tipoexp = "cm", 1, 10))
                                    Case CSng(descC2)
                                        ltaBase = Math.Abs(qtdmodulos * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(descC1 * If(tipoexp = "cm", 1, 10))
                                End Select
                                ' The thickness is passed unscaled, unlike base and height; if it
                                ' matched none of the sizes, base and height stay at the 0 set at
                                ' the top of the loop.
                                ltaEspessura = espessura

                                ' The piece is reported under colunaPeca and AuxNomeModulo with
                                ' its handle; the False flag here contrasts with the True passed
                                ' by the accessory call below.
                                SomaValores(colunaPeca, AuxNomeModulo, complemento, ltaBase, ltaAltura, ltaEspessura,
                                    coluna2, pedMaterialPeca, pedEspessura, pedLargura, pedProfundidade, pedAltura, pedFerragem,
                                    DimensaoFerr, HandModulo, False, 0)

                            End If

                        End If

                    ElseIf TypeOf ent Is BlockReference Then
                        ' A block is first tried as a budget module. If it lacks a usable name or
                        ' CODIGO, it is tried as an accessory instead.
                        auxmodulo1 = Nothing
                        Dim brf As BlockReference = CType(ent, BlockReference)
                        HandModulo = ent.Handle.ToString
                        layerEnt = ent.Layer.ToString
                        idEnt = ent.Id.ToString
                        Dim brfTampo As BlockReference = Nothing

                        Dim attCollection As AttributeCollection = brf.AttributeCollection
                        Dim resbufmodulo As ResultBuffer = brf.XData
                        Dim importrbMod As New ResultBuffer
                        materialModulo = Nothing
                        Partek = False
                        makeTampofinalOBS = False

                        Dim btr1 As BlockTableRecord = DirectCast(tr.GetObject(bt(brf.Name), OpenMode.ForWrite), BlockTableRecord)

                        coluna1 = matNew
                        coluna2 = Nothing
                        pedLargura = Nothing
                        pedProfundidade = Nothing
                        pedAltura = Nothing
                        DimensaoLarg = Nothing
                        DimensaoProf = Nothing
                        DimensaoAlt = Nothing
                        pedFerragem = Nothing
                        pedEspessura = Nothing
                        pedMaterialPeca = Nothing
                        GCode = 1
                        module_name = brf.Name
                        tipoAjuste = Nothing
                        auxCodPeca = 0
                        complemento = String.Empty

                        ' Tags are matched only in all upper or all lower case, so a mixed-case
                        ' tag such as "Nome" is ignored.
                        For Each attributeId As ObjectId In attCollection

                            ' Attributes are opened for write because the NOME text of rede blocks
                            ' may be replaced just below.
                            Dim acAttRef As AttributeReference = tr.GetObject(attributeId, OpenMode.ForWrite)
                            Dim acAttDef As New AttributeDefinition

                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then

                                ' For rede blocks with a FindGroup name, the NOME attribute in the
                                ' drawing is overwritten with that name, and the commit at the end
                                ' keeps the change.
                                If module_name = "rede" And matNew <> Nothing Then
                                    acAttRef.TextString = matNew
                                End If
                                ' Line feeds and carriage returns are stripped, so multi-line
                                ' attribute text compares as a single name.
                                coluna1 = acAttRef.TextString.Replace(vbLf, "").Replace(vbCr, "")

                            End If

                            If acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then
                                room = acAttRef.TextString
                            End If

                            If acAttRef.Tag = "LARGURA" Or acAttRef.Tag = "largura" Then
                                ' DimensaoLarg, DimensaoProf and DimensaoAlt are cleared for each
                                ' block, so a block missing one of these tags reads it as 0.
                                DimensaoLarg = acAttRef.TextString
                            End If

                            If acAttRef.Tag = "PROFUNDIDADE" Or acAttRef.Tag = "profundidade" Then
                                DimensaoProf = acAttRef.TextString
                            End If

                            If acAttRef.Tag = "ALTURA" Or acAttRef.Tag = "altura" Then
                                DimensaoAlt = acAttRef.TextString
                            End If

                            acAttDef.Dispose()
                        Next

                        ' After the attribute pass, rede blocks are neither priced nor treated as
                        ' accessories and go straight to the reset.
                        If module_name = "rede" Then
                        Else

                            If IsDBNull(coluna1) = False Then

                                If bug1 = True Then
                                    MsgBox("Passou Attributes = " & coluna1 & " - " & room & " - " & DimensaoLarg & " - " & DimensaoAlt & " - " & DimensaoProf)
                                End If

                                If coluna1 <> Nothing Then

                                    ' Names of two characters or fewer, and empty names, go to the
                                    ' accessory section instead of being priced as modules.
                                    If coluna1.ToString.Length > 2 Then
                                        If bug1 = True Then
                                            MsgBox("Modulo Length > 2 = " & coluna1 & " - " & room & " - " & DimensaoLarg & " - " & DimensaoAlt & " - " & DimensaoProf)
                                        End If

                                        ' A name starting with "np" is stored in auxmodulo1 and
                                        ' sets makeTampofinalOBS; the module is still priced
                                        ' normally below.
                                        If coluna1.ToString.Substring(0, 2) = "np" Then
                                            auxmodulo1 = coluna1
                                            makeTampofinalOBS = True
                                        Else
                                            makeTampofinalOBS = False
                                        End If

                                    Else
                                        If bug1 = True Then
                                            MsgBox("Modulo Length > 2 >>>> GOTO ACESSORIOS")
                                        End If
                                        GoTo noprxpeca2
                                    End If

                                    If room <> Nothing Then
                                        If bug1 = True Then
                                            MsgBox("CodPeca <> Nothing = " & coluna1 & " - " & room & " - " & DimensaoLarg & " - " & DimensaoAlt & " - " & DimensaoProf)
                                        End If
                                        ' A CODIGO of the form "code;name" supplies both values.
                                        ' Example: "A12;Armario" gives room "A12" and coluna1
                                        ' "Armario"; parts after the second are ignored, and a
                                        ' plain "A12" leaves coluna1 from NOME.
                                        Dim multCod As String() = room.Split(";"c)
                                        If multCod.Count > 1 Then
                                            room = multCod(0)
                                            coluna1 = multCod(1)
                                        End If
                                    End If

                                Else
                                    If bug1 = True Then
                                        MsgBox("Modulo <> Nothing >>>> GOTO ACESSORIOS")
                                    End If
                                    GoTo noprxpeca2
                                End If

                            Else
                                If bug1 = True Then
                                    MsgBox("Modulo <> IsDBNull >>>> GOTO ACESSORIOS")
                                End If
                                GoTo noprxpeca2
                            End If

                            ' These raw scale factors are not used by the module pricing below,
                            ' which works from the size attributes.
                            If brf.Bounds.HasValue = True Then
                                posX = brf.Position.X
                                posY = brf.Position.Y
                                posZ = brf.Position.Z

                                qtdmodulos = brf.ScaleFactors.X
                                descC1 = brf.ScaleFactors.Y
                                descC2 = brf.ScaleFactors.Z
                                ' GCode becomes 0 for bounded blocks, but a DOMUS_ORCA_NOME value
                                ' with nine or more fields replaces it.
                                GCode = 0
                            End If

                            If bug1 = True Then
                                MsgBox("Passou verificação de módulo" & coluna1 & " - " & room & " - " & DimensaoLarg & " - " & DimensaoAlt & " - " & DimensaoProf)
                            End If

                            Dim NomeModulo2 As String = Nothing
                            Dim PtinsertModulo As New Point3d(posX, posY, posZ)
                            Dim ArrayBase As String() = module_name.Split("$"c)
                            qtdArrayBase = ArrayBase.Count

                            ' Module pricing needs a CODIGO value and excludes trilhoinf and
                            ' trilhosup; any block that fails this test falls through to the
                            ' accessory section.
                            If room <> "" And
                            module_name <> "rede" And
                            module_name <> "trilhoinf" And
                            module_name <> "trilhosup" Then

                                ' A block without XData still passes through here, but coluna2
                                ' then stays Nothing and the block is dropped at the check below.
                                If IsNothing(resbufmodulo) = False Then

                                    Dim insereComplemento As Boolean = False
                                    If resbufmodulo.ToString.Contains("tipoaju") = True Then
                                        Dim dadosXdata As String = resbufmodulo.ToString.Substring(resbufmodulo.ToString.IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)
                                        Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))
                                        insereComplemento = True
                                        tipoAjuste = Trim(dadosXdatacortar)
                                    End If
                                    ' Unlike the solid DOMUS value, field 0 here is the module
                                    ' type and the order fields start at field 1, one position
                                    ' earlier.
                                    If resbufmodulo.ToString.Contains("DOMUS_ORCA_NOME") = True Then

                                        Dim dadosXdata As String = resbufmodulo.ToString.Substring(resbufmodulo.ToString.IndexOf("(1001,DOMUS_ORCA_NOME)(1000,") + "(1001,DOMUS_ORCA_NOME)(1000,".Length)
                                        Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))
                                        Dim listasplit As String() = Split(dadosXdatacortar, ";")
                                        ' Example: with the setting at 1, a block whose
                                        ' DOMUS_ORCA_NOME starts with "Tampo" and whose CODIGO is
                                        ' "espelho" is skipped; with any other setting it goes on
                                        ' to the checks below.
                                        If qtddescontos = 1 Then
                                            If (LCase(Trim(listasplit(0))) = "tampo" Or LCase(Trim(listasplit(0))) = "espelho") And (LCase(Trim(room)) = "tampo" Or LCase(Trim(room)) = "espelho") Then
                                                Partek = False
                                                GoTo noprxpeca4
                                            ElseIf (LCase(Trim(dadosXdatacortar)) = "tampo" Or LCase(Trim(dadosXdatacortar)) = "espelho") And (LCase(Trim(room)) = "tampo" Or LCase(Trim(room)) = "espelho") Then
                                                Partek = False
                                                GoTo noprxpeca4
                                            End If
                                        End If

                                        ' Example: "MOD;m1;mat;18;600;550;720;f;3" has nine
                                        ' fields, giving coluna2 "m1", pedLargura "600" and GCode
                                        ' "3"; fields 12 and 13 fill auxCodPeca and complemento
                                        ' when present.
                                        If listasplit.Count > 8 Then
                                            coluna2 = listasplit(1)
                                            pedMaterialPeca = listasplit(2)
                                            pedEspessura = listasplit(3)
                                            pedLargura = listasplit(4)
                                            pedProfundidade = listasplit(5)
                                            pedAltura = listasplit(6)
                                            pedFerragem = listasplit(7)
                                            GCode = listasplit(8)
                                            If listasplit.Count > 12 Then auxCodPeca = listasplit(12)
                                            If listasplit.Count > 13 Then complemento = listasplit(13)
                                        End If

                                    End If

                                    ' Only the part of the CORR value before the first colon is
                                    ' kept. Example: "12:3" stores "12" in accCorrecao.
                                    If resbufmodulo.ToString.Contains("CORR") = True Then

                                        Dim dadosXdata As String = resbufmodulo.ToString.Substring(resbufmodulo.ToString.IndexOf("(1001,CORR)(1000,") + "(1001,CORR)(1000,".Length)
                                        Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))
                                        CorrChanged = True
                                        Dim splt As String() = Trim(dadosXdatacortar).Split(":"c)
                                        accCorrecao = splt(0)

                                    End If

                                    ' This is the same FERRAGENS extraction as for solids; the two
                                    ' never mix, because each entity takes only one branch.
                                    If resbufmodulo.ToString.Contains("FERRAGENS") = True Then

                                        Dim dadosXdata As String = resbufmodulo.ToString.Substring(resbufmodulo.ToString.IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)
                                        Dim dadosXdatacortar As String = dadosXdata.Substring(0, dadosXdata.IndexOf(")"))

                                        FerragemAdic = True
                                        DimensaoFerr = dadosXdatacortar

                                    End If

                                End If

                                lnhmodulo = brf.Rotation
                                ' A coded block without order data from DOMUS_ORCA_NOME is dropped
                                ' here and never reaches the accessory section.
                                If coluna2 = "" Then
                                    GoTo noprxpeca4
                                End If

                                Dim arrlinha As String() = layerEnt.Split("$"c)

                                ' coluna1 can be blank here only after the CODIGO split. Example:
                                ' "A12;" leaves an empty second part, which becomes "IRREGULAR".
                                If Trim(coluna1) = Nothing Then coluna1 = "IRREGULAR"

                                ' room can become empty here only through the split as well.
                                ' Example: CODIGO ";Armario" leaves room "", and the block is
                                ' skipped.
                                If room = "" Then
                                    GoTo noprxpeca4
                                End If

                                ' This uses the same name caching as the solid branch, keyed here
                                ' on the module name taken from NOME or CODIGO.
                                If descmodulo2 = coluna1 Then
                                Else
                                    descmodulo2 = coluna1
                                    If AuxNomeModulo = Nothing Then
                                        AuxNomeModulo = GetModulo(LCase(coluna1)) & StrExtents
                                    Else
                                        AuxNomeModulo = AuxNomeModulo & StrExtents
                                    End If
                                End If

                                ' The attribute strings are converted to numbers implicitly, so a
                                ' non-numeric value raises a conversion exception, which the
                                ' Autodesk-only Catch below does not handle.
                                Dim espModulo As Single = Math.Round(EncEsp(DimensaoLarg, DimensaoProf, DimensaoAlt), 2)

                                ' This matches sizes as the solid branch does, but on values
                                ' rounded to two decimals. Example: LARGURA 600, PROFUNDIDADE 550
                                ' and ALTURA 18 with thickness 18 hit the ALTURA case, giving base
                                ' 600 and height 550, each times 10 when tipoexp is not "cm".
                                Select Case espModulo
                                    Case CSng(Math.Round(CSng(DimensaoLarg), 2))
                                        ltaBase = Math.Abs(DimensaoProf * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(DimensaoAlt * If(tipoexp = "cm", 1, 10))
                                    Case CSng(Math.Round(CSng(DimensaoProf), 2))
                                        ltaBase = Math.Abs(DimensaoLarg * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(DimensaoAlt * If(tipoexp = "cm", 1, 10))
                                    Case CSng(Math.Round(CSng(DimensaoAlt), 2))
                                        ltaBase = Math.Abs(DimensaoLarg * If(tipoexp = "cm", 1, 10))
                                        ltaAltura = Math.Abs(DimensaoProf * If(tipoexp = "cm", 1, 10))
                                End Select
                                ltaEspessura = espModulo

                                ' The module is reported under coluna1, the name from NOME or
                                ' CODIGO, with the same argument layout as solid pieces.
                                SomaValores(coluna1, AuxNomeModulo, complemento, ltaBase, ltaAltura, ltaEspessura,
                                    coluna2, pedMaterialPeca, pedEspessura, pedLargura, pedProfundidade, pedAltura, pedFerragem,
                                    DimensaoFerr, HandModulo, False, 0)

                                ' The jump keeps a priced module out of the accessory section
                                ' below.
                                GoTo noprxpeca4

                            End If

' Blocks arrive here when their name is too short or empty, when they have no CODIGO, or when they
' are trilhoinf or trilhosup. Blocks with the names listed below, or with any name containing
' nporta, are never priced.
noprxpeca2:
                            'acessorios

                            If module_name <> "pared" And module_name <> "asanca" And Not module_name.Contains("nporta") And
                        module_name <> "dmsla" And module_name <> "referencia2" And
                        module_name <> "modulado" And
                        module_name <> "insercao" And
                        module_name <> "an" And
                        module_name <> "tabela-0" And
                        module_name <> "tabela-1" And
                        module_name <> "tabela-2" And
                        module_name <> "tabela-3" And
                        module_name <> "tabela-4" And
                        module_name <> "tabela-5" And
                        module_name <> "tabela-6" And
                        module_name <> "tabela-7" And
                        module_name <> "tabela-8" And
                        module_name <> "tabela-9" And
                        module_name <> "tabela-10" Then

                                Dim infoAcc As String = Nothing
                                Dim findBlock As String = Nothing
                                Dim CodAcc As String = Nothing
                                Dim DescrAcc As String = Nothing
                                Dim tipoacc As Integer = Nothing
                                Dim Vunit As Single = Nothing

                                Dim auxHandGroup As String = ent.Handle.ToString
                                Dim layerAcc As String = ent.Layer

                                ' Unlike the module path, the scale factors here are taken as
                                ' absolute values and multiplied by 10 unless tipoexp is "cm".
                                If brf.Bounds.HasValue = True Then

                                    posX = brf.Position.X
                                    posY = brf.Position.Y
                                    posZ = brf.Position.Z

                                    qtdmodulos = Math.Abs(brf.ScaleFactors.X * If(tipoexp = "cm", 1, 10))
                                    descC1 = Math.Abs(brf.ScaleFactors.Y * If(tipoexp = "cm", 1, 10))
                                    descC2 = Math.Abs(brf.ScaleFactors.Z * If(tipoexp = "cm", 1, 10))
                                    GCode = 0

                                End If

                                ' For these names the lookup key is the first block nested inside
                                ' the definition rather than the block's own name; if the
                                ' definition holds no nested block, findBlock stays Nothing.
                                If module_name = "rodiziodomus" Or module_name = "cabideiro" Or module_name = "puxadorm" Or module_name = "puxadorid" Or module_name = "puxadorie" Or module_name = "puxadorse" Or module_name = "puxadorsd" Then
                                    Dim blockl As BlockTableRecord = brf.BlockTableRecord.GetObject(OpenMode.ForRead)

                                    For Each objId As ObjectId In blockl
                                        Dim dbEnt As Entity = tr.GetObject(objId, OpenMode.ForRead)

                                        If TypeOf dbEnt Is BlockReference Then
                                            Dim br1 As BlockReference = DirectCast(dbEnt, BlockReference)

                                            findBlock = br1.Name
                                            Exit For
                                        End If
                                    Next
                                Else
                                    findBlock = module_name

                                End If

                                ' GetAcc looks up the key. When it returns True, CodAcc, DescrAcc,
                                ' tipoacc and Vunit build the entry; when it returns False, the
                                ' block is left out of the budget.
                                If GetAcc(findBlock, CodAcc, DescrAcc, tipoacc, Vunit) = True Then
                                    If matNew <> Nothing Then
                                        infoAcc = matNew & "," & CodAcc & "," & DescrAcc & "," & tipoacc & "," & Vunit & "," & auxHandGroup & "," & layerAcc
                                    Else
                                        ' Accessories without a FindGroup name are grouped under
                                        ' "ACESSORIOS".
                                        matNew = "ACESSORIOS"
                                        infoAcc = matNew & "," & CodAcc & "," & DescrAcc & "," & tipoacc & "," & Vunit & "," & auxHandGroup & "," & layerAcc
                                    End If

                                    ' Unlike modules, the accessory name is GetModulo of the group
                                    ' name alone, with no StrExtents suffix.
                                    If descmodulo2 = matNew Then
                                    Else
                                        descmodulo2 = matNew
                                        AuxNomeModulo = GetModulo(LCase(matNew))
                                    End If

                                    Dim lengNewWizard As Single = Nothing

                                    ' Type 7 accessories are priced by length: the largest scaled
                                    ' size divided by 100 when tipoexp is "cm", or by 1000
                                    ' otherwise. Example: sizes 2, 1.5 and 250 with "cm" give 2.5.
                                    ' Every other type counts as 1.
                                    If tipoacc = 7 Then
                                        ' The comparisons are strict, so a tie for the largest
                                        ' size falls to the Else branch, which uses the X size.
                                        ' Example: sizes 80, 80 and 2 give 80 before division.
                                        If qtdmodulos > descC1 And qtdmodulos > descC2 Then
                                            lengNewWizard = qtdmodulos / If(tipoexp = "cm", 100, 1000)
                                        ElseIf descC1 > qtdmodulos And descC1 > descC2 Then
                                            lengNewWizard = descC1 / If(tipoexp = "cm", 100, 1000)
                                        ElseIf descC2 > qtdmodulos And descC2 > descC1 Then
                                            lengNewWizard = descC2 / If(tipoexp = "cm", 100, 1000)
                                        Else
                                            lengNewWizard = qtdmodulos / If(tipoexp = "cm", 100, 1000)
                                        End If
                                    Else
                                        lengNewWizard = 1
                                    End If

                                    ' Accessories pass CodAcc where pieces pass complemento, the
                                    ' length where pieces pass base, Vunit where pieces pass
                                    ' height, DescrAcc where pieces pass hardware data, and True
                                    ' as the flag.
                                    SomaValores(matNew, AuxNomeModulo, CodAcc, lengNewWizard, Vunit, 0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing,
                                        DescrAcc, auxHandGroup, True, 0)
                                End If

                            End If

                        End If
' Every block ends here, whether priced or not, as do skipped solids through their GoTo jumps.
' Clearing these shared values keeps them from reaching the next entity; coluna1 in particular is
' read by the solid branch.
noprxpeca4:
                        coluna1 = Nothing
                        qtdmodulos = Nothing
                        descC1 = Nothing
                        descC2 = Nothing
                        room = Nothing
                        layerEnt = Nothing
                        HandModulo = Nothing
                        idEnt = Nothing
                        coluna2 = Nothing
                        pedLargura = Nothing
                        pedProfundidade = Nothing
                        pedAltura = Nothing
                        pedFerragem = Nothing
                        pedEspessura = Nothing
                        pedMaterialPeca = Nothing
                        GCode = Nothing
                        code153 = Nothing
                        vidroelemento = Nothing
                        ownertampo = Nothing
                        aux1modulo1 = Nothing
                        codingmodulo = Nothing
                        coding2 = Nothing
                    ElseIf TypeOf ent Is DBText Then
                        Dim dbTxt As DBText = CType(ent, DBText)
                        Dim pDado As String = Nothing
                        Dim idDado As Boolean = False
                        layerEnt = ent.Layer.ToString
                        rb = dbTxt.XData
                        rbNew = New ResultBuffer

                        ' Matching is exact and case-sensitive, and other text is ignored. If the
                        ' XData has no DADOS entry, the field is set to Nothing; when several
                        ' texts share the same content, the last one walked wins.
                        Select Case dbTxt.TextString

                            Case "pedido"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqped = pDado

                            Case "cliente"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqclient = pDado

                            Case "contato"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqcontato = pDado

                            Case "endereco"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqendereco = pDado

                            Case "endereco2"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqendereco2 = pDado

                            Case "endereco3"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqendereco3 = pDado

                            Case "empresa"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqempresa = pDado

                            ' The observation is read in the same way, and only one value is kept
                            ' in arqobs.
                            Case "obs"
                                If IsNothing(rb) = False Then
                                    For Each tVal As TypedValue In rb
                                        If TypeOf tVal.Value Is String Then
                                            If Trim(tVal.TypeCode.ToString) = "1001" And Trim(tVal.Value) = "DADOS" Then
                                                idDado = True
                                            ElseIf Trim(tVal.TypeCode.ToString) = "1000" And idDado = True Then
                                                pDado = tVal.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                arqobs = pDado

                        End Select

                    End If

                Next

                ' Reached only when the walk finishes; after an exception the transaction is
                ' disposed without a commit when the Using block ends, and its changes are
                ' discarded.
                tr.Commit()

            End Using

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown here, with their stack trace; any other
            ' exception leaves the method unhandled.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
        ' This also runs after a caught AutoCAD exception, so the lists it sees may be only partly
        ' filled.
        VerificarQtdMats()

    End Sub

End Class
