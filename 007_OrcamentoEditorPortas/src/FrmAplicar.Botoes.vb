' Each button opens FrmEditor as a modal dialog after storing a scope code in both the shared tipo
' and the editor's TipoAplic, and hides this form while the editor is open. When the editor closes
' with OK, the handler reads the current row of its DtvFrentes grid and passes those values to
' UpdatePortas, or to UpdateUmaPorta for the single-front button. The codes used are 2, 3, 4, 5
' and 6, plus -1 for the management mode, whose result is never read back. The furniture and
' single-front buttons first take a selection in the AutoCAD editor through the shared ed and db,
' and keep what they find in shared fields before the editor opens. This form is disposed after
' its action in every path except a failed GetUser check.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Microsoft.VisualBasic.Interaction
Partial Public Class FrmAplicar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scope 2. A new editor is created on each click, and TipoAplic is set before ShowDialog so
    ''' the value is already in place when the dialog opens.
    ''' </summary>
    Private Sub btnSup_Click(sender As Object, e As EventArgs) Handles btnSup.Click
        tipo = 2
        MainInstance = New FrmEditor
        MainInstance.TipoAplic = 2
        Me.Hide()
        MainInstance.ShowDialog()
        ' Cancelling the editor skips the update entirely. Only the grid's current row is read, so
        ' the row the user left selected is the one that gets applied.
        If MainInstance.DialogResult = DialogResult.OK Then
            ' Column 1 feeds modulo, 3 codigo, 6 tipoporta, 7 placa, 8 borda, 9 travessaSel, 11
            ' numpux, 12 corpux and 13 cortrav. The same index mapping is repeated in every
            ' handler, so a change to the grid's column order must be made in all of them.
            Dim modulo As String = MainInstance.DtvFrentes.Item(1, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim codigo As String = MainInstance.DtvFrentes.Item(3, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim tipoporta As String = MainInstance.DtvFrentes.Item(6, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim placa As String = MainInstance.DtvFrentes.Item(7, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim borda As String = MainInstance.DtvFrentes.Item(8, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim travessaSel As String = MainInstance.DtvFrentes.Item(9, MainInstance.DtvFrentes.CurrentRow.Index).Value
            ' posicaopux is a String holding a numeric code: 2 by default here, and 3 when the
            ' editor's rdDir or rdEsq option is checked.
            Dim posicaopux As String = 2
            If MainInstance.rdDir.Checked = True Or MainInstance.rdEsq.Checked = True Then
                posicaopux = 3
            End If
            ' VB compares a String with Nothing as if Nothing were an empty string, so a blank or
            ' all-space cell gives 0. Any other value is converted to Integer, so "2" gives 2.
            Dim numpux As Integer = If(Trim(MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value) <> Nothing, MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value, 0)
            Dim corpux As String = MainInstance.DtvFrentes.Item(12, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim cortrav As String = MainInstance.DtvFrentes.Item(13, MainInstance.DtvFrentes.CurrentRow.Index).Value
            ' The argument order puts cortrav before numpux and corpux, which differs from the
            ' order in which the values are read.
            UpdatePortas(modulo, tipo, codigo, tipoporta, placa, borda, travessaSel, posicaopux, cortrav, numpux, corpux)
        End If
        ' This runs whether or not the editor returned OK, so the launcher form is gone after a
        ' single action.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Scope 3. The flow is the same as btnSup_Click, but the handle-position rule is different.
    ''' </summary>
    Private Sub btnTot_Click(sender As Object, e As EventArgs) Handles btnTot.Click
        tipo = 3
        MainInstance = New FrmEditor
        MainInstance.TipoAplic = 3
        Me.Hide()
        MainInstance.ShowDialog()
        If MainInstance.DialogResult = DialogResult.OK Then
            Dim modulo As String = MainInstance.DtvFrentes.Item(1, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim codigo As String = MainInstance.DtvFrentes.Item(3, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim tipoporta As String = MainInstance.DtvFrentes.Item(6, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim placa As String = MainInstance.DtvFrentes.Item(7, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim borda As String = MainInstance.DtvFrentes.Item(8, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim travessaSel As String = MainInstance.DtvFrentes.Item(9, MainInstance.DtvFrentes.CurrentRow.Index).Value
            ' The default code is 4, switched to 0 when rdCen, rdSup or rdInf is checked. This is
            ' the opposite pattern to btnSup_Click, where a checked option raises the code.
            Dim posicaopux As String = 4
            If MainInstance.rdCen.Checked = True Or MainInstance.rdSup.Checked = True Or MainInstance.rdInf.Checked = True Then
                posicaopux = 0
            End If
            Dim numpux As Integer = If(Trim(MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value) <> Nothing, MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value, 0)
            Dim corpux As String = MainInstance.DtvFrentes.Item(12, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim cortrav As String = MainInstance.DtvFrentes.Item(13, MainInstance.DtvFrentes.CurrentRow.Index).Value
            UpdatePortas(modulo, tipo, codigo, tipoporta, placa, borda, travessaSel, posicaopux, cortrav, numpux, corpux)
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Scope 4. The flow is the same, but no handle-position choice is read from the editor.
    ''' </summary>
    Private Sub btnTodo_Click(sender As Object, e As EventArgs) Handles btnTodo.Click
        tipo = 4
        MainInstance = New FrmEditor
        MainInstance.TipoAplic = 4
        Me.Hide()
        MainInstance.ShowDialog()
        If MainInstance.DialogResult = DialogResult.OK Then
            Dim modulo As String = MainInstance.DtvFrentes.Item(1, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim codigo As String = MainInstance.DtvFrentes.Item(3, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim tipoporta As String = MainInstance.DtvFrentes.Item(6, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim placa As String = MainInstance.DtvFrentes.Item(7, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim borda As String = MainInstance.DtvFrentes.Item(8, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim travessaSel As String = MainInstance.DtvFrentes.Item(9, MainInstance.DtvFrentes.CurrentRow.Index).Value
            ' Fixed at 0 for this scope, whatever the editor's radio options are.
            Dim posicaopux As String = 0
            Dim numpux As Integer = If(Trim(MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value) <> Nothing, MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value, 0)
            Dim corpux As String = MainInstance.DtvFrentes.Item(12, MainInstance.DtvFrentes.CurrentRow.Index).Value
            Dim cortrav As String = MainInstance.DtvFrentes.Item(13, MainInstance.DtvFrentes.CurrentRow.Index).Value
            UpdatePortas(modulo, tipo, codigo, tipoporta, placa, borda, travessaSel, posicaopux, cortrav, numpux, corpux)
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' GetUser(False) gates the management mode. When it returns False, nothing opens and this form
    ''' stays visible and undisposed.
    ''' </summary>
    Private Sub btnGerenciar_Click(sender As Object, e As EventArgs) Handles btnGerenciar.Click
        If GetUser(False) Then
            MainInstance = New FrmEditor
            MainInstance.TipoAplic = -1
            Me.Hide()
            ' TipoAplic -1 is the one mode whose DialogResult is ignored; no grid values are read
            ' and no update is run.
            MainInstance.ShowDialog()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Scope 5. The user picks objects in the drawing first, and the editor opens only if that
    ''' selection succeeds. Cancelling the pick disposes the form without showing the editor.
    ''' </summary>
    Private Sub btnMovel_Click(sender As Object, e As EventArgs) Handles btnMovel.Click
        tipo = 5
        MainInstance = New FrmEditor
        MainInstance.TipoAplic = 5
        Dim selgroup As String = Nothing
        Me.Hide()
        MsgBox("Selecione o Móvel de qual as frentes serão trocadas!", vbInformation)
        ' Several objects may be picked, and AllowDuplicates = False keeps an object picked twice
        ' from appearing twice in the set.
        Dim tipos As New PromptSelectionOptions
        tipos.AllowDuplicates = False
        Dim SS As PromptSelectionResult = ed.GetSelection(tipos)
        If SS.Status = PromptStatus.OK Then
            Using accTrans As Transaction = db.TransactionManager.StartTransaction
                Dim sset As SelectionSet = SS.Value
                ' Each selected entity is opened read-only, and FindGroup resolves its group.
                ' ModSelect is overwritten by each entity that yields a non-empty group, so with
                ' several groups the last one found wins, and with none ModSelect keeps its
                ' earlier value.
                For Each ItemSelecionado As SelectedObject In sset
                    If Not IsDBNull(ItemSelecionado) Then
                        Dim ent As Entity = accTrans.GetObject(ItemSelecionado.ObjectId, OpenMode.ForRead)
                        selgroup = FindGroup(ent, db)
                        If selgroup <> Nothing Then ModSelect = selgroup
                    End If
                Next
            End Using
            ' The transaction is closed before the editor opens, so only ModSelect carries the
            ' selection result forward.
            MainInstance.ShowDialog()
            If MainInstance.DialogResult = DialogResult.OK Then
                Dim modulo As String = MainInstance.DtvFrentes.Item(1, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim codigo As String = MainInstance.DtvFrentes.Item(3, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim tipoporta As String = MainInstance.DtvFrentes.Item(6, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim placa As String = MainInstance.DtvFrentes.Item(7, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim borda As String = MainInstance.DtvFrentes.Item(8, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim travessaSel As String = MainInstance.DtvFrentes.Item(9, MainInstance.DtvFrentes.CurrentRow.Index).Value
                ' As in scope 4, the handle position is fixed at 0.
                Dim posicaopux As String = 0
                Dim numpux As Integer = If(Trim(MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value) <> Nothing, MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value, 0)
                Dim corpux As String = MainInstance.DtvFrentes.Item(12, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim cortrav As String = MainInstance.DtvFrentes.Item(13, MainInstance.DtvFrentes.CurrentRow.Index).Value
                UpdatePortas(modulo, tipo, codigo, tipoporta, placa, borda, travessaSel, posicaopux, cortrav, numpux, corpux)
            End If
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Scope 6. One front is picked, and its current properties are parsed from the text returned
    ''' by GetXdataItem and preset on the editor. The chosen row is then applied only to that entity
    ''' through UpdateUmaPorta.
    ''' </summary>
    Private Sub btnUma_Click(sender As Object, e As EventArgs) Handles btnUma.Click
        tipo = 6
        MainInstance = New FrmEditor
        MainInstance.TipoAplic = 6

        Me.Hide()

        ' PICKSTYLE is saved and set to 0 so that a click picks a single entity rather than its
        ' whole group. The saved value is restored after the dialog on both the OK and cancel
        ' paths.
        Dim pickStyleAnterior As Object = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("PICKSTYLE")
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", 0)
        ed.UpdateScreen()

        MsgBox("Selecione a porta ou gaveta a ser trocada!", vbInformation)
        Dim tipos As New PromptSelectionOptions
        tipos.AllowDuplicates = False
        ' SingleOnly ends the prompt after the first pick.
        tipos.SingleOnly = True
        Dim SS As PromptSelectionResult = ed.GetSelection(tipos)
        If SS.Status = PromptStatus.OK Then
            Dim tipoItem As Integer = 0
            ' tipoItem is passed in as a variable and later handed to the editor as
            ' TipoPorta_Atual, so it stays 0 unless GetXdataItem sets it.
            Dim txtx As String = GetXdataItem(SS, tipoItem)
            Dim tipocodigo As Integer = 0
            Dim borda As String = ""
            If txtx <> "" Then
                ' The text is split on ";" into the shared contlista, and at least nine fields are
                ' needed. Fields 1 to 7 fill Ch, Fex, Fin and F1 to F4, while fields 15, 16 and 17
                ' are read only when present. If a field is missing, the matching shared variable
                ' (Ch, Travessa or Puxador) is not reset and keeps whatever value it already held.
                contlista = Split(txtx, ";")
                If contlista.Count > 8 Then
                    Ch = contlista(1)
                    Fex = contlista(2)
                    Fin = contlista(3)
                    F1 = contlista(4)
                    F2 = contlista(5)
                    F3 = contlista(6)
                    F4 = contlista(7)
                    If contlista.Count > 15 Then Travessa = contlista(15)
                    If contlista.Count > 16 Then Puxador = contlista(16)
                    If contlista.Count > 17 Then
                        ' Field 17 is converted implicitly from String to Integer.
                        tipocodigo = contlista(17)
                        ' tipocodigo decides which of F1 to F4 supplies borda, taking the first
                        ' non-empty field in a fixed order: 1 tries F2, F3, F4; 2 tries F1, F3,
                        ' F4; 4 tries F2, F1, F4; 3 tries F2, F1. For example, code 2 with F1
                        ' empty and F3 set to "X" gives borda "X". Any other code, or all
                        ' candidates empty, leaves borda as "".
                        Select Case tipocodigo
                            Case 1
                                If F2 <> Nothing Then
                                    borda = F2
                                ElseIf F3 <> Nothing Then
                                    borda = F3
                                ElseIf F4 <> Nothing Then
                                    borda = F4
                                End If
                            Case 2
                                If F1 <> Nothing Then
                                    borda = F1
                                ElseIf F3 <> Nothing Then
                                    borda = F3
                                ElseIf F4 <> Nothing Then
                                    borda = F4
                                End If
                            Case 4
                                If F2 <> Nothing Then
                                    borda = F2
                                ElseIf F1 <> Nothing Then
                                    borda = F1
                                ElseIf F4 <> Nothing Then
                                    borda = F4
                                End If
                            Case 3
                                If F2 <> Nothing Then
                                    borda = F2
                                ElseIf F1 <> Nothing Then
                                    borda = F1
                                End If
                            Case Else

                        End Select
                    End If
                End If
            End If
            ' These presets are set whether or not the text was parsed. An unparsed pick therefore
            ' passes an empty borda along with the earlier values of Ch, Travessa and Puxador.
            MainInstance.Placa_Atual = Ch
            MainInstance.Borda_Atual = borda
            MainInstance.Travessa_Atual = Travessa
            MainInstance.Puxador_Atual = Puxador
            MainInstance.TipoPorta_Atual = tipoItem
            MainInstance.ShowDialog()
            If MainInstance.DialogResult = DialogResult.OK Then
                Dim modulo As String = MainInstance.DtvFrentes.Item(1, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim codigo As String = MainInstance.DtvFrentes.Item(3, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim tipoporta As String = MainInstance.DtvFrentes.Item(6, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim placa As String = MainInstance.DtvFrentes.Item(7, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim borda1 As String = MainInstance.DtvFrentes.Item(8, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim travessaSel As String = MainInstance.DtvFrentes.Item(9, MainInstance.DtvFrentes.CurrentRow.Index).Value
                ' Unlike the other scopes, the handle position comes from the editor's posPux.
                Dim posicaopux As String = MainInstance.posPux
                Dim numpux As Integer = If(Trim(MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value) <> Nothing, MainInstance.DtvFrentes.Item(11, MainInstance.DtvFrentes.CurrentRow.Index).Value, 0)
                Dim corpux As String = MainInstance.DtvFrentes.Item(12, MainInstance.DtvFrentes.CurrentRow.Index).Value
                Dim cortrav As String = MainInstance.DtvFrentes.Item(13, MainInstance.DtvFrentes.CurrentRow.Index).Value
                ' SS is passed on so the update targets the entity picked above rather than a
                ' whole scope of fronts.
                UpdateUmaPorta(modulo, tipo, codigo, tipoporta, placa, borda1, travessaSel, posicaopux, cortrav, numpux, corpux, SS)
            End If
        End If

        ' This restores the saved PICKSTYLE even when the pick was cancelled, followed by a screen
        ' refresh.
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("PICKSTYLE", pickStyleAnterior)
        ed.UpdateScreen()
        Me.Dispose()
    End Sub

End Class
