' Generates drilling and groove data for every piece of every module in the shared module list. It
' writes one text file per piece under the "usinagem" folder and adds each operation to that
' piece's ListaUsinagens, then shows the pieces that received operations in a per-module viewer.
' GerarUsinagens walks modules, pieces and fittings, finds touching pieces by comparing
' coordinates, and hands each match to FurarLado for holes or CanalLado for grooves; those work
' out coordinates and call SetFuro or SetCanal. The current piece's scaled sizes and position live
' in the base1…posz1 fields, the neighbour's in base2…posz2, and sw1/sw2 are the open writers, so
' the helpers only work while GerarUsinagens has set them. Afterwards the combo box drives
' GetPecasModulos and Navegar, which draw one piece and list its operations.
Imports System.Drawing.Printing
Imports System.IO


Namespace Orcamento.Quarovia

Public Class FrmUsinagens

    ''' <summary>
    ''' Pieces of the selected module that have at least one entry in ListaUsinagens; rebuilt by
    ''' GetPecasModulos and indexed by ixch.
    ''' </summary>
    Dim MyListaPecas As List(Of Pecas)
    Dim MyModulo As Modulos
    ''' <summary>
    ''' Drawing helper that Navegar sizes to the panel before rendering the selected piece.
    ''' </summary>
    Dim GPRINT As GraficosF
    ''' <summary>
    ''' Index into MyListaPecas of the piece on screen; the navigation buttons keep it within
    ''' 0..Count-1 and a module change resets it to 0.
    ''' </summary>
    Dim ixch As Integer = 0
    ''' <summary>
    ''' sw1 writes the file of the piece whose fittings are being processed; sw2 writes a
    ''' neighbour's file and is reopened and closed for each neighbour inside FurarLado and
    ''' CanalLado.
    ''' </summary>
    Dim sw1, sw2 As StreamWriter
    ''' <summary>
    ''' Path of the current piece's output file; nome2 below holds the path of the neighbour being
    ''' written.
    ''' </summary>
    Dim nome1 As String = String.Empty
    Dim nome2 As String = String.Empty
    ''' <summary>
    ''' Current piece's Base, Altura, Esp and X0/Y0/Z0, each multiplied by 10; GerarUsinagens sets
    ''' them before calling FurarLado or CanalLado, which read them to place holes on both pieces.
    ''' </summary>
    Dim base1 As Single = 0
    Dim altu1 As Single = 0
    Dim espe1 As Single = 0
    Dim posx1 As Single = 0
    Dim posy1 As Single = 0
    Dim posz1 As Single = 0
    ''' <summary>
    ''' Same six values for the neighbour currently being processed; FurarLado and CanalLado
    ''' overwrite them for every entry of their neighbour list.
    ''' </summary>
    Dim base2 As Single = 0
    Dim altu2 As Single = 0
    Dim espe2 As Single = 0
    Dim posx2 As Single = 0
    Dim posy2 As Single = 0
    Dim posz2 As Single = 0


    ''' <summary>
    ''' Loads the optional button images, then generates all operations before filling the module
    ''' list, so the first selection already sees the new ListaUsinagens entries.
    ''' </summary>
    Private Sub FrmUsinagens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets the form receive key events before its focused control, so KeyUp below fires
        ' wherever the focus is.
        Me.KeyPreview = True
        ' Each image is applied only when its file exists in the xres folder; a missing file
        ' leaves the button without an image.
        If IO.File.Exists(xres & "next.png") Then
            Dim bmp As Bitmap = New Bitmap(xres & "next.png")
            Me.btnProxima.Image = bmp
        End If
        If IO.File.Exists(xres & "back.png") Then
            Dim bmp As Bitmap = New Bitmap(xres & "back.png")
            Me.btnAnterior.Image = bmp
        End If
        If IO.File.Exists(xres & "print_planos.png") Then
            Dim bmp As Bitmap = New Bitmap(xres & "print_planos.png")
            Me.btnPrintPlanos.Image = bmp
        End If
        If IO.File.Exists(xres & "etiquetas.png") Then
            Dim bmp As Bitmap = New Bitmap(xres & "etiquetas.png")
            Me.btnEtiquetas.Image = bmp
        End If
        If IO.File.Exists(xres & "export.png") Then
            Dim bmp As Bitmap = New Bitmap(xres & "export.png")
            Me.btnExport.Image = bmp
        End If
        ' MyListaPecas must exist before PreencherListaModulos, because selecting index 0 there
        ' raises SelectedIndexChanged, whose handler calls GetPecasModulos and clears this list.
        MyListaPecas = New List(Of Pecas)
        GPRINT = New GraficosF
        ' Generation comes before PreencherListaModulos because GetPecasModulos keeps only pieces
        ' whose ListaUsinagens is not empty; reversing the calls would show an empty first module.
        GerarUsinagens()
        PreencherListaModulos()
    End Sub

    ''' <summary>
    ''' On key value 121 creates a FrmListaPecas and calls its AddListas; the instance is not shown
    ''' or kept by this form.
    ''' </summary>
    Private Sub FrmUsinagens_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyValue = 121 Then
            Dim FPls As FrmListaPecas = New FrmListaPecas
            FPls.AddListas()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the current piece on every paint, because drawing done through CreateGraphics in
    ''' Navegar is not kept when the panel is invalidated or uncovered.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Navegar(ixch)
    End Sub

    ''' <summary>
    ''' Rebuilds all operation files: clears the output folder, then for each piece with fittings
    ''' finds the touching pieces for each fitting and lets FurarLado write holes to both files, and
    ''' for pieces coded "fundo" or "fundo_gv" lets CanalLado write grooves into the pieces around
    ''' them.
    ''' </summary>
    Sub GerarUsinagens()
        Try
            ' Removes every earlier output file first so that the append mode used below only adds
            ' to files created during this run; a file that fails to delete is skipped silently
            ' and would later be appended to.
            For Each myfile As String In Directory.GetFiles(mpath & "usinagem")
                Try
                    File.Delete(myfile)
                Catch
                End Try
            Next
        Catch ex As Exception
        End Try
        ' Any exception in the generation loops lands in the handler at the end, which closes
        ' whichever writers are open and reports the error; processing stops at that point.
        Try


        For i = 0 To ListaModulos.Count - 1
            Dim MyMod As Modulos = ListaModulos.Item(i)
            For k = 0 To MyMod.Pecas.Count - 1
                Dim peca As Pecas = MyMod.Pecas.Item(k)


                ' sw1 is opened only for pieces with fittings, and FurarLado writes to sw1, so
                ' FurarLado must only be called inside this block.
                If peca.ListaFerragens.Count > 0 Then
                    ' The file name joins module code, trimmed description and number, so two
                    ' pieces with the same description and number in one module share a file.
                    nome1 = mpath & "usinagem\" & MyMod.Codigo & "-" & Trim(peca.Descricao) & "-" & peca.Numero & ".txt"
                    ' All sizes and positions are scaled by 10 before any hole coordinate is
                    ' computed; fitting distances such as Dist1 are used unscaled, so they are
                    ' expected in the scaled unit already.
                    base1 = peca.Base * 10
                    altu1 = peca.Altura * 10
                    espe1 = peca.Esp * 10
                    posx1 = peca.X0 * 10
                    posy1 = peca.Y0 * 10
                    posz1 = peca.Z0 * 10
                    ' The file can already exist because an earlier piece found this one as a
                    ' neighbour and wrote to it; in that case lines are appended and the header is
                    ' not repeated.
                    If IO.File.Exists(nome1) Then
                        sw1 = New StreamWriter(nome1, True)
                    Else
                        sw1 = New StreamWriter(nome1, False)
                        ' Each file starts with a header block: the literal "PEÇA", then scaled
                        ' base, height and thickness on separate lines, then "FIMPEÇA"; FurarLado
                        ' and CanalLado write the same header for new neighbour files.
                        sw1.WriteLine("PEÇA")
                        sw1.WriteLine(base1)
                        sw1.WriteLine(altu1)
                        sw1.WriteLine(espe1)
                        sw1.WriteLine("FIMPEÇA")
                    End If

                    ' Each fitting of the piece picks its neighbours by its Tipo and, for the
                    ' general case, by TipoFix and the piece's own Tipo; one fitting can produce
                    ' holes in several neighbours.
                    For ifer = 0 To peca.ListaFerragens.Count - 1
                        Dim ferr As Ferragens = peca.ListaFerragens.Item(ifer)
                        Select Case ferr.Tipo
                            ' Tipo 16 is handled by piece code; a code outside these lists finds
                            ' no neighbours and writes nothing for this fitting.
                            Case 16
                                Select Case peca.Codigo
                                    Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                        ' Finds Tipo 1 pieces whose Y0 + Base equals this piece's
                                        ' Y0 exactly and whose thickness range (X0 to X0 + Esp)
                                        ' contains this piece's right edge X0 + Base; in Z one
                                        ' piece's height range must lie wholly inside the other's,
                                        ' so a partial overlap is not enough.
                                        Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                           c.Tipo = 1 And peca.Y0 = c.Y0 + c.Base And
                                                                                           (peca.X0 + peca.Base >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Esp) And
                                                                                           ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                           (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura)))
                                        FurarLado(findpe, MyMod, peca, ferr, 1)
                                    Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                        ' Same search as the case above but tests the left edge X0
                                        ' against the neighbour's thickness range.
                                        Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                           c.Tipo = 1 And peca.Y0 = c.Y0 + c.Base And
                                                                                           (peca.X0 >= c.X0 And peca.X0 <= c.X0 + c.Esp) And
                                                                                           ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                           (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura)))
                                        FurarLado(findpe, MyMod, peca, ferr, 1)
                                    Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                                        ' Finds Tipo 0 pieces whose Y0 + Altura equals either face
                                        ' of this piece (Y0 or Y0 + Esp); this piece's top edge Z0
                                        ' + Altura must lie between c.Z0 - limRecPtasEmb and c.Z0
                                        ' + c.Esp, and in X one piece must lie wholly inside the
                                        ' other.
                                        Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                           c.Tipo = 0 And (peca.Y0 = c.Y0 + c.Altura Or peca.Y0 + peca.Esp = c.Y0 + c.Altura) And
                                                                                           (peca.Z0 + peca.Altura >= c.Z0 - limRecPtasEmb And peca.Z0 + peca.Altura <= c.Z0 + c.Esp) And
                                                                                           ((peca.X0 >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Base) Or
                                                                                           (peca.X0 <= c.X0 And peca.X0 + peca.Base >= c.X0 + c.Base)))
                                        FurarLado(findpe, MyMod, peca, ferr, 1)
                                    Case "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                        ' Bottom-edge variant: this piece's Z0 must lie between
                                        ' c.Z0 and c.Z0 + c.Esp + limRecPtasEmb, with the same Y
                                        ' and X rules as above.
                                        Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                           c.Tipo = 0 And (peca.Y0 = c.Y0 + c.Altura Or peca.Y0 + peca.Esp = c.Y0 + c.Altura) And
                                                                                           (peca.Z0 >= c.Z0 And peca.Z0 <= c.Z0 + c.Esp + limRecPtasEmb) And
                                                                                           ((peca.X0 >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Base) Or
                                                                                           (peca.X0 <= c.X0 And peca.X0 + peca.Base >= c.X0 + c.Base)))
                                        FurarLado(findpe, MyMod, peca, ferr, 1)
                                End Select

                            Case 17
                                ' Finds Tipo 1 pieces in the plane Y0 + Base = this piece's Y0
                                ' that either contain this piece's left edge in their thickness or
                                ' start in its left half; for X0 = 0 and Base = 60, a neighbour
                                ' starting at 20 qualifies, one starting at 45 does not.
                                Dim findpe1 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                     c.Tipo = 1 And peca.Y0 = c.Y0 + c.Base And
                                                                                     ((peca.X0 >= c.X0 And peca.X0 <= c.X0 + c.Esp) Or
                                                                                     (c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base / 2)) And
                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                     (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura)))
                                FurarLado(findpe1, MyMod, peca, ferr, 1)
                                ' Right-half search: neighbours containing the right edge, or
                                ' lying wholly between the midpoint and the right edge; with X0 =
                                ' 0 and Base = 60, a neighbour from 45 to 46.8 qualifies.
                                Dim findpe2 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                     c.Tipo = 1 And peca.Y0 = c.Y0 + c.Base And
                                                                                     ((peca.X0 + peca.Base >= c.X0 And peca.X0 + peca.Base <= c.X0 + c.Esp) Or
                                                                                     (c.X0 >= peca.X0 + peca.Base / 2 And c.X0 + c.Esp <= peca.X0 + peca.Base)) And
                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 + peca.Altura <= c.Z0 + c.Altura) Or
                                                                                     (c.Z0 >= peca.Z0 And c.Z0 + c.Altura <= peca.Z0 + peca.Altura)))
                                ' The extra argument 1 marks these neighbours as right-hand, which
                                ' FurarLado uses to measure positions from the far end for the
                                ' block names it handles by isRight.
                                FurarLado(findpe2, MyMod, peca, ferr, 1, 1)

                            Case Else
                                ' Any other fitting type is placed by TipoFix; the string must
                                ' match one of these literals exactly, otherwise no neighbours are
                                ' searched.
                                Select Case ferr.TipoFix
                                    Case "DIREITA E ESQUERDA"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' For a Tipo 1 piece, neighbours are Tipo 2 pieces
                                                ' touching its low-Y end (c.Y0 + c.Esp = Y0) or its
                                                ' high-Y end (c.Y0 = Y0 + Base); both sides are
                                                ' rounded to 2 decimals so values such as 59.999 and
                                                ' 60 still match.
                                                Dim findpeab As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 2 And (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp) And
                                                                                                     Math.Round(c.Y0 + c.Esp, 2) = Math.Round(peca.Y0, 2) And
                                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                     (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                Dim findpefe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 2 And (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp) And
                                                                                                     Math.Round(c.Y0, 2) = Math.Round(peca.Y0 + peca.Base, 2) And
                                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                     (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                ' The neighbour at the high-Y end gets face 4 and
                                                ' the one at the low-Y end face 5; the Tipo 2 case
                                                ' below passes the low-X neighbour with 4 instead.
                                                FurarLado(findpefe, MyMod, peca, ferr, 4)
                                                FurarLado(findpeab, MyMod, peca, ferr, 5)
                                            Case 2
                                                ' For a Tipo 2 piece the ends are in X: Tipo 1
                                                ' pieces whose X0 + Esp equals this X0, or whose X0
                                                ' equals X0 + Base, again compared after rounding to
                                                ' 2 decimals.
                                                Dim findpeab As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 1 And Math.Round(c.X0 + c.Esp, 2) = Math.Round(peca.X0, 2) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base) And
                                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                     (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                Dim findpefe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 1 And Math.Round(c.X0, 2) = Math.Round(peca.X0 + peca.Base, 2) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base) And
                                                                                                     ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                     (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                FurarLado(findpeab, MyMod, peca, ferr, 4)
                                                FurarLado(findpefe, MyMod, peca, ferr, 5)
                                            Case Else
                                                ' In VB And binds tighter than Or, so the
                                                ' unbracketed Y test reads as (this Y0 inside c) Or
                                                ' (c.Y0 inside this piece); adding brackets
                                                ' differently would change which neighbours match.
                                                Dim findpeab As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 1 And Math.Round(c.X0 + c.Esp, 2) = Math.Round(peca.X0, 2) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                Dim findpefe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo = 1 And Math.Round(c.X0, 2) = Math.Round(peca.X0 + peca.Base, 2) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findpeab, MyMod, peca, ferr, 4)
                                                FurarLado(findpefe, MyMod, peca, ferr, 5)
                                        End Select
                                    Case "SOMENTE ESQUERDA"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' Unlike the two-sided case, these searches accept
                                                ' any Tipo other than the piece's own and compare
                                                ' planes with exact equality without rounding, so a
                                                ' tiny floating-point difference drops the
                                                ' neighbour.
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                   c.Tipo <> peca.Tipo And
                                                                                                   (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp) And
                                                                                                   c.Y0 = peca.Y0 - c.Esp And
                                                                                                   ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                   (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                FurarLado(findpe, MyMod, peca, ferr, 4)
                                            Case 2
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                   c.Tipo <> peca.Tipo And
                                                                                                   c.X0 = peca.X0 - c.Esp And
                                                                                                   (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base) And
                                                                                                   ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                                   (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                FurarLado(findpe, MyMod, peca, ferr, 4)
                                            Case Else
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                   c.Tipo <> peca.Tipo And
                                                                                                   c.X0 = peca.X0 - c.Esp And
                                                                                                   (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                   (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findpe, MyMod, peca, ferr, 4)
                                        End Select

                                    Case "SOMENTE DIREITA"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' Right-only variant: the neighbour must start
                                                ' exactly at Y0 + Base and receives face 5.
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                               c.Tipo <> peca.Tipo And
                                                                                               (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Esp) And
                                                                                               c.Y0 = peca.Y0 + peca.Base And
                                                                                               ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                               (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                FurarLado(findpe, MyMod, peca, ferr, 5)
                                            Case 2
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                            c.Tipo <> peca.Tipo And
                                                                                            c.X0 = peca.X0 + peca.Base And
                                                                                            (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base) And
                                                                                            ((peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura) Or
                                                                                            (c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura)))
                                                FurarLado(findpe, MyMod, peca, ferr, 5)
                                            Case Else
                                                Dim findpe As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                               c.Tipo <> peca.Tipo And
                                                                                               c.X0 = peca.X0 + peca.Base And
                                                                                               (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                               (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findpe, MyMod, peca, ferr, 5)
                                        End Select

                                    Case "ACIMA E ABAIXO"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' Above neighbours start exactly at this piece's Z0
                                                ' + Altura and get face 2; below neighbours end
                                                ' exactly at Z0 (c.Z0 + c.Esp = Z0) and get face 3.
                                                Dim findpeac As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (c.Z0 = peca.Z0 + peca.Altura))
                                                Dim findpeba As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (c.Z0 = peca.Z0 - c.Esp))
                                                FurarLado(findpeac, MyMod, peca, ferr, 2)
                                                FurarLado(findpeba, MyMod, peca, ferr, 3)
                                            Case 2
                                                ' Tipo 2 variant: X uses the two-way overlap test
                                                ' and this piece's Y0 must fall inside the
                                                ' neighbour's height range.
                                                Dim findpeac As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                                     (c.Z0 = peca.Z0 + peca.Altura))
                                                Dim findpeba As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                                     (c.Z0 = peca.Z0 - c.Esp))
                                                FurarLado(findpeac, MyMod, peca, ferr, 2)
                                                FurarLado(findpeba, MyMod, peca, ferr, 3)
                                            Case Else
                                                ' For Tipo values other than 1 and 2 the stacking
                                                ' axis is Y: the "above" neighbour ends at Y0 (c.Y0
                                                ' = Y0 - c.Esp) and the "below" one starts at Y0 +
                                                ' Altura, while this piece's Z0 must fall inside the
                                                ' neighbour's height.
                                                Dim findpeac As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (c.Y0 = peca.Y0 - c.Esp) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                Dim findpeba As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (c.Y0 = peca.Y0 + peca.Altura) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findpeac, MyMod, peca, ferr, 2)
                                                FurarLado(findpeba, MyMod, peca, ferr, 3)
                                        End Select

                                    Case "SOMENTE ACIMA"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' Same search as the above half of the two-sided
                                                ' case, passing only face 2.
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (c.Z0 = peca.Z0 + peca.Altura))
                                                FurarLado(findlado, MyMod, peca, ferr, 2)
                                            Case 2
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                                     (c.Z0 = peca.Z0 + peca.Altura))
                                                FurarLado(findlado, MyMod, peca, ferr, 2)
                                            Case Else
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (c.Y0 = peca.Y0 - c.Esp) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findlado, MyMod, peca, ferr, 2)
                                        End Select
                                    Case "SOMENTE ABAIXO"
                                        Select Case peca.Tipo
                                            Case 1
                                                ' Same search as the below half of the two-sided
                                                ' case, passing only face 3.
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Altura) And
                                                                                                     (c.Z0 = peca.Z0 - c.Esp))
                                                FurarLado(findlado, MyMod, peca, ferr, 3)

                                            Case 2
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Altura) And
                                                                                                     (c.Z0 = peca.Z0 - c.Esp))
                                                FurarLado(findlado, MyMod, peca, ferr, 3)

                                            Case Else
                                                Dim findlado As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                                     c.Tipo <> peca.Tipo And
                                                                                                     (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                                     (c.Y0 = peca.Y0 + peca.Altura) And
                                                                                                     (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura))
                                                FurarLado(findlado, MyMod, peca, ferr, 3)
                                        End Select
                                End Select
                        End Select
                    Next
                    ' Closed only after all fittings, because every FurarLado call for this piece
                    ' writes its own holes through sw1; neighbour writers are closed inside
                    ' FurarLado.
                    sw1.Close()
                End If

                        '      FUNDO GAVETEIRO
                        If peca.Codigo = "fundo" Or peca.Codigo = "fundo_gv" Then
                            ' Values are set again because this block also runs for pieces without
                            ' fittings, where the block above did not set them and they would
                            ' still hold the previous piece's values.
                            base1 = peca.Base * 10
                            altu1 = peca.Altura * 10
                            espe1 = peca.Esp * 10
                            posx1 = peca.X0 * 10
                            posy1 = peca.Y0 * 10
                            posz1 = peca.Z0 * 10
                            Select Case peca.Tipo
                            Case 2
                                ' For a Tipo 2 base, each search finds a piece whose thickness
                                ' strictly contains one edge of the base: findpe1 its Z0 and
                                ' findpe2 its Z0 + Altura inside a Tipo 0 piece, findpe3 its X0
                                ' and findpe4 its X0 + Base inside a Tipo 1 piece; the base's Y
                                ' span must fit inside the neighbour.
                                Dim findpe1 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 0 And (peca.Z0 < c.Z0 + c.Esp And peca.Z0 > c.Z0) And
                                                                                    (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                    (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Altura))
                                Dim findpe2 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 0 And (peca.Z0 + peca.Altura > c.Z0 And peca.Z0 + peca.Altura < c.Z0 + c.Esp) And
                                                                                    (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                    (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Altura))
                                Dim findpe3 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura Or c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura) And
                                                                                    (peca.X0 < c.X0 + c.Esp And peca.X0 > c.X0) And
                                                                                    (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Base))
                                Dim findpe4 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And (peca.Z0 >= c.Z0 And peca.Z0 < c.Z0 + c.Altura Or c.Z0 >= peca.Z0 And c.Z0 < peca.Z0 + peca.Altura) And
                                                                                    (peca.X0 + peca.Base > c.X0 And peca.X0 + peca.Base < c.X0 + c.Esp) And
                                                                                    (peca.Y0 >= c.Y0 And peca.Y0 + peca.Esp <= c.Y0 + c.Base))
                                ' Each found edge maps to one face number, 2 to 5, which CanalLado
                                ' uses to decide how to measure the groove on that neighbour.
                                CanalLado(findpe1, MyMod, peca, 2)
                                CanalLado(findpe2, MyMod, peca, 3)
                                CanalLado(findpe3, MyMod, peca, 4)
                                CanalLado(findpe4, MyMod, peca, 5)
                            Case 0
                                ' For a Tipo 0 base the Z edges are replaced by the Y edges,
                                ' tested against Tipo 2 pieces; the X edges still use Tipo 1
                                ' pieces and the Z span must fit inside the neighbour.
                                Dim findpe1 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 2 And (peca.Y0 < c.Y0 + c.Esp And peca.Y0 > c.Y0) And
                                                                                    (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                    (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura))
                                Dim findpe2 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 2 And (peca.Y0 + peca.Altura > c.Y0 And peca.Y0 + peca.Altura < c.Y0 + c.Esp) And
                                                                                    (peca.X0 >= c.X0 And peca.X0 < c.X0 + c.Base Or c.X0 >= peca.X0 And c.X0 < peca.X0 + peca.Base) And
                                                                                    (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura))
                                Dim findpe3 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Base) And
                                                                                    (peca.X0 < c.X0 + c.Esp And peca.X0 > c.X0) And
                                                                                    (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura))
                                Dim findpe4 As List(Of Pecas) = MyMod.Pecas.FindAll(Function(c) c.Handle <> peca.Handle And
                                                                                    c.Tipo = 1 And (peca.Y0 >= c.Y0 And peca.Y0 < c.Y0 + c.Base Or c.Y0 >= peca.Y0 And c.Y0 < peca.Y0 + peca.Base) And
                                                                                    (peca.X0 + peca.Base > c.X0 And peca.X0 + peca.Base < c.X0 + c.Esp) And
                                                                                    (peca.Z0 >= c.Z0 And peca.Z0 + peca.Esp <= c.Z0 + c.Altura))
                                CanalLado(findpe1, MyMod, peca, 2)
                                CanalLado(findpe2, MyMod, peca, 3)
                                CanalLado(findpe3, MyMod, peca, 4)
                                CanalLado(findpe4, MyMod, peca, 5)
                            End Select
                        End If
                Next
            Next
        Catch ex As Exception
            ' Closes the writers so their files are not left locked, then shows the message and
            ' stack trace; files written before the failure remain on disk.
            If sw1 IsNot Nothing Then sw1.Close()
            If sw2 IsNot Nothing Then sw2.Close()
            MsgBox("Problema ao gerar furações: " & vbCr & ex.Message & vbCr & _
                               vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the holes of one fitting into this piece (through sw1) and into each neighbour in
    ''' find (through sw2), computing matching positions on both from the scaled fields. Tipo 16 and
    ''' 17 use their own layouts; other types space Quant holes between Dist1 and Dist2.
    ''' </summary>
    Private Sub FurarLado(ByRef find As List(Of Pecas), ByRef MyMod As Modulos, ByRef peca As Pecas, ByRef ferr As Ferragens, cara As Integer, Optional isRight As Integer = 0)

        ' An empty neighbour list writes nothing, not even to the current piece, so a fitting with
        ' no touching piece leaves no holes.
        If find.Count > 0 Then
            For k = 0 To find.Count - 1
                ' Neighbour sizes and position go into the shared base2…posz2 fields, which the
                ' calculations below read.
                nome2 = mpath & "usinagem\" & MyMod.Codigo & "-" & Trim(find.Item(k).Descricao) & "-" & find.Item(k).Numero & ".txt"
                base2 = find.Item(k).Base * 10
                altu2 = find.Item(k).Altura * 10
                espe2 = find.Item(k).Esp * 10
                posx2 = find.Item(k).X0 * 10
                posy2 = find.Item(k).Y0 * 10
                posz2 = find.Item(k).Z0 * 10

                ' Opened for append when the neighbour already has a file, so holes from several
                ' fittings and pieces accumulate in one file; a new file gets the header block
                ' first.
                If IO.File.Exists(nome2) Then
                    sw2 = New StreamWriter(nome2, True)
                Else
                    sw2 = New StreamWriter(nome2, False)
                    sw2.WriteLine("PEÇA")
                    sw2.WriteLine(base2)
                    sw2.WriteLine(altu2)
                    sw2.WriteLine(espe2)
                    sw2.WriteLine("FIMPEÇA")
                End If
                ' A fitting with dd or ee at zero or below writes nothing for this neighbour,
                ' except Tipo 17, which treats those two values as optional offsets that may be
                ' zero.
                If ferr.dd <= 0 Or ferr.ee <= 0 Then
                    If ferr.Tipo <> 17 Then
                        sw2.Close()
                        GoTo PULA
                    End If
                End If
                Select Case ferr.Tipo
                    Case 16
                        Dim numMf As Single = 0
                        Dim sp As Single = 0
                        Dim distI1 As Single = 0
                        Dim distH1 As Single = 0
                        ' Default hole count taken from Quant; the branches below may replace it
                        ' when Quant is a spacing rather than a count.
                        Dim quantF As Integer = CInt(ferr.Quant)
                        Dim distX As Single = 0
                        Dim posFI As Single = 0
                        Dim distX2 As Single = 0
                        Dim posFH As Single = 0
                        Dim divL As Integer = 0
                        Select Case peca.Codigo
                            Case "ptabrir_sd", "ptabrir_id", "ptabrir_td", "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                ' distI1 is how far this piece's bottom sits above the
                                ' neighbour's, so a position p on this piece becomes distI1 + p on
                                ' the neighbour; with posz1 = 50 and posz2 = 0 a hole at 100 on
                                ' the piece lands at 150.
                                distI1 = posz1 - posz2
                                distH1 = (posz2 + altu2) - (posz1 + altu1)
                                numMf = altu1 - ferr.Dist1 - ferr.Dist2
                                ' Quant above 10 is read as a maximum spacing; for altu1 = 2000
                                ' and Dist1 = Dist2 = 100, numMf = 1800, and Quant = 500 gives
                                ' Ceiling(2.6) = 3 gaps, 4 positions and sp = 600 (100, 700, 1300,
                                ' 1900).
                                If ferr.Quant > 10 Then
                                    Dim quantC As Integer = Math.Ceiling(numMf / ferr.Quant - 1)
                                    quantF = 1 + quantC
                                    If quantC > 0 Then sp = numMf / quantC
                                Else
                                    ' Otherwise Quant is the hole count; Quant = 3 over numMf =
                                    ' 1800 gives sp = 900 and positions 100, 1000, 1900. With
                                    ' Quant = 1 this is a floating division by zero, which is not
                                    ' used since the first position becomes the middle.
                                    sp = numMf / (ferr.Quant - 1)
                                End If
                            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td", "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                distI1 = posx1 - posx2
                                distH1 = (posx2 + base2) - (posx1 + base1)
                                numMf = base1 - ferr.Dist1 - ferr.Dist2
                                If ferr.Quant > 10 Then
                                    Dim quantC As Integer = Math.Ceiling(numMf / ferr.Quant - 1)
                                    quantF = 1 + quantC
                                    If quantC > 0 Then sp = numMf / quantC
                                Else
                                    sp = numMf / (ferr.Quant - 1)
                                End If
                        End Select
                        ' At least two positions are always produced, the first and the last, even
                        ' when Quant is 1 or numMf is very small.
                        If quantF < 2 Then quantF = 2
                        For iq = 1 To quantF
                            Select Case peca.Codigo
                                Case "ptabrir_sd", "ptabrir_id", "ptabrir_td"
                                    Select Case iq
                                        Case 1
                                            ' With more than one hole the first sits Dist1 from
                                            ' the start; with a single hole it sits at half the
                                            ' height.
                                            If ferr.Quant > 1 Then
                                                posFI = ferr.Dist1
                                                posFH = distI1 + ferr.Dist1
                                            Else
                                                posFI = altu1 / 2
                                                posFH = distI1 + altu1 / 2
                                            End If
                                        ' The last position is measured from the far end; on the
                                        ' neighbour altu2 - distH1 equals distI1 + altu1, so both
                                        ' pieces get the same point.
                                        Case quantF
                                            posFI = altu1 - ferr.Dist2
                                            posFH = altu2 - distH1 - ferr.Dist2
                                        Case Else
                                            ' Middle positions are set only when the spacing is at
                                            ' least 1; otherwise posFI and posFH keep whatever the
                                            ' previous pass left in them.
                                            If sp >= 1 Then
                                                posFI = ferr.Dist1 + sp * (iq - 1)
                                                posFH = distI1 + ferr.Dist1 + sp * (iq - 1)
                                            End If
                                    End Select
                                    ' Each position gets one hole of size hh and depth kk at cc +
                                    ' hh/2 from the edge, then two holes of size gg and depth jj a
                                    ' further bb in, placed aa/2 above and below; aa = 48 puts
                                    ' them 24 above and 24 below.
                                    distX = (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.hh, ferr.kk)
                                    distX = (ferr.cc + ferr.hh / 2) + ferr.bb
                                    posFI = posFI + ferr.aa / 2
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    posFI = posFI - ferr.aa
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    ' On the neighbour two holes of size ii and depth ll are
                                    ' written on face 1 at dd from its far side, ee apart around
                                    ' the same height.
                                    divL = 1
                                    distX2 = base2 - ferr.dd
                                    posFH = posFH + ferr.ee / 2
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                    posFH = posFH - ferr.ee
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                Case "ptabrir_se", "ptabrir_ie", "ptabrir_te"
                                    Select Case iq
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                posFI = ferr.Dist1
                                                posFH = distI1 + ferr.Dist1
                                            Else
                                                posFI = altu1 / 2
                                                posFH = distI1 + altu1 / 2
                                            End If
                                        Case quantF
                                            posFI = altu1 - ferr.Dist2
                                            posFH = altu2 - distH1 - ferr.Dist2
                                        Case Else
                                            If sp >= 1 Then
                                                posFI = ferr.Dist1 + sp * (iq - 1)
                                                posFH = distI1 + ferr.Dist1 + sp * (iq - 1)
                                            End If
                                    End Select
                                    ' Mirror of the case above: distances are taken from base1
                                    ' instead of 0, and the neighbour holes sit dd from its near
                                    ' side on face 0.
                                    distX = base1 - (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.hh, ferr.kk)
                                    distX = base1 - (ferr.cc + ferr.hh / 2 + ferr.bb)
                                    posFI = posFI + ferr.aa / 2
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    posFI = posFI - ferr.aa
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    divL = 0
                                    distX2 = ferr.dd
                                    posFH = posFH + ferr.ee / 2
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                    posFH = posFH - ferr.ee
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                                    Select Case iq
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                distX = ferr.Dist1
                                                distX2 = distI1 + ferr.Dist1
                                            Else
                                                distX = base1 / 2
                                                distX2 = distI1 + base1 / 2
                                            End If
                                        Case quantF
                                            distX = base1 - ferr.Dist2
                                            distX2 = base2 - distH1 - ferr.Dist2
                                        Case Else
                                            If sp >= 1 Then
                                                distX = ferr.Dist1 + sp * (iq - 1)
                                                distX2 = distI1 + ferr.Dist1 + sp * (iq - 1)
                                            End If
                                    End Select
                                    ' These codes space holes along X instead of height: distX
                                    ' carries the position and the hole pattern is offset down
                                    ' from altu1, with the neighbour's pair ee apart horizontally
                                    ' at height dd.
                                    posFI = altu1 - (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.hh, ferr.kk)
                                    posFI = altu1 - (ferr.cc + ferr.hh / 2 + ferr.bb)
                                    distX = distX + ferr.aa / 2
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    distX = distX - ferr.aa
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    divL = 1
                                    posFH = ferr.dd
                                    distX2 = distX2 + ferr.ee / 2
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                    distX2 = distX2 - ferr.ee
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                Case "ptbasc_ii", "ptbasc_is", "ptbasc_id"
                                    Select Case iq
                                        Case 1
                                            If ferr.Quant > 1 Then
                                                distX = ferr.Dist1
                                                distX2 = distI1 + ferr.Dist1
                                            Else
                                                distX = base1 / 2
                                                distX2 = distI1 + base1 / 2
                                            End If
                                        Case quantF
                                            distX = base1 - ferr.Dist2
                                            distX2 = base2 - distH1 - ferr.Dist2
                                        Case Else
                                            If sp >= 1 Then
                                                distX = ferr.Dist1 + sp * (iq - 1)
                                                distX2 = distI1 + ferr.Dist1 + sp * (iq - 1)
                                            End If
                                    End Select
                                    ' Bottom variant: the pattern is measured up from 0 instead of
                                    ' down from altu1, and the neighbour uses face 0.
                                    posFI = (ferr.cc + ferr.hh / 2)
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.hh, ferr.kk)
                                    posFI = (ferr.cc + ferr.hh / 2 + ferr.bb)
                                    distX = distX + ferr.aa / 2
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    distX = distX - ferr.aa
                                    SetFuro(peca, sw1, cara, distX, posFI, ferr.gg, ferr.jj)
                                    divL = 0
                                    posFH = ferr.dd
                                    distX2 = distX2 + ferr.ee / 2
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                                    distX2 = distX2 - ferr.ee
                                    SetFuro(find(k), sw2, divL, distX2, posFH, ferr.ii, ferr.ll)
                            End Select
                        Next
                    ' Tipo 17 writes holes only into the neighbour: each of up to six offsets is
                    ' added to a running sum, and a hole is written at each sum whose own offset
                    ' is positive.
                    Case 17
                        Dim distX As Single = 0
                        Dim pulp As Single = 1
                        Dim divL As Integer = 0
                        ' The running sum starts from base2 for these pieces; with aa = 37, bb =
                        ' 32, cc = 0 and dd = 32 holes land at base2 - 37, base2 - 69 and base2 -
                        ' 101, and the zero cc writes no hole of its own.
                        If find.Item(k).BlockName.Contains("latgvie") Then 'DIREITA
                            divL = 1
                            ' Height of the holes: half the neighbour's height when nn is 1,
                            ' otherwise gg.
                            pulp = If(ferr.nn = 1, altu2 / 2, ferr.gg)
                            If ferr.aa > 0 Then
                                distX = base2 - ferr.aa
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.bb > 0 Then
                                distX = base2 - (ferr.aa + ferr.bb)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.cc > 0 Then
                                distX = base2 - (ferr.aa + ferr.bb + ferr.cc)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.dd > 0 Then
                                distX = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ee > 0 Then
                                distX = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ff > 0 Then
                                distX = base2 - (ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee + ferr.ff)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If

                        ElseIf find.Item(k).BlockName.Contains("latgvid") Then 'ESQUERDA
                            ' Same offsets as above, but summed from 0.
                            divL = 0
                            pulp = If(ferr.nn = 1, altu2 / 2, ferr.gg)
                            If ferr.aa > 0 Then
                                distX = ferr.aa
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.bb > 0 Then
                                distX = ferr.aa + ferr.bb
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.cc > 0 Then
                                distX = ferr.aa + ferr.bb + ferr.cc
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.dd > 0 Then
                                distX = ferr.aa + ferr.bb + ferr.cc + ferr.dd
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ee > 0 Then
                                distX = ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ff > 0 Then
                                distX = ferr.aa + ferr.bb + ferr.cc + ferr.dd + ferr.ee + ferr.ff
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If

                        ElseIf find.Item(k).BlockName.Contains("33333333") Then
                            divL = 0
                            ' BasesF shifts the hole height by the Z difference between a matching
                            ' side piece and this neighbour; with lad.Z0 = 10 and neighbour Z0 = 5
                            ' it is 50 after scaling.
                            Dim BasesF As Single = 0
                            Dim distH As Single = 0
                            ' The side piece is looked up only inside the same neighbour list, so
                            ' BasesF and distH stay 0 when no such piece was found alongside this
                            ' one.
                            Dim lad As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvie"))
                            If Not IsNothing(lad) Then
                                BasesF = lad.Z0 * 10 - find.Item(k).Z0 * 10
                                distH = lad.Altura * 10
                            End If
                            pulp = If(ferr.nn = 1, BasesF + distH / 2, BasesF + ferr.gg)
                            ' These pieces use the second group of offsets, oo to tt, with the
                            ' same running-sum rule as aa to ff.
                            If ferr.oo > 0 Then
                                distX = ferr.oo
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.pp > 0 Then
                                distX = ferr.oo + ferr.pp
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.qq > 0 Then
                                distX = ferr.oo + ferr.pp + ferr.qq
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.rr > 0 Then
                                distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ss > 0 Then
                                distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.tt > 0 Then
                                distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                        ElseIf find.Item(k).BlockName.Contains("11111111") Then
                            ' Far-end variant of the block above, subtracting the running sum from
                            ' base2 and writing on face 1.
                            divL = 1
                            Dim BasesF As Single = 0
                            Dim distH As Single = 0
                            Dim lad As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvid"))
                            If Not IsNothing(lad) Then
                                BasesF = lad.Z0 * 10 - find.Item(k).Z0 * 10
                                distH = lad.Altura * 10
                            End If
                            pulp = If(ferr.nn = 1, BasesF + distH / 2, BasesF + ferr.gg)
                            If ferr.oo > 0 Then
                                distX = base2 - ferr.oo
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.pp > 0 Then
                                distX = base2 - (ferr.oo + ferr.pp)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.qq > 0 Then
                                distX = base2 - (ferr.oo + ferr.pp + ferr.qq)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.rr > 0 Then
                                distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.ss > 0 Then
                                distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                            If ferr.tt > 0 Then
                                distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt)
                                SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                            End If
                        ElseIf find.Item(k).BlockName.Contains("44444444") Or find.Item(k).BlockName.Contains("22222222") Or find.Item(k).BlockName.Contains("travessa") Then
                            ' Pieces passed from the right-half search are measured from base2 on
                            ' face 1; pieces from the left-half search are measured from 0 on face
                            ' 0.
                            If isRight = 1 Then
                                divL = 1
                                Dim BasesF As Single = 0
                                Dim distH As Single = 0

                                Dim lad As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvid"))
                                If Not IsNothing(lad) Then
                                    BasesF = lad.Z0 * 10 - find.Item(k).Z0 * 10
                                    distH = lad.Altura * 10
                                End If
                                pulp = If(ferr.nn = 1, BasesF + distH / 2, BasesF + ferr.gg)
                                If ferr.oo > 0 Then
                                    distX = base2 - ferr.oo
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.pp > 0 Then
                                    distX = base2 - (ferr.oo + ferr.pp)
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.qq > 0 Then
                                    distX = base2 - (ferr.oo + ferr.pp + ferr.qq)
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.rr > 0 Then
                                    distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr)
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.ss > 0 Then
                                    distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss)
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.tt > 0 Then
                                    distX = base2 - (ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt)
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                            Else
                                divL = 0
                                Dim BasesF As Single = 0
                                Dim distH As Single = 0

                                Dim lad As Pecas = find.Find(Function(c) c.BlockName.Contains("latgvie"))
                                If Not IsNothing(lad) Then
                                    BasesF = lad.Z0 * 10 - find.Item(k).Z0 * 10
                                    distH = lad.Altura * 10
                                End If
                                pulp = If(ferr.nn = 1, BasesF + distH / 2, BasesF + ferr.gg)
                                If ferr.oo > 0 Then
                                    distX = ferr.oo
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.pp > 0 Then
                                    distX = ferr.oo + ferr.pp
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.qq > 0 Then
                                    distX = ferr.oo + ferr.pp + ferr.qq
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.rr > 0 Then
                                    distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.ss > 0 Then
                                    distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                                If ferr.tt > 0 Then
                                    distX = ferr.oo + ferr.pp + ferr.qq + ferr.rr + ferr.ss + ferr.tt
                                    SetFuro(find(k), sw2, divL, distX, pulp, ferr.jj, ferr.kk)
                                End If
                            End If
                        End If
                    Case Else
                        ' General fittings: Quant positions per neighbour, spaced evenly between
                        ' Dist1 and Dist2 from the two ends of the relevant side.
                        For iq = 1 To CInt(ferr.Quant)
                            ' Number of gaps, kept at least 1 to avoid dividing by zero; for base1
                            ' = 500, Dist1 = Dist2 = 50 and Quant = 3, sp = 200 gives 50, 250,
                            ' 450.
                            Dim cont As Integer = CInt(ferr.Quant - 1)
                            If cont < 1 Then cont = 1
                            Dim distI1 As Single = 0
                            Dim distH1 As Single = 0
                            Dim LComps As Integer = 0
                            Dim x As Single = 0
                            Dim y As Single = 0
                            ' The neighbour coordinate depends on the face and the piece's Tipo;
                            ' distI1 and distH1 are the offsets between the two pieces along the
                            ' axes that become the neighbour's Y and X.
                            Select Case cara
                                Case 2, 3
                                    If peca.Tipo = 2 Then
                                        'BASE ALTURA
                                        distI1 = Math.Abs(posy2 - posy1)
                                        distH1 = Math.Abs(posx2 - posx1)
                                        x = distH1 + ferr.Dist1
                                        y = distI1 + espe1 / 2
                                        LComps = If(cara = 3, 0, 1)
                                        ' For a Tipo 2 piece on faces 2 and 3 the spacing runs
                                        ' over its height altu1 and lands on the neighbour's X.
                                        Dim sp As Single = (altu1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                x = distH1 + ferr.Dist1
                                            Case ferr.Quant
                                                x = distH1 + altu1 - ferr.Dist2
                                            Case Else
                                                x = distH1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        ' Face 3 mirrors X across the neighbour's base; with
                                        ' distH1 = 0, base2 = 800 and x = 50 the hole ends at 750.
                                        If cara = 3 Then x = distH1 + base2 - x
                                    End If
                                    If peca.Tipo = 1 Then
                                        'BASE LARGURA
                                        distI1 = Math.Abs(posx2 - posx1)
                                        distH1 = Math.Abs(posy2 - posy1)
                                        x = distI1 + espe1 / 2
                                        LComps = If(cara = 3, 0, 1)
                                        Dim sp As Single = (base1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                y = distH1 + ferr.Dist1
                                            Case ferr.Quant
                                                y = distH1 + base1 - ferr.Dist2
                                            Case Else
                                                y = distH1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        ' A position whose y falls outside posy2 to posy2 + altu2
                                        ' is skipped, together with this piece's matching hole for
                                        ' that pass.
                                        If y < posy2 Or y > posy2 + altu2 Then Continue For
                                        If cara = 3 Then
                                            y = altu2 - y
                                        Else
                                            ' When the neighbour is shorter than this piece's
                                            ' base, y is measured from the neighbour's far end:
                                            ' base1 = 600, altu2 = 500 and y = 550 give 450.
                                            If altu2 < base1 Then y = altu2 - (base1 - y)
                                            x = base2 - (distI1 + espe1 / 2)
                                        End If
                                    End If
                                    If peca.Tipo = 0 Then
                                        distI1 = Math.Abs(posz2 - posz1)
                                        distH1 = Math.Abs(posx2 - posx1)
                                        x = distH1 + ferr.Dist1
                                        y = distI1 + espe1 / 2
                                        ' For a Tipo 0 piece face 2 maps to side 0 and face 3 to
                                        ' side 1, the reverse of the two Tipo cases above.
                                        LComps = If(cara = 2, 0, 1)
                                        Dim sp As Single = (base1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                x = distH1 + ferr.Dist1
                                            Case ferr.Quant
                                                x = distH1 + base1 - ferr.Dist2
                                            Case Else
                                                x = distH1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        If cara = 3 Then x = distH1 + base2 - x
                                    End If
                                ' Faces 4 and 5 space holes over this piece's height and place
                                ' them in the neighbour's Y.
                                Case 4, 5
                                    If peca.Tipo = 2 Then
                                        'ALTURA BASE
                                        distI1 = Math.Abs(posz2 - posz1)
                                        distH1 = Math.Abs(posy2 - posy1)
                                        y = distI1 + ferr.Dist1
                                        x = distH1 + espe1 / 2
                                        LComps = If(cara = 4, 0, 1)
                                        Dim sp As Single = (altu1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                y = distI1 + ferr.Dist1
                                            Case ferr.Quant
                                                y = distI1 + altu1 - ferr.Dist2
                                            Case Else
                                                y = distI1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        If cara = 4 Then x = base2 - x
                                    End If
                                    If peca.Tipo = 1 Then
                                        'LARGURA BASE
                                        distI1 = Math.Abs(posx2 - posx1)
                                        ' distH1 here is the gap between the far ends of the two
                                        ' pieces in X, and the Select below uses it instead of
                                        ' distI1 as the start of y; face 4 then mirrors y across
                                        ' base2.
                                        distH1 = Math.Abs(posx2 + base2 - (posx1 + espe1))
                                        y = distI1 + ferr.Dist1
                                        x = posx1 - posx2 + espe1 / 2
                                        LComps = If(cara = 4, 0, 1)
                                        Dim sp As Single = (altu1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                y = distH1 + ferr.Dist1
                                            Case ferr.Quant
                                                y = distH1 + altu1 - ferr.Dist2
                                            Case Else
                                                y = distH1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        If cara = 4 Then y = base2 - y
                                    End If
                                    If peca.Tipo = 0 Then
                                        'LARGURA ALTURA
                                        distI1 = Math.Abs(posz1 - posz2)
                                        ' For a Tipo 0 piece distH1 is the gap between the far Y
                                        ' ends; face 5 mirrors x across base2.
                                        distH1 = Math.Abs(posy2 + base2 - (posy1 + altu1))
                                        y = distI1 + espe1 / 2
                                        LComps = If(cara = 4, 0, 1)
                                        Dim sp As Single = (altu1 - ferr.Dist1 - ferr.Dist2) / cont
                                        Select Case iq
                                            Case 1
                                                x = distH1 + ferr.Dist1
                                            Case ferr.Quant
                                                x = distH1 + altu1 - ferr.Dist2
                                            Case Else
                                                x = distH1 + ferr.Dist1 + sp * (iq - 1)
                                        End Select
                                        If cara = 5 Then x = base2 - x
                                    End If
                            End Select
                            ' Only Tipo 18 fittings write a neighbour hole here, with size dd and
                            ' depth ee.
                            If ferr.Tipo = 18 Then SetFuro(find(k), sw2, LComps, x, y, ferr.dd, ferr.ee)
                            Dim distX As Single = 0
                            Dim distY As Single = 0
                            ' This piece's own hole position: faces 2 and 3 space along its base
                            ' at half its thickness, faces 4 and 5 along its height at half its
                            ' thickness.
                            Select Case cara
                                Case 2, 3
                                    distY = espe1 / 2
                                    distX = ferr.Dist1
                                    Dim sp As Single = (base1 - ferr.Dist1 - ferr.Dist2) / cont
                                    Select Case iq
                                        Case 1
                                            distX = ferr.Dist1
                                        Case ferr.Quant
                                            distX = base1 - ferr.Dist2
                                        Case Else
                                            distX = ferr.Dist1 + sp * (iq - 1)
                                    End Select
                                Case 4, 5
                                    distX = espe1 / 2
                                    distY = ferr.Dist1
                                    Dim sp As Single = (altu1 - ferr.Dist1 - ferr.Dist2) / cont
                                    Select Case iq
                                        Case 1
                                            distY = ferr.Dist1
                                        Case ferr.Quant
                                            distY = altu1 - ferr.Dist2
                                        Case Else
                                            distY = ferr.Dist1 + sp * (iq - 1)
                                    End Select
                            End Select
                            ' The own-piece hole uses Diam and Prof for TipoFix "FACE X" or "FACE
                            ' Y"; otherwise only Tipo 18 writes one, with size aa and depth cc.
                            Select Case ferr.TipoFix
                                Case "FACE X", "FACE Y"
                                    SetFuro(peca, sw1, cara, distX, distY, ferr.Diam, ferr.Prof)
                                Case Else
                                    If ferr.Tipo = 18 Then SetFuro(peca, sw1, cara, distX, distY, ferr.aa, ferr.cc)

                            End Select
                        Next
                End Select
                    ' Closes the neighbour file after all its holes; the skip branch above closes
                    ' it itself before jumping past this line to PULA.
                    sw2.Close()
PULA:
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes one groove into each neighbour in find for the base edge that sits in it, using the
    ''' current piece's fields and the face number to place the groove rectangle and its depth;
    ''' nothing is written to the current piece's own file.
    ''' </summary>
    Private Sub CanalLado(ByRef find As List(Of Pecas), ByRef MyMod As Modulos, ByRef peca As Pecas, cara As Integer)

        If find.Count > 0 Then
            For k = 0 To find.Count - 1
                nome2 = mpath & "usinagem\" & MyMod.Codigo & "-" & Trim(find.Item(k).Descricao) & "-" & find.Item(k).Numero & ".txt"
                base2 = find.Item(k).Base * 10
                altu2 = find.Item(k).Altura * 10
                espe2 = find.Item(k).Esp * 10
                posx2 = find.Item(k).X0 * 10
                posy2 = find.Item(k).Y0 * 10
                posz2 = find.Item(k).Z0 * 10

                ' New neighbour files get the same header block as in GerarUsinagens; existing
                ' ones are appended to.
                If IO.File.Exists(nome2) Then
                    sw2 = New StreamWriter(nome2, True)
                Else
                    sw2 = New StreamWriter(nome2, False)
                    sw2.WriteLine("PEÇA")
                    sw2.WriteLine(base2)
                    sw2.WriteLine(altu2)
                    sw2.WriteLine(espe2)
                    sw2.WriteLine("FIMPEÇA")
                End If
                Dim distX As Single = 0
                Dim distY As Single = 0
                Dim distX1 As Single = 0
                Dim distY1 As Single = 0
                Dim distProf As Single = 0
                Dim lado As Integer = 0
                ' distX..distX1 and distY..distY1 are the corners of the groove on the neighbour,
                ' distProf its depth, and lado the side passed to SetCanal.
                Select Case cara
                    Case 2, 3
                        If peca.Tipo = 2 Then
                            distX = posx1 - posx2
                            distY = Math.Abs(posy1 - posy2)
                            distX1 = distX + base1
                            ' distY is replaced by a value measured from the neighbour's far end:
                            ' altu2 = 720, offset 0 and espe1 = 18 give 684, and distY1 = 702
                            ' makes the groove one base thickness wide.
                            distY = altu2 - Math.Abs(posy1 - posy2) - espe1 * 2
                            distY1 = distY + espe1
                            If cara = 3 Then
                                ' Depth is how far the base edge enters the neighbour: the
                                ' distance from the neighbour's Z0 to the base's top edge on face
                                ' 3, or from the neighbour's far face to the base's Z0 on face 2.
                                distProf = Math.Abs(posz2 - (posz1 + altu1))
                                lado = 1
                            Else
                                distProf = Math.Abs((posz2 + espe2) - posz1)
                                lado = 0
                            End If
                        End If
                        If peca.Tipo = 1 Then
                            distX = posy2 - posy1
                            distY = Math.Abs(posx2 - posx1)
                            distX1 = distX + base1
                            distY1 = distY + espe1
                            ' Depth is the neighbour thickness minus the gap between its far face
                            ' and this piece's Z0.
                            distProf = espe2 - Math.Abs((posz2 + espe2 - posz1))
                            lado = If(cara = 2, 0, 1)
                        End If
                        If peca.Tipo = 0 Then
                            distX = posx1 - posx2
                            distY = Math.Abs(posz2 - posz1)
                            distX1 = distX + base1
                            distY1 = distY + espe1
                            If cara = 3 Then
                                ' For a Tipo 0 base the depth uses Y: distance from the
                                ' neighbour's far face to the base's Y0 on face 3, or from the
                                ' base's far edge to the neighbour's Y0 on face 2.
                                distProf = Math.Abs(posy2 + espe2 - posy1)
                                lado = 1
                            Else
                                distProf = Math.Abs(posy1 + altu1 - posy2)
                                lado = 0
                            End If
                        End If
                    Case 4, 5
                        If peca.Tipo = 2 Then
                            distX = Math.Abs(posy1 - posy2)
                            distY = Math.Abs(posz1 - posz2)
                            distY1 = distY + altu1
                            If cara = 5 Then
                                ' Face 5 starts the groove two base thicknesses from the offset:
                                ' posy1 = posy2 and espe1 = 18 give distX = 36 and distX1 = 54.
                                distX = Math.Abs(posy2 - posy1 - espe1 * 2)
                                distX1 = distX + espe1
                                distProf = Math.Abs(posx2 - (posx1 + base1))
                                lado = 1
                            Else
                                ' Face 4 measures from the neighbour's far end: base2 = 560, no
                                ' offset and espe1 = 18 give distX = 542 and distX1 = 560.
                                distX = base2 - (posy1 - posy2) - espe1
                                distX1 = distX + espe1
                                distProf = Math.Abs((posx2 + espe2) - posx1)
                                lado = 0
                            End If
                        End If
                        If peca.Tipo = 1 Then
                            distX = posx2 - posx1
                            distY = Math.Abs(posz2 - posz1)
                            distX1 = distX + base1
                            distY1 = distY + espe1
                            ' Depth is how far past the neighbour's Y0 this piece's far face
                            ' reaches.
                            distProf = Math.Abs((posy1 + espe1 - posy2))
                            lado = If(cara = 4, 0, 1)
                        End If
                        If peca.Tipo = 0 Then
                            distX = posy1 - posy2
                            distY = Math.Abs(posz2 - posz1)
                            distX1 = distX + altu1
                            distY1 = distY + espe1

                            If cara = 5 Then
                                distProf = Math.Abs(posx2 - (posx1 + base1))
                                lado = 1
                            Else
                                ' Face 4 mirrors the span across base2: posy1 - posy2 = 20, altu1
                                ' = 500 and base2 = 560 give 20..520 first, then 40..540.
                                distX = base2 - distX1
                                distX1 = distX + altu1
                                ' Depth is how far the base's X0 lies from the neighbour's far
                                ' face; posx2 = 0, espe2 = 18 and posx1 = 8 give 10.
                                distProf = Math.Abs((posx2 + espe2 - posx1))
                                lado = 0
                            End If
                        End If
                End Select
                ' Writes the groove, then closes this neighbour's file before the next neighbour
                ' reuses sw2.
                SetCanal(find(k), sw2, lado, distX, distY, distX1, distY1, distProf)
                sw2.Close()
            Next


        End If

    End Sub

    ''' <summary>
    ''' Records one hole both in the piece's ListaUsinagens, which the viewer reads, and in its
    ''' file, so the two always hold the same rounded coordinates.
    ''' </summary>
    Private Sub SetFuro(peca As Pecas, sw As StreamWriter, cara As Integer, x As Single, y As Single, diam As Single, prof As Single)
        Dim us As New Usinagem(0)
        us.Face = cara
        ' Coordinates are rounded to one decimal with Math.Round's default to-even rule, so 12.25
        ' becomes 12.2; size and depth are stored unrounded.
        us.X0 = Math.Round(x, 1)
        us.Y0 = Math.Round(y, 1)
        us.Diam = diam
        us.Prof = prof
        ' GetPecasModulos selects pieces by a non-empty ListaUsinagens, so this Add is what makes
        ' a piece appear in the viewer.
        peca.ListaUsinagens.Add(us)
        ' A hole block is "FURO", face, x, y, size, depth and "FIMFURO", one value per line.
        sw.WriteLine("FURO")
        sw.WriteLine(cara)
        sw.WriteLine(Math.Round(x, 1))
        sw.WriteLine(Math.Round(y, 1))
        sw.WriteLine(diam)
        sw.WriteLine(prof)
        sw.WriteLine("FIMFURO")
    End Sub

    ''' <summary>
    ''' Records one groove with two corner points and a depth in the piece's list and file, built
    ''' with argument 1 where SetFuro uses 0.
    ''' </summary>
    Private Sub SetCanal(peca As Pecas, sw As StreamWriter, cara As Integer, x As Single, y As Single, x1 As Single, y1 As Single, prof As Single)
        Dim us As New Usinagem(1)
        us.Face = cara
        us.X0 = Math.Round(x, 1)
        us.Y0 = Math.Round(y, 1)
        us.X1 = Math.Round(x1, 1)
        us.Y1 = Math.Round(y1, 1)
        us.Prof = prof
        peca.ListaUsinagens.Add(us)
        ' The groove lines written are face, x, y, x1, y1 and depth, each on its own line,
        ' followed by "FIMCANAL".
        sw.WriteLine(cara)
        sw.WriteLine(Math.Round(x, 1))
        sw.WriteLine(Math.Round(y, 1))
        sw.WriteLine(Math.Round(x1, 1))
        sw.WriteLine(Math.Round(y1, 1))
        sw.WriteLine(prof)
        sw.WriteLine("FIMCANAL")
    End Sub

    ''' <summary>
    ''' Lists module codes in the order of the global list and selects the first, which raises
    ''' SelectedIndexChanged and loads that module's pieces.
    ''' </summary>
    Sub PreencherListaModulos()
        CbModulos.Items.Clear()
        If Globals.ListaModulos.Count > 0 Then
            For i = 0 To Globals.ListaModulos.Count - 1
                CbModulos.Items.Add(Globals.ListaModulos.Item(i).Codigo)
            Next
            If CbModulos.Items.Count > 0 Then
                CbModulos.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills MyListaPecas with the pieces of the module whose code equals the combo text; with no
    ''' match the list stays empty and the viewer shows nothing.
    ''' </summary>
    Sub GetPecasModulos()
        MyListaPecas.Clear()
        ' Find returns the first match, so when two modules share a code only the first is shown.
        MyModulo = Globals.ListaModulos.Find(Function(M) M.Codigo = CbModulos.Text)
        If Not IsNothing(MyModulo) Then
            MyListaPecas.AddRange(MyModulo.Pecas.FindAll(Function(p) p.ListaUsinagens.Count > 0))
        End If
    End Sub

    ''' <summary>
    ''' Draws piece ix on the panel and lists its operations in the grid; an index outside the list
    ''' does nothing and leaves the grid as it was.
    ''' </summary>
    Sub Navegar(ix As Integer)
        If ix <= MyListaPecas.Count - 1 And ix >= 0 Then
            Dim pk As Pecas
            pk = MyListaPecas.Item(ix)
            ' A temporary Graphics for an immediate draw; it is disposed right after, and
            ' Panel1_Paint calls this method again to redraw after invalidation.
            Dim g As Graphics = Panel1.CreateGraphics
            ' Fixed 30-pixel offset and a 70-pixel reduction of the panel size keep the drawing
            ' inside the panel with a margin.
            GPRINT.cX = 30
            GPRINT.cY = 30
            GPRINT.MaxWidth = Panel1.Width - 70
            GPRINT.MaxHeight = Panel1.Height - 70
            GPRINT.CreatePeça(g, pk)
            g.Dispose()
            Dim face As Integer
            Dim x As Single
            Dim y As Single
            Dim prof As Single
            Dim diam As Single
            Dim x1 As Single
            Dim y1 As Single

            ' The grid is cleared first, so it holds only the operations of the piece being shown.
            DtvUsinagens.Rows.Clear()
            For i = 0 To MyListaPecas.Item(ix).ListaUsinagens.Count - 1
                face = MyListaPecas.Item(ix).ListaUsinagens.Item(i).Face
                x = MyListaPecas.Item(ix).ListaUsinagens.Item(i).X0
                y = MyListaPecas.Item(ix).ListaUsinagens.Item(i).Y0
                prof = MyListaPecas.Item(ix).ListaUsinagens.Item(i).Prof
                diam = MyListaPecas.Item(ix).ListaUsinagens.Item(i).Diam
                x1 = MyListaPecas.Item(ix).ListaUsinagens.Item(i).X1
                y1 = MyListaPecas.Item(ix).ListaUsinagens.Item(i).Y1
                Dim tipo As String = ""
                Dim txt As String = ""
                ' Tipo 0 entries show size and depth, Tipo 1 entries show both corners and depth;
                ' any other Tipo still adds a row, with empty type and text.
                Select Case MyListaPecas.Item(ix).ListaUsinagens.Item(i).Tipo
                    Case 0
                        tipo = "Furo"
                        txt = "X=" & x & "  Y=" & y & "  Diam=" & diam & "  Prof=" & prof
                    Case 1
                        tipo = "Canal"
                        txt = "X=" & x & "  Y=" & y & "  X1=" & x1 & "  Y1=" & y1 & "  Prof=" & prof
                End Select
                DtvUsinagens.Rows.Add(tipo, face, txt)
            Next
        End If
    End Sub


    Private Sub btnProxima_Click(sender As Object, e As EventArgs) Handles btnProxima.Click
        ' Invalidate only queues a repaint, so Panel1_Paint runs later with the updated ixch and
        ' draws the same piece again.
        Panel1.Invalidate()
        ixch += 1
        ' Stops at the last piece; with an empty list ixch stays 0 and Navegar draws nothing.
        If ixch > MyListaPecas.Count - 1 Then
            ixch -= 1
        End If
        Navegar(ixch)
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Panel1.Invalidate()
        ' Stops at the first piece instead of going below 0.
        ixch -= 1
        If ixch < 0 Then
            ixch = 0
        End If
        Navegar(ixch)
    End Sub

    ''' <summary>
    ''' A module change reloads its pieces and shows the first one; the guard skips work while the
    ''' combo is empty, such as after Items.Clear.
    ''' </summary>
    Private Sub CbModulos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbModulos.SelectedIndexChanged
        If Me.CbModulos.Items.Count > 0 Then
            GetPecasModulos()
            Panel1.Invalidate()
            ixch = 0
            Navegar(ixch)
        End If
    End Sub
End Class

End Namespace
