''' <summary>
''' Shows one cutting plan at a time from Vetor. The grid DtvListaVetores picks the plan, and
''' DrawViewer fills the statistics labels and paints the sheet and its pieces onto Panel1 through
''' the shared Graficos instance GPRINT. Current carries the chosen plan between Load, the grid's
''' selection handler and the Paint handler, and each of these ends in DrawViewer. Vetor and Current
''' must be set before the form loads. Selection changes are ignored until Load sets flagSelect, and
''' isDrawing with redrawPending turns a draw requested during another draw into a later repaint.
''' </summary>
Public Class FrmVetores
    Public Property Vetor As List(Of VetorCortes)

    ''' <summary>
    ''' Index into Vetor of the plan on screen, set by the caller before showing and by the
    ''' selection handler afterwards.
    ''' </summary>
    Public Property Current As Integer

    Private GPRINT As Graficos

    ''' <summary>
    ''' Stays False until Load, so SelectionChanged events raised earlier neither change Current nor
    ''' draw.
    ''' </summary>
    Private flagSelect As Boolean = False

    ''' <summary>
    ''' True while DrawViewer runs; a call arriving meanwhile, usually through Application.DoEvents,
    ''' only sets redrawPending.
    ''' </summary>
    Private isDrawing As Boolean = False
    Private redrawPending As Boolean = False
    ''' <summary>
    ''' Cleared after a successful draw, so the same failure can be shown again later.
    ''' </summary>
    Private lastDrawError As String = Nothing

    Public Sub New()
        MyBase.New()
        'Porém a inicialização sempre deverá estar aqui
        InitializeComponent()
        ' One Graficos instance is reused for every draw; DrawViewer overwrites its origin, limits
        ' and sheet size each time.
        GPRINT = New Graficos()
        GPRINT.ListaMateriais = xListaMateriais
    End Sub

    Private Sub FrmVetores_Load(sender As System.Object,
                ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enabled before moving the current cell, so the selection change below also runs the
        ' handler and draws.
        flagSelect = True

        For i As Integer = 0 To Me.DtvListaVetores.Rows.Count - 1
            ' When no row's cell 0 matches Current, the grid's selection is left as it is.
            If (Me.DtvListaVetores.Rows(i).Cells(0).Value = Current) Then
                Me.DtvListaVetores.CurrentCell = Me.DtvListaVetores.Rows(i).Cells(0)
                Exit For
            End If
        Next

        ' Invalidate queues a Paint that draws again through Panel1_Paint; the direct call draws
        ' without waiting for it.
        Panel1.Invalidate()
        DrawViewer(Current, False, Panel1)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object,
                ByVal e As System.EventArgs) Handles DtvListaVetores.SelectionChanged
        If ((Me.Vetor.Count > 0) AndAlso flagSelect) Then
            ' The value in cell 0 is used directly as the index into Vetor, so that column must
            ' hold each plan's list position.
            Current = CInt(Me.DtvListaVetores.Rows(DtvListaVetores.CurrentRow.Index).Cells(0).Value)

            Panel1.Invalidate()
            DrawViewer(Current, False, Panel1)
        End If
    End Sub

    Private Sub DrawViewer(ByVal iv As Integer, ByVal comseq As Boolean, _
                           ByRef ctrl As Control, _
                           Optional ByVal blackwhite As Boolean = False)
        Dim wc As Single = 0
        Dim hc As Single = 0

        Dim sbr As Brush = Nothing
        Dim isSobra As Boolean = False

        Dim g As Drawing.Graphics = Nothing
        Dim DrawEachIndex As Boolean = False

        ' A nested call only flags a repaint, which the Finally block of the running call turns
        ' into an Invalidate.
        If isDrawing Then
            redrawPending = True
            Exit Sub
        End If
        isDrawing = True

        GPRINT.cX = 40
        GPRINT.cY = 40

        Try
            Dim x As Integer = 0

            x = 0

            GPRINT.RefiloX = RX
            GPRINT.RefiloY = RY

            ' Keeps a 100-pixel margin, e.g. a 600x400 panel gives a 500x300 limit.
            GPRINT.MaxWidth = ctrl.Width - 100
            GPRINT.MaxHeight = ctrl.Height - 100

            wc = Vetor(iv).BaseChapa
            hc = Vetor(iv).AlturaChapa

            GPRINT.Base = wc
            GPRINT.Altura = hc

            g = ctrl.CreateGraphics()

            '---Imprimindo dados---'
            lbIndex.Text = "Indice do Plano: " & Vetor(iv).Irr

            lbDescr.Text = "Material: " & Vetor(iv).Descricao

            lbQtPecas.Text = "Qt. Peças: " & Vetor(iv).QuantPecas

            lbQtdPeca.Text = "Peças Falt.: " & Vetor(iv).PecasFaltantes

            lbQtdCortes.Text = "Qt. Cortes: " & Vetor(iv).QuantCortes

            LbAreafalt.Text = "Area Falt.: " & Vetor(iv).AreaFalt
            lbAreaS.Text = "Area Sobrante: " & Vetor(iv).AreaSobr

            lbMaiorS.Text = "Maior sobra: " & Vetor(iv).MaiorSobra

            lbFaseMax.Text = "Fase Max.: " & Vetor(iv).FaseMax


            LbDuplicatas.Text = "Duplicatas: " & Vetor(iv).Duplicatas

            lbQtdS.Text = "Qt. Sobras: " & Vetor(iv).QuantSobras

            lbMaiorCompr.Text = "Maior Compr.: " & Vetor(iv).MaiorComprimento
            LbMaiorPeca.Text = "Maior Peça: " & Vetor(iv).MaiorPeca


            ' The sheet is drawn first in BurlyWood at full base and height, so the pieces are
            ' painted over it.
            GPRINT.CreateViewer(0, iv, Vetor(iv).Codigo, 1, wc, hc, Brushes.BurlyWood, g, 0, wc, hc, False, DrawEachIndex)

            For x = x To Vetor(iv).vListaPedacos.Count - 1
                ' Only pieces whose Plano equals the plan's Irr are drawn; the rest are skipped
                ' but still pass through DoEvents.
                If (Vetor(iv).vListaPedacos(x).Plano = Vetor(iv).Irr) Then
                    isSobra = False

                    ' Numeric Ids pick a brush by value: "0" uses sbrush(0) and marks a leftover,
                    ' while "3" uses sbrush(4).
                    If (IsNumeric(Vetor(iv).vListaPedacos(x).Id)) Then
                        If (Vetor(iv).vListaPedacos(x).Id = CStr(0)) Then
                            isSobra = True
                            sbr = Globals.sbrush(0)
                        Else
                            isSobra = False
                            sbr = Globals.sbrush(CInt(Vetor(iv).vListaPedacos(x).Id) + 1)
                        End If
                    Else
                        Select Case Vetor(iv).vListaPedacos(x).Id
                            ' Text "s" gets the same brush as "0" but is not marked as a leftover;
                            ' any other text uses sbrush(1).
                            Case "s"
                                isSobra = False
                                sbr = Globals.sbrush(0)
                            Case Else
                                isSobra = False
                                sbr = Globals.sbrush(1)
                        End Select
                    End If

                    ' In black-and-white mode the chosen brush is ignored and every piece is
                    ' filled white; isSobra is still passed.
                    If (blackwhite) Then
                        GPRINT.CreatePeça(g,
                                          Vetor(iv).vListaPedacos(x).Id,
                                          Vetor(iv).vListaPedacos(x).Descricao,
                                          Vetor(iv).vListaPedacos(x).Rotaciona,
                                          Vetor(iv).vListaPedacos(x).Base,
                                          Vetor(iv).vListaPedacos(x).Altura,
                                          Vetor(iv).vListaPedacos(x).X, Vetor(iv).vListaPedacos(x).Y,
                                          Brushes.White,
                                          Vetor(iv).Codigo,
                                          wc, hc, Vetor(iv).vListaPedacos(x).BordaS,
                                          Vetor(iv).vListaPedacos(x).BordaI, Vetor(iv).vListaPedacos(x).BordaE,
                                          Vetor(iv).vListaPedacos(x).BordaD,
                                          isSobra, DrawEachIndex, Nothing)
                    Else
                        GPRINT.CreatePeça(g,
                                          Vetor(iv).vListaPedacos(x).Id,
                                          Vetor(iv).vListaPedacos(x).Descricao,
                                          Vetor(iv).vListaPedacos(x).Rotaciona,
                                          Vetor(iv).vListaPedacos(x).Base,
                                          Vetor(iv).vListaPedacos(x).Altura,
                                          Vetor(iv).vListaPedacos(x).X, Vetor(iv).vListaPedacos(x).Y,
                                          sbr,
                                          Vetor(iv).Codigo,
                                          wc, hc, Vetor(iv).vListaPedacos(x).BordaS,
                                          Vetor(iv).vListaPedacos(x).BordaI, Vetor(iv).vListaPedacos(x).BordaE,
                                          Vetor(iv).vListaPedacos(x).BordaD,
                                          isSobra, DrawEachIndex, Nothing)
                    End If

                End If

                ' Lets queued events, including another Paint or selection change, run between
                ' pieces; a nested DrawViewer call is deferred and redrawn after this call ends.
                Application.DoEvents()
            Next

            x = 0
            lastDrawError = Nothing
        Catch ex As Exception
            ' Errors such as an out-of-range plan index are shown, not thrown; the same error is
            ' shown once until a drawing succeeds.
            If ex.Message <> lastDrawError Then
                lastDrawError = ex.Message
                MsgBox("DrawViewer: " & ex.Message & vbCrLf & ex.StackTrace)
            End If
        Finally
            ' The Graphics from CreateGraphics is disposed on every exit, including after an
            ' error.
            If g IsNot Nothing Then g.Dispose()
            isDrawing = False
            ' A request that came in during this draw is replayed as a new Paint, so the panel
            ' ends up showing the latest Current.
            If redrawPending Then
                redrawPending = False
                ctrl.Invalidate()
            End If
        End Try
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Each repaint draws the plan at Current in colour.
        DrawViewer(Current, False, Panel1)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
