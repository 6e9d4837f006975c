' Handles clicks in the current module's parts grid. A click in column 20 opens an EditaMaterial
' dialog for the clicked part and, when it returns OK, copies the edited values back into both the
' Pecas object and the grid row. A click in column 21 works on the part whose code equals the
' module code. Both paths open an AutoCAD transaction and assign the shared globals (MAIN_TRANS,
' dictionaries, current space, block table, ENTIDADE, grp, flagGroup) before calling SetMatHandle,
' so that order must be kept.
Imports Autodesk.AutoCAD.DatabaseServices
Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    Private Sub DtvPecas_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvPecas.CellClick
        ' With no module selected, clicks do nothing.
        If Not ModuloAtual Is Nothing Then
            Dim p As String = ModuloAtual.Codigo
            ' Column 20 acts as the edit cell, and RowIndex > -1 excludes the header row.
            If e.ColumnIndex = 20 And e.RowIndex > -1 Then
                ' The part is matched by comparing its Handle with grid column 5, which holds the
                ' drawing entity's handle as a string.
                Dim pecateste As Pecas = ModuloAtual.Pecas.Find(Function(pec As Pecas) pec.Handle = DtvPecas.Item(5, e.RowIndex).Value)
                If Not pecateste Is Nothing Then
                    flagPorta = False
                    ' These door, drawer and panel codes set flagPorta, which later stops the
                    ' dialog's base and height from being written back.
                    Select Case pecateste.Codigo
                        Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te",
                             "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td",
                             "ptintinf", "ptintinf_id", "ptintinf_ie", "ptextinf", "ptextinf_id", "ptextinf_ie", "ptintsup", "ptintsup_sd", "ptintsup_se",
                             "ptextsup", "ptextsup_sd", "ptextsup_se", "ptinttot", "ptinttot_td", "ptinttot_te", "ptexttot", "ptexttot_td", "ptexttot_te",
                             "gaveta", "tamburato", "sarrafo"
                            flagPorta = True
                        Case Else
                            flagPorta = False
                    End Select
                    Dim f As New EditaMaterial
                    ' The grid thickness in column 4 is scaled by 10, so a grid value of 1.8
                    ' reaches the dialog as 18.
                    f.EspMat = CSng(DtvPecas.Item(4, e.RowIndex).Value * 10)
                    f.PecaCurrent = pecateste
                    f.NomeTabela = ModuloAtual.Tabela
                    f.LbTipo.Text = ""
                    f.LbTipo.Visible = False
                    f.Label8.Visible = False
                    f.txtCodigoPeca.Text = DtvPecas.Item(0, e.RowIndex).Value
                    f.txtDescriPeca.Text = DtvPecas.Item(1, e.RowIndex).Value
                    f.txtBase.Text = DtvPecas.Item(2, e.RowIndex).Value
                    f.txtAltura.Text = DtvPecas.Item(3, e.RowIndex).Value
                    f.txtEsp.Text = DtvPecas.Item(4, e.RowIndex).Value
                    f.LbInfo.Text = ""
                    ' DialogResult is read right after LerPeca returns, so edits are copied back
                    ' only when the dialog reports OK.
                    f.LerPeca(True)
                    If f.DialogResult = DialogResult.OK Then
                        pecateste.Descricao = f.txtDescriPeca.Text
                        pecateste.Esp = f.PecaCurrent.Esp
                        pecateste.Ch = f.Chapa
                        pecateste.Rex = f.RevestimentoExt
                        pecateste.Rin = f.RevestimentoInt
                        pecateste.F1 = f.FitaSup
                        pecateste.F2 = f.FitaInf
                        pecateste.F3 = f.FitaEsq
                        pecateste.F4 = f.FitaDir
                        DtvPecas.Item(1, e.RowIndex).Value = f.txtDescriPeca.Text
                        ' For flagged codes, the part and grid keep their original base and
                        ' height, while thickness, sheet, coatings and tapes are still updated.
                        If Not flagPorta Then
                            pecateste.Base = f.PecaCurrent.Base
                            pecateste.Altura = f.PecaCurrent.Altura
                            DtvPecas.Item(2, e.RowIndex).Value = f.PecaCurrent.Base
                            DtvPecas.Item(3, e.RowIndex).Value = f.PecaCurrent.Altura
                        End If
                        DtvPecas.Item(4, e.RowIndex).Value = f.PecaCurrent.Esp
                        DtvPecas.Item(7, e.RowIndex).Value = f.Chapa
                        DtvPecas.Item(8, e.RowIndex).Value = pecateste.Rex
                        DtvPecas.Item(9, e.RowIndex).Value = pecateste.Rin
                        DtvPecas.Item(10, e.RowIndex).Value = pecateste.F1
                        DtvPecas.Item(11, e.RowIndex).Value = pecateste.F2
                        DtvPecas.Item(12, e.RowIndex).Value = pecateste.F3
                        DtvPecas.Item(13, e.RowIndex).Value = pecateste.F4

                        ' The thumbnail in column 6 is rebuilt from the new edge tapes so the row
                        ' reflects the edit.
                        Dim preview As Bitmap = GetPreview(f.PecaCurrent, pecateste.F1, pecateste.F2, pecateste.F3, pecateste.F4)
                        DtvPecas.Item(6, e.RowIndex).Value = preview
                        ' GetSelection and SetMatHandle rely on these globals, so each one is
                        ' assigned inside this transaction before either is called.
                        Using trans As Transaction = db.TransactionManager.StartTransaction
                            MAIN_TRANS = trans
                            GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False)
                            MATDICTIONARY = MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)
                            MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                            MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)

                            ' ENTIDADE is resolved from the part's current handle before
                            ' SetMatHandle runs.
                            ENTIDADE = GetSelection(pecateste.Handle)
                            ' The group lookup uses the module code p. A null entry or any
                            ' exception, such as a missing key, leaves flagGroup False instead of
                            ' aborting the edit.
                            Try
                                If Not IsDBNull(GRDICTIONARY.Item(p)) Then
                                    grp = MAIN_TRANS.GetObject(GRDICTIONARY.Item(p), OpenMode.ForWrite)
                                    flagGroup = True
                                Else
                                    flagGroup = False
                                End If
                            Catch ex As System.Exception
                                flagGroup = False
                            End Try

                            If Not pecateste Is Nothing Then
                                ' After SetMatHandle, the part's Handle and grid column 5 take
                                ' ENTIDADE's handle, so the next click on this row still finds the
                                ' part by handle.
                                SetMatHandle(p, pecateste)
                                pecateste.Handle = ENTIDADE.Handle.ToString
                                DtvPecas.Item(5, e.RowIndex).Value = ENTIDADE.Handle.ToString
                            End If
                            ' Committing makes the material change and the opened objects
                            ' permanent. Leaving the Using block without a commit discards them.
                            MAIN_TRANS.Commit()
                        End Using
                    End If

                End If

            End If
            ' Column 21 skips the dialog and only reapplies material for the module.
            If e.ColumnIndex = 21 And e.RowIndex > -1 Then
                ' The target part is the one whose Codigo equals the module code, not the part in
                ' the clicked row.
                Dim Table As Pecas = ModuloAtual.Pecas.Find(Function(pec As Pecas) pec.Codigo = ModuloAtual.Codigo)
                If Not Table Is Nothing Then
                    Using trans As Transaction = db.TransactionManager.StartTransaction
                        MAIN_TRANS = trans
                        GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False)
                        MATDICTIONARY = MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)
                        MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                        MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)

                        ' The entity comes from the clicked row's column 5, even though
                        ' SetMatHandle receives the module-code part.
                        ENTIDADE = GetSelection(DtvPecas.Item(5, e.RowIndex).Value)
                        ' Unlike the column 20 path, this lookup has no Try, so an exception here
                        ' leaves the handler without a commit.
                        If Not IsDBNull(GRDICTIONARY.Item(p)) Then
                            grp = MAIN_TRANS.GetObject(GRDICTIONARY.Item(p), OpenMode.ForWrite)
                            flagGroup = True
                        Else
                            flagGroup = False
                        End If
                        If Table.Rota = 1 Then
                            SetMatHandle(ModuloAtual.Codigo, Table)
                        Else
                            SetMatHandle(ModuloAtual.Codigo, Table)
                        End If

                        ' Commits the changes SetMatHandle made for the module-code part.
                        MAIN_TRANS.Commit()
                    End Using
                End If
            End If
        End If
    End Sub


End Class
End Namespace
