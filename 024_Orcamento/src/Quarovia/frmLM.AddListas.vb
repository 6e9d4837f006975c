Imports System.IO
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the form's lists in a fixed order: it empties every grid and combo, fills the two
    ''' plate grids from dbo.Chapas, fills the cladding and tape combos from dbo.Revestimento and
    ''' dbo.Fitas, binds CbOutros to dbo.Outros, then copies ListaEstrutura, ListaFrentes and
    ''' ListaModulos into their grids. Each database block has its own Try, so one failed query
    ''' shows a message and the later blocks still run. Passing cl as True reloads the data without
    ''' showing the form.
    ''' </summary>
    Sub AddListas(Optional ByVal cl As Boolean = False)

        ' Held False while the controls are refilled and set back to True only at the end. Each
        ' query failure is caught on its own, so the flag is restored even after a failed query.
        flagSelect = False

        Dim vi As Integer

        ' Images are disposed before the rows are cleared. The same Bitmap object is placed in
        ' both DtvChapasEst and DtvChapasFre, so disposing the ones in this grid also covers
        ' DtvChapasFre.
        For Each r As System.Windows.Forms.DataGridViewRow In DtvChapasEst.Rows
            If TypeOf r.Cells(0).Value Is Image Then CType(r.Cells(0).Value, Image).Dispose()
        Next
        DtvChapasEst.Rows.Clear()

        DtvEstrutura.Rows.Clear()

        DtvChapasFre.Rows.Clear()

        DtvFrentes.Rows.Clear()

        DtvModulos.Rows.Clear()

        LimparPecas()

        Cbfitas.Items.Clear()
        cbptf1.Items.Clear()
        cbptf2.Items.Clear()
        cbptf3.Items.Clear()
        cbptf4.Items.Clear()
        cbrevex.Items.Clear()
        cbrevin.Items.Clear()
        cbptrevex.Items.Clear()
        cbptrevin.Items.Clear()
        CbBordaFrontal.Items.Clear()
        Try
            ' Every Chapas row must have at least 14 columns, because indices 0 to 13 are read.
            ' Column 11 is treated as the path of the plate's picture file.
            Dim solicitação As String = "SELECT * FROM dbo.Chapas"
            Dim cmd As New SqlClient.SqlCommand(solicitação, conexão)
            Dim adt As New SqlClient.SqlDataAdapter(cmd)
            Dim dts As New DataSet

            adt.Fill(dts, "Chapas")


            For Each wrow As DataRow In dts.Tables("Chapas").Rows
                ' A blank or missing path falls through to the built-in mdf_cru picture.
                If File.Exists(wrow.Item(11).ToString) Then
                    Try
                        Dim img As Bitmap
                        ' The file is copied into a new Bitmap and the original is disposed at
                        ' once. Bitmap.FromFile keeps the file locked for as long as its image is
                        ' alive.
                        Using fimg As Image = Bitmap.FromFile(wrow.Item(11).ToString)
                            img = New Bitmap(fimg)
                        End Using

                        ' Each grid row holds the picture followed by the 14 column values as
                        ' text. The same img instance goes to both grids.
                        DtvChapasEst.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)
                        DtvChapasFre.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)

                    Catch ex1 As System.Exception

                        ' Reached when the image file cannot be loaded, or when a row add fails.
                        ' The row is still listed, with the default picture.
                        Dim img As Bitmap = My.Resources.mdf_cru
                        DtvChapasEst.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)
                        DtvChapasFre.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)
                    End Try
                Else

                    Dim img As Bitmap = My.Resources.mdf_cru
                    DtvChapasEst.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)
                    DtvChapasFre.Rows.Add(img, wrow.Item(0).ToString, wrow.Item(1).ToString, wrow.Item(2).ToString, wrow.Item(3).ToString, wrow.Item(4).ToString, wrow.Item(5).ToString, wrow.Item(6).ToString, wrow.Item(7).ToString, wrow.Item(8).ToString, wrow.Item(9).ToString, wrow.Item(10).ToString, wrow.Item(11).ToString, wrow.Item(12).ToString, wrow.Item(13).ToString)
                End If
            Next

        Catch ex2 As System.Exception
            ' A failed query stops the remaining Chapas rows, but the Revestimento and Fitas
            ' sections below still run.
            MsgBox("Erro em Chapas: " & ex2.Message)
        End Try
        Try
            ' The none entry is added before any database value, so it is always the first item of
            ' these four combos, even when the query below fails.
            cbrevex.Items.Add(none)
            cbrevin.Items.Add(none)
            cbptrevex.Items.Add(none)
            cbptrevin.Items.Add(none)

            Dim solicitação As String = "SELECT * FROM dbo.Revestimento"
            Dim cmd As New SqlClient.SqlCommand(solicitação, conexão)
            Dim adt As New SqlClient.SqlDataAdapter(cmd)
            Dim dts As New DataSet

            adt.Fill(dts, "Revestimento")


            For Each wrow As DataRow In dts.Tables("Revestimento").Rows
                ' Column 1 of Revestimento gives the cladding name. LTrim and RTrim strip only
                ' leading and trailing spaces.
                cbrevex.Items.Add(LTrim(RTrim(wrow.Item(1).ToString)))
                cbrevin.Items.Add(LTrim(RTrim(wrow.Item(1).ToString)))
                cbptrevex.Items.Add(LTrim(RTrim(wrow.Item(1).ToString)))
                cbptrevin.Items.Add(LTrim(RTrim(wrow.Item(1).ToString)))
            Next

        Catch ex4 As System.Exception
            MsgBox("Erro em Revestimentos: " & ex4.Message)
        End Try
        Try


            ' Each tape combo also starts with none, ahead of the Fitas rows.
            cbptf1.Items.Add(none)
            cbptf2.Items.Add(none)
            cbptf3.Items.Add(none)
            cbptf4.Items.Add(none)

            Cbfitas.Items.Add(none)
            CbBordaFrontal.Items.Add(none)


            ' Every combo is set to none before the Fitas rows are added. The item is already
            ' present here, so the selection lands on that first entry.
            cbrevex.SelectedItem = none
            cbrevin.SelectedItem = none

            cbptrevex.SelectedItem = none
            cbptrevin.SelectedItem = none
            cbptf1.SelectedItem = none
            cbptf2.SelectedItem = none
            cbptf3.SelectedItem = none
            cbptf4.SelectedItem = none
            Cbfitas.SelectedItem = none
            CbBordaFrontal.SelectedItem = none

            ' Column 1 of each Fitas row is the tape name. The same trimmed text goes into all six
            ' tape combos.
            Dim Solicitação2 As String = "SELECT * FROM dbo.Fitas"

            Dim Cmd2 As New SqlClient.SqlCommand(Solicitação2, conexão)
            Dim Adt2 As New SqlClient.SqlDataAdapter(Cmd2)
            Dim dts2 As New DataSet
            Adt2.Fill(dts2, "Fitas")

            For Each wrow2 As DataRow In dts2.Tables("Fitas").Rows
                cbptf1.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))
                cbptf2.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))
                cbptf3.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))
                cbptf4.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))
                Cbfitas.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))
                CbBordaFrontal.Items.Add(LTrim(RTrim(wrow2.Item(1).ToString)))

            Next

            ' Outros is loaded inside the Fitas Try. A Fitas failure therefore skips it, and an
            ' Outros failure is reported as "Erro em Fitas".
            Dim Solicitação3 As String = "SELECT * FROM dbo.Outros"

            Dim Cmd3 As New SqlClient.SqlCommand(Solicitação3, conexão)
            Dim Adt3 As New SqlClient.SqlDataAdapter(Cmd3)
            Dim dts3 As New DataSet
            Adt3.Fill(dts3, "Outros")
            ' CbOutros is bound rather than filled item by item, which is why it is not cleared at
            ' the start. Setting DataSource replaces its previous contents.
            CbOutros.DataSource = dts3.Tables("Outros")

            ' The combo shows column 1 of Outros and returns column 0 as the selected value.
            CbOutros.DisplayMember = dts3.Tables("Outros").Columns(1).ColumnName
            CbOutros.ValueMember = dts3.Tables("Outros").Columns(0).ColumnName

        Catch ex5 As System.Exception
            MsgBox("Erro em Fitas: " & ex5.Message)
        End Try


        DtvEstrutura.Rows.Clear()

        For vi = 0 To ListaEstrutura.Count - 1

            ' Twelve cells, in the DtvEstrutura column order. The last cell always starts at 0.
            DtvEstrutura.Rows.Add(
                               ListaEstrutura.Item(vi).Esp, _
                                ListaEstrutura.Item(vi).Layer, _
                               ListaEstrutura.Item(vi).Ch, _
                              ListaEstrutura.Item(vi).Rex, _
                              ListaEstrutura.Item(vi).Rin, _
                                                            ListaEstrutura.Item(vi).F1, _
                                                            ListaEstrutura.Item(vi).F2, _
                                                            ListaEstrutura.Item(vi).F3, _
                                                            ListaEstrutura.Item(vi).F4, _
                              ListaEstrutura.Item(vi).RevBordas, _
                              ListaEstrutura.Item(vi).Borda2, _
                              0)

        Next

        DtvFrentes.Rows.Clear()

        For vi = 0 To ListaFrentes.Count - 1
            ' Thirteen cells. Porta sits before an empty cell, and RevBordas moves one place right
            ' compared with DtvEstrutura, so the two grids' column positions do not match past F4.
            DtvFrentes.Rows.Add(
                             ListaFrentes.Item(vi).Esp, _
                              ListaFrentes.Item(vi).Layer, _
                              ListaFrentes.Item(vi).Ch, _
                              ListaFrentes.Item(vi).Rex, _
                              ListaFrentes.Item(vi).Rin, _
                                                        ListaFrentes.Item(vi).F1, _
                                                          ListaFrentes.Item(vi).F2, _
                                                          ListaFrentes.Item(vi).F3, _
                                                          ListaFrentes.Item(vi).F4, _
                              ListaFrentes.Item(vi).Porta, _
                              "", _
                              ListaFrentes.Item(vi).RevBordas, _
                              0)

        Next

        DtvModulos.Rows.Clear()

        For vi = 0 To ListaModulos.Count - 1

            ' Only code, description and table are shown for each module.
            DtvModulos.Rows.Add(
                                          ListaModulos.Item(vi).Codigo, _
                                           ListaModulos.Item(vi).Descricao, _
                                              ListaModulos.Item(vi).Tabela)

        Next

        Try

            ' Clearing the current cell leaves no structure or front row selected after the
            ' reload.
            DtvEstrutura.CurrentCell = Nothing

            DtvFrentes.CurrentCell = Nothing

            ' Every plate row stays loaded but is hidden, so both plate grids appear empty after
            ' AddListas.
            For i = DtvChapasEst.Rows.Count - 1 To 0 Step -1
                DtvChapasEst.Rows(i).Visible = False

            Next


            For i = DtvChapasFre.Rows.Count - 1 To 0 Step -1

                DtvChapasFre.Rows(i).Visible = False
            Next

        Catch ex6 As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here. Any other exception from hiding
            ' rows propagates to the caller.
            MsgBox(ex6.Message)
        End Try

        flagSelectMod = True
        flagSelect = True
        ' With the default cl = False the form is shown after loading. With True the caller keeps
        ' control of visibility.
        If cl = False Then Me.Show()

    End Sub

    ''' <summary>
    ''' Syncs nine combos to their check boxes: each combo is enabled exactly when its paired check
    ''' box is checked.
    ''' </summary>
    Private Sub Reloading()

        If chkrevex.Checked = True Then
            cbrevex.Enabled = True
        Else
            cbrevex.Enabled = False
        End If
        If chkptrevex.Checked = True Then
            cbptrevex.Enabled = True
        Else
            cbptrevex.Enabled = False
        End If
        If chkrevin.Checked = True Then
            cbrevin.Enabled = True
        Else
            cbrevin.Enabled = False
        End If
        If chkptrevin.Checked = True Then
            cbptrevin.Enabled = True
        Else
            cbptrevin.Enabled = False
        End If
        If chkptf1.Checked = True Then
            cbptf1.Enabled = True
        Else
            cbptf1.Enabled = False
        End If
        If chkptf2.Checked = True Then
            cbptf2.Enabled = True
        Else
            cbptf2.Enabled = False
        End If
        If chkptf3.Checked = True Then
            cbptf3.Enabled = True
        Else
            cbptf3.Enabled = False
        End If
        If chkptf4.Checked = True Then
            cbptf4.Enabled = True
        Else
            cbptf4.Enabled = False
        End If
        If ChkFrontal.Checked = True Then
            CbBordaFrontal.Enabled = True
        Else
            CbBordaFrontal.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Replaces block with a new reference to the definition nome$lay, loading that definition from
    ''' dirfile only if the block table lacks it. The new reference gets the old one's transform,
    ''' filled attributes and the Tabela text as tipoaju XData. It returns the new reference, or
    ''' Nothing when the file is missing or an AutoCAD error is caught. The caller's transaction
    ''' must have block and mspace open for write.
    ''' </summary>
    Private Function InsertFile(ByVal dwgdb As Database, _
              ByVal tr As Transaction, _
              ByVal bt As BlockTable, _
              ByVal mspace As BlockTableRecord, _
              ByVal ptX As Double, _
              ByVal ptY As Double, _
              ByVal ptZ As Double, _
              ByVal Larg As Double, _
              ByVal Prof As Double, _
              ByVal Espe As Double, _
              ByVal Rot As Double, _
              ByVal dirfile As String, _
              ByVal nome As String, _
              ByVal lay As String, _
              ByVal block As BlockReference, _
              ByVal atnome As String, _
              ByVal atlarg As String, _
              ByVal atalt As String, _
              ByVal atprof As String, _
              ByVal atcod As String, _
              ByVal Tabela As String) As BlockReference
        ' The old transform is read before Erase. The old reference is erased even when no
        ' replacement is made, so a Nothing result means the old block is gone.
        Dim Matriz As Matrix3d = block.BlockTransform
        block.Erase()

        Dim blkRec As BlockReference

        Dim Lugar As Point3d = New Point3d(ptX, ptY, ptZ)
        ' Nothing is the default result for every early exit and for the catch below.
        InsertFile = Nothing
        Try
            Dim bdbret As Database = New Database(False, True)
            Try

                ' The definition name joins name and layer, for example nome "Base" and lay "MOD"
                ' give "Base$MOD". The same file inserted on two layers therefore becomes two
                ' separate definitions.
                Dim dwgbr As String = nome & "$" & lay
                Dim retbtrid As ObjectId
                If Not bt.Has(dwgbr) Then

                    If File.Exists(dirfile) Then
                        bdbret.ReadDwgFile(dirfile, FileShare.Read, True, dwgbr)
                        ' Database.Insert turns the side database's model space into a block
                        ' definition named dwgbr in dwgdb.
                        retbtrid = dwgdb.Insert(dwgbr, bdbret, True)

                    Else
                        InsertFile = Nothing
                        Exit Function
                    End If

                Else
                    ' Reusing the existing definition means the file is read only once per name.
                    retbtrid = bt(dwgbr)
                End If
                blkRec = New BlockReference(Lugar, retbtrid)

                With blkRec
                    ' The final BlockTransform assignment sets the whole transform. The new
                    ' reference ends up with the old reference's position, scale and rotation.
                    .ScaleFactors = New Scale3d(Larg, Prof, Espe)
                    .Rotation = Rot
                    .Layer = lay
                    .BlockTransform = Matriz
                End With

                ' The entity must be appended to model space before the transaction registers it.
                mspace.AppendEntity(blkRec)
                tr.AddNewlyCreatedDBObject(blkRec, True)
                '----------------------------------------------------------------------------------
                '-------------- ADICIONA ATRIBUTOS AO BLOCO INSERIDO ------------------------------
                '----------------------------------------------------------------------------------

                Dim refTable As BlockTableRecord = tr.GetObject(blkRec.BlockTableRecord, OpenMode.ForRead)
                Dim ent As Entity
                ' One AttributeReference is made for each AttributeDefinition in the definition,
                ' placed through the new reference's transform.
                For Each ObjID As ObjectId In refTable
                    ent = tr.GetObject(ObjID, OpenMode.ForWrite)
                    If TypeOf (ent) Is AttributeDefinition Then
                        Dim attRef As New AttributeReference
                        Dim attDef As AttributeDefinition = ent
                        attRef.SetAttributeFromBlock(attDef, blkRec.BlockTransform)
                        ' Tags match only in all upper or all lower case. Mixed case such as
                        ' "Nome", or any other tag, keeps the definition's default text.
                        If attDef.Tag = "NOME" Or attDef.Tag = "nome" Then
                            attRef.TextString = atnome

                        ElseIf attRef.Tag = "CODIGO" Or attDef.Tag = "codigo" Then

                            attRef.TextString = atcod
                        ElseIf attDef.Tag = "LARGURA" Or attDef.Tag = "largura" Then

                            attRef.TextString = atlarg
                        ElseIf attDef.Tag = "ALTURA" Or attDef.Tag = "altura" Then

                            attRef.TextString = atalt
                        ElseIf attDef.Tag = "PROFUNDIDADE" Or attDef.Tag = "profundidade" Then

                            attRef.TextString = atprof
                        End If
                        ' The attribute is attached to the reference and then registered with the
                        ' transaction, in that order.
                        blkRec.AttributeCollection.AppendAttribute(attRef)
                        tr.AddNewlyCreatedDBObject(attRef, True)
                    End If
                Next

                '------------------- TIPO DE AJUSTE -----------------------------------------------

                AddRegAppTableRecord("tipoaju")

                ' Group 1001 names the application and 1000 holds the Tabela text. The app name
                ' must be registered first, or the XData assignment is rejected.
                Dim rb As ResultBuffer =
                    New ResultBuffer(New TypedValue(1001, "tipoaju"), _
                                     New TypedValue(1000, Tabela))

                blkRec.XData = rb
                InsertFile = blkRec

            Finally

                ' The side database is disposed whether the insertion succeeded or threw.
                If Not bdbret Is Nothing Then
                    bdbret.Dispose()
                End If

            End Try
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions end up here, and the function returns Nothing. Other
            ' exceptions reach the caller.
            MsgBox("Erro ao tentar inserir bloco: " & ex.Message & vbCrLf & ex.ToString)
            Exit Function

        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Adds one attribute definition to btr, then adds btr itself to the block table and the
    ''' transaction. btr must therefore be a new record not yet in the table, and bt must be open at
    ''' least for read.
    ''' </summary>
    Private Sub AddAtt(ByVal tag As String, ByVal str As String, ByVal btr As BlockTableRecord, ByVal bt As BlockTable, ByVal tr As Transaction)

        Using acAttDef As New AttributeDefinition()
            With acAttDef

                'Objeto de definição do ATTRIBUTE
                .Position = New Point3d(0, 0, 0)
                ' Verifiable makes AutoCAD ask for confirmation of the value when the block is
                ' inserted interactively.
                .Verifiable = True
                .Prompt = ""
                .Tag = tag
                .TextString = str

                'Parâmetros do texto do ATTRIBUTE
                .Height = 0.01
                .Justify = AttachmentPoint.MiddleCenter

                'Adiciona-se ao BlockTableRecord
                btr.AppendEntity(acAttDef)
                ' The table must be upgraded to write before Add.
                bt.UpgradeOpen()
                bt.Add(btr)
                tr.AddNewlyCreatedDBObject(btr, True)

            End With

        End Using


    End Sub


    ''' <summary>
    ''' Returns the smallest of the three absolute values. For example, (-600, 18, 400) becomes 600,
    ''' 18, 400, which matches A &gt; B, A &gt; C and B &lt; C, giving 18. When two values tie and
    ''' the third is smaller, the third is returned. Ties on the larger value or three equal values
    ''' match no branch, so the result is 0.
    ''' </summary>
    Function EncEsp(ByVal A As Double, ByVal B As Double, ByVal C As Double) As Double
        A = Math.Abs(A)
        B = Math.Abs(B)
        C = Math.Abs(C)


        If A > B And A > C And B > C Then
            EncEsp = C
        End If
        If A > B And A > C And B < C Then
            EncEsp = B
        End If
        If A > B And A < C And B < C Then
            EncEsp = B
        End If
        If A < B And A > C And B > C Then
            EncEsp = C
        End If
        If A < B And A < C And B > C Then
            EncEsp = A
        End If
        If A > B And A < C And B > C Then
            EncEsp = A
        End If
        If A < B And A < C And B < C Then
            EncEsp = A
        End If
        If A = B And C < A And C < B Then
            EncEsp = C
        ElseIf A = C And B < A And B < C Then
            EncEsp = B
        ElseIf C = B And A < C And A < B Then
            EncEsp = A
        End If


    End Function


End Class
End Namespace
