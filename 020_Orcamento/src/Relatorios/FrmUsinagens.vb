' Computes drilling and grooving operations for the pieces of each module in ListaModulos, writes
' them to one text file per piece in the usinagem folder under mpath, and lets the user browse,
' print and export them. GerarUsinagens walks each module's pieces. For a piece with fittings it
' opens that piece's file as sw1, finds touching neighbours with coordinate predicates, and hands
' them to FurarLado. FurarLado writes the piece's own holes to sw1 and each neighbour's holes to a
' freshly opened sw2. Back panels coded fundo or fundo_gv go to CanalLado, which writes grooves on
' their neighbours. Both helpers read the piece size and position that GerarUsinagens leaves in
' form fields, so they only make sense inside its loop. SetFuro and SetCanal add every operation
' to the piece's ListaUsinagens as well as to the file, and the module combo, preview panel, grid
' and printed plans read those lists afterwards.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO

Namespace Relatorios
''' <summary>
''' Dialog that lists the modules whose pieces carry machining records, previews one piece at a time
''' in Panel1 with a grid of its records, and prints plans. It also hosts the generator:
''' GerarUsinagens(True) fills the records and then calls ShowDialog, whose Load reads them.
''' </summary>
Public Class FrmUsinagens

    ''' <summary>
    ''' Pieces of the module selected in CbModulos that have at least one machining record.
    ''' GetPecasModulos fills it, ixch indexes it for the on-screen preview, and curview indexes it
    ''' when only one module is printed.
    ''' </summary>
    Dim MyListaPecas As List(Of Pecas)
    ''' <summary>
    ''' Pieces with machining records from every listed module, in ListaModulos order.
    ''' PreencherListaModulos rebuilds it, and it is printed when tipoPrint is 1.
    ''' </summary>
    Dim MyListaAllPecas As List(Of Pecas)
    ''' <summary>
    ''' Module found by its code in GetPecasModulos. It stays Nothing when the combo text matches no
    ''' module, which leaves MyListaPecas empty.
    ''' </summary>
    Dim MyModulo As Modulos
    ''' <summary>
    ''' One drawer serves both the panel preview and the printed plans. Each caller sets cX, cY,
    ''' MaxWidth and MaxHeight again right before CreatePeça, because the other use leaves different
    ''' values behind.
    ''' </summary>
    Dim GPRINT As GraficosF
    ''' <summary>
    ''' Index into MyListaPecas of the piece shown in Panel1. It is reset to 0 when the module
    ''' changes, and the navigation buttons keep it within 0..Count-1.
    ''' </summary>
    Dim ixch As Integer = 0
    ''' <summary>
    ''' Reset to 0 together with paginaatual and curview around every preview and print run.
    ''' </summary>
    Dim LinhaAtual As Integer = 0
    ''' <summary>
    ''' Page number drawn in the footer. It starts at 1 and the PrintPage handler advances it each
    ''' time it asks for another page.
    ''' </summary>
    Dim paginaatual As Integer = 1
    ''' <summary>
    ''' 1 prints the pieces of every module (MyListaAllPecas) and 0 only those of the selected
    ''' module (MyListaPecas). The Yes/No question in btnPrintPlanos_Click sets it, and both the
    ''' PrintPage handler and DrawUsinagens read it.
    ''' </summary>
    Dim tipoPrint As Integer = 0
    ''' <summary>
    ''' Index of the next piece to print. It survives between PrintPage calls so each page resumes
    ''' where the previous one stopped, which is why it must be back at 0 before every preview or
    ''' print.
    ''' </summary>
    Dim curview As Integer = 0

    Public Property Cliente As String
    Public Property Projeto As String

    ''' <summary>
    ''' Button images come from optional files in the xres folder; a missing file only leaves that
    ''' button without an image. The lists and GPRINT are created before PreencherListaModulos
    ''' because setting CbModulos.SelectedIndex there raises SelectedIndexChanged, which clears
    ''' MyListaPecas and calls Navegar. With the fields still Nothing, those calls would throw.
    ''' </summary>
    Private Sub FrmUsinagens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With KeyPreview the form gets key events before the focused control, so F10 reaches
        ' FrmUsinagens_KeyUp even while the grid or combo has focus.
        Me.KeyPreview = True

        If File.Exists(xres & "next.png") Then
            Dim bmp As New Bitmap(xres & "next.png")
            Me.btnProxima.Image = bmp
        End If
        If File.Exists(xres & "back.png") Then
            Dim bmp As New Bitmap(xres & "back.png")
            Me.btnAnterior.Image = bmp
        End If
        If File.Exists(xres & "print_planos.png") Then
            Dim bmp As New Bitmap(xres & "print_planos.png")
            Me.btnPrintPlanos.Image = bmp
        End If
        If File.Exists(xres & "export.png") Then
            Dim bmp As New Bitmap(xres & "export.png")
            Me.btnExport.Image = bmp
        End If

        MyListaPecas = New List(Of Pecas)
        MyListaAllPecas = New List(Of Pecas)
        GPRINT = New GraficosF()
        PreencherListaModulos()
    End Sub

    ''' <summary>
    ''' On F10 this builds a FrmListaPecas and calls its AddListas; the new form is not shown here.
    ''' </summary>
    Private Sub FrmUsinagens_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyValue = 121 Then 'F10
            Dim MyFrm As New FrmListaPecas
            MyFrm.AddListas()
        End If

    End Sub

    ''' <summary>
    ''' Whatever Navegar draws through CreateGraphics is wiped when the panel repaints, so the paint
    ''' handler draws the current piece again. The navigation handlers call Invalidate to trigger
    ''' this. e.Graphics is not used because Navegar opens its own Graphics.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Navegar(ixch)
    End Sub

    ''' <summary>
    ''' Working state shared by GerarUsinagens, FurarLado and CanalLado. nome1 through posz1
    ''' describe the piece whose fittings or back panel is being processed: its file name, then its
    ''' size and origin already multiplied by 10. nome2 through posz2 describe the neighbour
    ''' currently being machined. FurarLado and CanalLado read the first group without receiving it
    ''' as parameters, so GerarUsinagens must fill it for the current piece before calling either
    ''' helper.
    ''' </summary>
    Dim nome1 As String = String.Empty
    Dim nome2 As String = String.Empty
    Dim base1 As Single = 0
    Dim altu1 As Single = 0
    Dim espe1 As Single = 0
    Dim posx1 As Single = 0
    Dim posy1 As Single = 0
    Dim posz1 As Single = 0
    Dim base2 As Single = 0
    Dim altu2 As Single = 0
    Dim espe2 As Single = 0
    Dim posx2 As Single = 0
    Dim posy2 As Single = 0
    Dim posz2 As Single = 0
    ''' <summary>
    ''' Writer for the current piece's own file. GerarUsinagens opens it and SetFuro calls made from
    ''' FurarLado write to it, so it stays open while every fitting of that piece is processed.
    ''' </summary>
    Dim sw1 As StreamWriter
    ''' <summary>
    ''' Writer for the current neighbour's file. FurarLado and CanalLado reopen it in append mode
    ''' for each neighbour and close it before moving to the next one.
    ''' </summary>
    Dim sw2 As StreamWriter
    Dim tolerance As Single = 0.1F

    ''' <summary>
    ''' Rebuilds the machining output from scratch. The usinagem folder is emptied first because the
    ''' writers append to an existing file and write the PEÇA header only to a new one, so leftovers
    ''' from an earlier run would otherwise be extended. Pieces with fittings get holes on
    ''' themselves and their neighbours through FurarLado, and back panels coded fundo or fundo_gv
    ''' get grooves on their neighbours through CanalLado. With show set, the dialog opens
    ''' afterwards.
    ''' </summary>
    Public Sub GerarUsinagens(Optional show As Boolean = False)

        Try
            ' Only the files are deleted, so the folder stays. A missing folder is created so that
            ' later StreamWriter calls can open paths inside it. Any failure here stops generation
            ' before anything is written.
            If Directory.Exists(mpath & "usinagem") Then
                Dim files As String
                For Each files In Directory.GetFiles(mpath & "usinagem")
                    File.Delete(files)
                Next
            Else
                My.Computer.FileSystem.CreateDirectory(mpath & "usinagem")
            End If
        Catch ex As Exception
            MsgBox("Problema ao limpar a pasta de usinagens: " & vbCr & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Try
            ' Modules are handled one at a time, and neighbours are only searched in mod1.Pecas,
            ' so a fitting machines pieces of its own module only.
            For m As Integer = 0 To ListaModulos.Count - 1
                Dim mod1 As Modulos = ListaModulos(m)
                For i As Integer = 0 To mod1.Pecas.Count - 1
                    Dim peca = mod1.Pecas(i)
                    ' Pieces without fittings skip the hole pass but still reach the back-panel
                    ' groove pass below.
                    If peca.ListaFerragens.Count > 0 Then
                        'gerar arquivo:
                        nome1 = mpath & "usinagem\" & mod1.Codigo & "-" & Trim(peca.Descricao) & "-" & peca.Numero & ".txt"
                        ' Size and origin are multiplied by 10 before any position is computed,
                        ' and the hole coordinates worked out later are built on these scaled
                        ' values. Example: Base = 60 and X0 = 12 become 600 and 120.
                        base1 = peca.Base * 10
                        altu1 = peca.Altura * 10
                        espe1 = peca.Esp * 10
                        posx1 = peca.X0 * 10
                        posy1 = peca.Y0 * 10
                        posz1 = peca.Z0 * 10
                        ' The file name joins module code, trimmed description and piece number,
                        ' so pieces that share all three write into one file. If the piece was
                        ' already written as someone's neighbour, the file is appended to without
                        ' a second header. A new file starts with a PEÇA block holding base,
                        ' height and thickness.
                        If File.Exists(nome1) Then
                            sw1 = New StreamWriter(nome1, True)
                        Else
                            sw1 = New StreamWriter(nome1, False)
                            sw1.WriteLine("PEÇA")
                            sw1.WriteLine(base1)
                            sw1.WriteLine(altu1)
                            sw1.WriteLine(espe1)
                            sw1.WriteLine("FIMPEÇA")
                        End If

                        ' Each fitting selects its neighbours with a predicate over mod1.Pecas and
                        ' passes them to FurarLado with the face code for holes on this piece: 1
                        ' for fittings of Tipo 16 and 17, 2 for ACIMA, 3 for ABAIXO, 4 for
                        ' ESQUERDA and 5 for DIREITA. The predicates use And and Or, which
                        ' evaluate every operand, and And binds tighter than Or.
                        For Each ferr In peca.ListaFerragens
                            Select Case ferr.Tipo
                                Case 16 'abrir pontas
                                    ' The piece code tells which end of the piece the fitting sits
                                    ' on, and so which edge of the neighbour must meet it.
                                    Select Case peca.Codigo
                                        Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                            ' Matches Tipo 1 pieces that meet three conditions.
                                            ' They must end in Y exactly where this piece starts
                                            ' (c.Y0 + c.Base = peca.Y0, with no rounding). Their
                                            ' thickness span in X must contain this piece's right
                                            ' end. Their Z range must contain, or lie within, this
                                            ' piece's Z range. Example: peca.X0 = 0 with Base =
                                            ' 50, and c.X0 = 49 with Esp = 1.8, put the right end
                                            ' 50 inside 49..50.8, so c matches.
                                            FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                             Return c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And
                                                                                    peca.Y0 = c.Y0 + c.Base And
                                                                                    ((peca.X0 + peca.Base >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Esp) And
                                                                                    ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                    (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura)))
                                                                         End Function),
                                                      mod1, peca, ferr, 1)
                                        Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                            ' Same test as for the right-side codes, but on this
                                            ' piece's left end: X0 must lie within c.X0..c.X0 +
                                            ' c.Esp.
                                            FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                             Return c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And
                                                                                    peca.Y0 = c.Y0 + c.Base And
                                                                                    (peca.X0 >= c.X0 And peca.X0 <= c.X0 + c.Esp) And
                                                                                    ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                    (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura))
                                                                         End Function),
                                                      mod1, peca, ferr, 1)
                                        Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te",
                                                "ptbasc_td"
                                            ' Matches Tipo 0 pieces whose top level c.Y0 +
                                            ' c.Altura equals either Y face of this piece. This
                                            ' piece's top edge Z0 + Altura must fall in a band
                                            ' from limRecPtasEmb below c.Z0 up to c.Z0 + c.Esp. In
                                            ' X, the neighbour's span must contain this piece's
                                            ' span or be contained by it.
                                            FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                             Return c.Handle <> peca.Handle And
                                                                                    c.Tipo = 0 And
                                                                                    (((peca.Y0 = c.Y0 + c.Altura) Or
                                                                                    (peca.Y0 + peca.Esp = c.Y0 + c.Altura)) And
                                                                                    ((peca.Z0 + peca.Altura >= c.Z0 - limRecPtasEmb And peca.Z0 + peca.Altura <= c.Z0 + c.Esp) And
                                                                                    ((peca.X0 >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Base) Or
                                                                                    (peca.X0 <= c.X0 And peca.X0 + peca.Base >= c.X0 + c.Base))))
                                                                         End Function),
                                                      mod1, peca, ferr, 1)
                                        Case "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                            ' The lower codes test this piece's bottom edge Z0
                                            ' instead, against the band c.Z0 to c.Z0 + c.Esp +
                                            ' limRecPtasEmb, so the allowance reaches above the
                                            ' neighbour rather than below it.
                                            FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                             Return c.Handle <> peca.Handle And
                                                                                    c.Tipo = 0 And
                                                                                    ((peca.Y0 = c.Y0 + c.Altura) Or
                                                                                    (peca.Y0 + peca.Esp = c.Y0 + c.Altura)) And
                                                                                    ((peca.Z0 >= c.Z0 And peca.Z0 <= c.Z0 + c.Esp + limRecPtasEmb) And
                                                                                    ((peca.X0 >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Base) Or
                                                                                    (peca.X0 <= c.X0 And peca.X0 + peca.Base >= c.X0 + c.Base)))
                                                                         End Function),
                                                      mod1, peca, ferr, 1)
                                    End Select
                                Case 17 'prateleiras - rasgo para pino
                                    ' Two searches, one for each end of the shelf. This one
                                    ' accepts Tipo 1 pieces whose thickness holds the shelf's left
                                    ' end, or that start in its left half. The last Z alternative
                                    ' accepts any overlap, so partly overlapping uprights also
                                    ' qualify. Example: a shelf with X0 = 0 and Base = 80 accepts
                                    ' an upright at c.X0 = 30 (30 < 40) but not one at 50.
                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                     Return c.Handle <> peca.Handle And
                                                                            c.Tipo = 1 And
                                                                            peca.Y0 = c.Y0 + c.Base And
                                                                            ((peca.X0 >= c.X0 And peca.X0 <= c.X0 + c.Esp) Or
                                                                            (c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base / 2)) And
                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                            (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura) Or
                                                                            (peca.Z0 + peca.Altura > c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                 End Function),
                                              mod1, peca, ferr, 1)
                                    ' The right-end search accepts pieces whose thickness holds X0
                                    ' + Base, or that lie wholly in the right half. The extra
                                    ' argument 1 becomes isRight in FurarLado, where it decides
                                    ' which edge the hole offsets are measured from for the
                                    ' marker-named neighbours.
                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                     Return c.Handle <> peca.Handle And
                                                                            c.Tipo = 1 And
                                                                            peca.Y0 = c.Y0 + c.Base And
                                                                            ((peca.X0 + peca.Base >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Esp) Or
                                                                            (c.X0 >= peca.X0 + peca.Base / 2 And
                                                                            c.X0 + c.Esp <= peca.X0 + peca.Base)) And
                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                            (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura) Or
                                                                            (peca.Z0 + peca.Altura > c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                 End Function),
                                              mod1, peca, ferr, 1, 1)
                                Case 18, 19 'encaixe macho fêmea / pinos - macho fêmea
                                    ' TipoFix names the sides that get the joint. Inside each
                                    ' case, the piece Tipo decides along which axis the neighbour
                                    ' must touch.
                                    Select Case ferr.TipoFix
                                        Case "DIREITA E ESQUERDA"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    ' Rounding both sides to one decimal tolerates small
                                                    ' floating drift: 59.99 and 60.04 both round to 60.0
                                                    ' and count as touching, while 59.94 rounds to 59.9
                                                    ' and does not. Here the neighbour's far face c.X0 +
                                                    ' c.Esp must meet this piece's X0, so the neighbour
                                                    ' sits on the left and gets face 4.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0 + c.Esp, 1) = Math.Round(peca.X0, 1) And
                                                                                            peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4)
                                                    ' Mirror test for the right side: the neighbour
                                                    ' starts at this piece's far edge X0 + Base, which
                                                    ' gives face 5.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0, 1) = Math.Round(peca.X0 + peca.Base, 1) And
                                                                                            peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5)
                                                Case 1 'peças horizontais
                                                    ' Horizontal pieces look for Tipo 2 neighbours along
                                                    ' Y. The one starting at Y0 + Base gets face 4, and
                                                    ' the one ending at Y0 (next call) gets face 5. This
                                                    ' piece's X0 must lie inside the neighbour's
                                                    ' thickness.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 2 And
                                                                                            peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp And
                                                                                            Math.Round(c.Y0, 1) = Math.Round(peca.Y0 + peca.Base, 1) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4)
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 2 And
                                                                                            peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp And
                                                                                            Math.Round(c.Y0 + c.Esp, 1) = Math.Round(peca.Y0, 1) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5)
                                                Case Else
                                                    ' Other Tipo values compare X as the vertical case
                                                    ' does but accept a Y overlap in either direction.
                                                    ' Because And binds first, the Y test reads as (this
                                                    ' piece starts inside c) Or (c starts inside this
                                                    ' piece).
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0 + c.Esp, 1) = Math.Round(peca.X0, 1) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4) 'lado esquerdo da peça deitada
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0, 1) = Math.Round(peca.X0 + peca.Base, 1) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5) 'lado direito da peça deitada
                                            End Select
                                        Case "SOMENTE ESQUERDA"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     ' SOMENTE ESQUERDA machines only the left neighbour.
                                                                                     ' For Tipo 2 and 1 the neighbour may be of any Tipo
                                                                                     ' other than this piece's, while the Case Else
                                                                                     ' branch still requires Tipo 1.
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            Math.Round(c.X0 + c.Esp, 1) = Math.Round(peca.X0, 1) And
                                                                                            peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4)
                                                Case 1 'peças horizontais
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp And
                                                                                            Math.Round(c.Y0, 1) = Math.Round(peca.Y0 + peca.Base, 1) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4)
                                                Case Else
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0 + c.Esp, 1) = Math.Round(peca.X0, 1) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 4) 'lado esquerdo da peça deitada
                                            End Select
                                        Case "SOMENTE DIREITA"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    ' SOMENTE DIREITA is the face 5 half of DIREITA E
                                                    ' ESQUERDA. Again, for Tipo 2 and 1, any neighbour
                                                    ' Tipo that differs from this piece's is accepted.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            Math.Round(c.X0, 1) = Math.Round(peca.X0 + peca.Base, 1) And
                                                                                            peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5)
                                                Case 1 'peças horizontais
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp And
                                                                                            Math.Round(c.Y0 + c.Esp, 1) = Math.Round(peca.Y0, 1) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5)
                                                Case Else
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 1 And
                                                                                            Math.Round(c.X0, 1) = Math.Round(peca.X0 + peca.Base, 1) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                                                 End Function),
                                                              mod1, peca, ferr, 5)
                                            End Select

                                        Case "ACIMA E ABAIXO"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    ' For vertical pieces, the neighbour above is a Tipo
                                                    ' 0 piece whose Z0 equals this piece's top Z0 +
                                                    ' Altura (face 2). The next call takes the one whose
                                                    ' top c.Z0 + c.Esp reaches this piece's Z0 (face 3).
                                                    ' These Z tests use exact equality, so a gap of 0.01
                                                    ' misses the neighbour.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 0 And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                            c.Z0 = peca.Z0 + peca.Altura
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 0 And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                            c.Z0 = peca.Z0 - c.Esp
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                                Case 1 'peças horizontais
                                                    ' Horizontal pieces use the same Z contact. They
                                                    ' also require this piece's X0 to lie inside the
                                                    ' neighbour's X span and accept a Y overlap in
                                                    ' either direction.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            c.Z0 = peca.Z0 + peca.Altura
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            c.Z0 = peca.Z0 - c.Esp
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                                Case Else
                                                    ' Other Tipo values look along Y instead. Face 2
                                                    ' goes to a neighbour ending at Y0 (c.Y0 = peca.Y0 -
                                                    ' c.Esp), and face 3 to one starting at Y0 + Altura.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            c.Y0 = peca.Y0 - c.Esp And
                                                                                            (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura)
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            c.Y0 = peca.Y0 + peca.Altura And
                                                                                            (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura)
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                            End Select

                                        Case "SOMENTE ACIMA"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    ' SOMENTE ACIMA repeats only the face 2 searches of
                                                    ' ACIMA E ABAIXO.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 0 And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                            c.Z0 = peca.Z0 + peca.Altura
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                                Case 1 'peças horizontais
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            c.Z0 = peca.Z0 + peca.Altura
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                                Case Else
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            c.Y0 = peca.Y0 - c.Esp And
                                                                                            (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura)
                                                                                 End Function),
                                                              mod1, peca, ferr, 2)
                                            End Select

                                        Case "SOMENTE ABAIXO"
                                            Select Case peca.Tipo
                                                Case 2 'peças verticais
                                                    ' SOMENTE ABAIXO repeats only the face 3 searches of
                                                    ' ACIMA E ABAIXO.
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo = 0 And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                            c.Z0 = peca.Z0 - c.Esp
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                                Case 1 'peças horizontais
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or
                                                                                            c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                            c.Z0 = peca.Z0 - c.Esp
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                                Case Else
                                                    FurarLado(mod1.Pecas.FindAll(Function(c)
                                                                                     Return c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                            c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                            c.Y0 = peca.Y0 + peca.Altura And
                                                                                            (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura)
                                                                                 End Function),
                                                              mod1, peca, ferr, 3)
                                            End Select

                                    End Select

                            End Select

                        Next
                        ' Closing here flushes the holes this piece received from all its
                        ' fittings. If an exception occurs before this point, the Dispose calls in
                        ' the Catch release the writer instead.
                        sw1.Close()

                    End If
                    ' Back panels are handled whether or not they carry fittings. The size and
                    ' position fields are set again from this piece because CanalLado reads them.
                    ' sw1 is not opened here, since grooves only go to the neighbours' files.
                    If peca.Codigo = "fundo" Or peca.Codigo = "fundo_gv" Then
                        base1 = peca.Base * 10
                        altu1 = peca.Altura * 10
                        espe1 = peca.Esp * 10
                        posx1 = peca.X0 * 10
                        posy1 = peca.Y0 * 10
                        posz1 = peca.Z0 * 10
                        Select Case peca.Tipo
                            Case 2 'peças verticais
                                ' For a vertical back, the four searches find the pieces its edges
                                ' run into. ptas_ec and ptas_ed are Tipo 0 pieces whose thickness
                                ' strictly contains its bottom edge Z0 or its top edge. ptas_sc
                                ' and ptas_sb are Tipo 1 pieces whose thickness holds its left
                                ' edge X0 or its right edge. The Y test keeps only neighbours deep
                                ' enough to hold the panel's whole thickness. The comparisons are
                                ' strict, so a back that only touches a face (Z0 = c.Z0 + c.Esp)
                                ' gets no groove.
                                Dim ptas_ec As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 0 And
                                                                                              (peca.Z0 < c.Z0 + c.Esp And peca.Z0 > c.Z0) And
                                                                                              (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                              c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Altura)
                                                                                   End Function)
                                Dim ptas_ed As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 0 And
                                                                                              (peca.Z0 + peca.Altura > c.Z0 And peca.Z0 + peca.Altura < c.Z0 + c.Esp) And
                                                                                              (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                              c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Altura)
                                                                                   End Function)
                                Dim ptas_sc As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 1 And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura Or
                                                                                              c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura) And
                                                                                              (peca.X0 < c.X0 + c.Esp And peca.X0 > c.X0) And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Base)
                                                                                   End Function)
                                Dim ptas_sb As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 1 And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura Or
                                                                                              c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura) And
                                                                                              (peca.X0 + peca.Base > c.X0 And peca.X0 + peca.Base < c.X0 + c.Esp) And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Base)
                                                                                   End Function)
                                ' Face codes 2 to 5 tell CanalLado which edge of the back the
                                ' neighbour holds, and that decides the groove's placement and
                                ' depth.
                                CanalLado(ptas_ec, mod1, peca, 2)
                                CanalLado(ptas_ed, mod1, peca, 3)
                                CanalLado(ptas_sc, mod1, peca, 4)
                                CanalLado(ptas_sb, mod1, peca, 5)
                            Case 0 'laterais
                                ' A Tipo 0 back uses the same scheme turned on its side. Tipo 2
                                ' neighbours must hold its Y0 or Y0 + Altura edge within their
                                ' thickness, and Tipo 1 neighbours its X0 or X0 + Base edge. The Z
                                ' test covers the back's thickness.
                                Dim ptas_fe As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 2 And
                                                                                              (peca.Y0 < c.Y0 + c.Esp And peca.Y0 > c.Y0) And
                                                                                              (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                              c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura)
                                                                                   End Function)
                                Dim ptas_fd As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 2 And
                                                                                              (peca.Y0 + peca.Altura > c.Y0 And peca.Y0 + peca.Altura < c.Y0 + c.Esp) And
                                                                                              (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or
                                                                                              c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura)
                                                                                   End Function)
                                Dim ptas_ie As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 1 And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                              c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Base) And
                                                                                              (peca.X0 < c.X0 + c.Esp And peca.X0 > c.X0) And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura)
                                                                                   End Function)
                                Dim ptas_id As List(Of Pecas) = mod1.Pecas.FindAll(Function(c)
                                                                                       Return c.Handle <> peca.Handle And
                                                                                              c.Tipo = 1 And
                                                                                              (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or
                                                                                              c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Base) And
                                                                                              (peca.X0 + peca.Base > c.X0 And peca.X0 + peca.Base < c.X0 + c.Esp) And
                                                                                              (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura)
                                                                                   End Function)
                                CanalLado(ptas_fe, mod1, peca, 2)
                                CanalLado(ptas_fd, mod1, peca, 3)
                                CanalLado(ptas_ie, mod1, peca, 4)
                                CanalLado(ptas_id, mod1, peca, 5)
                        End Select

                    End If
                Next
            Next
            ' The dialog opens only when the whole loop completes. An exception jumps to the
            ' Catch, and the dialog stays closed.
            If show Then ShowDialog()

        Catch ex As Exception
            ' Either writer may still be open if the exception happened mid-piece. Disposing
            ' releases the file handles, so the next run can delete the folder contents.
            If sw2 IsNot Nothing Then sw2.Dispose()
            If sw1 IsNot Nothing Then sw1.Dispose()
            MsgBox("Problema ao gerar furações: " & vbCr & ex.Message & vbCr & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the holes of one fitting for each neighbour in find. Holes on the neighbour go to its
    ''' own file through sw2; holes on the fitted piece go to sw1 with face code cara. Positions
    ''' come from the fields describing both pieces, so base1, posz1 and the rest must describe peca
    ''' when this runs. The ByRef parameters are never reassigned in the body. isRight is read only
    ''' by Tipo 17.
    ''' </summary>
    Private Sub FurarLado(ByRef find As List(Of Pecas), ByRef MyMod As Modulos, ByRef peca As Pecas, ByRef ferr As Ferragens, cara As Integer, Optional isRight As Integer = 0)
        ' With an empty find list nothing is written, not even the fitted piece's holes, because
        ' those are only produced inside the per-neighbour loop.
        If find.Count > 0 Then
            For i As Integer = 0 To find.Count - 1
                ' The neighbour's file may already exist from its own fittings or from an earlier
                ' neighbour pass, so it is opened for append. A header is written only when the
                ' file is new.
                nome2 = mpath & "usinagem\" & MyMod.Codigo & "-" & Trim(find(i).Descricao) & "-" & find(i).Numero & ".txt"
                base2 = find(i).Base * 10
                altu2 = find(i).Altura * 10
                espe2 = find(i).Esp * 10
                posx2 = find(i).X0 * 10
                posy2 = find(i).Y0 * 10
                posz2 = find(i).Z0 * 10
                If File.Exists(nome2) Then
                    sw2 = New StreamWriter(nome2, True)
                Else
                    sw2 = New StreamWriter(nome2, False)
                    sw2.WriteLine("PEÇA")
                    sw2.WriteLine(base2)
                    sw2.WriteLine(altu2)
                    sw2.WriteLine(espe2)
                    sw2.WriteLine("FIMPEÇA")
                End If
                Dim qtdefuros As Integer = 1
                Dim lateralface As Integer = 0

                ' When dd or ee is zero or below, fittings other than Tipo 17 and 19 are skipped
                ' for this neighbour, although a file just created keeps its header. Tipo 17 and
                ' 19 use dd and ee in other ways, so they carry on.
                If ferr.dd <= 0 Or ferr.ee <= 0 Then
                    If ferr.Tipo <> 17 And ferr.Tipo <> 19 Then
                        sw2.Close()
                        Continue For
                    End If
                End If
                Select Case ferr.Tipo
                    Case 16 'abrir pontas
                        ' dimbase is where the fitted piece starts, measured from the neighbour's
                        ' origin. dist2 is how far the neighbour extends past the fitted piece's
                        ' far end. Adding dimbase turns a position along the fitted piece into the
                        ' matching position along the neighbour.
                        Dim largura As Single = 0
                        Dim distmed As Single = 0
                        Dim dimbase As Single = 0
                        Dim dist2 As Single = 0
                        Dim qtd = 1
                        ' fn is the number of hole positions. It starts as Quant and is replaced
                        ' below when Quant is read as a spacing.
                        Dim fn As Integer = CInt(ferr.Quant)
                        Dim b_altS As Single = 0
                        Dim b_altU As Single = 0
                        Dim urlX As Single = 0
                        Dim urlY As Single = 0
                        Dim urlf As Single = 0
                        Dim courlf As Single = 0
                        Dim idxFuros As Integer = 0
                        Select Case peca.Codigo
                            Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                ' The side-mounted codes use Z offsets. Example: a neighbour
                                ' starting at posz2 = 100 and a piece at posz1 = 150 give dimbase
                                ' = 50.
                                dimbase = posz1 - posz2
                                dist2 = posz2 + altu2 - (posz1 + altu1)
                                largura = altu1 - ferr.Dist1 - ferr.Dist2
                                ' A Quant above 10 is used as a target spacing, giving qtde =
                                ' Ceiling(largura / Quant - 1) intervals. Example: largura = 500
                                ' and Quant = 32 give Ceiling(14.625) = 15 intervals, 16 positions
                                ' and distmed = 33.3. A Quant of 10 or less is a hole count: Quant
                                ' = 3 with the same largura gives distmed = 250.
                                If ferr.Quant > 10 Then
                                    Dim qtde = Math.Ceiling(largura / ferr.Quant - 1)
                                    fn = 1 + qtde
                                    If qtde > 0 Then
                                        distmed = largura / qtde
                                    End If
                                Else
                                    distmed = largura / (ferr.Quant - 1)
                                End If

                            Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                dimbase = posz1 - posz2
                                dist2 = posz2 + altu2 - (posz1 + altu1)
                                largura = altu1 - ferr.Dist1 - ferr.Dist2
                                If ferr.Quant > 10 Then
                                    Dim qtde = Math.Ceiling(largura / ferr.Quant - 1)
                                    fn = 1 + qtde
                                    If qtde > 0 Then
                                        distmed = largura / qtde
                                    End If
                                Else
                                    distmed = largura / (ferr.Quant - 1)
                                End If

                            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                                ' The ptbasc codes measure along X instead: dimbase = posx1 -
                                ' posx2, and the usable length comes from base1.
                                dimbase = posx1 - posx2
                                dist2 = posx2 + base2 - (posx1 + base1)
                                largura = base1 - ferr.Dist1 - ferr.Dist2
                                If ferr.Quant > 10 Then
                                    Dim qtde = Math.Ceiling(largura / ferr.Quant - 1)
                                    fn = 1 + qtde
                                    If qtde > 0 Then
                                        distmed = largura / qtde
                                    End If
                                Else
                                    distmed = largura / (ferr.Quant - 1)
                                End If
                            Case "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                dimbase = posx1 - posx2
                                dist2 = posx2 + base2 - (posx1 + base1)
                                largura = base1 - ferr.Dist1 - ferr.Dist2
                                If ferr.Quant > 10 Then
                                    Dim qtde = Math.Ceiling(largura / ferr.Quant - 1)
                                    fn = 1 + qtde
                                    If qtde > 0 Then
                                        distmed = largura / qtde
                                    End If
                                Else
                                    distmed = largura / (ferr.Quant - 1)
                                End If

                        End Select

                        ' At least two positions are produced, so a first and a last hole exist
                        ' for each neighbour. A short largura shows why this matters: largura = 20
                        ' with Quant = 32 gives Ceiling(-0.375) = 0, so fn would be 1; it is
                        ' raised to 2, and distmed stays 0.
                        If fn < 2 Then fn = 2

                        ' Position 1 sits Dist1 from the start, position fn sits Dist2 from the
                        ' far end, and the middle positions advance by distmed. courlf is the
                        ' coordinate on the fitted piece and urlf the matching one on the
                        ' neighbour.
                        For w As Integer = 1 To fn
                            Select Case peca.Codigo
                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                    Select Case w
                                        Case 1
                                            ' A fitting with Quant of 1 or less puts position 1 at
                                            ' the middle of the piece instead of at Dist1.
                                            If ferr.Quant > 1 Then
                                                courlf = ferr.Dist1
                                                urlf = dimbase + ferr.Dist1
                                            Else
                                                courlf = altu1 / 2
                                                urlf = dimbase + altu1 / 2
                                            End If

                                        ' On the neighbour, altu2 - dist2 equals dimbase + altu1,
                                        ' so the last urlf is the same point as courlf, moved into
                                        ' neighbour coordinates.
                                        Case fn
                                            courlf = altu1 - ferr.Dist2
                                            urlf = altu2 - dist2 - ferr.Dist2
                                        Case Else
                                            ' Middle positions are set only when distmed is at
                                            ' least 1; otherwise courlf and urlf keep the values
                                            ' left by the previous position.
                                            If distmed >= 1 Then
                                                courlf = ferr.Dist1 + (distmed * (w - 1))
                                                urlf = dimbase + ferr.Dist1 + (distmed * (w - 1))
                                            End If
                                    End Select

                                    ' Each position gets one hole on the fitted piece with
                                    ' diameter hh and depth kk at X = cc + hh / 2. A pair of gg by
                                    ' jj holes follows bb further in, aa apart around the
                                    ' position. Example: courlf = 50 and aa = 32 put the pair at
                                    ' 66 and 34.
                                    urlX = ferr.cc + ferr.hh / 2
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.hh, ferr.kk)
                                    urlX = ferr.cc + ferr.hh / 2 + ferr.bb
                                    courlf += ferr.aa / 2
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.gg, ferr.jj)
                                    courlf -= ferr.aa
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.gg, ferr.jj)

                                    ' The neighbour gets a pair of ii by ll holes on face 1, dd in
                                    ' from its far X edge, at urlf + ee / 2 and then urlf - ee /
                                    ' 2.
                                    idxFuros = 1
                                    b_altS = base2 - ferr.dd
                                    urlf += ferr.ee / 2
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.ii, ferr.ll)
                                    urlf -= ferr.ee
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.ii, ferr.ll)
                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                    Select Case w
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                courlf = ferr.Dist1
                                                urlf = dimbase + ferr.Dist1
                                            Else
                                                courlf = altu1 / 2
                                                urlf = dimbase + altu1 / 2
                                            End If


                                        Case fn
                                            courlf = altu1 - ferr.Dist2
                                            urlf = altu2 - dist2 - ferr.Dist2
                                        Case Else
                                            If distmed >= 1 Then
                                                courlf = ferr.Dist1 + (distmed * (w - 1))
                                                urlf = dimbase + ferr.Dist1 + (distmed * (w - 1))
                                            End If
                                    End Select

                                    ' The left-side codes mirror the X offsets from the fitted
                                    ' piece's far edge base1. They put the neighbour's pair on
                                    ' face 0, at dd from its near edge.
                                    urlX = base1 - (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.hh, ferr.kk)
                                    urlX = base1 - (ferr.cc + ferr.hh / 2 + ferr.bb)
                                    courlf += ferr.aa / 2
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.gg, ferr.jj)
                                    courlf -= ferr.aa
                                    SetFuro(peca, sw1, cara, urlX, courlf, ferr.gg, ferr.jj)

                                    idxFuros = 0
                                    b_altS = ferr.dd
                                    urlf += ferr.ee / 2
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.ii, ferr.ll)
                                    urlf -= ferr.ee
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.ii, ferr.ll)
                                ' For the ptbasc codes the axes swap. Positions run along X (urlX
                                ' on the fitted piece, b_altS on the neighbour), and the fixed
                                ' coordinate is measured down from the top altu1.
                                Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                                    Select Case w
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                urlX = ferr.Dist1
                                                b_altS = dimbase + ferr.Dist1
                                            Else
                                                urlX = base1 / 2
                                                b_altS = dimbase + base1 / 2
                                            End If

                                        Case fn
                                            urlX = base1 - ferr.Dist2
                                            b_altS = base2 - dist2 - ferr.Dist2
                                        Case Else
                                            If distmed >= 1 Then
                                                urlX = ferr.Dist1 + (distmed * (w - 1))
                                                b_altS = dimbase + ferr.Dist1 + (distmed * (w - 1))
                                            End If
                                    End Select

                                    urlf = altu1 - (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.hh, ferr.kk)
                                    urlf = altu1 - (ferr.cc + ferr.hh / 2 + ferr.bb)
                                    urlX += ferr.aa / 2
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.gg, ferr.jj)
                                    urlX -= ferr.aa
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.gg, ferr.jj)
                                    ' The neighbour's pair goes on face 1 at Y = dd, ee apart
                                    ' along X around b_altS.
                                    idxFuros = 1
                                    b_altU = ferr.dd
                                    b_altS += ferr.ee / 2

                                    SetFuro(find(i), sw2, idxFuros, b_altS, b_altU, ferr.ii, ferr.ll)
                                    b_altS -= ferr.ee
                                    SetFuro(find(i), sw2, idxFuros, b_altS, b_altU, ferr.ii, ferr.ll)
                                Case "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                    Select Case w
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                urlX = ferr.Dist1
                                                b_altS = dimbase + ferr.Dist1
                                            Else
                                                urlX = base1 / 2
                                                b_altS = dimbase + base1 / 2
                                            End If

                                        Case fn
                                            urlX = base1 - ferr.Dist2
                                            b_altS = base2 - dist2 - ferr.Dist2
                                        Case Else
                                            If distmed >= 1 Then
                                                urlX = ferr.Dist1 + (distmed * (w - 1))
                                                b_altS = dimbase + ferr.Dist1 + (distmed * (w - 1))
                                            End If
                                    End Select

                                    ' The lower ptbasc codes measure the fixed coordinate up from
                                    ' 0 instead of down from altu1, and they put the neighbour's
                                    ' pair on face 0.
                                    urlf = ferr.cc + ferr.hh / 2
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.hh, ferr.kk)
                                    urlf = ferr.cc + ferr.hh / 2 + ferr.bb
                                    urlX += ferr.aa / 2
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.gg, ferr.jj)
                                    urlX -= ferr.aa
                                    SetFuro(peca, sw1, cara, urlX, urlf, ferr.gg, ferr.jj)
                                    idxFuros = 0
                                    b_altU = ferr.dd
                                    b_altS += ferr.ee / 2
                                    SetFuro(find(i), sw2, idxFuros, b_altS, b_altU, ferr.ii, ferr.ll)
                                    b_altS -= ferr.ee
                                    SetFuro(find(i), sw2, idxFuros, b_altS, b_altU, ferr.ii, ferr.ll)
                            End Select

                        Next
                    Case 17 'prateleiras - rasgo para pino

                        ' Shelf-pin holes go only to the neighbour. The neighbour's block name
                        ' decides the face and whether the running offsets are measured from 0 or
                        ' back from base2. urlf, the height of the row, is the middle of the
                        ' neighbour (altu2 / 2) when nn is 1, otherwise gg.
                        Dim b_altS As Single = 0
                        Dim urlf As Single = 1
                        Dim idxFuros As Integer = 0
                        ' Offsets accumulate, and each positive term adds a hole at the running
                        ' sum. Example: aa = 37, bb = 32, cc = 0 and dd = 32 give holes at base2 -
                        ' 37, base2 - 69 and base2 - 101. A zero term adds no hole but does not
                        ' end the series.
                        If find(i).BlockName.Contains("latgvie") Then
                            idxFuros = 1
                            urlf = If(ferr.nn = 1, altu2 / 2, ferr.gg)
                            If ferr.aa > 0 Then
                                b_altS = base2 - ferr.aa
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.bb > 0 Then
                                b_altS = base2 - (ferr.aa + ferr.bb)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.cc > 0 Then
                                b_altS = base2 - (ferr.aa + ferr.bb + ferr.cc)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.dd > 0 Then
                                b_altS = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ee > 0 Then
                                b_altS = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ff > 0 Then
                                b_altS = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee + ferr.ff)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                        ElseIf find(i).BlockName.Contains("latgvid") Then
                            idxFuros = 0
                            urlf = If(ferr.nn = 1, altu2 / 2, ferr.gg)
                            If ferr.aa > 0 Then
                                b_altS = ferr.aa
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.bb > 0 Then
                                b_altS = ferr.aa + ferr.bb
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.cc > 0 Then
                                b_altS = ferr.aa + ferr.bb + ferr.cc
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.dd > 0 Then
                                b_altS = ferr.aa + ferr.bb + ferr.cc + ferr.dd
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ee > 0 Then
                                b_altS = ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ff > 0 Then
                                b_altS = ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee + ferr.ff
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If

                        ElseIf find(i).BlockName.Contains("33333333") Then
                            'Divisoria para latgvie
                            idxFuros = 0
                            ' Pieces whose block name holds this marker take the row height from
                            ' the latgvie piece found in the same neighbour list. dzw is that
                            ' piece's Z0 minus this one's, and pcw is its height, both scaled by
                            ' 10. If no such piece is found, both stay 0 and urlf becomes 0 or gg.
                            ' These pieces use the oo..tt offsets, measured from the near edge on
                            ' face 0.
                            Dim dzw As Single = 0
                            Dim pcw As Single = 0
                            Dim lt As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvie"))
                            If Not IsNothing(lt) Then
                                ' Example: a latgvie piece at Z0 = 10 and this piece at Z0 = 2
                                ' give dzw = 80. With pcw = 600 and nn = 1, the row sits at 80 +
                                ' 300 = 380.
                                dzw = lt.Z0 * 10 - find(i).Z0 * 10
                                pcw = lt.Altura * 10
                            End If
                            urlf = If(ferr.nn = 1, dzw + pcw / 2, dzw + ferr.gg)
                            If ferr.oo > 0 Then
                                b_altS = ferr.oo
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.pp > 0 Then
                                b_altS = ferr.oo + ferr.pp
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.qq > 0 Then
                                b_altS = ferr.oo + ferr.pp + ferr.qq
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.rr > 0 Then
                                b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ss > 0 Then
                                b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.tt > 0 Then
                                b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If

                        ElseIf find(i).BlockName.Contains("11111111") Then
                            ' The other marker mirrors this on face 1. It takes the latgvid piece
                            ' as its reference and measures the oo..tt sums back from base2.
                            idxFuros = 1
                            Dim dzw As Single = 0
                            Dim pcw As Single = 0
                            Dim lt As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvid"))
                            If Not IsNothing(lt) Then
                                dzw = lt.Z0 * 10 - find(i).Z0 * 10
                                pcw = lt.Altura * 10
                            End If
                            urlf = If(ferr.nn = 1, dzw + pcw / 2, dzw + ferr.gg)
                            If ferr.oo > 0 Then
                                b_altS = base2 - ferr.oo
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.pp > 0 Then
                                b_altS = base2 - (ferr.oo + ferr.pp)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.qq > 0 Then
                                b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.rr > 0 Then
                                b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.ss > 0 Then
                                b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                            If ferr.tt > 0 Then
                                b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt)
                                SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                            End If
                        ElseIf find(i).BlockName.Contains("44444444") Or find(i).BlockName.Contains("22222222") Or find(i).BlockName.Contains("travessa") Then
                            ' For pieces with these markers or a travessa block name, isRight
                            ' picks the side; only the shelf fitting's right-end search sets it to
                            ' 1. The right side measures from base2 against latgvid on face 1. The
                            ' left side measures from 0 against latgvie on face 0.
                            If isRight = 1 Then 'lateral direita
                                idxFuros = 1
                                Dim dzw As Single = 0
                                Dim pcw As Single = 0
                                Dim lt As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvid"))
                                If Not IsNothing(lt) Then
                                    dzw = lt.Z0 * 10 - find(i).Z0 * 10
                                    pcw = lt.Altura * 10
                                End If
                                urlf = If(ferr.nn = 1, dzw + pcw / 2, dzw + ferr.gg)
                                If ferr.oo > 0 Then
                                    b_altS = base2 - ferr.oo
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.pp > 0 Then
                                    b_altS = base2 - (ferr.oo + ferr.pp)
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.qq > 0 Then
                                    b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq)
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.rr > 0 Then
                                    b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr)
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.ss > 0 Then
                                    b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss)
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.tt > 0 Then
                                    b_altS = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt)
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                            Else
                                idxFuros = 0
                                Dim dzw As Single = 0
                                Dim pcw As Single = 0
                                Dim lt As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvie"))
                                If Not IsNothing(lt) Then
                                    dzw = lt.Z0 * 10 - find(i).Z0 * 10
                                    pcw = lt.Altura * 10
                                End If
                                urlf = If(ferr.nn = 1, dzw + pcw / 2, dzw + ferr.gg)
                                If ferr.oo > 0 Then
                                    b_altS = ferr.oo
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.pp > 0 Then
                                    b_altS = ferr.oo + ferr.pp
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.qq > 0 Then
                                    b_altS = ferr.oo + ferr.pp + ferr.qq
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.rr > 0 Then
                                    b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.ss > 0 Then
                                    b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                                If ferr.tt > 0 Then
                                    b_altS = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt
                                    SetFuro(find(i), sw2, idxFuros, b_altS, urlf, ferr.jj, ferr.kk)
                                End If
                            End If
                        End If

                    Case 18 'pinos - macho fêmea
                        ' One pass per position along the joint. Position 1 is Dist1 from the
                        ' start, position Quant is Dist2 from the far end, and the rest are spaced
                        ' largura / qtdf apart. Example: altu1 = 700, Dist1 = Dist2 = 50 and Quant
                        ' = 4 give largura = 600, qtdf = 3, spacing 200, and positions 50, 250,
                        ' 450 and 650.
                        For i2 As Integer = 1 To ferr.Quant
                            ' qtdf is held at a minimum of 1, so a one-position joint does not
                            ' divide by zero when the spacing is computed.
                            Dim qtdf As Integer = CInt(ferr.Quant - 1)
                            If qtdf < 1 Then qtdf = 1
                            Dim dist2 As Single = 0
                            Dim dist1 As Single = 0
                            Dim dimBase As Single = 0
                            Dim courlFy As Single = 0
                            Dim ult As Single = 0
                            Dim peso As Integer = 0

                            ' cara gives the contact direction. For each piece Tipo, dimBase and
                            ' courlFy place the hole on the neighbour, measured from the
                            ' neighbour's origin through the dist1 and dist2 offsets. peso is the
                            ' neighbour face (0 or 1) written for that hole.
                            Select Case cara
                                Case 2, 3
                                    If peca.Tipo = 2 Then 'peça vertical
                                        dist1 = Math.Abs(posy2 - posy1)
                                        dist2 = Math.Abs(posx2 - posx1)
                                        dimBase = dist2 + ferr.Dist1
                                        ' Across the joint, the hole sits at the fitted piece's
                                        ' mid-thickness espe1 / 2 plus bb, shifted by the offset
                                        ' between the two pieces.
                                        courlFy = dist1 + espe1 / 2 + ferr.bb
                                        peso = If(cara = 3, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        ' Face 3 mirrors the position along the neighbour: dist2 +
                                        ' base2 - dimBase.
                                        If cara = 3 Then
                                            Dim vl As Single = dist2 + base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                    ' A horizontal piece can reach past the neighbour it rests on.
                                    ' Each position is kept only if it falls strictly inside the
                                    ' neighbour's Y span posy2..posy2 + altu2; otherwise Continue
                                    ' For drops both holes for that position. Example: posy1 = 0
                                    ' and Dist1 = 50, with a neighbour at posy2 = 100 and altu2 =
                                    ' 400, put position 1 at 50, outside the span, so it is
                                    ' dropped.
                                    If peca.Tipo = 1 Then 'peça horizontal
                                        dist1 = Math.Abs(posx2 - posx1)
                                        dist2 = posy2 - posy1
                                        ' ult is how far the neighbour reaches past the fitted
                                        ' piece's end in Y. altu2 - Dist2 - ult works out to posy1
                                        ' + base1 - Dist2 - posy2: the last position measured from
                                        ' the neighbour's start, like the other cases.
                                        ult = (posy2 + altu2) - (posy1 + base1)
                                        dimBase = dist1 + espe1 / 2 + ferr.bb
                                        peso = If(cara = 3, 0, 1)
                                        Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                If (posy2 + altu2) > (posy1 + ferr.Dist1) And posy2 < (posy1 + ferr.Dist1) Then
                                                    courlFy = ferr.Dist1 - dist2
                                                Else
                                                    Continue For
                                                End If
                                            Case CInt(ferr.Quant)
                                                If (posy2 + altu2) > (posy1 + base1 - ferr.Dist2) And posy2 < (posy1 + base1 - ferr.Dist2) Then
                                                    courlFy = altu2 - ferr.Dist2 - ult
                                                Else
                                                    Continue For
                                                End If
                                            Case Else
                                                If (posy2 + altu2) > (posy1 + ferr.Dist1 + dmed * (i2 - 1)) And posy2 < (posy1 + ferr.Dist1 + dmed * (i2 - 1)) Then
                                                    courlFy = ferr.Dist1 + dmed * (i2 - 1) - dist2
                                                Else
                                                    Continue For
                                                End If
                                        End Select

                                        ' The position is then measured from the neighbour's other
                                        ' end (altu2 - courlFy). On face 2, dimBase is taken from
                                        ' the far side of the neighbour's base.
                                        Dim vl As Single = altu2 - courlFy
                                        courlFy = vl
                                        If cara = 2 Then
                                            Dim vl2 As Single = base2 - (dist1 + espe1 / 2)
                                            dimBase = vl2
                                        End If
                                    End If
                                    If peca.Tipo = 0 Then 'laterais
                                        dist1 = Math.Abs(posz2 - posz1)
                                        dist2 = Math.Abs(posx2 - posx1)
                                        dimBase = dist2 + ferr.Dist1
                                        courlFy = dist1 + espe1 / 2 + ferr.bb
                                        ' For laterals the face mapping is the reverse of the
                                        ' vertical case: face 2 gives neighbour face 0, and face 3
                                        ' gives face 1.
                                        peso = If(cara = 2, 0, 1)
                                        Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + base1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 3 Then
                                            Dim vl As Single = dist2 + base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                ' Faces 4 and 5 swap the roles: courlFy runs along the joint and
                                ' dimBase crosses it at mid-thickness plus bb. The mirroring
                                ' differs by Tipo: vertical pieces mirror dimBase on face 4,
                                ' horizontal pieces mirror courlFy on face 4, and laterals mirror
                                ' dimBase on face 5.
                                Case 4, 5
                                    If peca.Tipo = 2 Then 'peça vertical
                                        dist1 = Math.Abs(posz2 - posz1)
                                        dist2 = Math.Abs(posy2 - posy1)
                                        courlFy = dist1 + ferr.Dist1
                                        dimBase = dist2 + espe1 / 2 + ferr.bb
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                courlFy = dist1 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                courlFy = dist1 + altu1 - ferr.Dist2
                                            Case Else
                                                courlFy = dist1 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 4 Then
                                            Dim vl As Single = base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                    If peca.Tipo = 1 Then 'peça horizontal
                                        dist1 = Math.Abs(posx2 - posx1)
                                        dist2 = Math.Abs(posx2 + base2 - (posx1 + espe1))
                                        courlFy = dist1 + ferr.Dist1
                                        dimBase = posx1 - posx2 + espe1 / 2 + ferr.bb
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                courlFy = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                courlFy = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                courlFy = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 4 Then
                                            Dim vl As Single = base2 - courlFy
                                            courlFy = vl
                                        End If
                                    End If
                                    If peca.Tipo = 0 Then 'laterais
                                        dist1 = Math.Abs(posz1 - posz2)
                                        dist2 = Math.Abs(posy2 + base2 - (posy1 + altu1))
                                        courlFy = dist1 + espe1 / 2 + ferr.bb
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 5 Then
                                            Dim vl As Single = base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                            End Select

                            ' The neighbour's hole takes dd as its diameter and ee as its depth.
                            If ferr.dd > 0 And ferr.ee > 0 Then
                                SetFuro(find(i), sw2, peso, dimBase, courlFy, ferr.dd, ferr.ee)
                            End If

                            ' The matching hole on the fitted piece. Faces 2 and 3 spread it along
                            ' base1 at height espe1 / 2 + bb; faces 4 and 5 spread it along altu1
                            ' at that X.
                            Dim b_base As Single = 0
                            Dim b_alt As Single = 0

                            Select Case cara
                                Case 2, 3
                                    b_alt = espe1 / 2 + ferr.bb
                                    b_base = ferr.Dist1
                                    Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                    Dim dmed = largura / qtdf
                                    Select Case i2
                                        Case 1
                                            b_base = ferr.Dist1
                                        Case CInt(ferr.Quant)
                                            b_base = base1 - ferr.Dist2
                                        Case Else
                                            b_base = ferr.Dist1 + dmed * (i2 - 1)
                                    End Select
                                Case 4, 5
                                    b_base = espe1 / 2 + ferr.bb
                                    b_alt = ferr.Dist1
                                    Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                    Dim dmed = largura / qtdf
                                    Select Case i2
                                        Case 1
                                            b_alt = ferr.Dist1
                                        Case CInt(ferr.Quant)
                                            b_alt = altu1 - ferr.Dist2
                                        Case Else
                                            b_alt = ferr.Dist1 + dmed * (i2 - 1)
                                    End Select
                            End Select

                            ' With TipoFix FACE X or FACE Y, the fitting's Diam and Prof replace
                            ' aa and cc. In both cases the hole is written only when both values
                            ' are positive.
                            If ferr.TipoFix <> "FACE X" And ferr.TipoFix <> "FACE Y" Then
                                If ferr.aa > 0 And ferr.cc > 0 Then SetFuro(peca, sw1, cara, b_base, b_alt, ferr.aa, ferr.cc)
                            Else
                                If ferr.Diam > 0 And ferr.Prof > 0 Then SetFuro(peca, sw1, cara, b_base, b_alt, ferr.Diam, ferr.Prof)
                            End If
                        Next
                    Case 19 'macho fêmea
                        ' Same layout as Tipo 18, with gg as the cross offset. The neighbour's
                        ' hole uses ee and ff, and the fitted piece's hole uses dd and hh. With
                        ' Invert set, extra rows of holes are added to the fitted piece.
                        For i2 As Integer = 1 To ferr.Quant
                            Dim qtdf As Integer = CInt(ferr.Quant - 1)
                            If qtdf < 1 Then qtdf = 1
                            Dim dist1 As Single = 0
                            Dim dist2 As Single = 0
                            Dim dimBase As Single = 0
                            Dim courlFy As Single = 0
                            Dim peso As Integer = 0

                            Select Case cara
                                Case 2, 3
                                    If peca.Tipo = 2 Then 'peça vertical
                                        dist1 = Math.Abs(posy2 - posy1)
                                        dist2 = Math.Abs(posx2 - posx1)
                                        dimBase = dist2 + ferr.Dist1
                                        courlFy = dist1 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 3, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist2 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 3 Then
                                            Dim vl As Single = dist2 + base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                    If peca.Tipo = 1 Then 'peça horizontal
                                        dist1 = Math.Abs(posx2 - posx1)
                                        dist2 = Math.Abs(posy2 - posy1)
                                        dimBase = dist1 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 3, 0, 1)

                                        Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                courlFy = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                courlFy = dist2 + base1 - ferr.Dist2
                                            Case Else
                                                courlFy = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        ' Positions outside posy2..posy2 + altu2, as computed, are
                                        ' skipped. On face 3 the values are kept as they are.
                                        ' Otherwise, courlFy is reset to dist2 + Dist2 when it
                                        ' passes altu2, and dimBase is measured from the
                                        ' neighbour's far side.
                                        If courlFy < posy2 Or courlFy > posy2 + altu2 Then
                                            Continue For
                                        Else
                                            If cara = 3 Then
                                            Else
                                                If courlFy > altu2 Then courlFy = dist2 + ferr.Dist2
                                                Dim vl2 As Single = base2 - (dist1 + espe1 / 2)
                                                dimBase = vl2
                                            End If
                                        End If
                                    End If
                                    If peca.Tipo = 0 Then 'laterais
                                        dist1 = Math.Abs(posz2 - posz1)
                                        dist2 = Math.Abs(posx2 - posx1)
                                        dimBase = dist2 + ferr.Dist1
                                        courlFy = dist1 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 2, 0, 1)
                                        Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + base1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist2 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 2 Then
                                            Dim vl As Single = dist2 + base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                Case 4, 5
                                    If peca.Tipo = 2 Then 'peça vertical
                                        dist1 = Math.Abs(posz2 - posz1)
                                        dist2 = Math.Abs(posy2 - posy1)
                                        courlFy = dist1 + ferr.Dist1
                                        dimBase = dist2 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                courlFy = dist1 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                courlFy = dist1 + altu1 - ferr.Dist2
                                            Case Else
                                                courlFy = dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 4 Then
                                            Dim vl As Single = base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                                    If peca.Tipo = 1 Then 'peça horizontal
                                        dist1 = Math.Abs(posx2 - posx1)
                                        dist2 = Math.Abs(posx2 + base2 - (posx1 + espe1))
                                        courlFy = dist1 + ferr.Dist1
                                        dimBase = posx1 - posx2 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                courlFy = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                courlFy = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                courlFy = dist2 + ferr.Dist2 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 4 Then
                                            Dim vl As Single = base2 - courlFy
                                            courlFy = vl
                                        End If
                                    End If
                                    If peca.Tipo = 0 Then 'laterais
                                        dist1 = Math.Abs(posz1 - posz2)
                                        dist2 = Math.Abs(posy2 + base2 - (posy1 + altu1))
                                        courlFy = dist1 + espe1 / 2 + ferr.gg
                                        peso = If(cara = 4, 0, 1)
                                        Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                        Dim dmed = largura / qtdf
                                        Select Case i2
                                            Case 1
                                                dimBase = dist2 + ferr.Dist1
                                            Case CInt(ferr.Quant)
                                                dimBase = dist2 + altu1 - ferr.Dist2
                                            Case Else
                                                dimBase = dist2 + ferr.Dist1 + dmed * (i2 - 1)
                                        End Select
                                        If cara = 5 Then
                                            Dim vl As Single = base2 - dimBase
                                            dimBase = vl
                                        End If
                                    End If
                            End Select

                            If ferr.ee > 0 And ferr.ff > 0 Then
                                SetFuro(find(i), sw2, peso, dimBase, courlFy, ferr.ee, ferr.ff)
                            End If

                            Dim b_base As Single = 0
                            Dim b_alt As Single = 0

                            Select Case cara
                                Case 2, 3
                                    b_alt = espe1 / 2 + ferr.gg
                                    b_base = ferr.Dist1
                                    Dim largura = base1 - ferr.Dist1 - ferr.Dist2
                                    Dim dmed = largura / qtdf
                                    Select Case i2
                                        Case 1
                                            b_base = ferr.Dist1
                                        Case CInt(ferr.Quant)
                                            b_base = base1 - ferr.Dist2
                                        Case Else
                                            b_base = ferr.Dist1 + dmed * (i2 - 1)
                                    End Select
                                Case 4, 5
                                    b_base = espe1 / 2 + ferr.gg
                                    b_alt = ferr.Dist1
                                    Dim largura = altu1 - ferr.Dist1 - ferr.Dist2
                                    Dim dmed = largura / qtdf
                                    Select Case i2
                                        Case 1
                                            b_alt = ferr.Dist1
                                        Case CInt(ferr.Quant)
                                            b_alt = altu1 - ferr.Dist2
                                        Case Else
                                            b_alt = ferr.Dist1 + dmed * (i2 - 1)
                                    End Select
                            End Select

                            ' Besides the main dd by hh hole, up to three more holes go on the
                            ' fitted piece, at aa + bb / 2 and then kk and mm further along: one
                            ' bb by cc, one jj by ii, and one ll hole bored to the full thickness
                            ' espe1. These calls write face code peso and pass the actual face as
                            ' contato.
                            If ferr.TipoFix <> "FACE X" And ferr.TipoFix <> "FACE Y" Then
                                If ferr.dd > 0 And ferr.hh > 0 Then SetFuro(peca, sw1, cara, b_base, b_alt, ferr.dd, ferr.hh)
                                Dim f_bas = b_base
                                Dim f_alt = b_alt

                                ' With Invert = 1, face code 1 is written, and on faces 2 and 3
                                ' the spacing coordinate is mirrored to base1 - b_base. Faces 3
                                ' and 5 measure their offsets back from altu1 or base1. Example on
                                ' face 3: altu1 = 180, aa = 10 and bb = 8 put the bb hole at 180 -
                                ' 14 = 166.
                                If ferr.Invert = 1 Then
                                    peso = 1
                                    Select Case cara
                                        Case 2
                                            f_bas = base1 - b_base
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2 + ferr.kk
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2 + ferr.mm
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 3
                                            f_bas = base1 - b_base
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2 + ferr.kk)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2 + ferr.mm)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 4
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2 + ferr.kk
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2 + ferr.mm
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 5
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2 + ferr.kk)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2 + ferr.mm)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                    End Select
                                Else
                                    ' Without Invert, the same offsets are written with face code
                                    ' 0 and the unmirrored spacing coordinate.
                                    peso = 0
                                    Select Case cara
                                        Case 2
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2 + ferr.kk
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_alt = ferr.aa + ferr.bb / 2 + ferr.mm
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 3
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2 + ferr.kk)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_alt = altu1 - (ferr.aa + ferr.bb / 2 + ferr.mm)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 4
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2 + ferr.kk
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_bas = ferr.aa + ferr.bb / 2 + ferr.mm
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                        Case 5
                                            If ferr.bb > 0 And ferr.cc > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.bb, ferr.cc, cara)
                                            End If
                                            If ferr.jj > 0 And ferr.ii > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2 + ferr.kk)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.jj, ferr.ii, cara)
                                            End If
                                            If ferr.ll > 0 Then
                                                f_bas = base1 - (ferr.aa + ferr.bb / 2 + ferr.mm)
                                                SetFuro(peca, sw1, peso, f_bas, f_alt, ferr.ll, espe1, cara)
                                            End If
                                    End Select
                                End If
                            Else
                                If ferr.Diam > 0 And ferr.Prof > 0 Then SetFuro(peca, sw1, cara, b_base, b_alt, ferr.Diam, ferr.Prof)
                            End If
                        Next

                End Select
                ' Closing after each neighbour flushes its file before the next neighbour is
                ' processed; that neighbour may share the same file name and reopen it.
                sw2.Close()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one groove per neighbour in find for the back panel peca, on the neighbour's face 0
    ''' or 1. The groove is the rectangle from (b_base, b_alt) to (b_baseX, b_altS) in neighbour
    ''' coordinates. Its depth b_espe is how far the back reaches into the neighbour. Like
    ''' FurarLado, it relies on the size and position fields describing peca.
    ''' </summary>
    Private Sub CanalLado(ByRef find As List(Of Pecas), ByRef MyMod As Modulos, ByRef peca As Pecas, cara As Integer)
        If find.Count > 0 Then
            For i As Integer = 0 To find.Count - 1
                nome2 = mpath & "usinagem\" & MyMod.Codigo & "-" & Trim(find(i).Descricao) & "-" & find(i).Numero & ".txt"
                base2 = find(i).Base * 10
                altu2 = find(i).Altura * 10
                espe2 = find(i).Esp * 10
                posx2 = find(i).X0 * 10
                posy2 = find(i).Y0 * 10
                posz2 = find(i).Z0 * 10
                If File.Exists(nome2) Then
                    sw2 = New StreamWriter(nome2, True)
                Else
                    sw2 = New StreamWriter(nome2, False)
                    sw2.WriteLine("PEÇA")
                    sw2.WriteLine(base2)
                    sw2.WriteLine(altu2)
                    sw2.WriteLine(espe2)
                    sw2.WriteLine("FIMPEÇA")
                End If
                Dim b_base As Single = 0
                Dim b_altS As Single = 0
                Dim b_baseX As Single = 0
                Dim b_alt As Single = 0
                Dim b_espe As Single = 0
                Dim idxFuros As Integer = 0
                Select Case cara
                    Case 2, 3

                        ' Vertical back with a bottom or top neighbour: the groove runs the back's
                        ' length base1 from posx1 - posx2 and is espe1 wide. Depth example on face
                        ' 2: a neighbour at posz2 = 0 with espe2 = 18 and a back at posz1 = 10
                        ' give |0 + 18 - 10| = 8.
                        If peca.Tipo = 2 Then
                            b_base = posx1 - posx2
                            b_baseX = b_base + base1
                            b_alt = altu2 - (Math.Abs(posy1 - posy2)) - espe1
                            b_altS = b_alt + espe1
                            ' Face 3 (top edge) goes on neighbour face 1, with depth from the
                            ' back's top posz1 + altu1 to the neighbour's Z0. Face 2 goes on face
                            ' 0, with depth from the neighbour's top to the back's Z0.
                            If cara = 3 Then
                                b_espe = Math.Abs(posz2 - (posz1 + altu1))
                                idxFuros = 1
                            Else
                                b_espe = Math.Abs(posz2 + espe2 - posz1)
                                idxFuros = 0
                            End If
                        End If

                        ' A horizontal back takes the length offset from Y and the cross offset
                        ' from X. Its depth is espe2 minus the gap between the neighbour's top and
                        ' the back's Z0.
                        If peca.Tipo = 1 Then
                            b_base = posy2 - posy1
                            b_alt = Math.Abs(posx2 - posx1)
                            b_baseX = b_base + base1
                            b_altS = b_alt + espe1
                            b_espe = espe2 - Math.Abs(posz2 + espe2 - posz1)
                            idxFuros = If(cara = 2, 0, 1)
                        End If

                        ' A Tipo 0 back measures the cross offset in Z and the depth in Y: on face
                        ' 3 from the neighbour's top posy2 + espe2, on face 2 from the back's far
                        ' edge posy1 + altu1.
                        If peca.Tipo = 0 Then
                            b_base = posx1 - posx2
                            b_alt = Math.Abs(posz2 - posz1)
                            b_baseX = b_base + base1
                            b_altS = b_alt + espe1
                            If cara = 3 Then
                                b_espe = Math.Abs(posy2 + espe2 - posy1)
                                idxFuros = 1
                            Else
                                b_espe = Math.Abs(posy1 + altu1 - posy2)
                                idxFuros = 0
                            End If
                        End If

                    ' Side neighbours (faces 4 and 5) of a vertical back: the groove spans the
                    ' back's height altu1 from b_alt and is espe1 wide. Face 5 places it at the Y
                    ' offset on face 1, with depth to the back's right edge. Face 4 measures it
                    ' from the neighbour's far side base2, on face 0.
                    Case 4, 5
                        If peca.Tipo = 2 Then
                            b_base = Math.Abs(posy1 - posy2)
                            b_alt = Math.Abs(posz1 - posz2)
                            b_altS = b_alt + altu1

                            If cara = 5 Then
                                b_base = Math.Abs(posy2 - posy1)
                                b_baseX = b_base + espe1
                                b_espe = Math.Abs(posx2 - (posx1 + base1))
                                idxFuros = 1
                            Else
                                b_base = base2 - (Math.Abs(posy2 - posy1)) - espe1
                                b_baseX = b_base + espe1
                                b_espe = Math.Abs(posx2 + espe2 - posx1)
                                idxFuros = 0
                            End If

                        End If

                        ' Horizontal back on faces 4 and 5: the groove runs base1 long from posx2
                        ' - posx1, is espe1 wide, and its depth runs to the back's far Y face.
                        If peca.Tipo = 1 Then
                            b_base = posx2 - posx1
                            b_alt = Math.Abs(posz2 - posz1)
                            b_baseX = b_base + base1
                            b_altS = b_alt + espe1
                            b_espe = Math.Abs(posy1 + espe1 - posy2)
                            idxFuros = If(cara = 4, 0, 1)
                        End If

                        ' Tipo 0 back on faces 4 and 5: the groove runs the back's height altu1
                        ' from posy1 - posy2. On face 4 it is mirrored so that it starts base2 -
                        ' b_baseX from the other end.
                        If peca.Tipo = 0 Then
                            b_base = posy1 - posy2
                            b_alt = Math.Abs(posz2 - posz1)
                            b_baseX = b_base + altu1
                            b_altS = b_alt + espe1
                            If cara = 5 Then
                                b_espe = Math.Abs(posx2 - (posx1 + base1))
                                idxFuros = 1
                            Else
                                b_base = base2 - b_baseX
                                b_baseX = b_base + altu1
                                b_espe = Math.Abs(posx2 + espe2 - posx1)
                                idxFuros = 0
                            End If
                        End If

                End Select
                ' b_espe is passed as the depth. SetCanal rounds the corner coordinates to one
                ' decimal but writes the depth as computed.
                SetCanal(find(i), sw2, idxFuros, b_base, b_alt, b_baseX, b_altS, b_espe)

                sw2.Close()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Records one hole twice: as a Usinagem of kind 0 in peca.ListaUsinagens, which the grid,
    ''' preview and printouts read, and as a FURO block in sw. The stored Base and Altura are
    ''' multiplied by 10 unless tipoexp is cm, while x and y arrive already scaled. contato defaults
    ''' to -1; only the Tipo 19 calls with a face argument set it.
    ''' </summary>
    Private Sub SetFuro(peca As Pecas, sw As StreamWriter, cara As Integer, x As Single, y As Single, diam As Single, prof As Single, Optional contato As Integer = -1)
        Dim fr As New Usinagem(0)
        With fr
            .IdPeca = peca.Id
            .Base = peca.Base * (If(tipoexp = "cm", 1, 10))
            .Altura = peca.Altura * (If(tipoexp = "cm", 1, 10))
            .Face = cara
            ' X and Y are rounded to one decimal both in the record and in the file, so 33.333 is
            ' stored as 33.3. Diameter and depth are written unrounded.
            .X0 = Math.Round(x, 1)
            .Y0 = Math.Round(y, 1)
            .Diam = diam
            .Prof = prof
            .Tipo = 0
            .Contato = contato
        End With
        peca.ListaUsinagens.Add(fr)
        ' Block layout, one value per line after the file's PEÇA header: FURO, face, X, Y,
        ' diameter, depth, FIMFURO.
        sw.WriteLine("FURO")
        sw.WriteLine(cara)
        sw.WriteLine(Math.Round(x, 1))
        sw.WriteLine(Math.Round(y, 1))
        sw.WriteLine(diam)
        sw.WriteLine(prof)
        sw.WriteLine("FIMFURO")
    End Sub

    ''' <summary>
    ''' Records a groove the same two ways: a Usinagem of kind 1 holding both corners and the depth,
    ''' and a CANAL block with face, X, Y, X1, Y1 and depth. Contato is fixed at -1 and no diameter
    ''' is set.
    ''' </summary>
    Private Sub SetCanal(peca As Pecas, sw As StreamWriter, cara As Integer, x As Single, y As Single, x1 As Single, y1 As Single, prof As Single)
        Dim fr As New Usinagem(1)
        With fr
            .IdPeca = peca.Id
            .Base = peca.Base * (If(tipoexp = "cm", 1, 10))
            .Altura = peca.Altura * (If(tipoexp = "cm", 1, 10))
            .Face = cara
            .X0 = Math.Round(x, 1)
            .Y0 = Math.Round(y, 1)
            .X1 = Math.Round(x1, 1)
            .Y1 = Math.Round(y1, 1)
            .Prof = prof
            .Tipo = 1
            .Contato = -1
        End With
        peca.ListaUsinagens.Add(fr)
        sw.WriteLine("CANAL")
        sw.WriteLine(cara)
        sw.WriteLine(Math.Round(x, 1))
        sw.WriteLine(Math.Round(y, 1))
        sw.WriteLine(Math.Round(x1, 1))
        sw.WriteLine(Math.Round(y1, 1))
        sw.WriteLine(prof)
        sw.WriteLine("FIMCANAL")
    End Sub

    ''' <summary>
    ''' Lists only the modules that have at least one piece with operations. GetUsinagensModulo
    ''' appends those pieces to MyListaAllPecas as it goes; the list is emptied first, so each call
    ''' lists every piece once. Setting SelectedIndex to 0 raises SelectedIndexChanged, which loads
    ''' and shows the first piece of that module.
    ''' </summary>
    Public Sub PreencherListaModulos()
        Me.CbModulos.Items.Clear()
        MyListaAllPecas.Clear()
        ' With no modules the combo stays empty, nothing gets selected, and the preview panel
        ' stays blank.
        If ListaModulos.Count > 0 Then
            For i As Integer = 0 To ListaModulos.Count - 1
                If GetUsinagensModulo(ListaModulos(i)) Then Me.CbModulos.Items.Add(ListaModulos(i).Codigo)
            Next
            If CbModulos.Items.Count > 0 Then
                CbModulos.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds MyListaPecas for the module whose Codigo equals the combo text; if codes repeat,
    ''' the first match wins. Only pieces that carry machining records are kept, so a piece without
    ''' holes or grooves does not appear in the preview.
    ''' </summary>
    Public Sub GetPecasModulos()
        MyListaPecas.Clear()
        MyModulo = ListaModulos.Find(Function(M) M.Codigo = Me.CbModulos.Text)
        If Not IsNothing(MyModulo) Then
            MyListaPecas.AddRange(MyModulo.Pecas.FindAll(Function(p)
                                                             Return p.ListaUsinagens.Count > 0
                                                         End Function))
        End If
    End Sub

    ''' <summary>
    ''' Reports whether the module has machined pieces and, as a side effect, appends those pieces
    ''' to MyListaAllPecas. The list is not cleared here, so calling this outside
    ''' PreencherListaModulos adds the same pieces again.
    ''' </summary>
    Public Function GetUsinagensModulo(ByVal MyModulo As Modulos) As Boolean
        Dim pcs As List(Of Pecas) = MyModulo.Pecas.FindAll(Function(p)
                                                               Return p.ListaUsinagens.Count > 0
                                                           End Function)
        If pcs.Count > 0 Then
            MyListaAllPecas.AddRange(pcs)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' An out-of-range index does nothing; with an empty list, every index is out of range.
    ''' Otherwise the piece is drawn with a 30-pixel offset, inside the panel size less 70 in each
    ''' direction, and the grid is refilled with one row per record: kind, face and a text of its
    ''' coordinates.
    ''' </summary>
    Public Sub Navegar(ix As Integer)
        If ix <= MyListaPecas.Count - 1 And ix >= 0 Then
            Dim mypeca As Pecas = MyListaPecas.Item(ix)
            ' CreateGraphics draws straight to the screen and nothing is kept, hence the Dispose
            ' after drawing and the redraw through Panel1_Paint.
            Dim g As Graphics = Panel1.CreateGraphics
            GPRINT.cX = 30
            GPRINT.cY = 30
            GPRINT.MaxWidth = Panel1.Width - 70
            GPRINT.MaxHeight = Panel1.Height - 70

            Me.GPRINT.CreatePeça(g, mypeca)
            g.Dispose()
            'Preencher grid de usinagens
            DtvUsinagens.Rows.Clear()
            For s As Integer = 0 To MyListaPecas(ix).ListaUsinagens.Count - 1
                Dim face As Integer = MyListaPecas(ix).ListaUsinagens(s).Face
                Dim ux As Single = MyListaPecas(ix).ListaUsinagens(s).X0
                Dim uy As Single = MyListaPecas(ix).ListaUsinagens(s).Y0
                Dim upr As Single = MyListaPecas(ix).ListaUsinagens(s).Prof
                Dim udi As Single = MyListaPecas(ix).ListaUsinagens(s).Diam
                Dim ux1 As Single = MyListaPecas(ix).ListaUsinagens(s).X1
                Dim uy1 As Single = MyListaPecas(ix).ListaUsinagens(s).Y1
                Dim td As String = ""
                Dim dm As String = ""
                ' Kind 0 is shown as a hole with its diameter, kind 1 as a groove with its second
                ' corner. Any other kind still gets a row, with empty texts.
                Select Case MyListaPecas(ix).ListaUsinagens(s).Tipo
                    Case 0
                        td = "Furo"
                        dm = "X=" & ux & "  Y=" & uy & "  Diam=" & udi & "  Prof=" & upr
                    Case 1
                        td = "Canal"
                        dm = "X=" & ux & "  Y=" & uy & "  X1=" & ux1 & "  Y1=" & uy1 & "  Prof=" & upr
                End Select
                Me.DtvUsinagens.Rows.Add(td, face, dm)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws one piece for a printed plan in the box at (dx, dy) of size dw by dh: the drawing on
    ''' the left, at most dw - 500 wide, and a text list of its machining records starting at dx +
    ''' 360. ix indexes MyListaAllPecas or MyListaPecas according to tipoPrint, the same choice the
    ''' PrintPage handler makes.
    ''' </summary>
    Public Sub DrawUsinagens(g As Graphics, ix As Integer, dw As Integer, dh As Integer, dx As Integer, dy As Integer)
        Dim mypecas As List(Of Pecas)

        If tipoPrint = 1 Then
            mypecas = MyListaAllPecas
        Else
            mypecas = MyListaPecas
        End If

        If ix <= mypecas.Count - 1 And ix >= 0 Then
            Dim fontItens As Font = New Font("Arial Narrow", 8)
            Dim fontTitem As Font = New Font("Arial", 11, FontStyle.Bold)
            Dim mypeca As Pecas = mypecas.Item(ix)
            GPRINT.cX = dx + 5
            GPRINT.cY = dy + 30
            GPRINT.MaxWidth = dw - 500
            GPRINT.MaxHeight = dh - 80
            Me.GPRINT.CreatePeça(g, mypeca)

            ' dl1 is the X of the current list column.
            Dim dl1 As Integer = dx + 360

            g.DrawString("Lista das usinagens", fontTitem, Brushes.Black, dl1, dy, New StringFormat)
            dy += 30
            Dim y1 As Integer = dy
            ' x1 records the Y where the first column stopped; it sets the length of the divider
            ' line.
            Dim x1 As Integer = dy
            Dim xx = False
            'listar usinagens
            For s As Integer = 0 To mypecas(ix).ListaUsinagens.Count - 1
                Dim face As Integer = mypecas(ix).ListaUsinagens(s).Face
                Dim ux As Single = mypecas(ix).ListaUsinagens(s).X0
                Dim uy As Single = mypecas(ix).ListaUsinagens(s).Y0
                Dim upr As Single = mypecas(ix).ListaUsinagens(s).Prof
                Dim udi As Single = mypecas(ix).ListaUsinagens(s).Diam
                Dim ux1 As Single = mypecas(ix).ListaUsinagens(s).X1
                Dim uy1 As Single = mypecas(ix).ListaUsinagens(s).Y1
                Dim td As String = ""
                Dim dm As String = ""
                Select Case mypecas(ix).ListaUsinagens(s).Tipo
                    Case 0
                        td = "Furo"
                        dm = "X=" & ux & " Y=" & uy & " Diam=" & udi & " Prof=" & upr
                    Case 1
                        td = "Canal"
                        dm = "X=" & ux & " Y=" & uy & " X1=" & ux1 & " Y1=" & uy1 & " Prof=" & upr
                End Select
                ' Each line reads kind, Lado = face, then the coordinate text. The separators are
                ' single spaces here, where the grid in Navegar uses double spaces.
                g.DrawString(td & ": Lado=" & face & " " & dm, fontItens, Brushes.Black, New PointF(dl1, dy))
                dy += 17
                If Not xx Then
                    If (dy + 17) - y1 > 370 Then
                        xx = True
                        x1 = dy
                        dl1 += 205
                        g.DrawLine(Pens.Black, New Point(dl1, y1), New Point(dl1, x1))
                        dl1 += 5
                        dy = y1
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Invalidate queues a repaint that calls Navegar again, so the piece is drawn now and again on
    ''' the next paint. A step past the last piece is undone, so ixch stays on the last one; with an
    ''' empty list it returns to 0 and nothing is drawn.
    ''' </summary>
    Private Sub btnProxima_Click(sender As Object, e As EventArgs) Handles btnProxima.Click
        Panel1.Invalidate()
        ixch += 1
        If ixch > MyListaPecas.Count - 1 Then
            ixch -= 1
        End If
        Me.Navegar(ixch)
    End Sub

    ''' <summary>
    ''' Mirrors btnProxima_Click, clamping at 0 instead of at the last piece.
    ''' </summary>
    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Panel1.Invalidate()
        ixch -= 1
        If ixch < 0 Then ixch = 0
        Me.Navegar(ixch)
    End Sub

    ''' <summary>
    ''' A module change reloads that module's pieces and starts at the first one. The Count check
    ''' ignores a change raised while the combo holds no items.
    ''' </summary>
    Private Sub CbModulos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbModulos.SelectedIndexChanged
        If CbModulos.Items.Count > 0 Then
            GetPecasModulos()
            Panel1.Invalidate()
            ixch = 0
            Navegar(ixch)
        End If
    End Sub


    Dim linT As Integer = 0
    Dim miT As Integer = 0
    Dim colT As Integer = 0
    Dim Cel1 As Integer = 0
    Dim cel2 As Integer = 0
    Dim Cel3 As Integer = 0
    Dim bc As Integer = 0

    ''' <summary>
    ''' The PrintDocument calls this once per page. Each page draws the same header (logo, place and
    ''' date, title, client, service date, project, user) and a footer with company details and the
    ''' page number, then prints piece plans from curview onward. curview and paginaatual carry over
    ''' between calls, so each page continues where the last stopped. A page ends by setting
    ''' HasMorePages and returning.
    ''' </summary>
    Public Sub pdPlanos_PrintPageCorte(sender As Object, e As PrintPageEventArgs)
        Try
            Dim nl As String = Nothing
            Dim words() As String = Nothing
            Dim nLinhas As Single = 0
            Dim alt As Single = 0
            Dim larg As Single = 0
            Dim lMargin As Single = e.MarginBounds.Left - 80
            Dim tMargin As Single = e.MarginBounds.Top + 100
            Dim rMargin As Single = e.MarginBounds.Right - 80
            Dim bMargin As Single = e.MarginBounds.Bottom
            Dim p As Pen = New Pen(Color.Black, 1)
            Dim nContX As Integer = 0
            'Cabeçalho
            Dim y As Point
            ' m is the running Y of the header and of the plans below it; margini is the left
            ' edge.
            Dim m As Integer = 10
            Dim margini = 20

            'RECUPERAR O LOGOTIPO
            Dim font7 As New Font("Arial Narrow", 9, FontStyle.Bold)
            Dim fontTitem As New Font("Arial", 11, FontStyle.Bold)
            Dim fontItem As New Font("Arial Narrow", 10, FontStyle.Bold)
            Dim fontFase As New Font("Arial", 9)
            Dim font4 As New Font("Arial Narrow", 9)
            Dim rect As Rectangle
            Dim sfa As New StringFormat
            sfa.Alignment = StringAlignment.Center

            Dim titlemnu As String = "GRÁFICOS DE USINAGENS"
            ' The logo is drawn at (margini, m), scaled by ScaleSetLogo to fit a 250 by 60 box,
            ' and disposed right after drawing so the image file is not held open between pages.
            If File.Exists(Globals.logo) Then
                y = New Point(margini, m)
                Dim img As Bitmap = Bitmap.FromFile(logo)
                rect = New Rectangle(margini, m, img.Width * ScaleSetLogo(img.Width, img.Height), img.Height * ScaleSetLogo(img.Width, img.Height))
                e.Graphics.DrawImage(img, rect)
                img.Dispose()
            End If
            Dim sf3 As New StringFormat
            sf3.Alignment = StringAlignment.Far
            rect = New Rectangle(margini + 300, 60, 480, 34)
            ' The date line combines Globals.Local, the current day, the month name from MonthName
            ' and the year, right-aligned in a 480-wide box.
            e.Graphics.DrawString(Globals.Local & ", " & DateTime.Now.Day.ToString _
                               & " de " & MonthName(DateTime.Now.Month) & " de  " _
                               & DateTime.Now.Year.ToString, font4, Brushes.Black, rect, sf3)
            sfa.Alignment = StringAlignment.Center
            sfa.LineAlignment = StringAlignment.Center
            rect = New Rectangle(margini + e.PageBounds.Width / 2 - 150, m, 300, 30)
            e.Graphics.DrawString(titlemnu, fontTitem, Brushes.Black, rect, sfa)

            m += 10
            m += 60

            ' Client and user lines are skipped when those globals are Nothing. The service date
            ' and project lines are printed regardless.
            If Not IsNothing(Globals.nCliente) Then
                e.Graphics.DrawString("Cliente: ", font4, Brushes.Black, margini, m, New StringFormat)
                e.Graphics.DrawString(Globals.nCliente, font4, Brushes.Black, margini + 130, m, New StringFormat)
            End If


            e.Graphics.DrawString("Data do serviço: ", font4, Brushes.Black, margini + 500, m, New StringFormat)
            e.Graphics.DrawString(Globals.nData, font4, Brushes.Black, margini + 620, m, New StringFormat)

            m += font4.Height + 4
            e.Graphics.DrawString("Projeto: ", font4, Brushes.Black, margini, m, New StringFormat)
            e.Graphics.DrawString(Globals.nProjeto, font4, Brushes.Black, margini + 130, m, New StringFormat)

            If Not IsNothing(Globals.nUsuario) Then
                e.Graphics.DrawString("Usuário: ", font4, Brushes.Black, margini + 500, m, New StringFormat)
                e.Graphics.DrawString(Globals.nUsuario, font4, Brushes.Black, margini + 620, m, New StringFormat)
            End If
            m += font4.Height + 10

            sfa.LineAlignment = StringAlignment.Center
            Dim sp As New SizeF
            bMargin += 30

            Dim sze As New Size(450, 17)
            e.Graphics.DrawLine(p, margini, bMargin, margini + 780, bMargin)
            rect = New Rectangle(New Point(e.PageBounds.Width / 2 - sze.Width / 2, bMargin), sze)
            e.Graphics.DrawString(Globals.nomeemp, font4, Brushes.Black, rect, sfa)
            bMargin += 17
            rect = New Rectangle(New Point(e.PageBounds.Width / 2 - sze.Width / 2, bMargin), sze)
            e.Graphics.DrawString(Globals.endemp & " - " & Globals.numero & " - " & Globals.uf & " - " & Globals.cepemp, font4, Brushes.Black, rect,
                              sfa)
            bMargin += 17
            rect = New Rectangle(New Point(e.PageBounds.Width / 2 - sze.Width / 2, bMargin), sze)
            e.Graphics.DrawString(Globals.telemp & " - " & Globals.emailemp, font4, Brushes.Black, rect,
                              sfa)

            e.Graphics.DrawString("Pagina : " & paginaatual, font4, Brushes.Black, margini + 700, bMargin, New StringFormat)

            y = New Point(margini, m)

            Dim b_Dim As Integer = 0

            Dim s_fa As String = Nothing

            Dim nPtasOnce As Boolean = False

            Dim s_faF As String = Nothing

            Dim nPtasFOnce As Boolean = False

            Dim nbFu As Integer = 0
            Dim nbCan As Integer = 0

            ' Each pass prints one piece. That means its name (with the module prefixed in the
            ' all-modules print), hole and groove counts, dimensions times 10, and the plan number
            ' out of the list count. DrawUsinagens then draws it in a 780 by 400 box (390 for one
            ' module), and m advances by 390.
            Do
                If tipoPrint = 1 Then

                    If curview < MyListaAllPecas.Count Then
                        ' Hole and groove counts come from the record kinds: 0 for holes, 1 for
                        ' grooves.
                        nbFu = MyListaAllPecas(curview).ListaUsinagens.FindAll(Function(c) c.Tipo = 0).Count
                        nbCan = MyListaAllPecas(curview).ListaUsinagens.FindAll(Function(c) c.Tipo = 1).Count

                        e.Graphics.DrawString("Peça: ", font4, Brushes.Black, margini, m, New StringFormat)
                        e.Graphics.DrawString(MyListaAllPecas(curview).Modulo & "-" & MyListaAllPecas(curview).Descricao, font4, Brushes.Black, margini + 130, m, New StringFormat)
                        e.Graphics.DrawString("Furos nesta peça: ", font4, Brushes.Black, margini + 430, m, New StringFormat)
                        e.Graphics.DrawString(nbFu, font4, Brushes.Black, margini + 600, m, New StringFormat)

                        m += font4.Height + 4
                        e.Graphics.DrawString("Dimensões: ", font4, Brushes.Black, margini, m, New StringFormat)
                        e.Graphics.DrawString(MyListaAllPecas(curview).Base * 10 & " x " & MyListaAllPecas(curview).Altura * 10 & " x " & MyListaAllPecas(curview).Esp * 10, font4, Brushes.Black, margini + 130, m, New StringFormat)

                        e.Graphics.DrawString("Canais nesta peça: ", font4, Brushes.Black, margini + 430, m, New StringFormat)
                        e.Graphics.DrawString(nbCan, font4, Brushes.Black, margini + 600, m, New StringFormat)

                        m += font4.Height + 4
                        e.Graphics.DrawString("Plano nº:  " & curview + 1 & "  de  " & MyListaAllPecas.Count & " ", font4, Brushes.Black, margini, m, New StringFormat)
                        m += font4.Height + 4
                        y = New Point(margini, m)
                        rect = New Rectangle(margini, m, 780, 400)
                        DrawUsinagens(e.Graphics, curview, 780, 400, margini, m)
                        m += 390
                    End If

                Else
                    If curview < MyListaPecas.Count Then

                        nbFu = MyListaPecas(curview).ListaUsinagens.FindAll(Function(c) c.Tipo = 0).Count
                        nbCan = MyListaPecas(curview).ListaUsinagens.FindAll(Function(c) c.Tipo = 1).Count

                        e.Graphics.DrawString("Peça: ", font4, Brushes.Black, margini, m, New StringFormat)
                        e.Graphics.DrawString(MyListaPecas(curview).Descricao, font4, Brushes.Black, margini + 130, m, New StringFormat)
                        e.Graphics.DrawString("Furos nesta peça: ", font4, Brushes.Black, margini + 430, m, New StringFormat)
                        e.Graphics.DrawString(nbFu, font4, Brushes.Black, margini + 600, m, New StringFormat)

                        m += font4.Height + 4
                        e.Graphics.DrawString("Dimensões: ", font4, Brushes.Black, margini, m, New StringFormat)
                        e.Graphics.DrawString(MyListaPecas(curview).Base * 10 & " x " & MyListaPecas(curview).Altura * 10 & " x " & MyListaPecas(curview).Esp * 10, font4, Brushes.Black, margini + 130, m, New StringFormat)

                        e.Graphics.DrawString("Canais nesta peça: ", font4, Brushes.Black, margini + 430, m, New StringFormat)
                        e.Graphics.DrawString(nbCan, font4, Brushes.Black, margini + 600, m, New StringFormat)

                        m += font4.Height + 4
                        e.Graphics.DrawString("Plano nº:  " & curview + 1 & "  de  " & MyListaPecas.Count & " ", font4, Brushes.Black, margini, m, New StringFormat)
                        m += font4.Height + 4
                        y = New Point(margini, m)
                        rect = New Rectangle(margini, m, 780, 390)
                        DrawUsinagens(e.Graphics, curview, 780, 390, margini, m)
                        m += 390
                    End If
                End If

                ' After a piece, curview moves on. If m is still in the upper two thirds of the
                ' page, or the list is finished, a rule is drawn and the loop continues. Otherwise
                ' the page ends with HasMorePages, and the next call starts at the new curview.
                ' Example: a page height of 1100 gives a limit of 733.3. Taking font4.Height as
                ' 14, the header leaves m at 122, one plan brings it to 566, and a second to 1040.
                ' So two plans fit before the page breaks.
                If tipoPrint = 1 Then
                    If curview < MyListaAllPecas.Count Then
                        curview += 1
                        If m <= e.PageBounds.Height - (e.PageBounds.Height / 3) Or curview >= MyListaAllPecas.Count Then
                            e.Graphics.DrawLine(p, margini, m, margini + 780, m)
                            m += 30
                            nbFu = 0
                            nbCan = 0
                        Else
                            ' printpages, a global, ends up holding the number of the last page
                            ' produced.
                            paginaatual += 1
                            printpages = paginaatual
                            e.HasMorePages = True
                            Exit Sub
                        End If
                    Else
                        ' Reached once curview has passed the end: the loop stops and HasMorePages
                        ' stays false, which ends the document.
                        Exit Do
                    End If
                Else
                    If curview < MyListaPecas.Count Then
                        curview += 1
                        If m <= e.PageBounds.Height - (e.PageBounds.Height / 3) Or curview >= MyListaPecas.Count Then
                            e.Graphics.DrawLine(p, margini, m, margini + 780, m)
                            m += 30
                            nbFu = 0
                            nbCan = 0
                        Else
                            paginaatual += 1
                            printpages = paginaatual
                            e.HasMorePages = True
                            Exit Sub
                        End If
                    Else
                        Exit Do
                    End If
                End If

            Loop

        Catch ex As Exception
            ' An error is reported and the page ends without HasMorePages, so the document stops
            ' there.
            MsgBox("Problema ao imprimir os planos: " & vbCr & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the factor that fits the logo into 250 wide by 60 high: 25000 / w / 100 equals 250 /
    ''' w, and 6000 / h / 100 equals 60 / h. The longer side is fitted first, then the other side is
    ''' checked. Example: a 500 by 200 logo gives 0.5, making it 100 high, so 60 / 200 = 0.3 is used
    ''' instead, giving 150 by 60.
    ''' </summary>
    Private Function ScaleSetLogo(ByVal w As Single, ByVal h As Single) As Single
        Dim fh As Single = 1
        Dim res As Single = 0
        If w > h Then
            res = 25000 / w
            fh = res / 100
            If h * fh > 60 Then
                res = 6000 / h
                fh = res / 100
            End If
        Else
            res = 6000 / h
            fh = res / 100
            If w * fh > 250 Then
                res = 25000 / w
                fh = res / 100
            End If
        End If
        Return fh
    End Function

    ''' <summary>
    ''' Yes prints the plans of every module, No only those of the selected module. The preview in
    ''' FrmPrint runs the PrintPage handler through all pages and leaves curview at the end. That is
    ''' why curview, paginaatual and LinhaAtual are reset before the real print and again afterwards
    ''' for the next run. StandardPrintController prints without showing a progress dialog.
    ''' </summary>
    Private Sub btnPrintPlanos_Click(sender As Object, e As EventArgs) Handles btnPrintPlanos.Click
        Dim rp0 As DialogResult = MsgBox("Imprimir o plano de furação todos os módulos?" & vbCr & vbCr & "SIM: Todos módulos do projeto." & vbCr & vbCr & "NÃO: Somente do módulo selecionado", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxHelp, "Opções de impressão")
        tipoPrint = If(rp0 = DialogResult.Yes, 1, 0)

        Dim result As DialogResult
        LinhaAtual = 0
        paginaatual = 1
        curview = 0
        result = DialogResult.None
        Dim FRM As FrmPrint = New FrmPrint()

        FRM.btnPdf.Visible = True
        FRM.Text = "Planos de usinagens"
        ' A new PrintDocument is built on each click, so the handler is attached only once to each
        ' document.
        Dim pdPlanos As New PrintDocument
        AddHandler pdPlanos.PrintPage, AddressOf pdPlanos_PrintPageCorte
        FRM.PrintPreviewControl1.Document = pdPlanos
        pdPlanos.DocumentName = "Planos de usinagens"
        result = FRM.ShowDialog
        LinhaAtual = 0
        paginaatual = 1
        curview = 0
        If (result = DialogResult.OK) Then
            PrintDialog1.Document = pdPlanos
            result = PrintDialog1.ShowDialog
            If (result = DialogResult.OK) Then

                pdPlanos.DocumentName = "Planos de usinagens"
                pdPlanos.PrintController = New StandardPrintController
                pdPlanos.Print()
            End If
        End If

        LinhaAtual = 0
        paginaatual = 1
        curview = 0
    End Sub

    ''' <summary>
    ''' Exports through CorteDxf to a .dcc file chosen by the user. The proposed name is the project
    ''' name with dwg or DWG replaced by dcc. After the file is written, an external program is
    ''' started from a fixed install path, with opt and the quoted file name, if that program
    ''' exists.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim ff As New CorteDxf
        ff.Cliente = nCliente
        ff.Projeto = nProjeto
        SaveFileDialog1.Filter = "(CyneVex Corte Files)|*.dcc|dcc, | *.dcc"
        SaveFileDialog1.FileName = nProjeto.Replace("dwg", "dcc").Replace("DWG", "dcc")
        Dim r = SaveFileDialog1.ShowDialog
        If r = DialogResult.OK Then
            ff.WriteDccFile(SaveFileDialog1.FileName)
            If File.Exists("C:\Program Files (x86)\CyneVex20C\CyneVexC.exe") Then
                Process.Start("C:\Program Files (x86)\CyneVex20C\CyneVexC.exe", "opt " & """" & SaveFileDialog1.FileName & """")
            End If
        End If
    End Sub
End Class

End Namespace
