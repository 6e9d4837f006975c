Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Math

Namespace Relatorios
Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all per-module lists from the drawing. It seeds the five services, walks model
    ''' space in one transaction writing part rows to listapecas.txt, commits, then closes the files
    ''' and runs the totals.
    ''' </summary>
    Private Sub Atualizando()
        ' xaxis and yaxis are only handed to getUcsPointFromBlock, which runs for blocks when
        ' cobrarsusinagem is 1. Nothing else in this method assigns or reads them.
        Dim xaxis As Point3d
        Dim yaxis As Vector3d 'Vetores de rotação do bloco
        ' conduta and llin are scratch strings shared by every XData read in the walk. llin is the
        ' dump text after a marker, and conduta is the part of it before the first ")". Each read
        ' overwrites both, so a value must be copied out before the next read.
        Dim conduta As String
        Dim llin As String
        ' Holds the ":"-separated pieces of a block's CORR value. Only the first piece, the slide
        ' code, is read.
        Dim arrCorr As String()

        ' erroLocal is updated before each stage so the error message can name where the run
        ' stopped.
        Try
            ' Every debug message box in this method is gated by flagMsg. It is cleared at the
            ' start, and this method never sets it True.
            flagMsg = False
            'Inicio do preenchimento do Data Grid
            Me.Label1.Text = "Calculando itens..."
            ' These three calls run once per update, before the lists are emptied and before any
            ' entity is read. Whatever they load is therefore in place before the per-entity
            ' helpers run.
            Call PopCodigoTipo()
            Call PopRelacoes()
            Call PopTiposPortas()
            ' The per-run lists are emptied so a second update does not add to the first.
            ' ListaServicos is not among them. The service records below are appended to it, and
            ' the later Find calls by Tipo return the first match in the list.
            ListaEstrutura.Clear()
            ListaFrentes.Clear()
            ListaMateriais.Clear()
            ListaModulos.Clear()
            ListaFitas.Clear()
            ListaPecas.Clear()
            ListaTrilhos.Clear()

            'Lista de serviços
            Dim servcort As New Servicos
            ' Later code finds the fabrication-time and per-area services by Tipo 3 and 4, so
            ' these Tipo values are the lookup keys. The quantities and value start at 0 and grow
            ' during the walk.
            With servcort
                ' The first three services copy their calculation type and unit value from
                ' tiposcorte/valorscorte, tiposcolagem/valorscolagem and
                ' tiposusinagem/valorsusinagem. Changing those fields before this method runs
                ' changes the rates used. Their Tipo values 0, 1 and 2 stay apart from the 3 and 4
                ' searched for during the walk.
                .Codigo = "SCOR"
                .Descricao = "Serviço de Corte das chapas, perfis e tubos"
                .Tipo = 0
                .TipoCalculo = tiposcorte
                .Valor = valorscorte
                ' All three accumulators start at 0. For the Tipo 3 and 4 records, the walk adds
                ' to QtdUtilizada and QtdUtilizada2 with +=, so a nonzero start would carry
                ' straight into the totals.
                .QtdUtilizada = 0
                .QtdUtilizada2 = 0
                .ValorUtilizado = 0
            End With
            ListaServicos.Add(servcort)

            Dim servcola As New Servicos
            With servcola
                .Codigo = "SCOL"
                .Descricao = "Serviço de Colagem das fitas de bordas"
                .Tipo = 1
                .TipoCalculo = tiposcolagem
                .Valor = valorscolagem
                .QtdUtilizada = 0
                .QtdUtilizada2 = 0
                .ValorUtilizado = 0
            End With
            ListaServicos.Add(servcola)

            Dim servusin As New Servicos
            With servusin
                .Codigo = "SUSI"
                .Descricao = "Serviço de Usinagens e furações em geral"
                .Tipo = 2
                .TipoCalculo = tiposusinagem
                .Valor = valorsusinagem
                .QtdUtilizada = 0
                .QtdUtilizada2 = 0
                .ValorUtilizado = 0
            End With
            ListaServicos.Add(servusin)

            Dim servfabri As New Servicos
            With servfabri
                .Codigo = "CTFAB"
                .Descricao = "Custo do tempo de fabricação dos móveis"
                .Tipo = 3 'serviço de montagem
                .TipoCalculo = 0 'Por Hora
                ' custohora is also the hourly rate multiplied into ValM2Modulo during the walk.
                ' This record and the per-module charge therefore use the same hourly cost.
                .Valor = custohora
                .QtdUtilizada = 0
                .QtdUtilizada2 = 0
                .ValorUtilizado = 0
            End With
            ListaServicos.Add(servfabri)

            Dim servm2 As New Servicos
            With servm2
                .Codigo = "SM2"
                .Descricao = "Serviço de Fabricação por metro quadrado"
                .Tipo = 4 'serviço por metro quadrado
                .TipoCalculo = 0
                ' custom2 is the same per-area rate that is added, with ganhom2, into ValM2Modulo
                ' when a new module is met.
                .Valor = custom2
                .QtdUtilizada = 0
                .QtdUtilizada2 = 0
                .ValorUtilizado = 0
            End With
            ListaServicos.Add(servm2)

            'Inicio da Listagem das Peças
            sw1 = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\" & "listapecas.txt")
            ' A StreamWriter built from a path overwrites any file of that name, so each run
            ' starts listapecas.txt, listaoutros.txt and acessorios.txt empty. They stay open
            ' until after the commit, or until the Catch or the InsertBlk abort closes them.
            sw3 = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\" & "listaoutros.txt")
            sw4 = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\" & "acessorios.txt")

            ' Shows whatever Percent holds before the walk starts. The loop updates it after each
            ' entity.
            Me.LbPercent.Text = Percent & " %"
            ' A form outside a command context must lock the document before changing it.
            ' Every change to the drawing in the run shares this one transaction. Leaving the
            ' Using block without Commit, by an exception or Exit Sub, rolls all of them back.
            Using docLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = doc.LockDocument(), mainTr As Transaction = db.TransactionManager.StartTransaction()
                ' Kept in a shared field so helper methods work inside the same transaction.
                MAIN_TRANS = mainTr
                'Abertura das tabelas
                GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False)
                ' The group and material dictionaries, the layer table, the current space and the
                ' block table are all opened for write in the shared transaction. Code running
                ' later in the walk can then change them through these shared fields without
                ' reopening them.
                MATDICTIONARY = MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)
                LAYERTABLE = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForWrite, False)
                ' CurrentSpaceId is whichever space is current in the database. The walk below
                ' therefore covers that space, whatever the field name says.
                MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)
                Dim colNum As Integer = 0
                ' GetParticularEntities only supplies the count used as the progress denominator.
                ' The loop itself walks every entity in MODEL_SPACE.
                Dim tPecas = GetParticularEntities()
                Total = tPecas.Count
                '###############################################################################################################################
                flagTrilhoInf = False
                flagTrilhoSup = False
                BaseTrilhoInf = 0.0F
                BaseTrilhoSup = 0.0F
                CodTrilhoInf = Nothing
                CodTrilhoSup = Nothing

                ' Every field reset below is shared with helper methods. Fields not reset here
                ' carry the previous entity's value until overwritten: CodPeca, La, Pr, Al, grp
                ' and, for solids, Tabela and Largura.
                For Each obj As ObjectId In MODEL_SPACE
                    ' Every entity is opened for write, even those that are only read. Solids and
                    ' blocks may get new XData, and attributes or group descriptions may be
                    ' rewritten in the same pass.
                    ENTIDADE = MAIN_TRANS.GetObject(obj, OpenMode.ForWrite)
                    ' Cleared per entity so the error message only names a stage reached by the
                    ' entity being processed.
                    erroLocal = ""
                    CodCorr = ""
                    flagAju = False
                    flagFerr = False
                    flagCorr = False
                    flagPorta = False
                    grDescri = ""
                    Esp = 0.0
                    ValM2Modulo = 0.0
                    regAcc = ""
                    nomeAcc = ""
                    codAcc = ""
                    descAcc = ""
                    tipoAcc = ""
                    valorAcc = 0.0
                    StrFerragens = ""
                    XdataFerr = ""
                    CodCorr = ""
                    XdataCorr = ""
                    CPorta = ""
                    VPorta = 0.0

                    ' Each flag records whether a block carried NOME, CODIGO, LARGURA, ALTURA or
                    ' PROFUNDIDADE. A non-rail block missing any one of them is sent to the
                    ' accessory section instead of becoming a part row.
                    flagAttribNome = False
                    flagAttribCodigo = False
                    flagAttribLarg = False
                    flagAttribProf = False
                    flagAttribAltu = False
                    '---- Peças 3D - Inicio
                    If TypeOf ENTIDADE Is Solid3d Then
                        ' The Solid3d is kept in the shared Solido field so the following steps
                        ' and helpers can use the typed object.
                        Solido = ENTIDADE
                        idHand = Solido.Handle.ToString()
                        idlayer = Solido.Layer.ToString()
                        id = Solido.Id.ToString
                        ' XData is Nothing when the solid carries none. The If below uses that to
                        ' skip such solids entirely.
                        rb = Solido.XData
                        rb3 = New ResultBuffer()
                        ' These per-solid fields are cleared so a solid with a short DOMUS value
                        ' does not inherit text from the previous solid. Largura, Profundidade,
                        ' Espessura and Tabela are not in this list.
                        Peca = ""
                        Parte = ""
                        Movel = ""
                        nvalxdata = ""
                        Ch = ""
                        Ch2 = ""
                        F1 = ""
                        F2 = ""
                        F3 = ""
                        F4 = ""
                        Fin = ""
                        Fex = ""
                        ' outros, rota, flagMat and RevBordas start at 0 when the DOMUS value is
                        ' missing or too short. outros 0 is what later triggers the FERRAGENS
                        ' rebuild.
                        outros = 0
                        rota = 0
                        flagMat = 0
                        RevBordas = 0
                        DescriPeca = ""
                        Borda2 = 0
                        travessa = ""
                        pux = ""
                        pospux = 0
                        qtdtravess = 0
                        tipopeca = 0
                        tipoPta = 0
                        XdataAju = String.Empty
                        XdataString = String.Empty
                        XdataCorr = String.Empty
                        XdataFerr = String.Empty

                        ' A solid without XData produces no row and is only counted for progress.
                        If Not IsNothing(rb) Then
                            ' Debug aid only. It shows the raw XData dump that the string searches
                            ' below work on.
                            If flagMsg Then
                                MsgBox("Sólido: Buffer = " & rb.ToString())
                            End If
                            'Vericicar se contem XDATA Móvel
                            If rb.ToString().Contains("(1001,DOMUS)(1000,") Then
                                ' The XData is searched through its text dump, where each item
                                ' prints as (code,value). llin becomes everything after the DOMUS
                                ' marker, so it starts at the DOMUS string value.
                                llin = rb.ToString().Substring(rb.ToString().IndexOf("(1001,DOMUS)(1000,") + "(1001,DOMUS)(1000,".Length)
                                ' Everything up to the first ")" is taken. Example: a dump ending
                                ' "(1001,DOMUS)(1000,lateral;M1;...)" gives conduta
                                ' "lateral;M1;...".
                                conduta = llin.Substring(0, llin.IndexOf(")"))

                                ' Layout of the solid's DOMUS value, split on ";": 0 Parte, 1
                                ' Movel, 2 Ch, 3 Fex, 4 Fin, 5-8 F1-F4, 9 outros, 11 rota, 12
                                ' flagMat, 13 RevBordas, 14 DescriPeca, 15 Borda2, 16 Largura, 17
                                ' Profundidade, 18 Espessura. Field 10 is never read. Trailing
                                ' fields may be missing and keep their reset values.
                                PecaOriginal = Split(conduta, ";")
                                ' Field 0 always exists after Split, even for an empty value, so
                                ' Parte can be read without a count check.
                                Parte = PecaOriginal(0)
                                Dim cont As Integer = PecaOriginal.Count
                                ' Worktops and backsplashes jump to proxPeca, which lies past the
                                ' progress update, so they are not counted in the progress bar.
                                If cont > 1 Then
                                    ' With more than one field, Parte is tested. With a single
                                    ' field, the whole value is tested, and that is the same text
                                    ' as Parte. Both paths compare after LCase, so "Tampo" also
                                    ' jumps.
                                    If LCase(Parte) = "tampo" Or LCase(Parte) = "espelho" Then
                                        GoTo proxPeca
                                    End If
                                Else
                                    If LCase(conduta) = "tampo" Or LCase(conduta) = "espelho" Then
                                        GoTo proxPeca
                                    End If
                                End If
                                If cont > 1 Then
                                    ' For solids Modulo takes the Movel field. It is the key for
                                    ' the group dictionary lookup and for matching ListaModulos
                                    ' further down.
                                    Movel = PecaOriginal(1)
                                    Modulo = Movel
                                    ' Fields 2 to 9 are read only when there are at least ten
                                    ' fields. With fewer, Ch, the F slots, Fex, Fin and outros
                                    ' keep the reset values from the top of the solid branch.
                                    If cont > 9 Then
                                        Ch = PecaOriginal(2)
                                        Fex = PecaOriginal(3)
                                        Fin = PecaOriginal(4)
                                        F1 = PecaOriginal(5)
                                        F2 = PecaOriginal(6)
                                        F3 = PecaOriginal(7)
                                        F4 = PecaOriginal(8)
                                        ' Non-numeric text counts as 0, and numeric text is
                                        ' converted on assignment.
                                        If Not IsNumeric(PecaOriginal(9)) Then
                                            outros = 0
                                        Else
                                            outros = PecaOriginal(9)
                                        End If
                                        ' Each later field is read only when the split has enough
                                        ' entries. "cont > 11" means index 11 exists, so a value
                                        ' cut short after field 10 leaves rota at 0.
                                        If cont > 11 Then
                                            If Not IsNumeric(PecaOriginal(11)) Then 'Rota
                                                rota = 0
                                            Else
                                                rota = PecaOriginal(11)
                                            End If
                                        End If
                                        If cont > 12 Then
                                            If Not IsNumeric(PecaOriginal(12)) Then 'FlagMat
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
                                            ' DescriPeca is kept as raw text. It ends up as the
                                            ' last column of the part row.
                                            DescriPeca = PecaOriginal(14)
                                        End If
                                        If cont > 15 Then
                                            If Not IsNumeric(PecaOriginal(15)) Then
                                                Borda2 = 0
                                            Else
                                                Borda2 = PecaOriginal(15)
                                            End If
                                        End If
                                        If cont > 16 Then
                                            If Not IsNumeric(PecaOriginal(16)) Then
                                                Largura = 0.0
                                            Else
                                                Largura = PecaOriginal(16)
                                            End If
                                        Else
                                            ' Missing or non-numeric size fields become 0.0. Any
                                            ' solid with ten or more fields therefore replaces the
                                            ' previous solid's sizes here.
                                            Largura = 0.0
                                        End If
                                        If cont > 17 Then
                                            If Not IsNumeric(PecaOriginal(17)) Then
                                                Profundidade = 0.0
                                            Else
                                                Profundidade = PecaOriginal(17)
                                            End If
                                        Else
                                            Profundidade = 0.0
                                        End If
                                        If cont > 18 Then
                                            If Not IsNumeric(PecaOriginal(18)) Then 'Espessura
                                                Espessura = 0.0
                                            Else
                                                Espessura = PecaOriginal(18)
                                            End If
                                        Else
                                            Espessura = 0.0
                                        End If

                                        ' Line feeds are removed because these values go into
                                        ' one-line rows in listapecas.txt.
                                        Ch = LTrim(RTrim(Ch)).Replace(vbLf, "")
                                        Fex = LTrim(RTrim(Fex)).Replace(vbLf, "")
                                        Fin = LTrim(RTrim(Fin)).Replace(vbLf, "")
                                        F1 = LTrim(RTrim(F1)).Replace(vbLf, "")
                                        F2 = LTrim(RTrim(F2)).Replace(vbLf, "")
                                        F3 = LTrim(RTrim(F3)).Replace(vbLf, "")
                                        F4 = LTrim(RTrim(F4)).Replace(vbLf, "")
                                        ' Nothing in the solid layout fills travessa or pux, so
                                        ' for solids both stay empty after this trim.
                                        travessa = LTrim(RTrim(travessa)).Replace(vbLf, "")
                                        pux = LTrim(RTrim(pux)).Replace(vbLf, "")
                                    End If
                                    ' Comparing with Nothing treats it as an empty string, so a
                                    ' blank Movel also becomes "IRREGULAR". This only happens when
                                    ' the value had at least two fields.
                                    If Trim(Movel) = Nothing Then Movel = "IRREGULAR"

                                End If
                            End If

                            ' For solids Tabela is not reset per entity, so without tipoaju the
                            ' previous entity's Tabela is used.
                            If rb.ToString().Contains("tipoaju") Then
                                ' Same extraction as for DOMUS: the value after the tipoaju
                                ' marker, up to the first ")".
                                llin = rb.ToString().Substring(rb.ToString().IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)

                                conduta = llin.Substring(0, llin.IndexOf(")"))
                                flagAju = True
                                ' Tabela is trimmed because it is written into the part row and
                                ' handed to UpdateOutrosPecas and AplicaMatUpdate.
                                Tabela = Trim(conduta)
                            End If

                            If rb.ToString().Contains("FERRAGENS") Then
                                ' The FERRAGENS value is cut out the same way. flagFerr then keeps
                                ' the second rebuild step below from running for this solid.
                                llin = rb.ToString().Substring(rb.ToString().IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)

                                conduta = llin.Substring(0, llin.IndexOf(")"))
                                flagFerr = True

                                ' Entries of the FERRAGENS value are separated by "|". The test
                                ' below only checks whether the whole value is blank, not how many
                                ' entries there are.
                                contFerragens = Split(conduta, "|")

                                Dim contfer As Integer = contFerragens.Count
                                ' For solids the list is rebuilt only when the stored value is
                                ' blank and outros is 0. A non-empty stored list is left as it is.
                                If (Trim(conduta) = "") And outros = 0 Then
                                    ' UpdateOutrosPecas receives Parte as the piece code, plus
                                    ' tipomovel, Largura and Espessura as they stand before the
                                    ' extents are measured. Its result becomes both StrFerragens
                                    ' and the new FERRAGENS value.
                                    nvalxdata = UpdateOutrosPecas(Parte, Tabela, tipomovel, Largura, Espessura)
                                    StrFerragens = nvalxdata
                                    ' Assigning XData replaces only the data of the applications
                                    ' named in the buffer. The DOMUS and tipoaju data on the solid
                                    ' stay as they were.
                                    rb3 = New ResultBuffer(
                                    New TypedValue(1001, "FERRAGENS"),
                                    New TypedValue(1000, nvalxdata))
                                    ' Assigning XData needs the solid open for write, which holds
                                    ' because the loop opens every entity ForWrite.
                                    Solido.XData = rb3
                                End If
                            End If

                            If flagFerr = False And outros = 0 Then 'Esta opção quando não contem FERRAGENS, mas contem outros itens deve ser ajustada
                                ' The application name must be in the RegApp table before XData
                                ' under it can be assigned. The branch at 320 does not need this
                                ' because the entity already carries FERRAGENS.
                                AddRegAppTableRecord(MAIN_TRANS, "FERRAGENS")
                                ' This second rebuild uses the same call as the blank case above.
                                ' Any solid with outros 0 therefore ends up with a FERRAGENS list,
                                ' whether it had none or an empty one.
                                nvalxdata = UpdateOutrosPecas(Parte, Tabela, tipomovel, Largura, Espessura)
                                StrFerragens = nvalxdata
                                rb3 = New ResultBuffer(
                                        New TypedValue(1001, "FERRAGENS"),
                                        New TypedValue(1000, nvalxdata))
                                ' After this, StrFerragens holds the rebuilt list for this solid,
                                ' whichever of the two paths produced it.
                                Solido.XData = rb3
                            End If

                            ' Only these Parte values produce a part row. Any other value leaves
                            ' Peca empty and the solid adds nothing.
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
                                ' The comparison is case-sensitive, unlike the LCase tests above,
                                ' so a Parte such as "Lateral" or "Prateleira" gives no row.
                                Case Else
                                    Peca = ""
                            End Select
                            If Peca <> "" Then
                                ' For solids the piece code is Parte itself. It is written into
                                ' the row and passed to AplicaMatUpdate.
                                CodPeca = Peca
                                Lbdescri.Text = Movel & " - " & Peca
                                ' Bounds has no value for a solid without extents. Such a solid
                                ' gets its labels set but writes no row and gets no material
                                ' update.
                                If Solido.Bounds.HasValue Then


                                    Dim ucsentmod As Matrix3d 'Matriz do UCS do mosaico


                                    ' The solid's Ecs is applied to both corners of its bounds
                                    ' before the sizes are taken.
                                    ucsentmod = Solido.Ecs
                                    'Obtem os dados de largura (X), Profundidade(Y) e Altura
                                    '(Z)
                                    maxPt = Solido.Bounds.Value.MaxPoint.TransformBy(ucsentmod)
                                    ' Both corners are moved by the same matrix, so the
                                    ' differences below give the sizes in that frame. minPt is
                                    ' also kept as the position later moved into the module frame.
                                    maxX = maxPt.X
                                    maxY = maxPt.Y
                                    maxZ = maxPt.Z
                                    minPt = Solido.Bounds.Value.MinPoint.TransformBy(ucsentmod)
                                    minX = minPt.X
                                    minY = minPt.Y
                                    minZ = minPt.Z
                                    ' Both branches of each If give the same number, so La, Pr, Al
                                    ' and Largura, Profundidade, Espessura always end up as the
                                    ' extent sizes. The sizes read from XData fields 16 to 18 only
                                    ' count before this point, as in the UpdateOutrosPecas call.
                                    ' Example: min (0,0,0) and max (600,18,720) give La 600, Pr
                                    ' 18, Al 720.
                                    La = If(Largura <> maxX - minX, maxX - minX, Largura)
                                    Pr = If(Profundidade <> maxY - minY, maxY - minY, Profundidade)
                                    Al = If(Espessura <> maxZ - minZ, maxZ - minZ, Espessura)
                                    Largura = If(Largura <> maxX - minX, maxX - minX, Largura)
                                    Profundidade = If(Profundidade <> maxY - minY, maxY - minY, Profundidade)
                                    Espessura = If(Espessura <> maxZ - minZ, maxZ - minZ, Espessura)
                                    'Si,Al,Pr De acordo em salvar itens 
                                    pWidth = 0
                                    pHeight = 0
                                    Esp = 0
                                    ' EncEsp picks which of La, Pr and Al is the thickness. The
                                    ' Select below assigns width and height only when its result
                                    ' is exactly one of those three values.
                                    Esp = EncEsp(La, Pr, Al)

                                    ' The first Case equal to Esp wins, so when two sizes are
                                    ' equal, La is tested before Pr, and Pr before Al. The other
                                    ' two sizes become width and height. tipopeca records the axis
                                    ' taken as thickness: 1 X, 2 Y, 0 Z. If Esp matches none of
                                    ' them, width and height stay 0.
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
                                    ' Called with no arguments, so it works from the shared fields
                                    ' set so far. It runs after tipopeca and the sizes are known,
                                    ' and before the group lookup.
                                    UpdateEntityLayer()

                                    Try
                                        ' GRDICTIONARY(Modulo) throws when there is no group of
                                        ' that name. The Catch clears flagGroup and grp, so no
                                        ' earlier group is reused. An empty group description is
                                        ' filled with modDescri and written back.
                                        grp = MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite)
                                        ' GetTipoMovel runs only when the group lookup succeeded.
                                        ' When the dictionary lookup throws, tipomovel keeps the
                                        ' value from an earlier entity.
                                        tipomovel = GetTipoMovel(Modulo)
                                        If Not IsDBNull(grp) Then
                                            flagGroup = True
                                            If grp.Description = Nothing Then
                                                grp.UpgradeOpen()
                                                grp.Description = modDescri
                                                ' grDescri is cleared per entity, so it only holds
                                                ' the current group's description. The accessory
                                                ' section also reads it when naming a new module.
                                                grDescri = modDescri
                                            Else
                                                grDescri = grp.Description
                                            End If
                                        Else
                                            flagGroup = False
                                        End If
                                    Catch ex As Exception
                                        flagGroup = False
                                        grp = Nothing
                                    End Try
                                    ' Transformed extents can put the max point below the min
                                    ' point on an axis, so the sizes are made positive and rounded
                                    ' to two decimals.
                                    pWidth = Abs(Math.Round(pWidth, 2))
                                    pHeight = Abs(Math.Round(pHeight, 2))
                                    Esp = Abs(Math.Round(Esp, 2))


                                    ' Without a material in XData, rotation and flagMat are
                                    ' cleared and UpdateFromLayerGroup(0) is called instead.
                                    If Ch = "" Then
                                        rota = 0
                                        flagMat = 0

                                        Call UpdateFromLayerGroup(0)


                                    End If
                                    ' NewPt starts as the untransformed min corner. It stays there
                                    ' only when neither a listed module nor a group supplies a
                                    ' frame.
                                    NewPt = minPt
                                    'Ajuste em 3D a partir do grupo 21/02/2016  ------------------INICIO---------------------

                                    If Not IsNothing(grp) Then
                                        ' A module already in ListaModulos supplies its stored
                                        ' Ecs, so every piece of a module is placed in the same
                                        ' frame. The match is case-insensitive and ignores
                                        ' surrounding spaces. Only the first piece of a new group
                                        ' pays for GetExtents over all the group's entities.
                                        Dim ListGrp = ListaModulos
                                        Dim auxgrp = ListGrp.Find(Function(c)
                                                                      Return LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo)))
                                                                  End Function)
                                        If Not IsNothing(auxgrp) Then
                                            NewPt = minPt.TransformBy(auxgrp.Ecs.Inverse)
                                        Else
                                            Dim ids As ObjectId()
                                            ids = grp.GetAllEntityIds()
                                            ' GrEcs and pGroupAtual stay set after this entity.
                                            ' The block branch and the creation of an accessory
                                            ' module read GrEcs later.
                                            GrEcs = GetExtents(ids, "")
                                            pGroupAtual = Modulo
                                            NewPt = minPt.TransformBy(GrEcs.Inverse)
                                        End If

                                    Else
                                        ' Without a group object, only a module already listed can
                                        ' supply a frame. Otherwise NewPt keeps the raw min
                                        ' corner.
                                        Dim ListGrp = ListaModulos
                                        Dim auxgrp = ListGrp.Find(Function(c)
                                                                      Return LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo)))
                                                                  End Function)
                                        If Not IsNothing(auxgrp) Then
                                            NewPt = minPt.TransformBy(auxgrp.Ecs.Inverse)
                                        Else
                                            If Not IsNothing(grp) Then
                                                Dim ids As ObjectId()
                                                ids = grp.GetAllEntityIds()
                                                GrEcs = GetExtents(ids, "")
                                                pGroupAtual = Modulo
                                                NewPt = minPt.TransformBy(GrEcs.Inverse)
                                            End If
                                        End If
                                    End If
                                    ' The layer entry is added before the module entry. A False
                                    ' from AddOrGetPartModulo then skips the row and the material
                                    ' update, but the solid still counts toward progress.
                                    AddOrGetPartLayer()

                                    '------------------FIM-----------------------

                                    If AddOrGetPartModulo() = False Then GoTo proximo

                                    ' Solid row columns: Movel, width, height, thickness, piece,
                                    ' layer, handle, 0, Ch, Fex, Fin, F1-F4, outros, Tabela, rota,
                                    ' flagMat, RevBordas, DescriPeca. Decimal commas become dots
                                    ' so they do not add columns.
                                    registro = Movel & "," & pWidth.ToString.Replace(",", ".") & "," & pHeight.ToString.Replace(",", ".") & "," & Esp.ToString.Replace(",", ".") & "," & Peca & "," & idlayer & "," & idHand & "," & 0 & _
                                    "," & Ch & "," & Fex & "," & Fin & "," & F1 & "," & F2 & "," & F3 & "," & F4 & "," & outros & "," & Tabela & "," & rota & "," & flagMat & "," & RevBordas & "," & DescriPeca
                                    ' The row is written before AplicaMatUpdate runs. An exception
                                    ' inside AplicaMatUpdate therefore still leaves this row in
                                    ' the file that the Catch closes.
                                    sw1.WriteLine(registro)
                                    '####################################################################
                                    AplicaMatUpdate(Movel, Peca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, travessa, pux, _
                                                    pospux, qtdtravess, pWidth, pHeight, Esp, ENTIDADE)
                                End If
                            End If

                        End If
                    ElseIf TypeOf ENTIDADE Is BlockReference Then
                        ' The BlockReference is kept in the shared blkref field, and its handle,
                        ' layer and object id are captured for the row columns.
                        blkref = ENTIDADE
                        idHand = blkref.Handle.ToString()
                        idlayer = blkref.Layer.ToString()
                        id = blkref.Id.ToString
                        blkrefnovo = Nothing
                        ' The attribute collection holds ObjectIds. Each attribute is opened
                        ' through the transaction in the loop below.
                        attCol = blkref.AttributeCollection
                        ' rb0 is the block's XData, read later only when the block is not a rail.
                        rb0 = blkref.XData
                        rb1 = New ResultBuffer()
                        nvalxdata = ""
                        flagPorta = False
                        CPorta = ""
                        ' Modulo is cleared so a block without a NOME attribute has an empty
                        ' module. With an empty module, the block goes to the accessory section.
                        Modulo = ""
                        Ch = ""
                        Ch2 = ""
                        F1 = ""
                        F2 = ""
                        F3 = ""
                        F4 = ""
                        Fin = ""
                        Fex = ""
                        outros = 0
                        bName = blkref.Name
                        ' Unlike solids, blocks clear Tabela. Only the block's own tipoaju value
                        ' can set it.
                        Tabela = ""
                        rota = 0
                        flagMat = 0
                        RevBordas = 0
                        DescriPeca = ""
                        Borda2 = 0
                        travessa = ""
                        pux = ""
                        pospux = 0
                        qtdtravess = 0
                        tipopeca = 0
                        tipoPta = 0
                        XdataAju = String.Empty
                        XdataString = String.Empty
                        XdataCorr = String.Empty
                        XdataFerr = String.Empty
                        ' Only remembered here, for the UCS step after the loop.
                        If bName = "insercao" Then
                            insercao = ENTIDADE
                        Else
                            'Leitura de atributos do bloco
                            erroLocal = "Leitura de atributos"
                            ' Attribute tags are matched only in all-upper or all-lower case.
                            For i As Integer = 0 To (attCol.Count - 1)
                                ' Attributes are opened for write because NOME and CODIGO text may
                                ' be rewritten in place, and those changes are kept on commit.
                                Dim attRef As AttributeReference = MAIN_TRANS.GetObject(attCol.Item(i), OpenMode.ForWrite)
                                If attRef.Tag = "NOME" Or attRef.Tag = "nome" Then
                                    If bName = "rede" Then
                                        ' For "rede" blocks an empty NOME is filled with "MODULO"
                                        ' first. The rule further down does the same for every
                                        ' block.
                                        If attRef.TextString = "" Then attRef.TextString = "MODULO"
                                    End If
                                    Modulo = attRef.TextString
                                    If bName.Length > 2 Then
                                        ' Blocks named "np..." or "fre..." must belong to a module
                                        ' name starting with "np". Otherwise the attribute itself
                                        ' is rewritten to "npb". Module names of two characters or
                                        ' fewer are left alone.
                                        If bName.Substring(0, 2) = "np" Or bName.Substring(0, 3) = "fre" Then
                                            If Modulo.Length > 2 Then
                                                ' The module prefix test uses LCase, but the block
                                                ' name tests are case-sensitive. Example: block
                                                ' "npa" with NOME "M12" gets "npb" written into the
                                                ' attribute, while NOME "NP5" is kept.
                                                If LCase(Modulo.Substring(0, 2)) <> "np" Then
                                                    attRef.TextString = "npb"
                                                    Modulo = "npb"
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Any block whose NOME ends up empty gets "MODULO" written
                                    ' into the attribute. After this step Modulo is not empty for
                                    ' a block that has NOME.
                                    If Modulo = "" Then
                                        attRef.TextString = "MODULO"
                                        Modulo = "MODULO"
                                    End If
                                    flagAttribNome = True
                                End If
                                If attRef.Tag = "CODIGO" Or attRef.Tag = "codigo" Then
                                    ' These replacements are written into the attribute, so the
                                    ' drawing keeps the new codes after Commit.
                                    If attRef.TextString.Contains("ptptcracd") Then
                                        ' Replace acts on every occurrence inside the text.
                                        ' Example: "ptptcracd;M2" is written back as
                                        ' "ptinttot_td;M2", and the ";M2" part is then available
                                        ' to the door split.
                                        attRef.TextString = attRef.TextString.Replace("ptptcracd", "ptinttot_td")
                                    End If

                                    If attRef.TextString.Contains("ptintinfracd") Then
                                        attRef.TextString = attRef.TextString.Replace("ptintinfracd", "ptintinf_id")
                                    End If
                                    If attRef.TextString.Contains("ptintinfrace") Then
                                        attRef.TextString = attRef.TextString.Replace("ptintinfrace", "ptintinf_ie")
                                    End If

                                    If attRef.TextString.Contains("fechrac") Then
                                        ' A code that is exactly "fechrac" becomes "sarrafo", one
                                        ' of the codes for which InsertBlk is not called.
                                        attRef.TextString = attRef.TextString.Replace("fechrac", "sarrafo")

                                    End If
                                    ' CodPeca is set only when the block has a CODIGO attribute.
                                    ' flagAttribCodigo lets the check below tell whether the value
                                    ' came from this block.
                                    CodPeca = attRef.TextString
                                    flagAttribCodigo = True
                                End If
                                If attRef.Tag = "LARGURA" Or attRef.Tag = "largura" Then
                                    ' The attribute text is assigned as it stands. The rail branch
                                    ' later applies CDbl to La, and SetDimSize and EncEsp receive
                                    ' all three values.
                                    La = attRef.TextString
                                    flagAttribLarg = True
                                End If
                                If attRef.Tag = "ALTURA" Or attRef.Tag = "altura" Then
                                    Al = attRef.TextString
                                    flagAttribAltu = True
                                End If
                                If attRef.Tag = "PROFUNDIDADE" Or attRef.Tag = "profundidade" Then
                                    Pr = attRef.TextString
                                    flagAttribProf = True

                                End If
                                ' Keeps the form and progress bar responsive during long attribute
                                ' loops.
                                Application.DoEvents()
                            Next
                            '---- Peças 2D - Inicio
                            If CodPeca <> "" And LCase(CodPeca) <> "fer" And bName <> "rede" And LCase(bName) <> "espelho" Then
                                ' Rail blocks and rail codes skip the attribute check. They can
                                ' carry on to the module and row steps without all five
                                ' attributes.
                                If bName <> "trilhoinf" And bName <> "trilhosup" And CodPeca <> "triptcsup" And CodPeca <> "triptcinf" Then
                                    If flagAttribNome = False Or flagAttribCodigo = False Or flagAttribLarg = False Or flagAttribAltu = False Or flagAttribProf = False Then GoTo acessorio
                                End If

                                erroLocal = "Verificação se é porta / gaveta"
                                ' A block with no module is treated as an accessory. No part row
                                ' is written for it.
                                If Modulo <> "" Then
                                    'Verificar se pertence a uma Porta
                                    '----------------------------------
                                    If bName.Length > 2 And Modulo.Length > 2 Then
                                        ' bName is longer than two characters here, so
                                        ' Substring(0, 3) has the characters it needs.
                                        ' Modulo.Substring(0, 2) is covered the same way.
                                        If bName.Substring(0, 2) = "np" Or bName.Substring(0, 3) = "fre" Or Modulo.Substring(0, 2) = "np" Then
                                            ' CPorta keeps the module text as it was before the
                                            ' ";" split below changes Modulo. GetTipoPorta later
                                            ' receives this value.
                                            CPorta = Modulo
                                            flagPorta = True
                                        Else
                                            flagPorta = False
                                        End If
                                    Else
                                        flagPorta = False
                                    End If
                                    If CodPeca <> "" And flagPorta = True Then
                                        ' A door code may carry its real module after ";".
                                        ' Example: "ptabrir_id;M3" gives code "ptabrir_id" and
                                        ' module "M3".
                                        contlista3 = CodPeca.Split(";"c)
                                        ' Without a ";" in the code, the code and module stay as
                                        ' they are.
                                        If contlista3.Count > 1 Then
                                            CodPeca = contlista3(0)
                                            Modulo = contlista3(1)
                                        End If
                                    End If
                                Else
                                    GoTo acessorio
                                End If

                                ' Block sizes come from the scale factors. SetDimSize later
                                ' receives them together with La, Pr and Al.
                                Largura = blkref.ScaleFactors.X
                                Profundidade = blkref.ScaleFactors.Y
                                Espessura = blkref.ScaleFactors.Z
                                ' BlockReference.Rotation is in radians. It is only read later to
                                ' choose tipopeca for basepis and roda-teto blocks.
                                Rotation = blkref.Rotation

                                ' The rename happens after the door test and before the row is
                                ' built, so rows carry "sapateira".
                                If CodPeca = "sapin" Then
                                    CodPeca = "sapateira"
                                End If

                                Lbdescri.Text = Modulo & " - " & CodPeca
                                If flagMsg Then
                                    MsgBox("Item: " & Modulo & " - " & CodPeca & " - " & La & " - " & Al & " - " & Pr)
                                End If
                                erroLocal = "Verificação de grupo"
                                If Not IsNothing(Modulo) Then

                                    ' Names starting with "np" are door pseudo-modules and are
                                    ' never looked up as groups.
                                    Dim flagGroup2 As Boolean = False
                                    If Modulo.Length > 2 Then
                                        If LCase(Modulo.Substring(0, 2)) <> "np" Then flagGroup2 = True
                                    Else
                                        ' Names of one or two characters are looked up whatever
                                        ' their first letters are. An empty name is not looked up
                                        ' at all.
                                        If Modulo.Length > 0 Then flagGroup2 = True
                                    End If
                                    If flagGroup2 Then
                                        Try
                                            ' Same lookup as for solids, but this Catch only
                                            ' clears flagGroup and leaves grp as it was.
                                            grp = MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite)
                                            tipomovel = GetTipoMovel(Modulo)
                                            If Not IsDBNull(grp) Then
                                                flagGroup = True

                                                If grp.Description = Nothing Then
                                                    grp.UpgradeOpen()
                                                    grp.Description = modDescri
                                                    grDescri = modDescri
                                                Else
                                                    grDescri = grp.Description
                                                End If
                                            Else
                                                flagGroup = False
                                            End If
                                        Catch ex As Exception
                                            flagGroup = False
                                        End Try
                                    Else
                                        flagGroup = False
                                    End If
                                Else
                                    flagGroup = False
                                End If
                                If flagMsg Then MsgBox("Passou Get Modulo/Group")
                                ' The rail length comes from La, rounded to two decimals, made
                                ' positive and multiplied by 10. Example: La 120.456 gives 120.46
                                ' and then 1204.6.
                                If CodPeca = "trilhoinf" Or CodPeca = "triptcinf" Then
                                    BaseTrilhoInf = Math.Round(Abs(CDbl(La)), 2) * 10
                                    codAcc = "trilhoinf"
                                    descAcc = "Trilho Inferior"
                                    ' 7 is also the Tipo the accessory section gives a rail that
                                    ' has no matching material.
                                    tipoAcc = 7
                                    valorAcc = 0.0F
                                    handleAcc = idHand
                                    layerAcc = idlayer
                                    ' Only one rail entry is kept per module and side. A second
                                    ' rail of the same side replaces Largura with its own length
                                    ' instead of adding to it.
                                    Dim juntTri = ListaTrilhos.Find(Function(T)
                                                                        Return T.Modulo = Modulo And T.Tipo = "inf"
                                                                    End Function)
                                    ' The first rail of a side for a module creates the entry,
                                    ' with Largura set to the stored length, for example 1204.6.
                                    If IsNothing(juntTri) Then
                                        Dim atriInf As New Trilhos
                                        With atriInf
                                            .Modulo = Modulo
                                            .Codigo = codAcc
                                            .Descricao = descAcc
                                            .Tipo = "inf"
                                            .Largura = BaseTrilhoInf
                                        End With
                                        ListaTrilhos.Add(atriInf)
                                    Else
                                        juntTri.Largura = BaseTrilhoInf
                                        codAcc = juntTri.Codigo
                                        descAcc = juntTri.Descricao
                                    End If
                                ElseIf CodPeca = "trilhosup" Or CodPeca = "triptcsup" Then
                                    ' The upper rail mirrors the lower one. Its length goes to
                                    ' BaseTrilhoSup and into a "sup" entry keyed by module.
                                    BaseTrilhoSup = Math.Round(Abs(CDbl(La)), 2) * 10
                                    codAcc = "trilhosup"
                                    descAcc = "Trilho Superior"
                                    tipoAcc = 7
                                    valorAcc = 0.0F
                                    handleAcc = idHand
                                    layerAcc = idlayer
                                    Dim juntTri = ListaTrilhos.Find(Function(T)
                                                                        Return T.Modulo = Modulo And T.Tipo = "sup"
                                                                    End Function)
                                    If IsNothing(juntTri) Then
                                        Dim atriInf As New Trilhos
                                        With atriInf
                                            .Modulo = Modulo
                                            .Codigo = codAcc
                                            .Descricao = descAcc
                                            .Tipo = "sup"
                                            .Largura = BaseTrilhoSup
                                        End With
                                        ListaTrilhos.Add(atriInf)
                                    Else
                                        juntTri.Largura = BaseTrilhoSup
                                        codAcc = juntTri.Codigo
                                        descAcc = juntTri.Descricao
                                    End If
                                Else
                                    If flagMsg Then MsgBox("Passou Is Trilhos")
                                    ' Rail blocks skip all the XData reading, so their material
                                    ' fields stay at the reset values. Their empty Ch later sends
                                    ' them to UpdateFromLayerGroup(0).
                                    If Not IsNothing(rb0) Then
                                        erroLocal = "XData Tabela"
                                        ' Tabela was cleared for this block, so it is non-empty
                                        ' only when the block carries tipoaju.
                                        If rb0.ToString().Contains("tipoaju") Then
                                            llin = rb0.ToString().Substring(rb0.ToString().IndexOf("(1001,tipoaju)(1000,") + "(1001,tipoaju)(1000,".Length)

                                            conduta = llin.Substring(0, llin.IndexOf(")"))
                                            flagAju = True
                                            Tabela = Trim(conduta)
                                        End If

                                        If flagMsg Then MsgBox("Passou XData Tabela")

                                        erroLocal = "XData Dados da peça"
                                        ' The block's piece data lives under DOMUS_ORCA_NOME, not
                                        ' under DOMUS as for solids. It is cut out with the same
                                        ' marker-to-")" rule.
                                        If rb0.ToString().Contains("DOMUS_ORCA_NOME") Then
                                            llin = rb0.ToString().Substring(rb0.ToString().IndexOf("(1001,DOMUS_ORCA_NOME)(1000,") + "(1001,DOMUS_ORCA_NOME)(1000,".Length)

                                            conduta = llin.Substring(0, llin.IndexOf(")"))
                                            ' The whole value is kept in XdataString before the
                                            ' split, for code that needs the stored text rather
                                            ' than the parsed fields.
                                            XdataString = conduta

                                            If flagMsg Then MsgBox("Content XData peça: " & vbNewLine & conduta)
                                            ' Split always returns at least one element, so a
                                            ' short value just fails the field-count test below.
                                            contlista = Split(conduta, ";")
                                            ' All three conditions must hold: the whole value, the
                                            ' code and the block name. Such a block jumps to
                                            ' proximo, so unlike solid worktops it still counts
                                            ' toward progress.
                                            If (LCase(Trim(conduta)) = "tampo" Or LCase(Trim(conduta)) = "espelho") And _
                                               (LCase(Trim(CodPeca)) = "tampo" Or LCase(Trim(CodPeca)) = "espelho") And _
                                               LCase(bName).Contains("espelho") Then
                                                GoTo proximo
                                            End If

                                            ' The block layout is one position lower than the
                                            ' solid layout: 1 Ch, 2 Fex, 3 Fin, 4-7 F1-F4, 8
                                            ' outros, 10 rota, 11 flagMat, 12 RevBordas, 13
                                            ' DescriPeca, 14 Borda2, 15 travessa, 16 pux, 17
                                            ' pospux, 18 qtdtravess. Fields 0 and 9 are never
                                            ' read, and nothing is taken unless there are at least
                                            ' nine fields.
                                            If contlista.Count > 8 Then
                                                ' Ch through F4 take the raw field text. Trimming
                                                ' and line-feed removal follow once all fields have
                                                ' been read.
                                                Ch = contlista(1)
                                                Fex = contlista(2)
                                                Fin = contlista(3)
                                                F1 = contlista(4)
                                                F2 = contlista(5)
                                                F3 = contlista(6)
                                                F4 = contlista(7)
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
                                                    ' travessa and pux are read only from block values.
                                                    ' The solid layout has no such fields.
                                                    travessa = contlista(15)
                                                End If
                                                If contlista.Count > 16 Then
                                                    pux = contlista(16)
                                                End If
                                                If contlista.Count > 17 Then
                                                    If Not IsNumeric(contlista(17)) Then
                                                        pospux = 0
                                                    Else
                                                        ' pospux later decides which edge slots the handle
                                                        ' fills and how many handle profile rows are
                                                        ' written. A non-numeric value gives 0, which fills
                                                        ' nothing.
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
                                        If flagMsg Then MsgBox("Passou XData Dados da peça")

                                        erroLocal = "XData Corrediça"
                                        ' The slide data uses its own CORR marker. Only the text
                                        ' before the first ")" is read.
                                        If rb0.ToString().Contains("(1001,CORR)(1000,") Then
                                            llin = rb0.ToString().Substring(rb0.ToString().IndexOf("(1001,CORR)(1000,") + "(1001,CORR)(1000,".Length)

                                            conduta = llin.Substring(0, llin.IndexOf(")"))
                                            flagCorr = True
                                            ' The CORR value is ":"-separated, and only the part
                                            ' before the first ":" is the slide code. Example:
                                            ' "ABC4550:2" gives CodCorr "ABC4550", and XdataCorr
                                            ' keeps the whole trimmed value.
                                            arrCorr = Trim(conduta).Split(":"c)
                                            CodCorr = arrCorr(0)

                                            XdataCorr = Trim(conduta)
                                            ' The price lookup runs only for codes longer than two
                                            ' characters, and only when flagMat is 0.
                                            If CodCorr.Length > 2 And flagMat = 0 Then
                                                ' The last two characters of the slide code are its
                                                ' scale, and the rest is the slide code. Example:
                                                ' "ABC4550" splits into "ABC45" and 50. Non-numeric
                                                ' last characters fail the Single conversion and end
                                                ' the run through the outer Catch.
                                                Dim CodigoCorr As String = CodCorr.Substring(0, CodCorr.Length - 2)
                                                Dim EscalaCorr As Single = CodCorr.Substring(CodCorr.Length - 2)

                                                Call GetCorredica(CodigoCorr, EscalaCorr, CodCorr, descCorr, valCorr, qtdCorr, valTotalCorr)
                                            End If
                                        End If
                                        If flagMsg Then MsgBox("Passou XData Corrediça")

                                        erroLocal = "XData Ferragens"
                                        ' The block's FERRAGENS value is found with the full
                                        ' marker, so an application name that merely contains the
                                        ' word does not match.
                                        If rb0.ToString().Contains("(1001,FERRAGENS)(1000,") Then
                                            llin = rb0.ToString().Substring(rb0.ToString().IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)

                                            conduta = llin.Substring(0, llin.IndexOf(")"))
                                            flagFerr = True

                                            contFerragens = Split(conduta, "|")

                                            Dim contfer As Integer = contFerragens.Count
                                            ' Unlike solids, a block with outros 0 always has its
                                            ' FERRAGENS rebuilt, even when the stored list is not
                                            ' empty. With outros set, the stored list is kept as
                                            ' it is.
                                            If outros = 0 Then
                                                ' For blocks, UpdateOutrosPecas receives CodPeca
                                                ' with La and Al. Solids pass Parte with Largura and
                                                ' Espessura.
                                                nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, tipomovel, La, Al)
                                                If nvalxdata <> "" Then
                                                    ' The slide is appended as one more "|"-separated
                                                    ' entry with twelve ";" fields. The "|" is only
                                                    ' added when UpdateOutrosPecas returned a list.
                                                    ' descCorr, valCorr, qtdCorr and valTotalCorr are
                                                    ' not reset per entity, so with flagMat not 0 they
                                                    ' keep earlier values.
                                                    nvalxdata += If(flagCorr = True, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";NENHUM;0;0;0;0;0;0", Nothing)
                                                Else
                                                    ' With no other items, the slide entry becomes the
                                                    ' whole value, with no leading "|". Example: a slide
                                                    ' alone gives
                                                    ' "code;desc;value;qty;total;NENHUM;0;0;0;0;0;0".
                                                    nvalxdata += If(flagCorr = True, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";NENHUM;0;0;0;0;0;0", Nothing)
                                                End If
                                                StrFerragens = nvalxdata
                                                XdataFerr = StrFerragens
                                                rb3 = New ResultBuffer(
                                                New TypedValue(1001, "FERRAGENS"),
                                                New TypedValue(1000, XdataFerr))
                                                blkref.XData = rb3
                                            Else
                                                ' With outros set, StrFerragens takes the stored
                                                ' text unchanged, and the block's XData is not
                                                ' touched.
                                                StrFerragens = conduta
                                            End If
                                        Else
                                            flagFerr = False
                                        End If

                                        If flagFerr = False And outros = 0 Then 'Esta opção quando não contem FERRAGENS, mas contem outros itens deve ser ajustada
                                            ' FERRAGENS is registered before the first write under
                                            ' that name. A block that already carries it takes the
                                            ' branch above and skips this step.
                                            AddRegAppTableRecord(MAIN_TRANS, "FERRAGENS")
                                            nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, tipomovel, La, Al)
                                            If nvalxdata <> "" Then
                                                nvalxdata += If(flagCorr = True, "|" & CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";NENHUM;0;0;0;0;0;0", Nothing)
                                            Else
                                                nvalxdata += If(flagCorr = True, CodCorr & ";" & descCorr & ";" & valCorr & ";" & qtdCorr & ";" & valTotalCorr & ";NENHUM;0;0;0;0;0;0", Nothing)
                                            End If

                                            StrFerragens = nvalxdata
                                            XdataFerr = StrFerragens
                                            rb3 = New ResultBuffer(
                                            New TypedValue(1001, "FERRAGENS"),
                                            New TypedValue(1000, XdataFerr))
                                            blkref.XData = rb3
                                        End If
                                        If flagMsg Then MsgBox("Passou XData Ferragens")

                                    End If
                                    If flagMsg Then MsgBox("Passou Xdata Total")
                                    'atualização do material

                                    pWidth = 0
                                    pHeight = 0
                                    Esp = 0

                                    erroLocal = "Obter dimensões"
                                    ' Runs before EncEsp, so the thickness choice sees La, Pr and
                                    ' Al as they are after SetDimSize.
                                    SetDimSize(La, Pr, Al, Largura, Profundidade, Espessura, bName, "")


                                    ' Same Case order as for solids. For basepis and roda-teto
                                    ' blocks, tipopeca is later overridden by rotation.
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

                                    'Manipulando Layers
                                    erroLocal = "Verificação de Layer"
                                    ' The same layer step as for solids, run after the sizes and
                                    ' tipopeca are known.
                                    UpdateEntityLayer()
                                    If flagMsg Then MsgBox("Passou Layer ")

                                    ' Split always returns at least one element, so a name without
                                    ' "$" is kept whole in blknome.
                                    contlista2 = bName.Split("$"c)
                                    blknome = contlista2(0)
                                    erroLocal = "Verificação se é para atualizar bloco"
                                    Select Case flagPorta
                                        Case True
                                            ' Doors only get their door type here. InsertBlk is
                                            ' never called for them.
                                            tipoPta = GetTipoPorta(CPorta, DescriPeca)
                                        Case False
                                            ' Blocks named in this list and in the next condition
                                            ' fall through empty branches, so InsertBlk is not
                                            ' called for them.
                                            If blkref.Name = "caj5" Or blkref.Name = "gv" Or blkref.Name = "gvi" Or blkref.Name = "gviacrilico" Or blkref.Name = "gviacrilicogav" Or _
                                               blkref.Name = "gvicomum" Or blkref.Name = "gvicomum2" Or blkref.Name = "gvicomum2gav" Or blkref.Name = "gvicomumgav" Or blkref.Name = "gvii" Or _
                                               blkref.Name = "xsap2" Or blkref.Name = "xsap3" Or blkref.Name = "gviretapux" Or blkref.Name = "gviretapuxgav" Or _
                                               blkref.Name = "gviretavidro" Or blkref.Name = "gviretavidrogav" Or blkref.Name = "gvividro" Or blkref.Name = "sapin" Or _
                                               blkref.Name = "ledhor" Or blkref.Name = "ledver" Then

                                            ElseIf blkref.Name = "basepis" Or blkref.Name = "box" Or LCase(blkref.Name) = "latgvid" Or LCase(blkref.Name) = "latgvie" Or _
                                                   LCase(blkref.Name) = "trasgvi" Or LCase(blkref.Name) = "cfgvi" Or LCase(blkref.Name) = "fdgvi" Or LCase(blkref.Name) = "espelho" Or _
                                                   CodPeca = "sarrafo" Or CodPeca = "ESPELHO" Or CodPeca = "espelho" Or LCase(blkref.Name) = "rede" Then

                                            Else
                                                ' Any other block whose name starts with "np", in
                                                ' any case, also skips InsertBlk by jumping to
                                                ' JumpNp.
                                                If blkref.Name.Length > 2 Then
                                                    If LCase(blkref.Name.Substring(0, 2)) = "np" Then
                                                        GoTo JumpNp
                                                    End If
                                                End If
                                                erroLocal = "Atualizar bloco"
                                                ' A False result aborts the whole transaction,
                                                ' discarding every change made so far in this run.
                                                ' The method then returns without writing the
                                                ' totals.
                                                If InsertBlk() = False Then
                                                    ' Abort is called explicitly, and the Using block
                                                    ' then disposes the transaction and the lock. The
                                                    ' files are closed here because Exit Sub bypasses
                                                    ' the closing code after the loop. The in-memory
                                                    ' lists keep what was added up to this block.
                                                    MAIN_TRANS.Abort()
                                                    sw1.Close()
                                                    sw3.Close()
                                                    sw4.Close()
                                                    Exit Sub
                                                End If
                                            End If
                                    End Select
' Every block that passed the door and InsertBlk step arrives here, whether InsertBlk ran or not.
JumpNp:
                                    If flagMsg Then MsgBox("Passou Insert")
                                    'Atualização de escala
                                    Dim plPos1 As Point3d 'Ponto base do bloco
                                    ' plPos1 starts as the block's world position. It is moved
                                    ' into the module frame below when a frame is found.
                                    plPos1 = blkref.Position
                                    pWidth = Abs(Math.Round(pWidth, 2))
                                    pHeight = Abs(Math.Round(pHeight, 2))
                                    Esp = Abs(Math.Round(Esp, 2))

                                    erroLocal = "Material da peça"
                                    ' Blocks also clear outros here, unlike solids.
                                    If Ch = "" Then
                                        rota = 0
                                        flagMat = 0
                                        outros = 0
                                        If flagMsg Then MsgBox("Material Chapa vazio: Aplicar conforme a tabela")
                                        Call UpdateFromLayerGroup(0)

                                    End If
                                    If flagMsg Then MsgBox("Obteve material conforme a tabela")

                                    erroLocal = "Posições em 3D"

                                    ' As for solids, a listed module supplies its Ecs. A group not
                                    ' yet listed computes GrEcs from all its entities, and only
                                    ' that case charges the per-area services.
                                    If Not IsNothing(grp) Then

                                        Dim auxgrp = ListaModulos.Find(Function(c)
                                                                           Return LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo)))
                                                                       End Function)
                                        If Not IsNothing(auxgrp) Then
                                            ' GrEcs takes the listed module's frame, and it stays
                                            ' set for later entities until something replaces it.
                                            GrEcs = auxgrp.Ecs
                                            plPos1 = blkref.Position.TransformBy(GrEcs.Inverse)
                                            ' Counts the pieces met for an already listed module,
                                            ' after the count was restarted at 1 on that module's
                                            ' first piece.
                                            Modcount += 1
                                        Else
                                            ' Modcount restarts at 1 for a module met for the
                                            ' first time and grows for each later piece of an
                                            ' already listed module.
                                            Modcount = 1
                                            ' Every entity of the group is handed to GetExtents,
                                            ' which returns the frame kept in GrEcs.
                                            Dim ids As ObjectId()
                                            ids = grp.GetAllEntityIds()
                                            'Busca os dados da matriz de ucs do grupo
                                            GrEcs = GetExtents(ids, "")
                                            pGroupAtual = Modulo
                                            plPos1 = blkref.Position.TransformBy(GrEcs.Inverse)
                                            Dim M2x As Single
                                            ' Per-area figure for the module, the product of ScX
                                            ' and ScZ each divided by 100. Example: ScX 200 and
                                            ' ScZ 250 give 2 × 2.5 = 5. It is charged only when
                                            ' the module is not yet in ListaModulos, so each
                                            ' module is charged once and not once per piece.
                                            M2x = (ScX / 100) * (ScZ / 100)
                                            ' ValM2Modulo is already cleared at the top of the
                                            ' loop. Clearing it again here makes it carry only
                                            ' this new module's charge from the steps below.
                                            ValM2Modulo = 0
                                            ' servUsi is the Tipo 3 (CTFAB) record created at the
                                            ' start. With tipocalc 0 or 4 it accumulates M2x ×
                                            ' tm2. Example: 5 × 1.5 = 7.5, with 7.5 × ganhohora in
                                            ' QtdUtilizada2. The money goes into ValM2Modulo only
                                            ' when custohora is positive.
                                            Dim servUsi = ListaServicos.Find(Function(s)
                                                                                 Return s.Tipo = 3
                                                                             End Function)
                                            If Not IsNothing(servUsi) Then
                                                If tipocalc = 0 Or tipocalc = 4 Then
                                                    If tm2 > 0 Then
                                                        servUsi.QtdUtilizada += M2x * tm2
                                                        servUsi.QtdUtilizada2 += M2x * tm2 * ganhohora
                                                        If custohora > 0 Then
                                                            ValM2Modulo += (custohora + ganhohora) * (M2x * tm2)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' The Tipo 4 (SM2) record always accumulates the area.
                                            ' Its value is added to ValM2Modulo only with tipocalc
                                            ' 0 or 3. So tipocalc 0 charges both time and area.
                                            ' Example: custom2 10 and ganhom2 2 over 5 add 60.
                                            Dim servMetro = ListaServicos.Find(Function(s)
                                                                                   Return s.Tipo = 4
                                                                               End Function)
                                            If Not IsNothing(servMetro) Then
                                                servMetro.QtdUtilizada += M2x
                                                servMetro.QtdUtilizada2 += M2x * ganhom2
                                                If tipocalc = 0 Or tipocalc = 3 Then
                                                    If custom2 > 0 Or ganhom2 > 0 Then
                                                        ValM2Modulo += (custom2 + ganhom2) * M2x
                                                    End If
                                                End If

                                            End If
                                        End If
                                    Else
                                        ' Without a group object, only a listed module moves
                                        ' plPos1. Otherwise plPos1 stays at the world position and
                                        ' Modcount is unchanged.
                                        Dim auxgrp = ListaModulos.Find(Function(c)
                                                                           Return LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(Modulo)))
                                                                       End Function)
                                        If Not IsNothing(auxgrp) Then
                                            GrEcs = auxgrp.Ecs
                                            plPos1 = blkref.Position.TransformBy(GrEcs.Inverse)
                                            Modcount += 1
                                        End If
                                    End If

                                    ' The block's point is only resolved when cobrarsusinagem is
                                    ' 1, otherwise it is the origin.
                                    If cobrarsusinagem = 1 Then
                                        ' Uses whatever GrEcs holds after the step above, together
                                        ' with xaxis, yaxis and the piece code.
                                        NewPt = getUcsPointFromBlock(blkref, GrEcs, xaxis, yaxis, CodPeca)
                                    Else
                                        ' With cobrarsusinagem not 1, every block gets the origin
                                        ' as its point.
                                        NewPt = New Point3d(0, 0, 0)
                                    End If

                                    'ALTERAÇÕES DE 06/08
                                    If bName.Contains("baseprat") Then
                                    ElseIf bName.Contains("basepis") Then
                                        ' Any non-zero rotation gives tipopeca 1, and an unrotated
                                        ' block gives 2. This replaces the value chosen from
                                        ' EncEsp.
                                        If Rotation <> 0 Then tipopeca = 1 Else tipopeca = 2
                                    ElseIf bName.Contains("roda-teto") Then
                                        If Rotation <> 0 Then tipopeca = 1 Else tipopeca = 2
                                    ElseIf bName.Contains("base") Then
                                        If CodPeca = "prateleira" Then
                                        Else
                                        End If
                                    ElseIf bName.Contains("topo") Then
                                        If tipopeca = 2 Then
                                        Else
                                        End If
                                    ElseIf bName.Contains("fundo") Or bName.Contains("FUNDO") Then
                                    ElseIf bName.Contains("333333333333i") And CodPeca <> "tamburato" Then
                                    ElseIf bName.Contains("333333333333") And CodPeca <> "tamburato" Then
                                        ' " Esq." is appended only when it is not already present,
                                        ' so a description that already carries the suffix is not
                                        ' extended again. "laterali" codes and "tamburato" are
                                        ' left alone.
                                        If Not DescriPeca.Contains("Esq.") And CodPeca <> "laterali" Then
                                            DescriPeca += " Esq."
                                        End If
                                    ElseIf bName.Contains("lat99999999") Then
                                        If Not DescriPeca.Contains("Esq.") Then
                                            ' Same suffix rule, without the "laterali" and
                                            ' "tamburato" exceptions.
                                            DescriPeca += " Esq."
                                        End If
                                    ElseIf bName.Contains("222222222222") And CodPeca <> "tamburato" Then
                                    ElseIf bName.Contains("latgarraf") Then
                                    ElseIf bName.Contains("444444444444") And CodPeca <> "tamburato" Then
                                    ElseIf bName.Contains("travessa") Then
                                    ElseIf bName.Contains("111111111111") And CodPeca <> "tamburato" Then
                                        ' Blocks of this name pattern get " Dir." unless it is
                                        ' already present, and "tamburato" is excluded.
                                        If Not DescriPeca.Contains("Dir.") Then
                                            DescriPeca += " Dir."
                                        End If
                                    ElseIf flagPorta = True Then
                                        If CodPeca = "ptabrir_id" Or CodPeca = "ptabrir_sd" Or CodPeca = "ptabrir_td" Or _
                                           CodPeca = "ptbasc_id" Or CodPeca = "ptbasc_sd" Or CodPeca = "ptbasc_td" Or _
                                           CodPeca = "gaveta" Then

                                        Else

                                        End If
                                    ElseIf bName.Contains("trasgvi") Then
                                    ElseIf bName.Contains("cfgvi") Then
                                    ElseIf bName.Contains("latgvie") Then
                                        If Not DescriPeca.Contains("Esq.") Then
                                            DescriPeca += " Esq."
                                        End If
                                    ElseIf bName.Contains("latgvid") Then
                                        If Not DescriPeca.Contains("Dir.") Then
                                            DescriPeca += " Dir."
                                        End If
                                    ElseIf bName.Contains("fdgvi") Then
                                    End If

                                    If flagMsg Then MsgBox("Definiu ponto base")
                                    'Confere se o grupo do layer está na lista
                                    erroLocal = "Adicionar grupo de layer na lista"
                                    ' As for solids, the layer entry comes first. A False from
                                    ' AddOrGetPartModulo skips the material update and every row
                                    ' for this block.
                                    AddOrGetPartLayer()
                                    erroLocal = "Adicionar peça na lista"
                                    If AddOrGetPartModulo() = False Then GoTo proximo
                                    If flagMsg Then MsgBox("Passou Set Listas")

                                    'Aplica os materiais visualmente
                                    erroLocal = "Atualizar material visualmente"
                                    ' The block itself is passed as the entity. The handle slots
                                    ' are filled only after this call.
                                    AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, travessa, pux, _
                                                        pospux, qtdtravess, pWidth, pHeight, Esp, blkref)
                                    If flagMsg Then MsgBox("Passou Set Materiais")

                                    ' Handle filling runs after AplicaMatUpdate. The edge slots it
                                    ' fills reach the part row and the profile rows below, but not
                                    ' AplicaMatUpdate.
                                    If pux <> "" Then
                                        Dim juntPuxador = ListaMateriais.Find(Function(F)
                                                                                  Return F.Codigo = pux
                                                                              End Function)
                                        If Not IsNothing(juntPuxador) Then
                                            If juntPuxador.Tipo = 8 Then
                                                ' A handle material of Tipo 8 fills only edge slots
                                                ' that are still empty, so existing edge materials
                                                ' are kept. pospux 1 fills F1, 2 fills F2 and 3
                                                ' fills both F3 and F4. For 4 the slot depends on
                                                ' the code suffix: _sd, _id or _td take F3, and _se,
                                                ' _ie or _te take F4.
                                                Select Case pospux
                                                    Case 1
                                                        If F1 = "" Then
                                                            F1 = pux
                                                        End If
                                                    Case 2
                                                        If F2 = "" Then
                                                            F2 = pux
                                                        End If
                                                    ' Example: pospux 4 with code "ptabrir_sd" and F3
                                                    ' empty puts pux in F3. With "ptabrir_se" it goes to
                                                    ' F4, and a code with neither suffix fills nothing.
                                                    Case 4
                                                        If CodPeca.Contains("_sd") Or CodPeca.Contains("_id") Or CodPeca.Contains("_td") Then
                                                            If F3 = "" Then
                                                                F3 = pux
                                                            End If
                                                        Else
                                                            If CodPeca.Contains("_se") Or CodPeca.Contains("_ie") Or CodPeca.Contains("_te") Then
                                                                If F4 = "" Then
                                                                    F4 = pux
                                                                End If
                                                            End If
                                                        End If
                                                    ' Case 3 fills both side slots, each only if it is
                                                    ' still empty.
                                                    Case 3

                                                        If F3 = "" Then
                                                            F3 = pux
                                                        End If
                                                        If F4 = "" Then
                                                            F4 = pux
                                                        End If
                                                End Select
                                            End If
                                        End If

                                        ' The block row has the same columns as the solid row, but
                                        ' with the object id in the eighth column and the sizes
                                        ' formatted with two decimals.
                                        registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & CSng(Esp).ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                        "," & Ch & "," & Fex & "," & Fin & "," & F1 & "," & F2 & "," & F3 & "," & F4 & "," & outros & "," & Tabela & "," & rota & "," & flagMat & "," & RevBordas & "," & DescriPeca
                                        ' Both branches build the row the same way. Only the edge
                                        ' slots filled by the handle step can differ.
                                        sw1.WriteLine(registro)
                                    Else
                                        registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & CSng(Esp).ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                        "," & Ch & "," & Fex & "," & Fin & "," & F1 & "," & F2 & "," & F3 & "," & F4 & "," & outros & "," & Tabela & "," & rota & "," & flagMat & "," & RevBordas & "," & DescriPeca
                                        sw1.WriteLine(registro)
                                    End If

                                    ' Each edge slot is looked up by exact code in ListaMateriais.
                                    ' A slot whose code is missing from the list writes no profile
                                    ' row.
                                    If F1 <> "" Then
                                        Dim juntF1 = ListaMateriais.Find(Function(F)
                                                                             Return F.Codigo = F1
                                                                         End Function)
                                        If Not IsNothing(juntF1) Then
                                            ' Edge slots whose material is Tipo 5 add a separate
                                            ' profile row. F1 and F2 take the width as length, F3
                                            ' and F4 the height. Height and thickness are 0, and
                                            ' the code goes in the Ch column.
                                            If juntF1.Tipo = 5 Then 'verificar
                                                ' The profile row keeps the column count of the part
                                                ' row. The code sits in the Ch column, the next six
                                                ' columns are empty, rota is written as 0, and the
                                                ' description gets a position suffix.
                                                registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                            "," & juntF1.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. SUP."
                                                sw1.WriteLine(registro)
                                            End If
                                        End If
                                    End If

                                    If F2 <> "" Then
                                        Dim juntF2 = ListaMateriais.Find(Function(F)
                                                                             Return F.Codigo = F2
                                                                         End Function)
                                        If Not IsNothing(juntF2) Then
                                            If juntF2.Tipo = 5 Then 'verificar
                                                registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                            "," & juntF2.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. INF."
                                                sw1.WriteLine(registro)
                                            End If
                                        End If
                                    End If

                                    If F3 <> "" Then
                                        Dim juntF3 = ListaMateriais.Find(Function(F)
                                                                             Return F.Codigo = F3
                                                                         End Function)
                                        If Not IsNothing(juntF3) Then
                                            If juntF3.Tipo = 5 Then 'verificar
                                                ' Side profiles, F3 and F4, are measured along
                                                ' pHeight. Top and bottom, F1 and F2, use pWidth.
                                                registro = Modulo & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                            "," & juntF3.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. ESQ."
                                                sw1.WriteLine(registro)
                                            End If
                                        End If
                                    End If

                                    If F4 <> "" Then
                                        Dim juntF4 = ListaMateriais.Find(Function(F)
                                                                             Return F.Codigo = F4
                                                                         End Function)
                                        If Not IsNothing(juntF4) Then
                                            If juntF4.Tipo = 5 Then 'verificar
                                                registro = Modulo & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                            "," & juntF4.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. DIR."
                                                sw1.WriteLine(registro)
                                            End If
                                        End If
                                    End If

                                    ' The handle material is looked up again by exact code. Only
                                    ' Tipo 8 materials produce handle profile rows.
                                    If pux <> "" Then
                                        Dim juntPuxador = ListaMateriais.Find(Function(F)
                                                                                  Return F.Codigo = pux
                                                                              End Function)
                                        If Not IsNothing(juntPuxador) Then
                                            If juntPuxador.Tipo = 8 Then
                                                ' One handle profile row per handle: pospux 1 and 2
                                                ' use the width as length, 4 uses the height, and 3
                                                ' writes two height rows. Other pospux values write
                                                ' none.
                                                Select Case pospux
                                                    Case 1, 2
                                                        registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                        "," & juntPuxador.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. PUXADOR."
                                                        sw1.WriteLine(registro)
                                                    Case 4
                                                        registro = Modulo & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                        "," & juntPuxador.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. PUXADOR."
                                                        sw1.WriteLine(registro)
                                                    Case 3
                                                        registro = Modulo & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                        "," & juntPuxador.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. PUXADOR."
                                                        sw1.WriteLine(registro)
                                                        ' The second row is identical to the first, so
                                                        ' pospux 3 records two lengths of pHeight for the
                                                        ' handle.
                                                        registro = Modulo & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & 0.0F.ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id & _
                                                        "," & juntPuxador.Codigo & "," & "," & "," & "," & "," & "," & "," & outros & "," & Tabela & "," & 0 & "," & flagMat & "," & RevBordas & "," & DescriPeca & " PERF. PUXADOR."
                                                        sw1.WriteLine(registro)
                                                End Select
                                            End If
                                        End If
                                    End If
                                    ' Listed parts skip the accessory section, so one block never
                                    ' produces both a part row and an accessory entry.
                                    GoTo fimBloco
                                End If
                            End If
' Reached by blocks missing attributes, by blocks with no module, and by blocks that fail the code
' and name test above. Listed parts jump past to fimBloco.
acessorio:
                            ' Helper, annotation and table blocks named here are never recorded as
                            ' accessories.
                            If bName <> "rede" And bName <> "pared" And bName <> "asanca" And Not bName.Contains("nporta") And bName <> "dmsla" And _
                               bName <> "referencia2" And bName <> "modulado" And bName <> "insercao" And bName <> "an" And _
                               bName <> "tabela-0" And bName <> "tabela-1" And bName <> "tabela-2" And bName <> "tabela-3" And bName <> "tabela-4" And _
                               bName <> "tabela-5" And bName <> "tabela-6" And bName <> "tabela-7" And bName <> "tabela-8" And bName <> "tabela-9" And _
                               bName <> "tabela-10" And bName <> "AVE_RENDER" And bName <> "AVE_GLOBAL" Then
                                ' The accessory takes the block's own handle and layer, overriding
                                ' values a rail branch may have set.
                                handleAcc = blkref.Handle.ToString()
                                layerAcc = blkref.Layer
                                ' gr is the module key used below to find or create the
                                ' accessory's module.
                                gr = FindGroup(blkref, db, grDescri, pGroup)
                                Largura = blkref.ScaleFactors.X
                                Profundidade = blkref.ScaleFactors.Y
                                Espessura = blkref.ScaleFactors.Z
                                ' For this block the accessory name is the first nested block
                                ' reference. With none, nomeAcc stays empty.
                                If bName = "rodiziodomus" Then
                                    ' The block definition is opened read-only, since only its
                                    ' contents are scanned.
                                    Dim btrRodizio As BlockTableRecord = blkref.BlockTableRecord.GetObject(OpenMode.ForRead)
                                    For Each subId As ObjectId In btrRodizio
                                        Dim subEnt As Entity = MAIN_TRANS.GetObject(subId, OpenMode.ForRead)
                                        If TypeOf subEnt Is BlockReference Then
                                            Dim subRef As BlockReference = subEnt
                                            ' The first nested block reference found names the
                                            ' accessory, and the scan stops there.
                                            nomeAcc = subRef.Name
                                            Exit For
                                        End If
                                    Next
                                Else
                                    nomeAcc = bName
                                End If
                                ' Rails are accepted even without a matching material, and fall
                                ' back to the generic rail description with value 0.
                                If SetMat(nomeAcc, False) Or CodPeca = "trilhoinf" Or CodPeca = "trilhosup" Or CodPeca = "triptcsup" Or CodPeca = "triptcinf" Then
                                    ' SetMat runs for every accessory, rails included, because
                                    ' VB's Or evaluates both sides. The material is then looked up
                                    ' by the exact name in ListaMateriais.
                                    Dim matAcc = ListaMateriais.Find(Function(M)
                                                                         Return M.Codigo = nomeAcc
                                                                     End Function)
                                    If Not IsNothing(matAcc) Then
                                        codAcc = matAcc.Codigo
                                        descAcc = matAcc.Descricao
                                        tipoAcc = matAcc.Tipo
                                        valorAcc = matAcc.Valor
                                    Else
                                        ' The fallback uses CodPeca as the code, so a rail without
                                        ' a material is listed under its rail code.
                                        codAcc = CodPeca
                                        descAcc = "Trilho"
                                        tipoAcc = 7
                                        valorAcc = 0.0F
                                    End If
                                    Dim baseAcc As Single = 0
                                    ' Base quantity of the accessory. Tipo 7 rails use the stored
                                    ' rail length, and other Tipo 7 codes stay 0. Tipo 11 uses the
                                    ' largest scale factor, times 10 unless tipoexp is "cm".
                                    ' Example: scales (120, 5, 5) give 1200, or 120 in "cm". On a
                                    ' tie the X scale is used, and any other Tipo counts as 1.
                                    If tipoAcc = 7 Or tipoAcc = 11 Then
                                        If tipoAcc = 7 Then
                                            Select Case CodPeca
                                                Case "trilhoinf", "triptcinf"
                                                    ' BaseTrilhoInf is already ten times the rounded La,
                                                    ' so dividing by 10 in "cm" mode gives the rounded
                                                    ' length back. Example: 1204.6 gives 120.46.
                                                    baseAcc = BaseTrilhoInf / If(tipoexp = "cm", 10, 1)
                                                Case "trilhosup", "triptcsup"
                                                    baseAcc = BaseTrilhoSup / If(tipoexp = "cm", 10, 1)
                                            End Select
                                        Else
                                            If Largura > Profundidade And Largura > Espessura Then
                                                baseAcc = Largura * If(tipoexp = "cm", 1, 10)
                                            ElseIf Profundidade > Largura And Profundidade > Espessura Then
                                                baseAcc = Profundidade * If(tipoexp = "cm", 1, 10)
                                            ElseIf Espessura > Largura And Espessura > Profundidade Then
                                                baseAcc = Espessura * If(tipoexp = "cm", 1, 10)
                                            Else
                                                baseAcc = Largura * If(tipoexp = "cm", 1, 10)
                                            End If
                                        End If
                                    Else
                                        baseAcc = 1
                                    End If
                                    ' The module is matched to gr ignoring case and surrounding
                                    ' spaces, the same rule the part steps use for Modulo.
                                    Dim modAcc = ListaModulos.Find(Function(c)
                                                                       Return LTrim(RTrim(LCase(c.Codigo))) = LTrim(RTrim(LCase(gr)))
                                                                   End Function)
                                    If Not IsNothing(modAcc) Then
                                        Dim pecaAcc As New Pecas
                                        With pecaAcc
                                            .Numero = modAcc.Pecas.Count
                                            .Handle = handleAcc
                                            .Codigo = codAcc
                                            .Descricao = "ACESSORIO"
                                            ' Base carries baseAcc, the quantity, and Esp carries
                                            ' valorAcc, the material value.
                                            .Base = baseAcc
                                            .Altura = 0
                                            .Esp = valorAcc
                                            .Layer = layerAcc
                                            .Ch = String.Empty
                                            .Rex = String.Empty
                                            .Rin = String.Empty
                                            .F1 = String.Empty
                                            .F2 = String.Empty
                                            .F3 = String.Empty
                                            .F4 = String.Empty
                                            ' Outros is 1 on every accessory entry, and all the
                                            ' edge and material slots are empty.
                                            .Outros = 1
                                            .Rota = 0
                                            .FlagMat = 0
                                            .RevBordas = 0
                                            .Tipo = tipoAcc
                                            ' X0, Y0 and Z0 take the shared minX, minY and minZ,
                                            ' which are last set by a solid's extents.
                                            .X0 = minX
                                            .Y0 = minY
                                            .Z0 = minZ
                                            .Borda2 = 0
                                            .Travessa = String.Empty
                                            .Puxador = String.Empty
                                            .PosPuxador = 0
                                            .QtTravessas = 0
                                            ' The later assignment wins, so accessories always end
                                            ' with Numero -1.
                                            .Numero = -1
                                        End With
                                        modAcc.Pecas.Add(pecaAcc)
                                    Else
                                        ' An accessory whose group is not yet a module starts a
                                        ' new module with quantity 1, using the current GrEcs.
                                        If grDescri = "" Then grDescri = "Acessórios avulsos"
                                        ' The new module is numbered by its position in
                                        ' ListaModulos, before it is added.
                                        Dim novoMod As New Modulos
                                        With novoMod
                                            .Numero = ListaModulos.Count
                                            .Codigo = gr
                                            .Descricao = grDescri
                                            .Tabela = Tabela
                                            ' The new module takes the current GrEcs, whichever
                                            ' module or group last set it.
                                            .Ecs = GrEcs
                                            .Quantidade = 1
                                        End With
                                        Dim novaPeca As New Pecas
                                        With novaPeca
                                            .Numero = novoMod.Pecas.Count
                                            .Handle = handleAcc
                                            .Codigo = codAcc
                                            .Descricao = "ACESSORIO"
                                            .Base = baseAcc
                                            .Altura = 0
                                            .Esp = valorAcc
                                            .Layer = layerAcc
                                            .Ch = String.Empty
                                            .Rex = String.Empty
                                            .Rin = String.Empty
                                            .F1 = String.Empty
                                            .F2 = String.Empty
                                            .F3 = String.Empty
                                            .F4 = String.Empty
                                            .Outros = 1
                                            .Rota = 0
                                            .FlagMat = 0
                                            .RevBordas = 0
                                            .Tipo = tipoAcc
                                            .X0 = minX
                                            .Y0 = minY
                                            .Z0 = minZ
                                            .Borda2 = 0
                                            .Travessa = String.Empty
                                            .Puxador = String.Empty
                                            .PosPuxador = 0
                                            .QtTravessas = 0
                                            .Numero = -1
                                        End With
                                        novoMod.Pecas.Add(novaPeca)
                                        ' Later accessories with the same gr find this module
                                        ' through Find and are added to it instead of creating
                                        ' another.
                                        ListaModulos.Add(novoMod)
                                    End If
                                End If
                            End If
' Listed parts land here directly, so a block writes either part rows or one accessory entry,
' never both.
fimBloco:
                        End If
                    ElseIf TypeOf ENTIDADE Is DBText Then
                        ' Text entities produce no rows. A text whose content is one of the keys
                        ' below fills one order field from its DADOS XData.
                        Dim txtEnt As DBText = ENTIDADE
                        Dim valorDados As String = Nothing
                        Dim flagDados As Boolean = False
                        idlayer = ENTIDADE.Layer.ToString()
                        rb = txtEnt.XData
                        rb3 = New ResultBuffer()
                        ' The text content itself selects the field. The match is exact and
                        ' case-sensitive, and any other content reads nothing.
                        Select Case txtEnt.TextString
                            Case "pedido"
                                If Not IsNothing(rb) Then
                                    ' The value is the first 1000 string after a 1001 "DADOS"
                                    ' entry. Without one, valorDados stays Nothing and that is
                                    ' what the field receives.
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqped = valorDados
                            Case "cliente"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqclient = valorDados
                                ' The customer data is ";"-separated. Only the second field is
                                ' written to clienteatual.txt, and a value with no ";" writes
                                ' nothing.
                                Dim partesCliente As String() = If(arqclient, "").Split(";"c)
                                ' Example: the value "A;B;C" writes "B" to clienteatual.txt.
                                If partesCliente.Count > 1 Then
                                    nCliente = partesCliente(1)
                                    Dim arqAtual As String = My.Application.Info.DirectoryPath & "\" & "clienteatual.txt"
                                    ' The writer overwrites clienteatual.txt, so the last
                                    ' "cliente" text met in the walk decides its content.
                                    Dim swAtual As New System.IO.StreamWriter(arqAtual)
                                    swAtual.WriteLine(nCliente)
                                    swAtual.Close()
                                    ' Set only when a name was written. The check after the loop
                                    ' uses it to decide whether to blank the file.
                                    flagCliente = True
                                End If
                            ' flagDados and valorDados are declared with initial values inside the
                            ' loop, so each text entity starts its search fresh.
                            Case "contato"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqcontato = valorDados
                            Case "endereco"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqendereco = valorDados
                            Case "endereco2"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqendereco2 = valorDados
                            Case "endereco3"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqendereco3 = valorDados
                            Case "empresa"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqempresa = valorDados
                            Case "obs"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqobs = valorDados
                            Case "frete"
                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb
                                        If TypeOf tv.Value Is String Then
                                            If Trim(tv.TypeCode.ToString()) = "1001" And Trim(tv.Value) = "DADOS" Then
                                                flagDados = True
                                            ElseIf Trim(tv.TypeCode.ToString()) = "1000" And flagDados Then
                                                valorDados = tv.Value
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                arqfrete = valorDados
                        End Select
                    Else
                        ' Entities of any other type only clear flagMsg. They still pass through
                        ' proximo and count toward progress.
                        flagMsg = False
                    End If
' Entities that jump here through GoTo proximo are still counted. Only GoTo proxPeca goes past the
' count.
proximo:
                    If flagMsg Then MsgBox("Próximo item")
                    Prss += 1
                    ' Example: Prss 50 with Total 200 gives 25, shown as "25 %".
                    Percent = (Prss * 100) / Total
                    ' Prss counts every model-space entity reached, while Total comes from
                    ' GetParticularEntities, so the ratio can pass 100 and is clamped for the
                    ' progress bar.
                    If Percent > 100 Then Percent = 100
                    ' The clamp above keeps the value at or below 100 before it reaches the
                    ' progress bar.
                    Me.ProgressBar1.Value = Percent
                    LbPercent.Text = CInt(Percent) & " %"

                    ' Lets the form repaint and handle input between entities. Anything handled
                    ' here runs while the document lock and the transaction are still open.
                    Application.DoEvents()
' Only the worktop and backsplash solids jump here, past the progress update.
proxPeca:
                Next

                ' When no "cliente" text set flagCliente, the file is overwritten with an empty
                ' line. flagCliente is not reset in this method.
                If flagCliente = False Then
                    ' Blanking the file means a drawing without client data does not show the
                    ' client from an earlier run.
                    Dim arqcl As String = My.Application.Info.DirectoryPath & "\" & "clienteatual.txt"
                    Dim swcl = New System.IO.StreamWriter(arqcl)
                    swcl.WriteLine("")
                    swcl.Close()
                End If

                ' The last "insercao" block found sets the current UCS and the "domuscad" UCS
                ' record, which is created if missing and made active in the viewport.
                If Not IsNothing(insercao) Then 'Tratamento do UCS
                    ' Opened for write because the "domuscad" record may have to be added.
                    Dim ucsTab As UcsTable
                    ucsTab = MAIN_TRANS.GetObject(db.UcsTableId, OpenMode.ForWrite)

                    Dim ucsRec As UcsTableRecord
                    ' The record is looked up by name, so an existing "domuscad" UCS is updated
                    ' rather than duplicated.
                    If Not ucsTab.Has("domuscad") Then
                        ucsRec = New UcsTableRecord
                        ucsRec.Name = "domuscad"
                        ucsTab.Add(ucsRec)
                        MAIN_TRANS.AddNewlyCreatedDBObject(ucsRec, True)
                        ' The new record is fetched again through the transaction by name, and
                        ' that object is the one changed below.
                        ucsRec.Dispose()
                        ucsRec = MAIN_TRANS.GetObject(ucsTab("domuscad"), OpenMode.ForWrite)
                    Else
                        ucsRec = MAIN_TRANS.GetObject(ucsTab("domuscad"), OpenMode.ForWrite)
                    End If

                    Dim vptr As ViewportTableRecord
                    ' The active viewport is opened as a ViewportTableRecord so its UCS can be set
                    ' to the record.
                    vptr = MAIN_TRANS.GetObject(doc.Editor.ActiveViewportId, OpenMode.ForWrite)

                    ' Turns on the icon's at-origin setting and turns the UCS icon off in the
                    ' active viewport.
                    vptr.IconAtOrigin = True
                    vptr.IconEnabled = False
                    ' The current UCS is set from the insercao block's transform, so its origin is
                    ' the block's insertion point and its axes follow the block's rotation.
                    ed.CurrentUserCoordinateSystem = insercao.BlockTransform
                    ' The record copies origin and axes back from the editor's UCS rather than
                    ' from the block, so the saved record matches the UCS just set.
                    ucsRec.Origin = ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Origin
                    ucsRec.XAxis = ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Xaxis
                    ucsRec.YAxis = ed.CurrentUserCoordinateSystem.CoordinateSystem3d.Yaxis
                    vptr.SetUcs(ucsRec.ObjectId)


                End If

                ' Only here do the XData, attribute, layer, group and UCS changes of the run
                ' become permanent.
                MAIN_TRANS.Commit()
            End Using

            ' The files are closed only after the commit. An exception before this point goes to
            ' the Catch, which closes them instead.
            sw1.Close()
            sw1.Dispose()
            sw3.Close()
            sw3.Dispose()
            sw4.Close()
            sw4.Dispose()

            ' The totals and the material quantity check run outside the transaction, after the
            ' files are closed. An error in them is reported under these stage names.
            erroLocal = "Soma dos itens"
            ' The totals run after the walk so they see complete lists and closed files.
            Call SomaTudo()
            erroLocal = "Quantidade de materiais"
            ' Runs after SomaTudo, so it sees the lists with the totals already applied.
            Call VerificarQtdMats()
        Catch ex As Exception
            ' Each writer is closed only if it was created. An exception before the files were
            ' opened leaves them Nothing in a first run.
            If Not IsNothing(sw1) Then
                sw1.Close()
                sw1.Dispose()
            End If
            If Not IsNothing(sw3) Then
                sw3.Close()
                sw3.Dispose()
            End If
            If Not IsNothing(sw4) Then
                sw4.Close()
                sw4.Dispose()
            End If
            ' conexão is closed only on this error path. The normal path leaves it as it is.
            conexão.Close()

            ' The message shows the exception, its stack trace and erroLocal, so it names the last
            ' stage reached for the entity being processed.
            MsgBox("Atualizando: " & ex.Message & vbCr & ex.StackTrace & vbCr & vbCr & "Local: " & erroLocal, MsgBoxStyle.Exclamation)
        End Try


    End Sub

End Class
End Namespace
