' Handles the events of the cutting-plan preview window. It loads toolbar icons and the list of
' sheet materials, lets the user step through and redraw cutting plans, and runs printing or PDF
' export of the plans and of the report. Both print buttons first read company data and
' per-section fonts from the first table of ConfigDS, then open an FrmPrint preview. That
' preview's result chooses between sending to a printer (OK) and exporting to PDF (Yes). The page
' and line counters held in this class are reset before and after each preview, print or export
' pass, so every pass starts from the same state.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the sheet currently drawn in the viewer. The sequence toggle passes it to
    ''' DrawViewerCorte so the same sheet is redrawn in the other mode.
    ''' </summary>
    Private ixch As Integer = 0 '* contador de chapas na tela atual
    Private ixchMult As Integer = 0 '* contador de chapas na tela atual
    Private Multss As Integer = 0 '* contador de chapas na tela atual
    ''' <summary>
    ''' True while the cut-sequence group (GrCortes) is shown in place of the info group (GrInfo).
    ''' It is also passed to DrawViewerCorte to choose how the sheet is drawn.
    ''' </summary>
    Private flagSeq As Boolean = False
    Dim flagRetEti As Boolean = False
    Dim IndiceAtual As Integer = 0
    Dim quantPages As Integer = 0
    Dim ind As Integer = 0
    Dim mult As Single = 1
    Dim flagPosicao As Integer = 0
    Dim PosLoop As Integer = 0
    Dim PosLoopLista As Integer = 0
    Dim PosLoopFitas As Integer = 0
    Dim PosLoopSobras As Integer = 0
    Dim PosLoopIdsViewer As Integer = 0
    Dim EtiCountViewer As Integer = 0
    Dim EtiCCur As Integer = 0
    Public flagMultiView As Boolean = False
    Public flagSelect As Boolean = False
    Dim inverter As Integer = 0

    Dim flagMultiplaPlaca As Boolean = False

    Dim impcolor As Boolean = True
    Dim incluilista As Boolean = False

    ''' <summary>
    ''' Default font description pieces. strTag is built from them, so they must stay declared above
    ''' it: field initializers run in declaration order.
    ''' </summary>
    Dim cr As String = "Color.Black"
    Dim ft As String = "Arial"
    Dim sz As Single = 9
    ''' <summary>
    ''' Default section font in the form color;font;size;bold;italic;underline, with each style flag
    ''' written as 1 or 0. With bold, italic and underline all False this gives
    ''' "Color.Black;Arial;9;0;0;0". Any section key missing from the configuration, or present with
    ''' an empty value, is split from this string and passed to GetFont.
    ''' </summary>
    Dim strTag As String = cr & ";" & ft & ";" & sz & ";" & If(bold = True, 1, 0) & ";" & If(italic = True, 1, 0) & ";" & If(underline = True, 1, 0)
    Dim Flagfptitulo As Boolean = False
    Dim Flagfpinfos As Boolean = False
    Dim Flagfpitens As Boolean = False
    Dim Flagfprodape As Boolean = False
    Dim Flagfrtitulo As Boolean = False
    Dim Flagfrinfos As Boolean = False
    Dim Flagfrcabecalho As Boolean = False
    Dim Flagfrdetalhes As Boolean = False
    Dim Flagfritens As Boolean = False
    Dim Flagfrobs As Boolean = False
    Dim Flagfrrodape As Boolean = False

    Public idpeça As Integer = 0
    Public qtchapas As Integer = 0
    Public qtsobras As Integer = 0
    Public qtchapasM As Integer = 0
    Public qtpeça As Integer = 0
    Public basepeça As Single = 0
    Public altpeça As Single = 0
    Public rota As Integer = 0

    ''' <summary>
    ''' Print pass state: curview, paginaatual, soma, p and vtotal are set back to 0, 1, False, 0
    ''' and 0 around every preview, print and PDF pass in both print handlers.
    ''' </summary>
    Dim curview As Integer = 0
    Dim paginaatual As Integer = 1
    Dim soma As Boolean = False
    Public modo As Integer = 0
    Public p As Integer = 0
    Dim vtotal As Single = 0

    Dim _pena As Pen = New Pen(Brushes.Black, 2.0F)
    Dim _serra As Pen = New Pen(Brushes.Black, 2.0F)

    Dim flagDtvCortes As Boolean = False

    ''' <summary>
    ''' Choice made in the plans print prompt: 1 for all materials, 0 for only the material selected
    ''' in ToolCbxChapas.
    ''' </summary>
    Dim tipoPrint As Integer = 0
    ''' <summary>
    ''' RX and RY are copied once, when the form instance is created. Later changes to RX or RY are
    ''' not seen by these fields.
    ''' </summary>
    Dim RefiloX As Single = RX
    Dim RefiloY As Single = RY

    Dim MaxWidth As Single = 0
    Dim MaxHeight As Single = 0

    ''' <summary>
    ''' Creates the two Graficos instances before the form loads. The Load handler replaces both
    ''' with fresh instances and gives them the material list.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GMAIN = New Graficos
        GPRINT = New Graficos

    End Sub

    ''' <summary>
    ''' Icons are loaded only when the file exists, so a missing image leaves the button's designer
    ''' image unchanged. The path is xres concatenated directly with the file name, so xres has to
    ''' end with a directory separator.
    ''' </summary>
    Private Sub FrmPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If File.Exists(xres & "next.png") Then
            Dim img1 As New Bitmap(xres & "next.png")
            btnProxima.Image = img1
        End If

        If File.Exists(xres & "back.png") Then
            Dim img2 As New Bitmap(xres & "back.png")
            btnAnterior.Image = img2
        End If


        If File.Exists(xres & "seq_cortes.png") Then
            Dim img3 As New Bitmap(xres & "seq_cortes.png")
            btnSequencia.Image = img3
        End If

        If File.Exists(xres & "print_planos.png") Then
            Dim img4 As New Bitmap(xres & "print_planos.png")
            btnPrintPlanos.Image = img4
        End If

        If File.Exists(xres & "relatorio.png") Then
            Dim img5 As New Bitmap(xres & "relatorio.png")
            btnRelatorio.Image = img5
        End If

        If File.Exists(xres & "etiquetas.png") Then
            Dim img6 As New Bitmap(xres & "etiquetas.png")
            btnEtiquetas.Image = img6
        End If

        If File.Exists(xres & "export.png") Then
            Dim img7 As New Bitmap(xres & "export.png")
            btnExport.Image = img7
        End If

        If File.Exists(xres & "multi_view.png") Then
            Dim img8 As New Bitmap(xres & "multi_view.png")
            btnMultiView.Image = img8
        End If
        ' New instances are created here so that GMAIN and GPRINT receive the current
        ' xListaMateriais each time the form loads.
        GPRINT = New Graficos
        GMAIN = New Graficos

        GPRINT.ListaMateriais = xListaMateriais
        GMAIN.ListaMateriais = xListaMateriais

        ToolCbxChapas.Items.Clear()
        If xListaMateriais.Count > 0 Then
            For i = 0 To xListaMateriais.Count - 1
                ' Only materials of Tipo 0, 5, 6, 7 or 8 go into the combo; other types never
                ' appear as sheets. Each entry is the material's Codigo.
                If xListaMateriais(i).Tipo = 0 Or xListaMateriais(i).Tipo = 5 Or xListaMateriais(i).Tipo = 6 Or xListaMateriais(i).Tipo = 7 Or xListaMateriais(i).Tipo = 8 Then
                    ToolCbxChapas.Items.Add(xListaMateriais(i).Codigo)
                End If
            Next
        End If

        ' Selecting index 0 raises SelectedIndexChanged, which calls IdentChapaPlanoCorte, so the
        ' first listed sheet is shown as soon as the form opens. With no eligible material,
        ' nothing is selected and no plan is drawn.
        If ToolCbxChapas.Items.Count > 0 Then
            ToolCbxChapas.SelectedIndex = 0
        End If
        UpdateColorsfitas()

        ' Shows the saw width and the RX and RY trims as loaded, converted implicitly to text.
        LbSerra.Text = saw
        LbRx.Text = RX
        LbRy.Text = RY

    End Sub
    ''' <summary>
    ''' Navigation and selection handlers all check that the combo has items, so NavegarCorte and
    ''' IdentChapaPlanoCorte never run without a material.
    ''' </summary>
    Private Sub btnProxima_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProxima.Click
        If ToolCbxChapas.Items.Count > 0 Then
            NavegarCorte(btnProxima)
        End If
    End Sub
    Private Sub btnAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnterior.Click

        If ToolCbxChapas.Items.Count > 0 Then
            NavegarCorte(btnAnterior)
        End If
    End Sub

    Private Sub ToolCbxChapas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolCbxChapas.SelectedIndexChanged
        If ToolCbxChapas.Items.Count > 0 Then
            IdentChapaPlanoCorte(ToolCbxChapas)
        End If
    End Sub

    ''' <summary>
    ''' Each click swaps between the info view and the cut-sequence view. The two group boxes are
    ''' never both visible after a click. flagDtvCortes follows flagSeq.
    ''' </summary>
    Private Sub btnSequencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSequencia.Click

        If flagSeq = False Then
            flagSeq = True
            GrInfo.Visible = False
            GrCortes.Visible = True
            flagDtvCortes = True
        Else
            flagSeq = False
            GrInfo.Visible = True
            GrCortes.Visible = False
            flagDtvCortes = False
        End If

        ' The panel is invalidated before the redraw so the previous drawing is cleared. The
        ' current sheet is then redrawn in the mode flagSeq now selects.
        Panel1.Invalidate(Panel1.Region)
        DrawViewerCorte(ixch, ToolCbxChapas.SelectedItem, flagSeq, Panel1, False)

    End Sub

    ' IMPRIMIR PLANOS
    Private Sub btnPrintPlanos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPlanos.Click

        ' Yes prints every material's plan and No prints only the selected material. Closing the
        ' prompt any other way also counts as No.
        If MsgBox("Imprimir o plano de todos os materiais?" & vbNewLine & vbNewLine & "Sim >>> Imprime o plano de todos materiais utilizados." & vbNewLine & "Não >>> Imprime o plano somente do material selecionado", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            tipoPrint = 1
        Else
            tipoPrint = 0
        End If

        ' The flags are cleared before the configuration scan. A section whose key never appears
        ' then stays False and gets the strTag default after the loop.
        Flagfptitulo = False
        Flagfpinfos = False
        Flagfpitens = False
        Flagfprodape = False

        GPRINT = New Graficos
        GPRINT.ListaMateriais = xListaMateriais

        ' Each configuration row holds its key, trimmed, in column 0 and its value in column 2. If
        ' a key appears more than once, the last row wins, because each match overwrites the same
        ' global.
        For Each dr As DataRow In ConfigDS.Tables(0).Rows
            If Trim(dr(0).ToString) = "logo" Then
                logo = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "nome" Then
                nomeemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "endereco" Then
                endemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "cep" Then
                cepemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "municipio" Then
                Local = dr(2).ToString
                munemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "uf" Then
                ufemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "telefone1" Then
                telemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "e-mail" Then
                emailemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "cabecalho" Then
                cabecalho = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "obs" Then
                obs = dr(2).ToString
            End If

            ' A stored value of exactly "1" turns color printing off. Any other value, including
            ' an empty one, leaves it on.
            If Trim(dr(0).ToString) = "impcolor" Then
                If dr(2).ToString = CStr(1) Then
                    impcolor = False
                Else
                    impcolor = True
                End If
            End If

            ' The flag is set even when the value is empty. An empty value therefore gets the
            ' strTag default here.
            If Trim(dr(0).ToString) = "fptitulo" Then
                Flagfptitulo = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft1 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft1 = GetFont(props)
                    End If
                Else
                    ft1 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "fpinfos" Then
                Flagfpinfos = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft2 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft2 = GetFont(props)
                    End If
                Else
                    ft2 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "fpitens" Then
                Flagfpitens = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft3 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft3 = GetFont(props)
                    End If
                Else
                    ft3 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "fprodape" Then
                Flagfprodape = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft4 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft4 = GetFont(props)
                    End If
                Else
                    ft4 = GetFont(props)
                End If
            End If

        Next

        ' Fallback for sections with no configuration row. ft1 to ft4 are shared with the report
        ' button, so they are rebuilt here every time and never carry the report's fonts into the
        ' plans.
        If Not Flagfptitulo Then
            props = (strTag).Split(";")
            ft1 = GetFont(props)
        End If
        If Not Flagfpinfos Then
            props = (strTag).Split(";")
            ft2 = GetFont(props)
        End If
        If Not Flagfpitens Then
            props = (strTag).Split(";")
            ft3 = GetFont(props)
        End If
        If Not Flagfprodape Then
            props = (strTag).Split(";")
            ft4 = GetFont(props)
        End If

        curview = 0
        ' The FrmPrint dialog's result decides the outcome: OK opens the printer dialog, Yes
        ' exports a PDF, and any other result does neither.
        Dim result As DialogResult = Windows.Forms.DialogResult.None
        Dim ppd As New FrmPrint()
        ppd.btnPdf.Visible = True
        ppd.Text = "Planos de cortes"
        Dim pd As New PrintDocument
        ' The preview control renders pd, so pdPlanos_PrintPageCorte runs during the preview
        ' itself and again for a real print.
        AddHandler pd.PrintPage, AddressOf pdPlanos_PrintPageCorte
        ppd.PrintPreviewControl1.Document = pd
        pd.DocumentName = "Planos de cortes"
        result = ppd.ShowDialog

        ' The preview pass has advanced these counters. Resetting them here lets the printer pass
        ' start again from the first page.
        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
        curview = 0

        If result = DialogResult.OK Then
            PrintDialog1.Document = pd
            ' result is overwritten by the printer dialog, which returns OK or Cancel. So the Yes
            ' branch below runs only when the preview itself returned Yes, never after printing.
            result = PrintDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                pd.DocumentName = "Planos de cortes"
                ' StandardPrintController prints without the status window that the default
                ' controller shows.
                pd.PrintController = New StandardPrintController
                pd.Print()
            End If
        End If

        ' The list positions and vtotal are also cleared before the PDF export, so it starts from
        ' the first material and a zero total.
        If result = DialogResult.Yes Then
            flagPosicao = 0
            PosLoop = 0
            PosLoopLista = 0
            PosLoopIdsViewer = 0
            PosLoopSobras = 0
            LinhaAtual = 0
            paginaatual = 1
            soma = False
            p = 0
            curview = 0
            vtotal = 0
            pdPlanos_PDF()
        End If

        ' Left at their initial values after every outcome, so the next button click or redraw
        ' does not start mid-document.
        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
        curview = 0
        ' Both objects are created on each click and disposed here. The PrintPage handler added to
        ' pd goes away with it.
        ppd.Dispose()
        pd.Dispose()
    End Sub

    ' RELATÓRIO
    Private Sub btnRelatorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRelatorio.Click
        ' Same pattern as the plans button, with seven font sections (ft1 to ft7) and two extra
        ' report settings, valorscorte and incluilista.
        Flagfrtitulo = False
        Flagfrinfos = False
        Flagfrcabecalho = False
        Flagfrdetalhes = False
        Flagfritens = False
        Flagfrobs = False
        Flagfrrodape = False

        GPRINT = New Graficos
        GPRINT.ListaMateriais = xListaMateriais

        For Each dr As DataRow In ConfigDS.Tables(0).Rows
            If Trim(dr(0).ToString) = "logo" Then
                logo = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "nome" Then
                nomeemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "endereco" Then
                endemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "cep" Then
                cepemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "municipio" Then
                Local = dr(2).ToString
                munemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "uf" Then
                ufemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "telefone1" Then
                telemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "e-mail" Then
                emailemp = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "cabecalho" Then
                cabecalho = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "obs" Then
                obs = dr(2).ToString
            End If
            ' valorCorte is assigned the raw text of the value; no conversion or validation is
            ' done at this point.
            If Trim(dr(0).ToString) = "valorscorte" Then
                valorCorte = dr(2).ToString
            End If
            If Trim(dr(0).ToString) = "incluilista" Then
                ' An empty value or a value equal to 0 leaves the piece list out of the report;
                ' any other value includes it. The setting keeps its previous state if the key is
                ' absent.
                If dr(2).ToString = Nothing OrElse dr(2).ToString = 0 Then
                    incluilista = False
                Else
                    incluilista = True
                End If
            End If


            If Trim(dr(0).ToString) = "frtitulo" Then
                Flagfrtitulo = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft1 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft1 = GetFont(props)
                    End If
                Else
                    ft1 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "frinfos" Then
                Flagfrinfos = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft2 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft2 = GetFont(props)
                    End If
                Else
                    ft2 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "frcabecalho" Then
                Flagfrcabecalho = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft3 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft3 = GetFont(props)
                    End If
                Else
                    ft3 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "frdetalhes" Then
                Flagfrdetalhes = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft4 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft4 = GetFont(props)
                    End If
                Else
                    ft4 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "fritens" Then
                Flagfritens = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft5 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft5 = GetFont(props)
                    End If
                Else
                    ft5 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "frobs" Then
                Flagfrobs = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft6 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft6 = GetFont(props)
                    End If
                Else
                    ft6 = GetFont(props)
                End If
            End If
            If Trim(dr(0).ToString) = "frrodape" Then
                Flagfrrodape = True
                If Not IsDBNull(dr(2).ToString) Then
                    If dr(2).ToString <> Nothing Then
                        props = (dr(2).ToString).Split(";")
                        ft7 = GetFont(props)
                    Else
                        props = (strTag).Split(";")
                        ft7 = GetFont(props)
                    End If
                Else
                    ft7 = GetFont(props)
                End If
            End If

        Next

        ' Defaults for report sections that have no configuration row. This also overwrites any
        ' fonts left in ft1 to ft4 by a previous plans print.
        If Not Flagfrtitulo Then
            props = (strTag).Split(";")
            ft1 = GetFont(props)
        End If
        If Not Flagfrinfos Then
            props = (strTag).Split(";")
            ft2 = GetFont(props)
        End If
        If Not Flagfrcabecalho Then
            props = (strTag).Split(";")
            ft3 = GetFont(props)
        End If
        If Not Flagfrdetalhes Then
            props = (strTag).Split(";")
            ft4 = GetFont(props)
        End If
        If Not Flagfritens Then
            props = (strTag).Split(";")
            ft5 = GetFont(props)
        End If
        If Not Flagfrobs Then
            props = (strTag).Split(";")
            ft6 = GetFont(props)
        End If
        If Not Flagfrrodape Then
            props = (strTag).Split(";")
            ft7 = GetFont(props)
        End If
        vtotal = 0
        curview = 0
        ' The piece list is sorted by Id only when it will be included. Otherwise ListaPecasOrder
        ' keeps whatever it held before.
        If incluilista = True Then
            Globals.ListaPecasOrder = Globals.xListaPecas.OrderBy(Function(x) x.Id).ToList
        End If
        Dim result As DialogResult = Windows.Forms.DialogResult.None
        Dim ppd As New FrmPrint()
        ppd.btnPdf.Visible = True
        ppd.Text = "Relatório de Planos de cortes"
        Dim pd As New PrintDocument
        AddHandler pd.PrintPage, AddressOf pdRelatorio_PrintPageCorte
        ppd.PrintPreviewControl1.Document = pd
        pd.DocumentName = "Relatório de Planos de cortes"
        ' Unlike the plans button, the report resets all pass state, list positions included,
        ' before the preview as well as before printing and export. Each pass of
        ' pdRelatorio_PrintPageCorte therefore begins at the first material and the first list
        ' line.
        flagPosicao = 0
        PosLoop = 0
        PosLoopLista = 0
        PosLoopIdsViewer = 0
        PosLoopSobras = 0
        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
        curview = 0
        vtotal = 0
        result = ppd.ShowDialog
        If result = DialogResult.OK Then
            PrintDialog1.Document = pd
            ' The reset is repeated because the preview pass has moved every position and page
            ' counter.
            flagPosicao = 0
            PosLoop = 0
            PosLoopLista = 0
            PosLoopIdsViewer = 0
            PosLoopSobras = 0
            LinhaAtual = 0
            paginaatual = 1
            soma = False
            p = 0
            curview = 0
            vtotal = 0
            result = PrintDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                pd.DocumentName = "Relatório de Planos de cortes"
                pd.PrintController = New StandardPrintController
                pd.Print()
            End If
        End If

        ' Reached only when the preview returned Yes; the report is then exported to PDF with all
        ' positions and totals cleared first.
        If result = DialogResult.Yes Then
            flagPosicao = 0
            PosLoop = 0
            PosLoopLista = 0
            PosLoopIdsViewer = 0
            PosLoopSobras = 0
            LinhaAtual = 0
            paginaatual = 1
            soma = False
            p = 0
            curview = 0
            vtotal = 0
            pdRelatorios_PDF()
        End If
        ' Final reset after every outcome, including cancel. Then the dialog and the document
        ' created for this click are disposed.
        LinhaAtual = 0
        paginaatual = 1
        soma = False
        p = 0
        curview = 0
        vtotal = 0
        ppd.Dispose()
        pd.Dispose()
    End Sub
End Class
