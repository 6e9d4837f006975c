' Rebuilds a block reference from a drawing file chosen by name and layer, writes a tagged text
' marker carrying extended data, and loads lookup lists from datasets into module-level lists.
' InsertBlk reads shared module state that must be set before the call (bName, blkref, La, Al, Pr,
' Modulo, grp and others). Inside the open MAIN_TRANS transaction it replaces blkref with the
' newly inserted reference. CriarInfo runs its own transaction and calls AddRegAppTableRecord so
' the DADOS application name is registered before xdata is attached. GetTipoMovel searches
' ListaCodigoTipo, so PopCodigoTipo must run first for any code to be found.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices.Marshal
Imports Orcamento.Relatorios
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Collections.Generic

Imports cTranslators

Namespace Relatorios
    Partial Module Globals

        ''' <summary>
        ''' Splits bName on "$": the first part names the drawing file and the rest, if any, names
        ''' the layer. For example "porta$MOV$2" gives blknome "porta" and blklayer "MOV$2", and any
        ''' parts after the third are dropped. Returns False when the drawing file is missing or
        ''' InsertFile returns Nothing.
        ''' </summary>
        Function InsertBlk() As Boolean
            Try

                contlista2 = bName.Split("$")

                If contlista2.Count > 1 Then
                    blknome = contlista2(0)
                    blklayer = contlista2(1) & If(contlista2.Count > 2, "$" & contlista2(2), "")

                    ' With a layer part, the block is re-inserted only when the current reference
                    ' sits on a different layer, compared case-insensitively; otherwise nothing
                    ' changes and True is returned.
                    If LCase(blkref.Layer) <> LCase(blklayer) Then
                        ' For blknome "topo" (a case-sensitive match, while the file name is
                        ' lower-cased), the variant file topov.dwg under dwgs-mat is used whenever
                        ' Al differs from what EncEsp returns for La, Pr and Al.
                        If blknome = "topo" And Al <> EncEsp(La, Pr, Al) Then
                            nnn = mpath & "dwgs-mat\" & LCase(blknome) & "v.dwg"
                        Else
                            nnn = mpath & "dwgs-mat\" & LCase(blknome) & ".dwg"
                        End If

                        ' A missing file stops the update with a warning and False before anything
                        ' is inserted, so blkref and the group are left as they were.
                        If IO.File.Exists(nnn) = False Then
                            MsgBox("O componente: " & vbCrLf & nnn & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                            Return False
                        End If

                        ' La, Al and Pr go through CDbl, so they must hold numeric text under the
                        ' current culture, or the conversion throws and control falls into the
                        ' catch.
                        blkrefnovo = InsertFile(nnn, blknome, blkref, Modulo, CDbl(La), CDbl(Al), CDbl(Pr), CodPeca, Tabela, XdataString)
                        If IsNothing(blkrefnovo) Then Return False

                        ' Reopens the new reference for write in the shared transaction and makes
                        ' it the current blkref, so later code works on the replacement, with its
                        ' handle kept in idHand.
                        ENTIDADE = MAIN_TRANS.GetObject(blkrefnovo.ObjectId, OpenMode.ForWrite)
                        blkref = ENTIDADE
                        idHand = blkref.Handle.ToString
                        If flagMsg = True Then MsgBox("Atualizou ENTIDADE")
                        ' A Modulo of "XXX" keeps the reference out of grp; otherwise, with
                        ' flagGroup set, the reference is inserted at the first position of the
                        ' group.
                        If Modulo <> "XXX" And flagGroup = True Then
                            grp.InsertAt(0, blkref.ObjectId)
                            If flagMsg = True Then MsgBox("Inseriu no grupo")
                        End If
                    End If
                Else
                    ' Without a layer part, the block is re-inserted unconditionally, using the
                    ' same file selection and group handling as above.
                    blknome = contlista2(0)
                    If blknome = "topo" And Al <> EncEsp(La, Pr, Al) Then
                        nnn = mpath & "dwgs-mat\" & LCase(blknome) & "v.dwg"
                    Else
                        nnn = mpath & "dwgs-mat\" & LCase(blknome) & ".dwg"
                    End If

                    If IO.File.Exists(nnn) = False Then
                        MsgBox("O componente: " & vbCrLf & nnn & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", MsgBoxStyle.Critical, "Alerta")
                        Return False
                    End If

                    blkrefnovo = InsertFile(nnn, blknome, blkref, Modulo, CDbl(La), CDbl(Al), CDbl(Pr), CodPeca, Tabela, XdataString)

                    If IsNothing(blkrefnovo) Then Return False

                    ENTIDADE = MAIN_TRANS.GetObject(blkrefnovo.ObjectId, OpenMode.ForWrite)
                    blkref = ENTIDADE
                    idHand = blkref.Handle.ToString
                    If flagMsg = True Then MsgBox("Atualizou ENTIDADE")
                    If Modulo <> "XXX" And flagGroup = True Then
                        grp.InsertAt(0, blkref.ObjectId)
                        If flagMsg = True Then MsgBox("Inseriu no grupo")
                    End If
                End If

            Catch ex As System.Exception
                MsgBox("InsertBlock: " & ex.Message & ControlChars.Cr & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End Try
            If flagMsg = True Then MsgBox("Finalixou função InsertBlk")
            Return True
        End Function
        ''' <summary>
        ''' Registers an xdata application name once. The table is opened for read and upgraded only
        ''' when the name is absent, so repeated calls add no duplicate record.
        ''' </summary>
        Sub AddRegAppTableRecord(ByRef tr As Transaction, ByVal regAppName As String)
            Dim rat As RegAppTable = tr.GetObject(db.RegAppTableId, OpenMode.ForRead, False)

            If Not rat.Has(regAppName) Then
                If Not rat.IsWriteEnabled Then rat.UpgradeOpen()
                Dim ratr As New RegAppTableRecord
                ratr.Name = regAppName
                rat.Add(ratr)
                tr.AddNewlyCreatedDBObject(ratr, True)
            End If
        End Sub
        ''' <summary>
        ''' Stores info as DADOS xdata on the text in the current space whose string equals tipo.
        ''' When no such text carries a DADOS string, it creates a new text on layer INFO at the
        ''' origin.
        ''' </summary>
        Sub CriarInfo(ByVal tipo As String, ByVal info As String)
            Dim DADOS As Boolean = False
            Dim existe As Boolean = False
            Dim txt As DBText
            Dim xdataBuffer As ResultBuffer
            Dim tipovalue As String

            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim btr As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
                ' Every entity in the space is opened for write while scanning, not only text
                ' entities.
                For Each id As ObjectId In btr
                    Dim acEnt As Entity = tr.GetObject(id, OpenMode.ForWrite)
                    If TypeOf (acEnt) Is DBText Then
                        txt = acEnt
                        tipovalue = Nothing
                        Dim txtBuffer As ResultBuffer = txt.XData
                        Dim texto As String
                        texto = txt.TextString
                        If texto = tipo Then
                            existe = True
                            If Not IsNothing(txtBuffer) Then
                                ' Walks the xdata in order. A 1001 "DADOS" entry marks the start
                                ' of this application's data, and the first 1000 string after it
                                ' triggers replacement of the whole buffer with one holding only
                                ' info. The transaction then commits and the sub ends.
                                For Each objs In txtBuffer
                                    If TypeOf objs.Value Is String Then
                                        If objs.TypeCode = 1001 And Trim(objs.Value) = "DADOS" Then
                                            DADOS = True
                                        Else
                                            If objs.TypeCode = 1000 And DADOS = True Then
                                                tipovalue = objs.Value
                                                xdataBuffer = New ResultBuffer(New TypedValue(1001, "DADOS"), New TypedValue(1000, info))
                                                txt.XData = xdataBuffer
                                                tr.Commit()
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Next
                                ' Only the first matching text that has xdata is examined; if it
                                ' lacks a DADOS string, the loop stops and a new text is created
                                ' below.
                                Exit For
                            End If
                        End If
                    End If
                Next
                txt = New DBText
                txt.TextString = tipo
                txt.Position = New Point3d(0, 0, 0)
                Dim time As Autodesk.AutoCAD.DatabaseServices.ObjectId
                Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)

                ' The INFO layer is created when absent, taking its colour from the new text.
                If (lt.Has("INFO")) Then
                    txt.Layer = "INFO"
                Else
                    Dim ltr As New LayerTableRecord
                    lt.UpgradeOpen()
                    ltr.Name = "INFO"
                    ltr.Color = txt.Color
                    time = lt.Add(ltr)
                    tr.AddNewlyCreatedDBObject(ltr, True)
                    txt.Layer = ltr.Name
                End If

                Dim entId As ObjectId = btr.AppendEntity(txt)

                tr.AddNewlyCreatedDBObject(txt, True)

                ' The application name must be in the RegApp table before xdata naming it can be
                ' assigned.
                AddRegAppTableRecord(tr, "DADOS")

                xdataBuffer = New ResultBuffer(New TypedValue(1001, "DADOS"), New TypedValue(1000, info))

                txt.XData = xdataBuffer

                tr.Commit()
            End Using
        End Sub
        ''' <summary>
        ''' Maps a piece code to an upper-cased type, defaulting to "INF" for an empty or unknown
        ''' code. A match also sets modDescri to its description, and an exception sets it to
        ''' "ARMARIO". An unknown code gives "INF" and leaves modDescri unchanged.
        ''' </summary>
        Function GetTipoMovel(codigo As String) As String
            Dim tipo As String
            If codigo = "" Then
                GetTipoMovel = "INF"
            Else
                tipo = "INF"
                Try
                    Dim codTipo As CodigoTipo
                    codTipo = ListaCodigoTipo.Find(Function(x) x.Codigo = codigo)
                    If Not IsNothing(codTipo) Then
                        tipo = codTipo.Tipo
                        modDescri = codTipo.Descricao
                    End If
                    GetTipoMovel = UCase(tipo)
                Catch ex As Exception
                    modDescri = "ARMARIO"
                    GetTipoMovel = "INF"
                End Try
            End If
        End Function
        ''' <summary>
        ''' Rebuilds ListaCodigoTipo from the CodigoTipo table, taking trimmed code, type and
        ''' description from the first three columns. An error shows a message and keeps the rows
        ''' already read in the list.
        ''' </summary>
        Sub PopCodigoTipo()
            ListaCodigoTipo = New List(Of CodigoTipo)
            Try
                For Each row In CodigoTipoDS.Tables("CodigoTipo").Rows
                    Dim tipo As New CodigoTipo
                    With tipo
                        .Codigo = Trim(row(0))
                        .Tipo = Trim(row(1))
                        .Descricao = Trim(row(2))
                    End With
                    ListaCodigoTipo.Add(tipo)
                Next
            Catch ex As Exception
                MsgBox("Códigos: " & ex.Message, MsgBoxStyle.Critical, "Atenção")
            End Try
        End Sub
        ''' <summary>
        ''' Same pattern for material relations. The fourth column goes through CSng, so a null or
        ''' non-numeric value stops the load at that row.
        ''' </summary>
        Sub PopRelacoes()
            ListaRelacoes = New List(Of MateriaisRelacoes)
            Try
                For Each row In MateriaisRelacoesDS.Tables("MateriaisRelacoes").Rows
                    Dim material As New MateriaisRelacoes
                    With material
                        .Id = Trim(row(0))
                        .Material = Trim(row(1))
                        .Relacao = Trim(row(2))
                        .Qt = CSng(row(3))
                    End With
                    ListaRelacoes.Add(material)
                Next
            Catch ex As Exception
                MsgBox("Relações: " & ex.Message, MsgBoxStyle.Critical, "Atenção")
            End Try

        End Sub
        ''' <summary>
        ''' Door types follow the same pattern. After trimming, the third column becomes an Integer
        ''' and the fourth a Single, and a bad value stops the load at that row.
        ''' </summary>
        Sub PopTiposPortas()
            ListaTiposPortas = New List(Of TiposPortas)
            Try
                For Each row In PortasDS.Tables("Portas").Rows
                    Dim porta As New TiposPortas
                    With porta
                        .Codigo = Trim(row(0))
                        .Descricao = Trim(row(1))
                        .Tipo = CInt(Trim(row(2)))
                        .Valor = CSng(Trim(row(3)))
                    End With
                    ListaTiposPortas.Add(porta)
                Next
            Catch ex As Exception
                MsgBox("Portas: " & ex.Message, MsgBoxStyle.Critical, "Atenção")
            End Try
        End Sub
        Sub PopGroups()
            Try
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Mensagem")
            End Try
        End Sub

    End Module
End Namespace
