' Handles the export and exit buttons of the report form, and refreshes freight and discount. The
' export button asks FrmTipoExport for a choice. It then either opens the parts listing or writes
' the active tab's grid to a semicolon-separated file and opens that file. Leaving deletes the
' order's Temp rows and then disposes the form. The budget button reopens frmOrc and afterwards
' recomputes freight, discount, final value and costs, in that order.
Imports System.Data.SqlClient
Imports System.IO
Imports Orcamento.ListagemPecas
Imports Orcamento.Arquivos_do_Projeto

Namespace Relatorios
Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Either opens the parts listing or writes the current tab's grid to
    ''' listasprojetos\&lt;project&gt;-&lt;report&gt;.csv (the folder is made when missing) and opens
    ''' it. An existing file of that name is overwritten. A file locked by another program ends in
    ''' the error message.
    ''' </summary>
    Private Sub ToolBtnExportar_Click(sender As Object, e As EventArgs) Handles ToolBtnExportar.Click
        ' The dialog is modal, so tipo and DialogResult are read only after the user closes it; it
        ' is disposed after the branch below, whichever choice was made.
        Dim frmT As New FrmTipoExport
        frmT.ShowDialog()

        ' Any result other than OK skips both kinds of export.
        If frmT.DialogResult = Windows.Forms.DialogResult.OK Then

            ' tipo 1 is set by the parts button; any other value, including the default 0, goes to
            ' the CSV export.
            If frmT.tipo = 1 Then
                'listagem
                Dim Listagem As New TelaListagem(doc, conexão)
                Listagem.tipo = 1
                Listagem.ShowDialog()
            Else
                ' CreateDirectory does nothing when the folder already exists, so calling it
                ' before every export costs only the check.
                Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\listasprojetos\")
                ' tab picks the grid: 0 DtvResumo, 1 DtvServicos, 2 DtvMod, 3 DtvListaPecas, 4
                ' DtvCustos; any other value writes no file and shows no message.
                Select Case tab
                    Case 0
                        ' An empty grid gives a warning instead of an empty file, and any earlier
                        ' file with that name is left as it was.
                        If DtvResumo.Rows.Count > 0 Then
                            Try
                                Using csv = New StreamWriter(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                For Each row As DataGridViewRow In DtvResumo.Rows
                                    ' Fields are joined with ';' and every dot in columns 2 to 4
                                    ' becomes a comma, so 12.5 is written as 12,5 for spreadsheets
                                    ' that use comma decimals; columns 0 and 1 keep their dots.
                                    csv.WriteLine(Trim(row.Cells(0).Value) + ";" + Trim(row.Cells(1).Value) + ";" + Trim(row.Cells(2).Value).Replace(".", ",") + ";" + Trim(row.Cells(3).Value).Replace(".", ",") + ";" + Trim(row.Cells(4).Value).Replace(".", ","))
                                Next
                                csv.Close()
                                End Using
                                ' The success message is modal, so the file opens only after the
                                ' user dismisses it.
                                MsgBox("Arquivo gerado com sucesso!" + vbCrLf + My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv", vbInformation)
                                ' The file is opened only when it exists at the same path that was
                                ' just written.
                                If File.Exists(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv") Then
                                    Process.Start(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                End If
                            Catch ex As Exception
                                ' Errors from creating, writing or opening the file all end here;
                                ' a failure in Process.Start arrives after the success message has
                                ' already been shown.
                                MsgBox(ex.Message, vbCritical)
                            End Try
                        Else
                            MsgBox("Nenhum Item na lista!", vbExclamation)
                        End If
                    Case 1
                        ' Same layout and dot-to-comma conversion as the tab 0 export, read from
                        ' DtvServicos.
                        If DtvServicos.Rows.Count > 0 Then
                            Try
                                Using csv = New StreamWriter(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                For Each row As DataGridViewRow In DtvServicos.Rows
                                    csv.WriteLine(Trim(row.Cells(0).Value) + ";" + Trim(row.Cells(1).Value) + ";" + Trim(row.Cells(2).Value).Replace(".", ",") + ";" + Trim(row.Cells(3).Value).Replace(".", ",") + ";" + Trim(row.Cells(4).Value).Replace(".", ","))
                                Next
                                csv.Close()
                                End Using
                                MsgBox("Arquivo gerado com sucesso!" + vbCrLf + My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv", vbInformation)
                                If File.Exists(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv") Then
                                    Process.Start(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, vbCritical)
                            End Try
                        Else
                            MsgBox("Nenhum Item na lista!", vbExclamation)
                        End If
                    Case 2
                        If DtvMod.Rows.Count > 0 Then
                            ' LinhaVetor is where the scan of ListaPecasTemp starts, and it is
                            ' reset to 0 before the module rows are walked.
                            LinhaVetor = 0
                            Try
                                Using csv = New StreamWriter(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                For Each row As DataGridViewRow In DtvMod.Rows
                                    ' ListaPecasTemp is refilled for each module code before its
                                    ' items are written. Only items whose CodModulo equals that
                                    ' code make a line, so one grid row can give zero or many
                                    ' lines.
                                    PreencherListaPecasTemp(row.Cells(0).Value)
                                    For i As Integer = LinhaVetor To ListaPecasTemp.Count - 1
                                        If ListaPecasTemp(i).CodModulo = row.Cells(0).Value Then
                                            ' Each line is module code; CodMat; DescriMat;
                                            ' Quantidade; Unidades; Valor, with the dot-to-comma
                                            ' change only on quantity and value.
                                            csv.WriteLine(Trim(row.Cells(0).Value) + ";" + Trim(ListaPecasTemp(i).CodMat) + ";" + Trim(ListaPecasTemp(i).DescriMat) + ";" + Trim(ListaPecasTemp(i).Quantidade).Replace(".", ",") + ";" + Trim(ListaPecasTemp(i).Unidades) + ";" + Trim(ListaPecasTemp(i).Valor).Replace(".", ","))
                                        End If
                                    Next

                                Next
                                csv.Close()
                                End Using
                                MsgBox("Arquivo gerado com sucesso!" + vbCrLf + My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv", vbInformation)
                                If File.Exists(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv") Then
                                    Process.Start(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, vbCritical)
                            End Try
                        Else
                            MsgBox("Nenhum Item na lista!", vbExclamation)
                        End If
                    Case 3
                        If DtvListaPecas.Rows.Count > 0 Then
                            Try
                                Using csv = New StreamWriter(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                For Each row As DataGridViewRow In DtvListaPecas.Rows
                                    ' Cell 6 is skipped. Cells 0 to 3 go out as text, and cells 4,
                                    ' 5 and 7 to 13 get the dot-to-comma change, giving 13 fields
                                    ' per line.
                                    csv.WriteLine(Trim(row.Cells(0).Value) + ";" + Trim(row.Cells(1).Value) + ";" + Trim(row.Cells(2).Value) + ";" + Trim(row.Cells(3).Value) + ";" + Trim(row.Cells(4).Value).Replace(".", ",") + ";" + Trim(row.Cells(5).Value).Replace(".", ",") + ";" + Trim(row.Cells(7).Value).Replace(".", ",") + ";" + Trim(row.Cells(8).Value).Replace(".", ",") + ";" + Trim(row.Cells(9).Value).Replace(".", ",") + ";" + Trim(row.Cells(10).Value).Replace(".", ",") + ";" + Trim(row.Cells(11).Value).Replace(".", ",") + ";" + Trim(row.Cells(12).Value).Replace(".", ",") + ";" + Trim(row.Cells(13).Value).Replace(".", ","))
                                Next
                                csv.Close()
                                End Using
                                MsgBox("Arquivo gerado com sucesso!" + vbCrLf + My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv", vbInformation)
                                If File.Exists(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv") Then
                                    Process.Start(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, vbCritical)
                            End Try
                        Else
                            MsgBox("Nenhum Item na lista!", vbExclamation)
                        End If
                    Case 4
                        If DtvCustos.Rows.Count > 0 Then
                            Try
                                Using csv = New StreamWriter(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                For Each row As DataGridViewRow In DtvCustos.Rows
                                    ' Cell 1 is skipped. Cell 4 is converted with CDbl and written
                                    ' with two decimals and no grouping in the current culture, so
                                    ' 1234.5 becomes R$ 1234,50 under a comma-decimal culture or
                                    ' R$ 1234.50 otherwise. A value CDbl cannot convert throws,
                                    ' leaving the lines already written, and goes to the catch
                                    ' below.
                                    csv.WriteLine(Trim(row.Cells(0).Value) + ";" + Trim(row.Cells(2).Value) + ";" + Trim(row.Cells(3).Value) + ";R$ " + CDbl(row.Cells(4).Value).ToString("0.00"))
                                Next
                                csv.Close()
                                End Using
                                MsgBox("Arquivo gerado com sucesso!" + vbCrLf + My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv", vbInformation)
                                If File.Exists(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv") Then
                                    Process.Start(My.Application.Info.DirectoryPath + "\listasprojetos\" + lbProjeto.Text + "-" + lbRelatório.Text + ".csv")
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, vbCritical)
                            End Try
                        Else
                            MsgBox("Nenhum Item na lista!", vbExclamation)
                        End If
                End Select
            End If

        End If
        ' Disposing the dialog also fires its Disposed handler, which releases the two button
        ' images.
        frmT.Dispose()
    End Sub

    Private Sub ToolBtnSair_Click(sender As Object, e As EventArgs) Handles ToolBtnSair.Click
        ' Calling Close before Open lets Open succeed whether the shared connection was left open
        ' or closed, because Close on a closed SqlConnection does nothing.
        Try
            conexão.Close()
            conexão.Open()
            Dim deleteT As String = "DELETE FROM Temp WHERE Codigo=@Codigo"
            Dim comando5 As New SqlCommand(deleteT, conexão)
            ' Removes every Temp row whose Codigo equals the order text in TxtPedido.
            comando5.Parameters.AddWithValue("@Codigo", TxtPedido.Text)
            Dim resultado5 As Integer = comando5.ExecuteNonQuery()
            conexão.Close()
        Catch ex As Exception

        End Try
        ' Any database error is swallowed above, so the form is disposed whether or not the Temp
        ' rows were deleted.
        Dispose()
    End Sub


    ''' <summary>
    ''' frmOrc is modal, so the refresh runs only after it closes. Freight and discount are set
    ''' first, then CalcularValorFinal and PreencherCustos run.
    ''' </summary>
    Private Sub ToolBtnOrcamento_Click(sender As Object, e As EventArgs) Handles ToolBtnOrcamento.Click
        frmOrc.ShowDialog()
        PreencherFrete(arqfrete)
        CalcularValorFinal()
        PreencherCustos()
    End Sub
    ''' <summary>
    ''' info holds distance;trips;discount; for example, 120;2;5 gives Distancia 120, NumFretes 2
    ''' and PercDesconto 5. The string is saved with CriarInfo under frete in both branches. Fewer
    ''' than three fields throw IndexOutOfRangeException, and non-numeric parts fail in the
    ''' conversions.
    ''' </summary>
    Private Sub PreencherFrete(info As String)
        Dim conteudo As String = Nothing
        ' VB compares Nothing to a string as if it were empty, so a Nothing, empty or all-blank
        ' info takes the defaults 0;1;0, which are also written back to arqfrete.
        If Trim(info) = Nothing Then
            conteudo = conteudo & "0" & ";" & "1" & ";" & "0"
            CriarInfo("frete", conteudo)
            Distancia = 0
            NumFretes = 1
            PercDesconto = 0
            arqfrete = conteudo
        Else
            'Abrir info.Frete 
            '(krm)distancia; ida e volta; desconto
            CriarInfo("frete", info)
            Dim dimmed = info.Split(";")
            Distancia = dimmed(0)
            NumFretes = CInt(dimmed(1))
            PercDesconto = CSng(dimmed(2))
        End If

        ' A discount above the limit in desconto is refused and set to zero before the totals are
        ' worked out, so it never reaches TotalDescontoProjeto.
        If PercDesconto > desconto Then
            MsgBox("Desconto máximo até: " & desconto & " %", vbExclamation)
            LbDescontoProjeto.Text = "R$ " & 0 & " (0%)"
            PercDesconto = 0
        End If
        TotalDescontoProjeto = CalcPercentual(ValorTotal, PercDesconto)
        LbDescontoProjeto.Text = "R$ " & TotalDescontoProjeto & " (" & PercDesconto & "%)"
        ' Freight is rate times distance times trips; for example, frete 2.5 with Distancia 120
        ' and NumFretes 2 gives 600.
        Totalfrete = frete * Distancia * NumFretes
        LbFrete.Text = Totalfrete
    End Sub
End Class
End Namespace
