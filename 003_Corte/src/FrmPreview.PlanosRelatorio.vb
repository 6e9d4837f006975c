Imports System.Drawing.Printing

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The optimiser that built this preview; its Processos hold each material's totals.
    ''' </summary>
    Public Otimizador As OtimizadorCtrl

    ''' <summary>
    ''' Holds the code the predicates compare with: prev3 matches a sheet of code Vs5, prev4 a
    ''' material of code Vs5 and prev2 the material chosen in ToolCbxChapas.
    ''' </summary>
    Private Class PrevSelecao
        ''' <summary>
        ''' Must be set before prev3 or prev4 is used as a search predicate, because both compare
        ''' against whatever value it holds at call time.
        ''' </summary>
        Public Vs5 As String
        ''' <summary>
        ''' Back reference to the owning form, so prev2 reads the combo box selection each time it
        ''' is called rather than once.
        ''' </summary>
        Public Frm As FrmPreview
        Public Function prev2(m As Material) As Boolean
            Return m.Codigo = CStr(Frm.ToolCbxChapas.SelectedItem)
        End Function
        Public Function prev3(c As Chapa) As Boolean
            Return c.Codigo = Vs5
        End Function
        Public Function prev4(m As Material) As Boolean
            Return m.Codigo = Vs5
        End Function
    End Class

    ''' <summary>
    ''' Created on first use by pvs and then kept for the form's lifetime; callers that set Vs5
    ''' share this single instance, so each overwrites the code the previous one set.
    ''' </summary>
    Private _pvs As PrevSelecao
    Private ReadOnly Property pvs As PrevSelecao
        Get
            ' Frm is set here, so prev2 works without further setup, but Vs5 starts unset.
            If IsNothing(_pvs) Then _pvs = New PrevSelecao With {.Frm = Me}
            Return _pvs
        End Get
    End Property

    Private Function GetFitaCount(cod As String) As Integer
        Return GMAIN.GetFitaCount(cod)
    End Function

    ''' <summary>
    ''' Gives every band code of the placed pieces a row of ColorsFitas (column 0 the code, column 1
    ''' its row), in order of first use; Graficos and FitasPeca pick the band colour by that row.
    ''' </summary>
    Private Sub UpdateColorsfitas()
        Dim codigos As New List(Of String)
        For Each pe As Pedaco In xListaPedacos
            ' The four band fields of each piece are scanned in this order, piece by piece, so
            ' earlier pieces claim the lower rows.
            For Each f As String In {pe.BordaS, pe.BordaI, pe.BordaE, pe.BordaD}
                ' Blank or all-space codes are skipped, and List.Contains compares strings
                ' exactly, so "F1" and "F1 " get separate rows. For example, if the first piece
                ' has bands F1, F2, F1 and blank, F1 gets row 0 and F2 gets row 1.
                If Trim(f) <> "" AndAlso Not codigos.Contains(f) Then codigos.Add(f)
            Next
        Next
        If codigos.Count = 0 Then
            ' With no band codes, ColorsFitas becomes a 1x1 array whose only cell is Nothing,
            ' rather than being left unset.
            ColorsFitas = New String(0, 0) {}
            Exit Sub
        End If
        ' ReDim without Preserve discards the previous table and sizes it as one row per code with
        ' two columns.
        ReDim ColorsFitas(codigos.Count - 1, 1)
        For k As Integer = 0 To codigos.Count - 1
            ColorsFitas(k, 0) = codigos(k)
            ColorsFitas(k, 1) = CStr(k)
        Next
    End Sub

    ''' <summary>
    ''' Loads the plans of the material chosen in cbx, fills the totals and shows its first plan.
    ''' </summary>
    Private Sub IdentChapaPlanoCorte(cbx As ToolStripComboBox)
        ' The trimmed code is used for every filter below. ixch is reset so the first plan of the
        ' newly loaded material is shown and the index stays in range of the new list.
        Dim codigo As String = Trim(CStr(cbx.SelectedItem))
        GetPlanosCorte(codigo)
        ixch = 0
        ' qtchapas counts distinct plans in xIDsViewers, not the copies given by Duplicatas.
        qtchapas = xIDsViewers.Count

        ' If the material is not found, lbMaterialUtil keeps its previous text.
        Dim mat As Material = xListaMateriais.Find(Function(m) m.Codigo = codigo)
        If Not IsNothing(mat) Then lbMaterialUtil.Text = mat.Descricao
        ' Offcut plans (eSobra not 0) are excluded, and a Duplicatas of 0 counts as 1. For
        ' example, plans with Duplicatas 3, 0 and one offcut plan give 3 + 1 = 4 sheets.
        lbQtdePlacas.Text = xIDsViewers.Where(Function(c) c.eSobra = 0).Sum(Function(c) If(c.Duplicatas > 0, c.Duplicatas, 1))
        ' Pieces whose Id is "s" are the offcuts left over for this material.
        Dim sobras As List(Of Pedaco) = xListaPedacos.FindAll(Function(pe) pe.Codigo = codigo And pe.Id = "s")
        lbSobrasUtil.Text = sobras.Count
        ' Base times Altura is divided by 1,000,000, so millimetres become square metres. For
        ' example, a 500 x 400 offcut adds 0.2.
        lbTotalSobrasUtil.Text = Math.Round(sobras.Sum(Function(pe) pe.Base * pe.Altura / 1000000), 3)
        ' Only pieces with a numeric Id other than "0" count as cut pieces, which excludes the "s"
        ' offcuts. Each piece is multiplied by its Duplicatas, with 0 counting as 1.
        lbQtdePecas.Text = xListaPedacos.Where(Function(pe) pe.Codigo = codigo And IsNumeric(pe.Id) AndAlso pe.Id <> "0").Sum(Function(pe) If(pe.Duplicatas > 0, pe.Duplicatas, 1))
        ' Only cuts with Ok = False are counted, each multiplied by its copies.
        lbQtdeCorte.Text = xListaCortes.Where(Function(c) c.Codigo = codigo And c.Ok = False).Sum(Function(c) If(c.Duplicatas > 0, c.Duplicatas, 1))
        ' This area sums every plan of the material, offcut plans included, unlike lbQtdePlacas.
        LbM2.Text = Math.Round(xIDsViewers.Sum(Function(c) c.Base * c.Altura * If(c.Duplicatas > 0, c.Duplicatas, 1) / 1000000), 3)
        ' The percentages come from the optimiser only when it holds a process for this code;
        ' otherwise the three labels keep their previous values.
        If Not IsNothing(Otimizador) AndAlso Otimizador.Processos.ContainsKey(codigo) Then
            Dim pm As ProcessMaterialCtrl = Otimizador.Processos(codigo)
            lbAproveita.Text = Math.Round(pm.AreaUtilizada, 2) & " %"
            lbSobrantes.Text = Math.Round(pm.AreaSobrante, 2) & " %"
            lbDesperdicio.Text = Math.Round(pm.Desperdicio, 2) & " %"
        End If

        ' Multi-view clears Panel1's child controls and draws all plans. Single view shows only
        ' plan ixch.
        If flagMultiView Then
            Panel1.Controls.Clear()
            DrawMultiViewCorte()
        Else
            MostrarPlano()
        End If
    End Sub

    ''' <summary>
    ''' Steps to the next or previous plan of the material (btnProxima or btnAnterior).
    ''' </summary>
    Private Sub NavegarCorte(btn As ToolStripButton)
        If IsNothing(xIDsViewers) OrElse xIDsViewers.Count = 0 Then Exit Sub
        If btn Is btnProxima Then
            ' Navigation stops at either end instead of wrapping around, and MostrarPlano still
            ' redraws the same plan when the index is unchanged.
            If ixch < xIDsViewers.Count - 1 Then ixch += 1
        Else
            If ixch > 0 Then ixch -= 1
        End If
        MostrarPlano()
    End Sub

    ''' <summary>
    ''' Fills the labels of plan ixch and draws it on Panel1.
    ''' </summary>
    Private Sub MostrarPlano()
        If IsNothing(xIDsViewers) OrElse xIDsViewers.Count = 0 Then Exit Sub
        ' ixch must lie within xIDsViewers; IdentChapaPlanoCorte resets it and NavegarCorte clamps
        ' it.
        Dim ch As Chapa = xIDsViewers(ixch)
        qtchapas = xIDsViewers.Count
        ' For example, the first of 5 plans with Duplicatas 0 shows "1 de 5 - Quantidade ( 1 )".
        lbNroPlano.Text = CStr(ixch + 1) & " de " & CStr(qtchapas) & " - Quantidade ( " & If(ch.Duplicatas <> 0, ch.Duplicatas, 1) & " )"
        lbPBase.Text = ch.Base
        lbPAltura.Text = ch.Altura
        ' These per-plan counts describe one copy of the plan and are not multiplied by
        ' Duplicatas.
        lbQtdPecasPlacas.Text = xListaPedacos.Where(Function(pe) pe.Codigo = ch.Codigo And pe.Plano = ch.Plano And IsNumeric(pe.Id) AndAlso pe.Id <> "0").Count
        lbQtdeCortesPlaca.Text = xListaCortes.Where(Function(c) c.Codigo = ch.Codigo And c.Plano = ch.Plano And c.Ok = False).Count
        LbCorteInit.Text = ch.Corte
        lbSobraUtilId.Text = If(ch.eSobra = 1, CStr(ch.IdSobra), "")
        Panel1.Invalidate()
        DrawViewerCorte(ixch, ch.Codigo, flagSeq, Panel1, False)
    End Sub

    ''' <summary>
    ''' Page count of the plans a print covers: every sheet (tipoPrint 1) or the plans of
    ''' the chosen material.
    ''' </summary>
    Private Function PlanosImpressao() As Integer
        ' tipoPrint 1 prints every sheet of every material; any other value prints the current
        ' material's plans. PaginaPlano picks from the same list, so the page index and the list
        ' always agree.
        Return If(tipoPrint = 1, xListaChapas.Count, xIDsViewers.Count)
    End Function

    ''' <summary>
    ''' Draws plan iv on a page bitmap the size pdPlanos_PDF uses: title, company footer, the
    ''' plan's data, its drawing and the list of its pieces.
    ''' </summary>
    Private Function PaginaPlano(iv As Integer) As Bitmap
        ' Same list choice as PlanosImpressao, so iv runs from 0 to PlanosImpressao() - 1.
        Dim ch As Chapa = If(tipoPrint = 1, xListaChapas(iv), xIDsViewers(iv))
        ' 990 x 1400 pixels at 120 dpi is about 8.25 x 11.67 inches, close to the proportions of
        ' an A4 sheet.
        Dim img As New Bitmap(990, 1400)
        img.SetResolution(120, 120)
        Dim gr As Graphics = Graphics.FromImage(img)
        gr.FillRectangle(Brushes.White, New Rectangle(0, 0, 990, 1400))
        Dim pen As New Pen(Color.Black, 1)
        Dim pl As Integer = 10
        Dim pa As Integer = 10
        Dim sf As New StringFormat With {.Alignment = StringAlignment.Center}
        If IO.File.Exists(logo) Then
            Dim lg As Bitmap = Bitmap.FromFile(logo)
            ' The same ScaleSetLogo factor is applied to width and height, so the logo keeps its
            ' aspect ratio.
            gr.DrawImage(lg, New Rectangle(pl, pa, lg.Width * ScaleSetLogo(lg.Width, lg.Height), lg.Height * ScaleSetLogo(lg.Width, lg.Height)))
            ' Disposing the bitmap releases the file that Bitmap.FromFile keeps open.
            lg.Dispose()
        End If
        gr.DrawString("GRÁFICOS DO PLANO DE CORTE", ft1, Brushes.Black, New Rectangle(100, 10, 790, 40), sf)
        gr.DrawString(Local & ", " & DateTime.Now.Day.ToString & " de " & MonthName(DateTime.Now.Month) & " de  " & DateTime.Now.Year.ToString, ft2, Brushes.Black, pl + 600, 50)
        pa = 80
        Dim npci As Integer = xListaPedacos.Where(Function(pe) pe.Codigo = ch.Codigo And pe.Plano = ch.Plano And IsNumeric(pe.Id) AndAlso pe.Id <> "0").Count
        Dim npc As Integer = xListaCortes.Where(Function(c) c.Codigo = ch.Codigo And c.Plano = ch.Plano And c.Ok = False).Count
        ' Plan numbers are counted within the sheet's own material even when all sheets are
        ' printed, because FindAll keeps only sheets with ch's code.
        Dim planos As List(Of Chapa) = If(tipoPrint = 1, xListaChapas.FindAll(Function(c) c.Codigo = ch.Codigo), xIDsViewers)
        gr.DrawString("Material: ", ft2, Brushes.Black, pl, pa)
        gr.DrawString(ch.Descricao, ft2, Brushes.Black, pl + 130, pa)
        gr.DrawString("Peças por chapa: " & npci, ft2, Brushes.Black, pl + 530, pa)
        pa += ft2.Height + 4
        gr.DrawString("Dimensões: ", ft2, Brushes.Black, pl, pa)
        gr.DrawString(ch.Base & " x " & ch.Altura, ft2, Brushes.Black, pl + 130, pa)
        If ch.eSobra = 1 Then gr.DrawString("RETALHO: " & ch.IdSobra, ft2, Brushes.Black, pl + 330, pa)
        gr.DrawString("Cortes por chapa: " & npc, ft2, Brushes.Black, pl + 530, pa)
        pa += ft2.Height + 4
        ' + binds tighter than &, so the index is incremented before joining. For example, the
        ' third of 4 plans with Duplicatas 2 reads "Plano nº: 3 de 4 - Quantidade de planos iguais
        ' ( 2 )".
        gr.DrawString("Plano nº: " & planos.IndexOf(ch) + 1 & " de " & planos.Count & " - Quantidade de planos iguais ( " & If(ch.Duplicatas > 0, ch.Duplicatas, 1) & " )", ft2, Brushes.Black, pl, pa)
        pa += ft2.Height + 4
        ' The drawing starts below the header lines, and the next step reserves a fixed 694 pixels
        ' for it instead of measuring it.
        DrawViewerPDF(gr, New Point(pl, pa), iv, ch.Codigo, flagSeq, impcolor)
        pa += 694
        gr.DrawString("Lista das peças cortadas", ft3, Brushes.Black, pl, pa)
        pa += ft3.Height + 2
        gr.DrawString("ID", ft3, Brushes.Black, pl, pa)
        gr.DrawString("Qtde", ft3, Brushes.Black, pl + 50, pa)
        gr.DrawString("Base", ft3, Brushes.Black, pl + 100, pa)
        gr.DrawString("Altura", ft3, Brushes.Black, pl + 170, pa)
        gr.DrawString("Descrição", ft3, Brushes.Black, pl + 240, pa)
        pa += ft3.Height + 2
        gr.DrawLine(pen, pl, pa, pl + 970, pa)
        pa += 3
        ' Pieces are grouped by Id, so each Id gets one row whose quantity is the group size and
        ' whose sizes and description come from the group's first piece.
        Dim pecas = xListaPedacos.Where(Function(pe) pe.Codigo = ch.Codigo And pe.Plano = ch.Plano And IsNumeric(pe.Id) AndAlso pe.Id <> "0").GroupBy(Function(pe) pe.Id)
        For Each grp In pecas
            ' Rows stop once the next one would pass y = 1330, keeping clear of the footer line at
            ' 1346. Rows that do not fit are not printed on any page.
            If pa + ft3.Height > 1330 Then Exit For
            Dim pe As Pedaco = grp.First
            gr.DrawString(pe.Id, ft3, Brushes.Black, pl, pa)
            gr.DrawString(grp.Count, ft3, Brushes.Black, pl + 50, pa)
            gr.DrawString(pe.Base, ft3, Brushes.Black, pl + 100, pa)
            gr.DrawString(pe.Altura, ft3, Brushes.Black, pl + 170, pa)
            gr.DrawString(pe.Descricao, ft3, Brushes.Black, pl + 240, pa)
            pa += ft3.Height + 2
        Next
        ' The footer line sits 54 pixels above the bottom (y = 1346), and the three company lines
        ' follow at 1346, 1363 and 1380.
        Dim vl As Single = img.Height - 54
        gr.DrawLine(pen, pl, vl, pl + 970, vl)
        Dim sIne As New Size(450, 17)
        gr.DrawString(nomeemp, ft4, Brushes.Black, New Rectangle(New Point(270, vl), sIne), sf)
        gr.DrawString(endemp & " - " & munemp & " - " & ufemp & " - " & cepemp, ft4, Brushes.Black, New Rectangle(New Point(270, vl + 17), sIne), sf)
        gr.DrawString(telemp & " - " & emailemp, ft4, Brushes.Black, New Rectangle(New Point(270, vl + 34), sIne), sf)
        ' paginaatual is the value left by the page handler before it advances the counter.
        gr.DrawString("Pagina : " & paginaatual, ft4, Brushes.Black, pl + 900, vl + 34)
        ' Only the Graphics and Pen are disposed; the returned bitmap belongs to the caller, which
        ' disposes it with Using.
        gr.Dispose()
        pen.Dispose()
        Return img
    End Function

    ''' <summary>
    ''' Page handler of the printed plans: one plan per page, from curview on.
    ''' </summary>
    Private Sub pdPlanos_PrintPageCorte(sender As Object, e As PrintPageEventArgs)
        ' Also stops a job that has no plans to print.
        If curview >= PlanosImpressao() Then
            e.HasMorePages = False
            Exit Sub
        End If
        Using img As Bitmap = PaginaPlano(curview)
            ' The page bitmap is stretched over the full page bounds, ignoring the margins.
            e.Graphics.DrawImage(img, e.PageBounds)
        End Using
        ' Counters advance only after drawing. For example, with 3 plans the pages use curview 0,
        ' 1 and 2, and after the third page curview is 3, so printing stops.
        curview += 1
        paginaatual += 1
        ' printpages records how many pages have been printed so far.
        printpages = paginaatual - 1
        e.HasMorePages = curview < PlanosImpressao()
        If Not e.HasMorePages Then
            ' Resetting both counters makes the next print job start at the first plan and page 1.
            curview = 0
            paginaatual = 1
        End If
    End Sub

    ''' <summary>
    ''' The report's lines, each a font number (1 title ... 7 footer, as ft1 to ft7) and its
    ''' columns separated by tabs: per material its sheets, areas, cuts and offcuts, then the band
    ''' use, the gluing and, with incluilista, the list of pieces.
    ''' </summary>
    Private Function LinhasRelatorio() As List(Of KeyValuePair(Of Integer, String))
        Dim ls As New List(Of KeyValuePair(Of Integer, String))
        Dim add = Sub(f As Integer, t As String) ls.Add(New KeyValuePair(Of Integer, String)(f, t))
        add(3, "Material" & vbTab & "Chapas" & vbTab & "Área (m²)" & vbTab & "Aproveit. %" & vbTab & "Sobras %" & vbTab & "Cortes" & vbTab & "Metros corte")
        ' Distinct keeps the order in which material codes first appear in xListaChapas.
        For Each codigo As String In xListaChapas.Select(Function(c) c.Codigo).Distinct
            ' The local copy is captured by the lambdas below, so each filter uses this
            ' iteration's code.
            Dim cod As String = codigo
            Dim chs = xListaChapas.FindAll(Function(c) c.Codigo = cod)
            Dim mat As Material = xListaMateriais.Find(Function(m) m.Codigo = cod)
            Dim cortes = xListaCortes.FindAll(Function(c) c.Codigo = cod And c.Ok = False)
            ' A cut's length is |dx| + |dy|; for a straight horizontal or vertical cut one term is
            ' zero. For example, a cut from (0,0) to (0,1830) with Duplicatas 2 gives 3660 / 1000
            ' = 3.66 metres.
            Dim metros As Single = cortes.Sum(Function(c) (Math.Abs(c.X2 - c.X1) + Math.Abs(c.Y2 - c.Y1)) * If(c.Duplicatas > 0, c.Duplicatas, 1)) / 1000
            Dim aprov As String = "", sobr As String = ""
            ' Without a matching optimiser process, the two percentage columns stay empty.
            If Not IsNothing(Otimizador) AndAlso Otimizador.Processos.ContainsKey(cod) Then
                aprov = Math.Round(Otimizador.Processos(cod).AreaUtilizada, 2)
                sobr = Math.Round(Otimizador.Processos(cod).AreaSobrante, 2)
            End If
            add(5, If(IsNothing(mat), cod, cod & " - " & mat.Descricao) & vbTab & chs.Sum(Function(c) If(c.Duplicatas > 0, c.Duplicatas, 1)) & vbTab &
                Math.Round(chs.Sum(Function(c) c.Base * c.Altura * If(c.Duplicatas > 0, c.Duplicatas, 1)) / 1000000, 3) & vbTab & aprov & vbTab & sobr & vbTab &
                cortes.Sum(Function(c) If(c.Duplicatas > 0, c.Duplicatas, 1)) & vbTab & Math.Round(metros, 2))
            ' vtotal accumulates across all materials as metres times valorCorte. It is a form
            ' field, cleared by pdRelatorio_PrintPageCorte when a printed report ends.
            If IsNumeric(valorCorte) AndAlso CSng(valorCorte) > 0 Then vtotal += metros * CSng(valorCorte)
            For Each s As Pedaco In xListaPedacos.FindAll(Function(pe) pe.Codigo = cod And pe.Id = "s")
                ' The plan number is the position, within this material's sheets, of the first
                ' sheet with the offcut's Plano, plus one. FindIndex returns -1 when there is no
                ' match, which prints 0.
                add(4, "    Sobra" & vbTab & s.Base & " x " & s.Altura & vbTab & "Plano " & (chs.FindIndex(Function(c) c.Plano = s.Plano) + 1))
            Next
        Next
        If vtotal > 0 Then add(4, "Valor dos cortes" & vbTab & Math.Round(vtotal, 2))
        If xListaFitas.Count > 0 Then
            add(3, "Fita de borda" & vbTab & "Metros")
            For Each f As Borda In xListaFitas
                ' Quantidade is divided by 1000 to give metres.
                add(5, f.Codigo & vbTab & Math.Round(f.Quantidade / 1000, 2))
            Next
        End If
        If Not IsNothing(xColagem) AndAlso xColagem.Quantidade > 0 Then
            ' Medida is divided by 1000 to give metres.
            add(4, "Colagem" & vbTab & xColagem.Quantidade & " bordas" & vbTab & Math.Round(xColagem.Medida / 1000, 2) & " m")
        End If
        If incluilista AndAlso Not IsNothing(ListaPecasOrder) Then
            add(3, "ID" & vbTab & "Qtde" & vbTab & "Base" & vbTab & "Altura" & vbTab & "Material" & vbTab & "Descrição")
            For Each pc As Lista In ListaPecasOrder
                add(5, pc.Id & vbTab & pc.QuantidadeLista & vbTab & pc.Base & vbTab & pc.Altura & vbTab & pc.Codigo & vbTab & pc.Descricao)
            Next
        End If
        If Trim(obs) <> "" Then add(6, obs)
        Return ls
    End Function

    ''' <summary>
    ''' Report lines cached between pages, so a multi-page job reads one consistent list.
    ''' </summary>
    Private linhasRel As List(Of KeyValuePair(Of Integer, String))

    ''' <summary>
    ''' Draws one report page from line LinhaAtual on into g (bounds in its units) and tells whether
    ''' lines are left for another page.
    ''' </summary>
    Private Function PaginaRelatorio(g As Graphics, bounds As Rectangle) As Boolean
        ' The lines are rebuilt only on a job's first page, when LinhaAtual is 0; later pages
        ' continue from the cached list.
        If LinhaAtual = 0 Then linhasRel = LinhasRelatorio()
        ' A line's key indexes this array directly; index 0 repeats ft1, so keys 1 to 7 map to ft1
        ' through ft7.
        Dim fontes() As Font = {ft1, ft1, ft2, ft3, ft4, ft5, ft6, ft7}
        Dim sf As New StringFormat With {.Alignment = StringAlignment.Center}
        Dim pa As Single = bounds.Top
        g.DrawString("RELATÓRIO DOS PLANOS DE CORTE", ft1, Brushes.Black, New RectangleF(bounds.Left, pa, bounds.Width, ft1.Height * 2), sf)
        pa += ft1.Height * 2
        g.DrawString(nomeemp & "  " & Local & ", " & DateTime.Now.ToShortDateString, ft2, Brushes.Black, bounds.Left, pa)
        pa += ft2.Height * 2
        ' The width is split into seven equal columns, and the first column takes two of them. For
        ' example, with a width of 700, colw is 100, column 0 spans 0–200, column 1 starts at 200
        ' and column 2 at 300.
        Dim colw As Single = bounds.Width / 7
        Do While LinhaAtual < linhasRel.Count
            Dim f As Font = fontes(linhasRel(LinhaAtual).Key)
            ' A line that would enter the bottom reserve of two footer-font heights is left at
            ' LinhaAtual for the next page.
            If pa + f.Height > bounds.Bottom - ft7.Height * 2 Then Exit Do
            Dim cols() As String = linhasRel(LinhaAtual).Value.Split(vbTab)
            For k As Integer = 0 To cols.Length - 1
                Dim w As Single = If(k = 0, colw * 2, colw)
                Dim x As Single = bounds.Left + If(k = 0, 0, colw * (k + 1))
                ' The last column of each line stretches to the right edge, and text is clipped to
                ' one line of the line's font.
                g.DrawString(cols(k), f, Brushes.Black, New RectangleF(x, pa, If(k = cols.Length - 1, bounds.Right - x, w), f.Height))
            Next
            pa += f.Height + 2
            LinhaAtual += 1
        Loop
        g.DrawString("Pagina : " & paginaatual, ft7, Brushes.Black, bounds.Right - 100, bounds.Bottom - ft7.Height)
        paginaatual += 1
        printpages = paginaatual - 1
        ' Returns True while lines remain, which callers use as "more pages".
        Return LinhaAtual < linhasRel.Count
    End Function

    ''' <summary>
    ''' Page handler of the printed report.
    ''' </summary>
    Private Sub pdRelatorio_PrintPageCorte(sender As Object, e As PrintPageEventArgs)
        ' MarginBounds keeps the report inside the printer's margins, in the Graphics' page units.
        e.HasMorePages = PaginaRelatorio(e.Graphics, e.MarginBounds)
        If Not e.HasMorePages Then
            ' Resetting LinhaAtual makes the next job rebuild the lines, and resetting vtotal
            ' keeps the next build from adding onto this total.
            LinhaAtual = 0
            paginaatual = 1
            vtotal = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes the report as A4 pages to "Relatório de Planos de cortes.pdf" in the program folder
    ''' and opens it, as pdPlanos_PDF does with the plans.
    ''' </summary>
    Sub pdRelatorios_PDF()
        ' These resets make PaginaRelatorio rebuild the lines and number the pages from 1.
        paginaatual = 1
        LinhaAtual = 0
        Try
            Dim localpdf As String = My.Application.Info.DirectoryPath & "\" & "Relatório de Planos de cortes.pdf"
            ' A4 page with 1-point margins, so the page image can cover almost the whole sheet.
            Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 1.0F, 1.0F, 1.0F, 1.0F)
            ' FileMode.Create overwrites any earlier report with the same name.
            Dim fileOut = New System.IO.FileStream(localpdf, System.IO.FileMode.Create)
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fileOut)
            doc.Open()
            doc.AddAuthor("CyneVex")
            doc.AddCreator("Relatório de Planos de cortes")
            doc.AddTitle("Relatório de Planos de cortes")
            Dim mais As Boolean = True
            Do While mais
                ' The page bitmap matches PaginaPlano's size, with the report drawn 20 pixels
                ' inside its edges.
                Using img As New Bitmap(990, 1400)
                    img.SetResolution(120, 120)
                    Using gr As Graphics = Graphics.FromImage(img)
                        gr.FillRectangle(Brushes.White, New Rectangle(0, 0, 990, 1400))
                        mais = PaginaRelatorio(gr, New Rectangle(20, 20, 950, 1360))
                    End Using
                    Using stream As New IO.MemoryStream
                        ' Each page becomes BMP bytes, embedded as an image scaled to the full A4
                        ' size.
                        img.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
                        Dim pagina As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(stream.ToArray)
                        pagina.SetAbsolutePosition(1, 1)
                        pagina.ScaleAbsolute(doc.PageSize.Width, doc.PageSize.Height)
                        doc.Add(pagina)
                    End Using
                End Using
                ' A new page is added only while lines remain, so no blank page is left at the
                ' end.
                If mais Then doc.NewPage()
            Loop
            doc.Close()
            fileOut.Close()
            LinhaAtual = 0
            paginaatual = 1
            ' Opens the PDF with the program the system associates with the file type.
            Process.Start(localpdf)
        Catch ex As Exception
            ' Any failure while writing or opening the file is shown with its message and stack
            ' trace.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

End Class
