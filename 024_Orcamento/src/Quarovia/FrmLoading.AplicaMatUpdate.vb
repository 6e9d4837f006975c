' Applies a piece's board, coating and edge-tape materials to an AutoCAD object and records those
' choices both on the object and in the in-memory module list. The method first makes sure each
' named material exists through CriaMat. It can bind the board or outer coating material to the
' object's layer. It then branches on entity type: a 3D solid only has its choices stamped as
' extended data, while a block reference is also stamped and has the faces inside its definition,
' and inside blocks nested one level deeper, painted according to tags in each face's extended
' data. The method never commits or disposes the transaction it is given.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.GraphicsSystem
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Internal
Imports Microsoft.Win32


Imports DMS = Autodesk.AutoCAD.DatabaseServices
Imports Aplic = Autodesk.AutoCAD.ApplicationServices
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ServiceProcess



Namespace Quarovia

    Partial Public Class FrmLoading
        Inherits System.Windows.Forms.Form


#Region "Aplicação Material Ficheiro Orca"
        ''' <summary>
        ''' Any material argument may be empty, because VB string comparison treats Nothing and ""
        ''' as equal, so either one skips that material. rota = 1 selects the variant of board and
        ''' coating materials whose name carries an "H" suffix, so Ch "X" with rota 1 becomes
        ''' material "XH". Fex is stored in the piece's Rex field and Fin in Rin.
        ''' </summary>
        Private Sub AplicaMatUpdate(ByVal Modulo As String, ByVal CodPeca As String, ByVal Tabela As String, ByVal Ch As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal Fin As String, ByVal Fex As String, _
                                    ByVal outros As String, ByVal rota As Integer, ByVal flagMat As Integer, ByVal RevBodas As String, ByVal descriPeca As String, ByVal Borda2 As Integer, _
                                    ByRef db As Database, ByRef trans As Transaction, ByRef entidade As Entity)


            Dim matdico As DMS.DBDictionary
            Dim blkTbl As BlockTable
            Dim nomeMat As String = Nothing

            Dim faceRef As Face
            Dim faceRef1 As Face

            ' The material dictionary is opened before any material is created. The layer bindings
            ' below look names up in it, so they depend on CriaMat having added the entries first.
            matdico = trans.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite)
            blkTbl = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)

            ' The board material is the only one that passes rota = 1 as CriaMat's third argument;
            ' coatings and tapes pass False. Its texture comes from the "Chapas" group.
            If Ch <> Nothing Then
                CriaMat(Ch & If(rota = 1, "H", ""), GetTextura("Chapas", Ch), rota = 1)

                ' When the object takes its material from its layer, the material is bound to the
                ' layer itself, so every ByLayer object on that layer takes it too. If the layer
                ' name is not in the table, nothing is bound.
                If entidade.Material = "ByLayer" Then
                    Dim layerTbl As LayerTable
                    Dim layer0 As LayerTableRecord


                    Dim layerId As ObjectId
                    layerTbl = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                    If layerTbl.Has(entidade.Layer) Then
                        layerTbl.UpgradeOpen()
                        layerId = layerTbl.Item(entidade.Layer)
                        layer0 = trans.GetObject(layerId, OpenMode.ForWrite)
                        ' The dictionary key is Ch with line feeds removed and spaces trimmed,
                        ' then the suffix, so "X " with rota 1 looks up "XH". This lookup sits
                        ' outside the Try below, so exceptions raised here are not caught by its
                        ' handler.
                        layer0.MaterialId = CType(matdico.Item(Trim(Ch.Replace(Chr(10), "")) & If(rota = 1, "H", "")), ObjectId)
                    End If
                End If
            End If


            ' The outer coating gets the suffixed name for the same rotation rule as the board,
            ' with its texture taken from the "Revestimento" group.
            If Fex <> Nothing Then
                CriaMat(Fex & If(rota = 1, "H", ""), GetTextura("Revestimento", Fex), False)
                ' Edge faces that take the coating use its name without the suffix.
                If rota = 1 Then CriaMat(Fex, GetTextura("Revestimento", Fex), False)
            End If
            ' The inner coating only needs its suffixed name, because edge faces below fall back
            ' to Fex or their own tape, never to Fin.
            If Fin <> Nothing Then
                CriaMat(Fin & If(rota = 1, "H", ""), GetTextura("Revestimento", Fin), False)
            End If
            ' Edge tapes never get the suffix, whatever rota is, and their textures come from the
            ' "Fitas" group.
            If F1 <> Nothing Then
                CriaMat(F1, GetTextura("Fitas", F1), False)
            End If
            If F2 <> Nothing Then
                CriaMat(F2, GetTextura("Fitas", F2), False)
            End If
            If F3 <> Nothing Then
                CriaMat(F3, GetTextura("Fitas", F3), False)
            End If
            If F4 <> Nothing Then
                CriaMat(F4, GetTextura("Fitas", F4), False)
            End If

            ' Only AutoCAD runtime exceptions are handled. Anything already written to objects
            ' before the failure stays in the transaction.
            Try
                ' Solids have no inner faces to paint, so they only get their choices stored as
                ' data.
                If TypeOf (entidade) Is Solid3d Then
                    Dim objData2 As ResultBuffer
                    objData2 = New ResultBuffer()
                    Dim arrXdata As String = Nothing
                    Dim handlePeca As String = entidade.Handle.ToString
                    ' Sixteen semicolon-separated fields in a fixed order: CodPeca, Modulo, Ch,
                    ' Fex, Fin, F1 to F4, outros, Tabela, rota, flagMat, RevBodas, descriPeca,
                    ' Borda2. Empty inputs leave empty slots, so positions stay stable. A
                    ' semicolon inside any value would shift every later field for code that
                    ' splits the string.
                    arrXdata = CodPeca & ";" & Modulo & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBodas & ";" & descriPeca & ";" & Borda2

                    Dim xdata2(1) As TypedValue
                    ' The first value names the application. AutoCAD refuses extended data whose
                    ' application name is not registered in the drawing's RegAppTable, so "DOMUS"
                    ' has to be registered already.
                    xdata2(0) = New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "DOMUS")
                    xdata2(1) = New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), arrXdata)
                    objData2 = New ResultBuffer(xdata2)

                    ' Assigning XData replaces this application's data on the entity, so repeated
                    ' updates overwrite rather than accumulate.
                    entidade.XData = objData2

                    ' The in-memory list is kept in step with the drawing. The module is matched
                    ' by name and the piece by the entity's handle string. If either is absent,
                    ' the list is left unchanged and no error is raised.
                    Dim mod1 As Modulos = ListaModulos.Find(Function(x) x.Modulo = Modulo)
                    If Not IsNothing(mod1) Then
                        Dim peca1 As Pecas = mod1.Pecas.Find(Function(x) x.Handle = handlePeca)
                        If Not IsNothing(peca1) Then
                            ' The same values written to the XData string are copied into the
                            ' piece record, field by field.
                            With peca1
                                .Descricao = descriPeca
                                .Ch = Ch
                                .Rex = Fex
                                .Rin = Fin
                                .F1 = F1
                                .F2 = F2
                                .F3 = F3
                                .F4 = F4
                                .Outros = outros
                                .Rota = rota
                                .FlagMat = flagMat
                                .RevBordas = RevBodas
                                .Descricao = descriPeca
                                .Borda2 = Borda2
                            End With
                        End If
                    End If
                ElseIf TypeOf (entidade) Is BlockReference Then
                    ' The block's definition name is used both for the skip test and for the "np"
                    ' prefix test below.
                    Dim mref As BlockReference = entidade
                    nomeMat = mref.Name
                    Dim handleBlk As String = entidade.Handle.ToString

                    ' Blocks named exactly "rede", "trilhoinf" or "trilhosup" are left untouched:
                    ' no data, no face painting. The comparison is case-sensitive, so other
                    ' casings of these names are processed.
                    If nomeMat <> "rede" And nomeMat <> "trilhoinf" And nomeMat <> "trilhosup" Then

                        ' Blocks whose name starts with "np", in any case, may bind the outer
                        ' coating to their layer. The name must have at least two characters,
                        ' because Substring throws otherwise, and that exception is not an AutoCAD
                        ' one, so it leaves the method.
                        If LCase(nomeMat.Substring(0, 2)) = "np" Then

                            If Fex <> Nothing AndAlso entidade.Material = "ByLayer" Then
                                Dim layerTbl As LayerTable
                                Dim layer0 As LayerTableRecord
                                Dim layerId As ObjectId
                                layerTbl = trans.GetObject(db.LayerTableId, OpenMode.ForRead)
                                If layerTbl.Has(entidade.Layer) Then
                                    layerTbl.UpgradeOpen()
                                    layerId = layerTbl.Item(entidade.Layer)
                                    layer0 = trans.GetObject(layerId, OpenMode.ForWrite)
                                    ' Unlike the board lookup, Fex is used untrimmed, so the key
                                    ' must match the name CriaMat received exactly; "Y" with rota
                                    ' 1 gives "YH".
                                    layer0.MaterialId = CType(matdico.Item(Fex & If(rota = 1, "H", "")), ObjectId)
                                End If
                            End If

                        End If

                        Dim objData1 As ResultBuffer
                        objData1 = New ResultBuffer()
                        Dim arrXdata1 As String = Nothing

                        ' This has the same layout as the solid's string but without Modulo, so
                        ' the block's fifteen fields begin CodPeca, Ch, Fex. Readers of this data
                        ' must not assume the solid's positions.
                        arrXdata1 = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBodas & ";" & descriPeca & ";" & Borda2

                        Dim xdata1(1) As TypedValue
                        ' A separate application name keeps block data apart from solid data. This
                        ' name must also be registered in the drawing.
                        xdata1(0) = New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "DOMUS_ORCA_NOME")
                        xdata1(1) = New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), arrXdata1)


                        objData1 = New ResultBuffer(xdata1)
                        mref.XData = objData1


                        ' The in-memory update is the same as for solids, matched by this block
                        ' reference's handle.
                        Dim mod3 As Modulos = ListaModulos.Find(Function(x) x.Modulo = Modulo)
                        If Not IsNothing(mod3) Then
                            Dim peca3 As Pecas = mod3.Pecas.Find(Function(x) x.Handle = handleBlk)

                            If Not IsNothing(peca3) Then
                                With peca3
                                    .Descricao = descriPeca
                                    .Ch = Ch
                                    .Rex = Fex
                                    .Rin = Fin
                                    .F1 = F1
                                    .F2 = F2
                                    .F3 = F3
                                    .F4 = F4
                                    .Outros = outros
                                    .Rota = rota
                                    .FlagMat = flagMat
                                    .RevBordas = RevBodas
                                    .Descricao = descriPeca
                                    .Borda2 = Borda2
                                End With
                            End If

                        End If

                        'é preciso fazer assim porque não da para aplicar material em elementos da BT associada ao BR que accionamos. é preciso passar pela BTR do BR
                        Dim btRec2 As BlockTableRecord = mref.BlockTableRecord.GetObject(OpenMode.ForWrite)
                        ' Changing entities of the definition affects every reference to it. That
                        ' is why each face's tag is checked against this reference's layer before
                        ' it is painted. Only two levels are visited: faces directly in the
                        ' definition and faces inside blocks it contains.
                        For Each entid5 As ObjectId In btRec2
                            Dim entidade5 As Entity = trans.GetObject(entid5, OpenMode.ForWrite)
                            If TypeOf (entidade5) Is BlockReference Then
                                Dim mref1 As BlockReference = entidade5
                                Dim btRec3 As BlockTableRecord = mref1.BlockTableRecord.GetObject(OpenMode.ForWrite)
                                For Each entid6 As ObjectId In btRec3
                                    Dim entidade6 As Entity = trans.GetObject(entid6, OpenMode.ForWrite)

                                    ' Only Face entities in the nested definition are examined.
                                    ' Anything else there is opened but not changed.
                                    If TypeOf (entidade6) Is Face Then
                                        faceRef1 = entidade6

                                        ' Faces without extended data are skipped. A tagged face
                                        ' holds text such as "fex;L", where the first part names
                                        ' the material slot the face takes and the second names
                                        ' the layer of the piece it belongs to.
                                        Dim resbuff1 As ResultBuffer = faceRef1.XData
                                        Dim aType1 As String = Nothing
                                        Dim idEnt1 As String = Nothing
                                        Dim xdata31 As String
                                        Dim aref1() As String = Nothing
                                        Dim conTIPO1 As String


                                        If Not IsNothing(resbuff1) Then
                                            conTIPO1 = ""
                                            xdata31 = ""

                                            ' The tag is located in the buffer's string form and
                                            ' cut at the next closing parenthesis, so text
                                            ' containing "fex;L)" yields "fex;L". The six searches
                                            ' run in a fixed order and each match overwrites the
                                            ' previous one, so with several tags the last of fex,
                                            ' fin, f1, f2, f3, f4 wins. The matching is plain
                                            ' substring search, so "f1" appearing inside another
                                            ' value also counts.
                                            If resbuff1.ToString.Contains("fex") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("fex"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If

                                            If resbuff1.ToString.Contains("fin") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("fin"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If

                                            If resbuff1.ToString.Contains("f1") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("f1"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If

                                            If resbuff1.ToString.Contains("f2") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("f2"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If

                                            If resbuff1.ToString.Contains("f3") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("f3"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If

                                            If resbuff1.ToString.Contains("f4") Then
                                                conTIPO1 = resbuff1.ToString.Substring(resbuff1.ToString.IndexOf("f4"))
                                                xdata31 = conTIPO1.Substring(0, conTIPO1.IndexOf(")"))
                                            End If
                                            ' With no tag found, aType stays Nothing and none of
                                            ' the slot tests below match. Without a semicolon,
                                            ' idEnt stays Nothing, which the layer test treats as
                                            ' an empty string.
                                            If xdata31 <> "" Then
                                                aref1 = xdata31.Split(";")
                                                aType1 = aref1(0)
                                                If aref1.Count > 1 Then
                                                    idEnt1 = aref1(1)
                                                End If
                                            End If


                                            ' A face is painted only if its tag names the layer of
                                            ' the outer block reference. Outer-coating faces take
                                            ' Fex with the suffix, falling back to the trimmed
                                            ' board material with the suffix. With neither given,
                                            ' the face keeps its current material.
                                            If aType1 = "fex" And entidade.Layer = idEnt1 Then
                                                If Fex <> "" Then

                                                    entidade6.Material = Fex & If(rota = 1, "H", "")

                                                ElseIf Ch <> "" Then
                                                    entidade6.Material = Trim(Ch) & If(rota = 1, "H", "")
                                                End If

                                            End If

                                            ' Inner-coating faces follow the same rule with Fin in
                                            ' place of Fex, still falling back to the trimmed
                                            ' board.
                                            If aType1 = "fin" And entidade.Layer = idEnt1 Then
                                                If Fin <> "" Then
                                                    entidade6.Material = Fin & If(rota = 1, "H", "")

                                                ElseIf Ch <> "" Then
                                                    entidade6.Material = Trim(Ch) & If(rota = 1, "H", "")
                                                End If

                                            End If

                                            ' Edge faces take the outer coating without suffix
                                            ' when RevBodas equals 1, otherwise their own tape.
                                            ' RevBodas is compared as a number, so it must hold
                                            ' numeric text whenever this test runs. And does not
                                            ' short-circuit, so that comparison happens even when
                                            ' Fex is empty.
                                            If aType1 = "f1" And entidade.Layer = idEnt1 Then
                                                If Fex <> "" And RevBodas = 1 Then
                                                    entidade6.Material = Fex

                                                ElseIf F1 <> "" Then
                                                    entidade6.Material = F1
                                                End If

                                            End If

                                            ' Second tape slot, same rule: outer coating when
                                            ' RevBodas is 1 and Fex is given, else F2, else
                                            ' unchanged.
                                            If aType1 = "f2" And entidade.Layer = idEnt1 Then
                                                If Fex <> "" And RevBodas = 1 Then
                                                    entidade6.Material = Fex

                                                ElseIf F2 <> "" Then
                                                    entidade6.Material = F2
                                                End If

                                            End If

                                            If aType1 = "f3" And entidade.Layer = idEnt1 Then
                                                If Fex <> "" And RevBodas = 1 Then
                                                    entidade6.Material = Fex

                                                ElseIf F3 <> "" Then
                                                    entidade6.Material = F3
                                                End If

                                            End If

                                            ' Fourth tape slot. The four tape rules differ only in
                                            ' which tape is the fallback.
                                            If aType1 = "f4" And entidade.Layer = idEnt1 Then
                                                If Fex <> "" And RevBodas = 1 Then
                                                    entidade6.Material = Fex
                                                ElseIf F4 <> "" Then
                                                    entidade6.Material = F4
                                                End If
                                            End If

                                        End If

                                    End If
                                Next

                            ElseIf TypeOf (entidade5) Is Face Then
                                ' Faces placed directly in the definition go through the same tag
                                ' parsing and material rules as the nested faces above.
                                faceRef = entidade5

                                Dim resbuff As ResultBuffer = faceRef.XData
                                Dim aType As String = Nothing
                                Dim idEnt As String = Nothing
                                Dim xdata2 As String
                                Dim aref() As String = Nothing
                                Dim conTIPO As String


                                If Not IsNothing(resbuff) Then
                                    conTIPO = ""
                                    xdata2 = ""

                                    ' The search order matches the nested case, so the same
                                    ' last-match-wins rule applies.
                                    If resbuff.ToString.Contains("fex") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("fex"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If

                                    If resbuff.ToString.Contains("fin") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("fin"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If

                                    If resbuff.ToString.Contains("f1") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("f1"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If

                                    If resbuff.ToString.Contains("f2") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("f2"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If

                                    If resbuff.ToString.Contains("f3") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("f3"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If

                                    If resbuff.ToString.Contains("f4") Then
                                        conTIPO = resbuff.ToString.Substring(resbuff.ToString.IndexOf("f4"))
                                        xdata2 = conTIPO.Substring(0, conTIPO.IndexOf(")"))
                                    End If
                                    If xdata2 <> "" Then
                                        aref = xdata2.Split(";")
                                        aType = aref(0)
                                        If aref.Count > 1 Then
                                            idEnt = aref(1)
                                        End If
                                    End If


                                    ' Coating faces resolve to Fex plus suffix, else trimmed Ch
                                    ' plus suffix, but only when the tag's layer equals this
                                    ' reference's layer.
                                    If aType = "fex" And entidade.Layer = idEnt Then
                                        If Fex <> "" Then
                                            entidade5.Material = Fex & If(rota = 1, "H", "")
                                        ElseIf Ch <> "" Then
                                            entidade5.Material = Trim(Ch) & If(rota = 1, "H", "")
                                        End If
                                    End If

                                    If aType = "fin" And entidade.Layer = idEnt Then
                                        If Fin <> "" Then
                                            entidade5.Material = Fin & If(rota = 1, "H", "")
                                        ElseIf Ch <> "" Then
                                            entidade5.Material = Trim(Ch) & If(rota = 1, "H", "")
                                        End If
                                    End If

                                    ' Edge faces use the unsuffixed Fex when RevBodas is 1 and Fex
                                    ' is given. That is why the unsuffixed coating material is
                                    ' also created when rota is 1.
                                    If aType = "f1" And entidade.Layer = idEnt Then
                                        If Fex <> "" And RevBodas = 1 Then
                                            entidade5.Material = Fex
                                        ElseIf F1 <> "" Then
                                            entidade5.Material = F1
                                        End If

                                    End If

                                    If aType = "f2" And entidade.Layer = idEnt Then
                                        If Fex <> "" And RevBodas = 1 Then
                                            entidade5.Material = Fex

                                        ElseIf F2 <> "" Then
                                            entidade5.Material = F2
                                        End If
                                    End If

                                    If aType = "f3" And entidade.Layer = idEnt Then
                                        If Fex <> "" And RevBodas = 1 Then
                                            entidade5.Material = Fex

                                        ElseIf F3 <> "" Then
                                            entidade5.Material = F3
                                        End If
                                    End If

                                    If aType = "f4" And entidade.Layer = idEnt Then
                                        If Fex <> "" And RevBodas = 1 Then
                                            entidade5.Material = Fex

                                        ElseIf F4 <> "" Then
                                            entidade5.Material = F4
                                        End If
                                    End If

                                End If
                            End If

                        Next
                    End If
                End If


            Catch exception As Autodesk.AutoCAD.Runtime.Exception
                ' The message is shown and the method returns normally, so the caller gets no
                ' signal that the remaining steps were skipped.
                MsgBox(exception.Message)
            End Try
        End Sub

#End Region

    End Class

End Namespace
