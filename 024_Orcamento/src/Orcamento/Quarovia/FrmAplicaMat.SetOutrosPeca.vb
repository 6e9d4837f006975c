' Rewrites the extended data of one drawing entity, chosen by its handle, and gives the piece grid
' of the material form a confirmed reload and a text filter. SetOutrosPeca runs only while
' flagSelectMod is True. It finds a 3D solid or block reference in the current space, writes a
' FERRAGENS entry from the shared nvalxdata string, then rebuilds the piece record (DOMUS on a
' solid, DOMUS_ORCA_NOME on a block) with outros forced to 1 and writes it back, all inside one
' transaction. AddRegAppTableRecord registers FERRAGENS first so AutoCAD accepts xdata under that
' name. All parsed values go through fields shared with the rest of the partial class, so their
' values on entry and exit matter to other code of the form.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hand is compared with each entity's handle text, and only the first match in the current
    ''' space is changed; when nothing matches, the transaction is still committed with no changes.
    ''' </summary>
    Private Sub SetOutrosPeca(ByVal Hand As String) 'caso a funçao de update esteja ativa, irá alterar o XDATA do orcamento
        Try
            ' When flagSelectMod is False the method returns without touching the drawing or any
            ' of the fields below.
            If flagSelectMod = True Then 'se existe uma select de MADS ativa para carrega dados em outras tabelas
                Dim row As Integer = DtvPecas.CurrentRow.Index  'Obtem a linha da selecao do dtv
                ' These fields are reset before parsing so that any trailing field a short record
                ' lacks comes out as an empty string or 0, not as a value left by an earlier call.
                Ch = String.Empty
                F1 = String.Empty
                F2 = String.Empty
                F3 = String.Empty
                F4 = String.Empty
                Fin = String.Empty
                Fex = String.Empty
                outros = 0
                Tabela = String.Empty
                rota = 0
                flagMat = 0
                RevBordas = 0
                Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
                Dim acCurDb As Database = acDoc.Database
                ' Every xdata change below happens in this transaction; if anything throws, the
                ' Using block disposes it without Commit, so AutoCAD discards all the changes,
                ' including a FERRAGENS registration made in the nested transaction of
                ' AddRegAppTableRecord.
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    ' Open the current space and the Block table for write
                    Dim acBlkTbl As BlockTable
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acCurDb.CurrentSpaceId,
                                                OpenMode.ForWrite)
                    acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId,
                                                 OpenMode.ForWrite, False)
                    ' Look for the entity with the given handle in current space
                    For Each objId As ObjectId In acBlkTblRec
                        ' Each entity is opened only for read, and UpgradeOpen below promotes only
                        ' the matched one to write.
                        Dim acEnt As Entity = acTrans.GetObject(objId,
                                                                OpenMode.ForRead)
                        ' Handles are compared as text, so Hand must be in exactly the form
                        ' Handle.ToString gives, or no entity matches.
                        If acEnt.Handle.ToString = Hand Then
                            acEnt.UpgradeOpen()
                            ' Do something to the entity depending on its type
                            If TypeOf acEnt Is Solid3d Then
                                Solido = acEnt
                                ' Both loops below walk this buffer as it was read here, before
                                ' any XData assignment on the entity.
                                rb = Solido.XData
                                If Not IsNothing(rb) Then 'se existe XData na entidade linkada efetua a leitura...
                                    ' flagFerr goes True on the FERRAGENS marker, and the next
                                    ' string item is taken as its value if it is a 1000 string;
                                    ' any other string item resets the flag, so the marker counts
                                    ' only when its string follows directly.
                                    For Each typedVal In rb
                                        If TypeOf typedVal.Value Is String Then
                                            If Trim(typedVal.TypeCode.ToString) = "1001" And Trim(typedVal.Value) = "FERRAGENS" Then 'obtem linha final a ser atualizada
                                                flagFerr = True
                                            ElseIf Trim(typedVal.TypeCode.ToString) = "1000" And flagFerr = True Then
                                                ' contFerragens receives the old value split on |,
                                                ' while the value written is nvalxdata as it stands
                                                ' on entry, because nvalxdata is rebuilt only for
                                                ' the piece record further down.
                                                contFerragens = Split(typedVal.Value, "|")
                                                rb1 = New ResultBuffer(
                                                  New TypedValue(1001, "FERRAGENS"),
                                                  New TypedValue(1000, nvalxdata))
                                                ' Assigning XData replaces only the data of the
                                                ' applications named in the new buffer, so the DOMUS
                                                ' entry and any other application's data on the
                                                ' solid stay in place.
                                                Solido.XData = rb1
                                                Exit For
                                            Else
                                                flagFerr = False
                                            End If

                                        End If

                                    Next
                                    ' When no FERRAGENS value was written, the name is registered
                                    ' and the entry added; flagFerr can still be True here if the
                                    ' marker was the last string item, and then nothing is added.
                                    If Not flagFerr Then
                                        AddRegAppTableRecord("FERRAGENS")
                                        rb1 = New ResultBuffer(
                                              New TypedValue(1001, "FERRAGENS"),
                                              New TypedValue(1000, nvalxdata))
                                        Solido.XData = rb1

                                    End If
                                End If
                                ' An entity with no xdata at all ends the search with nothing
                                ' written.
                                If IsNothing(rb) Then Exit For
                                For Each typedVal In rb
                                    If TypeOf typedVal.Value Is String Then

                                        ' flag3 marks that the scan is inside the DOMUS section,
                                        ' and any other 1001 marker ends it, so only a 1000 string
                                        ' after DOMUS is parsed.
                                        If Trim(typedVal.TypeCode.ToString) = "1001" And Trim(typedVal.Value) = "DOMUS" Then 'se identificar a posicao da peca
                                            flag3 = True
                                        ElseIf Trim(typedVal.TypeCode.ToString) = "1001" Then
                                            flag3 = False
                                        End If
                                        If Trim(typedVal.TypeCode.ToString) = "1000" And flag3 = True Then 'obtem linha final a ser atualizada
                                            contlista = Split(typedVal.Value, ";")
                                            ' CodPeca and Modulo are set before the count check,
                                            ' so they change even when the record is too short to
                                            ' be rewritten.
                                            CodPeca = contlista(0)
                                            Modulo = contlista(1)
                                            ' A count above 2 is the only guard, but indexes 3 to
                                            ' 8 are read directly, so the record needs at least 9
                                            ' fields. A shorter one throws, and the handler below
                                            ' shows the error with nothing saved.
                                            If contlista.Count > 2 Then
                                                Ch = contlista(2)
                                                Fex = contlista(3)
                                                Fin = contlista(4)
                                                F1 = contlista(5)
                                                F2 = contlista(6)
                                                F3 = contlista(7)
                                                F4 = contlista(8)
                                                ' outros is forced to 1 and index 9 of the stored
                                                ' record is never read, so whatever was stored at
                                                ' that place is replaced.
                                                outros = 1
                                                If contlista.Count > 10 Then Tabela = contlista(10)
                                                ' CInt throws on a non-numeric field, and the
                                                ' handler below shows that error.
                                                If contlista.Count > 11 Then rota = CInt(contlista(11))
                                                If contlista.Count > 12 Then flagMat = CInt(contlista(12))
                                                If contlista.Count > 13 Then RevBordas = CInt(contlista(13))
                                                ' For the stored record
                                                ' P1;M2;18;A;B;C;D;E;F;0;T1;2;1;0 this builds
                                                ' P1;M2;18;A;B;C;D;E;F;1;T1;2;1;0, and for the
                                                ' nine-field P1;M2;18;A;B;C;D;E;F it builds
                                                ' P1;M2;18;A;B;C;D;E;F;1;;0;0;0, so the record is
                                                ' written back with 14 fields.
                                                nvalxdata = CodPeca & ";" & Modulo & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas
                                                rb1 = New ResultBuffer(
                                                  New TypedValue(1001, "DOMUS"),
                                                  New TypedValue(1000, nvalxdata))
                                                Solido.XData = rb1
                                                ' The scan stops at the first DOMUS value written; a
                                                ' record of two fields or fewer writes nothing, and
                                                ' the scan goes on.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                                ' The solid case ends the entity loop here, so the BlockReference
                                ' branch never runs for a solid.
                                Exit For
                            End If

                            ' Block references get the same FERRAGENS step but keep their record
                            ' under DOMUS_ORCA_NOME with no Modulo field, so each index below is
                            ' one less than in the solid case.
                            If TypeOf acEnt Is BlockReference Then 's-nao for softbase,com conteudos de boxes(pax,...)
                                blkref = acEnt
                                rb = blkref.XData
                                If Not IsNothing(rb) Then 'se existe XData na entidade linkada efetua a leitura...
                                    For Each typedVal In rb
                                        If TypeOf typedVal.Value Is String Then
                                            If Trim(typedVal.TypeCode.ToString) = "1001" And Trim(typedVal.Value) = "FERRAGENS" Then 'obtem linha final a ser atualizada
                                                flagFerr = True
                                            ElseIf Trim(typedVal.TypeCode.ToString) = "1000" And flagFerr = True Then
                                                contFerragens = Split(typedVal.Value, "|")
                                                rb1 = New ResultBuffer(
                                                  New TypedValue(1001, "FERRAGENS"),
                                                  New TypedValue(1000, nvalxdata))
                                                blkref.XData = rb1
                                                Exit For
                                            Else
                                                flagFerr = False
                                            End If

                                        End If

                                    Next
                                    If Not flagFerr Then
                                        AddRegAppTableRecord("FERRAGENS")
                                        rb1 = New ResultBuffer(
                                              New TypedValue(1001, "FERRAGENS"),
                                              New TypedValue(1000, nvalxdata))
                                        blkref.XData = rb1

                                    End If
                                End If
                                If IsNothing(rb) Then Exit For
                                For Each typedVal In rb
                                    If TypeOf typedVal.Value Is String Then
                                        If Trim(typedVal.TypeCode.ToString) = "1001" And Trim(typedVal.Value) = "DOMUS_ORCA_NOME" Then 'se identificar a posicao da peca
                                            flag3 = True
                                        ElseIf Trim(typedVal.TypeCode.ToString) = "1001" Then
                                            flag3 = False
                                        End If
                                        If Trim(typedVal.TypeCode.ToString) = "1000" And flag3 = True Then 'obtem linha final a ser atualizada
                                            contlista = Split(typedVal.Value, ";")
                                            CodPeca = contlista(0)
                                            ' Indexes 1 to 7 are read here, so the record needs at
                                            ' least 8 fields, and a shorter one throws into the
                                            ' handler; index 8 is skipped and replaced by outros =
                                            ' 1.
                                            If contlista.Count > 2 Then
                                                Ch = contlista(1)
                                                Fex = contlista(2)
                                                Fin = contlista(3)
                                                F1 = contlista(4)
                                                F2 = contlista(5)
                                                F3 = contlista(6)
                                                F4 = contlista(7)
                                                outros = 1
                                                If contlista.Count > 9 Then Tabela = contlista(9)
                                                If contlista.Count > 10 Then rota = CInt(contlista(10))
                                                If contlista.Count > 11 Then flagMat = CInt(contlista(11))
                                                If contlista.Count > 12 Then RevBordas = CInt(contlista(12))
                                                ' For P1;18;A;B;C;D;E;F;0;T1;2;1;0 this builds
                                                ' P1;18;A;B;C;D;E;F;1;T1;2;1;0, and the record
                                                ' always goes back with 13 fields.
                                                nvalxdata = CodPeca & ";" & Ch & ";" & Fex & ";" & Fin & ";" & F1 & ";" & F2 & ";" & F3 & ";" & F4 & ";" & outros & ";" & Tabela & ";" & rota & ";" & flagMat & ";" & RevBordas
                                                rb1 = New ResultBuffer(
                                                            New TypedValue(1001, "DOMUS_ORCA_NOME"),
                                                            New TypedValue(1000, nvalxdata))
                                                blkref.XData = rb1

                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                                Exit For
                            End If
                            ' A matched entity that is neither a solid nor a block reference also
                            ' ends the search and is left unchanged.
                            Exit For
                        End If
                    Next
                    ' Commit runs whether or not anything was written.
                    acTrans.Commit()
                End Using
            End If

            Exit Sub
        Catch ex As System.Exception
            ' By the time this runs, the Using block has already disposed the transaction
            ' uncommitted; the caller gets no sign of the failure beyond this message.
            MsgBox($"Erro: {ex.Message}" & vbCrLf & ex.StackTrace) 'provisorio
        End Try
    End Sub

    ''' <summary>
    ''' Ensures regAppName is in the drawing's registered applications table, since AutoCAD rejects
    ''' xdata under a 1001 name that is not registered. Only FERRAGENS comes through here, because
    ''' DOMUS and DOMUS_ORCA_NOME are written only after being read from the entity, so they are
    ''' already registered.
    ''' </summary>
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)
        Dim acCurDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurEd As Editor = acCurDoc.Editor
        Dim acCurDb As Database = acCurDoc.Database

        ' Start a transaction
        Using acTrans As Transaction = acCurDoc.TransactionManager.StartTransaction()
            ' Open the Registered Applications table for read
            Dim acRegAppTbl As RegAppTable
            acRegAppTbl = acTrans.GetObject(acCurDb.RegAppTableId, OpenMode.ForRead, False)

            ' An existing name is left alone, so repeated calls add no duplicate record.
            If acRegAppTbl.Has(regAppName) = False Then
                ' Upgrade the Registered Applications table for write
                acRegAppTbl.UpgradeOpen()

                Dim acRegAppTblRec As New RegAppTableRecord
                acRegAppTblRec.Name = regAppName

                ' Add the new Registered Application table record
                acRegAppTbl.Add(acRegAppTblRec)
                ' The new record must be handed to the transaction so that it is tracked and
                ' committed with it.
                acTrans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
            End If

            ' When this is called from SetOutrosPeca the transaction is nested, so this Commit
            ' takes effect only once the outer transaction commits.
            acTrans.Commit()
        End Using
    End Sub

    Private Sub btnUpdate2_Click(sender As Object, e As EventArgs) Handles btnUpdate2.Click

        Dim Addson As MsgBoxResult = MsgBox("Os materiais dos móveis serão restaurados conforme a tabela de justes. " & vbCr & "Deseja continuar?", MsgBoxStyle.MsgBoxHelp + MsgBoxStyle.YesNo)
        ' Answering No leaves the form and the shared lists unchanged.
        If Addson = vbYes Then
            ' The shared lists are replaced with empty ones before the loading dialog runs, so
            ' nothing from the earlier load is kept in them.
            ListaModulos = New List(Of Modulos)
            ListaEstrutura = New List(Of Estruturas)
            ListaFrentes = New List(Of Frentes)
            ListaMateriais = New List(Of Materiais)
            ListaFitas = New List(Of Fitas)
            Dim FrmLoading As New FrmLoading
            FrmLoading.LbCarregando.Text = "Atualizando informações..."
            FrmLoading.mo = 1
            ' ShowDialog blocks here until FrmLoading closes. Only then is this form hidden, a new
            ' FrmAplicaMat built on the same doc and conexão, AddListas(False) called on it, and
            ' this instance disposed.
            FrmLoading.ShowDialog()
            Me.Hide()
            Dim Frm As New FrmAplicaMat(doc, conexão)
            Frm.AddListas(False)
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Filters DtvPecas rows by TextBox3 without regard to case, ignoring spaces at both ends of
    ''' the search text and of each cell value.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

        Dim colCount As Integer = DtvPecas.Rows.Count - 1
        Dim t As Integer = colCount
        Dim y, Search As String
        Search = Nothing
        Dim ColumnType As New DataGridViewImageCell()
        If TextBox3.Text <> "" Then
            ' All rows are hidden first, from the last index down, and the second loop then shows
            ' each row that has at least one matching cell.
            Do While t >= 0
                DtvPecas.Rows(t).Visible = False 'ESCONDE TODAS AS LINHAS
                t -= 1
            Loop
            t = 0
            colCount = 0
            ' colCount is the row index in this loop; the inner loop checks columns left to right
            ' and stops at the first cell that contains the search text.
            Do While colCount <> DtvPecas.Rows.Count
                For t = 0 To DtvPecas.ColumnCount - 1
                    ' DBNull cells and cells whose EditType matches that of an image cell are
                    ' skipped, so a picture column never counts as a match.
                    If Not IsDBNull(DtvPecas.Item(t, colCount).Value) Then
                        If DtvPecas.Rows(colCount).Cells.Item(t).EditType <> ColumnType.EditType Then
                            y = LCase(LTrim(RTrim(DtvPecas.Item(t, colCount).Value)))
                            Search = LCase(LTrim(RTrim(TextBox3.Text)))
                            ' Text of only spaces trims to an empty Search, which every string
                            ' contains, so every row with at least one readable cell is shown.
                            If y.ToString.Contains(Search) Then
                                DtvPecas.Rows(colCount).Visible = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                t = 0
                colCount += 1
            Loop
        Else
            ' Empty text makes every row visible again.
            For Each row As DataGridViewRow In DtvPecas.Rows
                DtvPecas.Rows(row.Index).Visible = True
            Next
        End If

    End Sub
End Class
End Namespace
