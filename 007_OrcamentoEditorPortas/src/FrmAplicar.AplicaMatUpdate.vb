' Writes a material and piece data onto AutoCAD entities, and looks up the door model drawing,
' group name and type that belong to a piece. AplicaMatUpdate assigns a material to the entity's
' layer and stores the piece fields as one semicolon-joined XData string: under DOMUS for 3D
' solids, and under DOMUS_ORCA_NOME for block references. GetXdataItem reads the DOMUS_ORCA_NOME
' value back from a selection. FindModelosPorta finds a .dwg file in the folder above the
' application directory. FindTipoMovel maps a name to a type through the CodigoTipo table, using
' the shared connection conexão.
Imports System.IO
Imports System.Data.OleDb
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Orcamento.Login
Imports GcadAcc = Autodesk.AutoCAD.ApplicationServices.Core.Application


Partial Public Class FrmAplicar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the DOMUS_ORCA_NOME entry in the string form of a block's XData. Its value, the
    ''' 1000 string that follows that application name, is read whole by FrmAplicaMat.ValorXdata (024).
    ''' </summary>
    Private Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"

    ''' <summary>
    ''' Works inside the caller's transaction and commits nothing, so the changes last only if the
    ''' caller commits trans. The material goes on the layer, not on the entity, so every entity on
    ''' that layer takes it.
    ''' </summary>
    Private Sub AplicaMatUpdate(ByVal Modulo As String, ByVal CodPeca As String, _
                                ByVal Tabela As String, ByVal Ch As String, ByVal F1 As String, _
                                ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal Fin As String, _
                                ByVal Fex As String, ByVal outros As String, ByVal rota As Integer, ByVal flagMat As String, _
                                ByVal RevBodas As String, ByVal descriPeca As String, ByVal Borda2 As String, _
                                ByVal trav As String, ByVal pux As String, ByVal pospux As String, _
                                ByVal qtdtrav As String, _
                                ByRef db As Database, ByRef trans As Autodesk.AutoCAD.DatabaseServices.Transaction, _
                                ByRef entidade As Autodesk.AutoCAD.DatabaseServices.Entity)

        Dim subSet As New DBObjectCollection
        Dim macro As String = Nothing

        Dim DBmaterial As DBDictionary = trans.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite)

        Dim blockTbl As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)

        Dim lyrTable As LayerTable = trans.GetObject(db.LayerTableId, OpenMode.ForWrite)

        If lyrTable.Has(entidade.Layer) Then
            If Not lyrTable.IsWriteEnabled Then lyrTable.UpgradeOpen()
            Dim layerTableId As ObjectId = lyrTable.Item(entidade.Layer)

            Dim lyrTableRecord As LayerTableRecord = trans.GetObject(layerTableId, OpenMode.ForWrite)

            ' The dictionary key is the trimmed Ch, plus "H" when rota is 1. For example, Ch "
            ' MDF18 " with rota 1 gives the key "MDF18H".
            lyrTableRecord.MaterialId = DBmaterial(Trim(Ch) & If(rota = 1, "H", ""))
        End If

        Try
            If TypeOf entidade Is Solid3d Then
                Dim rbb As ResultBuffer
                Dim handleString As String = Nothing
                handleString = entidade.Handle.ToString

                ' Holds 16 fields in a fixed order, with Modulo second. rota is written as its
                ' number.
                handleString = CodPeca & ";" & Modulo & ";" & Ch & ";" & _
                               Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & _
                               F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & _
                               rota & ";" & flagMat & ";" & RevBodas & ";" & descriPeca & ";" & _
                               Borda2
                rbb = New ResultBuffer(New TypedValue(1001, "DOMUS"), New TypedValue(1000, handleString))
                entidade.XData = rbb

            ElseIf TypeOf entidade Is BlockReference Then
                Dim objBlk As BlockReference = entidade

                macro = objBlk.Name

                Dim handleString As String = Nothing

                handleString = objBlk.Handle.ToString

                ' Blocks named rede, trilhoinf or trilhosup are left with their existing XData.
                If macro <> "rede" And macro <> "trilhoinf" And macro <> "trilhosup" Then

                    If LCase(macro.Substring(0, 2)) = "np" Then
                    End If

                    Dim secondString As String
                    Dim rbb1 As ResultBuffer
                    secondString = Nothing

                    ' Uses the solid's field order without Modulo, with trav, pux, pospux and
                    ' qtdtrav appended, for 19 fields in all.
                    secondString = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBodas & ";" & descriPeca & ";" & Borda2 & ";" & trav & ";" & pux & ";" & pospux & ";" & qtdtrav
                    rbb1 = New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"), New TypedValue(1000, secondString))

                    objBlk.XData = rbb1
                    ' Runs after the new DOMUS_ORCA_NOME entry is set on the block.
                    SetXdataPorta(objBlk)

                End If

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown to the user here, and the sub then returns
            ' normally.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the DOMUS_ORCA_NOME value of the first selected block reference that carries one. As
    ''' it scans, it sets Modulo and the ByRef Tipo from each block's NOME attribute.
    ''' </summary>
    Private Function GetXdataItem(ByRef acSSPrompt As Autodesk.AutoCAD.EditorInput.PromptSelectionResult, ByRef Tipo As Integer) As String
        Dim module_ As String

        ' The transaction is never committed, so disposing it aborts it and nothing opened for
        ' write is saved.
        Using Trans As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

            Dim acSSet As Autodesk.AutoCAD.EditorInput.SelectionSet = acSSPrompt.Value()

            For Each acSSObj As SelectedObject In acSSet
                If Not IsDBNull(acSSObj) Then

                    Dim entidade As Entity = Trans.GetObject(acSSObj.ObjectId, OpenMode.ForWrite)

                    If TypeOf entidade Is BlockReference Then
                        Dim Blk As Autodesk.AutoCAD.DatabaseServices.BlockReference = entidade

                        Dim rb As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = Blk.XData
                        Dim attribCol As AttributeCollection = Blk.AttributeCollection
                        Dim attId As ObjectId
                        Dim obj As Autodesk.AutoCAD.DatabaseServices.AttributeReference
                        Dim nomeBloco As String = ""
                        For Each attId In attribCol

                            obj = Trans.GetObject(attId, OpenMode.ForWrite)
                            Using attDef As New Autodesk.AutoCAD.DatabaseServices.AttributeDefinition

                            ' Only the tags NOME and nome match. The scan stops at the first
                            ' match.
                            If obj.Tag = "NOME" Or obj.Tag = "nome" Then
                                Modulo = obj.TextString
                                nomeBloco = obj.TextString
                                Exit For
                            End If
                            End Using
                            Application.DoEvents()
                        Next

                        ' Tipo is reassigned for every block visited, so with no XData hit it
                        ' reflects the last block. A block without a NOME attribute leaves
                        ' nomeBloco empty, which gives 1.
                        Select Case LCase(nomeBloco)
                            Case "npb", "npkk", "npjj", "npvd", "npvi", "npvv", "npf", "npe", "npee", "npd", "npdd", "npc", "npbb", "npa", "npaa"
                                Tipo = 0
                            Case Else
                                Tipo = 1
                        End Select

                        ' Returns at the first block that has the entry, so later selected objects
                        ' are not examined.
                        If rb IsNot Nothing AndAlso rb.ToString.Contains("DOMUS_ORCA_NOME") Then
                            module_ = Quarovia.FrmAplicaMat.ValorXdata(rb, "DOMUS_ORCA_NOME")

                            Return module_
                        End If
                    End If

                End If
            Next

        End Using

        Return ""
    End Function

    Private Function FindModelosPorta(ByVal codigo As String, ByVal base As String, ByVal altura As String) As String

        Dim file1 As String = Nothing
        Dim baseP, alturaP, CodPeca, caminho As String

        baseP = base.Substring(0, 1)
        alturaP = altura.Substring(0, 1)

        ' The first characters of base and altura are inserted after the first two of codigo. For
        ' example, codigo "npa12", base "60" and altura "90" give "np69a12". codigo needs at least
        ' two characters, and base and altura must not be empty.
        CodPeca = codigo.Substring(0, 2) & baseP & alturaP & codigo.Substring(2)

        ' The search folder is the parent of the application's directory, with a trailing
        ' backslash.
        caminho = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\"

        Dim pasta As DirectoryInfo
        pasta = New DirectoryInfo(caminho)

        Dim ficheiro As String = CodPeca
        Dim altura1 As String
        Dim base1 As String
        Dim nome As String

        If File.Exists(caminho & ficheiro & ".dwg") Then

            file1 = caminho & ficheiro & ".dwg"

        Else

            ' The fallback ignores base and altura. It takes the first "np" file that matches
            ' codigo once characters 2 and 3 are dropped, and the comparison ignores case. The
            ' first match depends on the order GetFiles returns the files.
            For Each fich As FileInfo In pasta.GetFiles("*.dwg")

                Dim palavra As String = fich.Name.Substring(0, fich.Name.LastIndexOf("."))
                ' Only names of at least five characters are checked, so removing characters 2
                ' and 3 stays in range.
                If palavra.Substring(0, fich.Name.LastIndexOf(".")).Length > 4 Then
                    nome = palavra.Substring(0, fich.Name.LastIndexOf("."))
                    ' This prefix check is case-sensitive, so only lowercase "np" names reach the
                    ' comparison.
                    If nome.Substring(0, 2) = "np" Then

                        ' For example, "np69a12" becomes "npa12", which is then compared with
                        ' codigo.
                        ficheiro = nome.Substring(0, 2) & nome.Substring(4)

                        base1 = nome.Substring(2, 1)

                        altura1 = nome.Substring(3, 1)

                        If LCase(ficheiro) = LCase(codigo) Then
                            file1 = fich.FullName

                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        file1 = file1
        ' Returns Nothing when neither the exact file nor a fallback match exists.
        Return file1
    End Function

    ''' <summary>
    ''' Finds a group that holds ent by walking the objects in its persistent reactor list.
    ''' </summary>
    Private Function FindGroup(ByVal ent As Entity, ByVal db As Database) As String
        Dim foundGName As String = ""
        Try
            Using t As Transaction = db.TransactionManager.StartTransaction()
                Dim persistentReactorIds As ObjectIdCollection = ent.GetPersistentReactorIds()
                For Each oId As ObjectId In persistentReactorIds
                    Dim dbObj As DBObject = t.GetObject(oId, OpenMode.ForWrite)
                    If TypeOf dbObj Is Group Then
                        ' If ent belongs to several groups, the last group in the reactor list
                        ' wins.
                        foundGName = TryCast(dbObj, Group).Name
                    End If
                Next
            End Using
        Catch e As Autodesk.AutoCAD.Runtime.Exception
            If IsNothing(e) Then

            End If
        End Try
        foundGName = foundGName
        ' Empty when no group is found or when an AutoCAD runtime exception stopped the scan.
        Return foundGName
    End Function

    ''' <summary>
    ''' Returns the lowercased, trimmed type from the first CodigoTipo row whose first column,
    ''' trimmed, occurs in nome regardless of case. Otherwise it returns "inf".
    ''' </summary>
    Private Function FindTipoMovel(ByVal nome As String) As String
        Dim tipo As String = "inf"
        Dim Column1 As String
        ' Closing first makes sure the following Open starts from a closed connection, whatever
        ' state earlier code left it in.
        conexão.Close()
        conexão.Open()
        Dim reader As System.Data.Common.DbDataReader
        Dim comando As System.Data.Common.DbCommand
        Dim sql1 As String

        comando = conexão.CreateCommand
        sql1 = "SELECT * FROM CodigoTipo"

        Try
            comando.CommandText = sql1

            reader = comando.ExecuteReader()

            While reader.Read()

                Column1 = reader(0)

                ' Rows are tested in reader order and the first hit wins. A row whose code is
                ' blank after trimming matches any nome.
                If LCase(nome).Contains(LCase(LTrim(RTrim(Column1)))) Then
                    ' For example, nome "Modulo_SUP_60" with a row ("sup", "Sup ") gives "sup".
                    tipo = LCase(LTrim(RTrim(CStr(reader(1)))))
                    Exit While
                End If

            End While
            conexão.Close()

        Catch e As Autodesk.AutoCAD.Runtime.Exception

            ' After an AutoCAD runtime exception, the connection is closed and the default "inf"
            ' is returned.
            conexão.Close()
            tipo = "inf"

        End Try

        tipo = tipo

        Return tipo

    End Function
End Class
