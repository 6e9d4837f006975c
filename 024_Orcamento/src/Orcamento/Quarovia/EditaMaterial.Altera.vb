' Commits the edits made in this form to the piece held in PecaCurrent and closes the dialog.
' btnAltera_Click copies the dimensions, the seven selected materials and the grid's hardware rows
' into that piece. It then sets DialogResult to OK so the caller can tell a confirmed edit from a
' plain close. The three material buttons are drawn by DrawMaterial whenever they repaint.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

    Private Sub btnAltera_Click(sender As Object, e As EventArgs) Handles btnAltera.Click
        Try
            ' Each dimension is overwritten only when its text is numeric; otherwise the piece
            ' keeps its previous value.
            If IsNumeric(txtBase.Text) Then
                PecaCurrent.Base = CType(txtBase.Text, Single)
            End If

            If IsNumeric(txtAltura.Text) Then

                PecaCurrent.Altura = CType(txtAltura.Text, Single)
            End If
            If IsNumeric(txtEsp.Text) Then
                PecaCurrent.Esp = CType(txtEsp.Text, Single)

            End If

            PecaCurrent.Ch = Chapa
            PecaCurrent.Rex = RevestimentoExt
            PecaCurrent.Rin = RevestimentoInt

            PecaCurrent.F1 = FitaSup
            PecaCurrent.F2 = FitaInf
            PecaCurrent.F3 = FitaEsq
            PecaCurrent.F4 = FitaDir

            ' Each of the seven materials just assigned to the piece is passed to SetMat with
            ' False.
            SetMat(Chapa, False)
            SetMat(RevestimentoExt, False)
            SetMat(RevestimentoInt, False)
            SetMat(FitaSup, False)
            SetMat(FitaInf, False)
            SetMat(FitaEsq, False)
            SetMat(FitaDir, False)
            PecaCurrent.Outros = 1

            ' The hardware list is cleared and rebuilt from every grid row, so rows deleted from
            ' the grid also disappear from the piece.
            PecaCurrent.ListaFerragens.Clear()

            For f = 0 To DtvOutros.Rows.Count - 1

                Dim FerTemp As New Ferragens
                ' Line feeds are removed from the code before trimming.
                FerTemp.Codigo = Trim(DtvOutros.Item(0, f).Value.ToString.Replace(vbLf, ""))
                FerTemp.Descicao = DtvOutros.Item(1, f).Value
                FerTemp.Valor = DtvOutros.Item(2, f).Value
                FerTemp.Quant = DtvOutros.Item(3, f).Value
                FerTemp.TipoFix = DtvOutros.Item(4, f).Value
                With FerTemp
                    ' A non-numeric cell in columns 5 to 10 becomes 0, so an empty Dist1 cell
                    ' gives Dist1 = 0.
                    .Dist1 = If(IsNumeric(DtvOutros.Item(5, f).Value), DtvOutros.Item(5, f).Value, 0)
                    .Dist2 = If(IsNumeric(DtvOutros.Item(6, f).Value), DtvOutros.Item(6, f).Value, 0)
                    .Dist3 = If(IsNumeric(DtvOutros.Item(7, f).Value), DtvOutros.Item(7, f).Value, 0)
                    .Invert = If(IsNumeric(DtvOutros.Item(8, f).Value), DtvOutros.Item(8, f).Value, 0)
                    .Diam = If(IsNumeric(DtvOutros.Item(9, f).Value), DtvOutros.Item(9, f).Value, 0)
                    .Prof = If(IsNumeric(DtvOutros.Item(10, f).Value), DtvOutros.Item(10, f).Value, 0)

                End With
                PecaCurrent.ListaFerragens.Add(FerTemp)
            Next


            ' btnSair closes without setting this, so only this path reports OK to the caller.
            DialogResult = System.Windows.Forms.DialogResult.OK


            Me.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

            ' Only AutoCAD runtime exceptions are caught here; others, such as a failed text
            ' conversion, propagate out of the handler.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each paint handler passes the button itself to DrawMaterial.
    ''' </summary>
    Private Sub btnPlaca_Paint(sender As Object, e As PaintEventArgs) Handles btnPlaca.Paint

        DrawMaterial(sender)

    End Sub

    Private Sub btnRevExt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevExt.Paint

        DrawMaterial(sender)
    End Sub


    Private Sub btnRevInt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevInt.Paint

        DrawMaterial(sender)
    End Sub

End Class
End Namespace
