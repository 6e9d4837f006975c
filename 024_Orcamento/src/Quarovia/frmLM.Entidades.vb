Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Application = Autodesk.AutoCAD.ApplicationServices.Core.Application

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans every entity in the current space. Solids and blocks with part data become rows in
    ''' listapecas.txt and pieces in ListaModulos. Other known blocks become rows in acessorios.txt,
    ''' and the pedido and cliente texts write the project and client files. It needs an active
    ''' document.
    ''' </summary>
    Private Sub Entidades()

        ' When this setting is 1, solids and blocks whose type field is tampo or espelho are
        ' skipped entirely. Any other value exports them like other parts.
        Dim ConvertToMxStr As Integer = ConfigDescontos("Tampos")
        Dim Db As Database
        Dim Ed As Editor
        ' Height is the EncEsp result for the current piece, and Depth and Width are the other two
        ' extents chosen by the Select Case. These three become Base, Altura and Esp of each
        ' module piece, never the file columns.
        Dim Width As Double
        Dim Height As Double
        Dim Depth As Double
        '--//--
        Dim LayerModulo As String
        ' Modulo holds the entity's ObjectId as text and fills the eighth column of the parts row.
        ' Blocks reset it to Nothing after processing, and solids overwrite it on entry.
        Dim Modulo As String
        '--//--
        Dim nome As String
        ' codigo is the CODIGO attribute of the current block. An empty value sends the block to
        ' the accessory path. For np blocks it is also split on semicolons into a piece code and a
        ' module code.
        Dim codigo As String
        ' Ch through OutrosTabela are reassigned at the start of both the solid and the block
        ' branch, so a value parsed for one entity cannot reach the next entity's row or piece.
        Dim Ch As String
        Dim Rex As String
        Dim Rin As String
        Dim f1 As String
        Dim f2 As String
        Dim f3 As String
        Dim f4 As String
        Dim Rota As String
        Dim Flag As String
        Dim Bordas As String
        Dim Outros As String
        Dim OutrosTabela As String
        ' Acess plays different roles by source. For solids it comes from field 10 or tipoaju and
        ' becomes the new module's Tabela. For blocks it comes from field 13 and becomes each
        ' piece's Descricao.
        Dim Acess As String
        Dim handle As String
        ' idm is the entity handle as text. It fills the seventh column of parts rows, the sixth
        ' column of accessory rows and the Handle of each module piece, which ties all three
        ' outputs to the same drawing object.
        Dim idm As String
        Dim FexP01 As String
        Dim FinP01 As String
        Dim F1P01 As String
        Dim F2P01 As String
        Dim F3P01 As String
        Dim F4P01 As String
        ' acesCntr is cleared for each entity at the top of the loop and set only by a NOME
        ' starting with np. When set, the block's module is found through the split CODIGO instead
        ' of the NOME.
        Dim acesCntr As Boolean

        'Variaveis para medir os objetos

        '-------------------------
        Dim descricaoLista As String
        ' Each run overwrites these files in the add-in folder. Rows stay buffered until the
        ' writers are closed in the Finally.
        Dim enc As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "listapecas.txt"))
        Dim encOut As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "listaoutros.txt"))

        ' acessorios.txt receives one row per recognised accessory block. Each row has seven
        ' comma-separated columns, with either the group name or ACESSORIOS first.
        Dim enc_ As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "acessorios.txt"))

        '---
        Dim GroupName As String = Nothing
        Dim xl As Double = 0.00
        Dim yl As Double = 0.00
        Dim zl As Double = 0.00
        Dim xa As Double = 0.00
        Dim ya As Double = 0.00
        Dim za As Double = 0.00
        Dim aceslayer As String = Nothing
        Dim masterlay As String = Nothing

        Dim prjt As String = Nothing

        ' nulo marks that the DOMUS application name was just seen, so the next 1000 string is the
        ' data. It lives for the whole scan, which is why each path clears it before moving on to
        ' another entity.
        Dim nulo As Boolean = False
        Dim maker As Boolean = False
        Dim acesError As String = Nothing
        Dim acesErrorLayer As String = Nothing

        ' Esp marks that the tipoaju application name was just seen in a solid's data, so the
        ' following 1000 string is taken. It is reset to False before each solid's pass.
        Dim Esp As Boolean = False

        'Expressao
        'Configurando a variavel -> Editor
        Ed = Application.DocumentManager.MdiActiveDocument.Editor

        'Configurando a variavel -> Db
        Db = Application.DocumentManager.MdiActiveDocument.Database

        'Iniciando a Transacao
        Try
            ' Modules are rebuilt from scratch on each scan.
            mGlobal.ListaModulos.Clear()

            ' One transaction covers the whole walk and is committed only after the last entity,
            ' so every object opened below stays valid until the loop ends.
            Using Tr As Transaction = Db.TransactionManager.StartTransaction
                ' Only the current space is scanned. Entities inside blocks are reached only
                ' through the block references below.
                Dim BtR As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
                Dim BT As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite, False)

                'Variáveis para a medicao por todos os entes da transacao
                'Contador
                Dim i As Integer = 0
                'Variavel para amazenar o valor da funcao da area
                Dim Largn As Double = 0.00
                ' Largn, Altn and Espn carry either a solid's X, Y and Z extents or a block's
                ' LARGURA, ALTURA and PROFUNDIDADE. They feed both the row's size columns and
                ' EncEsp.
                Dim Altn As Double = 0.00
                Dim Espn As Double = 0.00
                '---
                Dim pmaxn As Point3d = Nothing
                ' pmaxn and pminn hold the bounding box corners. They are split into components so
                ' that each extent is the max minus the min on one axis.
                Dim xmaxn As Double = 0.00
                Dim ymaxn As Double = 0.00
                Dim zmaxn As Double = 0.00

                Dim pminn As Point3d = Nothing
                Dim xminn As Double = 0.00
                Dim yminn As Double = 0.00
                Dim zminn As Double = 0.00

                'Variaveis para agrupamento
                Dim NomeG As String = Nothing
                ' NumG is handed to FindGroup with each entity, and new modules later take it as
                ' their Descricao. It is declared once for the whole scan rather than per entity.
                Dim NumG As String = Nothing
                ' File name only, without the folder. It is written to projetoatual.txt when a
                ' pedido text is found.
                Dim masterPath As String = Path.GetFileName(Db.Filename).ToString()

                ' Entities are visited in the order the space stores them, so the module and piece
                ' numbers assigned below depend on that order.
                For Each ObjId As ObjectId In BtR
                    'Variavel para abertura do objeto
                    Dim oEnt As Entity = Tr.GetObject(ObjId, OpenMode.ForWrite, False, True)
                    'Medicao
                    '--//--
                    acesCntr = False
                    NomeG = String.Empty
                    ' Solids keep this group name as a fallback description. The block branch
                    ' clears it and calls FindGroup again only for blocks that reach the accessory
                    ' path.
                    NomeG = FindGroup(oEnt, Db, NumG)
                    ' Each entity falls into at most one branch: solid, block reference or text.
                    ' Entities of any other type are passed over.
                    If TypeOf oEnt Is Solid3d Then
                        ' pecasAnu is never stored in a module. It only carries the description
                        ' that the module lookup uses, while separate Pecas objects are added to
                        ' the modules.
                        Dim pecasAnu As New Pecas
                        idm = oEnt.Handle.ToString
                        LayerModulo = oEnt.Layer.ToString
                        ' ObjectId text is valid only for this session, while the handle in idm
                        ' persists with the drawing.
                        Modulo = oEnt.Id.ToString
                        Dim Solido As Solid3d = oEnt
                        ' XData is Nothing when the solid has no extended data. Such a solid is
                        ' skipped by the check below and writes no row.
                        Dim Dados As ResultBuffer = Solido.XData
                        Dim Contador As Integer = 0
                        ' nomeMod stays empty unless the parsed type is in the accepted list, and
                        ' its emptiness alone decides whether the solid is exported.
                        Dim nomeMod As String = ""
                        Dim tipoMod As String = ""
                        Dim linhasd() As String = New String(3) {}
                        ' Cleared for each solid so that a description from an earlier solid is
                        ' never reused.
                        pecasAnu.Descricao = String.Empty
                        handle = Solido.Handle.ToString
                        nome = String.Empty
                        codigo = String.Empty
                        Ch = String.Empty
                        Rin = String.Empty
                        Rex = String.Empty
                        f1 = String.Empty
                        f2 = String.Empty
                        f3 = String.Empty
                        f4 = String.Empty
                        ' Defaults for a solid lacking those fields: Outros 1, Rota, Flag and
                        ' Bordas 0, the rest empty.
                        Outros = "1"
                        Acess = String.Empty
                        Rota = "0"
                        Flag = "0"
                        Bordas = "0"
                        OutrosTabela = String.Empty

                        ' Solid data is the first 1000 string after the DOMUS application name,
                        ' split on semicolons. Fields: 0 type, 1 description, 2 Ch, 3 Rex, 4 Rin,
                        ' 5 to 8 f1 to f4, 9 Outros, 10 Acess, 11 Rota, 12 Flag, 13 Bordas, 14
                        ' OutrosTabela.
                        If Not IsNothing(Dados) Then
                            For Each dv As TypedValue In Dados
                                'Begin1: 1001 e Domus/Orca/nomeprojeto
                                If TypeOf dv.Value Is String Then
                                    ' In extended data, code 1001 items are application names and
                                    ' 1000 items are strings. The Trim lets a DOMUS name padded
                                    ' with spaces still match.
                                    If dv.TypeCode = 1001 And Trim(CStr(dv.Value)) = "DOMUS" Then
                                        nulo = True
                                    ElseIf dv.TypeCode = 1000 And nulo = True Then
                                        ' Split never returns an empty array, so linhasd(0) always
                                        ' exists. An empty string gives one empty field.
                                        linhasd = Split(dv.Value, ";")
                                        ' The type is kept untrimmed and with its case, because
                                        ' the Select Case below compares it exactly.
                                        tipoMod = linhasd(0)
                                        Dim CntMxStr As Integer = linhasd.Count()
                                        ' The filter applies only when the Tampos setting is 1.
                                        ' With any other value, execution falls straight through
                                        ' to the parse.
                                        If ConvertToMxStr = 1 Then
                                            If CntMxStr > 1 Then
                                                ' Multi-field strings compare the lowercased type,
                                                ' so TAMPO and Tampo are skipped as well.
                                                If Not (LCase(tipoMod) = "tampo" Or LCase(tipoMod) = "espelho") Then
                                                    GoTo Dspers
                                                Else
                                                    ' nulo is cleared before the jump because the GoTo
                                                    ' skips the reset that normally follows the parse.
                                                    nulo = False
                                                    GoTo Dspips
                                                End If
                                            ElseIf Trim(CStr(dv.Value)) = "tampo" Or Trim(CStr(dv.Value)) = "espelho" Then
                                                nulo = False
                                                GoTo Dspips
                                            End If
' Types that pass the filter jump here and continue with the normal parse.
Dspers:
                                        End If

                                        ' With a single field the whole string is the type and the
                                        ' description becomes IRREGULAR. Ch through OutrosTabela
                                        ' keep the defaults set above.
                                        If CntMxStr > 1 Then
                                            ' Field 1 is taken without trimming, so spaces around
                                            ' the description reach both the file and the module
                                            ' lookup.
                                            pecasAnu.Descricao = linhasd(1)
                                            ' An empty description falls back to the group name,
                                            ' then to IRREGULAR.
                                            If pecasAnu.Descricao = "" Then
                                                pecasAnu.Descricao = NomeG
                                            End If
                                            If pecasAnu.Descricao = "" Then
                                                pecasAnu.Descricao = "IRREGULAR"
                                            End If
                                            ' Fields 2 to 9 are read only when at least 10 fields
                                            ' exist, and each later field needs one more. Example:
                                            ' 12 fields fill up to Rota, while Flag and Bordas
                                            ' stay 0 and OutrosTabela stays empty.
                                            If CntMxStr > 9 Then
                                                ' Fields 2 to 8 are copied as written, so an empty
                                                ' field gives an empty column rather than a default
                                                ' value.
                                                Ch = linhasd(2)
                                                Rex = linhasd(3)
                                                Rin = linhasd(4)
                                                f1 = linhasd(5)
                                                f2 = linhasd(6)
                                                f3 = linhasd(7)
                                                f4 = linhasd(8)
                                                ' An empty field 9 leaves Outros empty and replaces
                                                ' its default of 1, unlike Rota, Flag and Bordas,
                                                ' which fall back to 0.
                                                Outros = CStr(linhasd(9))
                                                If CntMxStr > 10 Then
                                                    Acess = CStr(linhasd(10))
                                                End If
                                                If CntMxStr > 11 Then
                                                    Rota = linhasd(11)
                                                    ' An empty field is written as 0 rather than left
                                                    ' blank. Flag and Bordas follow the same rule.
                                                    If Rota = "" Then
                                                        Rota = CStr(0)
                                                    End If
                                                End If

                                                If CntMxStr > 12 Then
                                                    Flag = linhasd(12)
                                                    If Flag = "" Then
                                                        Flag = CStr(0)
                                                    End If
                                                End If

                                                If CntMxStr > 13 Then
                                                    Bordas = CStr(linhasd(13))
                                                    If Bordas = "" Then
                                                        Bordas = CStr(0)
                                                    End If
                                                End If

                                                If CntMxStr > 14 Then
                                                    OutrosTabela = linhasd(14)
                                                End If
                                            End If
                                        Else
                                            ' Here the whole untrimmed value is the type. Example:
                                            ' a single field of lateral becomes a lateral part
                                            ' described as IRREGULAR.
                                            tipoMod = CStr(dv.Value)
                                            pecasAnu.Descricao = "IRREGULAR"
                                        End If
                                        ' Only the first data string after DOMUS is used.
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Cleared even when no DOMUS name was seen, so the tipoaju pass and
                            ' the next entity both start clean.
                            nulo = False
                            ' Only these type names produce a part. Any other type leaves nomeMod
                            ' empty, and the solid is neither written nor added to a module.
                            Select Case tipoMod
                                Case "TAMPO"
                                    nomeMod = tipoMod
                                Case "lateral"
                                    nomeMod = tipoMod
                                Case "PORTA"
                                    nomeMod = tipoMod
                                Case "GAVETA"
                                    nomeMod = tipoMod
                                Case "prateleira"
                                    nomeMod = tipoMod
                                Case "FUNDO"
                                    nomeMod = tipoMod
                                Case "topo"
                                    nomeMod = tipoMod
                                Case "BASE"
                                    nomeMod = tipoMod
                                Case "BOLEADO"
                                    nomeMod = tipoMod
                                Case "VIDRO"
                                    nomeMod = tipoMod
                                Case "PAINEL"
                                    nomeMod = tipoMod
                                Case "cc"
                                    nomeMod = tipoMod
                                Case "painel"
                                    nomeMod = tipoMod
                                Case Else
                                    nomeMod = ""
                            End Select
                            ' tipoaju is read in its own pass, even when no DOMUS data was found.
                            ' Its first 1000 string replaces the Acess taken from field 10.
                            Esp = False
                            ' This pass reads the items again from the first one, so tipoaju may
                            ' sit before or after the DOMUS data.
                            For Each dv As TypedValue In Dados
                                If TypeOf dv.Value Is String Then
                                    If dv.TypeCode = 1001 And Trim(CStr(dv.Value)) = "tipoaju" Then
                                        Esp = True
                                    ElseIf dv.TypeCode = 1000 And Esp = True Then
                                        ' Trimmed, unlike the DOMUS fields. When tipoaju is
                                        ' absent, Acess keeps the value from field 10 or stays
                                        ' empty.
                                        Acess = Trim(CStr(dv.Value))
                                        Exit For
                                    End If
                                End If
                            Next
                            ' nomeMod is empty both when the type is unknown and when no DOMUS
                            ' string was found, so both cases end here without output.
                            If Not nomeMod = "" Then
                                ' Bounds is Nothing when the solid has no valid extents. Such a
                                ' solid writes no row and joins no module.
                                If Solido.Bounds IsNot Nothing Then
                                    pmaxn = Solido.Bounds.Value.MaxPoint
                                    xmaxn = pmaxn.X
                                    ymaxn = pmaxn.Y
                                    zmaxn = pmaxn.Z

                                    pminn = Solido.Bounds.Value.MinPoint
                                    xminn = pminn.X
                                    yminn = pminn.Y
                                    zminn = pminn.Z

                                    ' Bounds is a world-axis box, so these are the sizes along X,
                                    ' Y and Z.
                                    Largn = xmaxn - xminn
                                    ' Example: a solid spanning from (0,0,0) to (600,18,720) gives
                                    ' Largn 600, Altn 18 and Espn 720.
                                    Altn = ymaxn - yminn
                                    Espn = zmaxn - zminn
                                    Depth = 0.00
                                    Width = 0.00
                                    Height = 0.00
                                    ' EncEsp receives the three extents, and its result is
                                    ' compared for exact equality with each of them below. Depth
                                    ' and Width are set only when it returns one of those three
                                    ' values unchanged.
                                    Height = EncEsp(Largn, Altn, Espn)
                                    ' Select Case takes the first dimension equal to Height, so
                                    ' when two sides are equal the earlier case wins. When none
                                    ' matches, Depth and Width stay 0. Example: extents 600 x 18 x
                                    ' 720 with Height 18 match Altn, giving Depth 600 and Width
                                    ' 720.
                                    Select Case Height
                                        Case Largn
                                            Depth = Espn
                                            Width = Altn
                                        Case Altn
                                            Depth = Largn
                                            Width = Espn
                                        Case Espn
                                            Depth = Largn
                                            Width = Altn
                                    End Select

                                    ' Row of 21 comma-separated fields: description, X, Y and Z
                                    ' extents, type, layer, handle, object id, Ch, Rex, Rin, f1 to
                                    ' f4, Outros, Acess, Rota, Flag, Bordas, OutrosTabela. The
                                    ' sizes here are the raw extents, and only the module piece
                                    ' gets the reordered Depth, Width and Height.
                                    Dim cc(40) As String

                                    ' By this point the description is never empty. A solid
                                    ' reaches here only after a DOMUS string set it, with the
                                    ' group name and IRREGULAR as fallbacks.
                                    cc(0) = pecasAnu.Descricao
                                    cc(1) = ","
                                    ' Sizes are rounded to two decimals using the current
                                    ' culture's decimal separator. For example, 17.999 becomes
                                    ' 18.00.
                                    cc(2) = Largn.ToString("0.00")
                                    cc(3) = ","
                                    cc(4) = Altn.ToString("0.00")
                                    cc(5) = ","
                                    cc(6) = Espn.ToString("0.00")
                                    cc(7) = ","
                                    cc(8) = nomeMod
                                    cc(9) = ","
                                    cc(10) = LayerModulo
                                    cc(11) = ","
                                    cc(12) = idm
                                    cc(13) = ","
                                    cc(14) = Modulo
                                    cc(15) = ","
                                    cc(16) = Ch
                                    cc(17) = ","
                                    cc(18) = Rex
                                    cc(19) = ","
                                    cc(20) = Rin
                                    cc(21) = ","
                                    cc(22) = f1
                                    cc(23) = ","
                                    cc(24) = f2
                                    cc(25) = ","
                                    cc(26) = f3
                                    cc(27) = ","
                                    cc(28) = f4
                                    cc(29) = ","
                                    cc(30) = Outros
                                    cc(31) = ","
                                    cc(32) = Acess
                                    cc(33) = ","
                                    cc(34) = Rota
                                    cc(35) = ","
                                    cc(36) = Flag
                                    cc(37) = ","
                                    cc(38) = Bordas
                                    cc(39) = ","
                                    cc(40) = OutrosTabela

                                    ' String.Concat treats Nothing elements as empty, so an unset
                                    ' field gives an empty column with its commas kept, and the
                                    ' row still has 21 columns.
                                    descricaoLista = String.Concat(cc)
                                    enc.WriteLine(descricaoLista)

                                    ' The Find predicate is bound to pecasAnu, whose Descricao was
                                    ' set above. On a match the piece is appended to that module.
                                    ' Otherwise a new module is created with this piece as its
                                    ' first.
                                    Dim nova_mod As Modulos = ListaModulos.Find(AddressOf pecasAnu.VerificarObjeto)
                                    If Not IsNothing(nova_mod) Then
                                        Dim novaPecaPecas As New Pecas()
                                        With novaPecaPecas
                                            ' Numero is the count before Add, so pieces are
                                            ' numbered from 0 in insertion order.
                                            .Numero = nova_mod.Pecas.Count
                                            .Handle = idm
                                            .Codigo = nomeMod
                                            ' A solid piece's Descricao is OutrosTabela from field
                                            ' 14, not the description used for the module lookup.
                                            .Descricao = OutrosTabela
                                            ' The module piece stores the reordered sizes, while
                                            ' the file row keeps the raw X, Y and Z extents.
                                            .Base = Depth
                                            .Altura = Width
                                            .Esp = Height
                                            .Layer = LayerModulo
                                            .Ch = Ch
                                            .Rex = Rex
                                            .Rin = Rin
                                            .F1 = f1
                                            .F2 = f2
                                            .F3 = f3
                                            .F4 = f4
                                            .Outros = Outros
                                            .Rota = Rota
                                            .FlagMat = Flag
                                            .RevBordas = Bordas
                                        End With
                                        ' Appending to the found module leaves its earlier pieces
                                        ' and their numbers unchanged.
                                        nova_mod.Pecas.Add(novaPecaPecas)
                                    Else
                                        ' Solids with no group number go into a module labelled as
                                        ' loose irregular pieces.
                                        If NumG = "" Then
                                            ' The label is written into NumG itself, which later
                                            ' entities in the scan also read.
                                            NumG = "Grupo de peças irregulares soltas"
                                        End If
                                        Dim novoModulo As New Modulos()
                                        With novoModulo
                                            ' Module numbers likewise run from 0 in the order
                                            ' modules are first met.
                                            .Numero = ListaModulos.Count
                                            ' The new module's Codigo is the same description text
                                            ' that pecasAnu carried into the lookup above.
                                            .Codigo = pecasAnu.Descricao
                                            .Descricao = NumG
                                            ' Tabela is taken from the first solid only. Later
                                            ' solids appended to this module do not change it.
                                            .Tabela = Acess
                                        End With
                                        Dim novaPeca As New Pecas()
                                        With novaPeca
                                            .Numero = novoModulo.Pecas.Count
                                            .Handle = idm
                                            .Codigo = nomeMod
                                            .Descricao = OutrosTabela
                                            .Base = Depth
                                            .Altura = Width
                                            .Esp = Height
                                            .Layer = LayerModulo
                                            .Ch = Ch
                                            .Rex = Rex
                                            .Rin = Rin
                                            .F1 = f1
                                            .F2 = f2
                                            .F3 = f3
                                            .F4 = f4
                                            .Outros = Outros
                                            .Rota = Rota
                                            .FlagMat = Flag
                                            .RevBordas = Bordas
                                        End With
                                        novoModulo.Pecas.Add(novaPeca)
                                        ' The list is cleared at the start and only grows here, so
                                        ' each module's Numero, taken from the count before this
                                        ' Add, equals its index in ListaModulos.
                                        ListaModulos.Add(novoModulo)
                                    End If
                                End If
                                ' nulo is shared by all entities in the scan. Clearing it here
                                ' makes the next solid wait for its own DOMUS marker.
                                nulo = False
                            End If
                        End If

                    ElseIf TypeOf oEnt Is BlockReference Then
                        'bloquinhos
                        Dim bloco As New BlocoMod
                        ' Block references fill the same identity fields as solids, but their
                        ' sizes come from attributes rather than from the geometry.
                        idm = oEnt.Handle.ToString
                        LayerModulo = oEnt.Layer.ToString
                        Modulo = oEnt.Id.ToString
                        Dim block As BlockReference = oEnt
                        ' The collection holds attribute ObjectIds, and each one is opened
                        ' read-only below through the transaction.
                        Dim Atributos As AttributeCollection = block.AttributeCollection
                        Dim Dados As ResultBuffer = block.XData
                        ' Cobre marks that DOMUS_ORCA_NOME was the last string item seen, so the
                        ' next 1000 string is the block's data.
                        Dim Cobre As Boolean = False
                        Dim nomed As String = String.Empty
                        Dim Dicionario As DBDictionary = Tr.GetObject(Db.GroupDictionaryId, OpenMode.ForWrite)
                        bloco.codigo = String.Empty
                        NomeG = String.Empty
                        nome = String.Empty
                        codigo = String.Empty
                        Ch = String.Empty
                        Rin = String.Empty
                        Rex = String.Empty
                        f1 = String.Empty
                        f2 = String.Empty
                        f3 = String.Empty
                        f4 = String.Empty
                        Rota = "0"
                        Flag = "0"
                        Bordas = "0"
                        Outros = "1"
                        OutrosTabela = String.Empty
                        Acess = String.Empty
                        ' Sizes start at 0, so a block without LARGURA, ALTURA or PROFUNDIDADE
                        ' writes 0.00 in that column.
                        Largn = 0.00
                        Altn = 0.00
                        Espn = 0.00

                        ' Every attribute is scanned. When a tag appears more than once, the last
                        ' nonblank value wins.
                        For Each attObjID As ObjectId In Atributos
                            Dim attRef As AttributeReference = Tr.GetObject(attObjID, OpenMode.ForRead)

                            ' Attributes with empty or blank text are ignored.
                            If Not Trim(RTrim(attRef.TextString)) = "" Then
                                ' Tags match only in all upper case or all lower case, so a tag
                                ' written as Nome is ignored.
                                If attRef.Tag = "NOME" Or attRef.Tag = "nome" Then
                                    ' The NOME text is kept unchanged. It becomes the first column
                                    ' of the row and the Codigo of any module created from this
                                    ' block.
                                    bloco.codigo = attRef.TextString
                                    ' A NOME longer than two characters that starts with np in any
                                    ' case marks the block as an accessory piece. A NOME of
                                    ' exactly np does not count.
                                    If bloco.codigo.Length > 2 Then
                                        ' Example: NPGAVETA has length 8 and its first two
                                        ' characters lowercase to np, so the block is treated as
                                        ' an accessory piece.
                                        If LCase(bloco.codigo.Substring(0, 2)) = "np" Then
                                            acesCntr = True
                                        End If
                                    End If
                                ElseIf attRef.Tag = "CODIGO" Or attRef.Tag = "codigo" Then
                                    ' Blank values were filtered out above, so codigo stays empty
                                    ' only when the CODIGO attribute is missing or blank.
                                    codigo = attRef.TextString
                                ElseIf attRef.Tag = "LARGURA" Or attRef.Tag = "largura" Then
                                    ' CDbl uses the current culture and throws on non-numeric
                                    ' text. That exception leaves this method, because only
                                    ' AutoCAD runtime exceptions are caught.
                                    Largn = CDbl(attRef.TextString)
                                ElseIf attRef.Tag = "ALTURA" Or attRef.Tag = "altura" Then
                                    Altn = CDbl(attRef.TextString)
                                ElseIf attRef.Tag = "PROFUNDIDADE" Or attRef.Tag = "profundidade" Then
                                    Espn = CDbl(attRef.TextString)
                                End If
                            End If
                        Next

                        ' rede blocks write nothing to the parts list.
                        If block.Name = "rede" Then
                            ' The name check is exact, so Rede or REDE is processed like any other
                            ' block. The clears at the end of this branch are not needed here,
                            ' because the next block resets its fields on entry.
                            Continue For ' - N trabalhar blocos da rede no lista de peças 
                        End If
                        Dim oiembed As ObjectId = block.BlockTableRecord
                        Dim cltBtR As BlockTableRecord = oiembed.GetObject(OpenMode.ForRead)

                        For Each cln As ObjectId In cltBtR
                            Dim cltEnt As Entity = Tr.GetObject(cln, OpenMode.ForRead)
                            If TypeOf cltEnt Is BlockReference Then
                                Dim modBlock As BlockReference = cltEnt
                                oiembed = modBlock.BlockTableRecord
                                Dim cltBtR2 As BlockTableRecord = oiembed.GetObject(OpenMode.ForRead)
                                For Each cln2 As ObjectId In cltBtR2
                                    Dim cltEnt2 As Entity = Tr.GetObject(cln2, OpenMode.ForWrite, False, True)
                                    If TypeOf cltEnt2 Is Face Then
                                        Dim cltFace As Face = cltEnt2
                                        Dim cltDados As ResultBuffer = cltFace.XData
                                        Dim Buffer As New ResultBuffer
                                        Dim Match As String = Nothing
                                        contlista = Nothing
                                        If Not IsNothing(cltDados) Then
                                            For Each itX As TypedValue In cltDados
                                                If TypeOf itX.Value Is String Then
                                                    If itX.TypeCode.ToString = "1001" And itX.Value.ToString = "DOMUS" Then
                                                        nulo = True
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And nulo = True Then
                                                        contlista2 = (Trim((itX.Value.ToString))).Split(CChar(";"))
                                                        Match = contlista2(0)
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "fex" And nulo = True Then
                                                        Buffer = New ResultBuffer(New TypedValue() {New TypedValue(1001, "DOMUS"), New TypedValue(1000, Match & ";" & oEnt.Layer)})
                                                        nulo = False
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "fin" And nulo = True Then
                                                        nulo = False
                                                        FinP01 = Match & ";" & oEnt.Layer
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "f1" And nulo = True Then
                                                        nulo = False
                                                        F1P01 = Match & ";" & oEnt.Layer
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "f2" And nulo = True Then
                                                        nulo = False
                                                        F2P01 = Match & ";" & oEnt.Layer
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "f3" And nulo = True Then
                                                        nulo = False
                                                        F3P01 = Match & ";" & oEnt.Layer
                                                    End If
                                                    If CStr(Trim(itX.TypeCode.ToString)) = "1000" And Match = "f4" And nulo = True Then
                                                        nulo = False
                                                        F4P01 = Match & ";" & oEnt.Layer
                                                    End If
                                                End If
                                            Next
                                            nulo = False
                                        End If
                                    End If
                                Next
                            End If
                        Next

                        ' Blocks with a CODIGO attribute become parts. Blocks without one fall to
                        ' the accessory branch below unless their name is in the excluded list.
                        If Not codigo = "" Then
                            ' A block with a CODIGO but no extended data still writes its row and
                            ' joins a module, keeping the defaults set on entry.
                            If Not IsNothing(Dados) Then
                                For Each Dt As TypedValue In Dados
                                    If TypeOf Dt.Value Is String Then
                                        ' Block data sits under DOMUS_ORCA_NOME. Fields: 0 name, 1
                                        ' Ch, 2 Rex, 3 Rin, 4 to 7 f1 to f4, 8 Outros, 9
                                        ' OutrosTabela, 10 Rota, 11 Flag, 12 Bordas, 13 Acess.
                                        ' This layout has no description field, and OutrosTabela
                                        ' and Acess sit in the opposite order to the solid layout.
                                        If Dt.TypeCode = 1001 And Trim(CStr(Dt.Value)) = "DOMUS_ORCA_NOME" Then
                                            Cobre = True
                                        ElseIf Dt.TypeCode = 1000 And Cobre = True Then
                                            ' contlista is not declared in this method, so it is
                                            ' shared beyond this call and is overwritten here.
                                            contlista = Split(CStr(Dt.Value), ";")
                                            nomed = contlista(0)
                                            ' Unlike the solid path, the lowercased check here
                                            ' applies whatever the field count.
                                            If ConvertToMxStr = 1 Then
                                                If LCase(contlista(0)) = "tampo" Or LCase(contlista(0)) = "espelho" Then
                                                    Cobre = False
                                                    GoTo Dspips
                                                ElseIf Trim(CStr(Dt.Value)) = "tampo" Or Trim(CStr(Dt.Value)) = "espelho" Then
                                                    Cobre = False
                                                    GoTo Dspips
                                                End If
                                            End If
                                            ' With fewer than 9 fields, all part fields keep their
                                            ' defaults.
                                            If contlista.Count > 8 Then
                                                ' Example: with exactly nine fields, Ch through
                                                ' Outros are filled, OutrosTabela and Acess stay
                                                ' empty, and Rota, Flag and Bordas stay 0.
                                                Ch = contlista(1)
                                                Rex = contlista(2)
                                                Rin = contlista(3)
                                                f1 = contlista(4)
                                                f2 = contlista(5)
                                                f3 = contlista(6)
                                                f4 = contlista(7)
                                                Outros = contlista(8)
                                                If contlista.Count > 9 Then
                                                    OutrosTabela = contlista(9)
                                                End If
                                                If contlista.Count > 10 Then
                                                    Rota = contlista(10)
                                                    If Rota = "" Then
                                                        Rota = CStr(0)
                                                    End If
                                                End If
                                                If contlista.Count > 11 Then
                                                    Flag = contlista(11)
                                                    If Flag = "" Then
                                                        Flag = CStr(0)
                                                    End If
                                                End If
                                                If contlista.Count > 12 Then
                                                    Bordas = contlista(12)
                                                    If Bordas = "" Then
                                                        Bordas = CStr(0)
                                                    End If
                                                End If
                                                If contlista.Count > 13 Then
                                                    Acess = contlista(13)
                                                End If
                                            End If
                                            ' Cobre is cleared and the loop exits, so only the
                                            ' first data string after DOMUS_ORCA_NOME is used.
                                            Cobre = False
                                            Exit For
                                        Else
                                            ' Any other string item clears Cobre, so the data
                                            ' string must follow the application name directly to
                                            ' be read.
                                            Cobre = False
                                        End If
                                    End If
                                Next
                                ' Cleared after the loop as well, because the loop can end without
                                ' reaching a data string.
                                Cobre = False
                                Dim Esp2 As Boolean = False
                                ' For blocks the tipoaju value replaces OutrosTabela, whereas for
                                ' solids it replaces Acess.
                                For Each dv2 As TypedValue In Dados
                                    If TypeOf dv2.Value Is String Then
                                        If dv2.TypeCode = 1001 And Trim(CStr(dv2.Value)) = "tipoaju" Then
                                            Esp2 = True
                                        ElseIf dv2.TypeCode = 1000 And Esp2 = True Then
                                            ' Trimmed, unlike the DOMUS_ORCA_NOME fields. Without
                                            ' tipoaju, OutrosTabela keeps field 9 or stays empty.
                                            OutrosTabela = Trim(CStr(dv2.Value))
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            '----
                            Dim cc2(40) As String

                            ' Block rows keep the 21 columns of solid rows. Column 1 is NOME and
                            ' column 5 is CODIGO, while columns 17 and 21 hold OutrosTabela and
                            ' Acess, the reverse of solid rows.
                            cc2(0) = bloco.codigo
                            cc2(1) = ","
                            ' These are the attribute sizes as given, not measured from the
                            ' geometry, so they need not match the block's drawn extent.
                            cc2(2) = Largn.ToString("0.00")
                            cc2(3) = ","
                            cc2(4) = Altn.ToString("0.00")
                            cc2(5) = ","
                            cc2(6) = Espn.ToString("0.00")
                            cc2(7) = ","
                            cc2(8) = codigo
                            cc2(9) = ","
                            cc2(10) = LayerModulo
                            cc2(11) = ","
                            cc2(12) = idm
                            cc2(13) = ","
                            cc2(14) = Modulo
                            cc2(15) = ","
                            cc2(16) = Ch
                            cc2(17) = ","
                            cc2(18) = Rex
                            cc2(19) = ","
                            cc2(20) = Rin
                            cc2(21) = ","
                            cc2(22) = f1
                            cc2(23) = ","
                            cc2(24) = f2
                            cc2(25) = ","
                            cc2(26) = f3
                            cc2(27) = ","
                            cc2(28) = f4
                            cc2(29) = ","
                            cc2(30) = Outros
                            cc2(31) = ","
                            cc2(32) = OutrosTabela
                            cc2(33) = ","
                            cc2(34) = Rota
                            cc2(35) = ","
                            cc2(36) = Flag
                            cc2(37) = ","
                            cc2(38) = Bordas
                            cc2(39) = ","
                            cc2(40) = Acess

                            Dim descricao As String = String.Concat(cc2)
                            enc.WriteLine(descricao)
                            '--
                            Depth = 0.00
                            Width = 0.00
                            Height = 0.00
                            ' EncEsp gets the attribute sizes in LARGURA, ALTURA, PROFUNDIDADE
                            ' order, the same positions solids fill with their X, Y and Z extents.
                            Height = EncEsp(Largn, Altn, Espn)
                            ' The sizes are reordered after the row was written, so the file keeps
                            ' the attribute order and only the module piece gets Depth, Width and
                            ' Height.
                            Select Case Height
                                Case Largn
                                    Depth = Espn
                                    Width = Altn
                                Case Altn
                                    Depth = Largn
                                    Width = Espn
                                Case Espn
                                    Depth = Largn
                                    Width = Altn
                            End Select
                            '------
                            If acesCntr = True Then
                                Dim DADOSrx As New blocoACESS
                                ' Example: a CODIGO of P01;M3 splits into P01, stored as the piece
                                ' Codigo, and M3, used as the Codigo of any module created for it.
                                DADOSrx.contlista3 = codigo.Split(CChar(";"))
                                ' A CODIGO without a semicolon gives one field, so an np block
                                ' with such a code writes its row but joins no module.
                                If DADOSrx.contlista3.Count > 1 Then
                                    ' The predicate is bound to DADOSrx, and the split code is the
                                    ' only data set on it here.
                                    Dim del As Modulos = ListaModulos.Find(AddressOf DADOSrx.VerifPecaAcess)
                                    If Not IsNothing(del) Then
                                        Dim novaPeca As New Pecas()
                                        With novaPeca
                                            ' Numbering follows the same count-before-Add rule as
                                            ' solid pieces.
                                            .Numero = del.Pecas.Count
                                            .Handle = idm
                                            .Codigo = DADOSrx.contlista3(0)
                                            ' Block pieces take Acess as Descricao, whereas solid
                                            ' pieces take OutrosTabela.
                                            .Descricao = Acess
                                            .Base = Depth
                                            .Altura = Width
                                            .Esp = Height
                                            .Layer = LayerModulo
                                            .Ch = Ch
                                            .Rex = Rex
                                            .Rin = Rin
                                            .F1 = f1
                                            .F2 = f2
                                            .F3 = f3
                                            .F4 = f4
                                            .Outros = Outros
                                            .Rota = Rota
                                            .FlagMat = Flag
                                            .RevBordas = Bordas
                                        End With
                                        del.Pecas.Add(novaPeca)
                                    Else
                                        Dim novoModulo As New Modulos()
                                        With novoModulo
                                            .Numero = ListaModulos.Count
                                            ' The module code is the second CODIGO field, whereas
                                            ' modules from plain blocks use the NOME.
                                            .Codigo = DADOSrx.contlista3(1)
                                            ' Blocks use NumG without the loose-pieces label
                                            ' applied to solids.
                                            .Descricao = NumG
                                            ' Tabela comes from OutrosTabela, whereas solid
                                            ' modules take Acess.
                                            .Tabela = OutrosTabela
                                        End With
                                        Dim novaPeca As New Pecas()
                                        With novaPeca
                                            .Numero = novoModulo.Pecas.Count
                                            .Handle = idm
                                            .Codigo = DADOSrx.contlista3(0)
                                            .Descricao = Acess
                                            .Base = Depth
                                            .Altura = Width
                                            .Esp = Height
                                            .Layer = LayerModulo
                                            .Ch = Ch
                                            .Rex = Rex
                                            .Rin = Rin
                                            .F1 = f1
                                            .F2 = f2
                                            .F3 = f3
                                            .F4 = f4
                                            .Outros = Outros
                                            .Rota = Rota
                                            .FlagMat = Flag
                                            .RevBordas = Bordas
                                        End With
                                        novoModulo.Pecas.Add(novaPeca)
                                        ListaModulos.Add(novoModulo)
                                    End If
                                End If
                            Else
                                ' The predicate is bound to bloco, whose codigo still holds the
                                ' NOME text at this point.
                                Dim del As Modulos = ListaModulos.Find(AddressOf bloco.VerifModulo)
                                If Not IsNothing(del) Then
                                    Dim novaPeca As New Pecas()
                                    With novaPeca
                                        .Numero = del.Pecas.Count
                                        .Handle = idm
                                        ' Plain block pieces keep the whole CODIGO as their
                                        ' Codigo.
                                        .Codigo = codigo
                                        .Descricao = Acess
                                        .Base = Depth
                                        .Altura = Width
                                        .Esp = Height
                                        .Layer = LayerModulo
                                        .Ch = Ch
                                        .Rex = Rex
                                        .Rin = Rin
                                        .F1 = f1
                                        .F2 = f2
                                        .F3 = f3
                                        .F4 = f4
                                        .Outros = Outros
                                        .Rota = Rota
                                        .FlagMat = Flag
                                        .RevBordas = Bordas
                                    End With
                                    del.Pecas.Add(novaPeca)
                                Else
                                    Dim novoModulo As New Modulos()
                                    With novoModulo
                                        .Numero = ListaModulos.Count
                                        ' A module created from a plain block takes the NOME as
                                        ' its Codigo.
                                        .Codigo = bloco.codigo
                                        .Descricao = NumG
                                        .Tabela = OutrosTabela
                                    End With
                                    Dim novaPeca As New Pecas()
                                    With novaPeca
                                        .Numero = novoModulo.Pecas.Count
                                        .Handle = idm
                                        .Codigo = codigo
                                        .Descricao = Acess
                                        .Base = Depth
                                        .Altura = Width
                                        .Esp = Height
                                        .Layer = LayerModulo
                                        .Ch = Ch
                                        .Rex = Rex
                                        .Rin = Rin
                                        .F1 = f1
                                        .F2 = f2
                                        .F3 = f3
                                        .F4 = f4
                                        .Outros = Outros
                                        .Rota = Rota
                                        .FlagMat = Flag
                                        .RevBordas = Bordas
                                    End With
                                    novoModulo.Pecas.Add(novaPeca)
                                    ListaModulos.Add(novoModulo)
                                End If
                            End If
                        ElseIf Not block.Name = "pared" And Not block.Name = "asanca" And Not block.Name.Contains("nporta") And Not block.Name = "dmsla" And Not block.Name = "referencia2" And Not block.Name = "modulado" And Not block.Name = "insercao" And Not block.Name = "an" And Not block.Name = "tabela-0" And Not block.Name = "tabela-1" And
                            Not block.Name = "tabela-2" And Not block.Name = "tabela-3" And Not block.Name = "tabela-4" And Not block.Name = "tabela-5" And Not block.Name = "tabela-6" And Not block.Name = "tabela-7" And Not block.Name = "tabela-8" And Not block.Name = "tabela-9" And Not block.Name = "tabela-10" Then
                            '--------
                            Dim Namemodel As String = Nothing
                            Dim AcessClass As String = Nothing
                            Dim AcessName As String = Nothing
                            Dim OptimaDef As String = Nothing
                            Dim Dpar As Single = 0
                            '--//--
                            NomeG = FindGroup(oEnt, Db, NumG)
                            ' For these names the lookup key is the name of the first nested block
                            ' reference in the definition. If there is none, Namemodel stays
                            ' Nothing.
                            If block.Name = "rodiziodomus" Or block.Name = "cabideiro" Or block.Name = "puxadorm" Or block.Name = "puxadorid" Or block.Name = "puxadorie" Then
                                oiembed = block.BlockTableRecord
                                cltBtR = oiembed.GetObject(OpenMode.ForRead)
                                For Each cln As ObjectId In cltBtR
                                    Dim cltEnt As Entity = Tr.GetObject(cln, OpenMode.ForRead)
                                    If TypeOf cltEnt Is BlockReference Then
                                        Dim modBlock As BlockReference = cltEnt
                                        ' Only the first nested reference counts, and any later
                                        ' ones in the definition are ignored.
                                        Namemodel = modBlock.Name
                                        Exit For
                                    End If
                                Next
                            Else
                                Namemodel = block.Name
                            End If

                            ' A block whose model GetAcc does not find writes no accessory row.
                            If mGlobal.GetAcc(Namemodel, AcessClass, AcessName, OptimaDef, Dpar) Then

                                '------------------------------------------
                                If Not NomeG = Nothing Then
                                    ' Grouped row: group, class, name, OptimaDef, Dpar, handle,
                                    ' layer.
                                    Dim dr(12) As String

                                    dr(0) = NomeG
                                    dr(1) = ","
                                    dr(2) = AcessClass
                                    dr(3) = ","
                                    dr(4) = AcessName
                                    dr(5) = ","
                                    dr(6) = OptimaDef
                                    dr(7) = ","
                                    ' Dpar is a Single, and CStr formats it with the current
                                    ' culture, for example as 0.5 or 0,5.
                                    dr(8) = CStr(Dpar)
                                    dr(9) = ","
                                    dr(10) = idm
                                    dr(11) = ","
                                    dr(12) = LayerModulo

                                    Dim lineaction As String = String.Concat(dr)
                                    enc_.WriteLine(lineaction)
                                Else
                                    ' This array has one element fewer than the grouped one
                                    ' because the literal carries its own comma.
                                    Dim dr(11) As String

                                    ' Ungrouped rows keep the same seven columns, with the literal
                                    ' ACESSORIOS in place of the group.
                                    dr(0) = "ACESSORIOS,"
                                    dr(1) = AcessClass
                                    dr(2) = ","
                                    dr(3) = AcessName
                                    dr(4) = ","
                                    dr(5) = OptimaDef
                                    dr(6) = ","
                                    dr(7) = CStr(Dpar)
                                    dr(8) = ","
                                    dr(9) = idm
                                    dr(10) = ","
                                    dr(11) = LayerModulo

                                    Dim lineaction As String = String.Concat(dr)
                                    enc_.WriteLine(lineaction)
                                End If
                                '-------------
                            End If
                        End If
                        '--------
                        bloco.codigo = Nothing
                        ' These clears run for every block except rede ones. Acess, Rota, Flag and
                        ' Bordas are not cleared here but are reset when the next block or solid
                        ' starts.
                        Largn = 0.00
                        Altn = 0.00
                        Espn = 0.00
                        codigo = Nothing
                        LayerModulo = Nothing
                        idm = Nothing
                        Modulo = Nothing
                        Ch = Nothing
                        f1 = Nothing
                        f2 = Nothing
                        f3 = Nothing
                        f4 = Nothing
                        Rin = Nothing
                        Rex = Nothing
                        Outros = Nothing
                        FexP01 = Nothing
                        FinP01 = Nothing
                        F1P01 = Nothing
                        F2P01 = Nothing
                        F3P01 = Nothing
                        F4P01 = Nothing
                        OutrosTabela = String.Empty
                    ElseIf TypeOf oEnt Is DBText Then
                        Dim textent As DBText = oEnt
                        Dim prazo As String = Nothing
                        ' cb is re-created as False for each text, so a DADOS marker from one text
                        ' does not carry over into another.
                        Dim cb As Boolean = False
                        Dim Nmt As String = textent.Layer.ToString
                        Dim Dad As ResultBuffer = textent.XData

                        ' Only texts reading exactly pedido or cliente are used. Their data is the
                        ' first 1000 string after the DADOS application name.
                        Select Case textent.TextString
                            Case "pedido"
                                If Not IsNothing(Dad) Then
                                    For Each itX As TypedValue In Dad
                                        If TypeOf itX.Value Is String Then
                                            If CStr(Trim(itX.TypeCode.ToString)) = "1001" And CStr(Trim(itX.Value.ToString)) = "DADOS" Then
                                                cb = True
                                            ElseIf CStr(Trim(itX.TypeCode.ToString)) = "1000" And cb = True Then
                                                prazo = itX.Value.ToString
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                ' Rewrites the file with the drawing name for each pedido text
                                ' found.
                                Dim encprojeto As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "projetoatual.txt"))
                                ' Only the file name is written, so the drawing's folder is not
                                ' recorded.
                                encprojeto.WriteLine(masterPath)
                                ' Closing at once flushes and releases the file, so it is written
                                ' even if a later entity raises an error.
                                encprojeto.Close()
                            Case "cliente"
                                If Not IsNothing(Dad) Then
                                    For Each itX As TypedValue In Dad
                                        If TypeOf itX.Value Is String Then
                                            If CStr(Trim(itX.TypeCode.ToString)) = "1001" And CStr(Trim(itX.Value.ToString)) = "DADOS" Then
                                                cb = True
                                            ElseIf CStr(Trim(itX.TypeCode.ToString)) = "1000" And cb = True Then
                                                prazo = itX.Value.ToString
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                ' If() turns a missing DADOS value into an empty string, which
                                ' splits to one field and so writes nothing.
                                Dim listaformesva() As String = If(prazo, String.Empty).Split(CChar(";"))

                                ' Only the second field is written. With fewer than two fields,
                                ' clienteatual.txt is left as it was.
                                If listaformesva.Count > 1 Then
                                    ' The file is created only when a second field exists, and it
                                    ' is overwritten for each later cliente text in the scan.
                                    Dim encclienteatual As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "clienteatual.txt"))
                                    ' Example: a DADOS value of x;y;z splits into three fields and
                                    ' writes y alone.
                                    encclienteatual.WriteLine(listaformesva(1))
                                    encclienteatual.Close()
                                End If
                        End Select
                    End If
' Every GoTo Dspips lands here, which skips the rest of the current entity. A tampo or espelho
' filtered out by the Tampos setting therefore writes no row and joins no module.
Dspips:
                Next
                ' If an AutoCAD exception escapes before this point, Using disposes the
                ' transaction without committing it.
                Tr.Commit()
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown here. The writers below are still closed,
            ' so rows written before the error are kept.
            MsgBox(ex.Message)
        Finally
            ' All three writers are created before the Try, so each one exists here. Close flushes
            ' the buffered rows, and this block runs whether the scan ends normally or with any
            ' exception.
            enc.Close()
            enc.Dispose()
            encOut.Close()
            encOut.Dispose()
            enc_.Close()
            enc_.Dispose()
        End Try
    End Sub

End Class

End Namespace
