' Loads the front-panel editing controls from the row selected in DtvFrentes, and syncs the tape
' combos with the sheet row selected in DtvChapasFre or DtvChapasEst. Each routine reads cells of
' the current grid row by fixed column index. It pulls a whole lookup table (Portas, Revestimento
' or Fitas) over the form's shared connection and matches trimmed codes in the table's column 0 to
' get the display name in column 1. Dtv4Selecionar first decides which sheet rows are visible and
' only then picks the current sheet among the visible ones, so that order matters. The two shorter
' routines finish by calling SetMatEstruturas or SetMatFrentes once the tape is chosen.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Colors
Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form


#Region "SELECTS ROW"

    ''' <summary>
    ''' Sets the door label and picture, the visible sheets, the current sheet, the edge checkbox,
    ''' the claddings and the four edge tapes from the current front row.
    ''' </summary>
    Private Sub Dtv4Selecionar()

        ' Clearing the current cell first means that if no visible sheet matches later, the sheet
        ' grid ends with no selection instead of the previous one.
        DtvChapasFre.CurrentCell = Nothing
        Dim aux As String = Nothing
        Dim largura As Double
        Dim ln, en, bo, bt As String
        Dim Height As Integer

        Dim estrutura, frente As String
        estrutura = Nothing
        frente = Nothing
        ln = Nothing
        en = Nothing
        bo = Nothing
        bt = Nothing
        ' This line and the conversions below sit outside any Try, so a missing current row or a
        ' non-numeric cell raises straight to the caller.
        Dim Ind4 As Integer = DtvFrentes.CurrentRow.Index
        Dim t As Integer
        Dim tes As Integer
        Dim tfre As Integer = DtvChapasFre.Rows.Count - 1

        ' Column 0 of the front row holds the width, column 9 the door code and column 11 the edge
        ' flag.
        largura = CDbl(DtvFrentes.Item(0, Ind4).Value)
        Dim b As String = LTrim(RTrim(DtvFrentes.Item(9, Ind4).Value))

        Height = CInt(DtvFrentes.Item(11, Ind4).Value)

        Try

            'INSERE AS PORTAS
            Dim objConsultaPortas As String = "SELECT * FROM dbo.Portas"
            Dim objComandoPortas As SqlCommand = New SqlCommand(objConsultaPortas, conexão)
            Dim objAdaptadorPortas As SqlDataAdapter = New SqlDataAdapter(objComandoPortas)
            Dim objDataSetPortas As DataSet = New DataSet()
            ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
            ' afterwards.
            objAdaptadorPortas.Fill(objDataSetPortas, "Portas")
            Dim objLinhaPortas As DataRow
            For Each objLinhaPortas In objDataSetPortas.Tables("Portas").Rows
                ' Column 2 of Portas picks the filter mode: 1 shows sheets by width, 2 shows the
                ' sheets flagged for two leaves. A door row with any other value leaves the sheet
                ' grid untouched.
                If LTrim(RTrim(objLinhaPortas(0).ToString)) = b And CDbl(LTrim(RTrim(objLinhaPortas(2).ToString))) = 1 Then
                    Me.lbPorta.Text = LTrim(RTrim(objLinhaPortas(1).ToString))
                    If IO.File.Exists(LTrim(RTrim(objLinhaPortas(4).ToString))) = True Then
                        ' The old image is disposed only after the new one is assigned, so the
                        ' PictureBox never points at a disposed image. Image.FromFile keeps its
                        ' file locked while the image lives.
                        Dim imgAnterior As Image = Me.PictureBox2.Image
                        Me.PictureBox2.Image = Image.FromFile(LTrim(RTrim(objLinhaPortas(4).ToString)))
                        If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
                    End If
                    Dim sCodigo As String = Nothing
                    Dim sNome As String = Nothing

                    ' Every sheet row is hidden first, so only the rows that pass the test below
                    ' become visible again.
                    For t = tfre To 0 Step -1

                        Me.DtvChapasFre.Rows(t).Visible = False

                    Next

                    t = 0
                    tfre = 0
                    ' The width is scaled by 10 and rounded to one decimal to match the units of
                    ' column 5. For example, 1.85 becomes 18.5, and only rows whose column 5
                    ' converts to exactly 18.5 are shown again.
                    largura = Math.Round((largura * 10), 1)
                    Do Until tfre = Me.DtvChapasFre.Rows.Count
                        If CDbl(DtvChapasFre.Item(5, tfre).Value) = largura Then

                            Me.DtvChapasFre.Rows(tfre).Visible = True

                        End If
                        t = 0
                        tfre = tfre + 1
                    Loop

                ElseIf LTrim(RTrim(objLinhaPortas(0).ToString)) = b And CDbl(LTrim(RTrim(objLinhaPortas(2).ToString))) = 2 Then
                    Me.lbPorta.Text = LTrim(RTrim(objLinhaPortas(1).ToString))
                    If IO.File.Exists(LTrim(RTrim(objLinhaPortas(4).ToString))) = True Then
                        Dim imgAnterior As Image = Me.PictureBox2.Image
                        Me.PictureBox2.Image = Image.FromFile(LTrim(RTrim(objLinhaPortas(4).ToString)))
                        If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
                    End If
                    'insere as portas que tem duas folhas 
                    Dim sCodigo As String = Nothing
                    Dim sNome As String = Nothing

                    ' Two-leaf doors hide every sheet in the same way before the check on column
                    ' 13.
                    For tes = tfre To 0 Step -1

                        Me.DtvChapasFre.Rows(tes).Visible = False

                    Next

                    tes = 0
                    tfre = 0
                    largura = Math.Round((largura * 10), 1)
                    Do Until tfre = Me.DtvChapasFre.Rows.Count
                        ' Width plays no part here; a row is shown when its column 13 equals 2,
                        ' whatever its width.
                        If DtvChapasFre.Item(13, tfre).Value = 2 Then

                            Me.DtvChapasFre.Rows(tfre).Visible = True

                        End If
                        tes = 0
                        tfre = tfre + 1
                    Loop

                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try
            'SELECIONA AS CHAPAS FRENTE
            For Each dataGridViewRow As DataGridViewRow In DtvChapasFre.Rows

                ' The loop does not stop at a match, so the last visible row whose column 1 equals
                ' column 2 of the front row becomes the current sheet. Hidden rows are skipped.
                If LTrim(RTrim(dataGridViewRow.Cells(1).Value)) = LTrim(RTrim(CStr(DtvFrentes.Item(2, Ind4).Value))) And DtvChapasFre.Item(1, dataGridViewRow.Index).Visible = True Then
                    DtvChapasFre.CurrentCell = DtvChapasFre.Item(1, dataGridViewRow.Index)

                End If
            Next
        Catch ex As Exception
            MsgBox("Erro em Chapas: " + ex.Message)
        End Try

        'SELECIONA AS BORDAS
        If CInt(Height) = 1 Then
            Me.ChkBordasPt.Checked = True
        Else
            Me.ChkBordasPt.Checked = False
        End If


        'SELECIONA OS REVESTIMENTOS VERTICAIS
        Try
            Dim objConsultaRevest As String = "SELECT * FROM dbo.Revestimento"
            Dim objComandoRevest As SqlCommand = New SqlCommand(objConsultaRevest, conexão)
            Dim objAdaptadorRevest As SqlDataAdapter = New SqlDataAdapter(objComandoRevest)
            Dim objDataSetRevest As DataSet = New DataSet()
            objAdaptadorRevest.Fill(objDataSetRevest, "Revestimento")
            Dim objLinha As DataRow
            ' External cladding uses column 3 of the front row. Each non-matching table row clears
            ' the checkbox and combo, and a match ends the scan. If the match is the third row,
            ' for example, rows one and two clear the controls and row three checks the box.
            For Each objLinha In objDataSetRevest.Tables("Revestimento").Rows
                If LTrim(RTrim(objLinha(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(3, Ind4).Value))) Then
                    Me.chkptrevex.Checked = True
                    Dim itv As String = Nothing
                    ' The combo takes the item whose trimmed text equals the cladding name. If no
                    ' item has that name, it keeps the selection it already had.
                    For Each itv In Me.cbptrevex.Items
                        If LTrim(RTrim(itv)) = LTrim(RTrim(objLinha(1).ToString)) Then
                            Me.cbptrevex.SelectedItem = itv
                            Exit For
                        Else

                        End If
                    Next
                    Exit For
                Else
                    Me.chkptrevex.Checked = False
                    Me.cbptrevex.SelectedItem = none
                End If

            Next

            ' Internal cladding repeats the same scan with column 4 of the front row, driving
            ' chkptrevin and cbptrevin.
            For Each objLinha In objDataSetRevest.Tables("Revestimento").Rows
                If LTrim(RTrim(objLinha(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(4, Ind4).Value))) Then
                    Me.chkptrevin.Checked = True
                    Dim itvi As String = Nothing
                    For Each itvi In Me.cbptrevin.Items
                        If LTrim(RTrim(itvi)) = LTrim(RTrim(objLinha(1).ToString)) Then
                            Me.cbptrevin.SelectedItem = itvi
                            Exit For
                        Else

                        End If
                    Next
                    Exit For
                Else
                    Me.chkptrevin.Checked = False
                    Me.cbptrevin.SelectedItem = none

                End If

            Next

        Catch ex As Exception
            MsgBox("Erro em Revestimentos: " + ex.Message)
        End Try

        Try

            'SELECIONA AS FITAS
            Dim objConsultaFitas As String = "SELECT * FROM dbo.Fitas"
            Dim objConsultaComando As SqlCommand = New SqlCommand(objConsultaFitas, conexão)
            Dim objConsultaAdapter As SqlDataAdapter = New SqlDataAdapter(objConsultaComando)
            Dim objConsultaDataSet As DataSet = New DataSet()
            objConsultaAdapter.Fill(objConsultaDataSet, "Fitas")
            Dim objLinhaFitas As DataRow
            ' Columns 5 to 8 of the front row hold the tape codes for the four edges, paired with
            ' chkptf1/cbptf1 through chkptf4/cbptf4. A found combo item jumps with GoTo past the
            ' rest of that edge's scan.
            For Each objLinhaFitas In objConsultaDataSet.Tables("Fitas").Rows
                If LTrim(RTrim(objLinhaFitas(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(5, Ind4).Value))) Then
                    Me.chkptf1.Checked = True
                    Dim item1 As String = Nothing
                    For Each item1 In Me.cbptf1.Items
                        If LTrim(RTrim(item1)) = LTrim(RTrim(objLinhaFitas(1).ToString)) Then
                            Me.cbptf1.SelectedItem = item1
                            ' When a code matches but no combo item carries its name, the scan
                            ' goes on, and later non-matching rows clear the checkbox and combo
                            ' again.
                            GoTo FimFita1
                        Else

                        End If
                    Next

                Else
                    Me.chkptf1.Checked = False
                    Me.cbptf1.SelectedItem = none
                End If
            Next
FimFita1:
            ' Second edge, read from column 6.
            For Each objLinhaFitas In objConsultaDataSet.Tables("Fitas").Rows
                If LTrim(RTrim(objLinhaFitas(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(6, Ind4).Value))) Then
                    Me.chkptf2.Checked = True
                    Dim item2 As String = Nothing
                    For Each item2 In Me.cbptf2.Items
                        If LTrim(RTrim(item2)) = LTrim(RTrim(objLinhaFitas(1).ToString)) Then
                            Me.cbptf2.SelectedItem = item2
                            GoTo FimFita2
                        Else

                        End If
                    Next
                Else
                    Me.chkptf2.Checked = False
                    Me.cbptf2.SelectedItem = none
                End If
            Next
FimFita2:
            ' Third edge, read from column 7.
            For Each objLinhaFitas In objConsultaDataSet.Tables("Fitas").Rows
                If LTrim(RTrim(objLinhaFitas(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(7, Ind4).Value))) Then
                    Me.chkptf3.Checked = True
                    Dim item3 As String = Nothing
                    For Each item3 In Me.cbptf3.Items
                        If LTrim(RTrim(item3)) = LTrim(RTrim(objLinhaFitas(1).ToString)) Then
                            Me.cbptf3.SelectedItem = item3
                            GoTo FimFita3
                        Else

                        End If
                    Next
                Else
                    Me.chkptf3.Checked = False
                    Me.cbptf3.SelectedItem = none
                End If
            Next
FimFita3:
            ' Fourth edge, read from column 8.
            For Each objLinhaFitas In objConsultaDataSet.Tables("Fitas").Rows
                If LTrim(RTrim(objLinhaFitas(0).ToString)) = LTrim(RTrim(CStr(DtvFrentes.Item(8, Ind4).Value))) Then
                    Me.chkptf4.Checked = True
                    Dim item4 As String = Nothing
                    For Each item4 In Me.cbptf4.Items
                        If LTrim(RTrim(item4)) = LTrim(RTrim(objLinhaFitas(1).ToString)) Then
                            Me.cbptf4.SelectedItem = item4
                            GoTo FimFita4
                        Else

                        End If
                    Next
                Else
                    Me.chkptf4.Checked = False
                    Me.cbptf4.SelectedItem = none

                End If
            Next
FimFita4:

            ' flagSelect is set only when the tape block runs without an exception. A failure in
            ' the earlier Try blocks does not stop it from being set.
            flagSelect = True

        Catch ex As Exception
            MsgBox("Erro em Fitas: " + ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Chooses the tape combo for the current structure sheet and then applies the structure
    ''' materials.
    ''' </summary>
    Private Sub Dtv1Selecionar()
        Try
            Dim Ind1 As Integer = DtvChapasEst.CurrentRow.Index
            Dim fita As String
            ' Column 14 of the sheet row holds the tape code, which is compared trimmed against
            ' column 0 of Fitas.
            fita = LTrim(RTrim(DtvChapasEst.Item(14, Ind1).Value))
            'SELECIONA AS FITAS
            Dim objConsultaFitas As String = "SELECT * FROM dbo.Fitas"
            Dim objConsultaComando As SqlCommand = New SqlCommand(objConsultaFitas, conexão)
            Dim objConsultaAdapter As SqlDataAdapter = New SqlDataAdapter(objConsultaComando)
            Dim objConsultaDataSet As DataSet = New DataSet()
            objConsultaAdapter.Fill(objConsultaDataSet, "Fitas")
            Dim objLinhaFita As DataRow

            For Each objLinhaFita In objConsultaDataSet.Tables("Fitas").Rows
                If fita = LTrim(RTrim(objLinhaFita(0).ToString)) Then
                    ' The first matching tape wins, and its trimmed name becomes the selected item
                    ' of Cbfitas.
                    Me.Cbfitas.SelectedItem = LTrim(RTrim(objLinhaFita(1).ToString))
                    Exit For
                End If
            Next
            ' SetMatEstruturas runs even when no tape code matched, so it sees whatever Cbfitas
            ' already held.
            SetMatEstruturas()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the tape of the current front sheet onto all four edge combos and then applies the
    ''' front materials.
    ''' </summary>
    Private Sub Dtv3Selecionar()
        Try


            Dim Ind1 As Integer = DtvChapasFre.CurrentRow.Index
            Dim fita As String
            fita = LTrim(RTrim(DtvChapasFre.Item(14, Ind1).Value))
            'SELECIONA AS FITAS
            Dim objConsultaFitas As String = "SELECT * FROM dbo.Fitas"
            Dim objConsultaComando As SqlCommand = New SqlCommand(objConsultaFitas, conexão)
            Dim objConsultaAdapter As SqlDataAdapter = New SqlDataAdapter(objConsultaComando)
            Dim objConsultaDataSet As DataSet = New DataSet()
            objConsultaAdapter.Fill(objConsultaDataSet, "Fitas")
            Dim objLinhaFita As DataRow

            For Each objLinhaFita In objConsultaDataSet.Tables("Fitas").Rows
                If fita = LTrim(RTrim(objLinhaFita(0).ToString)) Then
                    Dim itfre As String = Nothing

                    ' Every edge gets the same tape name, because a sheet row carries a single
                    ' tape code in column 14.
                    Me.cbptf1.SelectedItem = LTrim(RTrim(objLinhaFita(1).ToString))

                    Me.cbptf2.SelectedItem = LTrim(RTrim(objLinhaFita(1).ToString))
                    Me.cbptf3.SelectedItem = LTrim(RTrim(objLinhaFita(1).ToString))
                    Me.cbptf4.SelectedItem = LTrim(RTrim(objLinhaFita(1).ToString))

                End If
            Next
            ' SetMatFrentes runs after the edge combos are set, whether or not a tape matched. Its
            ' exception handling is the same as in Dtv1Selecionar.
            SetMatFrentes()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception


        End Try

    End Sub


#End Region


End Class
End Namespace
