' Connects the material buttons and checkboxes of this form to two grids: DtvEstrutura for the
' carcass and DtvFrentes for the fronts. Paint handlers pass their button to DrawMaterial, and
' Click handlers pass it to MatSelecionar, so the per-button work lives in those shared routines.
' Delete handlers ask for Yes/No confirmation, blank one column of the grid's current row, clear
' the matching button's Tag, and redraw that button. Checkbox handlers write a 1/0 flag into the
' current row and also set a further column to 1 on every toggle: column 9 in DtvEstrutura, column
' 10 in DtvFrentes.
Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Paint handler passes only the button itself, so one DrawMaterial routine renders every
    ''' material button from that button's own state.
    ''' </summary>
    Private Sub btnBordaFront_Paint(sender As Object, e As PaintEventArgs) Handles btnBordaFront.Paint

        DrawMaterial(btnBordaFront)

    End Sub

    Private Sub btnPlacaPta_Paint(sender As Object, e As PaintEventArgs) Handles btnPlacaPta.Paint

        DrawMaterial(btnPlacaPta)

    End Sub

    Private Sub btnBordaPta_Paint(sender As Object, e As PaintEventArgs) Handles btnBordaPta.Paint

        DrawMaterial(btnBordaPta)

    End Sub

    Private Sub btnTrav_Paint(sender As Object, e As PaintEventArgs) Handles btnTrav.Paint

        DrawMaterial(btnTrav)

    End Sub

    Private Sub btnPux_Paint(sender As Object, e As PaintEventArgs) Handles btnPux.Paint

        DrawMaterial(btnPux)

    End Sub

    Private Sub btnRevExtPta_Paint(sender As Object, e As PaintEventArgs) Handles btnRevExtPta.Paint

        DrawMaterial(btnRevExtPta)

    End Sub

    Private Sub btnRevIntPta_Paint(sender As Object, e As PaintEventArgs) Handles btnRevIntPta.Paint

        DrawMaterial(btnRevIntPta)

    End Sub

    ''' <summary>
    ''' Each of the eleven Click handlers below forwards its own button to MatSelecionar, so
    ''' selection behaviour is shared and only the button differs.
    ''' </summary>
    Private Sub btnPlaca_Click(sender As Object, e As EventArgs) Handles btnPlaca.Click

        MatSelecionar(btnPlaca)

    End Sub

    Private Sub btnRevExt_Click(sender As Object, e As EventArgs) Handles btnRevExt.Click

        MatSelecionar(btnRevExt)

    End Sub

    Private Sub btnRevInt_Click(sender As Object, e As EventArgs) Handles btnRevInt.Click

        MatSelecionar(btnRevInt)

    End Sub

    Private Sub btnBorda_Click(sender As Object, e As EventArgs) Handles btnBorda.Click

        MatSelecionar(btnBorda)

    End Sub

    Private Sub btnBordaFront_Click(sender As Object, e As EventArgs) Handles btnBordaFront.Click

        MatSelecionar(btnBordaFront)

    End Sub

    Private Sub btnPlacaPta_Click(sender As Object, e As EventArgs) Handles btnPlacaPta.Click

        MatSelecionar(btnPlacaPta)

    End Sub

    Private Sub btnBordaPta_Click(sender As Object, e As EventArgs) Handles btnBordaPta.Click

        MatSelecionar(btnBordaPta)

    End Sub

    Private Sub btnTrav_Click(sender As Object, e As EventArgs) Handles btnTrav.Click

        MatSelecionar(btnTrav)

    End Sub

    Private Sub btnPux_Click(sender As Object, e As EventArgs) Handles btnPux.Click

        MatSelecionar(btnPux)

    End Sub

    Private Sub btnRevExtPta_Click(sender As Object, e As EventArgs) Handles btnRevExtPta.Click

        MatSelecionar(btnRevExtPta)

    End Sub

    Private Sub btnRevIntPta_Click(sender As Object, e As EventArgs) Handles btnRevIntPta.Click

        MatSelecionar(btnRevIntPta)

    End Sub

    ''' <summary>
    ''' Toggles the second edge option for the current carcass row. For example, checking the box
    ''' writes 1 to column 8 and enables btnBordaFront; unchecking writes 0, clears column 6 and
    ''' resets the button.
    ''' </summary>
    Private Sub ChkBorda2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBorda2.CheckedChanged

        ' With no current row, CurrentRow.Index cannot be read, so the handler stops before
        ' touching any cell.
        If IsNothing(DtvEstrutura.CurrentRow) = True Then Exit Sub

        Dim ln = DtvEstrutura.CurrentRow.Index

        If ChkBorda2.Checked = True Then

            DtvEstrutura.Item(8, ln).Value = 1

            btnBordaFront.Enabled = True

        Else

            ' Column 6 is the same cell that btnDelBordaFront_Click blanks, so turning the option
            ' off also drops any front-edge material already chosen.
            DtvEstrutura.Item(6, ln).Value = Nothing

            DtvEstrutura.Item(8, ln).Value = 0

            btnBordaFront.Enabled = False

            ' The Tag is cleared before DrawMaterial runs, so the redraw sees the button with no
            ' material.
            btnBordaFront.Tag = Nothing

            DrawMaterial(btnBordaFront)

        End If

        ' This runs on both branches, so every toggle leaves column 9 set to 1.
        DtvEstrutura.Item(9, ln).Value = 1

    End Sub


    ''' <summary>
    ''' Each delete handler below follows the same order: confirm, blank the cell, clear the Tag,
    ''' then redraw, so the grid and the button stay in step. In DtvEstrutura, column 2 belongs to
    ''' btnPlaca.
    ''' </summary>
    Private Sub btnDelChapa_Click(sender As Object, e As EventArgs) Handles btnDelChapa.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            ' The row index is read only after the user answers Yes, so it refers to the row
            ' selected at that moment.
            Dim ln = DtvEstrutura.CurrentRow.Index

            DtvEstrutura.Item(2, ln).Value = ""

            btnPlaca.Tag = Nothing

            DrawMaterial(btnPlaca)

        End If

    End Sub

    ''' <summary>
    ''' DtvEstrutura column 5 is paired with btnBorda.
    ''' </summary>
    Private Sub btnDelBorda_Click(sender As Object, e As EventArgs) Handles btnDelBorda.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvEstrutura.CurrentRow.Index

            DtvEstrutura.Item(5, ln).Value = ""

            btnBorda.Tag = Nothing

            DrawMaterial(btnBorda)

        End If

    End Sub

    ''' <summary>
    ''' DtvEstrutura column 4 is paired with btnRevInt.
    ''' </summary>
    Private Sub btnDelRevin_Click(sender As Object, e As EventArgs) Handles btnDelRevin.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvEstrutura.CurrentRow.Index

            DtvEstrutura.Item(4, ln).Value = ""

            btnRevInt.Tag = Nothing

            DrawMaterial(btnRevInt)

        End If


    End Sub

    ''' <summary>
    ''' DtvEstrutura column 3 is paired with btnRevExt.
    ''' </summary>
    Private Sub btnDelRevex_Click(sender As Object, e As EventArgs) Handles btnDelRevex.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvEstrutura.CurrentRow.Index

            DtvEstrutura.Item(3, ln).Value = ""

            btnRevExt.Tag = Nothing

            DrawMaterial(btnRevExt)

        End If

    End Sub

    ''' <summary>
    ''' DtvEstrutura column 6 is paired with btnBordaFront, the same cell that ChkBorda2 clears when
    ''' unchecked.
    ''' </summary>
    Private Sub btnDelBordaFront_Click(sender As Object, e As EventArgs) Handles btnDelBordaFront.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvEstrutura.CurrentRow.Index

            DtvEstrutura.Item(6, ln).Value = ""

            btnBordaFront.Tag = Nothing

            DrawMaterial(btnBordaFront)

        End If

    End Sub

    ''' <summary>
    ''' The front handlers act on DtvFrentes instead. Column 2 there is paired with btnPlacaPta.
    ''' </summary>
    Private Sub btnDelPlacaPta_Click(sender As Object, e As EventArgs) Handles btnDelPlacaPta.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(2, ln).Value = ""

            btnPlacaPta.Tag = Nothing

            DrawMaterial(btnPlacaPta)

        End If

    End Sub

    ''' <summary>
    ''' DtvFrentes column 5 is paired with btnBordaPta.
    ''' </summary>
    Private Sub btnDelBordaPta_Click(sender As Object, e As EventArgs) Handles btnDelBordaPta.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(5, ln).Value = ""

            btnBordaPta.Tag = Nothing

            DrawMaterial(btnBordaPta)

        End If

    End Sub

    ''' <summary>
    ''' DtvFrentes column 6 is paired with btnTrav.
    ''' </summary>
    Private Sub btnDelTravess_Click(sender As Object, e As EventArgs) Handles btnDelTravess.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(6, ln).Value = ""

            btnTrav.Tag = Nothing

            DrawMaterial(btnTrav)

        End If

    End Sub


    ''' <summary>
    ''' DtvFrentes column 7 is paired with btnPux.
    ''' </summary>
    Private Sub btnDelPux_Click(sender As Object, e As EventArgs) Handles btnDelPux.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(7, ln).Value = ""

            btnPux.Tag = Nothing

            DrawMaterial(btnPux)

        End If

    End Sub

    ''' <summary>
    ''' DtvFrentes column 3 is paired with btnRevExtPta.
    ''' </summary>
    Private Sub btnDelRevexPta_Click(sender As Object, e As EventArgs) Handles btnDelRevexPta.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(3, ln).Value = ""

            btnRevExtPta.Tag = Nothing

            DrawMaterial(btnRevExtPta)

        End If

    End Sub

    ''' <summary>
    ''' DtvFrentes column 4 is paired with btnRevIntPta.
    ''' </summary>
    Private Sub btnDelRevinPta_Click(sender As Object, e As EventArgs) Handles btnDelRevinPta.Click

        If MsgBox("Confirmar exclusão do material?", vbYesNo) = MsgBoxResult.Yes Then

            Dim ln = DtvFrentes.CurrentRow.Index

            DtvFrentes.Item(4, ln).Value = ""

            btnRevIntPta.Tag = Nothing

            DrawMaterial(btnRevIntPta)

        End If

    End Sub

    ''' <summary>
    ''' Stores the edges option of the current carcass row as 1 or 0 in column 7. Unlike ChkBorda2,
    ''' it enables no button and clears no material.
    ''' </summary>
    Private Sub ChkBordas_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBordas.CheckedChanged

        If IsNothing(DtvEstrutura.CurrentRow) = True Then Exit Sub

        Dim ln = DtvEstrutura.CurrentRow.Index

        If ChkBordas.Checked = True Then

            DtvEstrutura.Item(7, ln).Value = 1

        Else

            DtvEstrutura.Item(7, ln).Value = 0

        End If

        ' As in ChkBorda2_CheckedChanged, column 9 is set to 1 whichever way the box moves.
        DtvEstrutura.Item(9, ln).Value = 1

    End Sub

    ''' <summary>
    ''' Does the same for the fronts grid, but the columns differ: the flag goes in column 9 and the
    ''' always-1 column is 10. Column 9 therefore has a different role here than in DtvEstrutura.
    ''' </summary>
    Private Sub ChkBordasPt_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBordasPt.CheckedChanged

        ' Guards against an empty selection in DtvFrentes, the same way the carcass handlers do.
        If IsNothing(DtvFrentes.CurrentRow) = True Then Exit Sub

        Dim ln = DtvFrentes.CurrentRow.Index

        If ChkBordasPt.Checked = True Then

            DtvFrentes.Item(9, ln).Value = 1

        Else

            DtvFrentes.Item(9, ln).Value = 0

        End If

        DtvFrentes.Item(10, ln).Value = 1

    End Sub

End Class
End Namespace
