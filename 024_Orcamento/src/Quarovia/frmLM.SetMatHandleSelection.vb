' Reassigns a furniture-part entity to a material layer and, for block references, may swap in a
' replacement block drawing before the part's material data is applied. The entity's layer prefix
' (the text before the first "$") is joined with the chosen thickness code, and the layer is
' created if it does not exist yet. For a block reference, the size attributes, position, scale
' and rotation are read, and InsertFile may build a fresh reference from a DWG under mpath. The
' new reference is handed back through entX and added to the module's group. Faces one or two
' levels inside the block get their DOMUS extended data rewritten to the new layer. Every path
' that does not abort ends in AplicaMatUpdateHandle with the same transaction and the possibly
' replaced entity.
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.io
Imports System.Math
Imports WinForms = System.Windows.Forms
Imports Cad = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Internal
Imports System.Security
Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs entirely inside the caller's transaction, which it may abort. entX is ByRef so the
    ''' caller receives the replacement block reference when one is inserted.
    ''' </summary>
    Private Sub SetMatHandleSelection(ByVal handle As String, Modulo As String, CodPeca As String, descriPeca As String, Tabela As String, Ch As String, fex As String, fin As String, f1 As String, f2 As String, f3 As String, f4 As String, outros As Integer, ByVal RevBordas As Integer, ByRef trans As Transaction, ByVal db As Database, ByRef entX As Entity, Optional rota As Boolean = False)
        Dim arr As String() = Nothing
        Dim ent As Entity = entX
        Dim sx As Double
        Dim sy As Double
        Dim sz As Double
        Dim px As Double
        Dim py As Double
        Dim pz As Double
        Dim ms As BlockTableRecord
        ' Current space, block table and group dictionary are opened for write up front because
        ' InsertFile and the group insertion below need them.
        ms = trans.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
        Dim BT As BlockTable
        BT = trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False)
        Dim dict As DBDictionary = trans.GetObject(db.GroupDictionaryId, OpenMode.ForWrite)
        Dim br As BlockReference
        Dim oname As String = Nothing

        'SEPARAR LAYER
        arr = ent.Layer.Split("$")

        '-Inicia Alteraçao para o LM njunto-

        Dim sLay As ObjectId
        Dim layerTb As LayerTable
        layerTb = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)

        ' Target layer is prefix + "$" + trimmed Ch, plus "H" when rota is set. For example, layer
        ' "MDF$18" with Ch " 15 " and rota True gives "MDF$15H".
        If Not layerTb.Has(arr(0) & "$" & Trim(Ch) & If(rota, "H", "")) Then

            Dim layty As New LayerTableRecord

            layerTb.UpgradeOpen()
            layty.Name = arr(0) & "$" & Trim(Ch) & If(rota, "H", "")
            ' A new layer takes the entity's current colour, so the recolouring only changes the
            ' layer name.
            layty.Color = ent.Color
            sLay = layerTb.Add(layty)
            trans.AddNewlyCreatedDBObject(layty, True)
            ent.Layer = layty.Name
        Else
            ent.Layer = arr(0) & "$" & Trim(Ch) & If(rota, "H", "")
        End If


        Dim value As String

        ' The result is only tested for being empty. It controls whether the module group is
        ' looked up below.
        value = FindGroup(ent, db, oname)

        '-Fim-
        If TypeOf ent Is BlockReference Then
            br = ent

            Dim attCol As AttributeCollection
            attCol = br.AttributeCollection

            Dim bname As String

            bname = br.Name


            Dim arrName As String() = bname.Split("$")

            'Verificar se o bloco tem componentes $
            Dim aCount = arrName.Count

            Dim sBloco As String = Nothing
            Dim sBlocoTamanho As String = Nothing
            Dim altFundo As String = Nothing
            Dim largura As String = String.Empty
            Dim altura As String = String.Empty
            Dim prof As String = String.Empty
            Dim sRota As String = String.Empty

            Dim yb As Single = 0
            Dim posAltBloco As Single = 0
            Dim xb As Single = 0
            Dim posMedBloco As Single = 0
            Dim prof_4762 As Single = 0

            Dim iface As String = Nothing
            Dim fs1 As String = Nothing
            Dim sx_FAcad As Boolean = False
            '------VERIFICAR SE TEM GAVETA NOS SEUS DESCRITIVOS E VERIFICAR NOME DO BLOCO ENTAO NAO PODE DEIXAR CHEGAR AO SET
            If LCase(bname.Substring(0, 2)) = "np" Or LCase(bname).Contains("gaveta") Then
                ' Blocks whose names start with "np" or contain "gaveta" skip both reinsertion and
                ' the face pass, and go straight to AplicaMatUpdateHandle.
                sx_FAcad = True
            End If
            '-------------------------------------------------------------------
            For Each arid As ObjectId In attCol
                Dim exisAtribute As AttributeReference
                exisAtribute = trans.GetObject(arid, OpenMode.ForWrite)
                ' Only all-upper or all-lower tags match, so a tag such as "Largura" leaves the
                ' dimension empty. That blocks reinsertion further down.
                If exisAtribute.Tag = "LARGURA" Or exisAtribute.Tag = "largura" Then
                    largura = CType(exisAtribute, DBText).TextString
                End If
                If exisAtribute.Tag = "ALTURA" Or exisAtribute.Tag = "altura" Then
                    altura = CType(exisAtribute, DBText).TextString
                End If
                If exisAtribute.Tag = "PROFUNDIDADE" Or exisAtribute.Tag = "profundidade" Then
                    prof = CType(exisAtribute, DBText).TextString
                End If
            Next

            If br.Bounds.HasValue Then

                sx = br.Position.X
                sy = br.Position.Y
                sz = br.Position.Z
                px = br.ScaleFactors.X
                py = br.ScaleFactors.Y
                pz = br.ScaleFactors.Z
                ' outros is ByVal, so this zero only changes the value passed to
                ' AplicaMatUpdateHandle at the end.
                outros = 0
                ' Rotation (radians) is converted implicitly to a string and passed to InsertFile
                ' in that form.
                sRota = br.Rotation
            End If

            Dim AGrupo As Group = Nothing
            Dim ModuloGrupoExiste2 As Boolean = False

            ' "XXX" is longer than two characters, so it still gets a group lookup here. It is
            ' only excluded when the new reference would be added to the group.
            If Modulo.Length > 2 And Not value = "" Then
                Try
                    ' The dictionary indexer raises an AutoCAD runtime exception for a missing
                    ' module name. Catching it just records that no group exists.
                    AGrupo = trans.GetObject(dict(Modulo), OpenMode.ForWrite)
                    ModuloGrupoExiste2 = True
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    ModuloGrupoExiste2 = False
                End Try
            Else
                ModuloGrupoExiste2 = False
            End If
            If sx_FAcad = True Then
                GoTo SalteH
            Else
                ' These named blocks and the part codes on the next branch keep their geometry and
                ' skip the face pass. Only layer and material data are applied to them.
                If br.Name = "caj5" Or br.Name = "gv" Or br.Name = "gvi" Or br.Name = "gviacrilico" Or br.Name = "gviacrilicogav" Or br.Name = "gvicomum" Or br.Name = "gvicomum2" Or br.Name = "gvicomum2gav" Or br.Name = "gvicomumgav" Or br.Name = "gvii" Or br.Name = "gviretapux" Or br.Name = "gviretapuxgav" Or br.Name = "gviretavidro" Or br.Name = "gviretavidrogav" Or br.Name = "gvividro" Or br.Name = "sapin" Then
                    GoTo SalteH
                ElseIf br.Name = "basepis" Or br.Name = "box" Or LCase(br.Name) = "latgvid" Or LCase(br.Name) = "baseprat" Or LCase(br.Name) = "latgvie" Or LCase(br.Name) = "trasgvi" Or LCase(br.Name) = "cfgvi" Or LCase(br.Name) = "fdgvi" Or LCase(br.Name) = "espelho" Or CodPeca = "tamburato" Or CodPeca = "sarrafo" Or CodPeca = "ESPELHO" Or CodPeca = "espelho" Or LCase(br.Name) = "rede" Then
                    GoTo SalteH
                ElseIf LCase(br.Name.Substring(0, 2)) = "np" Then
                    GoTo SalteH
                Else
                    ' A "$" in the block name means the name carries a size or material suffix
                    ' after the base name.
                    If aCount > 1 Then
                        sBloco = arrName(0)


                        ' Example: block "porta$MDF$18" gives sBloco "porta" and sBlocoTamanho
                        ' "MDF$18". If the entity's layer already equals "mdf$18"
                        ' (case-insensitive), no reinsertion happens and the face pass runs on the
                        ' existing block.
                        sBlocoTamanho = arrName(1) & If(aCount > 2, "$" & arrName(2), "")
                        '-Alteraçao p verificar a layer-   
                        If LCase(ent.Layer) <> LCase(sBlocoTamanho) Then
                            ' A "topo" block whose Z scale differs from EncEsp's result for its
                            ' three scale factors loads the "v" variant drawing, e.g. "topov.dwg"
                            ' instead of "topo.dwg".
                            If sBloco = "topo" And br.ScaleFactors.Z <> EncEsp(br.ScaleFactors.X, br.ScaleFactors.Y, br.ScaleFactors.Z) Then
                                altFundo = mpath & "dwgs-mat\" & LCase(sBloco) & "v.dwg"
                            Else
                                altFundo = mpath & "dwgs-mat\" & LCase(sBloco) & ".dwg"
                            End If

                            ' The component DWG must exist under mpath\dwgs-mat.
                            If File.Exists(altFundo) = False Then
                                MsgBox("O componente: " & vbCrLf & altFundo & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                                ' Aborting rolls back everything done in this transaction,
                                ' including a layer created above. Exit Sub also skips
                                ' AplicaMatUpdateHandle.
                                trans.Abort()
                                Exit Sub
                            End If

                            If sx_FAcad = True Then
                                GoTo SalteH
                            Else


                                ' All three size attributes are needed because they are converted
                                ' to numbers for InsertFile.
                                If largura = "" Or altura = "" Or prof = "" Then
                                    GoTo SalteH
                                End If
                                ' CDbl throws on attribute text that is not numeric in the current
                                ' culture. The new reference is built at the old one's position,
                                ' scale and rotation on the new layer.
                                Dim brr As BlockReference = InsertFile(db, trans, BT, ms, sx, sy, sz, px, py, pz, sRota, altFundo, sBloco, ent.Layer, br, Modulo, CDbl(largura), CDbl(altura), CDbl(prof), CodPeca, Tabela)
                                br = brr
                                Dim idx As ObjectId = br.ObjectId
                                ' From here on, br and the caller's entity point at the new
                                ' reference, so the face pass and AplicaMatUpdateHandle act on it.
                                entX = br
                                If Not Modulo = "XXX" And ModuloGrupoExiste2 = True Then
                                    ' InsertAt(0, …) puts the new reference at the start of the
                                    ' module group's entity list.
                                    AGrupo.InsertAt(0, idx)
                                End If

                                If IsNothing(br) Then
                                    GoTo SalteH
                                End If
                            End If
                        End If

                    Else
                        ' Without a "$" suffix there is no layer comparison, so this kind of block
                        ' is reinserted whenever the file exists and all sizes are present.
                        sBloco = arrName(0)
                        If sBloco = "topo" And br.ScaleFactors.Z <> EncEsp(br.ScaleFactors.X, br.ScaleFactors.Y, br.ScaleFactors.Z) Then
                            altFundo = mpath & "dwgs-mat\" & LCase(sBloco) & "v.dwg"
                        Else
                            altFundo = mpath & "dwgs-mat\" & LCase(sBloco) & ".dwg"
                        End If

                        If File.Exists(altFundo) = False Then
                            MsgBox("O componente: " & vbCrLf & altFundo & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                            trans.Abort()
                            Exit Sub
                        End If

                        If sx_FAcad = True Then
                            GoTo SalteH
                        Else
                            If largura = "" Or altura = "" Or prof = "" Then
                                GoTo SalteH
                            End If
                            Dim brr As BlockReference = InsertFile(db, trans, BT, ms, sx, sy, sz, px, py, pz, sRota, altFundo, sBloco, ent.Layer, br, Modulo, CDbl(largura), CDbl(altura), CDbl(prof), CodPeca, Tabela)

                            br = brr
                            Dim idx As ObjectId = br.ObjectId
                            entX = br
                            If Not Modulo = "XXX" And ModuloGrupoExiste2 = True Then
                                AGrupo.InsertAt(0, idx)
                            End If
                        End If
                    End If
                End If
            End If
Salta:
            '----------------------------------
            '__________Bloco para verificar o bloco em si se tem xdata atualizar as codificações do bloco
            '          e nao o ricochete
            '-----------------------------------
            Dim bt2 As ObjectId = br.BlockTableRecord
            'Entro no bloco com objecto tipo BlockTableRecord
            Dim btr As BlockTableRecord
            ' ObjectId.GetObject opens the definition through the top transaction. Faces changed
            ' below therefore change in every reference to this block definition.
            btr = bt2.GetObject(OpenMode.ForWrite)
            'Entra no bloco e começa os filtros
            For Each idObj As ObjectId In btr
                ' Entities are opened for write even when unchanged, because Face extended data
                ' may be rewritten.
                Dim objBloco As Entity = trans.GetObject(idObj, OpenMode.ForWrite)
                If TypeOf objBloco Is BlockReference Then
                    '_________Bloco para verificar o bloco em si se tem xdata atualizar as codificações do bloco
                    '          e nao o ricochete
                    Dim br2 As BlockReference = objBloco
                    '_______Bloco para entrar nas faces______
                    Dim bt3 As ObjectId = br2.BlockTableRecord
                    Dim btr2 As BlockTableRecord
                    ' Only one level of nested references is visited. Faces deeper than the nested
                    ' block's own definition are not reached.
                    btr2 = bt3.GetObject(OpenMode.ForWrite)
                    For Each handle2 As ObjectId In btr2
                        Dim objBloco2 As Entity = trans.GetObject(handle2, OpenMode.ForWrite)
                        '-FIM-
                        If TypeOf objBloco2 Is Face Then
                            Dim faceObj As Face = objBloco2
                            Dim xdata As Object = faceObj.XData
                            Dim reb As New ResultBuffer()
                            Dim fex1 As String = Nothing
                            Dim str As String = Nothing
                            ' contlista is form-level state, reset for each face so an earlier
                            ' face's split is not reused.
                            contlista = Nothing
                            If Not IsNothing(xdata) Then
                                Dim msgstring_Fex As String = ""
                                Dim msgstringten_Fex As String = ""
                                ' Each later match overwrites the earlier one, so the last keyword
                                ' found in the order fex, fin, f1, f2, f3, f4 wins. The captured
                                ' text runs from the keyword up to the next ")".
                                If xdata.ToString.Contains("fex") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("fex"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If xdata.ToString.Contains("fin") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("fin"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If xdata.ToString.Contains("f1") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f1"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If xdata.ToString.Contains("f2") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f2"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If xdata.ToString.Contains("f3") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f3"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If xdata.ToString.Contains("f4") Then
                                    msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f4"))
                                    msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                                End If
                                If Not msgstringten_Fex = "" Then
                                    ' Example: captured text "fex;L1" splits to "fex", and the new
                                    ' string becomes "fex;" followed by the outer block's layer
                                    ' name.
                                    contlista = msgstringten_Fex.Split(";")
                                    fex1 = contlista(0)
                                    str = fex1 & ";" & br.Layer

                                    ' Group code 1001 names the DOMUS application and 1000 holds
                                    ' the string. The face's DOMUS data is reset to this single
                                    ' keyword;layer value.
                                    reb = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, str))

                                    faceObj.XData = reb

                                End If
                            End If
                        End If
                        ' DoEvents keeps the form responsive while large block definitions are
                        ' traversed.
                        WinForms.Application.DoEvents()
                    Next
                End If
                ' Faces placed directly in the block definition get the same keyword;layer rewrite
                ' as nested ones.
                If TypeOf objBloco Is Face Then
                    Dim faceObj As Face = objBloco
                    Dim xdata As Object = faceObj.XData
                    Dim reb As New ResultBuffer()
                    Dim str As String = Nothing
                    Dim str2 As String = Nothing
                    contlista = Nothing
                    If Not IsNothing(xdata) Then
                        Dim msgstring_Fex As String = ""
                        Dim msgstringten_Fex As String = ""
                        If xdata.ToString.Contains("fex") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("fex"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        If xdata.ToString.Contains("fin") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("fin"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        If xdata.ToString.Contains("f1") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f1"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        If xdata.ToString.Contains("f2") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f2"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        If xdata.ToString.Contains("f3") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f3"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        If xdata.ToString.Contains("f4") Then
                            msgstring_Fex = xdata.ToString.Substring(xdata.ToString.IndexOf("f4"))
                            msgstringten_Fex = msgstring_Fex.Substring(0, msgstring_Fex.IndexOf(")"))
                        End If
                        ' An empty capture (no keyword found) leaves the face's extended data
                        ' untouched.
                        If Not msgstringten_Fex = "" Then
                            contlista = msgstringten_Fex.Split(";")
                            str = contlista(0)
                            str2 = str & ";" & br.Layer

                            reb = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, str2))

                            faceObj.XData = reb

                        End If
                    End If
                End If
                WinForms.Application.DoEvents()
            Next
SalteH:
        End If

        ' Values are trimmed before hand-off. entX is either the original entity or the reference
        ' inserted above.
        AplicaMatUpdateHandle(Modulo, CodPeca, descriPeca, Tabela, Trim(Ch), Trim(f1), Trim(f2), Trim(f3), Trim(f4), Trim(fin), Trim(fex), outros, RevBordas, db, trans, entX, rota)

    End Sub
End Class
End Namespace
