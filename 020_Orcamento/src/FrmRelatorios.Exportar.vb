' Handles the export button of the reports form. A modal choice dialog decides whether to open the
' parts listing screen or to write the grid of the active tab to a CSV file. For the CSV path, the
' shared field tab selects one of six grids, and each grid row becomes a semicolon-separated line
' whose numeric columns get decimal commas. Every case writes to one path built from the
' application folder, the project label and the report label, then shows that path and opens the
' file with its associated program. In case 1, each module row first refills the shared
' ListaPecasTemp list through PreencherListaPecasTemp, and the matching parts are then written.
Imports Orcamento.ListagemPecas
Imports Orcamento.ListagemPecas.TelaListagem
Imports System.Data.OleDb
Imports System.IO
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class FrmRelatorios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog is shown modally first because its DialogResult and its tipo field are read only
    ''' after it closes; a cancelled dialog ends the handler with no file written.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click

        Dim tipoexport As New FrmTipoExport

        tipoexport.ShowDialog()

        If tipoexport.DialogResult = Windows.Forms.DialogResult.OK Then

            ' Choice 1 opens the parts listing screen with its own tipo set to 1 and returns
            ' before tab is read, so no CSV is written in that case whatever tab is active.
            If tipoexport.tipo = 1 Then
                Dim tela As New ListagemPecas.TelaListagem
                tela.tipo = 1
                tela.ShowDialog()
                Exit Sub
            End If


            ' Any other choice exports the grid of the active tab; a tab value outside 0 to 5
            ' matches no case and the handler ends with no message.
            Select Case tab
                Case 0 ' resumo

                    ' An empty grid stops here with a warning before any StreamWriter is created,
                    ' so an earlier file at the same path is left as it was.
                    If DtvResumo.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else

                        Try

                            ' The StreamWriter replaces any file of the same name; for project
                            ' "P01" and report "Resumo" the target is the application folder plus
                            ' \listasprojetos\P01-Resumo.csv. If the listasprojetos folder does
                            ' not exist, the constructor throws and the Catch shows the message.
                            Using Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvResumo.Rows
                                ' Five fields per line. Trim turns an empty (Nothing) cell into an
                                ' empty string, and cells 2 to 4 have every dot replaced by a
                                ' comma, so "3.75" is written as "3,75" while fields stay split by
                                ' ";".
                                Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(linha.Cells(1).Value) & ";" & Trim(linha.Cells(2).Value).Replace(".", ",") & ";" & Trim(linha.Cells(3).Value).Replace(".", ",") & ";" & Trim(linha.Cells(4).Value).Replace(".", ","))
                            Next

                            Arquivo.Close()
                            End Using

                            ' The message repeats the same concatenated path, so any change to the
                            ' file name must be made in the constructor, here and in the
                            ' Process.Start line alike.
                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            ' Process.Start opens the file with the program Windows associates
                            ' with .csv; it runs only after the writer has been closed, so the
                            ' written lines are flushed before that program reads them.
                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            ' Any exception from creating, writing or opening the file is shown as
                            ' a critical message box instead of propagating out of the handler.
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If


                ' This case writes one line per matching part rather than one per grid row, so the
                ' file can have more or fewer lines than the grid.
                Case 1 'ModulosTotais



                    If DtvMod.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        ' The part scan below starts at LinhaVetor, which is reset to zero before
                        ' the first module row is processed.
                        LinhaVetor = 0
                        Try

                            Using Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvMod.Rows
                                ' The list is refilled for this row's module code before the scan
                                ' reads ListaPecasTemp, so these two steps must stay in this
                                ' order.
                                PreencherListaPecasTemp(linha.Cells(0).Value)

                                For i As Integer = LinhaVetor To ListaPecasTemp.Count - 1
                                    ' Only parts whose CodModulo equals the row's module code are
                                    ' written; a module with no matching part adds no line to the
                                    ' file.
                                    If ListaPecasTemp(i).CodModulo = linha.Cells(0).Value Then
                                        ' Each line starts with the module code, followed by that
                                        ' part's fields. Quantidade and Valor have their dots
                                        ' turned into commas.
                                        Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(ListaPecasTemp(i).CodMat) & ";" & Trim(ListaPecasTemp(i).DescriMat) & ";" & Trim(ListaPecasTemp(i).Quantidade).Replace(".", ",") & ";" & Trim(ListaPecasTemp(i).Unidades) & ";" & Trim(ListaPecasTemp(i).Valor).Replace(".", ","))
                                    End If
                                Next
                            Next

                            Arquivo.Close()
                            End Using

                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If


                ' Cases 2 to 5 create the writer with Dim instead of Using and rely on the
                ' explicit Close after the loop to flush and release the file.
                Case 2 'Chapas



                    If DtvChapas.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else

                        Try

                            Dim Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvChapas.Rows
                                ' Eight fields per line: cells 0 to 3 go out as trimmed text and
                                ' cells 4 to 7 get decimal commas, so "1.83" becomes "1,83".
                                Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(linha.Cells(1).Value) & ";" & Trim(linha.Cells(2).Value) & ";" & Trim(linha.Cells(3).Value) & ";" & Trim(linha.Cells(4).Value).Replace(".", ",") & ";" & Trim(linha.Cells(5).Value).Replace(".", ",") & ";" & Trim(linha.Cells(6).Value).Replace(".", ",") & ";" & Trim(linha.Cells(7).Value).Replace(".", ","))
                            Next

                            ' Close must come before Process.Start below, otherwise buffered lines
                            ' may not yet be on disk when the file is opened.
                            Arquivo.Close()

                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If

                Case 3 'fitas



                    If DtvFitas.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else

                        Try

                            Dim Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvFitas.Rows
                                ' Six fields per line; only cells 4 and 5 have their dots turned
                                ' into commas.
                                Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(linha.Cells(1).Value) & ";" & Trim(linha.Cells(2).Value) & ";" & Trim(linha.Cells(3).Value) & ";" & Trim(linha.Cells(4).Value).Replace(".", ",") & ";" & Trim(linha.Cells(5).Value).Replace(".", ","))
                            Next

                            ' Closing here flushes the buffer before the success message and
                            ' before the file is opened.
                            Arquivo.Close()

                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If



                Case 4 'revestimentos


                    If DtvRevestimentos.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else

                        Try

                            Dim Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvRevestimentos.Rows
                                ' Same eight-field layout as case 2, with dots replaced in cells 4
                                ' to 7.
                                Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(linha.Cells(1).Value) & ";" & Trim(linha.Cells(2).Value) & ";" & Trim(linha.Cells(3).Value) & ";" & Trim(linha.Cells(4).Value).Replace(".", ",") & ";" & Trim(linha.Cells(5).Value).Replace(".", ",") & ";" & Trim(linha.Cells(6).Value).Replace(".", ",") & ";" & Trim(linha.Cells(7).Value).Replace(".", ","))
                            Next

                            ' Closing here flushes the buffer before the success message and
                            ' before the file is opened.
                            Arquivo.Close()

                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If

                Case 5 ' acessorios


                    If DtvAcessorios.Rows.Count <= 0 Then
                        MsgBox("Nenhum Item na lista!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else

                        Try

                            Dim Arquivo As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")
                            For Each linha As DataGridViewRow In DtvAcessorios.Rows
                                ' Six fields per line with dots replaced in cells 4 and 5, the
                                ' same layout as case 3.
                                Arquivo.WriteLine(Trim(linha.Cells(0).Value) & ";" & Trim(linha.Cells(1).Value) & ";" & Trim(linha.Cells(2).Value) & ";" & Trim(linha.Cells(3).Value) & ";" & Trim(linha.Cells(4).Value).Replace(".", ",") & ";" & Trim(linha.Cells(5).Value).Replace(".", ","))
                            Next

                            ' Closing here flushes the buffer before the success message and
                            ' before the file is opened.
                            Arquivo.Close()

                            MsgBox("Arquivo gerado com sucesso!" & vbNewLine & My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv", MsgBoxStyle.Information)

                            ' All six cases open the same file name, so exporting another tab
                            ' without changing the report label replaces the previous export.
                            If File.Exists(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv") = True Then Process.Start(My.Application.Info.DirectoryPath & "\listasprojetos\" & lbProjeto.Text & "-" & lbRelatório.Text & ".csv")

                        Catch ex As Exception
                            ' As in the other cases, the error text is shown and nothing is
                            ' rethrown, so a failed export leaves the form open for another
                            ' attempt.
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If

            End Select

        End If

    End Sub


End Class
