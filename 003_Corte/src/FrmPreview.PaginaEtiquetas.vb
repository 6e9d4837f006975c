' Draws one page of labels for cut pieces each time it is called as a PrintPage handler, and sets
' HasMorePages when labels remain. When tipoPrint is 1 the sheets come from Globals.xListaChapas;
' otherwise they come from Globals.xIDsViewers. Either way, the sheet's matching pieces in
' Globals.xListaPedacos get one label per grid cell, repeated for every copy of the sheet. What
' goes on a label comes from the layout table retangulo, whose rows place texts, piece graphics,
' images and barcodes at offsets inside the cell. The cursors PosLoopIdsViewer, EtiCCur and
' IndiceAtual are not locals and bcoffset is Static, so each new call resumes its loops where the
' previous page stopped.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class FrmPreview
    Inherits Form

    ''' <summary>
    ''' The signature matches a PrintPageEventHandler. linha, coluna and posicaoX are locals
    ''' starting at 1, 1 and 0, so every page begins filling at its top-left cell with an empty
    ''' label count.
    ''' </summary>
    Public Sub pdEtiquetas_PrintPageCorte(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim fonte As Font
        Dim posicaoX As Integer = 0
        Dim linha As Integer = 1
        Dim coluna As Integer = 1
        Dim caneta As New System.Drawing.Pen(Drawing.Color.Black, 1)
        Dim PosLoopIds As String
        Dim RefName As String
        Dim RetX, RetY, RetW, RetH As Object
        Dim strRetFont() As String
        ' x and F keep the row height and width as read from retangulo, before ConverterMedidas
        ' runs, and they size the barcode bitmap.
        Dim x, F As Object
        Dim fonteBar As Font
        Dim RefValue As String
        ' These three flags are set only by a graficos row that carries options. Because they are
        ' declared outside the loops, a later graficos row without options reuses the values last
        ' read during this call.
        Dim flagGrafico As Boolean = False
        Dim flagQuebralinha As Boolean = False
        Dim flagQuebraPalavra As Boolean = False
        Dim destino As Rectangle
        Dim ImageRectangle As Rectangle

        Dim retImg As Rectangle
        ' Top-left corner of the current label cell on the page, moved by one grid step per drawn
        ' label.
        Dim xEtiq As Object = 0
        Dim yEtiq As Object = 0
        ' True once a label has been drawn in the current cell, which tells the grid loops to step
        ' to the next cell. While it is False the same cell is reused, so when a copy runs out of
        ' pieces the next copy fills the cell left empty.
        Dim execCont As Boolean = True
        ' Static, so it survives between page calls. It holds the additional-label offset being
        ' printed for the current piece and is matched against column 8 of retangulo.
        Static bcoffset As Integer = 0
        Try
            ' tipoPrint 1 takes sheets from xListaChapas and supports additional labels through
            ' bcoffset. The Else branch lays out xIDsViewers the same way but without them.
            If tipoPrint = 1 Then
                ' Only the first page resets the start position and bcoffset. Later pages keep
                ' bcoffset, so a piece whose extra labels are split by a page break continues with
                ' its next offset.
                If Globals.printpages > 1 Then
                Else
                    ' txtMargInf serves as the x start and txtMargSup as the y start, the same
                    ' values used below for column 1 and row 1.
                    xEtiq = (txtMargInf)
                    yEtiq = (txtMargSup)
                    bcoffset = 0
                End If
                ' Starting at the current PosLoopIdsViewer resumes the sheet that was being
                ' printed when the previous page ended. When this loop finishes, the method
                ' returns without setting HasMorePages, which ends the print job.
                For PosLoopIdsViewer = PosLoopIdsViewer To Globals.xListaChapas.Count - 1
                    If Globals.xListaChapas(PosLoopIdsViewer).Codigo <> Nothing Then
                        Dim objMaterial As Material
                        objMaterial = Globals.xListaMateriais.Find(Function(M As Material) M.Codigo = Globals.xListaChapas(PosLoopIdsViewer).Codigo)
                        ' Sheets whose material Tipo is 5, 6, 7 or 8 produce no labels. A code
                        ' with no entry in xListaMateriais is still printed.
                        If Not IsNothing(objMaterial) AndAlso (objMaterial.Tipo = 5 Or objMaterial.Tipo = 6 Or objMaterial.Tipo = 7 Or objMaterial.Tipo = 8) Then
                            Continue For
                        End If

                        ' These values are stored in members rather than locals, so they stay set
                        ' for other members while this sheet's labels are drawn.
                        EtiCod = Globals.xListaChapas(PosLoopIdsViewer).Codigo
                        EtiMaterial = Globals.xListaChapas(PosLoopIdsViewer).Descricao
                        EtiBase = Globals.xListaChapas(PosLoopIdsViewer).Base
                        EtiAltura = Globals.xListaChapas(PosLoopIdsViewer).Altura

                        ' Duplicatas below 1 still gives one copy. For example, 0 gives 1 pass
                        ' over the sheet's pieces and 3 gives 3.
                        If Globals.xListaChapas(PosLoopIdsViewer).Duplicatas < 1 Then
                            EtiCountViewer = 1
                        Else
                            EtiCountViewer = Globals.xListaChapas(PosLoopIdsViewer).Duplicatas
                        End If

                        ' EtiCCur is not reset here, so a page break inside a copy resumes on that
                        ' copy. It returns to 0 only after the sheet's last copy.
                        For EtiCCur = EtiCCur To EtiCountViewer - 1

                            ' Rows and columns are 1-based; with txtQtdLinhas 3 the loop runs for
                            ' linha 1, 2 and 3.
                            While linha < txtQtdLinhas + 1
                                If execCont Then
                                    ' Example: margin 10, height 30 and spacing 5 give rows at y
                                    ' 10, 45 and 80. The step is taken only after a label was
                                    ' drawn, as tracked by execCont.
                                    If linha > 1 Then
                                        yEtiq += CInt(txtAltEtiq) + CInt(txtSepVert)
                                    Else
                                        yEtiq = CInt(txtMargSup)
                                    End If
                                End If

                                While coluna < txtQtdColunas + 1
                                    If execCont Then
                                        ' Horizontal stepping works the same way: margin 5, width
                                        ' 60 and spacing 4 give columns at x 5, 69 and 133.
                                        If coluna > 1 Then
                                            xEtiq += CInt(txtLargEtiq) + CInt(txtSepHoriz)
                                        Else
                                            xEtiq = CInt(txtMargInf)
                                        End If
                                    End If
                                    execCont = False
                                    ' The search starts at IndiceAtual, the first piece not yet
                                    ' fully labelled, so labels follow the order of the piece
                                    ' list.
                                    For i = IndiceAtual To Globals.xListaPedacos.Count - 1
                                        execCont = False
                                        ' Leftover pieces, with Id "s" or "su", are skipped unless
                                        ' Globals.printsobras is set.
                                        If (Not Globals.printsobras And (Globals.xListaPedacos(i).Id = "s" Or Globals.xListaPedacos(i).Id = "su")) Then Continue For
                                        ' A piece belongs to the sheet when its Plano matches;
                                        ' pieces with Id "0" never get a label.
                                        If Globals.xListaPedacos(i).Plano = Globals.xListaChapas(PosLoopIdsViewer).Plano And Globals.xListaPedacos(i).Id <> "0" Then
                                            Dim ponto As New Point(xEtiq, yEtiq)


                                            ' Unless flagRetEti is set, a dotted outline marks the
                                            ' label's bounds.
                                            If Not flagRetEti Then
                                                retImg = New Rectangle(xEtiq, yEtiq, txtLargEtiq, txtAltEtiq)
                                                Dim caneta2 As New Pen(Brushes.Black, 1)
                                                caneta2.DashStyle = Drawing2D.DashStyle.Dot
                                                e.Graphics.DrawRectangle(caneta2, retImg)
                                                caneta2.Dispose()
                                            End If


                                            ' Columns read: 0 id, 1 kind, 2 to 5 x, y, width and
                                            ' height, 6 the reference passed to GetValorEtiq, 7
                                            ' font or option string, 8 additional-label offset.
                                            ' Only rows whose offset equals bcoffset are drawn,
                                            ' which gives each additional label its own set of
                                            ' rows.
                                            For idxRet = 0 To retangulo.GetUpperBound(0) - 1
                                                If retangulo(idxRet, 8) = bcoffset Then
                                                    PosLoopIds = retangulo(idxRet, 0)
                                                    RefName = retangulo(idxRet, 1)
                                                    RetX = retangulo(idxRet, 2)
                                                    RetY = retangulo(idxRet, 3)
                                                    RetW = retangulo(idxRet, 4)
                                                    RetH = retangulo(idxRet, 5)
                                                    RefValue = retangulo(idxRet, 6)
                                                    x = RetH
                                                    F = RetW
                                                    ' When column 7 has content, textos rows build their
                                                    ' font from it and graficos rows read 0/1 flags from
                                                    ' fields 3, 4 and 5. An empty or DBNull column 7
                                                    ' falls back to strTag for the font, whatever the
                                                    ' kind.
                                                    If Not IsDBNull(retangulo(idxRet, 7)) AndAlso Trim(retangulo(idxRet, 7)) <> Nothing Then
                                                        If RefName <> "textos" Then
                                                            If RefName <> "graficos" Then
                                                            Else
                                                                strRetFont = retangulo(idxRet, 7).Split(";")
                                                                ' Each flag is True only when its field compares
                                                                ' equal to 1.
                                                                flagQuebralinha = If(strRetFont(3) = 1, True, False)
                                                                flagQuebraPalavra = If(strRetFont(4) = 1, True, False)
                                                                flagGrafico = If(strRetFont(5) = 1, True, False)
                                                            End If

                                                        Else
                                                            strRetFont = retangulo(idxRet, 7).Split(";")
                                                            fonte = GetFont(strRetFont)
                                                        End If
                                                    Else
                                                        strRetFont = strTag.Split(";")
                                                        fonte = GetFont(strRetFont)
                                                    End If
                                                    ' This runs after x and F were captured. The
                                                    ' placement rectangles below use RetX to RetH as
                                                    ' they stand after this call, while the barcode
                                                    ' bitmap uses the values read from the table.
                                                    ConverterMedidas(RetX, RetY, RetW, RetH)

                                                    ' Dispatch on the kind name: textos, graficos,
                                                    ' imagens or barcode. Any other kind draws nothing.
                                                    If RefName <> "textos" Then
                                                        If RefName <> "graficos" Then
                                                            If RefName <> "imagens" Then
                                                                If RefName <> "barcode" Then
                                                                Else
                                                                    ' The font size is 70% of the row height; for
                                                                    ' example, height 40 gives 28.
                                                                    fonteBar = carregaFonte("c39hrp24dhtt", CInt(x - (x * 0.3)))
                                                                    ' The text is rendered into a bitmap of the table
                                                                    ' size, and DrawImage then stretches it into
                                                                    ' ImageRectangle.
                                                                    ImageRectangle = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(RetW), CInt(RetH)))
                                                                    Dim imagemBarra As New Bitmap(CInt(F), CInt(x))
                                                                    Dim Graf As Graphics = Graphics.FromImage(imagemBarra)
                                                                    ' Nothing is drawn when the value is empty.
                                                                    ' Otherwise the value is fetched again and passed
                                                                    ' through formataCodigoBarras before being drawn
                                                                    ' with the barcode font.
                                                                    If GetValorEtiq(RefValue, i) <> Nothing Then
                                                                        Dim refCode As String
                                                                        refCode = GetValorEtiq(RefValue, i)
                                                                        refCode = formataCodigoBarras(refCode)
                                                                        Graf.DrawString(refCode, fonteBar, Brushes.Black, New Rectangle(New Point(0, 0), New Size(F, x)))
                                                                        e.Graphics.DrawImage(imagemBarra, ImageRectangle)
                                                                    End If
                                                                    ' Both objects are disposed whether or not anything
                                                                    ' was drawn, so each barcode row creates and
                                                                    ' releases one bitmap per label.
                                                                    Graf.Dispose()
                                                                    imagemBarra.Dispose()
                                                                End If

                                                            Else
                                                                Dim imge As String
                                                                ' The value is treated as a file path; a path that
                                                                ' does not exist is skipped without a message.
                                                                If GetValorEtiq(RefValue, i) <> Nothing Then
                                                                    imge = GetValorEtiq(RefValue, i)
                                                                    If File.Exists(imge) Then
                                                                        Dim Imagem As Bitmap = CType(Bitmap.FromFile(imge), Bitmap)
                                                                        ' Both sides are multiplied by the same ScaleSetImg
                                                                        ' factor, so the image keeps its aspect ratio,
                                                                        ' anchored at the row's offset inside the cell.
                                                                        ImageRectangle = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(Imagem.Width * ScaleSetImg(Imagem.Width, Imagem.Height, RetW, RetH)), CInt(Imagem.Height * ScaleSetImg(Imagem.Width, Imagem.Height, RetW, RetH))))
                                                                        e.Graphics.DrawImage(Imagem, ImageRectangle)
                                                                        ' Disposing right after drawing releases the file
                                                                        ' that Bitmap.FromFile keeps open.
                                                                        Imagem.Dispose()
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            ' Draws the piece from its base, height and four
                                                            ' edge values into the row's box, using the flags
                                                            ' read from a graficos option string.
                                                            GPRINT.DrawGraficoEtiqueta(Globals.xListaPedacos(i).Base, Globals.xListaPedacos(i).Altura, "", Globals.xListaPedacos(i).BordaS, Globals.xListaPedacos(i).BordaI, Globals.xListaPedacos(i).BordaE, Globals.xListaPedacos(i).BordaD, Brushes.White, RetW, RetH, flagQuebralinha, flagQuebraPalavra, flagGrafico, xEtiq + RetX, yEtiq + RetY, e.Graphics, False)
                                                        End If
                                                    Else
                                                        ' The text is drawn into the row's rectangle with a
                                                        ' default StringFormat, so it wraps inside that box.
                                                        destino = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(RetW), CInt(RetH)))
                                                        e.Graphics.DrawString(GetValorEtiq(RefValue, i), fonte, Brushes.Black, destino, New StringFormat())
                                                    End If
                                                End If
                                            Next

                                            ' Additional labels: with etiqadic 1 and etiqadicqtd
                                            ' above 0, the same piece stays current while bcoffset
                                            ' counts up, printing etiqadicqtd + 1 labels for it.
                                            ' For example, 2 gives offsets 0, 1 and 2, then
                                            ' bcoffset returns to 0 and IndiceAtual moves past the
                                            ' piece.
                                            If Globals.etiqadic = 1 Then
                                                If Globals.etiqadicqtd > 0 Then
                                                    If bcoffset < Globals.etiqadicqtd Then
                                                        bcoffset = bcoffset + 1
                                                    Else
                                                        bcoffset = 0
                                                        IndiceAtual = i + 1
                                                    End If
                                                Else
                                                    IndiceAtual = i + 1
                                                End If
                                            Else
                                                IndiceAtual = i + 1
                                            End If
                                            ' Marks the cell as used and counts it towards the
                                            ' page total.
                                            execCont = True
                                            posicaoX = posicaoX + 1
                                            coluna = coluna + 1
                                            ' Leaves the piece search so the next label goes into
                                            ' the following column, with a fresh search from
                                            ' IndiceAtual.
                                            GoTo imprimeEtiqueta
                                        End If
                                    Next
                                    ' Reached when no further piece of this sheet was found.
                                    ' Inside the copy loop EtiCCur is below EtiCountViewer, so
                                    ' this jump starts the next copy.
                                    If EtiCCur < EtiCountViewer Then
                                        GoTo proximaCopia
                                    End If
                                    If PosLoopIdsViewer < Globals.xListaChapas.Count Then
                                        Exit For
                                    End If
imprimeEtiqueta:
                                    ' posicaoX counts the labels placed on this page; reaching
                                    ' quantPages means the page is full.
                                    If posicaoX = quantPages Then
                                        posicaoX = 0
                                        ' Ending the call with HasMorePages set makes
                                        ' PrintDocument raise PrintPage again, and the kept
                                        ' cursors resume the loops there. paginaatual is copied to
                                        ' Globals.printpages, so the next call skips the
                                        ' first-page reset.
                                        If EtiCCur < EtiCountViewer Or PosLoopIdsViewer < Globals.xListaChapas.Count Then
                                            posicaoX = 0
                                            paginaatual = paginaatual + 1
                                            Globals.printpages = paginaatual
                                            coluna = 1
                                            linha = 1
                                            e.HasMorePages = True
                                            Exit Sub
                                        Else
                                            ' Scans the remaining pieces for one with the same
                                            ' material code to decide whether another page is
                                            ' needed.
                                            For i = IndiceAtual To Globals.xListaPedacos.Count - 1
                                                If Globals.xListaPedacos(i).Codigo = Globals.xListaChapas(PosLoopIdsViewer).Codigo And Globals.xListaPedacos(i).Id <> "0" Then
                                                    posicaoX = 0
                                                    paginaatual = paginaatual + 1
                                                    Globals.printpages = paginaatual
                                                    coluna = 1
                                                    linha = 1
                                                    e.HasMorePages = True
                                                    Exit Sub
                                                End If
                                            Next
                                        End If
                                    End If
                                End While
                                ' When a row is finished, the next row starts again at column 1.
                                coluna = 1
                                linha = linha + 1
                            End While
proximaCopia:
                            ' Each new copy scans the piece list from the start, while the grid
                            ' position carries on.
                            IndiceAtual = 0
                        Next
                        ' When the sheet is done, the copy counter and piece cursor are cleared
                        ' before the next sheet.
                        EtiCCur = 0
                        IndiceAtual = 0
                    End If
                Next
            Else
                ' Same first-page reset as the first branch; bcoffset is not touched because this
                ' branch never reads it.
                If Globals.printpages > 1 Then
                Else
                    xEtiq = (txtMargInf)
                    yEtiq = (txtMargSup)
                End If
' A label-driven loop over xIDsViewers: skipped entries jump back here, and the cursor keeps its
' value between page calls.
nextIds:
                If PosLoopIdsViewer < Globals.xIDsViewers.Count Then
                    If Globals.xIDsViewers(PosLoopIdsViewer).Codigo <> Nothing Then
                        Dim objMaterial As Material
                        objMaterial = Globals.xListaMateriais.Find(Function(M As Material) M.Codigo = Globals.xIDsViewers(PosLoopIdsViewer).Codigo)
                        ' Skipped material types advance the cursor and restart at nextIds, which
                        ' checks the bound again.
                        If Not IsNothing(objMaterial) AndAlso (objMaterial.Tipo = 5 Or objMaterial.Tipo = 6 Or objMaterial.Tipo = 7 Or objMaterial.Tipo = 8) Then
                            PosLoopIdsViewer = PosLoopIdsViewer + 1
                            GoTo nextIds
                        End If

                        EtiCod = Globals.xIDsViewers(PosLoopIdsViewer).Codigo
                        EtiMaterial = Globals.xIDsViewers(PosLoopIdsViewer).Descricao
                        EtiBase = Globals.xIDsViewers(PosLoopIdsViewer).Base
                        EtiAltura = Globals.xIDsViewers(PosLoopIdsViewer).Altura
                        If Globals.xIDsViewers(PosLoopIdsViewer).Duplicatas < 1 Then
                            EtiCountViewer = 1
                        Else
                            EtiCountViewer = Globals.xIDsViewers(PosLoopIdsViewer).Duplicatas
                        End If

                        For EtiCCur = EtiCCur To EtiCountViewer - 1
                            While linha < txtQtdLinhas + 1
                                If execCont Then
                                    If linha > 1 Then
                                        yEtiq += CInt(txtAltEtiq) + CInt(txtSepVert)
                                    Else
                                        yEtiq = CInt(txtMargSup)
                                    End If
                                End If

                                While coluna < txtQtdColunas + 1
                                    If execCont Then
                                        If coluna > 1 Then
                                            xEtiq += CInt(txtLargEtiq) + CInt(txtSepHoriz)
                                        Else
                                            xEtiq = CInt(txtMargInf)
                                        End If
                                    End If
                                    execCont = False
                                    For i = IndiceAtual To Globals.xListaPedacos.Count - 1
                                        execCont = False
                                        If (Not Globals.printsobras And (Globals.xListaPedacos(i).Id = "s" Or Globals.xListaPedacos(i).Id = "su")) Then Continue For
                                        If Globals.xListaPedacos(i).Plano = Globals.xIDsViewers(PosLoopIdsViewer).Plano And Globals.xListaPedacos(i).Id <> "0" Then
                                            ' Here the cursor moves past the piece as soon as it
                                            ' is found, so each piece gets exactly one label.
                                            IndiceAtual = i + 1
                                            Dim ponto As New Point(xEtiq, yEtiq)


                                            If Not flagRetEti Then
                                                retImg = New Rectangle(xEtiq, yEtiq, txtLargEtiq, txtAltEtiq)
                                                Dim caneta2 As New Pen(Brushes.Black, 1)
                                                caneta2.DashStyle = Drawing2D.DashStyle.Dot
                                                e.Graphics.DrawRectangle(caneta2, retImg)
                                                caneta2.Dispose()
                                            End If


                                            ' Unlike the first branch, column 8 is not consulted:
                                            ' every row with a non-empty column 0 is drawn on
                                            ' every label.
                                            For idxRet = 0 To retangulo.GetUpperBound(0) - 1
                                                If retangulo(idxRet, 0) <> Nothing Then
                                                    PosLoopIds = retangulo(idxRet, 0)
                                                    RefName = retangulo(idxRet, 1)
                                                    RetX = retangulo(idxRet, 2)
                                                    RetY = retangulo(idxRet, 3)
                                                    RetW = retangulo(idxRet, 4)
                                                    RetH = retangulo(idxRet, 5)
                                                    RefValue = retangulo(idxRet, 6)
                                                    x = RetH
                                                    F = RetW
                                                    If Not IsDBNull(retangulo(idxRet, 7)) AndAlso Trim(retangulo(idxRet, 7)) <> Nothing Then
                                                        If RefName <> "textos" Then
                                                            If RefName <> "graficos" Then
                                                            Else
                                                                strRetFont = retangulo(idxRet, 7).Split(";")
                                                                flagQuebralinha = If(strRetFont(3) = 1, True, False)
                                                                flagQuebraPalavra = If(strRetFont(4) = 1, True, False)
                                                                flagGrafico = If(strRetFont(5) = 1, True, False)
                                                            End If

                                                        Else
                                                            strRetFont = retangulo(idxRet, 7).Split(";")
                                                            fonte = GetFont(strRetFont)
                                                        End If
                                                    Else
                                                        strRetFont = strTag.Split(";")
                                                        fonte = GetFont(strRetFont)
                                                    End If
                                                    ' As in the first branch, x and F were taken before
                                                    ' this call and keep sizing the barcode bitmap.
                                                    ConverterMedidas(RetX, RetY, RetW, RetH)

                                                    If RefName <> "textos" Then
                                                        If RefName <> "graficos" Then
                                                            If RefName <> "imagens" Then
                                                                If RefName <> "barcode" Then
                                                                Else
                                                                    fonteBar = carregaFonte("c39hrp24dhtt", CInt(x - (x * 0.3)))
                                                                    ImageRectangle = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(RetW), CInt(RetH)))
                                                                    Dim imagemBarra As New Bitmap(CInt(F), CInt(x))
                                                                    Dim Graf As Graphics = Graphics.FromImage(imagemBarra)
                                                                    If GetValorEtiq(RefValue, i) <> Nothing Then
                                                                        Dim refCode As String
                                                                        refCode = GetValorEtiq(RefValue, i)
                                                                        refCode = formataCodigoBarras(refCode)
                                                                        Graf.DrawString(refCode, fonteBar, Brushes.Black, New Rectangle(New Point(0, 0), New Size(F, x)))
                                                                        e.Graphics.DrawImage(imagemBarra, ImageRectangle)
                                                                    End If
                                                                    Graf.Dispose()
                                                                    imagemBarra.Dispose()
                                                                End If

                                                            Else
                                                                Dim imge As String
                                                                If GetValorEtiq(RefValue, i) <> Nothing Then
                                                                    imge = GetValorEtiq(RefValue, i)
                                                                    If File.Exists(imge) Then
                                                                        Dim Imagem As Bitmap = CType(Bitmap.FromFile(imge), Bitmap)
                                                                        ImageRectangle = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(Imagem.Width * ScaleSetImg(Imagem.Width, Imagem.Height, RetW, RetH)), CInt(Imagem.Height * ScaleSetImg(Imagem.Width, Imagem.Height, RetW, RetH))))
                                                                        e.Graphics.DrawImage(Imagem, ImageRectangle)
                                                                        Imagem.Dispose()
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            GPRINT.DrawGraficoEtiqueta(Globals.xListaPedacos(i).Base, Globals.xListaPedacos(i).Altura, "", Globals.xListaPedacos(i).BordaS, Globals.xListaPedacos(i).BordaI, Globals.xListaPedacos(i).BordaE, Globals.xListaPedacos(i).BordaD, Brushes.White, RetW, RetH, flagQuebralinha, flagQuebraPalavra, flagGrafico, xEtiq + RetX, yEtiq + RetY, e.Graphics, False)
                                                        End If
                                                    Else
                                                        destino = New Rectangle(New Point(xEtiq + RetX, yEtiq + RetY), New Size(CInt(RetW), CInt(RetH)))
                                                        e.Graphics.DrawString(GetValorEtiq(RefValue, i), fonte, Brushes.Black, destino, New StringFormat())
                                                    End If

                                                End If
                                            Next
                                            ' The cell is used, so the next grid step advances,
                                            ' and the label counts towards the page total.
                                            execCont = True
                                            posicaoX = posicaoX + 1
                                            coluna = coluna + 1
                                            GoTo retEti
                                        End If
                                    Next
                                    ' Once the sheet's pieces run out, this jump starts the next
                                    ' copy, as in the first branch.
                                    If EtiCCur < EtiCountViewer Then
                                        GoTo proximaCopiaIds
                                    End If
                                    If PosLoopIdsViewer < Globals.xIDsViewers.Count Then
                                        Exit For
                                    End If
retEti:
                                    ' Page-full check, the same as at imprimeEtiqueta: a break
                                    ' sets HasMorePages and leaves the cursors for the next call.
                                    If posicaoX = quantPages Then
                                        posicaoX = 0
                                        If EtiCCur < EtiCountViewer Or PosLoopIdsViewer < Globals.xIDsViewers.Count Then
                                            posicaoX = 0
                                            paginaatual = paginaatual + 1
                                            Globals.printpages = paginaatual
                                            coluna = 1
                                            linha = 1
                                            e.HasMorePages = True
                                            Exit Sub
                                        Else
                                            For i = IndiceAtual To Globals.xListaPedacos.Count - 1
                                                If Globals.xListaPedacos(i).Codigo = Globals.xIDsViewers(PosLoopIdsViewer).Codigo And Globals.xListaPedacos(i).Id <> "0" Then
                                                    posicaoX = 0
                                                    paginaatual = paginaatual + 1
                                                    Globals.printpages = paginaatual
                                                    coluna = 1
                                                    linha = 1
                                                    e.HasMorePages = True
                                                    Exit Sub
                                                End If
                                            Next
                                        End If
                                    End If
                                End While
                                ' The next row starts at column 1.
                                coluna = 1
                                linha = linha + 1
                            End While
proximaCopiaIds:
                            ' The next copy scans the pieces from the start.
                            IndiceAtual = 0
                        Next
                        ' The sheet is finished, so its copy and piece cursors are cleared.
                        EtiCCur = 0
                        IndiceAtual = 0
                    End If
                    ' Moves to the next entry and loops back while entries remain. After the last
                    ' one, the method returns without HasMorePages, ending the job.
                    PosLoopIdsViewer = PosLoopIdsViewer + 1
                    If PosLoopIdsViewer < Globals.xIDsViewers.Count Then GoTo nextIds
                End If
            End If
        Catch ex As Exception
            ' Errors are shown with their stack trace and not rethrown. HasMorePages is not set on
            ' this path, so printing stops after this page.
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace, MsgBoxStyle.Critical, "Gerando   das etiquetas")
        End Try
    End Sub

End Class
