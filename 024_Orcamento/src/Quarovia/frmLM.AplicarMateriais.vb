' Checks that the MSSQLSERVER service is available and running, gathers flagged structure and
' front rows into lists for a loading dialog, and keeps the material controls in step with the
' selected structure. Dtv2Selecionar filters the sheet grid by the selected structure's thickness,
' restores its sheet, coating and edge-band choices from the Revestimento and Fitas tables, and
' then sets flagSelect. The checkbox and combo handlers forward changes through SetMatEstruturas
' or SetMatFrentes, which do nothing while flagSelect is False. Aplicar_Materiais and
' Dtv2Selecionar both read the grids by fixed column index, so the column order is shared between
' them.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.EditorInput

Imports System.Runtime.InteropServices
Imports System.ServiceProcess

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reading Status throws when no service with that name exists, which is reported as the
    ''' database not being installed, and Application.Exit is called. A stopped or stopping service
    ''' prompts the user: Yes runs StartService.exe from the application folder and waits for it,
    ''' while No calls Application.Exit. Running, paused or start-pending states pass with no
    ''' action.
    ''' </summary>
    Public Sub Service()
        Dim controller As New ServiceProcess.ServiceController("MSSQLSERVER")

        Try
            ' The value is discarded; the read is there only so that a missing service raises the
            ' exception here.
            Dim serviceStatus As String = CType(controller.Status, [Enum]).ToString()
        Catch ex As System.Exception
            MsgBox("Serviço de banco de dados não encontrado. Provavelmente este recurso não está instalado. [exception=" + ex.Message + "]", MsgBoxStyle.Critical)
            Application.Exit()
            ' Application.Exit returns to this method, so Exit Sub is needed to keep the status
            ' check below from running against a service that does not exist.
            Exit Sub
        End Try

        ' StopPending is treated like Stopped, so the user is also offered the start helper while
        ' the service is still shutting down.
        If CType(controller.Status, [Enum]).Equals(ServiceControllerStatus.Stopped) Or CType(controller.Status, [Enum]).Equals(ServiceControllerStatus.StopPending) Then
            Try
                Dim mes As MsgBoxResult = MsgBox("O serviço de banco de dados está parado! Deseja iniciá-lo agora?" & vbCrLf & "Obs: O programa de orçamento não funcionará sem este recurso.", MsgBoxStyle.YesNo)
                If mes = MsgBoxResult.Yes Then
                    Dim proc As New Process
                    proc.StartInfo.FileName = My.Application.Info.DirectoryPath & "\StartService.exe"
                    proc.Start()
                    ' The method returns only after the helper process ends, and the service
                    ' status is not read again afterwards.
                    proc.WaitForExit()
                Else
                    Application.Exit()
                End If
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Application.Exit()
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Both lists are cleared first, so they hold only the rows whose flag column is 1 at the time
    ''' of this call: column 11 for DtvEstrutura and column 12 for DtvFrentes. The loading form then
    ''' opens with mo = 2.
    ''' </summary>
    Private Sub Aplicar_Materiais()
        ListaEstrutura.Clear()
        For Each row As DataGridViewRow In DtvEstrutura.Rows
            If row.Cells(11).Value = 1 Then
                Dim estrutura As New Quarovia.Estruturas
                With estrutura
                    .Esp = CSng(row.Cells(0).Value)
                    .Layer = row.Cells(1).Value
                    .Ch = row.Cells(2).Value
                    .Rex = row.Cells(3).Value
                    .Rin = row.Cells(4).Value
                    .F1 = row.Cells(5).Value
                    .F2 = row.Cells(6).Value
                    .F3 = row.Cells(7).Value
                    .F4 = row.Cells(8).Value
                    .RevBordas = row.Cells(9).Value
                    .Borda2 = row.Cells(10).Value
                End With
                ListaEstrutura.Add(estrutura)
                ' The flag is reset as soon as the row is copied and before the loading form runs,
                ' so a later call skips this row unless its flag is set back to 1.
                row.Cells(11).Value = 0
            End If
        Next

        ListaFrentes.Clear()
        For Each row As DataGridViewRow In DtvFrentes.Rows
            ' Front rows use a different layout: column 9 is Porta, column 10 is not read,
            ' RevBordas comes from column 11, and the flag is in column 12.
            If row.Cells(12).Value = 1 Then
                Dim Frentes As New Frentes
                With Frentes
                    .Esp = CSng(row.Cells(0).Value)
                    .Layer = row.Cells(1).Value
                    .Ch = row.Cells(2).Value
                    .Rex = row.Cells(3).Value
                    .Rin = row.Cells(4).Value
                    .F1 = row.Cells(5).Value
                    .F2 = row.Cells(6).Value
                    .F3 = row.Cells(7).Value
                    .F4 = row.Cells(8).Value
                    .Porta = row.Cells(9).Value
                    .RevBordas = row.Cells(11).Value
                End With
                ListaFrentes.Add(Frentes)
                row.Cells(12).Value = 0
            End If
        Next

        frmAT = New FrmLoading
        frmAT.LbCarregando.Text = "Aplicando materiais..."
        frmAT.mo = 2
        ' ShowDialog blocks until the loading form closes, so both lists must already be filled at
        ' this point.
        frmAT.ShowDialog()

    End Sub

#Region "Matrial Mode"

    ''' <summary>
    ''' Requires current rows in both DtvEstrutura and DtvChapasEst. PegaTexMat1 receives the sheet
    ''' row index first and the structure row index second.
    ''' </summary>
    Private Sub SetMatEstruturas()
        If flagSelect Then
            Dim indexEstrutura As Integer = DtvEstrutura.CurrentRow.Index
            Dim i As Integer = DtvChapasEst.CurrentRow.Index
            PegaTexMat1(i, indexEstrutura)
        End If
    End Sub

    ''' <summary>
    ''' Same guard and argument order as SetMatEstruturas, but for the front grid and its sheet
    ''' grid.
    ''' </summary>
    Private Sub SetMatFrentes()
        If flagSelect Then
            Dim indexFrente As Integer = DtvFrentes.CurrentRow.Index
            Dim i As Integer = DtvChapasFre.CurrentRow.Index
            PegaTexMat2(i, indexFrente)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the material panel for the current DtvEstrutura row. It filters DtvChapasEst by
    ''' thickness, selects the sheet whose name matches the structure's column 2, sets the edge
    ''' checkboxes from columns 9 and 10, and maps the codes in columns 3 to 6 to combo items
    ''' through the database tables.
    ''' </summary>
    Private Sub Dtv2Selecionar()
        DtvChapasEst.CurrentCell = Nothing
        Try

            Dim tamanho As Integer = DtvChapasEst.Rows.Count - 1

            Dim sql As String = Nothing

            Dim cSql1 As String = Nothing
            Dim cSql2 As String = Nothing
            Dim cSql3 As String = Nothing
            Dim cSql4 As String = Nothing

            Dim cmd1 As SqlCommand
            Dim cmd2 As SqlCommand
            Dim da2 As SqlDataAdapter
            Dim da3 As SqlDataAdapter

            Dim ds2 As DataSet
            Dim ds3 As DataSet

            Dim dr2 As DataRow
            Dim dr3 As DataRow

            Dim tagEstrutura As Integer
            Dim i As Integer
            Dim espesura As Double
            Dim Bordas As Integer
            Dim Frontal As Integer

            tagEstrutura = DtvEstrutura.CurrentRow.Index
            espesura = DtvEstrutura.Item(0, tagEstrutura).Value
            Bordas = DtvEstrutura.Item(9, tagEstrutura).Value
            Frontal = DtvEstrutura.Item(10, tagEstrutura).Value

            i = tamanho

            Dim a, b As String
            Dim cSql, cFita As String
            a = Nothing
            b = Nothing
            cSql = Nothing

            cFita = Nothing

            ' Every sheet row is hidden first, counting down from the last index, so only rows
            ' matching the thickness test below reappear.
            Do Until i = -1
                DtvChapasEst.Rows(i).Visible = False
                i = i - 1
            Loop
            i = 0
            tamanho = 0

            ' The thickness is scaled to the unit used in sheet column 5 and rounded to one
            ' decimal so the comparison is exact; for example, 1.8 becomes 18 and shows only sheet
            ' rows whose column 5 holds 18.
            espesura = Math.Round(espesura * 10, 1)

            Do Until tamanho = DtvChapasEst.Rows.Count

                If CDbl(DtvChapasEst.Item(5, tamanho).Value) = espesura Then
                    DtvChapasEst.Rows(tamanho).Visible = True
                End If

                i = 0

                tamanho = tamanho + 1
            Loop

            For Each row As DataGridViewRow In DtvChapasEst.Rows
                ' The Visible test is needed because DataGridView rejects a current cell in a
                ' hidden row. If several rows match, the last one becomes current; if none match,
                ' CurrentCell stays Nothing from the reset at the top.
                If LTrim(RTrim(row.Cells(1).Value)) = LTrim(RTrim(DtvEstrutura.Item(2, tagEstrutura).Value)) And DtvChapasEst.Item(1, row.Index).Visible Then
                    DtvChapasEst.CurrentCell = DtvChapasEst.Item(1, row.Index)
                End If
            Next

            ' Changing these checkboxes raises their CheckedChanged handlers. ChkFrontal's handler
            ' enables or disables the frontal combo and calls SetMatEstruturas.
            If Bordas = 1 Then
                ChkBordas.Checked = True
            Else
                ChkBordas.Checked = False
            End If
            If Frontal = 1 Then
                ChkFrontal.Checked = True
            Else
                ChkFrontal.Checked = False
            End If

            cSql1 = "SELECT * FROM dbo.Revestimento"
            cmd1 = New SqlCommand(cSql1, conexão)
            da2 = New SqlDataAdapter(cmd1)

            ds2 = New DataSet
            da2.Fill(ds2, "Revestimento")

            For Each dr2 In ds2.Tables("Revestimento").Rows
                ' Each non-matching row before the match unchecks the box and clears the combo, so
                ' with no match at all the box ends unchecked. After a code match, GoTo 7 skips
                ' the rest of the table even when no combo item has that name, which leaves the
                ' previous selection in place.
                If LTrim(RTrim(dr2(0).ToString)) = LTrim(RTrim(DtvEstrutura.Item(3, tagEstrutura).Value)) Then
                    chkrevex.Checked = True
                    Dim s As String = Nothing

                    For Each s In cbrevex.Items
                        If LTrim(RTrim(s)) = LTrim(RTrim(dr2(1).ToString)) Then
                            cbrevex.SelectedItem = s
                            GoTo 7
                        End If
                    Next

                    GoTo 7
                Else
                    chkrevex.Checked = False
                    cbrevex.SelectedItem = none
                End If
            Next
7:
            For Each dr2 In ds2.Tables("Revestimento").Rows
                ' Same lookup for the inner coating, keyed on structure column 4 and jumping to
                ' label 8.
                If LTrim(RTrim(dr2(0).ToString)) = LTrim(RTrim(DtvEstrutura.Item(4, tagEstrutura).Value)) Then
                    chkrevin.Checked = True
                    Dim s As String = Nothing

                    For Each s In cbrevin.Items
                        If LTrim(RTrim(s)) = LTrim(RTrim(dr2(1).ToString)) Then
                            cbrevin.SelectedItem = s
                            GoTo 8
                        End If
                    Next

                    GoTo 8
                Else
                    chkrevin.Checked = False
                    cbrevin.SelectedItem = none
                End If
            Next
8:
            cSql2 = "SELECT * FROM dbo.Fitas"
            cmd2 = New SqlCommand(cSql2, conexão)
            da3 = New SqlDataAdapter(cmd2)

            ds3 = New DataSet
            da3.Fill(ds3, "Fitas")


            ' The F1 code is compared untrimmed against the trimmed Fitas code. When nothing
            ' matches, Cbfitas keeps its previous selection, and the inner loop does not stop
            ' early, so the last matching combo item is the one selected.
            If DtvEstrutura.Item(5, tagEstrutura).Value <> "" Then
                For Each dr3 In ds3.Tables("Fitas").Rows
                    If LTrim(RTrim(dr3(0).ToString)) = DtvEstrutura.Item(5, tagEstrutura).Value Then
                        Dim s As String = Nothing

                        For Each s In Cbfitas.Items
                            If LTrim(RTrim(s)) = LTrim(RTrim(dr3(1).ToString)) Then
                                Cbfitas.SelectedItem = s
                            End If
                        Next

                        GoTo 2
                    End If
                Next
            End If
2:
            ' The frontal band from column 6 is loaded only when Frontal is 1. And evaluates both
            ' sides, so column 6 is always read.
            If DtvEstrutura.Item(6, tagEstrutura).Value <> "" And Frontal = 1 Then
                For Each dr3 In ds3.Tables("Fitas").Rows
                    If LTrim(RTrim(dr3(0).ToString)) = DtvEstrutura.Item(6, tagEstrutura).Value Then
                        Dim s As String = Nothing

                        For Each s In CbBordaFrontal.Items
                            If LTrim(RTrim(s)) = LTrim(RTrim(dr3(1).ToString)) Then
                                CbBordaFrontal.SelectedItem = s
                            End If
                        Next

                        GoTo 3

                    End If
                Next
            End If
3:
            ' flagSelect is set only after every control is filled, but the events raised above
            ' ran with whatever value it already held. Only AutoCAD runtime exceptions are caught
            ' and ignored; SQL or grid exceptions pass to the caller and leave flagSelect
            ' unchanged.
            flagSelect = True
        Catch ex As Autodesk.AutoCAD.Runtime.Exception


        End Try

    End Sub

    ''' <summary>
    ''' Keeps the frontal-band combo enabled only while the frontal edge is checked, then pushes the
    ''' change through SetMatEstruturas.
    ''' </summary>
    Private Sub ChkFrontal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFrontal.CheckedChanged
        Select Case ChkFrontal.Checked
            Case True
                CbBordaFrontal.Enabled = True
            Case False
                CbBordaFrontal.Enabled = False
        End Select
        SetMatEstruturas()
    End Sub

#End Region

#Region "Revestimento"


    ''' <summary>
    ''' Each coating change for the current front goes through SetMatFrentes and is ignored while
    ''' flagSelect is False.
    ''' </summary>
    Private Sub cbptrevex_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptrevex.SelectedIndexChanged
        SetMatFrentes()
    End Sub

    Private Sub cbptrevin_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptrevin.SelectedIndexChanged
        SetMatFrentes()
    End Sub

#End Region

#Region "Bordas"

    ''' <summary>
    ''' The front edge checkbox and the four edge combos below all forward to SetMatFrentes, under
    ''' the same flagSelect guard.
    ''' </summary>
    Private Sub ChkBordasPt_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBordasPt.CheckedChanged
        SetMatFrentes()
    End Sub

    Private Sub cbptf1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptf1.SelectedIndexChanged
        SetMatFrentes()
    End Sub

    Private Sub cbptf2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptf2.SelectedIndexChanged
        SetMatFrentes()
    End Sub

    Private Sub cbptf3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptf3.SelectedIndexChanged
        SetMatFrentes()
    End Sub

    Private Sub cbptf4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbptf4.SelectedIndexChanged
        SetMatFrentes()
    End Sub

#End Region


End Class
End Namespace
