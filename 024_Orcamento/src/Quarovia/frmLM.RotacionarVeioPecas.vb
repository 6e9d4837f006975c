' Lets the user pick parts in the active AutoCAD drawing and passes each part's stored metadata to
' SetMatHandleSelection. The metadata comes from the extended data of 3D solids, or from the
' attributes and extended data of block references. It also maps a part code to a furniture-type
' string through the SQL table CodigoTipo, and finds an entity in the current space by its handle
' so it can be selected. These members share the partial class's fields: db, ed, contlista,
' contlista3, confTampos, the XDOMUS markers and the conexão connection. Parts are matched across
' calls by the string from Handle.ToString.
Imports System.Data.SqlClient
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports System.Drawing.Imaging
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Internal
Imports Acax = Autodesk.AutoCAD

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Shows a message box, then asks the editor for a selection. Every selected part is read and
    ''' handled inside one transaction, so all changes are committed together at the end.
    ''' </summary>
    Private Sub RotacionarVeioPecas()
        Dim contlista1() As String
        Dim codigo As String
        Dim nome As String
        Dim ipVal As Boolean
        Dim nhandle As String
        Dim sim_portas As Boolean

        Dim O_nome1 As String

        Dim pecaSolid As Boolean

        Try
            Using haltt As Transaction = db.TransactionManager.StartTransaction
                MsgBox("Selecione as peças para rotacionar a textura e finalize com a tecla 'ENTER'!", MsgBoxStyle.Information)
                Dim prSelRes As PromptSelectionResult
                ' Only an OK selection status leads into the loop. On cancel nothing is read, but
                ' the empty transaction still reaches Commit.
                prSelRes = ed.GetSelection()
                If prSelRes.Status = PromptStatus.OK Then
                    Dim pec_selecionadas As SelectionSet
                    pec_selecionadas = prSelRes.Value
                    For Each Id As SelectedObject In pec_selecionadas

                        ' Pumps Windows messages between parts so the form keeps repainting during
                        ' long selections.
                        System.Windows.Forms.Application.DoEvents()

                        If Not IsDBNull(Id) Then
                            ' Opened for write in the shared transaction, so whatever
                            ' SetMatHandleSelection changes on the entity is saved by the single
                            ' Commit below.
                            Dim haltt5 As Entity = CType(haltt.GetObject(Id.ObjectId, OpenMode.ForWrite), Entity)
                            If Not IsDBNull(haltt5) Then
                                Dim rbuffer As ResultBuffer = haltt5.XData
                                ' Every per-part variable is reset here so that a code, name or
                                ' flag from the previous part cannot leak into this one.
                                contlista1 = Nothing
                                nhandle = haltt5.Handle.ToString
                                O_nome1 = Nothing
                                codigo = Nothing
                                nome = Nothing

                                pecaSolid = False
                                ipVal = False
                                sim_portas = False

                                Dim codigotp As String = String.Empty
                                Dim profundidadetp As String = String.Empty
                                Dim zeroA_tp As String = String.Empty
                                Dim zeroL_tp As String = String.Empty
                                Dim zeroC_tp As String = String.Empty
                                Dim alturatp As String = String.Empty
                                Dim larguratp As String = String.Empty
                                ' These defaults apply when the stored data is too short to hold a
                                ' field. querotacao starts as "1" and rotacaotp as "0", which
                                ' selects the True branch of the final call.
                                Dim querotacao As String = 1
                                Dim MDFaftp As String = String.Empty
                                Dim rotacaotp As String = 0
                                Dim manual_GrTp As String = 0
                                Dim revmanualtp As String = String.Empty
                                Dim anguloPeca_tp As String = 0
                                Dim fitasaux_tp As String = 0

                                If TypeOf haltt5 Is Solid3d Then
                                    If Not IsNothing(rbuffer) Then
                                        If rbuffer.ToString.Contains(XDOMUS) Then
                                            ' Takes the text that follows the marker, up to the
                                            ' first ")", as a ";"-separated list. The list is held
                                            ' in the class field contlista.
                                            Dim strinEdit As String = rbuffer.ToString.Substring(rbuffer.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                            Dim resultado As String = strinEdit.Substring(0, strinEdit.IndexOf(")"))
                                            contlista = Split(resultado, ";")
                                            codigo = contlista(0)
                                            Dim tamlista As Integer = contlista.Count
                                            If tamlista > 1 Then
                                                ' Continue For skips only this part; the other
                                                ' parts are still handled and committed.
                                                If LCase(codigo) = "tampo" Or LCase(codigo) = "espelho" Then
                                                    Continue For
                                                End If
                                            ElseIf LCase(resultado) = "tampo" Or LCase(resultado) = "espelho" Then
                                                Continue For
                                            End If
                                            ' Solid layout: 0 code, 1 name, 2 to 9 the values
                                            ' below, 11 to 15 optional. For example,
                                            ' "P1;Lateral;T1;600;700;18;0;0;0;1;x;90" gives
                                            ' codigotp T1, width 600, height 700, depth 18 and
                                            ' rotation "90". Index 10 is never read.
                                            If tamlista > 1 Then
                                                nome = contlista(1)
                                                If tamlista > 9 Then
                                                    codigotp = contlista(2)
                                                    larguratp = contlista(3)
                                                    alturatp = contlista(4)
                                                    profundidadetp = contlista(5)
                                                    zeroA_tp = contlista(6)
                                                    zeroL_tp = contlista(7)
                                                    zeroC_tp = contlista(8)
                                                    querotacao = contlista(9)
                                                    If tamlista > 11 Then
                                                        rotacaotp = contlista(11)
                                                    End If
                                                    If tamlista > 12 Then
                                                        manual_GrTp = contlista(12)
                                                    End If
                                                    If tamlista > 13 Then
                                                        anguloPeca_tp = contlista(13)
                                                    End If
                                                    If tamlista > 14 Then
                                                        revmanualtp = contlista(14)
                                                    End If
                                                    If tamlista > 15 Then
                                                        fitasaux_tp = contlista(15)
                                                    End If
                                                End If
                                                ' Set whenever at least two fields exist, even with
                                                ' fewer than ten. Short records therefore still
                                                ' reach SetMatHandleSelection, using the defaults
                                                ' above.
                                                ipVal = True
                                            End If

                                        End If
                                    End If
                                ElseIf TypeOf haltt5 Is BlockReference Then
                                    Dim b As BlockReference = DirectCast(haltt5, BlockReference)
                                    Dim bc As AttributeCollection = b.AttributeCollection
                                    ' Only the exact tags "NOME"/"nome" and "CODIGO"/"codigo" are
                                    ' read. Blank attribute text is ignored, so an empty attribute
                                    ' never overwrites a value.
                                    For Each objid As ObjectId In bc

                                        Dim br As AttributeReference = CType(haltt.GetObject(objid, OpenMode.ForRead), AttributeReference)
                                        If LTrim(RTrim(br.TextString)) <> "" Then

                                            If br.Tag = "NOME" Or br.Tag = "nome" Then
                                                nome = br.TextString
                                                ' A name longer than two characters that starts with
                                                ' "np" in any case marks the block as one whose code
                                                ' attribute packs "codigo;nome".
                                                If nome.Length > 2 Then
                                                    Dim vartrans As String
                                                    vartrans = nome.Substring(0, 2)
                                                    vartrans = LCase(vartrans)
                                                    If vartrans = "np" Then
                                                        sim_portas = True
                                                    End If
                                                End If

                                            ElseIf br.Tag = "CODIGO" Or br.Tag = "codigo" Then
                                                codigo = br.TextString

                                            End If
                                        End If
                                    Next
                                    ' When the block is marked, the packed code attribute is
                                    ' split. For example, "ABC;Porta" gives codigo "ABC" and nome
                                    ' "Porta". The name from the NOME attribute is replaced only
                                    ' when a second part exists.
                                    If codigo <> "" And sim_portas = True Then
                                        contlista3 = codigo.Split(";")
                                        If contlista3.Count > 1 Then
                                            codigo = contlista3(0)
                                            nome = contlista3(1)


                                        End If
                                    End If

                                    If Not IsNothing(rbuffer) Then

                                        If rbuffer.ToString.Contains("DOMUS_ORCA_NOME") Then
                                            Dim strinEdit As String = rbuffer.ToString.Substring(rbuffer.ToString.IndexOf(XDOMUS_ORCA_NOME) + XDOMUS_ORCA_NOME.Length)
                                            Dim resultado As String = strinEdit.Substring(0, strinEdit.IndexOf(")"))
                                            contlista = Split(resultado, ";")
                                            ' Top and splash parts ("tampo", "espelho") are
                                            ' skipped for blocks only when confTampos is 1. Solids
                                            ' are always skipped for these codes.
                                            If confTampos = 1 Then
                                                If LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho" Then
                                                    Continue For
                                                End If
                                                If LCase(Trim(resultado)) = "tampo" Or LCase(Trim(resultado)) = "espelho" Then
                                                    Continue For
                                                End If
                                            End If

                                            Dim tamlista As Integer = contlista.Count
                                            ' Block layout is shifted by one from the solid
                                            ' layout: index 0 is only checked for tampo/espelho, 1
                                            ' to 8 fill the values, 9 is unused and 10 to 14 are
                                            ' optional. Unlike solids, at least nine fields are
                                            ' needed before the part counts as valid.
                                            If tamlista > 8 Then
                                                codigotp = contlista(1)
                                                larguratp = contlista(2)
                                                alturatp = contlista(3)
                                                profundidadetp = contlista(4)
                                                zeroA_tp = contlista(5)
                                                zeroL_tp = contlista(6)
                                                zeroC_tp = contlista(7)
                                                querotacao = contlista(8)
                                                If tamlista > 10 Then
                                                    rotacaotp = contlista(10)
                                                End If
                                                If tamlista > 11 Then
                                                    manual_GrTp = contlista(11)


                                                End If
                                                If tamlista > 12 Then
                                                    anguloPeca_tp = contlista(12)

                                                End If
                                                If tamlista > 13 Then
                                                    revmanualtp = contlista(13)

                                                End If
                                                If tamlista > 14 Then
                                                    fitasaux_tp = contlista(14)

                                                End If
                                                ipVal = True
                                            End If

                                        End If
                                    End If
                                End If

                                ' In VB a String compared with Nothing is equal when empty. This
                                ' test therefore also skips parts whose code is "", such as blocks
                                ' with no CODIGO attribute.
                                If codigo <> Nothing And ipVal = True Then

                                    ' rotacaotp is a String compared with a number, so VB converts
                                    ' it to a number first. "0" passes True, while "90" passes
                                    ' False.
                                    If rotacaotp = 0 Then
                                        SetMatHandleSelection(nhandle, nome, codigo, revmanualtp, MDFaftp, codigotp, larguratp, alturatp, profundidadetp, zeroA_tp, zeroL_tp, zeroC_tp, querotacao, anguloPeca_tp, haltt, db, haltt5, True)
                                    Else
                                        SetMatHandleSelection(nhandle, nome, codigo, revmanualtp, MDFaftp, codigotp, larguratp, alturatp, profundidadetp, zeroA_tp, zeroL_tp, zeroC_tp, querotacao, anguloPeca_tp, haltt, db, haltt5, False)

                                    End If
                                End If

                            End If
                        End If
                    Next

                End If
                ' One commit covers every part handled in the loop; parts skipped with Continue
                ' For are simply left unchanged.
                haltt.Commit()
            End Using
        Catch ex As Acax.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught and shown here; any other exception
            ' leaves the method.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Returns "INF" unless a row of CodigoTipo has a column-0 key contained in the code. In that
    ''' case it returns that row's trimmed column-1 value.
    ''' </summary>
    Function GetTipoMovel(codigo As String) As String

        Dim tipoM As String = "INF"
        ' Because of VB string comparison, both Nothing and "" return "INF" without opening the
        ' database.
        If codigo = Nothing Then
            Return tipoM
        End If
        Try
            ' Reuses the shared class connection and opens it only when it is closed.
            If conexão.State = ConnectionState.Closed Then
                conexão.Open()
            End If
            Dim ador_tipoM As SqlDataReader
            Dim comando_tipoM As SqlCommand

            Dim selectO As String
            selectO = "select * from CodigoTipo"
            comando_tipoM = New SqlCommand(selectO, conexão)
            ador_tipoM = comando_tipoM.ExecuteReader

            While ador_tipoM.Read

                ' The match is a case-insensitive substring test, and every row is checked. The
                ' last matching row wins: for "ARM_SUP01" with rows ("sup","SUP") then
                ' ("arm","ARM"), the result is "ARM".
                If LCase(codigo).Contains(LCase(Trim(ador_tipoM(0)))) Then
                    tipoM = Trim(ador_tipoM(1).ToString)
                End If
            End While
            conexão.Close()
        Catch ex As Acax.Runtime.Exception
            tipoM = "INF"
            conexão.Close()

        Finally
            ' Runs on every path, so the shared connection ends closed even when a SQL error
            ' propagates. Closing an already-closed SqlConnection has no effect, so the earlier
            ' Close calls are harmless.
            conexão.Close()
        End Try
        Return tipoM

    End Function

    ''' <summary>
    ''' Scans the current space of the active document for the entity whose handle string equals the
    ''' argument and hands it to Utils.SelectObjects. The local doc, ed and db refer to whatever
    ''' document is active now, not the class fields.
    ''' </summary>
    Private Sub GetSelection(ByVal handle As String)
        Dim doc As Document = Acad.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim db As Database = doc.Database
        ' The document lock is held around the whole transaction and released before the screen
        ' update below.
        Using docLock As DocumentLock = doc.LockDocument()
        ' Start the transaction
        Using tr As Transaction = db.TransactionManager.StartTransaction

            ' Open the current space
            Dim btr As BlockTableRecord = _
                tr.GetObject(db.CurrentSpaceId, _
                             OpenMode.ForWrite)

            ' Iterate the content
            For Each objid As ObjectId In btr
                ' Each entity is opened read-only, so the scan cost grows with the number of
                ' entities in the current space. Other layouts and block definitions are not
                ' searched.
                Dim ent As Entity = _
                    tr.GetObject(objid, OpenMode.ForRead)
                ' The ObjectId array has two slots; only slot 0 is set, holding the candidate's
                ' id.
                Dim objnames(1) As ObjectId
                objnames = New ObjectId(1) {}
                objnames(0) = objid

                ' Check if the entity has the requested handle
                If ent.Handle.ToString() = handle Then
                    Utils.SelectObjects(objnames)
                    ' On the first match, the transaction is committed and the loop ends. If no
                    ' entity matches, the transaction is disposed without a commit and the
                    ' selection is not touched.
                    tr.Commit()
                    Exit For
                End If
            Next
        End Using
        End Using

        ' Redraws the editor after the locks are released so the new selection shows at once.
        ed.UpdateScreen()
    End Sub

End Class
End Namespace
