' Renders cutting plans into a PDF saved beside the executable and then opens it. Each plan is
' painted with GDI+ onto a 990x1400 bitmap: a header, the plan drawing from DrawViewerPDF, a
' grouped list of pieces and a company footer. The finished bitmap is then added through
' iTextSharp as a full-page image. With tipoPrint = 1 every sheet in xListaChapas is printed;
' otherwise the plans in xIDsViewers are printed, filtered by the sheet code selected in
' ToolCbxChapas and labelled from the form's labels. Short plans can share one page, because the
' bitmap and the running y cursor pa carry over to the next plan, while the shared paginaatual and
' printpages track page numbers.
Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from file access, GDI+ drawing or PDF writing ends the export and is shown by
    ''' the Catch at the bottom.
    ''' </summary>
    Sub pdPlanos_PDF()
        ' Page numbering restarts at 1 on every export. Each loop iteration adds one at its end,
        ' and a plan stacked onto the current page takes one away first, so stacked plans share a
        ' number.
        paginaatual = 1
        Try
            ' The file name is fixed, so each export replaces the previous PDF in the application
            ' folder.
            Dim localpdf As String = My.Application.Info.DirectoryPath & "\" & "Plano de Corte.pdf"

            Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 1.0F, 1.0F, 1.0F, 1.0F) 'New A4 Portrait document

            ' FileMode.Create truncates an existing file; if another process holds the file open,
            ' this throws and the Catch reports it.
            Dim fileOut = New System.IO.FileStream(localpdf, System.IO.FileMode.Create) 'PDF file to write
            ' Con  iTextSharp estas lines write PDF do Document 
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fileOut)
            doc.Open()
            ' Com esta propriedade vc define qual string do autor do document
            doc.AddAuthor("CyneVex")
            'Isto define qual criador de estring do document
            doc.AddCreator("Plano de Corte")
            'Se quiser ter um title no document
            doc.AddTitle("Plano de Corte")
            ' These are per-plan totals: npci counts pieces and npc counts pending cuts. The
            ' counting loops only ever add, so both are zeroed at the top of every later
            ' iteration.
            Dim npc As Integer = 0 'Numero de Pecas Iguais
            Dim npci As Integer = 0 'Numero de Pecas Iguais
            ' pa and pl are the drawing cursor in bitmap pixels (y and x). They persist across
            ' iterations: pa decides whether the next plan fits on the same page. pl is reset to
            ' 10 only when a new page starts, so a column shift made by the piece list carries
            ' into a stacked plan.
            Dim pa As Integer = 10 'Posição altura
            Dim pl As Integer = 10 'Posição Largura

            ' The two branches share one layout. Mode 1 walks every sheet and reads material data
            ' from the list. The other mode walks the viewer plans of the selected sheet code and
            ' reads it from the form's labels.
            If tipoPrint = 1 Then
                ' One iteration per sheet; pi also goes to DrawViewerPDF as the plan index.
                For pi = 0 To xListaChapas.Count - 1
                    ' A new pen is made before the stacking check and disposed after the image is
                    ' added, so a plan that jumps to L0 still draws with a live pen.
                    Dim pen As New Pen(Color.Black, 1)
                    If pi > 0 Then
                        ' pa is in bitmap pixels, but it is compared with the PDF page height in
                        ' points; for A4 (842 pt) the limit is 842 - 842/3 ≈ 561.3. If the
                        ' previous plan ended at pa = 500, the next plan is drawn on the same
                        ' bitmap from pa = 530; at pa = 900 a new page starts instead. A plan with
                        ' the 684-pixel drawing always ends past pa = 764, so only plans with the
                        ' 120-pixel drawing can stack.
                        If pa <= doc.PageSize.Height - (doc.PageSize.Height / 3) Then
                            pa = pa + 30
                            npci = 0
                            npc = 0
                            ' Cancels the increment made at the end of this iteration, so the
                            ' stacked plan keeps the page number already written in the footer.
                            paginaatual -= 1
                            ' Skips creating the bitmap and drawing the header. img and gr keep
                            ' the previous iteration's bitmap, because VB keeps block locals for
                            ' the whole procedure and the check at the end of that iteration left
                            ' them undisposed.
                            GoTo L0
                        Else
                            npc = 0
                            npci = 0
                            ' A fresh page puts the cursor back at the top-left margin.
                            pa = 10
                            pl = 10
                            ' Starts a new PDF page, so the next full-page image does not cover
                            ' the previous one.
                            doc.NewPage()

                        End If

                    End If
                    ' 990x1400 has the same 0.707 aspect ratio as A4 (595x842 pt), so stretching
                    ' it over the page at the end keeps its proportions.
                    Dim img As New Bitmap(990, 1400)
                    ' Text in point-sized fonts is rendered at this resolution on the bitmap.
                    img.SetResolution(120, 120)
                    Dim gr As Graphics = Graphics.FromImage(img)
                    ' A new Bitmap starts transparent; the white fill makes the page opaque, which
                    ' matters when a stacked page image is added over its earlier copy.
                    gr.FillRectangle(Brushes.White, New Rectangle(0, 0, 990, 1400))
                    Dim t As Single = 0
                    ' vl is a separate y cursor for the footer, starting 55 px above the bottom
                    ' edge (y = 1345).
                    Dim vl As Single = img.Height - 55


                    Dim sf As New StringFormat With {
                        .Alignment = StringAlignment.Center
                    }
                    Dim faturaStr As String = "GRÁFICOS DO PLANO DE CORTE"
                    ' The logo is optional. It is drawn at the cursor's top-left corner and scaled
                    ' by the same ScaleSetLogo factor on both axes, so its proportions are kept.
                    If IO.File.Exists(logo) = True Then
                        Dim pont As New Point(pl, pa)
                        Dim rectangleo As Rectangle
                        Dim p As Bitmap = Bitmap.FromFile(logo)
                        rectangleo = New Rectangle(pl, pa, p.Width * ScaleSetLogo(p.Width, p.Height), p.Height * ScaleSetLogo(p.Width, p.Height))
                        gr.DrawImage(p, rectangleo)
                        ' Bitmap.FromFile keeps the file open until the image is disposed, so the
                        ' logo is released right after drawing.
                        p.Dispose()

                    End If
                    ' The title box is 790 px wide and centred on the 990-px page: x = 495 - 395 =
                    ' 100.
                    Dim rectangle As Rectangle = New Rectangle((img.Width / 2) - ((img.Width - 200) / 2), 10, img.Width - 200, 40)
                    gr.DrawString(faturaStr, ft1, Brushes.Black, rectangle, sf)
                    ' The date line reads "Local, day de month de year"; MonthName gives the month
                    ' name in the current culture.
                    gr.DrawString(Local & ", " & DateTime.Now.Day.ToString & " de " & MonthName(DateTime.Now.Month) & " de  " & DateTime.Now.Year.ToString, ft2, Brushes.Black, pl + 600, 50, New StringFormat)

                    pa = pa + 10
                    ' The client/observation block starts 70 px below the cursor, clear of the
                    ' logo and title.
                    pa = pa + 60
                    gr.DrawString("Cliente: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString("Data do serviço: ", ft2, Brushes.Black, pl + 600, pa, New StringFormat)

                    pa = pa + ft2.Height + 4
                    gr.DrawString("Observações: ", ft2, Brushes.Black, pl, pa, New StringFormat)

                    pa = pa + ft2.Height + 10

                    ' The second step leaves a blank row before the plan data.
                    pa = pa + ft2.Height + 10
                    rectangle = New Rectangle((img.Width / 2) - ((img.Width - 200) / 2), pa, img.Width - 200, 23)
                    sf.LineAlignment = StringAlignment.Center
                    ' Footer: a rule at y = 1346, then three lines (name, address, contact) 17 px
                    ' apart. Each line is centred in a 450x17 box at x = 495 - 225 = 270.
                    vl = vl + 1
                    Dim sIne As New Size(450, 17)
                    gr.DrawLine(pen, pl, vl, pl + 970, vl)
                    Dim jp As Integer = nomeemp.Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(nomeemp, ft4, Brushes.Black, rectangle, sf)
                    vl = vl + 17
                    jp = (endemp & " - " & cepemp).Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(endemp & " - " & munemp & " - " & ufemp & " - " & cepemp, ft4, Brushes.Black, rectangle, sf)
                    vl = vl + 17
                    jp = (telemp & " - " & emailemp).Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(telemp & " - " & emailemp, ft4, Brushes.Black, rectangle, sf)

                    ' The page number sits at the right end of the last footer line.
                    gr.DrawString("Pagina : " & paginaatual, ft4, Brushes.Black, pl + 900, vl, New StringFormat)

                    Dim localimg As New Point(pl, pa)
                    Dim xy As String = Nothing
' Stacked plans enter here. Everything below draws one plan from the current pa and pl.
L0:
                    ' npci counts this plan's pieces that have a numeric Id other than 0.
                    For s = 0 To xListaPedacos.Count - 1
                        If IsNumeric(xListaPedacos(s).Id) = True Then
                            If xListaPedacos(s).Plano = xListaChapas(pi).Plano And xListaPedacos(s).Id <> 0 Then
                                npci += 1
                            End If
                        End If

                    Next
                    ' npc counts this plan's cuts whose Ok flag is False.
                    For od = 0 To xListaCortes.Count - 1
                        If xListaCortes(od).Plano = xListaChapas(pi).Plano And xListaCortes(od).Ok = False Then
                            npc += 1
                        End If

                    Next
                    'qtde de chapa iguais
                    pvs.Vs5 = xListaChapas(pi).Codigo
                    ' pvs.Vs5 was set to this sheet's code just above, and it is also passed to
                    ' DrawViewerPDF. The number of matches from prev3 becomes the "de N" total in
                    ' the plan heading.
                    Dim xl As List(Of Chapa) = xListaChapas.FindAll(AddressOf pvs.prev3)
                    qtchapas = xl.Count
                    ' qtc is this sheet's 1-based position among sheets with the same Codigo,
                    ' counting up to and including pi. For example, with codes A, B, A, pi = 2
                    ' gives qtc = 2.
                    Dim qtc As Integer = 0
                    For vi = 0 To xListaChapas.Count - 1
                        If xListaChapas(vi).Codigo = pvs.Vs5 Then
                            qtc += 1
                            If vi = pi Then
                                Exit For
                            End If

                        End If
                    Next
                    gr.DrawString("Material: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString(xListaChapas(pi).Descricao, ft2, Brushes.Black, pl + 130, pa, New StringFormat)
                    gr.DrawString("Peças por chapa: ", ft2, Brushes.Black, pl + 530, pa, New StringFormat)
                    gr.DrawString(npci, ft2, Brushes.Black, pl + 700, pa, New StringFormat)
                    pa = pa + ft2.Height + 4
                    gr.DrawString("Dimensões: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString(xListaChapas(pi).Base & " x " & xListaChapas(pi).Altura, ft2, Brushes.Black, pl + 130, pa, New StringFormat)
                    ' eSobra = 1 marks the sheet as a leftover piece; its IdSobra is printed in
                    ' bold next to the dimensions.
                    If xListaChapas(pi).eSobra = 1 Then
                        xy = xListaChapas(pi).IdSobra
                        Dim f2 As New Font(ft2.Name, ft2.Size, FontStyle.Bold)
                        gr.DrawString("RETALHO: ", f2, Brushes.Black, pl + 330, pa, New StringFormat)
                        gr.DrawString(xy, f2, Brushes.Black, pl + 440, pa, New StringFormat)
                        ' The bold font is created per plan and disposed here.
                        f2.Dispose()
                    End If
                    gr.DrawString("Cortes por chapa: ", ft2, Brushes.Black, pl + 530, pa, New StringFormat)
                    gr.DrawString(npc, ft2, Brushes.Black, pl + 700, pa, New StringFormat)
                    pa = pa + ft2.Height + 2
                    ' Heading "Plano nº qtc de qtchapas" plus the number of identical plans; a
                    ' Duplicatas value of 0 or less is shown as 1.
                    gr.DrawString("Plano nº: " & " " & qtc & " " & " de " & " " & qtchapas & " - Quantidade de planos iguais ( " & If(xListaChapas(pi).Duplicatas > 0, xListaChapas(pi).Duplicatas, 1) & " )", ft2, Brushes.Black, pl, pa, New StringFormat)
                    pa = pa + ft2.Height + 2
                    localimg = New Point(pl, pa)

                    Dim spr As New Rectangle(pl, pa, 970, 684)
                    ' The material found by pvs.prev4 decides the height of the drawing area: Tipo
                    ' 5 to 8 get 120 px, others 684.
                    Dim mxni As Material = xListaMateriais.Find(AddressOf pvs.prev4)
                    If Not IsNothing(mxni) Then
                        If mxni.Tipo = 5 Or mxni.Tipo = 6 Or mxni.Tipo = 7 Or mxni.Tipo = 8 Then
                            spr = New Rectangle(pl, pa, 970, 120)
                        End If
                    End If

                    ' DrawViewerPDF paints the plan at localimg. pa is then moved by a fixed
                    ' height below, not by anything this call returns.
                    DrawViewerPDF(gr, localimg, pi, pvs.Vs5, flagSeq, impcolor)

                    ' When no material is found, the full 684-px height is used.
                    If Not IsNothing(mxni) Then

                        If mxni.Tipo = 5 Or mxni.Tipo = 6 Or mxni.Tipo = 7 Or mxni.Tipo = 8 Then
                            pa = pa + 120
                        Else
                            pa = pa + 684
                        End If
                    Else
                        pa = pa + 684
                    End If
                    pa = pa + 10

                    gr.DrawString("Lista das peças cortadas", ft3, Brushes.Black, pl, pa, New StringFormat)
                    pa = pa + ft3.Height + 2
                    ' pt keeps the y of the column header row, so overflow columns start at the
                    ' same height.
                    Dim pt As Single = pa
                    gr.DrawString("ID", ft3, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString("Qtde", ft3, Brushes.Black, pl + 30, pa, New StringFormat)
                    gr.DrawString("Base", ft3, Brushes.Black, pl + 100, pa, New StringFormat)
                    gr.DrawString("Altura", ft3, Brushes.Black, pl + 150, pa, New StringFormat)
                    gr.DrawString("Descrição", ft3, Brushes.Black, pl + 200, pa, New StringFormat)
                    pa = pa + ft3.Height + 2
                    ' The rule under the headers spans 970 px, the full width inside the margins.
                    gr.DrawLine(pen, pl, pa, pl + 970, pa)
                    pa = pa + 3

                    Dim npit As Integer = 0
                    Dim ide As String = 0
                    Dim bas As Single = 0
                    Dim alt As Single = 0
                    Dim descr As String = Nothing
                    ' Holds one entry per distinct piece Id on this plan, in order of first
                    ' appearance.
                    Dim listaPecasCortadas As List(Of Lista) = New List(Of Lista)()
                    For v = 0 To xListaPedacos.Count - 1
                        If IsNumeric(xListaPedacos(v).Id) = True Then
                            ' Only numeric Ids of this plan are taken, and "0" and "s" are
                            ' excluded.
                            If xListaPedacos(v).Plano = xListaChapas(pi).Plano And xListaPedacos(v).Id <> "0" And xListaPedacos(v).Id <> "s" Then
                                ide = xListaPedacos(v).Id
                                bas = xListaPedacos(v).Base
                                alt = xListaPedacos(v).Altura
                                descr = xListaPedacos(v).Descricao
                                ' If the Id is already listed, GoTo L1 moves on to the next piece,
                                ' so the first occurrence supplies the size, description and
                                ' edges.
                                For x = 0 To listaPecasCortadas.Count - 1
                                    If listaPecasCortadas(x).Id = ide Then
                                        GoTo L1
                                    End If
                                Next
                                ' Counts every piece of this plan with the same Id. For example,
                                ' Ids 3, 3, 5 give the entries (3, qty 2) and (5, qty 1).
                                npit = 0
                                For kp = 0 To xListaPedacos.Count - 1
                                    If xListaPedacos(kp).Plano = xListaChapas(pi).Plano And xListaPedacos(kp).Id = ide Then
                                        npit = npit + 1
                                    End If
                                Next
                                Dim dbpc = New Lista()
                                dbpc.Id = ide
                                dbpc.Quantidade = npit
                                dbpc.Base = bas
                                dbpc.Altura = alt
                                dbpc.Descricao = descr

                                ' The edge flags are copied from the first occurrence; CreatePrev
                                ' draws them below.
                                dbpc.BordaS = xListaPedacos(v).BordaS
                                dbpc.BordaI = xListaPedacos(v).BordaI
                                dbpc.BordaE = xListaPedacos(v).BordaE
                                dbpc.BordaD = xListaPedacos(v).BordaD

                                listaPecasCortadas.Add(dbpc)

                            End If

                        End If

' The L1 label sits on Next, so the jump continues the outer loop over pieces.
L1:                 Next
                    For v = 0 To listaPecasCortadas.Count - 1
                        If listaPecasCortadas(v).Id <> 0 Then
                            ide = listaPecasCortadas(v).Id
                            npit = listaPecasCortadas(v).Quantidade
                            bas = listaPecasCortadas(v).Base
                            alt = listaPecasCortadas(v).Altura
                            descr = listaPecasCortadas(v).Descricao

                            ' Fixed cells per row: ID at pl, quantity at pl+30, edge icon at
                            ' pl+70, base at pl+100, height at pl+150 and description at pl+200
                            ' (170 wide).
                            rectangle = New Rectangle(pl, pa, 29, ft3.Height)
                            gr.DrawString(ide, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 30, pa, 49, ft3.Height)
                            gr.DrawString(npit, ft3, Brushes.Black, rectangle, New StringFormat)

                            Dim localimgs As Point = New Point(pl + 70, pa)
                            rectangle = New Rectangle(pl + 70, pa, ft3.Height, ft3.Height)

                            ' CreatePrev paints the four edge flags into a square bitmap
                            ' ft3.Height on a side. That bitmap is copied onto the page, then both
                            ' it and its Graphics are disposed.
                            Dim imgs As Bitmap = New Bitmap(rectangle.Width, rectangle.Height)
                            Dim grs As Graphics = Graphics.FromImage(imgs)
                            CreatePrev(grs, 0, Nothing, 0, rectangle.Width, rectangle.Height, 0, 0, Brushes.White, listaPecasCortadas(v).BordaS, listaPecasCortadas(v).BordaI, listaPecasCortadas(v).BordaE, listaPecasCortadas(v).BordaD)
                            gr.DrawImage(imgs, rectangle)
                            grs.Dispose()
                            imgs.Dispose()

                            rectangle = New Rectangle(pl + 100, pa, 48, ft3.Height)
                            gr.DrawString(bas, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 150, pa, 48, ft3.Height)
                            gr.DrawString(alt, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 200, pa, 170, ft3.Height)
                            gr.DrawString(descr, ft3, Brushes.Black, rectangle, New StringFormat)

                            pa = pa + ft3.Height + 2

                            ' When a row would end within 80 px of the bottom (pa > 1320), the
                            ' list continues in a new column. It starts again at pt, 390 px
                            ' further right, with a 330-px separator and repeated headers. From pl
                            ' = 10, the separator is at x = 390 and the rows start at x = 400.
                            If pa + 80 > img.Height Then

                                pa = pt
                                pl = pl + 380
                                gr.DrawLine(pen, pl, pt, pl, pt + 330)
                                pl = pl + 10
                                gr.DrawString("ID", ft3, Brushes.Black, pl, pa, New StringFormat)
                                gr.DrawString("Qtde", ft3, Brushes.Black, pl + 30, pa, New StringFormat)
                                gr.DrawString("Base", ft3, Brushes.Black, pl + 100, pa, New StringFormat)
                                gr.DrawString("Altura", ft3, Brushes.Black, pl + 150, pa, New StringFormat)
                                gr.DrawString("Descrição", ft3, Brushes.Black, pl + 200, pa, New StringFormat)
                                pa = pa + ft3.Height + 3
                                pa = pa + 3
                            End If
                        End If

                    Next


                    ' The bitmap is encoded as BMP in memory and handed to iTextSharp as bytes;
                    ' Using disposes the stream.
                    Using stream As New IO.MemoryStream
                        img.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
                        Dim itextSharpImage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(stream.ToArray)
                        ' (1,1) is near the bottom-left in PDF coordinates; ScaleAbsolute then
                        ' stretches the 990x1400 bitmap over the whole page.
                        itextSharpImage.SetAbsolutePosition(1, 1)
                        itextSharpImage.ScaleAbsolute(doc.PageSize.Width, doc.PageSize.Height) 'Set image to cover entire page.
                        ' For a stacked plan this adds the updated bitmap again at the same place
                        ' on the same page. It covers the earlier copy and now shows both plans.
                        doc.Add(itextSharpImage)
                    End Using
                    paginaatual += 1
                    ' printpages holds the page count after each image.
                    printpages = paginaatual
                    pen.Dispose()
                    ' The bitmap is kept only when the next plan will stack onto it. This limit
                    ' mirrors the check at the top of the loop, and the two must stay in step or a
                    ' stacked plan would draw on a disposed bitmap. The last plan always releases
                    ' it.
                    If pi = xListaChapas.Count - 1 OrElse pa > doc.PageSize.Height - (doc.PageSize.Height / 3) Then
                        gr.Dispose()
                        img.Dispose()
                    End If
                Next
            Else
                ' One iteration per viewer plan of the sheet code selected in ToolCbxChapas, with
                ' the same layout, stacking and disposal rules as the first branch.
                For pi = 0 To xIDsViewers.Count - 1
                    Dim pen As New Pen(Color.Black, 1)
                    If pi > 0 Then
                        ' Same limit as in the first branch: pixels compared with about 561.3 pt
                        ' on A4.
                        If pa <= doc.PageSize.Height - (doc.PageSize.Height / 3) Then
                            pa = pa + 30
                            npci = 0
                            npc = 0
                            paginaatual -= 1
                            ' Same as L0: the previous bitmap and graphics are reused, and the
                            ' header is skipped.
                            GoTo L3
                        Else
                            npc = 0
                            npci = 0
                            pa = 10
                            pl = 10
                            doc.NewPage()

                        End If
                    End If
                    Dim img As New Bitmap(990, 1400)
                    img.SetResolution(120, 120)
                    Dim gr As Graphics = Graphics.FromImage(img)
                    gr.FillRectangle(Brushes.White, New Rectangle(0, 0, 990, 1400))
                    Dim t As Single = 0
                    Dim vl As Single = img.Height - 55


                    Dim sf As New StringFormat With {
                        .Alignment = StringAlignment.Center
                    }
                    Dim faturaStr As String = "GRÁFICOS DO PLANO DE CORTE"
                    If IO.File.Exists(logo) = True Then
                        Dim pont As New Point(pl, pa)
                        Dim rectangleo As Rectangle
                        Dim p As Bitmap = Bitmap.FromFile(logo)
                        rectangleo = New Rectangle(pl, pa, p.Width * ScaleSetLogo(p.Width, p.Height), p.Height * ScaleSetLogo(p.Width, p.Height))
                        gr.DrawImage(p, rectangleo)
                        p.Dispose()

                    End If
                    Dim rectangle As Rectangle = New Rectangle((img.Width / 2) - ((img.Width - 200) / 2), 10, img.Width - 200, 40)
                    gr.DrawString(faturaStr, ft1, Brushes.Black, rectangle, sf)
                    gr.DrawString(Local & ", " & DateTime.Now.Day.ToString & " de " & MonthName(DateTime.Now.Month) & " de  " & DateTime.Now.Year.ToString, ft2, Brushes.Black, pl + 600, 50, New StringFormat)

                    pa = pa + 10
                    pa = pa + 60
                    gr.DrawString("Cliente: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString("Data do serviço: ", ft2, Brushes.Black, pl + 600, pa, New StringFormat)

                    pa = pa + ft2.Height + 4
                    gr.DrawString("Observações: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    ' Adds a seller label that the first branch does not draw.
                    gr.DrawString("Vendedor: ", ft2, Brushes.Black, pl + 600, pa, New StringFormat)
                    pa = pa + ft2.Height + 10

                    pa = pa + ft2.Height + 10
                    rectangle = New Rectangle((img.Width / 2) - ((img.Width - 200) / 2), pa, img.Width - 200, 23)
                    sf.LineAlignment = StringAlignment.Center
                    vl = vl + 1
                    Dim sIne As New Size(450, 17)
                    gr.DrawLine(pen, pl, vl, pl + 970, vl)
                    Dim jp As Integer = nomeemp.Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(nomeemp, ft4, Brushes.Black, rectangle, sf)
                    vl = vl + 17
                    jp = (endemp & " - " & cepemp).Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(endemp & " - " & munemp & " - " & ufemp & " - " & cepemp, ft4, Brushes.Black, rectangle, sf)
                    vl = vl + 17
                    jp = (telemp & " - " & emailemp).Length * 5
                    rectangle = New Rectangle(New Point((img.Width / 2) - sIne.Width / 2, vl), sIne)
                    gr.DrawString(telemp & " - " & emailemp, ft4, Brushes.Black, rectangle, sf)
                    gr.DrawString("Pagina : " & paginaatual, ft4, Brushes.Black, pl + 900, vl, New StringFormat)
                    Dim localimg As New Point(pl, pa)

                    Dim xy As String = Nothing
L3:
                    For s = 0 To xListaPedacos.Count - 1
                        If IsNumeric(xListaPedacos(s).Id) = True Then
                            ' Counts are also limited to pieces whose Codigo equals the sheet code
                            ' selected in the combo box.
                            If xListaPedacos(s).Codigo = ToolCbxChapas.SelectedItem And xListaPedacos(s).Plano = xIDsViewers(pi).Plano And xListaPedacos(s).Id <> 0 Then
                                npci += 1
                            End If
                        End If

                    Next
                    For od = 0 To xListaCortes.Count - 1
                        ' Pending cuts are filtered by the selected code as well as by plan.
                        If xListaCortes(od).Codigo = ToolCbxChapas.SelectedItem And xListaCortes(od).Plano = xIDsViewers(pi).Plano And xListaCortes(od).Ok = False Then
                            npc += 1
                        End If

                    Next
                    ' The total is the number of viewer plans, and the plan number is pi + 1, not
                    ' a position among sheets sharing a code.
                    qtchapas = xIDsViewers.Count
                    'qtde de chapa iguais
                    gr.DrawString("Material: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    ' Material and dimensions come from the form's labels, so every plan here
                    ' shows the same values.
                    gr.DrawString(lbMaterialUtil.Text, ft2, Brushes.Black, pl + 130, pa, New StringFormat)
                    gr.DrawString("Peças por chapa: ", ft2, Brushes.Black, pl + 530, pa, New StringFormat)
                    gr.DrawString(npci, ft2, Brushes.Black, pl + 700, pa, New StringFormat)
                    pa = pa + ft2.Height + 4
                    gr.DrawString("Dimensões: ", ft2, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString(lbPBase.Text & " x " & lbPAltura.Text, ft2, Brushes.Black, pl + 130, pa, New StringFormat)
                    If xIDsViewers(pi).eSobra = 1 Then
                        xy = xIDsViewers(pi).IdSobra
                        Dim f2 As New Font(ft2.Name, ft2.Size, FontStyle.Bold)
                        gr.DrawString("RETALHO: ", f2, Brushes.Black, pl + 330, pa, New StringFormat)
                        gr.DrawString(xy, f2, Brushes.Black, pl + 440, pa, New StringFormat)
                        f2.Dispose()
                    End If
                    gr.DrawString("Cortes por chapa: ", ft2, Brushes.Black, pl + 530, pa, New StringFormat)
                    gr.DrawString(npc, ft2, Brushes.Black, pl + 700, pa, New StringFormat)
                    ' Rows here are spaced by 4 px, where the first branch uses 2.
                    pa = pa + ft2.Height + 4
                    gr.DrawString("Plano nº: " & " " & pi + 1 & " " & " de " & " " & qtchapas & " - Quantidade de planos iguais ( " & If(xIDsViewers(pi).Duplicatas > 0, xIDsViewers(pi).Duplicatas, 1) & " )", ft2, Brushes.Black, pl, pa, New StringFormat)
                    pa = pa + ft2.Height + 4
                    localimg = New Point(pl, pa)


                    Dim spr As New Rectangle(pl, pa, 970, 684)
                    ' The material is looked up with pvs.prev2 here; its Tipo sets the drawing
                    ' height as in the first branch.
                    Dim mxni As Material = xListaMateriais.Find(AddressOf pvs.prev2)
                    If Not IsNothing(mxni) Then
                        If mxni.Tipo = 5 Or mxni.Tipo = 6 Or mxni.Tipo = 7 Or mxni.Tipo = 8 Then
                            spr = New Rectangle(pl, pa, 970, 120)
                        End If
                    End If
                    ' The selected combo item is passed as the sheet code, where the first branch
                    ' passes pvs.Vs5.
                    DrawViewerPDF(gr, localimg, pi, ToolCbxChapas.SelectedItem, flagSeq, impcolor)
                    If Not IsNothing(mxni) Then

                        If mxni.Tipo = 5 Or mxni.Tipo = 6 Or mxni.Tipo = 7 Or mxni.Tipo = 8 Then
                            pa = pa + 120
                        Else
                            pa = pa + 684
                        End If
                    Else
                        pa = pa + 684
                    End If

                    pa = pa + 10
                    gr.DrawString("Lista das peças cortadas", ft3, Brushes.Black, pl, pa, New StringFormat)
                    pa = pa + ft3.Height + 2
                    Dim pt As Single = pa
                    gr.DrawString("ID", ft3, Brushes.Black, pl, pa, New StringFormat)
                    gr.DrawString("Qtde", ft3, Brushes.Black, pl + 30, pa, New StringFormat)
                    gr.DrawString("Base", ft3, Brushes.Black, pl + 100, pa, New StringFormat)
                    gr.DrawString("Altura", ft3, Brushes.Black, pl + 150, pa, New StringFormat)
                    gr.DrawString("Descrição", ft3, Brushes.Black, pl + 200, pa, New StringFormat)
                    pa = pa + ft3.Height + 2
                    ' The rule under the headers is 930 px wide in this branch.
                    gr.DrawLine(pen, pl, pa, pl + 930, pa)
                    pa = pa + 3

                    Dim npit As Integer = 0
                    Dim ide As String = 0
                    Dim bas As Single = 0
                    Dim alt As Single = 0
                    Dim descr As String = Nothing
                    Dim listaPecasCortadas As List(Of Lista) = New List(Of Lista)()
                    For v = 0 To xListaPedacos.Count - 1
                        If IsNumeric(xListaPedacos(v).Id) = True Then
                            ' The same grouping as in the first branch, restricted to pieces of
                            ' the selected sheet code.
                            If xListaPedacos(v).Codigo = ToolCbxChapas.SelectedItem And xListaPedacos(v).Plano = xIDsViewers(pi).Plano And xListaPedacos(v).Id <> "0" And xListaPedacos(v).Id <> "s" Then
                                ide = xListaPedacos(v).Id
                                bas = xListaPedacos(v).Base
                                alt = xListaPedacos(v).Altura
                                descr = xListaPedacos(v).Descricao

                                For x = 0 To listaPecasCortadas.Count - 1
                                    If listaPecasCortadas(x).Id = ide Then
                                        GoTo L2
                                    End If
                                Next
                                npit = 0
                                For kp = 0 To xListaPedacos.Count - 1
                                    ' Quantities are counted with the same code, plan and Id
                                    ' filter, so they match the entries built here.
                                    If xListaPedacos(kp).Codigo = ToolCbxChapas.SelectedItem And xListaPedacos(kp).Plano = xIDsViewers(pi).Plano And xListaPedacos(kp).Id = ide Then
                                        npit = npit + 1
                                    End If
                                Next
                                Dim dbpc = New Lista()
                                dbpc.Id = ide
                                dbpc.Quantidade = npit
                                dbpc.Base = bas
                                dbpc.Altura = alt
                                dbpc.Descricao = descr

                                dbpc.BordaS = xListaPedacos(v).BordaS
                                dbpc.BordaI = xListaPedacos(v).BordaI
                                dbpc.BordaE = xListaPedacos(v).BordaE
                                dbpc.BordaD = xListaPedacos(v).BordaD

                                listaPecasCortadas.Add(dbpc)

                            End If

                        End If

L2:                 Next
                    For v = 0 To listaPecasCortadas.Count - 1
                        If listaPecasCortadas(v).Id <> 0 Then
                            ide = listaPecasCortadas(v).Id
                            npit = listaPecasCortadas(v).Quantidade
                            bas = listaPecasCortadas(v).Base
                            alt = listaPecasCortadas(v).Altura
                            descr = listaPecasCortadas(v).Descricao

                            rectangle = New Rectangle(pl, pa, 29, ft3.Height)
                            gr.DrawString(ide, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 30, pa, 49, ft3.Height)
                            gr.DrawString(npit, ft3, Brushes.Black, rectangle, New StringFormat)

                            Dim localimgs As Point = New Point(pl + 70, pa)
                            rectangle = New Rectangle(pl + 70, pa, ft3.Height, ft3.Height)

                            Dim imgs As Bitmap = New Bitmap(rectangle.Width, rectangle.Height)
                            Dim grs As Graphics = Graphics.FromImage(imgs)
                            CreatePrev(grs, 0, Nothing, 0, rectangle.Width, rectangle.Height, 0, 0, Brushes.White, listaPecasCortadas(v).BordaS, listaPecasCortadas(v).BordaI, listaPecasCortadas(v).BordaE, listaPecasCortadas(v).BordaD)

                            gr.DrawImage(imgs, rectangle)
                            grs.Dispose()
                            imgs.Dispose()

                            rectangle = New Rectangle(pl + 100, pa, 48, ft3.Height)
                            gr.DrawString(bas, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 150, pa, 48, ft3.Height)
                            gr.DrawString(alt, ft3, Brushes.Black, rectangle, New StringFormat)
                            rectangle = New Rectangle(pl + 200, pa, 170, ft3.Height)
                            gr.DrawString(descr, ft3, Brushes.Black, rectangle, New StringFormat)

                            pa = pa + ft3.Height + 2

                            ' Same overflow rule: a new column 390 px to the right once pa passes
                            ' 1320.
                            If pa + 80 > img.Height Then

                                pa = pt
                                pl = pl + 380
                                gr.DrawLine(pen, pl, pt, pl, pt + 330)
                                pl = pl + 10
                                gr.DrawString("ID", ft3, Brushes.Black, pl, pa, New StringFormat)
                                gr.DrawString("Qtde", ft3, Brushes.Black, pl + 30, pa, New StringFormat)
                                gr.DrawString("Base", ft3, Brushes.Black, pl + 100, pa, New StringFormat)
                                gr.DrawString("Altura", ft3, Brushes.Black, pl + 150, pa, New StringFormat)
                                gr.DrawString("Descrição", ft3, Brushes.Black, pl + 200, pa, New StringFormat)
                                pa = pa + ft3.Height + 3
                                pa = pa + 3
                            End If
                        End If
                    Next
                    Using stream As New IO.MemoryStream
                        img.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
                        Dim itextSharpImage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(stream.ToArray)
                        itextSharpImage.SetAbsolutePosition(1, 1)
                        itextSharpImage.ScaleAbsolute(doc.PageSize.Width, doc.PageSize.Height) 'Set image to cover entire page.
                        doc.Add(itextSharpImage)
                    End Using
                    paginaatual += 1
                    printpages = paginaatual
                    pen.Dispose()
                    ' Mirrors the stacking check at the top of this loop, as in the first branch.
                    If pi = xIDsViewers.Count - 1 OrElse pa > doc.PageSize.Height - (doc.PageSize.Height / 3) Then
                        gr.Dispose()
                        img.Dispose()
                    End If


                Next
            End If


            ' doc.Close finishes the PDF through the writer; this must happen before the file
            ' stream is closed.
            doc.Close()
            fileOut.Close()
            ' Opens the finished file with the application that Windows associates with PDF.
            Process.Start(localpdf)
        Catch ex As Exception
            ' Shows the message and stack trace. The PDF is not opened.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

End Class
