' Applies a set of panel materials to one drawing entity and records that choice in two places:
' the entity's extended data and the in-memory piece list held by mGlobal. First, each non-empty
' material code is passed with its texture from mGlobal.GetTextura to CriaMat. The method then
' branches on the entity type. A Solid3d gets a DOMUS XData string. A BlockReference gets a
' DOMUS_ORCA_NOME string, and the faces inside its block definition, plus one nested level below,
' get materials chosen by the tag in each face's own XData. The database and the open transaction
' come from the caller, which stays responsible for committing them.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ch is the board code, Fex and Fin the outer and inner covering codes, and F1 to F4 the four
    ''' edge band codes; an empty or Nothing code means that part is not set. When rota is True,
    ''' board and covering material names get an "H" suffix, so a rotated and an unrotated variant
    ''' can both exist. RevBodas = 1 makes edge faces use the outer covering instead of their band
    ''' codes.
    ''' </summary>
    Private Sub AplicaMatUpdateHandle(ByVal Modulo As String, ByVal CodPeca As String, ByVal descriPeca As String, ByVal Tabela As String, ByVal Ch As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal Fin As String, ByVal Fex As String, ByVal outros As String, ByVal RevBodas As Integer, ByRef db As Database, ByRef trans As Transaction, ByRef entidade As Entity, Optional rota As Boolean = False)
        Dim blkName As String

        Dim blockTable As BlockTable
        Dim blockTableRecord As BlockTableRecord
        Dim materialDicionario As DBDictionary


        blkName = Nothing

        Dim m As String
        Dim vrota As Integer

        ' The material dictionary is read by name below to get the ObjectId that is put on a layer
        ' record; it is opened through the caller's transaction.
        materialDicionario = trans.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite)
        blockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)
        vrota = 0

        Try

            ' VB treats a Nothing string as equal to "", so this test, like the ones below, skips
            ' both null and empty codes.
            If Ch <> Nothing Then
                ' The material is created before the dictionary lookup below, which fetches the
                ' entry under the same suffixed name: with rota True and Ch "MDF", both use
                ' "MDFH".
                CriaMat(Ch & If(rota = True, "H", ""), mGlobal.GetTextura("Chapas", Ch), rota)

                ''''aqui tem de estar a associação com a layers
                If entidade.Material = "ByLayer" Then
                    ' Only an entity whose material follows its layer gets here. The board
                    ' material is written onto the layer record, so every other ByLayer entity on
                    ' that layer shows it too.
                    Dim lt As LayerTable
                    lt = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                    ' Has guards the indexer on the following lines, which needs a layer name
                    ' present in the table; UpgradeOpen then switches the table to write mode.
                    If lt.Has(entidade.Layer) Then
                        lt.UpgradeOpen()
                        Dim ltId As ObjectId = lt(entidade.Layer)
                        Dim lyr As LayerTableRecord = trans.GetObject(ltId, OpenMode.ForWrite)
                        lyr.MaterialId = materialDicionario.Item(Ch & If(rota = True, "H", ""))
                    End If
                End If


            End If
            ' Covering materials take the rota suffix the same way the board does.
            If Fex <> Nothing Then
                CriaMat(Fex & If(rota = True, "H", ""), mGlobal.GetTextura("Revestimento", Fex), False)
                ' With rota True the unsuffixed covering is also made, because edge faces below
                ' and the "np" layer lookup use the plain Fex name.
                If rota = True Then CriaMat(Fex, mGlobal.GetTextura("Revestimento", Fex), False)
            End If
            If Fin <> Nothing Then
                CriaMat(Fin & If(rota = True, "H", ""), mGlobal.GetTextura("Revestimento", Fin), False)
            End If
            ' Edge bands never take the suffix and are always created with rota False, whatever
            ' the rotation.
            If F1 <> Nothing Then
                CriaMat(F1, mGlobal.GetTextura("Fitas", F1), False)
            End If
            If F2 <> Nothing Then
                CriaMat(F2, mGlobal.GetTextura("Fitas", F2), False)
            End If
            If F3 <> Nothing Then
                CriaMat(F3, mGlobal.GetTextura("Fitas", F3), False)
            End If
            If F4 <> Nothing Then
                CriaMat(F4, mGlobal.GetTextura("Fitas", F4), False)
            End If


            ' Only Solid3d and BlockReference entities are tagged; any other entity type leaves
            ' the method once the materials are created.
            If TypeOf entidade Is Solid3d Then

                Dim solido3d As Solid3d = entidade

                Dim ent As Entity
                Dim resBuf As New ResultBuffer
                Dim blocoPai As ObjectId

                Dim lista() As String
                Dim valor(1) As TypedValue


                ' Builds a 15-field record with semicolons between fields; the rota flag and the
                ' two constant 1 values become "1" or "0" text when joined. Example: CodPeca "P1",
                ' Modulo "M1", Ch "MDF", Tabela "T", descriPeca "Porta", rota True and every other
                ' code empty give "P1;M1;MDF;;;;;;;;T;1;1;1;Porta".
                lista = {CodPeca, ";", Modulo, ";", Ch, ";", Fex, ";", Fin, ";", F1, ";", F2, ";", F3, ";", F4, ";", outros, ";", Tabela, ";", If(rota = True, 1, 0), ";", 1, ";", 1, ";", descriPeca}

                ' Concat adds no separator of its own, so the ";" items inside the array are the
                ' only delimiters.
                m = String.Concat(lista)


                ' The first XData item must name an application registered in the drawing's
                ' RegAppTable, or AutoCAD rejects the assignment; the single text item follows it.
                valor(0) = New TypedValue(DxfCode.ExtendedDataRegAppName, "DOMUS")
                valor(1) = New TypedValue(DxfCode.ExtendedDataAsciiString, m)
                resBuf = New ResultBuffer(valor)
                ' Setting XData replaces whatever the entity held under the DOMUS name, so
                ' repeated calls leave one record per entity.
                entidade.XData = resBuf

                'aqui fica o que faz a selecção na lista do d cincinho e o r cincinho


                Dim objModulo = mGlobal.ListaModulos.Find(Function(a) a.Modulo = Modulo)

                ' The in-memory record is found by module name and then by piece code; if either
                ' is missing, only the drawing is updated.
                If IsNothing(objModulo) = False Then
                    Dim objPeca = objModulo.Pecas.Find(Function(a) a.Codigo = CodPeca)

                    If Not IsNothing(objPeca) Then

                        ' FlagMat and RevBordas are both set to 1 here whatever RevBodas holds,
                        ' and Rota stores the flag as 1 or 0.
                        With objPeca
                            .Descricao = descriPeca
                            .Ch = Ch
                            .Rex = Fex
                            .Rin = Fin
                            .F1 = F1
                            .F2 = F2
                            .F3 = F3
                            .F4 = F4
                            .Outros = outros
                            .Rota = If(rota = True, 1, 0)
                            .FlagMat = 1
                            .RevBordas = 1
                            .Descricao = descriPeca


                        End With
                    End If
                End If


            ElseIf TypeOf entidade Is BlockReference Then

                Dim bline As BlockReference = entidade

                ' Name is the block definition's name, which drives the exclusion list and the
                ' "np" test below.
                blkName = bline.Name

                ' Names are matched exactly as written, so only these three lowercase names are
                ' skipped: no XData, material or record change is made for them.
                Select Case blkName
                    Case "rede", "trilhoinf", "trilhosup"
                    Case Else


                        Dim resBufe As New ResultBuffer
                        Dim sResNome As String

                        Dim vValorNome(1) As TypedValue
                        Dim listaXNome() As String

                        ' Same layout as the solid's record but without the Modulo field, so it
                        ' has 14 fields and readers must not reuse the solid's field positions.
                        ' With the example values above it is "P1;MDF;;;;;;;;T;1;1;1;Porta".
                        listaXNome = {CodPeca, ";", Ch, ";", Fex, ";", Fin, ";", F1, ";", F2, ";", F3, ";", F4, ";", outros, ";", Tabela, ";", If(rota = True, 1, 0), ";", 1, ";", 1, ";", descriPeca}
                        sResNome = String.Concat(listaXNome)

                        vValorNome(0) = New TypedValue(DxfCode.ExtendedDataRegAppName, "DOMUS_ORCA_NOME")
                        vValorNome(1) = New TypedValue(DxfCode.ExtendedDataAsciiString, sResNome)
                        resBufe = New ResultBuffer(vValorNome)
                        bline.XData = resBufe

                        ' Blocks whose name starts with "np" in any letter case also put the outer
                        ' covering on their layer when the reference itself is ByLayer. The lookup
                        ' uses the plain Fex name, which exists either from the creation above
                        ' (rota False) or from the extra call (rota True).
                        If Microsoft.VisualBasic.Left(LCase(blkName), 2) = "np" Then
                            If Fex <> Nothing Then
                                If entidade.Material = "ByLayer" Then
                                    Dim lt As LayerTable
                                    lt = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                                    If lt.Has(entidade.Layer) Then
                                        lt.UpgradeOpen()
                                        Dim ltId As ObjectId = lt(entidade.Layer)
                                        Dim lyr As LayerTableRecord = trans.GetObject(ltId, OpenMode.ForWrite)
                                        lyr.MaterialId = materialDicionario.Item(Fex)
                                    End If
                                End If
                            End If
                        End If


                        ' Same record update as for solids, keyed by module and piece code.
                        Dim objModulo = mGlobal.ListaModulos.Find(Function(a) a.Modulo = Modulo)

                        If IsNothing(objModulo) = False Then
                            Dim objPeca = objModulo.Pecas.Find(Function(a) a.Codigo = CodPeca)

                            If Not IsNothing(objPeca) Then

                                With objPeca
                                    .Descricao = descriPeca
                                    .Ch = Ch
                                    .Rex = Fex
                                    .Rin = Fin
                                    .F1 = F1
                                    .F2 = F2
                                    .F3 = F3
                                    .F4 = F4
                                    .Outros = outros
                                    .Rota = If(rota = True, 1, 0)
                                    .FlagMat = 1
                                    .RevBordas = 1
                                    .Descricao = descriPeca

                                End With
                            End If
                        End If


                        ' The faces are changed inside the block definition rather than on this
                        ' reference, so every other reference to the same definition shows the new
                        ' materials too.
                        Dim btrId As ObjectId = bline.BlockTableRecord
                        Dim btr As BlockTableRecord = btrId.GetObject(OpenMode.ForWrite)
                        ' Walks the definition's own entities and, for each nested block
                        ' reference, the entities of that nested definition; faces deeper than
                        ' that level are not visited.
                        For Each id As ObjectId In btr

                            Dim ent As Entity = trans.GetObject(id, OpenMode.ForWrite)

                            If TypeOf ent Is BlockReference Then
                                Dim bline2 As BlockReference = ent

                                Dim btrId2 As ObjectId = bline2.BlockTableRecord
                                Dim btr2 As BlockTableRecord = btrId2.GetObject(OpenMode.ForWrite)
                                For Each id2 As ObjectId In btr2
                                    ent = trans.GetObject(id2, OpenMode.ForWrite)
                                    If TypeOf ent Is Face Then
                                        Dim xasd As Autodesk.AutoCAD.DatabaseServices.Face = ent

                                        Dim xdata As ResultBuffer
                                        xdata = xasd.XData

                                        ' The face's XData text carries a tag (fex, fin, f1 to f4)
                                        ' and a layer name separated by a semicolon; only faces
                                        ' with XData are considered.
                                        Dim xfe_txt As String = Nothing
                                        Dim xlayer_txt As String = Nothing


                                        ' contlista is cleared before each face is parsed, so the
                                        ' split below always comes from the current face.
                                        contlista = Nothing


                                        If Not IsNothing(xdata) Then
                                            Dim vartexto_txt As String = ""
                                            Dim vresultado_txt As String = ""

                                            ' Each tag is searched for in the ResultBuffer's text
                                            ' form, and the slice runs from the tag to the next
                                            ' closing parenthesis. The checks run in order and
                                            ' each match overwrites the previous slice, so when
                                            ' several tags appear, the last in the order fex, fin,
                                            ' f1, f2, f3, f4 wins.
                                            If xdata.ToString.Contains("fex") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("fex"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If
                                            If xdata.ToString.Contains("fin") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("fin"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If
                                            If xdata.ToString.Contains("f1") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f1"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If
                                            If xdata.ToString.Contains("f2") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f2"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If
                                            If xdata.ToString.Contains("f3") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f3"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If
                                            If xdata.ToString.Contains("f4") Then
                                                vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f4"))
                                                vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                            End If

                                            ' Example: the slice "fin;Portas" splits into tag
                                            ' "fin" and layer "Portas". A slice with no semicolon
                                            ' gives a tag but leaves the layer Nothing, which
                                            ' matches no real layer name below.
                                            If vresultado_txt <> "" Then
                                                contlista = vresultado_txt.Split(New Char() {";"c})
                                                xfe_txt = contlista(0)
                                                If contlista.Count > 1 Then
                                                    xlayer_txt = contlista(1)
                                                End If
                                            End If


                                            ' A face's material changes only when its recorded
                                            ' layer equals the outer reference's layer, even for
                                            ' faces found inside a nested block. Outer and inner
                                            ' faces take their covering with the rota suffix and
                                            ' fall back to the trimmed board code when the
                                            ' covering is empty; if both are empty, the face keeps
                                            ' its material.
                                            If xfe_txt = "fex" And bline.Layer = xlayer_txt Then
                                                If Not Fex = "" Then
                                                    ent.Material = Fex & If(rota = True, "H", "")
                                                Else
                                                    If Not Ch = "" Then
                                                        ent.Material = Trim(Ch) & If(rota = True, "H", "")
                                                    End If
                                                End If
                                            End If

                                            If xfe_txt = "fin" And bline.Layer = xlayer_txt Then
                                                If Not Fin = "" Then
                                                    ent.Material = Fin & If(rota = True, "H", "")
                                                Else
                                                    If Not Ch = "" Then
                                                        ent.Material = Trim(Ch) & If(rota = True, "H", "")
                                                    End If
                                                End If
                                            End If
                                            ' Edge faces take the outer covering, without the
                                            ' suffix, when RevBodas is 1 and Fex is set; otherwise
                                            ' they take their own band code, and nothing changes
                                            ' when that code is empty. VB evaluates both sides of
                                            ' And here.
                                            If xfe_txt = "f1" And bline.Layer = xlayer_txt Then
                                                If Not Fex = "" And RevBodas = 1 Then
                                                    ent.Material = Fex
                                                Else
                                                    If Not F1 = "" Then
                                                        ent.Material = F1
                                                    End If
                                                End If
                                            End If
                                            If xfe_txt = "f2" And bline.Layer = xlayer_txt Then
                                                If Not Fex = "" And RevBodas = 1 Then
                                                    ent.Material = Fex
                                                Else
                                                    If Not F2 = "" Then
                                                        ent.Material = F2
                                                    End If
                                                End If
                                            End If

                                            If xfe_txt = "f3" And bline.Layer = xlayer_txt Then
                                                If Not Fex = "" And RevBodas = 1 Then
                                                    ent.Material = Fex
                                                Else
                                                    If Not F3 = "" Then
                                                        ent.Material = F3
                                                    End If
                                                End If
                                            End If
                                            If xfe_txt = "f4" And bline.Layer = xlayer_txt Then
                                                If Not Fex = "" And RevBodas = 1 Then
                                                    ent.Material = Fex
                                                Else
                                                    If Not F4 = "" Then
                                                        ent.Material = F4
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If
                                Next id2
                            ElseIf TypeOf ent Is Face Then

                                ' Faces placed directly in the definition go through the same
                                ' parsing and assignment rules as the nested faces above.
                                Dim xasd As Autodesk.AutoCAD.DatabaseServices.Face = ent

                                Dim xdata As ResultBuffer
                                xdata = xasd.XData

                                Dim xfe_txt As String = Nothing
                                Dim xlayer_txt As String = Nothing


                                ' Cleared per face, as in the nested branch.
                                contlista = Nothing


                                If Not IsNothing(xdata) Then
                                    Dim vartexto_txt As String = ""
                                    Dim vresultado_txt As String = ""

                                    If xdata.ToString.Contains("fex") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("fex"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If
                                    If xdata.ToString.Contains("fin") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("fin"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If
                                    If xdata.ToString.Contains("f1") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f1"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If
                                    If xdata.ToString.Contains("f2") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f2"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If
                                    If xdata.ToString.Contains("f3") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f3"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If
                                    If xdata.ToString.Contains("f4") Then
                                        vartexto_txt = xdata.ToString.Substring(xdata.ToString.IndexOf("f4"))
                                        vresultado_txt = vartexto_txt.Substring(0, vartexto_txt.IndexOf(")"))
                                    End If

                                    ' The tag and layer are taken exactly as for nested faces;
                                    ' with no slice found, xfe_txt stays Nothing and none of the
                                    ' tests below match.
                                    If vresultado_txt <> "" Then
                                        contlista = vresultado_txt.Split(New Char() {";"c})
                                        xfe_txt = contlista(0)
                                        If contlista.Count > 1 Then
                                            xlayer_txt = contlista(1)
                                        End If
                                    End If


                                    If xfe_txt = "fex" And bline.Layer = xlayer_txt Then
                                        If Not Fex = "" Then
                                            ent.Material = Fex & If(rota = True, "H", "")
                                        Else
                                            If Not Ch = "" Then
                                                ent.Material = Trim(Ch) & If(rota = True, "H", "")
                                            End If
                                        End If
                                    End If

                                    If xfe_txt = "fin" And bline.Layer = xlayer_txt Then
                                        If Not Fin = "" Then
                                            ent.Material = Fin & If(rota = True, "H", "")
                                        Else
                                            If Not Ch = "" Then
                                                ent.Material = Trim(Ch) & If(rota = True, "H", "")
                                            End If
                                        End If
                                    End If
                                    If xfe_txt = "f1" And bline.Layer = xlayer_txt Then
                                        If Not Fex = "" And RevBodas = 1 Then
                                            ent.Material = Fex
                                        Else
                                            If Not F1 = "" Then
                                                ent.Material = F1
                                            End If
                                        End If
                                    End If
                                    If xfe_txt = "f2" And bline.Layer = xlayer_txt Then
                                        If Not Fex = "" And RevBodas = 1 Then
                                            ent.Material = Fex
                                        Else
                                            If Not F2 = "" Then
                                                ent.Material = F2
                                            End If
                                        End If
                                    End If

                                    If xfe_txt = "f3" And bline.Layer = xlayer_txt Then
                                        If Not Fex = "" And RevBodas = 1 Then
                                            ent.Material = Fex
                                        Else
                                            If Not F3 = "" Then
                                                ent.Material = F3
                                            End If
                                        End If
                                    End If
                                    If xfe_txt = "f4" And bline.Layer = xlayer_txt Then
                                        If Not Fex = "" And RevBodas = 1 Then
                                            ent.Material = Fex
                                        Else
                                            If Not F4 = "" Then
                                                ent.Material = F4
                                            End If
                                        End If
                                    End If

                                End If


                            End If


                            ' Lets the form process pending window messages between entities, so
                            ' the interface keeps responding while a large definition is walked.
                            System.Windows.Forms.Application.DoEvents()

                        Next id

                End Select
            End If ' fim do if do block 


        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime errors are caught and shown to the user; other exceptions reach
            ' the caller, and in both cases the caller's transaction is left for the caller to
            ' commit or abort.
            MsgBox(ex.Message)
        End Try


    End Sub


End Class
End Namespace
