' Keeps one material record per drawing layer and replaces a drawn part block with one loaded from
' a DWG file. The code works on shared module-level state such as ENTIDADE, the edge codes F1 to
' F4, and Ch, Fex and Fin. AddOrGetPartLayer adds a record for ENTIDADE's layer to ListaFrentes
' when flagPorta is set, or to ListaEstrutura otherwise; for a structure record that already
' exists, it only fills the empty slots. UpdateFromLayerGroup cleans up the current codes and then
' overwrites them from that layer's record, so parts on one layer take the materials recorded for
' it. InsertFile loads a DWG as a block definition, puts a reference to it in place of the given
' block, fills its attributes and attaches XData.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.IO
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ListagemPecas.Util
Imports Corte
Namespace Relatorios
Partial Module Globals



    'Variaveis do Make2

    Public Sub AddOrGetPartLayer()

        ' Fronts (flagPorta) and structural parts are cached in separate lists, both keyed by the
        ' layer name of ENTIDADE; only the first part seen on a layer creates a record.
        If flagPorta = True Then


            Dim LayP As Frentes = ListaFrentes.Find(Function(es) es.Layer = ENTIDADE.Layer)
            If IsNothing(LayP) Then

                ' Borda becomes the first non-empty edge in the order F1, F2, F3, F4. VB compares
                ' a string to Nothing as if it were "", so an edge holding "" counts as absent: F1
                ' = "" and F2 = "B7" give Borda = "B7". If all four edges are empty, Borda keeps
                ' the value of F1.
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

                ' SetMat receives 0 for the sheet, face, edge and crosspiece codes and 1 for the
                ' handle code pux, before the record is built from the same values.
                SetMat(Ch, 0)
                SetMat(Fex, 0)
                SetMat(Fin, 0)
                SetMat(Borda, 0)
                SetMat(travessa, 0)

                SetMat(pux, 1)

                ' TipoP starts empty and is passed to GetTipoPorta with CPorta; the returned value
                ' becomes the record's Tipo.
                Dim TipoP As String = ""

                Dim FrenteNew As New Frentes With {
                    .Esp = Esp,
                    .Layer = ENTIDADE.Layer,
                    .Ch = Ch,
                    .Rex = Fex,
                    .Rin = Fin,
                    .Borda = Borda,
                    .Travessa = travessa,
                    .RevBordas = RevBordas,
                    .Puxador = pux,
                    .Porta = CPorta,
                    .PosPuxador = pospux,
                    .QtTravessas = qtdtravess,
                    .Tipo = GetTipoPorta(CPorta, TipoP)
                    }

                ' Later calls for this layer find this record and skip creation, so the first
                ' part's codes define the layer.
                ListaFrentes.Add(FrenteNew)
                LayP = (FrenteNew)
            End If

            ' The message shows F1 to F4 as they came in, because this routine never changes them.
            If flagMsg = True Then MsgBox("Depois de Add Modulos (Frente) = " & CodPeca & vbCrLf & "Ch = " & Ch & ", Fex = " & Fex & ", Fin = " & Fin & ", F1 =" & F1 & ", F2 = " & F2 & ", F3 = " & F3 & ", F4 = " & F4)
        Else
            Dim LayG As Estruturas = ListaEstrutura.Find(Function(es) es.Layer = ENTIDADE.Layer)
            If IsNothing(LayG) Then

                Dim BordaGuia As String = Nothing
                Dim Guia As String = Nothing

                ' Which edge can act as the guide depends on which dimension Esp equals. For La,
                ' F3 is the guide (Guia) and BordaGuia is the last non-empty of F1, F2 and F4. For
                ' Al, F2 is the guide and BordaGuia is the last non-empty of F1, F3 and F4. For Pr
                ' there is no guide, and BordaGuia is the last non-empty of all four. If Esp
                ' matches none of these, both stay Nothing.
                Select Case Esp
                    Case La
                        'Se o compimento for o mesmo da largura da peça é a guia frontal

                        Guia = F3
                        'Primeiro procura guia lateral

                        If F1 <> Nothing Then BordaGuia = F1
                        ' Later edges overwrite earlier ones, so F1 = "A" and F4 = "B" leave
                        ' BordaGuia = "B".
                        If F2 <> Nothing Then BordaGuia = F2
                        If F4 <> Nothing Then BordaGuia = F4

                        ' When no other edge is banded, the guide's own code becomes the edge
                        ' code, and Borda2 then ends up 0 below.
                        If BordaGuia = Nothing Then BordaGuia = Guia

                        'Senão, procura guia frontal
                    Case Pr
                        If F1 <> Nothing Then BordaGuia = F1
                        If F2 <> Nothing Then BordaGuia = F2
                        If F3 <> Nothing Then BordaGuia = F3
                        If F4 <> Nothing Then BordaGuia = F4

                        ' Guia is never set in this case, so BordaGuia stays Nothing when all four
                        ' edges are empty.
                        If BordaGuia = Nothing Then BordaGuia = Guia

                    Case Al
                        'Se o compimento for o mesmo da altura da peça é a guia lateral

                        Guia = F2
                        'Primeiro procura guia lateral

                        If F1 <> Nothing Then BordaGuia = F1
                        If F3 <> Nothing Then BordaGuia = F3
                        If F4 <> Nothing Then BordaGuia = F4

                        If BordaGuia = Nothing Then BordaGuia = Guia

                End Select

                SetMat(Ch, 0)
                SetMat(Fex, 0)
                SetMat(Fin, 0)
                SetMat(BordaGuia, 0)
                SetMat(Guia, 0)


                Dim EstruturaNew As New Estruturas() With {
                                .Esp = Esp,
                                .Layer = ENTIDADE.Layer,
                                .Ch = Ch,
                                .Rex = Fex,
                                .Rin = Fin,
                                .F1 = BordaGuia
                                    }
                ' Borda2 = 1 marks a layer whose guide edge uses a different code from its other
                ' edges, and it is written both to the record and to the global. For example, Esp
                ' = La with F1 = "A", F3 = "G" and the rest empty gives Guia = "G" and BordaGuia =
                ' "A", so Borda2 = 1. With only F3 = "G", BordaGuia falls back to "G" and Borda2 =
                ' 0.
                If Guia = Nothing Or Guia = BordaGuia Then
                    EstruturaNew.Borda2 = 0
                    Borda2 = 0
                Else

                    If BordaGuia <> Guia And Guia <> Nothing Then
                        EstruturaNew.Borda2 = 1
                        Borda2 = 1
                    Else
                        EstruturaNew.Borda2 = 0
                        Borda2 = 0
                    End If
                End If
                ' The record's F1 holds the general edge code and its F2 holds the guide code;
                ' UpdateFromLayerGroup reads both back under those names.
                EstruturaNew.F2 = Guia
                EstruturaNew.RevBordas = RevBordas

                ListaEstrutura.Add(EstruturaNew)

            Else
                ' For a layer already recorded, the same selection is repeated, but it only fills
                ' record slots that are still empty, so the first non-empty codes seen on a layer
                ' stick. The record's Borda2 is not touched here.
                Dim BordaGuia As String = Nothing
                Dim Guia As String = Nothing

                Select Case Esp
                    Case La
                        'Se o compimento for o mesmo da largura da peça é a guia frontal

                        Guia = F3
                        'Primeiro procura guia lateral

                        If F1 <> Nothing Then BordaGuia = F1
                        If F2 <> Nothing Then BordaGuia = F2
                        If F4 <> Nothing Then BordaGuia = F4

                        If BordaGuia = Nothing Then BordaGuia = Guia

                        'Senão, procura guia frontal
                    Case Pr
                        If F1 <> Nothing Then BordaGuia = F1
                        If F2 <> Nothing Then BordaGuia = F2
                        If F3 <> Nothing Then BordaGuia = F3
                        If F4 <> Nothing Then BordaGuia = F4

                        If BordaGuia = Nothing Then BordaGuia = Guia

                    Case Al
                        'Se o compimento for o mesmo da altura da peça é a guia lateral

                        Guia = F2
                        'Primeiro procura guia lateral

                        If F1 <> Nothing Then BordaGuia = F1
                        If F3 <> Nothing Then BordaGuia = F3
                        If F4 <> Nothing Then BordaGuia = F4

                        If BordaGuia = Nothing Then BordaGuia = Guia

                End Select

                ' A slot is registered with SetMat only when it is actually filled, never for a
                ' value the record already had.
                If LayG.F1 = Nothing And BordaGuia <> Nothing Then
                    SetMat(BordaGuia, 0)
                    LayG.F1 = BordaGuia
                End If
                If LayG.F2 = Nothing And Guia <> Nothing Then
                    SetMat(Guia, 0)
                    LayG.F2 = Guia
                End If

            End If

            If flagMsg = True Then MsgBox("Depois de Add Modulos (Estrutura) = " & CodPeca & vbCrLf & "Ch = " & Ch & ", Fex = " & Fex & ", Fin = " & Fin & ", F1 =" & F1 & ", F2 = " & F2 & ", F3 = " & F3 & ", F4 = " & F4)

        End If


    End Sub


    Public Sub UpdateFromLayerGroup(ByVal flagTab As Integer)
        ' UpdateMatsPecas runs first with the part code, table, furniture type and all the
        ' material globals. The layer record applied below therefore takes precedence over
        ' whatever those globals hold after it.
        UpdateMatsPecas(CodPeca, Tabela, tipomovel, Ch, Fex, Fin, F1, F2, F3, F4, rota, flagMat, DescriPeca) ' TESTE DE GROOVE DA PECA


        ' LTrim and RTrim remove leading and trailing spaces, and Replace drops every line-feed
        ' character, so a code made only of spaces compares equal to "" in the tests below.
        Ch = LTrim(RTrim(Ch)).Replace(vbLf, "")
        Fex = LTrim(RTrim(Fex)).Replace(vbLf, "")
        Fin = LTrim(RTrim(Fin)).Replace(vbLf, "")
        F1 = LTrim(RTrim(F1)).Replace(vbLf, "")
        F2 = LTrim(RTrim(F2)).Replace(vbLf, "")
        F3 = LTrim(RTrim(F3)).Replace(vbLf, "")
        F4 = LTrim(RTrim(F4)).Replace(vbLf, "")
        travessa = LTrim(RTrim(travessa)).Replace(vbLf, "")
        pux = LTrim(RTrim(pux)).Replace(vbLf, "")

        ' With flagTab = 1 the routine stops after the cleanup, and the layer records are neither
        ' read nor changed.
        If flagTab = 1 Then
        ElseIf flagPorta = True Then

            Dim layp As Frentes = ListaFrentes.Find(Function(p) p.Layer = ENTIDADE.Layer)

            If Not IsNothing(layp) Then

                Ch = layp.Ch
                Fex = layp.Rex
                Fin = layp.Rin

                Borda = layp.Borda

                pux = layp.Puxador
                travessa = layp.Travessa

                ' Only edges banded on this part (non-empty) take the layer's Borda. Empty edges
                ' stay empty, which keeps the part's edge pattern while making its material the
                ' same across the layer.
                If F1 <> Nothing Then F1 = layp.Borda
                If F2 <> Nothing Then F2 = layp.Borda
                If F3 <> Nothing Then F3 = layp.Borda
                If F4 <> Nothing Then F4 = layp.Borda

            End If


        Else

            Dim LayG As Estruturas = ListaEstrutura.Find(Function(p) p.Layer = ENTIDADE.Layer)
            If Not IsNothing(LayG) Then

                Ch = LayG.Ch
                Fex = LayG.Rex
                Fin = LayG.Rin

                Dim flagBorda = 0
                ' The guide split applies only when the record has Borda2 = 1 and a non-empty
                ' guide code. tipopeca then picks the guide edge: 1 uses F3, 0 uses F2, and 2 has
                ' no guide, so every banded edge takes LayG.F1.
                If LayG.Borda2 = 1 And LayG.F2 <> "" Then
                    Borda2 = 1
                    Select Case tipopeca
                        Case 1
                            flagBorda = 0
                            ' If the record has no general edge code yet, the first non-empty edge
                            ' seeds LayG.F1, and each later edge in this case reads it back, so
                            ' within one part the first banded edge wins.
                            If F1 <> "" Then
                                If LayG.F1 <> "" Then
                                    F1 = LayG.F1
                                Else
                                    LayG.F1 = F1
                                End If

                            End If
                            If F2 <> "" Then
                                If LayG.F1 <> "" Then
                                    F2 = LayG.F1
                                Else
                                    LayG.F1 = F2
                                End If
                            End If
                            If F3 <> "" Then
                                ' In this case F3 is the guide, so it takes LayG.F2, which the
                                ' condition above guarantees is non-empty.
                                F3 = LayG.F2 'Não estava atualizando a F3 com a borda da guia superior
                            End If
                            If F4 <> "" Then
                                If LayG.F1 <> "" Then
                                    F4 = LayG.F1
                                Else
                                    LayG.F1 = F4
                                End If
                            End If
                        Case 2

                            flagBorda = 1
                            If F1 <> "" Then
                                If LayG.F1 <> "" Then
                                    F1 = LayG.F1
                                Else
                                    LayG.F1 = F1
                                End If
                            End If
                            If F2 <> "" Then
                                If LayG.F1 <> "" Then
                                    F2 = LayG.F1
                                Else
                                    LayG.F1 = F2
                                End If
                            End If
                            If F3 <> "" Then
                                If LayG.F1 <> "" Then
                                    F3 = LayG.F1
                                Else
                                    LayG.F1 = F3
                                End If
                            End If
                            If F4 <> "" Then
                                If LayG.F1 <> "" Then
                                    F4 = LayG.F1
                                Else
                                    LayG.F1 = F4
                                End If
                            End If


                        Case 0
                            flagBorda = 2
                            If F1 <> "" Then
                                If LayG.F1 <> "" Then
                                    F1 = LayG.F1
                                Else
                                    LayG.F1 = F1
                                End If
                            End If
                            If F2 <> "" Then
                                ' In this case the guide is F2, so it takes LayG.F2, while the
                                ' other banded edges follow LayG.F1.
                                F2 = LayG.F2
                            End If
                            If F3 <> "" Then
                                If LayG.F1 <> "" Then
                                    F3 = LayG.F1
                                Else
                                    LayG.F1 = F3
                                End If

                            End If
                            If F4 <> "" Then
                                If LayG.F1 <> "" Then
                                    F4 = LayG.F1
                                Else
                                    LayG.F1 = F4
                                End If

                            End If
                    End Select
                Else
                    ' Without a valid guide split, the global Borda2 is reset and the record's
                    ' guide slot is cleared, so every banded edge is treated alike.
                    Borda2 = 0
                    LayG.F2 = ""
                    If LayG.F1 <> "" Then
                        If F1 <> "" Then
                            F1 = LayG.F1
                        End If
                        If F2 <> "" Then
                            F2 = LayG.F1
                        End If
                        If F3 <> "" Then
                            F3 = LayG.F1
                        End If
                        If F4 <> "" Then
                            F4 = LayG.F1
                        End If
                    Else
                        ' Here the seeding order differs from the cases above. Each non-empty edge
                        ' overwrites LayG.F1, so the last banded edge in F1-to-F4 order wins: F1 =
                        ' "A" and F4 = "B" store "B". The part's own edge codes stay as they are.
                        If F1 <> "" Then
                            LayG.F1 = F1
                        End If
                        If F2 <> "" Then
                            LayG.F1 = F2
                        End If

                        If F3 <> "" Then
                            LayG.F1 = F3
                        End If
                        If F4 <> "" Then
                            LayG.F1 = F4
                        End If
                    End If

                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' Returns the new block reference on success. It returns the block passed in when dirfile does
    ''' not exist or an exception is caught. Although block is ByRef, it is never reassigned, so the
    ''' caller's variable keeps the original reference, which is erased on success.
    ''' </summary>
    Private Function InsertFile(ByVal dirfile As String, ByVal nome As String, ByRef block As BlockReference, ByVal atnome As String, ByVal atlarg As String, ByVal atalt As String, ByVal atprof As String, ByVal atcod As String,
                 ByVal Tabela As String, ByVal xdata As String) As BlockReference

        Dim retornoBlock As BlockReference = block
        Dim blocoPeca As BlockReference
        Dim idBlocoDWG As ObjectId = ObjectId.Null

        Try

            Dim btr As BlockTableRecord
            Dim idatributo As ObjectId
            Dim rbAtr As ResultBuffer
            Dim newBlockName As String

            'Inserir o dwg que possui uma peça
            Using blocoDWG As New Database(False, True)

                ' The definition name joins nome, the layer, and the width and height rounded to
                ' two decimals. For example, nome "GAV", layer "L1" and a size of 600.004 by 350
                ' give "GAV$L1$600x350".
                newBlockName = nome & "$" & block.Layer & "$" & Math.Round(pWidth, 2) & "x" & Math.Round(pHeight, 2)

                If flagMsg = True Then MsgBox("Vai checar se o bloco já existe: " & newBlockName)

                ' When a definition with this name already exists, the file is inserted under the
                ' name with "_1" appended. The suffix is fixed, so a repeat insertion uses the
                ' same "_1" name.
                If Not MAIN_BT.Has(newBlockName) Then
                    If flagMsg = True Then MsgBox("Não existe! neste caso vai adicionar: " & dirfile)
                    If File.Exists(dirfile) Then
                        ' The DWG is read into a side database that the Using block disposes.
                        ' db.Insert then copies that database into the drawing as a block
                        ' definition and returns the definition's id.
                        blocoDWG.ReadDwgFile(dirfile, FileShare.Read, True, newBlockName)
                        idBlocoDWG = db.Insert(newBlockName, blocoDWG, True)
                    Else
                        Return block
                    End If


                Else
                    If flagMsg = True Then MsgBox("O Bloco existe, então associa o id ao bloco já existente")
                    If File.Exists(dirfile) Then
                        blocoDWG.ReadDwgFile(dirfile, FileShare.Read, True, newBlockName & "_1")
                        idBlocoDWG = db.Insert(newBlockName & "_1", blocoDWG, True)
                    Else
                        Return block
                    End If

                End If

                ' The new reference copies position, scale, rotation and layer from the old one,
                ' and then takes the old BlockTransform matrix, which alone sets the final
                ' placement.
                Dim pto As New Point3d(block.Position.X, block.Position.Y, block.Position.Z)

                blocoPeca = New BlockReference(pto, idBlocoDWG)
                blocoPeca.ScaleFactors = New Scale3d(block.ScaleFactors.X, block.ScaleFactors.Y, block.ScaleFactors.Z)
                blocoPeca.Rotation = block.Rotation
                blocoPeca.Layer = block.Layer
                blocoPeca.BlockTransform = block.BlockTransform
                MODEL_SPACE.AppendEntity(blocoPeca)
                MAIN_TRANS.AddNewlyCreatedDBObject(blocoPeca, True)

                ' The source reference is erased only after its replacement has been appended to
                ' model space and the transaction.
                block.Erase()
            End Using

            If flagMsg = True Then MsgBox("Criou novo bloco: " & blocoPeca.Name)

            ' A new BlockReference carries no attribute references, so each AttributeDefinition in
            ' the inserted definition gets a matching reference here.
            btr = MAIN_TRANS.GetObject(blocoPeca.BlockTableRecord, OpenMode.ForWrite)

            If flagMsg = True Then MsgBox("Entrou nos atributos")
            For Each idatributo In btr
                Dim ent2 As Entity = MAIN_TRANS.GetObject(idatributo, OpenMode.ForWrite)

                If TypeOf ent2 Is AttributeDefinition Then
                    Dim atrRef As New AttributeReference()
                    Dim atrDef As AttributeDefinition = ent2
                    atrRef.SetAttributeFromBlock(atrDef, (blocoPeca.BlockTransform))
                    ' Tags match only in all-caps or all-lowercase form; any other tag or casing
                    ' keeps the definition's default text. For CODIGO the tag is read from atrRef,
                    ' which SetAttributeFromBlock has already copied from the definition.
                    If atrDef.Tag = "NOME" Or atrDef.Tag = "nome" Then
                        CType(atrRef, DBText).TextString = atnome

                    ElseIf atrRef.Tag = "CODIGO" Or atrDef.Tag = "codigo" Then
                        CType(atrRef, DBText).TextString = atcod

                    ElseIf atrDef.Tag = "LARGURA" Or atrDef.Tag = "largura" Then
                        CType(atrRef, DBText).TextString = atlarg

                    ElseIf atrDef.Tag = "ALTURA" Or atrDef.Tag = "altura" Then
                        CType(atrRef, DBText).TextString = atalt

                    ElseIf atrDef.Tag = "PROFUNDIDADE" Or atrDef.Tag = "profundidade" Then
                        CType(atrRef, DBText).TextString = atprof

                    End If

                    blocoPeca.AttributeCollection.AppendAttribute(atrRef)
                    MAIN_TRANS.AddNewlyCreatedDBObject(atrRef, True)

                End If
                ' DoEvents lets the Windows message loop run between entities, so the host window
                ' keeps responding while large definitions are processed.
                System.Windows.Forms.Application.DoEvents()

            Next
            If flagMsg = True Then MsgBox("Saiu dos atributos")

            'Colocando Xdata no bloco
            AddRegAppTableRecord(MAIN_TRANS, "tipoaju")
            ' Group code 1001 names the registered application and 1000 carries a string. Each
            ' assignment to XData replaces only the data of the application named in its buffer,
            ' so the entries for the different application names build up on the block instead of
            ' replacing one another.
            rbAtr = New ResultBuffer(New TypedValue(1001, "tipoaju"), New TypedValue(1000, Tabela))
            blocoPeca.XData = rbAtr
            AddRegAppTableRecord(MAIN_TRANS, "DOMUS_ORCA_NOME")
            rbAtr = New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"), New TypedValue(1000, xdata))
            blocoPeca.XData = rbAtr

            ' FERRAGENS and CORR data are attached only when their flags are set, and line feeds
            ' are removed from the stored text.
            If flagFerr = True Then
                AddRegAppTableRecord(MAIN_TRANS, "FERRAGENS")
                rbAtr = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, XdataFerr.Replace(vbLf, "")))
                blocoPeca.XData = rbAtr
            End If
            If flagCorr = True Then
                AddRegAppTableRecord(MAIN_TRANS, "CORR")
                rbAtr = New ResultBuffer(New TypedValue(1001, "CORR"), New TypedValue(1000, XdataCorr.Replace(vbLf, "")))
                blocoPeca.XData = rbAtr
            End If

            retornoBlock = blocoPeca

            If flagMsg = True Then MsgBox("Concluiu rotina")

            Return retornoBlock

        Catch ex As System.Exception
            MsgBox("Erro ao tentar inserir bloco: " & ex.Message & vbCr & "Nome: " & atnome &
                    vbCr & "Larg: " & atlarg &
                        vbCr & "Prof: " & atprof &
                        vbCr & "Espe: " & atalt &
                            vbCr & vbCr & ex.StackTrace, vbCritical)

        End Try

        ' Reached after an exception: the error and stack trace have been shown, and retornoBlock
        ' still holds the block passed in.
        Return retornoBlock

    End Function


End Module
End Namespace
