' Lets the user pick one piece in the drawing, either a 3D solid or a block reference, and edit
' its materials in the EditaMaterial form. It reads the material, edge-band and hardware data kept
' on the piece in XData (and, for blocks, in attributes) and fills in values that are missing.
' Everything runs inside one transaction stored in MAIN_TRANS, with the group and material
' dictionaries opened up front. Parsed values land in form-level fields that each branch resets
' before reading. They then pass, in a fixed order, through SetMat, AddOrGetPartModulo and
' AplicaMatUpdate, after which the piece is found again in ModuloAtual.Pecas by its handle and
' shown in the form. On OK the form's choices are copied onto that piece and handed to
' SetMatHandle, and PICKSTYLE goes from 0 during the pick back to 1 afterwards or after an error.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.ComponentModel

Namespace Orcamento.Quarovia
    Partial Public Class FrmAplicaMat
        Inherits Form

        ''' <summary>
        ''' Solids and blocks follow the same shape: reset fields, parse stored strings by fixed
        ''' field position, derive thickness and face size, resolve edge materials, then update and
        ''' edit. Because the working values are class fields rather than locals, any field a branch
        ''' does not reset keeps whatever the previous piece handled by this form instance left in
        ''' it.
        ''' </summary>
        Private Sub PropiedadesPecas()
            multiSelect = False

            Try

                ' Both lookups run before the transaction opens and before the prompt, so they
                ' complete before the user is asked to pick anything.
                PopCodigoTipo()
                PopTiposPortas()

                ' PICKSTYLE 0 turns off group selection, so a click on a grouped piece returns
                ' that single object instead of every member of its group. It is set back to 1
                ' after the commit and again in the error handler, so a failed run does not leave
                ' group selection switched off.
                Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", 0)

                ed.UpdateScreen()

                MsgBox("Selecione uma peça para alterar", MsgBoxStyle.Information)

                ' If any step throws before Commit, leaving the Using block disposes the
                ' transaction uncommitted, which aborts it. The XData, attribute text and group
                ' descriptions written during this run are then all rolled back together.
                Using trans = db.TransactionManager.StartTransaction

                    ' The field makes the open transaction reachable from the rest of the class;
                    ' it is valid only until End Using disposes it, so it must not be used after
                    ' this method returns.
                    MAIN_TRANS = trans

                    'pega nhando na tabela
                    GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False)
                    ' The group dictionary is opened once here and reused by both branches to look
                    ' up a group whose name equals the module code.
                    MATDICTIONARY = MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)

                    'chama o modelspace
                    MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                    ' CurrentSpaceId is whichever space is active, so MODEL_SPACE refers to a
                    ' layout's paper space when one is current, despite its name.
                    MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)

                    'pede para selecionar a entidade
                    Dim pso As New Autodesk.AutoCAD.EditorInput.PromptSelectionOptions
                    ' SingleOnly ends the prompt after the first selection, and SinglePickInSpace
                    ' stops a click on empty space from starting a selection window, so the loop
                    ' below normally sees one object.
                    pso.AllowDuplicates = False
                    pso.AllowSubSelections = False
                    pso.SingleOnly = True
                    pso.SinglePickInSpace = True

                    Dim pr2 As Autodesk.AutoCAD.EditorInput.PromptSelectionResult
                    pr2 = ed.GetSelection(pso)

                    ' On cancel or an empty pick nothing is parsed, but control still falls
                    ' through to Commit and the PICKSTYLE restore.
                    If pr2.Status = PromptStatus.OK Then

                        ' The lists are rebuilt on every successful pick, so module and part
                        ' lookups start empty and nothing collected in an earlier run is reused.
                        ListaModulos = New List(Of Modulos)
                        ListaEstrutura = New List(Of Estruturas)
                        ListaFrentes = New List(Of Frentes)
                        ListaMateriais = New List(Of Materiais)
                        ListaFitas = New List(Of Fitas)

                        filetex = dirtex

                        ' Setting confTampos to 1 switches on the tampo/espelho exclusion in the
                        ' block branch; the solid branch skips those parts without looking at it.
                        confTampos = 1
                        ListaEstrutura.Clear()
                        ListaFrentes.Clear()
                        ListaMateriais.Clear()
                        ListaModulos.Clear()

                        Dim acSSet As SelectionSet = pr2.Value

                        'Step through the objects in the selection set
                        For Each acSSObj As SelectedObject In acSSet
                            If Not IsDBNull(acSSObj) Then

                                ' Opened for write because either branch may replace the entity's
                                ' FERRAGENS XData, and blocks may also get attribute text
                                ' rewritten.
                                ENTIDADE = MAIN_TRANS.GetObject(acSSObj.ObjectId, OpenMode.ForWrite)

                                If Not IsDBNull(ENTIDADE) Then

                                    'tratando do solido
                                    If TypeOf ENTIDADE Is BlockReference Or TypeOf ENTIDADE Is Solid3d Then
                                        ' A new EditaMaterial instance is built for each selected
                                        ' entity, so dialog state does not carry from one piece to
                                        ' the next.
                                        Dim FrmEdicao As New EditaMaterial
                                        grDescri = Nothing
                                        ' grDescri is cleared before FindGroup so a description
                                        ' from an earlier piece cannot be mistaken for this
                                        ' group's. gr is compared with the module code later; a
                                        ' group description is written only when they match and
                                        ' grDescri is still Nothing.
                                        gr = FindGroup(ENTIDADE, db, grDescri, pGroup)

                                        If TypeOf ENTIDADE Is Solid3d Then

                                            ' Handle, layer and id are captured as strings first;
                                            ' idHand is what later finds this piece again in
                                            ' ModuloAtual.Pecas after AplicaMatUpdate.
                                            Solido = ENTIDADE
                                            idHand = Solido.Handle.ToString
                                            idlayer = Solido.Layer.ToString
                                            Me.id = Solido.Id.ToString
                                            rb = Solido.XData

                                            ' The per-piece fields are reset so values parsed from
                                            ' a previously edited piece cannot leak into this one
                                            ' when its XData lacks a field. Zero dimensions mean
                                            ' the size was not stored; they are replaced later by
                                            ' the solid's bounding-box extents.
                                            flag3 = False
                                            flagPorta = False
                                            flagCorr = False
                                            flagFerr = False
                                            Largura = 0
                                            Profundidade = 0
                                            Espessura = 0

                                            Peca = ""
                                            Parte = ""
                                            Movel = Nothing
                                            Ch = Nothing
                                            F1 = Nothing
                                            F2 = Nothing
                                            F3 = Nothing
                                            F4 = Nothing
                                            Fin = Nothing
                                            Fex = Nothing
                                            outros = 0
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
                                            XdataAju = String.Empty
                                            XdataString = String.Empty
                                            XdataCorr = String.Empty
                                            XdataFerr = String.Empty

                                            ' A solid with no XData at all skips everything below,
                                            ' including the dialog, so it cannot be edited through
                                            ' this path.
                                            If Not IsNothing(rb) Then
                                                'se o objeto tem a informação p será alterada o material
                                                If rb.ToString.Contains("(1001,DOMUS)(1000,") Then

                                                    ' The text form of the result buffer is searched for
                                                    ' the DOMUS application name followed by its first
                                                    ' string value, and the value runs up to the next
                                                    ' closing parenthesis. Example: text containing
                                                    ' (1001,DOMUS)(1000,lateral;M01;BR15) gives
                                                    ' StringRes 'lateral;M01;BR15'. A ')' inside the
                                                    ' stored value ends it early.
                                                    Dim StringSub As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,DOMUS)(1000,") + "(1001,DOMUS)(1000,".Length)
                                                    Dim StringRes As String = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                    XdataString = StringRes

                                                    ' Field positions in the DOMUS value are: 0 part
                                                    ' name, 1 module, 2 Ch, 3 Fex, 4 Fin, 5 to 8 F1 to
                                                    ' F4, 9 outros, 11 rota, 12 flagMat, 13 RevBordas,
                                                    ' 14 description, 15 Borda2, and 16 to 18 width,
                                                    ' depth and thickness. Positions are fixed, so a
                                                    ' missing middle field must still be present as an
                                                    ' empty entry between semicolons.
                                                    PecaOriginal = Split(StringRes, ";")

                                                    Parte = PecaOriginal(0)
                                                    Dim cont As Integer = PecaOriginal.Count

                                                    If cont > 1 Then

                                                        'Comentar linhas abaixo para mostrar que todos objetos som alterados
                                                        If LCase(Parte) = "tampo" Or LCase(Parte) = "espelho" Then
                                                            ' Tops and backsplashes are compared after LCase, so
                                                            ' 'Tampo' or 'ESPELHO' are skipped too. Continue For
                                                            ' moves to the next selected object and leaves the
                                                            ' piece unchanged, while the transaction still
                                                            ' commits at the end.
                                                            Continue For
                                                        End If

                                                    Else

                                                        'Comentar linhas abaixo para mostrar que todos objetos som alterados
                                                        If LCase(StringRes) = "tampo" Or LCase(StringRes) = "espelho" Then
                                                            Continue For
                                                        End If

                                                    End If

                                                    ' With a single field the module stays Nothing. The
                                                    ' 'IRREGULAR' substitution below applies only when a
                                                    ' second field exists but is blank.
                                                    If cont > 1 Then

                                                        Modulo = PecaOriginal(1)
                                                        Movel = Modulo

                                                        ' Materials are read only when there are at least
                                                        ' ten fields. Example:
                                                        ' 'lateral;M01;BR15;BR;BR;F1;;;;2' has ten, giving
                                                        ' Ch 'BR15', Fex and Fin 'BR', F1 'F1', F2 to F4
                                                        ' empty and outros 2. rota, flagMat and the three
                                                        ' stored dimensions keep their reset values because
                                                        ' their positions do not exist.
                                                        If cont > 9 Then

                                                            Ch = Trim(PecaOriginal(2))
                                                            Fex = Trim(PecaOriginal(3))
                                                            Fin = Trim(PecaOriginal(4))
                                                            F1 = Trim(PecaOriginal(5))
                                                            F2 = Trim(PecaOriginal(6))
                                                            F3 = Trim(PecaOriginal(7))
                                                            F4 = Trim(PecaOriginal(8))

                                                            ' Numeric fields that fail IsNumeric fall back to 0
                                                            ' instead of throwing on the implicit conversion; an
                                                            ' empty entry such as the one between ';;' counts as
                                                            ' non-numeric.
                                                            If Not IsNumeric(PecaOriginal(9)) Then
                                                                outros = 0
                                                            Else
                                                                outros = PecaOriginal(9)
                                                            End If

                                                            ' The later fields are optional, and each is read
                                                            ' only when its position exists, so shorter values
                                                            ' still parse.
                                                            If cont > 11 Then

                                                                If Not IsNumeric(PecaOriginal(11)) Then
                                                                    rota = 0
                                                                Else
                                                                    rota = PecaOriginal(11)
                                                                End If

                                                            End If

                                                            If cont > 12 Then

                                                                If Not IsNumeric(PecaOriginal(12)) Then
                                                                    flagMat = 0
                                                                Else
                                                                    flagMat = PecaOriginal(12)
                                                                End If

                                                            End If

                                                            If cont > 13 Then

                                                                If Not IsNumeric(PecaOriginal(13)) Then
                                                                    RevBordas = 0
                                                                Else
                                                                    RevBordas = PecaOriginal(13)
                                                                End If

                                                            End If

                                                            If cont > 14 Then

                                                                DescriPeca = PecaOriginal(14)

                                                            End If

                                                            If cont > 15 Then

                                                                If Not IsNumeric(PecaOriginal(15)) Then
                                                                    Borda2 = 0
                                                                Else
                                                                    Borda2 = PecaOriginal(15)
                                                                End If

                                                            End If

                                                            ' A stored dimension wins when it is present and
                                                            ' numeric, and a 0 means the bounding box is used
                                                            ' later. The three sizes are decided independently,
                                                            ' so a value that stores only the width still
                                                            ' measures depth and thickness from the solid.
                                                            If cont > 16 Then
                                                                If Not IsNumeric(PecaOriginal(16)) Then
                                                                    Largura = 0
                                                                Else
                                                                    Largura = PecaOriginal(16)
                                                                End If
                                                            Else
                                                                Largura = 0
                                                            End If

                                                            If cont > 17 Then
                                                                If Not IsNumeric(PecaOriginal(17)) Then
                                                                    Profundidade = 0
                                                                Else
                                                                    Profundidade = PecaOriginal(17)
                                                                End If
                                                            Else
                                                                Profundidade = 0
                                                            End If

                                                            If cont > 18 Then
                                                                If Not IsNumeric(PecaOriginal(18)) Then
                                                                    Espessura = 0
                                                                Else
                                                                    Espessura = PecaOriginal(18)
                                                                End If
                                                            Else
                                                                Espessura = 0
                                                            End If

                                                            ' Trimming and removing line feeds keeps material
                                                            ' codes comparable when the stored string has stray
                                                            ' spaces or newlines. LTrim of Nothing returns an
                                                            ' empty string, so travessa and pux, which this
                                                            ' branch does not parse, become '' rather than
                                                            ' Nothing.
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

                                                        ' Trim of Nothing is empty, so a blank module field
                                                        ' becomes "IRREGULAR". That is the value
                                                        ' GetTipoMovel receives at 386.
                                                        If Trim(Movel) = Nothing Then
                                                            Movel = "IRREGULAR"
                                                        End If

                                                    End If

                                                End If

                                                ' Runs even when the DOMUS entry is missing, in
                                                ' which case Movel is Nothing. The module type feeds
                                                ' UpdateOutrosPecas when hardware has to be
                                                ' generated below.
                                                tipomovel = GetTipoMovel(Movel)

                                                If rb.ToString.Contains("tipoaju") Then

                                                    ' The tipoaju value becomes Tabela, the table name
                                                    ' later passed to UpdateOutrosPecas, UpdateMatsPecas
                                                    ' and AplicaMatUpdate.
                                                    Dim StringSub As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)
                                                    Dim StringRes As String = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                    XdataAju = StringRes

                                                    Tabela = Trim(StringRes)

                                                End If

                                                'xdata FERRAGENS
                                                If rb.ToString.Contains("FERRAGENS") Then

                                                    ' FERRAGENS holds hardware entries separated by '|'.
                                                    ' When the stored entry is empty and outros is 0,
                                                    ' the list is rebuilt from the part, table, module
                                                    ' type, width and thickness; otherwise the stored
                                                    ' text is kept as it is.
                                                    Dim StringSub As String = rb.ToString.Substring(rb.ToString.IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)
                                                    Dim StringRes As String = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                    XdataFerr = StringRes

                                                    flagFerr = True
                                                    contFerragens = Split(StringRes, "|")

                                                    Dim contar As Integer = contFerragens.Count

                                                    ' Example: XData text '(1001,FERRAGENS)(1000,)'
                                                    ' gives an empty StringRes, so with outros 0 a fresh
                                                    ' list is built and written back onto the solid.
                                                    If Trim(StringRes) = "" And outros = 0 Then

                                                        StrFerragens = UpdateOutrosPecas(Parte, Tabela, tipomovel, Largura, Espessura)
                                                        rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, StrFerragens))

                                                        ' Assigning XData replaces only the data of the
                                                        ' applications named in the new buffer, so the DOMUS
                                                        ' and tipoaju entries on the solid stay in place.
                                                        ' FERRAGENS is already registered here because the
                                                        ' solid carries it.
                                                        Solido.XData = rb3

                                                    Else
                                                        StrFerragens = StringRes
                                                    End If
                                                End If

                                                ' flagFerr was reset to False for this solid, so
                                                ' this runs when no FERRAGENS entry exists and
                                                ' outros is 0. When outros is non-zero, no hardware
                                                ' list is created.
                                                If flagFerr = False And outros = 0 Then

                                                    ' An application name must be in the RegApp table
                                                    ' before XData under it can be stored, so
                                                    ' registration comes before the assignment.
                                                    AddRegAppTableRecord("FERRAGENS")

                                                    nvalxdata = UpdateOutrosPecas(Parte, Tabela, tipomovel, Largura, Espessura)

                                                    StrFerragens = nvalxdata
                                                    XdataFerr = StrFerragens

                                                    rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, nvalxdata))

                                                    Solido.XData = rb3

                                                End If

                                                ' Matching is case-sensitive and covers only the
                                                ' spellings listed. A part stored as 'Lateral' or
                                                ' 'Gaveta' falls to Case Else, leaves Peca empty,
                                                ' and the solid gets no dialog.
                                                Select Case Parte
                                                    Case "TAMPO", "tampo"
                                                        Peca = Parte
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        'TAMPO

                                                    Case "lateral", "laterali", "arremate"
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte

                                                    Case "PORTA", "ptabrir", "ptbasc"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    'PORTA
                                                    Case "GAVETA", "gaveta"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    'GAVETA
                                                    Case "prateleira", "maleiro"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados

                                                    Case "FUNDO", "fundo"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    'TOPO
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    Case "topo"
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte

                                                    'BASE - BASE MALEIRO
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    Case "BASE", "basei", "bases", "basesi", "basess"
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte

                                                    Case "BOLEADO"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    'VIDRO
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    Case "vidro", "VIDRO"
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte

                                                    Case "PAINEL", "painel"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    Case "rodateto", "rodape"
#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                        Peca = Parte
#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                    Case Else
                                                        Peca = ""
                                                End Select


                                                ' Everything from here on runs only for a recognised
                                                ' part name.
                                                If Peca <> "" Then

                                                    CodPeca = Peca 'codigo
                                                    tipomovel = GetTipoMovel(Movel)

                                                    'mediçao
                                                    If Not Solido.Bounds Is Nothing Then

                                                        ' Bounds is empty for a solid without geometry; the
                                                        ' stored dimensions are then used as they are, zeros
                                                        ' included.
                                                        maxPt = Solido.Bounds.Value.MaxPoint

                                                        maxX = maxPt.X
                                                        maxY = maxPt.Y
                                                        maxZ = maxPt.Z

                                                        minPt = Solido.Bounds.Value.MinPoint

                                                        minX = minPt.X
                                                        minY = minPt.Y
                                                        minZ = minPt.Z

                                                        ' Only missing dimensions are measured. Example:
                                                        ' stored sizes all 0 and extents from (0,0,0) to
                                                        ' (600,18,720) give Largura 600, Profundidade 18 and
                                                        ' Espessura 720. A stored width of 598 would be kept
                                                        ' instead of 600.
                                                        Largura = If(Largura = 0, maxX - minX, Largura)
                                                        Profundidade = If(Profundidade = 0, maxY - minY, Profundidade)
                                                        Espessura = If(Espessura = 0, maxZ - minZ, Espessura)

                                                    End If

                                                    pWidth = 0
                                                    pHeight = 0
                                                    Esp = 0

                                                    'cria um grupo para os modulos - 31072018
                                                    If Movel = gr AndAlso grDescri = Nothing Then

                                                        ' GetModulo is asked for a description only when the
                                                        ' module code equals this solid's own group and
                                                        ' FindGroup gave none. The group named by Modulo is
                                                        ' then opened and receives that text if its
                                                        ' description is empty.
                                                        grDescri = GetModulo(Movel)

                                                        Try
                                                            ' Item throws when no group has that name. The empty
                                                            ' Catch lets a module without a group continue to
                                                            ' the material steps without setting flagGroup.
                                                            grp = MAIN_TRANS.GetObject(GRDICTIONARY.Item(Modulo), OpenMode.ForWrite)

                                                            If Not IsDBNull(grp) Then
                                                                If grp.Description = Nothing Then ' cria descricao 
                                                                    grp.UpgradeOpen()
                                                                    grp.Description = grDescri ' Descrição do grupo de objetos
                                                                End If
                                                                flagGroup = True
                                                            End If

                                                            'insere as informacoes na lista de modulos  do projeto
                                                            Dim ItemModulo As Modulos = ListaModulos.Find(Function(c) c.Codigo = Modulo)

                                                            If Not IsNothing(ItemModulo) Then

                                                                If ItemModulo.Descricao = Nothing Then

                                                                    ItemModulo.Descricao = grDescri

                                                                End If

                                                                flagGroup = True

                                                            End If

                                                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                                        End Try
                                                    End If

                                                    ' EncEsp picks the thickness from the three sizes.
                                                    ' The Select compares it with Largura, Profundidade
                                                    ' and Espessura in that order; the first equal size
                                                    ' becomes the thickness axis and the other two form
                                                    ' the face. Example: sizes 18, 600, 720 with Esp 18
                                                    ' give pWidth 600, pHeight 720 and tipopeca 1. If
                                                    ' two sizes equal Esp, the earlier case wins; if
                                                    ' none do, the face stays 0 by 0.
                                                    Esp = EncEsp(Largura, Profundidade, Espessura)

                                                    Select Case Esp
                                                        Case Is = Largura
                                                            pWidth = Profundidade
                                                            pHeight = Espessura
                                                            tipopeca = 1
                                                        Case Is = Profundidade
                                                            pWidth = Largura
                                                            pHeight = Espessura
                                                            tipopeca = 2
                                                        Case Is = Espessura
                                                            pWidth = Largura
                                                            pHeight = Profundidade
                                                            tipopeca = 0
                                                    End Select

                                                    ' In Visual Basic an empty string and Nothing
                                                    ' compare equal here, so both cause default
                                                    ' materials to be fetched. rota and flagMat are
                                                    ' zeroed before the call so values parsed from XData
                                                    ' are not passed along with the defaults.
                                                    If Ch = "" Then

                                                        rota = 0
                                                        flagMat = 0

                                                        ' UpdateMatsPecas is given the piece code, table and
                                                        ' module type together with the material variables.
                                                        ' They are trimmed and cleaned afterwards in the
                                                        ' same way as values read from XData.
                                                        UpdateMatsPecas(CodPeca, Tabela, tipomovel, Ch, Fex, Fin, F1, F2, F3, F4, rota, flagMat, DescriPeca)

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

                                                    ' Borda is the single edge material passed to
                                                    ' SetMat. For each thickness axis one edge is held
                                                    ' aside as fita, and Borda takes the last non-empty
                                                    ' remaining edge in the order tested, falling back
                                                    ' to fita.
                                                    Dim Borda As String = Nothing
                                                    Dim fita As String = Nothing

                                                    Select Case Esp
                                                        Case Is = Largura

                                                            ' Example: thickness along X with F1 'A', F2 empty
                                                            ' and F4 'B' gives Borda 'B', because a later
                                                            ' non-empty edge overwrites an earlier one. With F1,
                                                            ' F2 and F4 all empty, Borda becomes F3.
                                                            fita = F3

                                                            If F1 <> Nothing Then
                                                                Borda = F1
                                                            End If

                                                            If F2 <> Nothing Then
                                                                Borda = F2
                                                            End If

                                                            If F4 <> Nothing Then
                                                                Borda = F4
                                                            End If

                                                            If Borda = Nothing Then
                                                                Borda = fita
                                                            End If

                                                        ' With thickness along Y no edge is held aside, so
                                                        ' fita stays Nothing and Borda is the last non-empty
                                                        ' of F1 to F4, or Nothing if all are empty.
                                                        Case Is = Profundidade

                                                            If F1 <> Nothing Then
                                                                Borda = F1
                                                            End If

                                                            If F2 <> Nothing Then
                                                                Borda = F2
                                                            End If

                                                            If F3 <> Nothing Then
                                                                Borda = F3
                                                            End If

                                                            If F4 <> Nothing Then
                                                                Borda = F4
                                                            End If

                                                            If Borda = Nothing Then
                                                                Borda = fita
                                                            End If

                                                        ' With thickness along Z, F2 is held aside and Borda
                                                        ' is the last non-empty of F1, F3 and F4, else F2.
                                                        Case Is = Espessura

                                                            fita = F2

                                                            If F1 <> Nothing Then
                                                                Borda = F1
                                                            End If

                                                            If F3 <> Nothing Then
                                                                Borda = F3
                                                            End If

                                                            If F4 <> Nothing Then
                                                                Borda = F4
                                                            End If

                                                            If Borda = Nothing Then
                                                                Borda = fita
                                                            End If

                                                    End Select

                                                    ' Each resolved material name goes through SetMat,
                                                    ' including Borda and fita, which can still be
                                                    ' Nothing or empty at this point.
                                                    SetMat(Ch, False)
                                                    SetMat(Fex, False)
                                                    SetMat(Fin, False)
                                                    SetMat(Borda, False)
                                                    SetMat(fita, False)

                                                    ' AddOrGetPartModulo runs before AplicaMatUpdate,
                                                    ' and the lookup below reads ModuloAtual right after
                                                    ' both, so these three steps must keep this order.
                                                    AddOrGetPartModulo()

                                                    ' AplicaMatUpdate receives the full parsed state
                                                    ' together with the open transaction and the solid
                                                    ' itself. The face size and thickness computed above
                                                    ' travel with the materials.
                                                    AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, travessa, pux, pospux, qtdtravess, pWidth, pHeight, Esp, db, MAIN_TRANS, Solido)

                                                    ' The piece is found again by the handle string
                                                    ' captured at the start. If no piece with that
                                                    ' handle is in ModuloAtual.Pecas, no dialog opens.
                                                    Dim ItemPeca As Pecas = ModuloAtual.Pecas.Find(Function(c) c.Handle = idHand)

                                                    If Not IsNothing(ItemPeca) Then

                                                        FrmEdicao.PecaCurrent = ItemPeca

                                                        FrmEdicao.LbTipo.Text = "SOLIDO"
                                                        ' EspMat is the thickness times ten; for example,
                                                        ' Esp 1.8 gives 18. NomeTabela comes from the module
                                                        ' record, not from the Tabela field.
                                                        FrmEdicao.EspMat = Esp * 10
                                                        FrmEdicao.NomeTabela = ModuloAtual.Tabela

                                                        FrmEdicao.txtCodigoPeca.Text = Peca
                                                        FrmEdicao.txtDescriPeca.Text = DescriPeca
                                                        FrmEdicao.txtBase.Text = pWidth
                                                        FrmEdicao.txtAltura.Text = pHeight
                                                        FrmEdicao.txtEsp.Text = Esp
                                                        FrmEdicao.LbInfo.Text = "Obs: Objetos do tipo sólido não recebem alteraçoes de medidas na visualização 3D."

                                                        ' DialogResult is read right after LerPeca returns,
                                                        ' so the form's result must already be set by then.
                                                        FrmEdicao.LerPeca(True)

                                                        ' On Cancel the piece record keeps what
                                                        ' AplicaMatUpdate gave it, and SetMatHandle is not
                                                        ' called.
                                                        If FrmEdicao.DialogResult = System.Windows.Forms.DialogResult.OK Then

                                                            ' For solids only the description, board, face
                                                            ' coverings and the four edge bands are copied back;
                                                            ' sizes are not, in line with the note shown in
                                                            ' LbInfo.
                                                            ItemPeca.Descricao = FrmEdicao.txtDescriPeca.Text

                                                            ItemPeca.Ch = FrmEdicao.Chapa
                                                            ItemPeca.Rex = FrmEdicao.RevestimentoExt
                                                            ItemPeca.Rin = FrmEdicao.RevestimentoInt

                                                            ItemPeca.F1 = FrmEdicao.FitaSup
                                                            ItemPeca.F2 = FrmEdicao.FitaInf
                                                            ItemPeca.F3 = FrmEdicao.FitaEsq
                                                            ItemPeca.F4 = FrmEdicao.FitaDir

                                                            If Not (ItemPeca Is Nothing) Then

                                                                SetMatHandle(Modulo, ItemPeca)

                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        ElseIf TypeOf ENTIDADE Is BlockReference Then

                                            ' In the block branch, size, code and module come from
                                            ' attributes and scale factors, while materials come
                                            ' from DOMUS_ORCA_NOME XData rather than DOMUS.
                                            blkref = ENTIDADE
                                            idHand = blkref.Handle.ToString
                                            idlayer = blkref.Layer.ToString
                                            Me.id = blkref.Id.ToString
                                            blkrefnovo = Nothing
                                            attCol = blkref.AttributeCollection
                                            rb0 = blkref.XData
                                            rb1 = New ResultBuffer
                                            nvalxdata = Nothing
                                            StrFerragens = Nothing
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
                                            ' La, Pr and Al hold the attribute text for width,
                                            ' depth and height. Unlike the solid branch, Tabela
                                            ' and Modulo are reset here, so a block without
                                            ' tipoaju passes Tabela as Nothing.
                                            La = Nothing
                                            Pr = Nothing
                                            Al = Nothing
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

                                            ' Each attribute is opened for write because NOME may
                                            ' be rewritten. Tags match only in exact upper-case or
                                            ' lower-case form, so a tag 'Nome' is ignored.
                                            For Each attid In attCol

                                                ' DoEvents lets the form process pending window
                                                ' messages between attributes.
                                                System.Windows.Forms.Application.DoEvents()

                                                Dim atrRef As AttributeReference = MAIN_TRANS.GetObject(attid, OpenMode.ForWrite)

                                                Dim atrDef As New AttributeDefinition()

                                                If atrRef.Tag = "NOME" Or atrRef.Tag = "nome" Then

                                                    ' For a 'rede' block the NOME text is set to the
                                                    ' entity's group name when FindGroup found one, or
                                                    ' otherwise to 'MODULO' if it was empty.
                                                    If bName = "rede" Then
                                                        If gr <> Nothing Then
                                                            atrRef.TextString = gr
                                                        Else
                                                            If atrRef.TextString = Nothing Then

                                                                atrRef.TextString = "MODULO"

                                                            End If

                                                        End If

                                                    End If

                                                    ' Modulo takes the NOME text, possibly just
                                                    ' rewritten; the np check below may rewrite it
                                                    ' again.
                                                    Modulo = atrRef.TextString

                                                    If blkref.Name.Length > 2 Then

                                                        ' Blocks whose name begins with lowercase 'np' are
                                                        ' forced to a module starting with np. If the NOME
                                                        ' text does not start with 'np' (compared
                                                        ' case-insensitively when longer than two
                                                        ' characters, as a whole otherwise), it is rewritten
                                                        ' to 'npb'. Example: block 'npx1' with NOME 'M01'
                                                        ' becomes 'npb', while NOME 'np7' is kept. Block
                                                        ' names of two characters or fewer skip both this
                                                        ' and the blank-to-'MODULO' step.
                                                        If blkref.Name.Substring(0, 2) = "np" And (If(Modulo.Length > 2, LCase(Modulo.Substring(0, 2)), Modulo)) <> "np" Then
                                                            atrRef.TextString = "npb"
                                                            Modulo = atrRef.TextString
                                                        Else
                                                            If Trim(Modulo) <> "" Then
                                                                Modulo = atrRef.TextString
                                                            Else
                                                                atrRef.TextString = "MODULO"
                                                                Modulo = atrRef.TextString
                                                            End If

                                                        End If

                                                    End If

                                                End If

                                                ' CODIGO may carry 'code;module'; it is split after
                                                ' the attribute loop.
                                                If atrRef.Tag = "CODIGO" Or atrRef.Tag = "codigo" Then
                                                    CodPeca = atrRef.TextString
                                                End If

                                                If atrRef.Tag = "LARGURA" Or atrRef.Tag = "largura" Then
                                                    La = atrRef.TextString
                                                End If

                                                If atrRef.Tag = "ALTURA" Or atrRef.Tag = "altura" Then
                                                    Al = atrRef.TextString
                                                End If

                                                If atrRef.Tag = "PROFUNDIDADE" Or atrRef.Tag = "profundidade" Then
                                                    Pr = atrRef.TextString
                                                End If

                                            Next

                                            ' Modulo compared with '' is also true for Nothing, so
                                            ' a block without a NOME attribute skips every
                                            ' remaining step, including the dialog.
                                            If Not IsDBNull(Modulo) Then

                                                If Not Modulo = "" Then

                                                    ' A module text longer than two characters that
                                                    ' starts with lowercase 'np' marks the block as a
                                                    ' door and is kept in CPorta. Example: 'npb' from
                                                    ' the rewrite above sets flagPorta, but 'np' alone
                                                    ' or 'NPB' does not.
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

                                                    'verifica se peça na peça tem o código do módulo colado
                                                    If CodPeca <> "" Then

                                                        ' A code written as 'code;module' overrides the
                                                        ' module taken from NOME. Example: 'gaveta;M02'
                                                        ' gives CodPeca 'gaveta' and Modulo 'M02'. The door
                                                        ' flag was already decided from NOME, so this
                                                        ' override does not change it.
                                                        contlista3 = CodPeca.Split(";")

                                                        If contlista3.Count > 1 Then

                                                            CodPeca = contlista3(0)
                                                            Modulo = contlista3(1)

                                                        End If

                                                    End If

                                                    ' Rails, 'rede' blocks and pieces coded triptcsup or
                                                    ' triptcinf are left untouched, as are blocks with
                                                    ' an empty code.
                                                    If CodPeca <> "" And bName <> "rede" And bName <> "trilhoinf" And bName <> "trilhosup" And CodPeca <> "triptcsup" And CodPeca <> "triptcinf" Then

                                                        'pega largura, profundidade e altura
                                                        Largura = blkref.ScaleFactors.X
                                                        ' The scale factors go into Largura, Profundidade
                                                        ' and Espessura, while thickness and face size below
                                                        ' are computed from the attribute texts La, Pr and
                                                        ' Al.
                                                        Profundidade = blkref.ScaleFactors.Y
                                                        Espessura = blkref.ScaleFactors.Z

                                                        '-------------------------------------------

                                                        'caption to show
                                                        If flagMsg Then
                                                            ' flagMsg shows the raw module, code and attribute
                                                            ' sizes before any XData is read.
                                                            MsgBox("Item: " + Modulo + " - " + CodPeca + " - " + La + " - " + Al + " - " + Pr)
                                                        End If

                                                        ' The module type is taken from Modulo after any
                                                        ' override from the code attribute.
                                                        tipomovel = GetTipoMovel(Modulo)

                                                        Dim StringSub As String
                                                        Dim StringRes As String

                                                        'xdata tipoaju - tabela de ajustes
                                                        If Not IsNothing(rb0) Then

                                                            'xdata tipoaju
                                                            flagAju = False

                                                            If rb0.ToString.Contains("tipoaju") Then

                                                                StringSub = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)
                                                                StringRes = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                                flagAju = True
                                                                XdataAju = StringRes

                                                                Tabela = Trim(StringRes)

                                                            End If

                                                            'xdata tabela para organizar a lista de peças do cliente 0708
                                                            If rb0.ToString.Contains("DOMUS_ORCA_NOME") Then

                                                                ' DOMUS_ORCA_NOME has no module field, so positions
                                                                ' are shifted against the solid layout: 0 part name,
                                                                ' 1 Ch, 2 Fex, 3 Fin, 4 to 7 F1 to F4, 8 outros, 10
                                                                ' rota, 11 flagMat, 12 RevBordas, 13 description, 14
                                                                ' Borda2, 15 travessa, 16 pux, 17 pospux, 18
                                                                ' qtdtravess, 19 door type.
                                                                StringSub = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,DOMUS_ORCA_NOME)(1000,") + "(1001,DOMUS_ORCA_NOME)(1000,".Length)
                                                                StringRes = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                                XdataString = StringRes

                                                                contlista = Split(StringRes, ";")

                                                                ' A block is skipped only when both its stored part
                                                                ' name (the first field, or the whole value) and its
                                                                ' code are tampo or espelho, compared
                                                                ' case-insensitively. Continue For then moves on
                                                                ' without writing anything.
                                                                If confTampos = 1 Then

                                                                    If (LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                                        flag3 = False
                                                                        Continue For
                                                                    ElseIf (LCase(Trim(StringRes)) = "tampo" Or LCase(Trim(StringRes)) = "espelho") And (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") Then
                                                                        flag3 = False
                                                                        Continue For
                                                                    End If
                                                                End If

                                                                ' Materials are read only when there are at least
                                                                ' nine fields. Shorter values leave Ch empty, so
                                                                ' defaults are fetched further down.
                                                                If contlista.Count > 8 Then
                                                                    Ch = Trim(contlista(1))
                                                                    Fex = Trim(contlista(2))
                                                                    Fin = Trim(contlista(3))
                                                                    F1 = Trim(contlista(4))
                                                                    F2 = Trim(contlista(5))
                                                                    F3 = Trim(contlista(6))
                                                                    F4 = Trim(contlista(7))

                                                                    If Not IsNumeric(contlista(8)) Then
                                                                        outros = 0
                                                                    Else
                                                                        outros = contlista(8)
                                                                    End If

                                                                    If contlista.Count > 10 Then

                                                                        If Not IsNumeric(contlista(10)) Then
                                                                            rota = 0
                                                                        Else
                                                                            rota = contlista(10)
                                                                        End If

                                                                    End If

                                                                    If contlista.Count > 11 Then

                                                                        If Not IsNumeric(contlista(11)) Then
                                                                            flagMat = 0
                                                                        Else
                                                                            flagMat = contlista(11)
                                                                        End If

                                                                    End If

                                                                    If contlista.Count > 12 Then

                                                                        If Not IsNumeric(contlista(12)) Then
                                                                            RevBordas = 0
                                                                        Else
                                                                            RevBordas = contlista(12)
                                                                        End If

                                                                    End If

                                                                    If contlista.Count > 13 Then

                                                                        DescriPeca = contlista(13)

                                                                    End If

                                                                    If contlista.Count > 14 Then

                                                                        If Not IsNumeric(contlista(14)) Then
                                                                            Borda2 = 0
                                                                        Else
                                                                            Borda2 = contlista(14)
                                                                        End If

                                                                    End If

                                                                    If contlista.Count > 15 Then

                                                                        travessa = contlista(15)

                                                                    End If

                                                                    If contlista.Count > 16 Then

                                                                        pux = contlista(16)

                                                                    End If

                                                                    If contlista.Count > 17 Then

                                                                        If Not IsNumeric(contlista(17)) Then
                                                                            pospux = 0
                                                                        Else
                                                                            pospux = contlista(17)
                                                                        End If

                                                                    End If

                                                                    If contlista.Count > 18 Then

                                                                        If Not IsNumeric(contlista(18)) Then
                                                                            qtdtravess = 0
                                                                        Else
                                                                            qtdtravess = contlista(18)
                                                                        End If

                                                                    End If

                                                                    ' The door type is taken from position 19 when it is
                                                                    ' numeric; otherwise GetTipoPorta derives it from
                                                                    ' CPorta and the description. CPorta is Nothing for
                                                                    ' a non-door block.
                                                                    If contlista.Count > 19 Then

                                                                        If Not IsNumeric(contlista(19)) Then
                                                                            tipopta = GetTipoPorta(CPorta, DescriPeca)
                                                                        Else
                                                                            tipopta = contlista(19)
                                                                        End If

                                                                    Else
                                                                        tipopta = GetTipoPorta(CPorta, DescriPeca)

                                                                    End If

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

                                                            'xdata CORR corredica
                                                            If rb0.ToString.Contains("(1001,CORR)(1000,") Then

                                                                ' CORR holds a slide code followed by ':' and more
                                                                ' text. Only the part before the first colon goes
                                                                ' into CodCorr, while XdataCorr stores the whole
                                                                ' trimmed value.
                                                                Dim StringSubCorr As String = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,CORR)(1000,") + "(1001,CORR)(1000,".Length)
                                                                Dim StringCorr As String = StringSubCorr.Substring(0, StringSubCorr.IndexOf(")"))

                                                                flagCorr = True

                                                                CodCorr = Trim(StringCorr).Split(":")(0)
                                                                XdataCorr = Trim(StringCorr)

                                                                ' The code is split into all but its last two
                                                                ' characters, and those two characters read as a
                                                                ' number. Example: 'ABC45:2' gives CodCorr 'ABC45',
                                                                ' then GetCorredica('ABC', 45, ...). A code shorter
                                                                ' than two characters, or one whose last two
                                                                ' characters are not numeric, throws into the outer
                                                                ' handler, and the transaction is aborted.
                                                                GetCorredica(CodCorr.Substring(0, CodCorr.Length - 2), CSng(CodCorr.Substring(CodCorr.Length - 2)), CodCorr, descCorr, valCorr, qtdCorr, valTotalCorr)

                                                            End If

                                                            'xdata FERRAGENS
                                                            If rb0.ToString.Contains("(1001,FERRAGENS)(1000,") Then

                                                                ' For blocks, an existing FERRAGENS entry is
                                                                ' regenerated whenever outros is 0, even when it
                                                                ' already holds text. With a non-zero outros the
                                                                ' stored text is kept.
                                                                StringSub = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)
                                                                StringRes = StringSub.Substring(0, StringSub.IndexOf(")"))

                                                                flagFerr = True
                                                                contFerragens = Split(StringRes, "|")

                                                                Dim contar As Integer = contFerragens.Count

                                                                If outros = 0 Then

                                                                    ' UpdateOutrosPecas gets the attribute texts La and
                                                                    ' Al here, whereas the solid branch passes its
                                                                    ' numeric width and thickness.
                                                                    StrFerragens = UpdateOutrosPecas(CodPeca, Tabela, tipomovel, La, Al)
                                                                    If StrFerragens <> "" Then

                                                                        ' When CORR data exists, its entry is appended as
                                                                        ' twelve ';'-separated fields ending in NENHUM and
                                                                        ' six zeros, with a leading '|' only when the
                                                                        ' generated list is not empty. Example: an empty
                                                                        ' list and code ABC45 give
                                                                        ' 'ABC45;desc;val;qtd;total;NENHUM;0;0;0;0;0;0'.
                                                                        ' Without CORR the If yields Nothing and nothing is
                                                                        ' appended.
                                                                        StrFerragens += If(flagCorr, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM;0;0;0;0;0;0", Nothing)

                                                                    Else

                                                                        StrFerragens += If(flagCorr, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM;0;0;0;0;0;0", Nothing)

                                                                    End If

                                                                    XdataFerr = StrFerragens

                                                                    rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, StrFerragens))

                                                                    blkref.XData = rb3

                                                                Else
                                                                    StrFerragens = StringRes
                                                                End If

                                                            Else
                                                                flagFerr = False
                                                            End If

                                                            ' This is the same rebuild for a block that never
                                                            ' had FERRAGENS, done after registering the
                                                            ' application name so the XData can be stored.
                                                            If flagFerr = False And outros = 0 Then

                                                                AddRegAppTableRecord("FERRAGENS")
                                                                StrFerragens = UpdateOutrosPecas(CodPeca, Tabela, tipomovel, La, Al)

                                                                If StrFerragens <> "" Then

                                                                    StrFerragens += If(flagCorr, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM;0;0;0;0;0;0", Nothing)

                                                                Else

                                                                    StrFerragens += If(flagCorr, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";" & "NENHUM;0;0;0;0;0;0", Nothing)

                                                                End If

                                                                XdataFerr = StrFerragens

                                                                rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, StrFerragens))

                                                                blkref.XData = rb3

                                                            End If

                                                        End If

                                                        If Not IsNothing(Modulo) Then

                                                            Dim flag As Boolean = False

                                                            ' Groups are looked up for non-door modules: names
                                                            ' longer than two characters that do not start with
                                                            ' 'np' in any case, and names of one or two
                                                            ' characters. Example: 'M1' is looked up and 'NPx'
                                                            ' is not, although the case-sensitive door test did
                                                            ' not mark 'NPx' as a door either.
                                                            If Modulo.Length > 2 Then
                                                                If LCase(Modulo.Substring(0, 2)) <> "np" Then
                                                                    flag = True
                                                                End If
                                                            Else
                                                                If Modulo.Length > 0 Then
                                                                    flag = True
                                                                End If

                                                            End If

                                                            If flag Then

                                                                Try

                                                                    ' flagGroup is true only when a group named after
                                                                    ' the module exists. A missing name throws inside
                                                                    ' Item, and the Catch sets flagGroup to False.
                                                                    grp = MAIN_TRANS.GetObject(GRDICTIONARY.Item(Modulo), OpenMode.ForWrite)

                                                                    flagGroup = True

                                                                    ' As in the solid branch, a description is written
                                                                    ' only when the module is the entity's own group and
                                                                    ' no description was found; the group is already
                                                                    ' open for write from the lookup above.
                                                                    If Modulo = gr AndAlso grDescri = Nothing Then

                                                                        grDescri = GetModulo(Modulo)

                                                                        Try

                                                                            If Not IsDBNull(grp) Then
                                                                                If grp.Description = Nothing Then ' cria descricao 
                                                                                    grp.UpgradeOpen()
                                                                                    grp.Description = grDescri ' Descrição do grupo de objetos
                                                                                End If
                                                                            End If

                                                                            'insere as informacoes na lista de modulos  do projeto
                                                                            Dim ItemModulo As Modulos = ListaModulos.Find(Function(c) c.Codigo = Modulo)

                                                                            If Not IsNothing(ItemModulo) Then

                                                                                If ItemModulo.Descricao = Nothing Then
                                                                                    ItemModulo.Descricao = grDescri

                                                                                End If

                                                                            End If

                                                                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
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

                                                        pWidth = 0
                                                        pHeight = 0
                                                        Esp = 0

                                                        ' The axis choice is the same as in the solid
                                                        ' branch: the first of La, Pr and Al equal to Esp
                                                        ' becomes the thickness axis. Example: La 18, Pr
                                                        ' 600, Al 720 with Esp 18 give pWidth 600, pHeight
                                                        ' 720 and tipopeca 1.
                                                        Esp = EncEsp(La, Pr, Al)

                                                        Select Case Esp
                                                            Case Is = La
                                                                pWidth = Pr
                                                                pHeight = Al
                                                                tipopeca = 1
                                                            Case Is = Pr
                                                                pWidth = La
                                                                pHeight = Al
                                                                tipopeca = 2
                                                            Case Is = Al
                                                                pWidth = La
                                                                pHeight = Pr
                                                                tipopeca = 0
                                                        End Select

                                                        ' Sizes are made non-negative before reaching
                                                        ' AplicaMatUpdate and the dialog; for example, -600
                                                        ' becomes 600.
                                                        pWidth = Math.Abs(pWidth)
                                                        pHeight = Math.Abs(pHeight)
                                                        Esp = Math.Abs(Esp)

                                                        Rt = blkref.Rotation

                                                        ' This is the same default lookup as for solids,
                                                        ' except that outros is also reset to 0 here.
                                                        If Ch = "" Then

                                                            rota = 0
                                                            flagMat = 0
                                                            outros = 0

                                                            UpdateMatsPecas(CodPeca, Tabela, tipomovel, Ch, Fex, Fin, F1, F2, F3, F4, rota, flagMat, DescriPeca)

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

                                                        Dim Borda As String = Nothing

                                                        ' Non-door blocks use the same edge rule as solids,
                                                        ' with La, Pr and Al as the axes.
                                                        If Not flagPorta Then

                                                            Dim fita As String = Nothing

                                                            Select Case Esp
                                                                Case Is = La

                                                                    fita = F3

                                                                    If F1 <> Nothing Then
                                                                        Borda = F1
                                                                    End If

                                                                    If F2 <> Nothing Then
                                                                        Borda = F2
                                                                    End If

                                                                    If F4 <> Nothing Then
                                                                        Borda = F4
                                                                    End If

                                                                    If Borda = Nothing Then
                                                                        Borda = fita
                                                                    End If

                                                                Case Is = Pr

                                                                    If F1 <> Nothing Then
                                                                        Borda = F1
                                                                    End If

                                                                    If F2 <> Nothing Then
                                                                        Borda = F2
                                                                    End If

                                                                    If F3 <> Nothing Then
                                                                        Borda = F3
                                                                    End If

                                                                    If F4 <> Nothing Then
                                                                        Borda = F4
                                                                    End If

                                                                    If Borda = Nothing Then
                                                                        Borda = fita
                                                                    End If

                                                                Case Is = Al

                                                                    fita = F2

                                                                    If F1 <> Nothing Then
                                                                        Borda = F1
                                                                    End If

                                                                    If F3 <> Nothing Then
                                                                        Borda = F3
                                                                    End If

                                                                    If F4 <> Nothing Then
                                                                        Borda = F4
                                                                    End If

                                                                    If Borda = Nothing Then
                                                                        Borda = fita
                                                                    End If

                                                            End Select

                                                            SetMat(Ch, False)
                                                            SetMat(Fex, False)
                                                            SetMat(Fin, False)
                                                            SetMat(Borda, False)
                                                            SetMat(fita, False)

                                                        Else

#Disable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados
                                                            'Verificar melhor caso
                                                            Borda = F1

                                                            ' Doors take the first non-empty edge in the order
                                                            ' F1, F2, F3, F4 instead of the last one, so F1 'A'
                                                            ' and F4 'B' give 'A'.
                                                            If F1 <> Nothing Then
                                                                Borda = F1
                                                            ElseIf F2 <> Nothing Then
                                                                Borda = F2
                                                            ElseIf F3 <> Nothing Then
                                                                Borda = F3
                                                            ElseIf F4 <> Nothing Then
                                                                Borda = F4
                                                            End If

#Enable Warning BC42016 ' A conversão de "Integer" para o tipo "Char" pode anular dados

                                                            SetMat(Ch, False)
                                                            SetMat(Fex, False)
                                                            SetMat(Fin, False)
                                                            SetMat(Borda, False)
                                                            ' Doors send their travessa and pux materials to
                                                            ' SetMat in place of a held-aside edge.
                                                            SetMat(travessa, False)
                                                            SetMat(pux, False)

                                                        End If

                                                        ' The order matches the solid path: the part and
                                                        ' module record first, then AplicaMatUpdate with the
                                                        ' block itself, then the lookup by handle.
                                                        AddOrGetPartModulo()

                                                        AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, travessa, pux, pospux, qtdtravess, pWidth, pHeight, Esp, db, MAIN_TRANS, blkref)

                                                        '-----------
                                                        Dim ItemPeca As Pecas = ModuloAtual.Pecas.Find(Function(c) c.Handle = idHand)
                                                        ' A block whose handle has no matching piece in
                                                        ' ModuloAtual gets no dialog.
                                                        If Not IsNothing(ItemPeca) Then

                                                            FrmEdicao.PecaCurrent = ItemPeca

                                                            FrmEdicao.LbTipo.Text = "BLOCO"
                                                            FrmEdicao.EspMat = Esp * 10

                                                            FrmEdicao.NomeTabela = ModuloAtual.Tabela

                                                            FrmEdicao.txtCodigoPeca.Text = CodPeca
                                                            FrmEdicao.txtDescriPeca.Text = DescriPeca

                                                            FrmEdicao.txtBase.Text = pWidth
                                                            FrmEdicao.txtAltura.Text = pHeight
                                                            FrmEdicao.txtEsp.Text = Esp

                                                            FrmEdicao.LbInfo.Text = ""

                                                            FrmEdicao.LerPeca(True)

                                                            If FrmEdicao.DialogResult = System.Windows.Forms.DialogResult.OK Then

                                                                ' Door pieces keep their size, while other blocks
                                                                ' take base and height from the edited piece. Outros
                                                                ' is copied back for every block piece, unlike
                                                                ' solids.
                                                                If flagPorta = False Then

                                                                    ItemPeca.Base = FrmEdicao.PecaCurrent.Base
                                                                    ItemPeca.Altura = FrmEdicao.PecaCurrent.Altura
                                                                End If

                                                                ItemPeca.Descricao = FrmEdicao.txtDescriPeca.Text

                                                                ItemPeca.Ch = FrmEdicao.Chapa
                                                                ItemPeca.Rex = FrmEdicao.RevestimentoExt
                                                                ItemPeca.Rin = FrmEdicao.RevestimentoInt

                                                                ItemPeca.F1 = FrmEdicao.FitaSup
                                                                ItemPeca.F2 = FrmEdicao.FitaInf
                                                                ItemPeca.F3 = FrmEdicao.FitaEsq
                                                                ItemPeca.F4 = FrmEdicao.FitaDir

                                                                ItemPeca.Outros = FrmEdicao.PecaCurrent.Outros

                                                                If Not (ItemPeca Is Nothing) Then

                                                                    SetMatHandle(Modulo, ItemPeca)

                                                                End If

                                                            End If

                                                        End If
                                                        '-----------

                                                    End If

                                                End If

                                            End If

                                        End If

                                    Else
                                        ' Anything other than a solid or a block reference is
                                        ' rejected, and control continues to the commit.
                                        MsgBox("Objeto inválido!", MsgBoxStyle.Exclamation)
                                    End If

                                End If

                            End If

                        Next

                    End If

                    ' Commit runs even when nothing was picked or the piece was skipped, and it
                    ' makes the XData, attribute and group changes permanent.
                    MAIN_TRANS.Commit()

                End Using

                ' Group selection is restored only after the transaction has closed.
                Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", 1)
                ed.UpdateScreen()

            Catch ex As System.Exception
                ' The error shows the message and stack trace. The Using block has already been
                ' left by then, so the uncommitted transaction was aborted before PICKSTYLE is
                ' restored.
                MsgBox(ex.Message + Chr(13) + ex.StackTrace, MsgBoxStyle.Critical)
                Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", 1)
            End Try

        End Sub

    End Class
End Namespace
