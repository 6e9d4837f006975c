' Links the material-application form's grids to the material search dialog and to the drawing.
' AddListas fills the structure, fronts and modules grids from ListaEstrutura, ListaFrentes and
' ListaModulos, then sets flagSelectMod, after which selecting a module lists its pieces in
' DtvPecas. MatSelecionar opens FrmPesquisa filtered by the current row's thickness and by the
' pressed button, writes the chosen code into that row and repaints the button. InsertFile
' replaces an existing block reference with one built from a block definition loaded from a DWG
' file, fills its attributes and tags it with XData. AddAtt adds an attribute definition and a new
' block record to the block table.
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry


Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tab 0 works on DtvEstrutura and tab 1 on DtvFrentes. The same row index feeds the search
    ''' filter and later picks the cell that is written. Any other tab leaves row and thickness at
    ''' 0.
    ''' </summary>
    Private Sub MatSelecionar(ByRef btn As Panel)
        Try
            Dim row As Integer = 0
            Dim se As Single = 0
            If Me.TabControl1.SelectedIndex = 0 Then
                row = DtvEstrutura.CurrentRow.Index
                ' Column 0 holds Esp as filled by AddListas, and it is multiplied by 10 before the
                ' search, so an Esp of 1.8 gives an EspMat of 18.
                se = DtvEstrutura.Item(0, row).Value * 10
            ElseIf Me.TabControl1.SelectedIndex = 1 Then
                row = DtvFrentes.CurrentRow.Index
                se = DtvFrentes.Item(0, row).Value * 10
            End If

            Dim TFrm As New FrmPesquisa
            TFrm.EspMat = se

            ' Each button maps to a fixed list of type codes for the search form, and a button not
            ' listed leaves TipoMat unset. Buttons with the Pta suffix share their counterpart's
            ' list, except btnBordaPta, which also adds 4 and 5.
            Select Case btn.Name
                Case "btnPlaca", "btnPlacaPta"
                    TFrm.TipoMat = {0, 1, 2, 0}
                Case "btnRevExt", "btnRevExtPta"
                    TFrm.TipoMat = {26, 27, 0}
                Case "btnRevInt", "btnRevIntPta"
                    TFrm.TipoMat = {26, 27, 0}
                Case "btnBorda", "btnBordaFront"
                    TFrm.TipoMat = {3, 0}
                Case "btnBordaPta"
                    TFrm.TipoMat = {3, 4, 5, 0}
                Case "btnTrav"
                    TFrm.TipoMat = {6, 0}
                Case "btnPux"
                    TFrm.TipoMat = {8, 9, 0}
            End Select
            TFrm.ShowDialog()

            If TFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                ' SetMat runs for any confirmed code, but the button and grid change only when the
                ' code is found in ListaMateriais.
                Dim mat As String = Trim(TFrm.MatSelect)
                SetMat(mat, True)
                Dim TMatAtu As Materiais = ListaMateriais.Find(Function(x) x.Codigo = mat)
                If Not IsNothing(TMatAtu) Then
                    btn.Invalidate()
                    ' The Tag is rebuilt as code, description and texture joined by semicolons
                    ' before DrawMaterial repaints the button.
                    btn.Tag = mat & ";" & TMatAtu.Descricao & ";" & TMatAtu.Textura
                    DrawMaterial(btn)
                    ' Column numbers follow the value order in AddListas. In DtvEstrutura, 2 is
                    ' Ch, 3 Rex, 4 Rin, 5 F1 and 6 F2. In DtvFrentes, 2 is Ch, 3 Rex, 4 Rin, 5
                    ' Borda, 6 Travessa and 7 Puxador. Column 9 of DtvEstrutura and column 10 of
                    ' DtvFrentes lie past the filled values and are set to 1 after every change.
                    Select Case btn.Name
                        Case "btnPlaca"
                            DtvEstrutura.Item(2, row).Value = mat
                            btnDelChapa.Visible = True
                            ' A board whose Link1 names a material that is found also gets that
                            ' material in edge column 5 and on btnBorda. Otherwise the edge is
                            ' left as it was.
                            If Not TMatAtu.Link1 = "" Then
                                Dim TMatBorda As Materiais = ListaMateriais.Find(Function(x) x.Codigo = TMatAtu.Link1)
                                If Not IsNothing(TMatBorda) Then
                                    DtvEstrutura.Item(5, row).Value = TMatBorda.Codigo
                                    btnDelBorda.Visible = True
                                    btnBorda.Invalidate()
                                    btnBorda.Tag = TMatBorda.Codigo & ";" & TMatBorda.Descricao & ";" & TMatBorda.Textura
                                    DrawMaterial(btnBorda)
                                End If
                            End If
                            ' The selection handler runs before the change column is set to 1, and
                            ' the same order is kept in every case below.
                            DtvEstruturaSelecionar()
                            DtvEstrutura.Item(9, row).Value = 1
                        Case "btnPlacaPta"
                            DtvFrentes.Item(2, row).Value = mat
                            btnDelPlacaPta.Visible = True
                            ' Fronts use Link2 instead of Link1 for the same automatic edge
                            ' assignment into column 5 and btnBordaPta.
                            If Not TMatAtu.Link2 = "" Then
                                Dim TMatBorda As Materiais = ListaMateriais.Find(Function(x) x.Codigo = TMatAtu.Link2)
                                If Not IsNothing(TMatBorda) Then
                                    DtvFrentes.Item(5, row).Value = TMatAtu.Link2
                                    btnDelBordaPta.Visible = True
                                    btnBordaPta.Invalidate()
                                    btnBordaPta.Tag = TMatBorda.Codigo & ";" & TMatBorda.Descricao & ";" & TMatBorda.Textura
                                    DrawMaterial(btnBordaPta)
                                End If
                            End If
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1
                        Case "btnRevExt"
                            DtvEstrutura.Item(3, row).Value = mat
                            btnDelRevex.Visible = True
                            DtvEstruturaSelecionar()
                            DtvEstrutura.Item(9, row).Value = 1
                        Case "btnRevExtPta"
                            DtvFrentes.Item(3, row).Value = mat
                            btnDelRevexPta.Visible = True
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1

                        Case "btnRevInt"
                            DtvEstrutura.Item(4, row).Value = mat
                            btnDelRevin.Visible = True
                            DtvEstruturaSelecionar()
                            DtvEstrutura.Item(9, row).Value = 1

                        Case "btnRevIntPta"
                            DtvFrentes.Item(4, row).Value = mat
                            btnDelRevinPta.Visible = True
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1

                        Case "btnBorda"
                            DtvEstrutura.Item(5, row).Value = mat
                            btnDelBorda.Visible = True
                            DtvEstruturaSelecionar()
                            DtvEstrutura.Item(9, row).Value = 1

                        Case "btnBordaFront"
                            DtvEstrutura.Item(6, row).Value = mat
                            btnDelBordaFront.Visible = True
                            DtvEstruturaSelecionar()
                            DtvEstrutura.Item(9, row).Value = 1

                        Case "btnBordaPta"
                            DtvFrentes.Item(5, row).Value = mat
                            btnDelBordaPta.Visible = True
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1


                        Case "btnTrav"
                            DtvFrentes.Item(6, row).Value = mat
                            btnDelTravess.Visible = True
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1

                        Case "btnPux"
                            DtvFrentes.Item(7, row).Value = mat
                            btnDelPux.Visible = True
                            DtvFrentesSelecionar()
                            DtvFrentes.Item(10, row).Value = 1

                    End Select
                End If

            End If
            TFrm.Dispose()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With cl True the grids are only refilled and their first rows selected. With cl False the
    ''' selection handlers also run and the form is shown.
    ''' </summary>
    Public Sub AddListas(Optional cl As Boolean = False)
        DtvEstrutura.Rows.Clear()
        For i = 0 To ListaEstrutura.Count - 1
            ' The order of values here fixes the column indexes that MatSelecionar writes to.
            DtvEstrutura.Rows.Add(ListaEstrutura(i).Esp, ListaEstrutura(i).Layer, ListaEstrutura(i).Ch, ListaEstrutura(i).Rex, ListaEstrutura(i).Rin, ListaEstrutura(i).F1, ListaEstrutura(i).F2, ListaEstrutura(i).RevBordas, ListaEstrutura(i).Borda2)
        Next

        DtvFrentes.Rows.Clear()
        For i = 0 To ListaFrentes.Count - 1
            DtvFrentes.Rows.Add(ListaFrentes(i).Esp, ListaFrentes(i).Layer, ListaFrentes(i).Ch, ListaFrentes(i).Rex, ListaFrentes(i).Rin, ListaFrentes(i).Borda, ListaFrentes(i).Travessa, ListaFrentes(i).Puxador, ListaFrentes(i).Porta, ListaFrentes(i).RevBordas)
        Next

        DtvModulos.Rows.Clear()
        For i = 0 To ListaModulos.Count - 1
            DtvModulos.Rows.Add(ListaModulos(i).Codigo, ListaModulos(i).Descricao, ListaModulos(i).Tabela, ListaModulos(i).Tipo)
        Next
        ' DtvModulos_SelectionChanged does its work only while flagSelectMod is True, and the flag
        ' is set here only after the module rows have been added.
        flagSelectMod = True

        Try
            ' An empty grid is skipped, because it has no Item(0, 0) to make current.
            If DtvEstrutura.Rows.Count > 0 Then
                DtvEstrutura.CurrentCell = DtvEstrutura.Item(0, 0)
            End If
            If DtvFrentes.Rows.Count > 0 Then
                DtvFrentes.CurrentCell = DtvFrentes.Item(0, 0)
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message)
        End Try
        If cl = False Then
            DtvEstruturaSelecionar()
            DtvFrentesSelecionar()
            Me.Show()
        End If


    End Sub

    ''' <summary>
    ''' Returns the new reference, or Nothing when the DWG file is missing or an AutoCAD exception
    ''' occurs, since InsertFile is assigned only at the last step. The definition is named nome and
    ''' lay joined by "$", so one file used on two layers gives two definitions. A definition that
    ''' already has that name is reused without reading the file.
    ''' </summary>
    Private Function InsertFile(dwgdb As Database, tr As Transaction, bt As BlockTable, mspace As BlockTableRecord, ptX As Double, ptY As Double, ptZ As Double, Larg As Double, Prof As Double, Espe As Double, Rot As Double, dirfile As String, nome As String, lay As String, block As BlockReference, atnome As String, atlarg As String, atalt As String, atprof As String, atcod As String, Tabela As String) As BlockReference
        ' The transform is read before Erase so that the replacement can take the erased
        ' reference's placement.
        Dim MatrixBlock As Matrix3d = block.BlockTransform
        block.Erase()
        Dim BlkNovo As BlockReference
        Dim BtrId As ObjectId
        Dim ptBase As New Point3d(ptX, ptY, ptZ)
        InsertFile = Nothing
        Try
            ' A side database with no default drawing receives the DWG, and Insert copies it into
            ' dwgdb as a block definition. The Using block disposes the side database afterwards.
            Using dwgx As New Database(False, True)
                Dim bkname As String = nome & "$" & lay
                If bt.Has(bkname) = False Then
                    If File.Exists(dirfile) Then
                        dwgx.ReadDwgFile(dirfile, FileShare.Read, True, bkname)
                        BtrId = dwgdb.Insert(bkname, dwgx, True)
                    Else
                        Return Nothing
                    End If
                Else
                    BtrId = bt.Item(bkname)
                End If

                BlkNovo = New BlockReference(ptBase, BtrId)
                BlkNovo.ScaleFactors = New Scale3d(Larg, Prof, Espe)
                BlkNovo.Rotation = Rot

                BlkNovo.Layer = lay
                ' Assigning BlockTransform replaces the position, scale factors and rotation set
                ' just above, so the final placement is that of the erased block.
                BlkNovo.BlockTransform = MatrixBlock
                mspace.AppendEntity(BlkNovo)
                tr.AddNewlyCreatedDBObject(BlkNovo, True)

                Dim div As BlockTableRecord = tr.GetObject(BlkNovo.BlockTableRecord, OpenMode.ForRead)
                Dim idenBl As ObjectId
                ' Each attribute definition in the block record gets a matching attribute
                ' reference placed with the new block's transform. Tags written wholly in upper or
                ' wholly in lower case receive the given values, and any other tag keeps the
                ' definition's default text.
                For Each idenBl In div
                    Dim iden As Entity = tr.GetObject(idenBl, OpenMode.ForWrite)
                    If TypeOf iden Is AttributeDefinition Then
                        Dim AttRefTr As New AttributeReference
                        Dim AttDefTr As AttributeDefinition = iden
                        AttRefTr.SetAttributeFromBlock(AttDefTr, BlkNovo.BlockTransform)
                        If AttDefTr.Tag = "NOME" Or AttDefTr.Tag = "nome" Then
                            AttRefTr.TextString = atnome
                        ElseIf AttRefTr.Tag = "CODIGO" Or AttDefTr.Tag = "codigo" Then
                            AttRefTr.TextString = atcod
                        ElseIf AttDefTr.Tag = "LARGURA" Or AttDefTr.Tag = "largura" Then
                            AttRefTr.TextString = atlarg
                        ElseIf AttDefTr.Tag = "ALTURA" Or AttDefTr.Tag = "altura" Then
                            AttRefTr.TextString = atalt
                        ElseIf AttDefTr.Tag = "PROFUNDIDADE" Or AttDefTr.Tag = "profundidade" Then
                            AttRefTr.TextString = atprof
                        End If
                        BlkNovo.AttributeCollection.AppendAttribute(AttRefTr)
                        tr.AddNewlyCreatedDBObject(AttRefTr, True)
                    End If
                Next

                ' The XData starts with the application name (code 1001), followed by Tabela as a
                ' string (code 1000). The name has to be in the RegApp table before XData that
                ' uses it is assigned.
                AddRegAppTableRecord("tipoaju")
                Dim resbyd As New ResultBuffer(New TypedValue(1001, "tipoaju"), New TypedValue(1000, Tabela))
                BlkNovo.XData = resbyd

                InsertFile = BlkNovo
            End Using

        Catch exc As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Erro ao tentar inserir bloco: " & exc.Message & vbCrLf &
                    exc.ToString)
        End Try

        Return InsertFile
    End Function

    ''' <summary>
    ''' Places a small, middle-centred, verifiable attribute definition at the record's origin, then
    ''' adds the record itself to the block table and the transaction. Each call therefore expects
    ''' btr not to be in the table yet.
    ''' </summary>
    Private Sub AddAtt(tag As String, str As String, btr As BlockTableRecord, bt As BlockTable, tr As Transaction)
        Using acAttDef As AttributeDefinition = New AttributeDefinition()
            acAttDef.Position = New Point3d(0, 0, 0)
            acAttDef.Verifiable = True
            acAttDef.Prompt = ""
            acAttDef.Tag = tag
            acAttDef.TextString = str
            acAttDef.Height = 0.01
            acAttDef.Justify = AttachmentPoint.MiddleCenter

            btr.AppendEntity(acAttDef)
            bt.UpgradeOpen()
            bt.Add(btr)
            tr.AddNewlyCreatedDBObject(btr, True)
        End Using
    End Sub


    ''' <summary>
    ''' Rebuilds DtvPecas from the pieces of the module whose code is in column 0 of the current
    ''' row, and stores that module in ModuloAtual. ModuloAtual becomes Nothing when there is no
    ''' current row or no module with that code. The loading indicators are hidden at the end,
    ''' whether or not the flag let the work run.
    ''' </summary>
    Private Sub DtvModulos_SelectionChanged(sender As Object, e As EventArgs) Handles DtvModulos.SelectionChanged
        If flagSelectMod = True Then


            pctLoading3.Visible = True
            lbLoading3.Visible = True

            DtvPecas.Rows.Clear()
            Dim Codigo As String = Nothing
            Dim Desc As String = Nothing
            Dim esp As Double = 0
            Dim Ch As String = Nothing
            Dim Rex As String = Nothing
            Dim Rin As String = Nothing
            Dim F1 As String = Nothing
            Dim F2 As String = Nothing
            Dim F3 As String = Nothing
            Dim F4 As String = Nothing
            Dim Out As Integer = Nothing
            Dim Rota As Integer = Nothing
            Dim Handle As String = Nothing
            Dim flagmat As String = Nothing
            Dim revbordas As Integer = 0
            Dim tipo As Integer = 0
            Dim x0 As Single = 0
            Dim y0 As Single = 0
            Dim z0 As Single = 0


            Dim CodigoMod As String
            Dim Modulo As Modulos = Nothing
            If DtvModulos.CurrentRow IsNot Nothing Then Modulo = ListaModulos.Find(Function(c) c.Codigo = DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value)
            ModuloAtual = Modulo

            If Modulo IsNot Nothing Then
            For Each pc As Pecas In Modulo.Pecas
                CodigoMod = Modulo.Codigo
                Codigo = pc.Codigo
                Handle = pc.Handle
                Ch = pc.Ch
                Rex = pc.Rex
                Rin = pc.Rin
                F1 = pc.F1
                F2 = pc.F2
                F3 = pc.F3
                F4 = pc.F4
                Out = pc.Outros
                Rota = pc.Rota
                flagmat = pc.FlagMat
                revbordas = pc.RevBordas
                Desc = pc.Descricao
                ' Sizes and origin coordinates are rounded to two decimals, so a Base of 600.456
                ' is shown as 600.46.
                Dim Largura As Single = Math.Round(pc.Base, 2)
                Dim Altura As Single = Math.Round(pc.Altura, 2)
                esp = Math.Round(pc.Esp, 2)
                tipo = pc.Tipo
                x0 = Math.Round(pc.X0, 2)
                y0 = Math.Round(pc.Y0, 2)
                z0 = Math.Round(pc.Z0, 2)


                ' The preview bitmap is built from the piece and its four edge codes, and it goes
                ' into the seventh column, right after Handle.
                Dim prev As Bitmap = GetPreview(pc, F1, F2, F3, F4)
                If CodigoMod = DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value Then
                    ' Each row takes 22 values, and the last two are left empty.
                    DtvPecas.Rows.Add(Codigo, Desc, Largura, Altura, esp, Handle, prev, Ch, Rex, Rin, F1, F2, F3, F4, Out, Rota, tipo, x0, y0, z0, Nothing, Nothing)
                End If
            Next
            End If
        End If
        pctLoading3.Visible = False
        lbLoading3.Visible = False
    End Sub

    Private Sub DtvModulos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DtvModulos.CellEndEdit

    End Sub
End Class
End Namespace
