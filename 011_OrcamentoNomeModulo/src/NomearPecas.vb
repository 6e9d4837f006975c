' Assigns a module code and description to a set of selected AutoCAD entities by turning them into
' a named group and writing the code into their extended data, attributes and a text label.
' NomearMovel drives the flow. It loads the code-to-type table from SQL Server through
' PopCodigoTipo, asks for a selection, and has GetInformationItens read the selected items to fill
' the dialog's Codigo, Descri, Tipo and Tabela members. After the dialog returns OK, it creates a
' group keyed by the entered code and rewrites the DOMUS, DOMUS_ORCA_NOME and tipoaju XData of
' solids and blocks. GetTipoMovel needs ListaCodigoTipo filled first and reports a description
' through the shared modDescri field. AddRegAppTableRecord registers the tipoaju application name
' before that name is written as XData.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.SqlClient
''' <summary>
''' Keeps the document, editor, database and SQL connection handed over at construction, plus the
''' lookup list and description that GetTipoMovel shares with its callers.
''' </summary>
Public Class NomearPecas


    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Supplied by the constructor. PopCodigoTipo opens it only when it is closed and closes it
    ''' afterwards, and GetTipoMovel also closes it on failure.
    ''' </summary>
    Public conexão As SqlConnection

    ''' <summary>
    ''' NomearMovel declares locals named registro and nome, so the form values it reads go into
    ''' those locals, not into these fields.
    ''' </summary>
    Public nomeproj As String = Nothing
    Public nome As String = Nothing
    Public Profundidade As String = Nothing
    Public Altura As String = Nothing
    Public registro As String = Nothing
    Public movelatual As String
    ''' <summary>
    ''' Side output of GetTipoMovel. It is set to the matched row's Descricao, or to "ARMARIO" when
    ''' the lookup throws, and left untouched when no row matches. That is why GetInformationItens
    ''' clears it before each call.
    ''' </summary>
    Public modDescri As String

    Public doc As Document
    Public ed As Editor
    Public db As Database

    ''' <summary>
    ''' Prefixes of the XData string form: a 1001 application-name entry followed by the opening of
    ''' its 1000 string entry. The text after a prefix, up to the next ")", is the
    ''' semicolon-separated value that the parsers split.
    ''' </summary>
    Private Const XDOMUS As String = "(1001,DOMUS)(1000,"
    Private Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"
    Private Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"
    Private Const XTIPOAJU As String = "(1001,tipoaju)(1000,"
    Private Const XFERRAGENS As String = "(1001,FERRAGENS)(1000,"
    Private Const XCORR As String = "(1001,CORR)(1000,"

    ''' <summary>
    ''' Nothing until PopCodigoTipo runs. GetTipoMovel searches it, so the table must be loaded
    ''' before any type lookup.
    ''' </summary>
    Public ListaCodigoTipo As List(Of CodigoTipo)

    ''' <summary>
    ''' GetInformationItens reads the group dictionary through the db field set here, while
    ''' NomearMovel opens its transaction on the active document. The document passed in must
    ''' therefore be the active one for both to address the same database.
    ''' </summary>
    Sub New(ByRef document As Document, ByRef conexao As SqlConnection)
        doc = document
        ed = doc.Editor
        db = doc.Database
        conexão = conexao
    End Sub

    ''' <summary>
    ''' Entry point: select entities, prefill and show FrmNomeMod, then group the selection under
    ''' the entered code and rewrite its XData, attributes and label inside one transaction.
    ''' </summary>
    Public Sub NomearMovel()
        Dim frmMod As New FrmNomeMod
        Dim registro As String = ""
        Dim nome As String = ""
        Dim cont As Integer = 0
        ' Declared outside the entity loop, so a block without a CODIGO attribute keeps the value
        ' found on an earlier block.
        Dim codigoNpbAtual As String = Nothing
        Dim codigoGVAtual As String = Nothing

        Dim Tabela As String
        ' These come from the active document, not from the doc/db fields set in the constructor.
        Dim document = Core.Application.DocumentManager.MdiActiveDocument
        Dim acDocEd As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim acCurDb As Database = Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim TipoAju As String = Nothing
        Dim ExisteTexto As Boolean = False
        Try
            ' Every change made in the loop, including those made by GetInformationItens, is
            ' committed or discarded together with this transaction.
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction
                MsgBox("Selecione os itens que compõem o módulo!", MsgBoxStyle.Information)
                Dim acSSPrompt As PromptSelectionResult
                acSSPrompt = acDocEd.GetSelection
                If acSSPrompt.Status = PromptStatus.OK Then
                    Dim acSSet As SelectionSet = acSSPrompt.Value
                    ' Must run before GetInformationItens, which calls GetTipoMovel against the
                    ' list this fills.
                    PopCodigoTipo()
                    ' The four dialog members are passed ByRef, so the values GetInformationItens
                    ' computes are written back into frmMod before ShowDialog.
                    GetInformationItens(acSSet, acTrans, frmMod.Codigo, frmMod.Descri, frmMod.Tipo, frmMod.Tabela)
                    ' When the dialog is not confirmed, execution falls through to Commit. Edits
                    ' already made while reading the selection, such as NOME reset to "npb" or
                    ' filled group descriptions, are kept.
                    If frmMod.ShowDialog() = DialogResult.OK Then
                        If frmMod.RdInf.Checked = False And frmMod.RdSup.Checked = False And frmMod.RdTot.Checked = False And frmMod.RdIrr.Checked = False Then
                        End If
                        registro = frmMod.txtCodigo.Text
                        nome = frmMod.txtDescri.Text
                        ' Strips surrounding spaces and CR/LF from the chosen table so the value
                        ' written into the tipoaju XData is a single clean token.
                        TipoAju = Trim(frmMod.CbTabelas.SelectedItem.ToString).Replace(vbCrLf, "").Replace(vbLf, "")
                        ' Exit Sub leaves the Using block without Commit, so disposing the
                        ' transaction rolls back the edits GetInformationItens made.
                        If registro = "" Or registro = Nothing Then Exit Sub
                        Dim acBlkTbl As BlockTable
                        acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead)

                        Dim acBlkTblRec As BlockTableRecord
                        acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                        OpenMode.ForWrite)
                        Dim acGroupDict As DBDictionary =
                             acTrans.GetObject(acCurDb.GroupDictionaryId, OpenMode.ForRead)
                        ' The group is both named and keyed in the group dictionary by the module
                        ' code. The True argument makes it selectable.
                        Dim group As Group = New Group(registro, True)
                        group.Description = nome
                        acGroupDict.UpgradeOpen()
                        acGroupDict.SetAt(registro, group)
                        acTrans.AddNewlyCreatedDBObject(group, True)
                        For Each acSSObj As SelectedObject In acSSet

                            ' Processes pending window messages between entities so the interface
                            ' keeps responding on large selections.
                            System.Windows.Forms.Application.DoEvents()
                            If Not IsDBNull(acSSObj) Then
                                'Transform the Selected object into a DbObject
                                Dim acEnt As Entity = acTrans.GetObject(acSSObj.ObjectId, OpenMode.ForWrite)
                                If Not IsDBNull(acEnt) Then
                                    If TypeOf acEnt Is Solid3d Then
                                        Dim peca3d As Solid3d = acEnt
                                        Dim rb As ResultBuffer = peca3d.XData
                                        Dim rbRet As New ResultBuffer
                                        Dim dados As String = ""
                                        Dim stringSep As String() = Nothing
                                        stringSep = New String(3) {}
                                        Dim handleSTR As String = Nothing
                                        Dim txthandle As String = peca3d.Handle.ToString
                                        Dim domeNpb As String = Nothing
                                        Dim codigoNpb As String = Nothing
                                        Dim nomePeca As String = Nothing
                                        Dim tipoAjuPeca As String = Nothing
                                        Dim larg3d As String = Nothing
                                        Dim prof3d As String = Nothing
                                        Dim alt3d As String = Nothing
                                        Dim filhaX As String = CStr(0)
                                        Dim filhaY As String = CStr(0)
                                        Dim filhaZ As String = CStr(0)
                                        Dim filhaW As String = Nothing
                                        Dim filha As String = Nothing
                                        Dim quant As String = CStr(0)
                                        Dim descriMod As String = Nothing
                                        Dim PaiNpb As String = Nothing
                                        Dim AbaInf As String = CStr(0)
                                        Dim NivelInf As String = CStr(0)
                                        If Not IsNothing(rb) Then
                                            ' Example: a DOMUS value "a;M1;p;h;t;10;20;30;P;2"
                                            ' splits into ten fields. dados is "a", codigoNpb is
                                            ' "M1", and indices 2 to 9 fill nomePeca through
                                            ' quant.
                                            If rb.ToString.Contains(XDOMUS) = True Then
                                                Dim strdomus As String = rb.ToString.Substring(rb.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                                Dim domus() As String = Split(strdomus.Substring(0, strdomus.IndexOf(")")), ";")
                                                dados = domus(0)
                                                Dim qt = domus.Count
                                                ' Fields are read only when enough exist. With nine
                                                ' or fewer fields, nomePeca through quant stay
                                                ' Nothing and join into the new string as empty
                                                ' text.
                                                If qt > 1 Then
                                                    codigoNpb = domus(1)
                                                    If qt > 9 Then
                                                        nomePeca = domus(2)
                                                        handleSTR = domus(3)
                                                        tipoAjuPeca = domus(4)
                                                        larg3d = domus(5)
                                                        prof3d = domus(6)
                                                        alt3d = domus(7)
                                                        PaiNpb = domus(8)
                                                        quant = domus(9)
                                                        ' Index 10 is never read here, because the rebuilt
                                                        ' string puts the dialog's table in that slot.
                                                        If qt > 11 Then filhaX = domus(11)
                                                        If qt > 12 Then filhaY = domus(12)
                                                        If qt > 13 Then filhaZ = domus(13)
                                                        If qt > 14 Then filhaW = domus(14)
                                                        If qt > 15 Then
                                                            AbaInf = domus(15)
                                                            ' A present but empty AbaInf slot is written back as
                                                            ' "0".
                                                            If AbaInf = "" Then
                                                                AbaInf = 0
                                                            End If
                                                        End If
                                                    End If
                                                    If Trim(codigoNpb) = Nothing Then
                                                        codigoNpb = "IRREGULAR"
                                                    End If
                                                End If
                                                ' Whatever was read, index 1 is replaced by the
                                                ' module code entered in the form.
                                                codigoNpb = registro
                                                ' The rebuilt value always has 16 fields: index 1
                                                ' holds the new code, index 10 the chosen table, and
                                                ' any field beyond index 15 in the old value is
                                                ' dropped.
                                                Dim domusstr As String = (dados & ";" & codigoNpb & ";" & nomePeca &
                                                             ";" & handleSTR & ";" & tipoAjuPeca & ";" & larg3d &
                                                             ";" & prof3d & ";" & alt3d & ";" & PaiNpb & ";" & quant & ";" & TipoAju &
                                                             ";" & filhaX & ";" & filhaY & ";" & filhaZ & ";" & filhaW & ";" & AbaInf)
                                                Dim rbXtra As New ResultBuffer(New TypedValue(1001, "DOMUS"),
                                                                               New TypedValue(1000, domusstr))
                                                peca3d.XData = rbXtra
                                            End If


                                            'FIM DO DOMUS
                                            Dim ExisteTipoAju As Boolean = False
                                            ' The table is re-read only to detect whether a
                                            ' tipoaju entry exists. Both branches below write the
                                            ' dialog's table, not the value read here.
                                            If rb.ToString.Contains("tipoaju") = True Then
                                                Dim strTIPOAJU As String = rb.ToString.Substring(rb.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                                Tabela = strTIPOAJU.Substring(0, strTIPOAJU.IndexOf(")"))
                                                ExisteTipoAju = True
                                            End If

                                            If ExisteTipoAju = True Then
                                                Dim rbXtra As New ResultBuffer(New TypedValue(1001, "tipoaju"),
                                                                               New TypedValue(1000, TipoAju))
                                                peca3d.XData = rbXtra


                                            Else
                                                ' XData may only carry an application name
                                                ' registered in the drawing. When the entity has no
                                                ' tipoaju entry yet, the name is registered first.
                                                AddRegAppTableRecord("tipoaju")
                                                Dim rbXtra As New ResultBuffer(New TypedValue(1001, "tipoaju"),
                                                                               New TypedValue(1000, TipoAju))
                                                peca3d.XData = rbXtra

                                            End If

                                        End If

                                    ElseIf TypeOf acEnt Is BlockReference Then

                                        ' Blocks carry module data in NOME and CODIGO attributes
                                        ' and in DOMUS_ORCA_NOME XData.
                                        Dim acBlkRef As BlockReference = acEnt
                                        Dim attCol As AttributeCollection = acBlkRef.AttributeCollection
                                        Dim objid As ObjectId
                                        Dim rb As ResultBuffer = acBlkRef.XData
                                        Dim rbRet As New ResultBuffer
                                        Dim stringSep As String() = Nothing
                                        Dim dados As String() = Nothing
                                        Dim domeNomePeca As String = Nothing
                                        Dim domeNpb As String = Nothing
                                        Dim nomePeca As String = Nothing
                                        Dim handleSTR As String = Nothing
                                        Dim tipoAjuPeca As String = Nothing
                                        Dim larg3d As String = Nothing
                                        Dim prof3d As String = Nothing
                                        Dim alt3d As String = Nothing
                                        Dim filhaX As String = CStr(0)
                                        Dim filhaY As String = CStr(0)
                                        Dim filhaZ As String = CStr(0)
                                        Dim filhaW As String = Nothing
                                        Dim filha As String = Nothing
                                        Dim quant As String = CStr(0)
                                        Dim descriMod As String = Nothing
                                        Dim PaiNpb As String = Nothing
                                        Dim AbaInf As String = CStr(0)
                                        Dim NivelInf As String = Nothing
                                        Dim Ambiente As String = Nothing
                                        Dim Comentario As String = CStr(0)
                                        Dim AbaPai As String = CStr(0)

                                        For Each objid In attCol
                                            Dim acAttRef As AttributeReference = acTrans.GetObject(objid,
                                                                                                   OpenMode.ForWrite)
                                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then
                                                domeNomePeca = acAttRef.TextString
                                                ' Blocks not starting with "np", "gv" or "fre"
                                                ' take the module code as NOME. For the others, a
                                                ' NOME not starting with np or gv, in any case, is
                                                ' reset to "npb". The block-name test is
                                                ' case-sensitive.
                                                If Left(acBlkRef.Name, 2) <> "np" And
                                                   Left(acBlkRef.Name, 2) <> "gv" And
                                                                            Left(acBlkRef.Name, 3) <> "fre" Then
                                                    ' Example: block "armario1" gets the module code in
                                                    ' NOME. Block "np10" with NOME "Porta" becomes
                                                    ' "npb". Block "np10" with NOME "NP5" is left as is,
                                                    ' because the NOME test lowercases first.
                                                    acAttRef.TextString = registro
                                                ElseIf LCase(Left(domeNomePeca, 2)) <> "np" And
                                                   LCase(Left(domeNomePeca, 2)) <> "gv" And
                                                                             Left(acBlkRef.Name, 3) <> "fre" Then
                                                    acAttRef.TextString = "npb"
                                                End If

                                            End If
                                            If acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then
                                                ' Example: "X;Y;Z" sets codigoNpbAtual to "X" and
                                                ' rewrites the text to "X;Y;" plus the module code,
                                                ' replacing only the part after the last semicolon.
                                                ' A value with no semicolon is read but not changed.
                                                dados = acAttRef.TextString.Split(New Char() {CChar(";")})
                                                If dados.Count > 1 Then
                                                    codigoNpbAtual = dados(0)
                                                    acAttRef.TextString =
                                                        acAttRef.TextString.Substring(0, acAttRef.TextString.LastIndexOf(";")) & ";" & registro
                                                Else
                                                    codigoNpbAtual = dados(0)
                                                End If
                                            End If
                                        Next
                                        ' In VB a Nothing string compares equal to "", so XData is
                                        ' updated only once some block in the loop has supplied a
                                        ' CODIGO value.
                                        If codigoNpbAtual <> "" Then
                                            'RECUPERAR DADOS DOMUS BLOCO
                                            If Not IsNothing(rb) Then
                                                Dim ExisteTipoAju As Boolean = False
                                                If rb.ToString.Contains("tipoaju") = True Then
                                                    Dim strTIPOAJU As String = rb.ToString.Substring(rb.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                                    Tabela = strTIPOAJU.Substring(0, strTIPOAJU.IndexOf(")"))
                                                    ExisteTipoAju = True
                                                End If
                                                ' DOMUS_ORCA_NOME has no code slot. dados(0) is kept
                                                ' and the following fields shift one place compared
                                                ' with the solid DOMUS layout.
                                                If rb.ToString.Contains("DOMUS_ORCA_NOME") = True Then
                                                    Dim strDomusOrca As String = rb.ToString.Substring(rb.ToString.IndexOf(XDOMUS_ORCA_NOME) + XDOMUS_ORCA_NOME.Length)
                                                    dados = Split(strDomusOrca.Substring(0, strDomusOrca.IndexOf(")")), ";")
                                                    Dim domeNome As String = dados(0)
                                                    ' Nine or more fields are needed before anything
                                                    ' past index 0 is read. Index 9 is skipped because
                                                    ' the rebuilt value puts the dialog's table there.
                                                    If dados.Count > 8 Then
                                                        nomePeca = dados(1)
                                                        handleSTR = dados(2)
                                                        tipoAjuPeca = dados(3)
                                                        larg3d = dados(4)
                                                        prof3d = dados(5)
                                                        alt3d = dados(6)
                                                        PaiNpb = dados(7)
                                                        ' Non-numeric numeric slots, including empty ones,
                                                        ' are normalised to "0" before being written back.
                                                        ' Example: a quant of "" is stored as "0".
                                                        If Not IsNumeric(dados(8)) Then
                                                            quant = 0
                                                        Else
                                                            quant = dados(8)
                                                        End If
                                                        If dados.Count > 10 Then
                                                            filhaX = dados(10)
                                                            If Not IsNumeric(dados(10)) Then
                                                                filhaX = 0
                                                            Else
                                                                filhaX = dados(10)
                                                            End If
                                                        End If
                                                        If dados.Count > 11 Then
                                                            filhaY = dados(11)
                                                            If Not IsNumeric(dados(11)) Then
                                                                filhaY = 0
                                                            Else
                                                                filhaY = dados(11)
                                                            End If
                                                        End If
                                                        If dados.Count > 12 Then
                                                            If Not IsNumeric(dados(12)) Then
                                                                filhaZ = 0
                                                            Else
                                                                filhaZ = dados(12)
                                                            End If
                                                        End If
                                                        If dados.Count > 13 Then
                                                            filhaW = dados(13)
                                                        End If
                                                        If dados.Count > 14 Then
                                                            If Not IsNumeric(dados(14)) Then
                                                                AbaInf = CStr(0)
                                                            Else
                                                                AbaInf = dados(14)
                                                            End If
                                                        End If
                                                        If dados.Count > 15 Then
                                                            NivelInf = dados(15)
                                                        End If
                                                        If dados.Count > 16 Then
                                                            Ambiente = dados(16)
                                                        End If
                                                        If dados.Count > 17 Then
                                                            If Not IsNumeric(dados(17)) Then
                                                                Comentario = 0
                                                            Else
                                                                Comentario = dados(17)
                                                            End If
                                                        End If
                                                        If dados.Count > 18 Then
                                                            If Not IsNumeric(dados(18)) Then
                                                                AbaPai = 0
                                                            Else
                                                                AbaPai = dados(18)
                                                            End If
                                                        End If
                                                    End If
                                                    'GRAVAR DADOS DOMUS
                                                    Dim domusstr As String = (domeNome & ";" & nomePeca & ";" & handleSTR & ";" & tipoAjuPeca & ";" & larg3d & ";" & prof3d & ";" & alt3d &
                                                                             ";" & PaiNpb & ";" & quant & ";" & TipoAju & ";" & filhaX & ";" & filhaY & ";" & filhaZ & ";" & filhaW & ";" & AbaInf & ";" & NivelInf & ";" & Ambiente & ";" & Comentario & ";" & AbaPai)
                                                    Dim rbXtra As New ResultBuffer(New TypedValue(1001, "DOMUS_ORCA_NOME"),
                                                           New TypedValue(1000, domusstr))
                                                    acBlkRef.XData = rbXtra
                                                End If
                                                ' As with solids, both branches store the dialog's
                                                ' table, and the name is registered first when the
                                                ' block lacked a tipoaju entry.
                                                If ExisteTipoAju = True Then
                                                    Dim rbXtra As New ResultBuffer(New TypedValue(1001, "tipoaju"),
                                                                                   New TypedValue(1000, TipoAju))
                                                    acBlkRef.XData = rbXtra
                                                Else
                                                    AddRegAppTableRecord("tipoaju")
                                                    Dim rbXtra As New ResultBuffer(New TypedValue(1001, "tipoaju"),
                                                                                   New TypedValue(1000, TipoAju))
                                                    acBlkRef.XData = rbXtra
                                                End If
                                            End If
                                        End If
                                    ElseIf TypeOf acEnt Is DBText Then
                                        ' A plain text in the selection becomes the module label,
                                        ' which suppresses the later prompt for a label position.
                                        Dim acAttRef As DBText = acEnt
                                        acAttRef.TextString = registro
                                        ExisteTexto = True
                                    End If
                                End If
                                ' Runs for every opened entity, including types not handled above,
                                ' so every selected entity joins the group.
                                cont = cont + 1
                                Dim idEntidade As ObjectId = acEnt.ObjectId
                                ' Each entity is inserted at index 0, so the group lists members
                                ' in the reverse of selection order.
                                group.InsertAt(0, idEntidade)
                            End If
                        Next

                        ' Only when the selection had no text is a new label created at a point
                        ' the user picks.
                        If ExisteTexto = False Then
                            Dim Texto As New DBText
                            Texto.TextString = registro

                            MsgBox("Clique no local onde ficará o código do módulo!",
                                       MsgBoxStyle.Information)
                            Dim pPtOpts As New PromptPointOptions("Clique onde irá o texto")
                            Dim pPtRes As PromptPointResult
                            pPtRes = acDocEd.GetPoint(pPtOpts)

                            ' If the point prompt is cancelled, the new DBText is never appended,
                            ' and the group is committed without a label.
                            If pPtRes.Status = PromptStatus.OK Then
                                Texto.Position = pPtRes.Value
                                Dim objId As ObjectId = acBlkTblRec.AppendEntity(Texto)
                                acTrans.AddNewlyCreatedDBObject(Texto, True)
                                group.InsertAt(0, objId)
                            End If

                        End If
                    End If
                End If
                ' Reached on every path that neither exits early nor throws, including a cancelled
                ' selection or dialog.
                acTrans.Commit()
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here. The transaction is then disposed
            ' without Commit, so all edits in it are rolled back.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the name of the first Group found among the entity's persistent reactors, or "" when
    ''' there is none or an AutoCAD exception occurs.
    ''' </summary>
    Private Function FindGroup(ByVal ent As Entity, ByVal db As Database) As String
        Dim result As String = ""
        Try
            'ent is the ENTITY we are testing if it belongs to a GROUP
            Using acTrans As Transaction = db.TransactionManager.StartTransaction           'starting a TRANSACTION
                Dim Reactors As ObjectIdCollection = ent.GetPersistentReactorIds             'retrieve Reactors
                For Each item In Reactors
                    'get the reactor object
                    Dim objID As ObjectId = item
                    Dim dbObj As DBObject = acTrans.GetObject(objID, OpenMode.ForRead)      'get the  reactor object
                    'if it's a group name
                    If TypeOf dbObj Is Group Then
                        result = TryCast(dbObj, Group).Name                             'the name of the group
                        Exit For
                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            If IsNothing(ex) Then Exit Try
        End Try
        FindGroup = result
    End Function

    ''' <summary>
    ''' Adds regAppName to the RegAppTable when absent, using its own transaction. Committing it
    ''' makes the record available to the caller's still-open outer transaction.
    ''' </summary>
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)
        Dim doc = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim db As Database = doc.Database

        Dim tr As Transaction = doc.TransactionManager.StartTransaction()

        Using tr
            Dim rat As RegAppTable = tr.GetObject(db.RegAppTableId, OpenMode.ForRead, False)

            ' Upgrading to write happens only when the record is actually missing, so repeated
            ' calls for an existing name leave the table untouched.
            If rat.Has(regAppName) = False Then
                rat.UpgradeOpen()
                Dim ratr As New RegAppTableRecord
                ratr.Name = regAppName
                rat.Add(ratr)
                tr.AddNewlyCreatedDBObject(ratr, True)
            End If
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Scans the selection for module codes and returns, through the ByRef parameters, the code,
    ''' description, type and table shared by the items. If items disagree, it returns blanks and
    ''' the defaults "INF" and "domus".
    ''' </summary>
    Private Sub GetInformationItens(ByRef acSSet As SelectionSet, ByRef trans As Transaction, ByRef Codigo As String,
                                    ByRef Descri As String, ByRef Tipo As String, ByRef Tabela As String)
        Dim primeiromod As String = ""
        Dim primeiradescri As String = ""

        ' These are the values returned when no item carries a module code or when the items
        ' disagree.
        Dim primeitipo As String = "INF"
        Dim primeiraTabela As String = "domus"
        Dim verifprimeirorun As Boolean = False
        ' Read from the db field, so it refers to the document given to the constructor.
        Dim acGroupDict As DBDictionary =
                             trans.GetObject(db.GroupDictionaryId, OpenMode.ForRead, False)
        For Each acSSObj As SelectedObject In acSSet

            System.Windows.Forms.Application.DoEvents()
            If Not IsDBNull(acSSObj) Then
                'Transform the Selected object into a DbObject
                Dim acEnt As Entity = trans.GetObject(acSSObj.ObjectId, OpenMode.ForWrite)
                If Not IsDBNull(acEnt) Then
                    Dim smod As String = ""
                    Dim sdescri As String = ""
                    Dim stipo As String = "INF"
                    Dim scodigo As String = "domus"



                    If TypeOf acEnt Is Solid3d Then
                        Dim peca3d As Solid3d = acEnt

                        Dim rb As ResultBuffer = peca3d.XData

                        If Not IsNothing(rb) Then
                            ' For solids, only field 1 of DOMUS, the module code, is used here.
                            If rb.ToString.Contains(XDOMUS) = True Then
                                Dim strdomus As String = rb.ToString.Substring(rb.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                Dim domus() As String = Split(strdomus.Substring(0, strdomus.IndexOf(")")), ";")


                                If domus.Count > 1 Then
                                    smod = domus(1)
                                End If
                            End If


                            'FIM DO DOMUS
                            If rb.ToString.Contains("tipoaju") = True Then
                                Dim strTIPOAJU As String = rb.ToString.Substring(rb.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                scodigo = strTIPOAJU.Substring(0, strTIPOAJU.IndexOf(")"))
                            End If
                            ' Items without a module code take no part in the consensus below.
                            If smod <> "" Then
                                Try
                                    ' An absent key makes the dictionary lookup throw. The empty
                                    ' Catch then leaves sdescri "" and stipo "INF", and the item
                                    ' still enters the consensus with its code.
                                    Dim acGroup As Group =
                                        trans.GetObject(CType(acGroupDict.Item(smod), ObjectId), OpenMode.ForRead)

                                    ' Must run before the description check, because GetTipoMovel
                                    ' sets modDescri. When no type matches, modDescri keeps the
                                    ' empty value set just before the call.
                                    modDescri = ""
                                    stipo = GetTipoMovel(smod)

                                    If Not IsDBNull(acGroup) Then
                                        ' A group lacking a description receives the one matched
                                        ' by GetTipoMovel, and this write persists if the outer
                                        ' transaction commits.
                                        If acGroup.Description = "" Then
                                            acGroup.UpgradeOpen()
                                            acGroup.Description = modDescri
                                            sdescri = modDescri
                                        Else
                                            sdescri = acGroup.Description
                                        End If
                                    End If
                                Catch ex As System.Exception
                                End Try
                                ' The first item with a code sets the candidate values, and later
                                ' items are only compared against that code.
                                If verifprimeirorun = False Then
                                    verifprimeirorun = True
                                    primeiromod = smod
                                    primeiradescri = sdescri
                                    primeitipo = stipo
                                    primeiraTabela = scodigo
                                Else
                                    'Se algum módulo do conjunto for diferente manda em branco
                                    If primeiromod <> smod Then
                                        ' Once blanked, primeiromod is "", so any later non-empty
                                        ' code also differs and keeps the result blank. Example:
                                        ' both A, A, B and A, B, A end with empty code and
                                        ' description, type INF and table domus.
                                        primeiromod = ""
                                        primeiradescri = ""

                                        primeitipo = "INF"
                                        primeiraTabela = "domus"
                                    End If

                                End If

                            End If
                        End If
                    ElseIf TypeOf acEnt Is BlockReference Then


                        Dim acBlkRef As BlockReference = acEnt
                        Dim attCol As AttributeCollection = acBlkRef.AttributeCollection
                        Dim objid As ObjectId  'objid as attribute ref
                        ' The XData is read here only to find the tipoaju table.
                        Dim rb As ResultBuffer = acEnt.XData
                        Dim ExisteTexto As Boolean = False
                        For Each objid In attCol
                            Dim acAttRef As AttributeReference = trans.GetObject(objid, OpenMode.ForWrite)
                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then
                                If Left(acBlkRef.Name, 2) <> "np" And
                                   Left(acBlkRef.Name, 2) <> "gv" And
                                                                                Left(acBlkRef.Name, 3) <> "fre" Then
                                    ' For blocks not named np, gv or fre, the NOME text is taken
                                    ' as the module code and the attribute scan stops, so later
                                    ' CODIGO attributes are not read.
                                    smod = acAttRef.TextString
                                ElseIf LCase(Left(acAttRef.TextString, 2)) <> "np" And
                                       LCase(Left(acAttRef.TextString, 2)) <> "gv" And
                                                                                Left(acBlkRef.Name, 3) <> "fre" Then
                                    ' ExisteTexto marks part blocks. For them the loop continues
                                    ' so a CODIGO attribute can supply the code.
                                    ExisteTexto = True
                                    acAttRef.TextString = "npb"
                                Else
                                    ExisteTexto = True
                                End If
                                If ExisteTexto = False Then
                                    Exit For
                                End If

                            End If
                            ' The second semicolon field is the code. Example: "X;M1" yields "M1".
                            ' Either way the scan ends at the first CODIGO attribute.
                            If acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then
                                Dim result As String() =
                                        acAttRef.TextString.Split(New Char() {CChar(";")})
                                If result.Count > 1 Then
                                    smod = result(1)
                                    Exit For
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                        If Not IsNothing(rb) Then
                            If rb.ToString.Contains("tipoaju") = True Then
                                Dim strTIPOAJU As String = rb.ToString.Substring(rb.ToString.IndexOf(XTIPOAJU) + XTIPOAJU.Length)
                                scodigo = strTIPOAJU.Substring(0, strTIPOAJU.IndexOf(")"))
                            End If
                        End If
                        ' The lookup and consensus below follow the same steps as the solid
                        ' branch.
                        If smod <> "" Then
                            Try
                                Dim acGroup As Group =
                                        trans.GetObject(CType(acGroupDict.Item(smod), ObjectId), OpenMode.ForRead)

                                modDescri = ""
                                stipo = GetTipoMovel(smod)

                                If Not IsDBNull(acGroup) Then
                                    If acGroup.Description = "" Then
                                        acGroup.UpgradeOpen()
                                        acGroup.Description = modDescri
                                        sdescri = modDescri
                                    Else
                                        sdescri = acGroup.Description
                                    End If
                                End If
                            Catch ex As System.Exception
                            End Try
                            If verifprimeirorun = False Then
                                verifprimeirorun = True
                                primeiromod = smod
                                primeiradescri = sdescri
                                primeitipo = stipo
                                primeiraTabela = scodigo
                            Else
                                'Se algum módulo do conjunto for diferente manda em branco
                                If primeiromod <> smod Then
                                    primeiromod = ""
                                    primeiradescri = ""

                                    primeitipo = "INF"
                                    primeiraTabela = "domus"
                                End If

                            End If


                        End If
                    End If

                End If

            End If

        Next

        ' Written last so the ByRef targets receive the final consensus values, not intermediate
        ' ones.
        Codigo = primeiromod
        Descri = primeiradescri

        Tipo = primeitipo
        Tabela = primeiraTabela
    End Sub

    ''' <summary>
    ''' Maps a module code to an upper-cased type by substring match against ListaCodigoTipo,
    ''' setting modDescri on a match. An empty code, no match, or an error gives "INF".
    ''' </summary>
    Public Function GetTipoMovel(codigo As String) As String
        If codigo = "" Then
            Return "INF"
        End If
        Dim tipo As String = "INF"
        Try
            ' Find returns the first row in query order whose Codigo occurs in the lowercased
            ' code, so stored codes match only through their lowercase letters. Example: code
            ' "NPB12" becomes "npb12" and matches a row with Codigo "npb".
            Dim sitem As CodigoTipo = ListaCodigoTipo.Find(Function(t) LCase(codigo).Contains(t.Codigo))
            If IsNothing(sitem) = False Then
                tipo = sitem.Tipo
                modDescri = sitem.Descricao
            End If
            ' A matched type is upper-cased. Example: "sup" becomes "SUP".
            Return UCase(tipo)
        Catch ex As System.Exception
            ' The error path also covers ListaCodigoTipo still being Nothing because PopCodigoTipo
            ' has not run.
            modDescri = "ARMARIO"
            conexão.Close()
            Return "INF"
        End Try
    End Function

    ''' <summary>
    ''' Reloads ListaCodigoTipo from the CodigoTipo table. On any failure it closes the connection
    ''' and keeps the rows read so far, possibly none.
    ''' </summary>
    Public Function PopCodigoTipo()

        ListaCodigoTipo = New List(Of CodigoTipo)
        Try
            ' An already open connection is reused as is.
            If conexão.State = ConnectionState.Closed Then conexão.Open()
            ' The columns are read by position, so the table's first three columns must be code,
            ' type and description in that order.
            Dim query As String = "SELECT * FROM [CodigoTipo] "
            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = query
            Dim dradapter As SqlDataReader = cmd.ExecuteReader
            While dradapter.Read
                Dim newitem As New CodigoTipo

                ' Trim converts each value to a string. A NULL column fails that conversion, and
                ' the catch below then ends loading at that row.
                newitem.Codigo = Trim(dradapter.Item(0))
                newitem.Tipo = Trim(dradapter.Item(1))
                newitem.Descricao = Trim(dradapter.Item(2))
                ListaCodigoTipo.Add(newitem)

            End While
            conexão.Close()

        Catch ex As System.Exception
            ' Closing here keeps the connection from staying open after a failed query or read.
            conexão.Close()
        End Try


    End Function


End Class
