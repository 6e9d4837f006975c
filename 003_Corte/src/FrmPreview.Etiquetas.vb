' Prints cutting-label sheets and switches the cut-plan view between a single sheet and a multi
' view. The label button first loads the default label template and its items from the database
' into shared fields. It then shows a print preview and, if confirmed, prints to the chosen
' printer. Page output comes from pdEtiquetas_PrintPageCorte, which shares the cursor fields that
' this code zeroes before the preview, before the real print and afterwards. The paint and
' multi-view handlers use flagMultiView to decide whether Panel1 shows the single drawing from
' DrawViewerCorte.
Imports System.IO
Imports System.Drawing.Printing
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        ' The answer sets tipoPrint to 1 for every used material or 0 for only the selected one,
        ' before any page is rendered.
        If MsgBox("Imprimir as etiquetas de todos os materiais?" & vbCrLf & vbCrLf &
                       "Sim >>> Imprime etiquetas de todos materiais utilizados." & vbCrLf &
                       "Não >>> Imprime etiquetas somente do material selecionado", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            tipoPrint = 1
        Else
            tipoPrint = 0
        End If

        GPRINT = New Graficos
        GPRINT.ListaMateriais = xListaMateriais
        ' These cursor fields are shared with the PrintPage handler. Both the preview and the real
        ' print start from these zeroed values.
        LinhaAtual = 0
        printpages = 0
        paginaatual = 1
        soma = False
        IndiceAtual = 0
        PosLoopIdsViewer = 0
        EtiCountViewer = 0
        EtiCCur = 0
        p = 0
        Dim z As New FrmPrint With {
            .Text = "Etiquetas"
        }
        Dim pdEtiquetas As New Printing.PrintDocument()
        ' The PrintPage handler is called once per page, first by the preview control and again by
        ' Print.
        AddHandler pdEtiquetas.PrintPage, AddressOf pdEtiquetas_PrintPageCorte
        Try
            ' Curr is cleared so the check after the loop can tell whether any template was marked
            ' as default.
            Curr = Nothing
            conexão.Close()
            conexão.Open()
            Dim sql As String = "SELECT * FROM etiquetas"
            Dim comando3 As SqlCommand = conexão.CreateCommand
            comando3.CommandText = sql
            Dim rdr3 As SqlDataReader = comando3.ExecuteReader
            If rdr3.HasRows = True Then
                While rdr3.Read
                    ' Column 12 marks the default template. The first row whose column 12 is
                    ' non-null and equal to 1 wins, and Exit While stops at it.
                    If Not IsDBNull(rdr3(12)) Then
                        If rdr3(12) = 1 Then
                            lbId = rdr3(0)
                            LbModelo = rdr3(1).ToString
                            eCodigo = lbId
                            ' Each dimension is divided by 10 and then by 0.254, which is about a
                            ' 0.3937 factor. For example, 2100 becomes 210 and then about 826.8.
                            txtLargFolha = CSng(rdr3(2) / 10 / 0.254)
                            txtAltFolha = CSng(rdr3(3) / 10 / 0.254)
                            txtLargEtiq = CSng(rdr3(4) / 10 / 0.254)
                            txtAltEtiq = CSng(rdr3(5) / 10 / 0.254)
                            ' The raw label width and height are also kept unconverted, beside the
                            ' converted ones.
                            txtLarEtiTemp = rdr3(4)
                            txtAltEtiTemp = rdr3(5)
                            txtMargSup = CSng(rdr3(6) / 10 / 0.254)
                            txtMargInf = CSng(rdr3(7) / 10 / 0.254)
                            txtSepHoriz = CSng(rdr3(8) / 10 / 0.254)
                            txtSepVert = CSng(rdr3(9) / 10 / 0.254)
                            txtQtdLinhas = rdr3(10)
                            txtQtdColunas = rdr3(11)
                            Curr = (rdr3(12))
                            Exit While
                        End If
                    End If
                End While
            End If
            If Curr = Nothing Then
                MsgBox("Não há modelo de etiqueta definida como padrão! " & vbCrLf &
                              "Vá nas configurações de etiquetas e marque algum modelo como padrão.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Leitura de modelos de Etiquetas")
            Exit Sub
        End Try
        conexão.Close()

        ' Labels per sheet. For example, 3 columns and 10 rows give 30.
        quantPages = txtQtdColunas * txtQtdLinhas
        ' Room for indexes 0 to 100, each with 9 fields (0 to 8), filled from index 0 on every run.
        ReDim retangulo(100, 8)
        ' ind counts the items stored for the template and is the next free row of retangulo.
        ind = 0

        Try
            conexão.Close()
            conexão.Open()
            Dim sql As String = "SELECT * FROM etiquetas_itens"
            Dim comando3 As SqlCommand = conexão.CreateCommand
            comando3.CommandText = sql
            Dim rdr3 As SqlDataReader = comando3.ExecuteReader
            If rdr3.HasRows = True Then
                While rdr3.Read
                    ' Every item row is read, and only those whose first column equals the default
                    ' template id are kept.
                    If rdr3(0) = eCodigo Then
                        retangulo(ind, 0) = rdr3(1).ToString
                        retangulo(ind, 1) = rdr3(2).ToString
                        retangulo(ind, 2) = rdr3(3).ToString
                        retangulo(ind, 3) = rdr3(4).ToString
                        retangulo(ind, 4) = rdr3(5).ToString
                        retangulo(ind, 5) = rdr3(6).ToString
                        retangulo(ind, 6) = rdr3(7).ToString

                        ' Column 8 is copied only when the table has it and it holds a non-blank
                        ' value. Otherwise field 7 keeps the ReDim default.
                        If rdr3.FieldCount > 8 Then
                            If Not IsDBNull(rdr3(8)) Then
                                If Trim(rdr3(8)) <> Nothing Then
                                    retangulo(ind, 7) = rdr3(8)
                                End If
                            End If
                        End If

                        ' Field 8 becomes column 9 when it is present, non-null and non-blank. In
                        ' every other case it is set to 0.
                        If rdr3.FieldCount > 9 Then
                            If Not IsDBNull(rdr3(9)) Then
                                If Not Trim(rdr3(9)) = Nothing Then
                                    retangulo(ind, 8) = rdr3(9)
                                Else
                                    retangulo(ind, 8) = 0
                                End If
                            Else
                                retangulo(ind, 8) = 0
                            End If
                        Else
                            retangulo(ind, 8) = 0
                        End If

                        ind += 1
                    End If
                End While
            End If
            conexão.Close()
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Leitura dos itens do modelo")
            Exit Sub
        End Try

        ' The custom PaperSize assigned next replaces this size, built from the converted sheet
        ' width and height. PaperSize takes hundredths of an inch.
        pdEtiquetas.DefaultPageSettings.PaperSize.RawKind = 49
        pdEtiquetas.DefaultPageSettings.PaperSize =
                                New Drawing.Printing.PaperSize("Etiquetas", txtLargFolha, txtAltFolha)
        ' With all margins at zero, the printable area starts at the sheet edge.
        pdEtiquetas.DefaultPageSettings.Margins.Top = 0
        pdEtiquetas.DefaultPageSettings.Margins.Bottom = 0
        pdEtiquetas.DefaultPageSettings.Margins.Left = 0
        pdEtiquetas.DefaultPageSettings.Margins.Right = 0

        pdEtiquetas.DocumentName = "Etiquetas"
        z.PrintPreviewControl1.Document = pdEtiquetas
        ' The preview runs the PrintPage handler and moves the shared cursors. That is why they
        ' are zeroed again below.
        Dim result As DialogResult = z.ShowDialog()

        LinhaAtual = 0
        printpages = 0
        paginaatual = 1
        soma = False
        IndiceAtual = 0
        PosLoopIdsViewer = 0
        EtiCountViewer = 0
        EtiCCur = 0
        p = 0
        If result = Windows.Forms.DialogResult.OK Then
            LinhaAtual = 0
            printpages = 0
            paginaatual = 1
            soma = False
            IndiceAtual = 0
            PosLoopIdsViewer = 0
            EtiCountViewer = 0
            EtiCCur = 0
            p = 0


            ' flagRetEti stays True only while the real print runs, so shared code can tell it
            ' apart from the preview.
            flagRetEti = True
            pdEtiquetas.DocumentName = "Etiquetas"
            ' With printlocal 1, a print.dat file in Dir holds the printer name, with CR and LF
            ' removed. Without the file, or when printlocal differs, the "printereti" setting is
            ' used if it is not empty. Otherwise the default printer stays.
            If printlocal = 1 Then
                If File.Exists(Dir & "print.dat") Then
                    Dim srReader As New StreamReader(Dir & "print.dat")
                    Dim printername As String = srReader.ReadToEnd
                    printername = printername.Replace(vbCr, "").Replace(vbLf, "")
                    srReader.Close()
                    pdEtiquetas.PrinterSettings.PrinterName = printername
                Else
                    If GetDesconto("printereti") <> "" Then pdEtiquetas.PrinterSettings.PrinterName = GetDesconto("printereti")
                End If
            Else
                If GetDesconto("printereti") <> "" Then pdEtiquetas.PrinterSettings.PrinterName = GetDesconto("printereti")
            End If
            ' StandardPrintController prints without the progress dialog that PrintDocument shows
            ' by default.
            pdEtiquetas.PrintController = New StandardPrintController
            pdEtiquetas.Print()
            flagRetEti = False
        End If

        ' The cursors are zeroed whatever the dialog result, so the next preview starts clean.
        LinhaAtual = 0
        printpages = 0
        paginaatual = 1
        soma = False
        IndiceAtual = 0
        PosLoopIdsViewer = 0
        EtiCountViewer = 0
        EtiCCur = 0
        p = 0
    End Sub

    ''' <summary>
    ''' Repaints redraw the single chapa view only. In multi view, Panel1 content comes from
    ''' DrawMultiViewCorte instead.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        If Not flagMultiView Then 'SE NÃO É MULTI VIEW...
            DrawViewerCorte(ixch, ToolCbxChapas.SelectedItem, flagSeq, Panel1, False)
        End If
    End Sub

    Private Sub btnMultiView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiView.Click
        ' Entering multi view disables page navigation and sequence, because they apply to the
        ' single view. It also swaps the GrCortes group for GrInfo.
        If Not flagMultiView Then 'SE NÃO ESTIVER NO MULTI VIEW, MUDA PARA
            flagMultiView = True
            btnProxima.Enabled = False
            btnAnterior.Enabled = False
            btnSequencia.Enabled = False
            GrInfo.Visible = True
            GrCortes.Visible = False
            flagDtvCortes = False
            DrawMultiViewCorte()
        Else
            ' Leaving multi view removes Panel1's child controls before the single view is redrawn
            ' for the current chapa.
            Panel1.Controls.Clear()
            flagMultiView = False
            btnProxima.Enabled = True
            btnAnterior.Enabled = True
            btnSequencia.Enabled = True
            DrawViewerCorte(ixch, ToolCbxChapas.SelectedItem, flagSeq, Panel1, False)
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click


    End Sub
End Class
