' Assigns render materials to drawn furniture parts and records each part's material choices on
' the entity and in the in-memory module list. GetMat reads one property of a material from
' ListaMateriais by code. AplicaMatUpdate looks each code up in the same list, has CriaMat create
' the materials, and puts the carcass (Ch) material on the entity's layer through MATDICTIONARY.
' It then writes a semicolon-joined XData record and copies the same values onto the piece in
' ListaModulos whose Handle matches the entity's handle. All database writes go through the
' caller's transaction, so nothing persists unless the caller commits it.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Windows
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Reflection
Imports System.ServiceProcess

Namespace Orcamento.Quarovia
Partial Module Globals


    ''' <summary>
    ''' Returns one property of the first material in ListaMateriais whose Codigo equals Codigo,
    ''' picked by the lowercase key in Item; for example GetMat(code, "preco") yields that
    ''' material's Preco. The result is Nothing when the list is empty, when no code matches, or
    ''' when the key is not one of the listed names, so callers must test for Nothing before
    ''' converting the value.
    ''' </summary>
    Function GetMat(ByVal Codigo As String, ByRef Item As String)
        Dim ret
        Dim mat As Materiais = Nothing
        ret = Nothing
        If ListaMateriais.Count > 0 Then
            mat = ListaMateriais.Find(Function(x) x.Codigo = Codigo)
            If Not IsNothing(mat) Then
                Select Case Item
                    Case "descricao"
                        ret = mat.Descricao
                    Case "tipo"
                        ret = mat.Tipo
                    Case "base"
                        ret = mat.Base
                    Case "altura"
                        ret = mat.Altura
                    Case "espessura"
                        ret = mat.Espessura
                    Case "preco"
                        ret = mat.Preco
                    Case "tipocalc"
                        ret = mat.TipoCalculo
                    Case "aa"
                        ret = mat.aa
                    Case "bb"
                        ret = mat.bb
                    Case "cc"
                        ret = mat.cc
                    Case "dd"
                        ret = mat.dd
                    Case "ee"
                        ret = mat.ee
                    Case "ff"
                        ret = mat.ff
                    ' An unknown key such as "price" lands here rather than raising an error.
                    Case Else
                        ret = Nothing
                End Select
            Else
                ret = Nothing
            End If

        Else
            ret = Nothing
        End If
        Return ret

    End Function

    ''' <summary>
    ''' Applies the chosen materials to one part entity and stores the part's settings on it. rota =
    ''' 1 selects the rotated material variant, named with an "H" suffix, for the carcass and the
    ''' two faces (Fex, Fin). Any exception is shown to the user in a message box instead of being
    ''' passed to the caller.
    ''' </summary>
    Public Sub AplicaMatUpdate(ByVal Modulo As String, ByVal CodPeca As String, ByVal Tabela As String, ByVal Ch As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal Fin As String, ByVal Fex As String, ByVal outros As String, ByVal rota As Integer, ByVal flagMat As String, ByVal RevBordas As String, ByVal descriPeca As String, ByVal Borda2 As String, ByVal travess As String, ByVal pux As String, ByVal pospux As String, ByVal qtdtravess As String, ByVal Largura As Single, ByVal Profundidade As Single, ByVal Espessura As Single, ByRef db As Database, ByRef trans As Transaction, ByRef ent As Entity)
        Try
            ' An empty Ch skips all layer material assignment for Solid3d parts; the face
            ' materials below are still created.
            If Ch <> "" Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = Ch)
                If Not IsNothing(mat) Then
                    ' With rota = 1 a code "X" becomes material "XH" with last argument 1;
                    ' otherwise it stays "X" with 0. The same name must be used for the
                    ' MATDICTIONARY lookup below, or the layer would get a different material from
                    ' the one just created.
                    CriaMat(mat.Codigo & If(rota = 1, "H", ""), mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, If(rota = 1, 1, 0))
                    Dim layerTable As LayerTable = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)
                    If layerTable.Has(ent.Layer) Then
                        layerTable.UpgradeOpen()
                        Dim layerId As ObjectId = layerTable.Item(ent.Layer)
                        Dim lay As LayerTableRecord = trans.GetObject(layerId, OpenMode.ForWrite)
                        ' The material goes on the layer record, not the entity, so every entity
                        ' on that layer whose material is ByLayer shows it.
                        Dim mattot As ObjectId = MATDICTIONARY(mat.Codigo & If(rota = 1, "H", ""))
                        lay.MaterialId = mattot
                    End If
                Else
                    Dim layerTable As LayerTable = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)
                    If layerTable.Has(ent.Layer) Then
                        ' Codes missing from ListaMateriais are only handled when they are
                        ' "espelho" or "vidro", which get fixed materials built from constants;
                        ' any other unknown Ch leaves the layer unchanged.
                        If Ch = "espelho" Then
                            CriaMat("Espelho", "", 0, 100, 100, 0, False)
                            layerTable.UpgradeOpen()
                            Dim layerId As ObjectId = layerTable.Item(ent.Layer)
                            Dim lay As LayerTableRecord = trans.GetObject(layerId, OpenMode.ForWrite)
                            Dim mattot As ObjectId = MATDICTIONARY("Espelho")
                            lay.MaterialId = mattot
                        ElseIf Ch = "vidro" Then
                            CriaMat("Vidro", "", 0, 100, 50, 100, False)
                            layerTable.UpgradeOpen()
                            Dim layerId As ObjectId = layerTable.Item(ent.Layer)
                            Dim lay As LayerTableRecord = trans.GetObject(layerId, OpenMode.ForWrite)
                            Dim mattot As ObjectId = MATDICTIONARY("Vidro")
                            lay.MaterialId = mattot
                        End If
                    End If
                End If
            End If

            ' The outer and inner face materials are only created here, not assigned, and follow
            ' the same rotation suffix as Ch.
            If Fex <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = Fex)
                If Not IsNothing(mat) Then
                    CriaMat(mat.Codigo & If(rota = 1, "H", ""), mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, If(rota = 1, 1, 0))
                End If

            End If
            If Fin <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = Fin)
                If Not IsNothing(mat) Then

                    CriaMat(mat.Codigo & If(rota = 1, "H", ""), mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, If(rota = 1, 1, 0))
                End If

            End If
            ' F1 to F4 are always created under the plain code with a False last argument,
            ' whatever rota is.
            If F1 <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = F1)
                If Not IsNothing(mat) Then

                    CriaMat(mat.Codigo, mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, False)
                End If

            End If
            If F2 <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = F2)
                If Not IsNothing(mat) Then
                    CriaMat(mat.Codigo, mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, False)
                End If

            End If
            If F3 <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = F3)
                If Not IsNothing(mat) Then

                    CriaMat(mat.Codigo, mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, False)
                End If

            End If
            If F4 <> vbNullString Then
                Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = F4)
                If Not IsNothing(mat) Then

                    CriaMat(mat.Codigo, mat.Textura, mat.Cor, mat.Glossness, mat.Reflectivity, mat.Transparecy, False)
                End If

            End If
            ' Solid3d parts get the "DOMUS" record, which includes the module code and the three
            ' dimensions.
            If TypeOf ent Is Solid3d Then
                Dim kk = ent.Handle.ToString
                ' The fields run
                ' CodPeca;Modulo;Ch;Fex;Fin;F1;F2;F3;F4;outros;Tabela;rota;flagMat;RevBordas;descriPeca;Borda2;Largura;Profundidade;Espessura,
                ' so readers must split on ";" by position. Dimensions use "0.00" under the
                ' current culture, so 600 becomes "600.00" or "600,00" depending on the decimal
                ' separator. A ";" inside any text value would shift every later field.
                Dim m As String = CodPeca & ";" & Modulo & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & descriPeca & ";" & Borda2 & ";" & Largura.ToString("0.00") & ";" & Profundidade.ToString("0.00") & ";" & Espessura.ToString("0.00")
                ' Group code 1001 names the application that owns the data and 1000 holds the
                ' string, so assigning XData replaces whatever this entity had under that
                ' application name.
                Dim rsc As ResultBuffer = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, m))
                ent.XData = rsc
                ' The piece is updated only when both the module code and the entity's handle are
                ' found; otherwise only the entity's XData changes.
                Dim mod1 = ListaModulos.Find(Function(x) x.Codigo = Modulo)
                If Not IsNothing(mod1) Then
                    ' Parts are matched by their handle, stored as hex text in Handle.
                    Dim peca = mod1.Pecas.Find(Function(x) x.Handle = kk)
                    If Not IsNothing(peca) Then
                        peca.Descricao = descriPeca
                        peca.Ch = Ch
                        peca.Rex = Fex
                        peca.Rin = Fin
                        peca.F1 = F1
                        peca.F2 = F2
                        peca.F3 = F3
                        peca.F4 = F4
                        peca.Outros = outros
                        peca.Rota = rota
                        peca.FlagMat = flagMat
                        peca.RevBordas = RevBordas
                        peca.Descricao = descriPeca
                        peca.Borda2 = Borda2
                    End If
                End If
            ElseIf TypeOf ent Is BlockReference Then
                ' Block references get the "DOMUS_ORCA_NOME" record instead, with no module code
                ' or dimensions.
                Dim bloco As BlockReference = CType(ent, BlockReference)
                Dim Nome = bloco.Name
                Dim kk = bloco.Handle.ToString
                ' Blocks named "rede", "trilhoinf" and "trilhosup" are left untouched, with no
                ' material and no XData.
                If Nome <> "rede" And Nome <> "trilhoinf" And Nome <> "trilhosup" Then
                    ' Only blocks whose name starts with "np" in any case take the Fex material on
                    ' their layer. A name shorter than two characters makes Substring throw, which
                    ' ends the whole method in the outer message box.
                    If LCase(Nome.Substring(0, 2)) = "np" AndAlso Fex <> "" Then
                        ' Failures while assigning this layer material are swallowed, so the XData
                        ' and piece update below still run.
                        Try
                            If Not IsDBNull(MATDICTIONARY(Fex & If(rota = 1, "H", ""))) Then
                                ' Only entities whose material follows the layer are affected,
                                ' since an entity with its own material would not show the
                                ' layer's.
                                If ent.Material = "ByLayer" Then
                                    Dim layerTable As LayerTable = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)
                                    If layerTable.Has(ent.Layer) Then
                                        layerTable.UpgradeOpen()
                                        Dim layerId As ObjectId = layerTable.Item(ent.Layer)
                                        Dim lay As LayerTableRecord = trans.GetObject(layerId, OpenMode.ForWrite)
                                        Dim mattot As ObjectId = MATDICTIONARY(Fex & If(rota = 1, "H", ""))
                                        lay.MaterialId = mattot
                                    End If
                                End If

                            End If
                        Catch ex As System.Exception
                        End Try
                    End If

                    ' Unlike the Solid3d record, this one ends with the crossbar, handle and
                    ' handle-position fields, so the two record layouts cannot be parsed the same
                    ' way.
                    Dim m As String = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas & ";" & descriPeca & ";" & Borda2 & ";" & travessa & ";" & pux & ";" & pospux & ";" & qtdtravess & ";" & tipopta
                    Dim rsc As ResultBuffer = New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"), New TypedValue(1000, m))
                    bloco.XData = rsc
                    Dim mod1 = ListaModulos.Find(Function(x) x.Codigo = Modulo)
                    If Not IsNothing(mod1) Then
                        Dim peca = mod1.Pecas.Find(Function(x) x.Handle = kk)
                        If Not IsNothing(peca) Then
                            peca.Descricao = descriPeca
                            peca.Ch = Ch
                            peca.Rex = Fex
                            peca.Rin = Fin
                            peca.F1 = F1
                            peca.F2 = F2
                            peca.F3 = F3
                            peca.F4 = F4
                            peca.Outros = outros
                            peca.Rota = rota
                            peca.FlagMat = flagMat
                            peca.RevBordas = RevBordas
                            peca.Borda2 = Borda2
                        End If
                    End If
                    ' Runs last, after this method has written the block's XData and updated its
                    ' piece.
                    SetXdataPeca(bloco)
                End If
            End If
        Catch ex As System.Exception
            ' The stack trace is shown to the user, and nothing is rolled back here; any writes
            ' made before the error stay in the caller's transaction.
            MsgBox("Problema na aplicação de material:  " & vbCr & "Erro: " & ex.Message & vbCr & "Local: " & ex.StackTrace, MsgBoxStyle.Exclamation)

        End Try
    End Sub

End Module
End Namespace
