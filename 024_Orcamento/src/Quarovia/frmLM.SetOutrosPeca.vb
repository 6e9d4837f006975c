' Writes the rows of the DtvOutros grid into the xdata of one drawing entity, found in the current
' space by its handle, and rebuilds that entity's part record stored under a second application
' name. SetOutrosPeca works under a document lock and a single transaction. It scans the current
' space until the handle matches, then branches on whether the entity is a Solid3d or a
' BlockReference. For both types it first replaces or adds the FERRAGENS entry built from the
' grid. It then walks the xdata read at the start to rebuild the record under DOMUS for solids or
' DOMUS_ORCA_NOME for blocks. Nothing happens unless flagSelectMod is set, and an entity with no
' xdata at all is left as it was.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Windows
Imports System.Drawing.Drawing2D

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Hand is matched against Handle.ToString, so it must be in the same hexadecimal text form
    ''' that the AutoCAD Handle produces.
    ''' </summary>
    Private Sub SetOutrosPeca(Hand As String)
        Try
            ' flagSelectMod is a class field. When it is False, the method returns without
            ' touching the drawing.
            If flagSelectMod Then
                Dim index As Integer = DtvPecas.CurrentRow.Index
                Dim strOutros As String = Nothing
                Dim contem As Boolean = False
                Dim refCode As String = Nothing
                Dim descricao As String = Nothing
                Dim achou As Boolean = False
                Dim refFich As String = String.Empty
                Dim espFicha As String = String.Empty
                Dim essenciaFicha As String = String.Empty
                Dim bordo As String = String.Empty
                Dim quantidade As String = String.Empty
                Dim obsFicha As String = String.Empty
                Dim fTec As String = String.Empty
                ' qtd, ofor, otd and oalt are Strings, so the assigned 0 becomes the text "0".
                ' This is why a record lacking those fields is written back with "0" in them.
                Dim qtd As String = 0
                Dim idPeca As String = String.Empty
                Dim ofor As String = 0
                Dim otd As String = 0
                Dim oalt As String = 0

                Dim dest As Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
                ' Writing xdata from a form event needs the document lock. Both Using blocks
                ' dispose in reverse order, so the transaction ends before the lock is released.
                Using Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
                Using d1 As Transaction = dest.TransactionManager.StartTransaction

                    Dim btr1 As BlockTableRecord = d1.GetObject(dest.CurrentSpaceId, OpenMode.ForWrite)
                    Dim bt1 As BlockTable = d1.GetObject(dest.BlockTableId, OpenMode.ForWrite, False)

                    Dim c As Integer = 0

                    ' Only the current space is searched. An entity with the given handle that
                    ' sits in another space is not found, and the transaction then commits with no
                    ' changes.
                    For Each objId As ObjectId In btr1

                        ' Every entity is opened only for read. Write access is requested just for
                        ' the one whose handle matches.
                        Dim ent1 As Entity = d1.GetObject(objId, OpenMode.ForRead)


                        If ent1.Handle.ToString = Hand Then
                            ' UpgradeOpen switches the matched entity to write mode, which the
                            ' XData assignments below require.
                            ent1.UpgradeOpen()

                            If TypeOf ent1 Is Solid3d Then
                                Dim bx As Solid3d
                                bx = CType(ent1, Solid3d)

                                ' lista is read once, before any write. The DOMUS loop further
                                ' down walks this same buffer, so it sees the entity's xdata as it
                                ' was when opened, not the FERRAGENS entry written just before.
                                Dim lista As ResultBuffer = bx.XData

                                If Not IsNothing(lista) Then
                                    For Each rb As TypedValue In lista
                                        If TypeOf rb.Value Is String Then
                                            ' TypeCode.ToString turns the group code into text, so
                                            ' 1001 is an application name and 1000 is a string
                                            ' value in the xdata.
                                            If Trim(rb.TypeCode.ToString) = "1001" And Trim(rb.Value) = "FERRAGENS" Then
                                                contem = True
                                            ElseIf Trim(rb.TypeCode.ToString) = "1000" And contem Then
                                                Dim tokens As String() = Split(rb.Value, "|")
                                                ' Each grid row becomes "c0;c1;c2;c3;c2*c3", and
                                                ' rows after the first are prefixed with "|". For
                                                ' example, rows (A1, Hinge, 2, 3) and (B2, Handle,
                                                ' 1, 4) give "A1;Hinge;2;3;6|B2;Handle;1;4;4". The
                                                ' product is computed late-bound from the cell
                                                ' values.
                                                For Each row As DataGridViewRow In DtvOutros.Rows
                                                    strOutros += If(row.Index > 0, "|" & Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & Trim(row.Cells(2).Value) & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value), Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value))
                                                Next
                                                Dim mtypedArray(1) As TypedValue
                                                mtypedArray(0) = New TypedValue(1001, "FERRAGENS")
                                                mtypedArray(1) = New TypedValue(1000, strOutros)
                                                Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                                ' Assigning XData replaces the xdata of the
                                                ' application named in the new buffer, here
                                                ' FERRAGENS, with one name and one string.
                                                bx.XData = mresBuf
                                                ' Leaving the loop here keeps contem True, so the
                                                ' fallback below does not write a second time.
                                                Exit For
                                            Else
                                                ' Any other string item clears the flag. So only the
                                                ' first string item that follows the FERRAGENS name
                                                ' can be replaced, and only if it is a 1000 string.
                                                ' Non-string items are skipped and leave the flag as
                                                ' it is.
                                                contem = False
                                            End If
                                        End If
                                    Next

                                    ' This runs when no FERRAGENS string was replaced. If the
                                    ' FERRAGENS name is the last string item, contem stays True
                                    ' and neither write takes place.
                                    If Not contem Then
                                        ' AddRegAppTableRecord is called with FERRAGENS before the
                                        ' write, because AutoCAD rejects xdata whose application
                                        ' name is not registered in the drawing.
                                        AddRegAppTableRecord("FERRAGENS")
                                        For Each row As DataGridViewRow In DtvOutros.Rows
                                            strOutros += If(row.Index > 0, "|" & Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value), Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value))
                                        Next
                                        Dim mtypedArray(1) As TypedValue
                                        mtypedArray(0) = New TypedValue(1001, "FERRAGENS")
                                        mtypedArray(1) = New TypedValue(1000, strOutros)
                                        Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                        bx.XData = mresBuf
                                    End If
                                End If

                                ' strOutros is reassigned with "=" in this loop, so the grid text
                                ' built above does not carry into the DOMUS record.
                                If Not IsNothing(lista) Then
                                    For Each rb As TypedValue In lista
                                        If TypeOf rb.Value Is String Then
                                            If Trim(rb.TypeCode.ToString) = "1001" And Trim(rb.Value) = "DOMUS" Then
                                                achou = True
                                            ElseIf Trim(rb.TypeCode.ToString) = "1001" Then
                                                achou = False
                                            End If
                                            ' achou is cleared by any other application name, so
                                            ' only 1000 strings under the DOMUS marker are parsed.
                                            ' The loop ends after the first one with more than two
                                            ' fields.
                                            If Trim(rb.TypeCode.ToString) = "1000" And achou Then
                                                ' contlista is not declared in this method. It is
                                                ' shared class state and keeps the last split after
                                                ' the method returns. Split always yields at least
                                                ' one element, so field 0 is always present.
                                                contlista = Split(rb.Value, ";")
                                                refCode = contlista(0)
                                                ' A record with one or two fields only sets refCode
                                                ' and descricao. It is not rewritten, and the loop
                                                ' goes on to the next 1000 string.
                                                If contlista.Count > 1 Then descricao = contlista(1)
                                                If contlista.Count > 2 Then
                                                    refFich = contlista(2)
                                                    If contlista.Count > 3 Then fTec = contlista(3)
                                                    If contlista.Count > 4 Then obsFicha = contlista(4)
                                                    If contlista.Count > 5 Then espFicha = contlista(5)
                                                    If contlista.Count > 6 Then essenciaFicha = contlista(6)
                                                    If contlista.Count > 7 Then bordo = contlista(7)
                                                    If contlista.Count > 8 Then quantidade = contlista(8)
                                                    qtd = 1
                                                    If contlista.Count > 10 Then idPeca = contlista(10)
                                                    If contlista.Count > 11 Then ofor = contlista(11)
                                                    If contlista.Count > 12 Then otd = contlista(12)
                                                    If contlista.Count > 13 Then oalt = contlista(13)
                                                    ' The rewritten record always has 14 fields. Fields
                                                    ' 0 to 8 are copied (3 to 8 empty if missing) and field 9 becomes 1 whatever
                                                    ' it held. Fields 10 to 13 are kept if present, else
                                                    ' they become empty, "0", "0", "0".
                                                    strOutros = refCode & ";" & descricao & ";" & refFich & ";" & fTec & ";" & obsFicha & ";" & espFicha & ";" & essenciaFicha & ";" & bordo & ";" & quantidade & ";" & qtd & ";" & idPeca & ";" & ofor & ";" & otd & ";" & oalt
                                                    Dim mtypedArray(1) As TypedValue
                                                    mtypedArray(0) = New TypedValue(1001, "DOMUS")
                                                    mtypedArray(1) = New TypedValue(1000, strOutros)
                                                    Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                                    bx.XData = mresBuf
                                                    ' Only the first record with more than two fields
                                                    ' under DOMUS is rewritten.
                                                    Exit For
                                                End If
                                            End If

                                        End If
                                    Next
                                End If

                            ElseIf TypeOf ent1 Is BlockReference Then

                                ' The block branch follows the same FERRAGENS steps as the solid
                                ' branch, on block.XData, with contem starting False because only
                                ' one entity is ever handled.
                                Dim block As BlockReference = CType(ent1, BlockReference)
                                ' As with solids, this buffer is captured before the FERRAGENS
                                ' write and is reused by the DOMUS_ORCA_NOME loop.
                                Dim lista As ResultBuffer = block.XData
                                If Not IsNothing(lista) Then
                                    For Each item As TypedValue In lista
                                        If TypeOf item.Value Is String Then
                                            If Trim(item.TypeCode.ToString) = "1001" And Trim(item.Value) = "FERRAGENS" Then
                                                contem = True
                                            ElseIf Trim(item.TypeCode.ToString) = "1000" And contem Then
                                                Dim tokens As String() = Split(item.Value, "|")
                                                For Each row As DataGridViewRow In DtvOutros.Rows
                                                    ' The rows are serialized exactly as for solids,
                                                    ' with "|" between rows and the quantity product as
                                                    ' the fifth field.
                                                    strOutros += If(row.Index > 0, "|" & Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value), Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value))
                                                Next
                                                Dim mtypedArray(1) As TypedValue
                                                mtypedArray(0) = New TypedValue(1001, "FERRAGENS")
                                                mtypedArray(1) = New TypedValue(1000, strOutros)
                                                Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                                block.XData = mresBuf
                                                Exit For
                                            Else
                                                contem = False
                                            End If
                                        End If
                                    Next
                                    If Not contem Then
                                        ' The application name is registered before the first
                                        ' FERRAGENS entry is written on this block.
                                        AddRegAppTableRecord("FERRAGENS")
                                        For Each row As DataGridViewRow In DtvOutros.Rows
                                            strOutros += If(row.Index > 0, "|" & Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value), Trim(row.Cells(0).Value) & ";" & Trim(row.Cells(1).Value) & ";" & row.Cells(2).Value & ";" & row.Cells(3).Value & ";" & (row.Cells(2).Value * row.Cells(3).Value))
                                        Next
                                        Dim mtypedArray(1) As TypedValue
                                        mtypedArray(0) = New TypedValue(1001, "FERRAGENS")
                                        mtypedArray(1) = New TypedValue(1000, strOutros)
                                        Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                        block.XData = mresBuf
                                    End If
                                End If

                                If Not IsNothing(lista) Then
                                    For Each item As TypedValue In lista
                                        If TypeOf item.Value Is String Then
                                            ' Blocks keep their record under DOMUS_ORCA_NOME
                                            ' instead of DOMUS, and its field layout has no
                                            ' description field.
                                            If Trim(item.TypeCode.ToString) = "1001" And Trim(item.Value) = "DOMUS_ORCA_NOME" Then
                                                achou = True
                                            ElseIf Trim(item.TypeCode.ToString) = "1001" Then
                                                achou = False
                                            End If
                                            ' As for solids, only 1000 strings under the
                                            ' DOMUS_ORCA_NOME marker are parsed, until one with
                                            ' more than two fields is rewritten.
                                            If Trim(item.TypeCode.ToString) = "1000" And achou Then
                                                contlista = Split(item.Value, ";")
                                                refCode = contlista(0)
                                                ' In this layout field 1 is refFich and field 2 is
                                                ' fTec. Both are read only when there are more than
                                                ' two fields, so a one- or two-field record is not
                                                ' rewritten.
                                                If contlista.Count > 2 Then
                                                    refFich = contlista(1)
                                                    fTec = contlista(2)
                                                    If contlista.Count > 3 Then obsFicha = contlista(3)
                                                    If contlista.Count > 4 Then espFicha = contlista(4)
                                                    If contlista.Count > 5 Then essenciaFicha = contlista(5)
                                                    If contlista.Count > 6 Then bordo = contlista(6)
                                                    If contlista.Count > 7 Then quantidade = contlista(7)
                                                    qtd = 1
                                                    If contlista.Count > 9 Then idPeca = contlista(9)
                                                    If contlista.Count > 10 Then ofor = contlista(10)
                                                    If contlista.Count > 11 Then otd = contlista(11)
                                                    If contlista.Count > 12 Then oalt = contlista(12)
                                                    ' The rewritten block record has 13 fields, with
                                                    ' field 8 forced to 1 and fields 9 to 12 kept or set
                                                    ' to empty, "0", "0", "0". For example, "B1;F1;T1"
                                                    ' becomes "B1;F1;T1;;;;;;1;;0;0;0".
                                                    strOutros = refCode & ";" & refFich & ";" & fTec & ";" & obsFicha & ";" & espFicha & ";" & essenciaFicha & ";" & bordo & ";" & quantidade & ";" & qtd & ";" & idPeca & ";" & ofor & ";" & otd & ";" & oalt
                                                    Dim mtypedArray(1) As TypedValue
                                                    mtypedArray(0) = New TypedValue(1001, "DOMUS_ORCA_NOME")
                                                    mtypedArray(1) = New TypedValue(1000, strOutros)
                                                    Dim mresBuf As ResultBuffer = New ResultBuffer(mtypedArray)
                                                    block.XData = mresBuf
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            ' The scan stops at the matched handle whatever the entity's type. A
                            ' handle that is neither a Solid3d nor a BlockReference is committed
                            ' unchanged.
                            Exit For
                        End If
                    Next
                    ' Commit makes the xdata changes permanent. If an exception escapes before
                    ' this line, disposing the transaction discards them.
                    d1.Commit()
                End Using
                End Using
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught and shown with their stack trace. Other
            ' exception types propagate to the caller.
            MsgBox("Erro: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

End Class
End Namespace
