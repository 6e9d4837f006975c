' Copies per-layer settings (Ch, Fex, Fin, RevBordas and edge values F1–F4) onto the current
' piece, builds hardware XData, and replaces a block reference with one whose definition comes
' from a DWG file. UpdateFromLayerGroup reads and writes shared module state (ENTIDADE, flagPorta,
' tipopeca, the edge fields and others), which callers must set first and read afterwards. When
' flagTab is 1 it sets XdataFerr and flagFerr, and InsertFile later reads them to stamp FERRAGENS
' XData on the new reference. InsertFile and FindGroup open every object through the shared
' MAIN_TRANS, so that transaction must be open. EncEsp and FindTipoPorta are standalone helpers:
' the smallest of three magnitudes and a type lookup in SQL Server.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.IO
Imports System.Diagnostics
Imports Autodesk.AutoCAD.EditorInput
Imports System.Runtime.InteropServices
Imports System.Reflection


Namespace Orcamento.Quarovia
Partial Module Globals

    ''''''''''''''criar objetos do autocad  

    Sub UpdateFromLayerGroup(flagTab As Integer)

        ' flagTab 2 only syncs from the layer lists and then returns, whether or not a layer
        ' matched. It never calls UpdateMatsPecas and skips the trimming below.
        If flagTab = 2 Then
            If flagPorta Then
                ' The layer match is exact string equality with ENTIDADE.Layer. Find returns the
                ' first match, so later entries for the same layer are ignored.
                Dim elemento = ListaFrentes.Find(Function(p) p.Layer = ENTIDADE.Layer)
                If Not IsNothing(elemento) = True Then
                    Ch = elemento.Ch
                    Fex = elemento.Rex
                    Fin = elemento.Rin
                    RevBordas = elemento.RevBordas
                    Borda = elemento.Borda
                    pux = elemento.Puxador
                    travessa = elemento.Travessa
                    ' Only edges that already hold a value are overwritten, so an edge the piece
                    ' leaves empty stays empty. Front entries put their single Borda value on all
                    ' four sides.
                    If F1 <> vbNullString Then F1 = elemento.Borda
                    If F2 <> vbNullString Then F2 = elemento.Borda
                    If F3 <> vbNullString Then F3 = elemento.Borda
                    If F4 <> vbNullString Then F4 = elemento.Borda
                    Exit Sub
                End If
            Else
                Dim elemento = ListaEstrutura.Find(Function(p) p.Layer = ENTIDADE.Layer)
                If Not IsNothing(elemento) = True Then
                    Ch = elemento.Ch
                    Fex = elemento.Rex
                    Fin = elemento.Rin
                    RevBordas = elemento.RevBordas
                    ' Unlike the full path further down, this branch uses the two-band layout
                    ' without checking that elemento.F2 is non-empty.
                    If elemento.Borda2 = 1 Then
                        Borda2 = 1
                        ' tipopeca chooses where the second band F2 goes: L puts it on F3,
                        ' straight (0) puts it on F2, and U uses F1 on every side. Any other
                        ' tipopeca leaves F1–F4 as they were while Borda2 is still set to 1.
                        Select Case tipopeca
                            Case 1 'L
                                If F1 <> vbNullString Then F1 = elemento.F1
                                If F2 <> vbNullString Then F2 = elemento.F1
                                If F3 <> vbNullString Then F3 = elemento.F2
                                If F4 <> vbNullString Then F4 = elemento.F1
                            Case 2 'U
                                If F1 <> vbNullString Then F1 = elemento.F1
                                If F2 <> vbNullString Then F2 = elemento.F1
                                If F3 <> vbNullString Then F3 = elemento.F1
                                If F4 <> vbNullString Then F4 = elemento.F1
                            Case 0 'Reto
                                If F1 <> vbNullString Then F1 = elemento.F1
                                If F2 <> vbNullString Then F2 = elemento.F2
                                If F3 <> vbNullString Then F3 = elemento.F1
                                If F4 <> vbNullString Then F4 = elemento.F1
                        End Select
                    Else
                        Borda2 = 0
                        If F1 <> vbNullString Then F1 = elemento.F1
                        If F2 <> vbNullString Then F2 = elemento.F1
                        If F3 <> vbNullString Then F3 = elemento.F1
                        If F4 <> vbNullString Then F4 = elemento.F1
                    End If
                End If
            End If
            Exit Sub
        End If

        Call UpdateMatsPecas(CodPeca, Tabela, tipomovel, Ch, Fex, Fin, F1, F2, F3, F4, rota, flagMat, DescriPeca)

        ' LTrim and RTrim strip only spaces, and Replace removes line feeds anywhere in the
        ' string, so " 18" & vbLf becomes "18". A value made only of spaces becomes "", which the
        ' vbNullString checks below treat as empty.
        Ch = LTrim(RTrim(Ch)).Replace(vbLf, "")
        Fex = LTrim(RTrim(Fex)).Replace(vbLf, "")
        Fin = LTrim(RTrim(Fin)).Replace(vbLf, "")
        F1 = LTrim(RTrim(F1)).Replace(vbLf, "")
        F2 = LTrim(RTrim(F2)).Replace(vbLf, "")
        F3 = LTrim(RTrim(F3)).Replace(vbLf, "")
        F4 = LTrim(RTrim(F4)).Replace(vbLf, "")
        travessa = LTrim(RTrim(travessa)).Replace(vbLf, "")
        pux = LTrim(RTrim(pux)).Replace(vbLf, "")

        If flagTab = 1 Then  'OUTROS

            ' UpdateOutrosPecas returns this piece's hardware records as one string; an empty
            ' result means there are none.
            nvalxdata = UpdateOutrosPecas(CodPeca, Tabela, tipomovel, La, Al)

            If nvalxdata <> "" Then
                ' Records are joined with "|" and fields with ";". The correction record has
                ' twelve fields: code, description, value, quantity and total, then NENHUM and six
                ' zeros. Example: "A" with flagCorr set becomes
                ' "A|C1;Desc;2;3;6;NENHUM;0;0;0;0;0;0". When flagCorr is False, Nothing
                ' concatenates as empty and the string stays the same.
                nvalxdata = nvalxdata + If(flagCorr, "|" + CodCorr + ";" + descCorr + ";" + CStr(valCorr) + ";" + CStr(qtdCorr) + ";" + CStr(valTotalCorr) + ";NENHUM;0;0;0;0;0;0", Nothing)
            Else
                ' With no prior records the correction record stands alone, so the string never
                ' starts with "|".
                nvalxdata = nvalxdata + If(flagCorr, CodCorr + ";" + descCorr + ";" + CStr(valCorr) + ";" + CStr(qtdCorr) + ";" + CStr(valTotalCorr) + ";NENHUM;0;0;0;0;0;0", Nothing)
            End If

            ' XdataFerr and flagFerr pass this same string to InsertFile, which writes it as
            ' FERRAGENS XData on the replacement block after removing line feeds.
            StrFerragens = nvalxdata
            XdataFerr = StrFerragens
            flagFerr = True
            ' ENTIDADE (the block or solid being read) must be open for write before its XData is assigned.
            rb3 = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "FERRAGENS"), New TypedValue(DxfCode.ExtendedDataAsciiString, nvalxdata))    'XDATA
            ENTIDADE.XData = rb3
        ElseIf flagPorta Then

            Dim elemento = ListaFrentes.Find(Function(p) p.Layer = ENTIDADE.Layer)
            If Not IsNothing(elemento) = True Then
                Ch = elemento.Ch
                Fex = elemento.Rex
                Fin = elemento.Rin
                RevBordas = elemento.RevBordas
                Borda = elemento.Borda
                pux = elemento.Puxador
                travessa = elemento.Travessa
                If F1 <> vbNullString Then F1 = elemento.Borda
                If F2 <> vbNullString Then F2 = elemento.Borda
                If F3 <> vbNullString Then F3 = elemento.Borda
                If F4 <> vbNullString Then F4 = elemento.Borda
                Exit Sub
            End If
        Else

            Dim elemento = ListaEstrutura.Find(Function(p) p.Layer = ENTIDADE.Layer)
            If Not IsNothing(elemento) = True Then
                Ch = elemento.Ch
                Fex = elemento.Rex
                Fin = elemento.Rin
                RevBordas = elemento.RevBordas
                ' The two-band layout needs both the layer flag and a non-empty second band.
                ' Otherwise the Else branch treats the layer as single-band.
                If elemento.Borda2 = 1 And elemento.F2 <> "" Then
                    Borda2 = 1

                    Select Case tipopeca
                        Case 1 'L

                            ' This is a two-way exchange. A non-empty edge takes the layer's F1,
                            ' but if the layer has no F1 yet, the edge's own value is written into
                            ' elemento.F1. Later checks read elemento.F1 again, so the first
                            ' non-empty edge seeds it and the remaining edges copy that value.
                            ' Example: with elemento.F1 empty, F1 = "X" and F2 = "Y", the result
                            ' is elemento.F1 = "X" and F2 = "X".
                            If F1 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F1 = elemento.F1
                                Else
                                    elemento.F1 = F1
                                End If
                            End If

                            If F2 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F2 = elemento.F1
                                Else
                                    elemento.F1 = F2
                                End If
                            End If
                            ' F3 takes the second band directly. elemento.F2 is non-empty here
                            ' because the branch condition checked it.
                            If F3 <> vbNullString Then F3 = elemento.F2
                            If F4 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F4 = elemento.F1
                                Else
                                    elemento.F1 = F4
                                End If
                            End If
                        ' A U piece applies the first band to all four sides, using the same
                        ' seeding rule.
                        Case 2 'U
                            If F1 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F1 = elemento.F1
                                Else
                                    elemento.F1 = F1
                                End If
                            End If

                            If F2 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F2 = elemento.F1
                                Else
                                    elemento.F1 = F2
                                End If
                            End If

                            If F3 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F3 = elemento.F1
                                Else
                                    elemento.F1 = F3
                                End If
                            End If

                            If F4 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F4 = elemento.F1
                                Else
                                    elemento.F1 = F4
                                End If

                            End If

                        Case 0 'Reto
                            If F1 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F1 = elemento.F1
                                Else
                                    elemento.F1 = F1
                                End If

                            End If

                            ' Straight pieces put the second band on F2; the other three sides
                            ' follow the seeding rule.
                            If F2 <> vbNullString Then F2 = elemento.F2

                            If F3 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F3 = elemento.F1
                                Else
                                    elemento.F1 = F3
                                End If
                            End If

                            If F4 <> vbNullString Then
                                If elemento.F1 <> vbNullString Then
                                    F4 = elemento.F1
                                Else
                                    elemento.F1 = F4
                                End If
                            End If
                    End Select
                Else
                    Borda2 = 0
                    ' elemento.F2 is cleared so the entry agrees with Borda2 = 0.
                    elemento.F2 = ""
                    If elemento.F1 <> vbNullString Then
                        If F1 <> vbNullString Then F1 = elemento.F1
                        If F2 <> vbNullString Then F2 = elemento.F1
                        If F3 <> vbNullString Then F3 = elemento.F1
                        If F4 <> vbNullString Then F4 = elemento.F1

                    Else  'caso elemento.f1 = vais fazer as intertrocas

                        ' When the layer has no band, each non-empty edge overwrites elemento.F1
                        ' in turn, so the last non-empty edge wins and the piece's own edges stay
                        ' unchanged. Example: F1 = "A", F3 = "B", F2 and F4 empty gives
                        ' elemento.F1 = "B".
                        If F1 <> vbNullString Then elemento.F1 = F1
                        If F2 <> vbNullString Then elemento.F1 = F2
                        If F3 <> vbNullString Then elemento.F1 = F3
                        If F4 <> vbNullString Then elemento.F1 = F4
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the smallest of the three absolute values. The strict tests catch a unique minimum
    ''' and the &lt;= tests settle ties. Example: A = -18, B = 600, C = 18 fails every strict test,
    ''' then A &lt;= B and A &lt;= C returns 18.
    ''' </summary>
    Function EncEsp(A As Double, B As Double, C As Double) As Double
        A = Abs(A)
        B = Abs(B)
        C = Abs(C)
        Dim esp As Double
        If A < B And A < C Then
            esp = A
        ElseIf B < A And B < C Then
            esp = B
        ElseIf C < A And C < B Then
            esp = C
        ElseIf A <= B And A <= C Then
            esp = A
        ElseIf B <= A And B <= C Then
            esp = B
        ElseIf C <= A And C <= B Then
            esp = C
        End If
        Return esp
    End Function

    ''' <summary>
    ''' Groups register as persistent reactors on their member entities, so scanning the reactor ids
    ''' finds the owning group. The function returns the first group's name and sets grdescrip and
    ''' grr to its description and object. Each reactor is opened ForWrite in MAIN_TRANS.
    ''' </summary>
    Function FindGroup(ent As Entity, db As Database, ByRef grdescrip As String, ByRef grr As Group) As String
        Dim nomeGrupo As String = ""
        Dim ids As ObjectIdCollection
        ' With no group, or when AutoCAD throws (the exception is swallowed), it returns "" and
        ' leaves both ByRef arguments untouched.
        Try
            ids = ent.GetPersistentReactorIds()
            For Each id As ObjectId In ids
                Dim obj As DBObject = MAIN_TRANS.GetObject(id, OpenMode.ForWrite)
                If TypeOf obj Is Group Then
                    Dim gr As Group = TryCast(obj, Group)
                    nomeGrupo = gr.Name
                    grdescrip = gr.Description
                    grr = gr
                    Exit For
                End If
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Return nomeGrupo
    End Function

    ''' <summary>
    ''' Matches the code against dbo.Portas through a parameter, trimming both sides, and returns
    ''' the first row's third column as an Integer, or 0 when no row matches. It uses the shared
    ''' connection conexão, which SqlDataAdapter.Fill opens and closes itself if it is closed.
    ''' </summary>
    Function FindTipoPorta(codigo As String) As Integer
        Dim tipo As Integer = 0
        Dim sql As String = "SELECT * FROM dbo.Portas WHERE LTRIM(RTRIM(Codigo)) = @codigo "
        Dim cmd As New SqlCommand(sql, conexão)
        cmd.Parameters.AddWithValue("@codigo", LTrim(RTrim(codigo)))
        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet()
        da.Fill(ds, "Portas")
        If ds.Tables("Portas").Rows.Count > 0 Then
            ' Index 2 is positional, so the result depends on the column order that SELECT *
            ' returns from dbo.Portas.
            tipo = CInt(ds.Tables("Portas").Rows(0)(2))
        End If
        Return tipo
    End Function

    ''' <summary>
    ''' Swaps block for a reference to a definition read from the DWG at dirfile, keeping its
    ''' placement and layer, fills attributes by tag and stamps XData. MAIN_TRANS must be open and
    ''' block must be open for write, because it gets erased.
    ''' </summary>
    Private Function InsertFile(dirfile As String, nome As String, ByRef block As BlockReference, atnome As String, atlarg As String, atalt As String, atprof As String, atcod As String, Tabela As String, xdata As String) As BlockReference
        Dim novoBloco As BlockReference = block
        Dim bref As BlockReference
        Dim id As ObjectId = ObjectId.Null
        Try
            Dim btr As BlockTableRecord
            Dim rb As ResultBuffer
            Using dbTemp As New Database(False, True)
                ' The name joins name, layer and size, read from the shared pWidth and pHeight and
                ' rounded to two decimals. Example: "PORTA", layer "L1", 400 by 720 gives
                ' "PORTA$L1$400x720".
                Dim nomeBloco As String = nome & "$" & block.Layer & "$" & Round(pWidth, 2) & "x" & Round(pHeight, 2)
                If flagMsg Then MsgBox("Vai checar se o bloco já existe: " & nomeBloco)
                ' If the name already exists, the definition is inserted as name & "_1", so the
                ' existing definition stays. Every later call for that name reuses the same "_1"
                ' name.
                If Not MAIN_BT.Has(nomeBloco) Then
                    If flagMsg Then MsgBox("Não existe! neste caso vai adicionar: " & dirfile)
                    If File.Exists(dirfile) Then
                        dbTemp.ReadDwgFile(dirfile, FileShare.Read, True, nomeBloco)
                        id = db.Insert(nomeBloco, dbTemp, True)
                    Else
                        ' If the file is missing, nothing is inserted or erased and the caller's
                        ' block is returned unchanged.
                        Return block
                    End If
                Else
                    If flagMsg Then MsgBox("O Bloco existe, então associa o id ao bloco já existente")
                    If File.Exists(dirfile) Then
                        dbTemp.ReadDwgFile(dirfile, FileShare.Read, True, nomeBloco & "_1")
                        id = db.Insert(nomeBloco & "_1", dbTemp, True)
                    Else
                        Return block
                    End If
                End If

                ' BlockTransform holds position, rotation and scale together. The assignment below
                ' therefore gives the new reference exactly the old one's placement, whatever the
                ' separate settings set.
                bref = New BlockReference(New Point3d(block.Position.X, block.Position.Y, block.Position.Z), id)
                With bref
                    .ScaleFactors = New Scale3d(block.ScaleFactors.X, block.ScaleFactors.Y, block.ScaleFactors.Z)
                End With
                bref.Rotation = block.Rotation
                bref.Layer = block.Layer
                bref.BlockTransform = block.BlockTransform
                ' The new reference is appended and registered in the transaction before the old
                ' one is erased.
                MODEL_SPACE.AppendEntity(bref)
                MAIN_TRANS.AddNewlyCreatedDBObject(bref, True)
                block.Erase()
            End Using

            If flagMsg Then MsgBox("Criou novo bloco: " & bref.Name)
            btr = CType(MAIN_TRANS.GetObject(bref.BlockTableRecord, OpenMode.ForWrite), BlockTableRecord)
            If flagMsg Then MsgBox("Entrou nos atributos")
            ' Each attribute definition becomes an AttributeReference placed through the new block
            ' transform. Tags match only in all upper or all lower case, so "Nome" keeps the
            ' definition's default text. Unmatched attributes are still appended, and DoEvents
            ' keeps the UI responsive during the loop.
            For Each objId As ObjectId In btr
                Dim ent As Entity = CType(MAIN_TRANS.GetObject(objId, OpenMode.ForWrite), Entity)
                If TypeOf ent Is AttributeDefinition Then
                    Dim attRef As New AttributeReference()
                    Dim attDef As AttributeDefinition = CType(ent, AttributeDefinition)
                    attRef.SetAttributeFromBlock(attDef, bref.BlockTransform)
                    If attDef.Tag = "NOME" Or attDef.Tag = "nome" Then
                        attRef.TextString = atnome
                    ElseIf attRef.Tag = "CODIGO" Or attDef.Tag = "codigo" Then
                        attRef.TextString = atcod
                    ElseIf attDef.Tag = "LARGURA" Or attDef.Tag = "largura" Then
                        attRef.TextString = atlarg
                    ElseIf attDef.Tag = "ALTURA" Or attDef.Tag = "altura" Then
                        attRef.TextString = atalt
                    ElseIf attDef.Tag = "PROFUNDIDADE" Or attDef.Tag = "profundidade" Then
                        attRef.TextString = atprof
                    End If
                    bref.AttributeCollection.AppendAttribute(attRef)
                    MAIN_TRANS.AddNewlyCreatedDBObject(attRef, True)
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            If flagMsg Then MsgBox("Saiu dos atributos")

            ' Each application name is registered before use, and each XData assignment sets only
            ' its own application's data. The successive assignments therefore build up tipoaju,
            ' DOMUS_ORCA_NOME and, when flagged, FERRAGENS and CORR on the same reference.
            AddRegAppTableRecord(MAIN_TRANS, "tipoaju")
            rb = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "tipoaju"), New TypedValue(DxfCode.ExtendedDataAsciiString, Tabela))
            bref.XData = rb

            AddRegAppTableRecord(MAIN_TRANS, "DOMUS_ORCA_NOME")
            rb = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "DOMUS_ORCA_NOME"), New TypedValue(DxfCode.ExtendedDataAsciiString, xdata))
            bref.XData = rb

            ' flagFerr and XdataFerr are set by UpdateFromLayerGroup when flagTab is 1.
            If flagFerr Then
                AddRegAppTableRecord(MAIN_TRANS, "FERRAGENS")
                rb = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "FERRAGENS"), New TypedValue(DxfCode.ExtendedDataAsciiString, XdataFerr.Replace(vbLf, "")))
                bref.XData = rb
            End If

            If flagCorr Then
                AddRegAppTableRecord(MAIN_TRANS, "CORR")
                rb = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "CORR"), New TypedValue(DxfCode.ExtendedDataAsciiString, XdataCorr.Replace(vbLf, "")))
                bref.XData = rb
            End If

            novoBloco = bref
            If flagMsg Then MsgBox("Concluiu rotina")
        Catch ex As System.Exception
            MsgBox("Erro ao tentar inserir bloco: " & ex.Message & vbCr & "Nome: " & atnome & vbCr & "Larg: " & atlarg & vbCr & "Prof: " & atprof & vbCr & "Espe: " & atalt & vbCr & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
        ' After an exception the message shows the piece's values and the original block is
        ' returned, already erased if the failure came after the swap.
        Return novoBloco
    End Function
End Module
End Namespace
