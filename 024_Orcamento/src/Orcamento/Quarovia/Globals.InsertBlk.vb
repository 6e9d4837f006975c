' Helpers for an AutoCAD drawing-update and costing module. InsertBlk swaps the current block
' reference for one loaded from a component drawing, working entirely through shared module state
' (bName, blkref, La, Al, Pr, MAIN_TRANS, grp) that callers must set first. Other routines look up
' rows in the Materiais table through the shared connection, register application names in the
' drawing, select an entity by hex handle, and build and search in-memory lists of piece codes and
' door types. PopCodigoTipo and PopTiposPortas must run before GetTipoMovel and GetTipoPorta,
' which search the lists they fill.
Imports System.Data.SqlClient

Imports Autodesk.AutoCAD.DatabaseServices


Namespace Orcamento.Quarovia
Partial Friend Module Globals
    ''' <summary>
    ''' Splits bName on "$": the first field is the block name and the rest, if any, is the target
    ''' layer. Returns False when the component drawing is missing or InsertFile returns Nothing,
    ''' otherwise True; after an insertion blkref, ENTIDADE and idHand all refer to the new
    ''' reference.
    ''' </summary>
    Function InsertBlk() As Boolean
        contlista2 = bName.Split("$")
        'Verifica se existe campo para layer
        If contlista2.Count > 1 Then
            blknome = contlista2(0)
            ' Keeps at most the second and third fields, so "topo$L1$A$B" gives name "topo" and
            ' layer "L1$A", and "$B" is dropped.
            blklayer = contlista2(1) & If(contlista2.Count > 2, "$" & (contlista2(2)), "")
            'verifica se o layer do block é diferente
            If LCase(blkref.Layer) <> LCase(blklayer) Then
                'verifica topo aramado
                If blknome = "topo" And Al <> EncEsp(La, Pr, Al) Then
                    ' Reached only when the reference's layer differs, ignoring case, from the
                    ' requested one; a matching layer inserts nothing and still returns True. The
                    ' "v" drawing is chosen when the name is "topo" and Al differs from EncEsp(La,
                    ' Pr, Al); with And, EncEsp is evaluated for every name.
                    nnn = mpath & "dwgs-mat\" & LCase(blknome) & "v.dwg"
                Else
                    nnn = mpath & "dwgs-mat\" & LCase(blknome) & ".dwg"
                End If
                'verifica se arquivo existe
                If IO.File.Exists(nnn) = False Then
                    MsgBox("O componente: " & vbCrLf & nnn & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", vbCritical, "Alerta")
                    Return False
                End If

                ' CDbl throws if La, Al or Pr hold text that is not numeric.
                blkrefnovo = InsertFile(nnn, blknome, blkref, Modulo, CDbl(La), CDbl(Al), CDbl(Pr), CodPeca, Tabela, XdataString)
                If IsNothing(blkrefnovo) Then Return False
                If flagMsg = True Then MsgBox("Inseriu block")
                ' Reopens the new reference for write in the main transaction and rebinds blkref,
                ' so later steps and callers edit the new block, not the old one.
                ENTIDADE = MAIN_TRANS.GetObject(blkrefnovo.ObjectId, OpenMode.ForWrite)
                blkref = ENTIDADE
                idHand = blkref.Handle.ToString
                If flagMsg = True Then MsgBox("Atualizou ENTIDADE")
                If Modulo <> "XXX" And flagGroup = True Then
                    ' The new reference goes to the front of grp, only when Modulo is not "XXX"
                    ' and grouping is on.
                    grp.InsertAt(0, blkref.ObjectId)
                    If flagMsg = True Then MsgBox("Inseriu no grupo")
                End If

            End If
        Else
            ' Without a layer field the block is always reinserted, with no layer comparison.
            blknome = contlista2(0)
            'verifica topo aramado
            If blknome = "topo" And Al <> EncEsp(La, Pr, Al) Then
                nnn = mpath & "dwgs-mat\" & LCase(blknome) & "v.dwg"
            Else
                nnn = mpath & "dwgs-mat\" & LCase(blknome) & ".dwg"
            End If
            If IO.File.Exists(nnn) = False Then
                MsgBox("O componente: " & vbCrLf & nnn & " não foi encontrado!" & vbCrLf & "Algumas peças não puderam ser atualizadas", vbCritical, "Alerta")
                Return False
            End If
            blkrefnovo = InsertFile(nnn, blknome, blkref, Modulo, CDbl(La), CDbl(Al), CDbl(Pr), CodPeca, Tabela, XdataString)
            If IsNothing(blkrefnovo) Then Return False
            If flagMsg = True Then MsgBox("Inseriu block")
            ENTIDADE = MAIN_TRANS.GetObject(blkrefnovo.ObjectId, OpenMode.ForWrite)
            blkref = ENTIDADE
            idHand = blkref.Handle.ToString
            If flagMsg = True Then MsgBox("Atualizou ENTIDADE")
            If Modulo <> "XXX" And flagGroup = True Then
                grp.InsertAt(0, blkref.ObjectId)
                If flagMsg = True Then MsgBox("Inseriu no grupo")
            End If
        End If
        If flagMsg = True Then MsgBox("Finalizou função InsertBlk")
        Return True
    End Function

    ''' <summary>
    ''' Creates the record only when the name is absent, upgrading the table to write only in that
    ''' case; the record is added to tr, so it persists only if the caller commits tr.
    ''' </summary>
    Public Sub AddRegAppTableRecord(ByRef tr As Transaction, ByVal regAppName As String)

        Dim rat As RegAppTable
        rat = tr.GetObject(db.RegAppTableId, OpenMode.ForRead, False)

        If rat.Has(regAppName) = False Then

            If Not rat.IsWriteEnabled Then rat.UpgradeOpen()

            Dim ratr As RegAppTableRecord = New RegAppTableRecord

            ratr.Name = regAppName

            rat.Add(ratr)

            tr.AddNewlyCreatedDBObject(ratr, True)

        End If

    End Sub
    ''' <summary>
    ''' Searches by code and a base of tam times ten, sent as text: tam 45 gives "450", 45.5 gives
    ''' "455". A match fills the outputs from columns 0, 1 and 8 with quantity 1; no match leaves
    ''' them unchanged.
    ''' </summary>
    Public Sub GetCorredica(cod As String, tam As Single, ByRef codCorr As String, ByRef descrCorr As String, ByRef valCorr As String, ByRef qtdCorr As Single, ByRef valTotal As Single)
        Try
            Dim busca As String = ""
            Dim tamBase As Single = tam * 10
            busca = "select * from Materiais" & " where mat1=@cod" & " and Base=@base"

            Dim comando As SqlCommand = New SqlCommand(busca, conexão)
            comando.Parameters.AddWithValue("@cod", If(cod, ""))
            comando.Parameters.AddWithValue("@base", CStr(tamBase))
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(comando)
            Dim dataSet As DataSet = New DataSet
            adapter.Fill(dataSet, "Materiais")


            If dataSet.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dataSet.Tables(0).Rows(0)
                codCorr = Trim(dr(0))
                descrCorr = Trim(dr(1))
                valCorr = Trim(dr(8))
                qtdCorr = 1
                valTotal = valCorr * qtdCorr
            Else
                ' The warning is shown only while OpCorr is False.
                If OpCorr = False Then
                    If MsgBox("Corrediça não encontrada no Cadastro! " & vbCr & "Tipo: " & cod & vbCr & "Tamanho: " & tamBase, vbExclamation, "Atenção") = vbYes Then
                        OpCorr = True
                    End If

                End If


            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here; database errors propagate to the
            ' caller.
            MsgBox(ex.Message, vbCritical, "Erro")
        End Try


    End Sub

    ''' <summary>
    ''' The handle is parsed as hexadecimal, so "1A" becomes 26. SelectObjects makes the object the
    ''' editor's current selection before it is opened for write in MAIN_TRANS.
    ''' </summary>
    Public Function GetSelection(handle As String) As Entity
        'Retorna a entidade do block permitindo que a selecao seja interativa
        Dim remoteID As Long = Convert.ToInt64(handle, 16)
        Dim remoteHandle As Handle = New Handle(remoteID)
        Dim remoteObjectId As ObjectId = db.GetObjectId(False, remoteHandle, 0)

        Dim ids(0) As ObjectId
        ids(0) = remoteObjectId

        Autodesk.AutoCAD.Internal.Utils.SelectObjects(ids)
        Return MAIN_TRANS.GetObject(ids(0), OpenMode.ForWrite)
    End Function
    ''' <summary>
    ''' Matches any code containing the lowercased name, comparing trimmed lowercase codes, and
    ''' takes only the first row. Null description or type become empty. Returns True only when a
    ''' row is found; any exception shows a message and returns False.
    ''' </summary>
    Public Function GetAcc(dwg As String, ByRef codigo As String, ByRef descri As String, ByRef tipo As String, ByRef valor As Single) As Boolean
        Dim xRet As Boolean = False
        Try


            Dim busca As String = ""
            busca = "select * from Materiais" & " Where LTRIM(RTRIM(LOWER(Codigo))) LIKE @codigo"
            Dim comando As SqlCommand = New SqlCommand(busca, conexão)
            comando.Parameters.AddWithValue("@codigo", "%" & LCase(dwg) & "%")
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(comando)
            Dim dataSet As DataSet = New DataSet
            adapter.Fill(dataSet, "Materiais")
            If dataSet.Tables("Materiais").Rows.Count > 0 Then
                Dim dr As DataRow = dataSet.Tables("Materiais").Rows(0)
                codigo = Trim(dr(0))
                descri = Trim(If(IsDBNull(dr(1)), "", dr(1)))
                tipo = Trim(If(IsDBNull(dr(4)), "", dr(4)))
                valor = Trim(If(IsDBNull(dr(5)), "", dr(5)))
                xRet = True


            End If
        Catch ex As System.Exception
            MsgBox("Acessório: " & dwg & " Não encontrado" & vbCr & ex.Message, vbExclamation, Nothing)
            xRet = False
        End Try

        Return xRet
    End Function
    ''' <summary>
    ''' Returns "INF" for an empty code or no match. List codes are trimmed but the argument is not.
    ''' A match also sets modDescri.
    ''' </summary>
    Public Function GetTipoMovel(codigo As String) As String

        Dim Local As String

        If codigo = "" Then
            Return "INF"
        Else
            Local = "INF"
            Try
                Dim objs As CodigoTipo = ListaCodigoTipo.Find(Function(i) Trim(i.Codigo) = codigo)


                If IsNothing(objs) = False Then
                    Local = objs.Tipo
                    modDescri = objs.Descricao
                End If
                Return UCase(Local)
            Catch ex As System.Exception
                ' On error modDescri falls back to "ARMARIO" and the shared connection is closed.
                modDescri = "ARMARIO"
                conexão.Close()
                Return "INF"
            End Try

        End If



    End Function

    ''' <summary>
    ''' The return type is String, so every 0 here comes back as "0". descri is set only for a found
    ''' code with nonzero Tipo.
    ''' </summary>
    Public Function GetTipoPorta(codigo As String, ByRef descri As String) As String

        If codigo = "" Then
            Return 0
        Else
            Try
                Dim pObj As TiposPortas = ListaTiposPortas.Find(Function(i) Trim(i.Codigo) = codigo)
                If IsNothing(pObj) = False Then
                    If pObj.Tipo <> 0 Then
                        descri = pObj.Descricao
                    End If

                    Return pObj.Tipo
                Else
                    Return 0
                End If

            Catch ex As System.Exception
                Return 0
            End Try

        End If


    End Function

    ''' <summary>
    ''' Rebuilds the list from columns 0–2 of the "CodigoTipo" table, trimmed. If a row fails, the
    ''' rows added before it stay in the list.
    ''' </summary>
    Public Sub PopCodigoTipo()
        ListaCodigoTipo = New List(Of CodigoTipo)

        Try
            For Each dr As DataRow In CodigoTipoDS.Tables("CodigoTipo").Rows
                Dim CodigoTipo As New CodigoTipo

                CodigoTipo.Codigo = Trim(dr(0))
                CodigoTipo.Tipo = Trim(dr(1))
                CodigoTipo.Descricao = Trim(dr(2))
                ListaCodigoTipo.Add(CodigoTipo)

            Next
        Catch ex As System.Exception

            MsgBox("Códigos: " & ex.Message, vbCritical, "Atenção")
        End Try

    End Sub
    ''' <summary>
    ''' Same as PopCodigoTipo for door types, using columns 0–3 of the "Portas" table.
    ''' </summary>
    Public Sub PopTiposPortas()
        ListaTiposPortas = New List(Of TiposPortas)

        Try
            For Each dr As DataRow In PortasDS.Tables("Portas").Rows
                Dim ObjP As New TiposPortas

                ObjP.Codigo = Trim(dr(0))
                ObjP.Descricao = Trim(dr(1))
                ObjP.Tipo = Trim(dr(2))
                ObjP.Valor = Trim(dr(3))
                ListaTiposPortas.Add(ObjP)

            Next
        Catch ex As System.Exception

            MsgBox("Portas: " & ex.Message, vbCritical, "Atenção")
        End Try

    End Sub

End Module
End Namespace
