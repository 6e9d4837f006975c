' Draws a cutting sheet and the pieces laid out on it, either straight onto a form control or into
' a fixed-size bitmap for printing, and can also number its cuts. Both routines set up a shared
' drawing helper (GMAIN on screen, GPRINT for print) with margins, size limits, trim and sheet
' size. They then ask it to draw the sheet, each matching piece and, when requested, the cut
' sequence numbers. Pieces and cuts are picked from shared lists by plane and material code, and
' cut phases and sequence numbers are written back into those list items. The print routine reads
' its trim from the labels the screen routine fills, so it reflects the last screen drawing.
Imports System.Windows
Imports System.Drawing.Drawing2D

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

   


    ''' <summary>
    ''' Draws sheet iv of material codigo onto ctrl; comseq adds numbered cuts (and fills DtvCortes
    ''' when flagDtvCortes is set), and blackwhite fills every piece white.
    ''' </summary>
    Sub DrawViewerCorte(ByVal iv As Integer, ByVal codigo As String, ByVal comseq As Boolean, ByRef ctrl As Control, Optional ByVal blackwhite As Boolean = False)
        ' When the code matches no material, GMAIN.Mat keeps whatever material an earlier call
        ' set.
        Dim b As Material = xListaMateriais.Find(Function(x) x.Codigo = codigo)
        If Not IsNothing(b) Then
            GMAIN.Mat = b
        End If
        Dim cBase As Single = 0
        Dim cAltura As Single = 0

        Dim brushIAP As Brush = Nothing
        Dim IsIAP As Boolean = False
        Dim g As Graphics = Nothing
        Dim PrevFlag As Boolean = False
        ' A PictureBox gets 5-unit margins and is marked as a preview through PrevFlag, which goes
        ' to each piece and, in the plain branch, to the sheet; any other control gets 20-unit
        ' margins.
        If TypeOf ctrl Is PictureBox Then
            PrevFlag = True
            GMAIN.cX = 5
            GMAIN.cY = 5

        Else
            GMAIN.cX = 20
            GMAIN.cY = 20


        End If

        GMAIN.Mypt = New Point(0, 0)

        ' This lookup runs before the Try. A code with no material gets no refile.
        Dim indexMat As Integer = xListaMateriais.FindIndex(Function(x) x.Codigo = codigo)
        If indexMat >= 0 AndAlso xListaMateriais(indexMat).Refilar Then
            ' The trim values are also written to LbRx and LbRy, and DrawViewerPrintImagem reads
            ' them back from there, so printing uses whatever trim this call left.
            GMAIN.RefiloX = RX
            GMAIN.RefiloY = RY
            LbRx.Text = RX
            LbRy.Text = RY


        Else
            GMAIN.RefiloX = 0
            GMAIN.RefiloY = 0
            LbRx.Text = 0
            LbRy.Text = 0

        End If

        If TypeOf ctrl Is PictureBox Then
            ' Example: a 400x300 PictureBox leaves a 390x290 drawing area, while a 400x300 panel
            ' leaves only 330x230.
            GMAIN.MaxWidth = ctrl.Width - 10
            GMAIN.MaxHeight = ctrl.Height - 10
        Else
            GMAIN.MaxWidth = ctrl.Width - 70
            GMAIN.MaxHeight = ctrl.Height - 70

        End If

  
        Try


            Dim c As Integer = 0
            Dim p As Integer = 0

            ' With comseq the cuts are numbered and drawn after the pieces; without it only the
            ' sheet and pieces are drawn.
            If comseq Then

                ' -------------------------------
                ' Criar Viewers
                c = 0
                p = 0

                cBase = xIDsViewers(iv).Base
                cAltura = xIDsViewers(iv).Altura

                GMAIN.Base = cBase
                GMAIN.Altura = cAltura
                ' Drawing goes straight onto the control's surface; the Graphics is released in
                ' Finally.
                g = ctrl.CreateGraphics()
                ' This branch passes flagMultiView as the last argument, where the plain branch
                ' passes PrevFlag.
                GMAIN.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xIDsViewers(iv).eSobra, cBase, cAltura, False, flagMultiView)

                ' Criar Peças
                Dim bwFlag As Boolean = False

                For p = 0 To xListaPedacos.Count - 1

                    ' The code is trimmed and stripped of CR and LF before comparing, so a code
                    ' read with a trailing line break still matches its pieces.
                    If xListaPedacos(p).Plano = xIDsViewers(iv).Plano And xListaPedacos(p).Codigo = Trim(codigo).Replace(vbCr, "").Replace(vbLf, "") Then

                        bwFlag = False


                        ' Brush by Id: "0" takes sbrush(0) and sets bwFlag; another number n takes
                        ' sbrush(n+1), so "3" gives sbrush(4); "s" takes sbrush(0) without bwFlag;
                        ' any other text takes sbrush(1).
                        If IsNumeric(xListaPedacos(p).Id) Then
                            If xListaPedacos(p).Id = "0" Then
                                bwFlag = True
                                brushIAP = sbrush(0)
                            Else
                                bwFlag = False
                                brushIAP = sbrush(CInt(xListaPedacos(p).Id) + 1)
                            End If

                        Else

                            Select Case xListaPedacos(p).Id
                                Case "s"
                                    bwFlag = False
                                    brushIAP = sbrush(0)
                                Case Else
                                    bwFlag = False
                                    brushIAP = sbrush(1)
                            End Select
                        End If

                        ' In black-and-white mode the fill is white, but bwFlag still carries the
                        ' Id "0" case through to the piece.
                        If blackwhite Then
                            GMAIN.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, Brushes.White, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, PrevFlag, xListaPedacos(p))

                        Else
                            GMAIN.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, brushIAP, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, PrevFlag, xListaPedacos(p))

                        End If

                    End If

                Next


                ' --------------------------------------------
                ' Desenhar Cortes Numerados

                p = 0
                Dim c1 As Integer = 0
                Dim f As Integer = 0
                Dim s As Integer = 0

                ' First pass over this plane's cuts: a phase of 0 is stored back as 1, and f ends
                ' as the highest phase, which bounds the numbering loop below.
                For c = 0 To xListaCortes.Count - 1
                    If xListaCortes(c).Plano = xIDsViewers(iv).Plano Then
                        If xListaCortes(c).Fase = 0 Then
                            xListaCortes(c).Fase = 1
                        End If

                        If xListaCortes(c).Fase > f Then
                            f = xListaCortes(c).Fase
                        End If

                    End If
                Next
                c = 0


                ' The grid and the numbers are rebuilt only while flagDtvCortes is set; the flag
                ' is cleared after numbering, so later redraws keep the existing grid and stored
                ' Sequencia values.
                If flagDtvCortes Then DtvCortes.Rows.Clear()

                ' Numbers run phase by phase, and within a phase in list order, skipping cuts
                ' marked Ok. Example: cuts A (phase 2), B (phase 1), C (phase 0, now 1) get B=1,
                ' C=2, A=3.
                For f1 As Integer = 1 To f
                    For c = 0 To xListaCortes.Count - 1
                        If xListaCortes(c).Plano = xIDsViewers(iv).Plano And xListaCortes(c).Fase = f1 Then
                            If flagDtvCortes And xListaCortes(c).Ok = False Then
                                s = s + 1

                                xListaCortes(c).Sequencia = (s)
                                ' c2 keeps the text with digits, commas and periods removed; for
                                ' example "RX120" gives "RX".
                                Dim c2 As String = xListaCortes(c).Texto.Replace(",", "").Replace(".", "").Replace("1", "").Replace("2", "").Replace("3", "").Replace("4", "").Replace("5", "").Replace("6", "").Replace("7", "").Replace("8", "").Replace("9", "").Replace("0", "")
                                ' c3 removes the axis markers instead; "RX" and "RY" are removed
                                ' before "X" and "Y", so "RX120" gives "120" rather than "R120".
                                Dim c3 As String = xListaCortes(c).Texto.Replace("RX", "").Replace("RY", "").Replace("X", "").Replace("Y", "")
                                ' The last column holds the cut's index in xListaCortes, linking
                                ' the grid row back to its cut.
                                DtvCortes.Rows.Add(xListaCortes(c).Sequencia, c2, c3, c)

                            End If
                        End If
                    Next
                    c = 0


                Next
                flagDtvCortes = False
                c = 0
                f = 0
                s = 0
                ' Every cut of this plane now has a nonzero phase, so Ok alone decides what is
                ' drawn; Sequencia is whatever a numbering pass stored, possibly during an earlier
                ' call.
                For c = 0 To xListaCortes.Count - 1
                    If xListaCortes(c).Plano = xIDsViewers(iv).Plano And xListaCortes(c).Fase <> 0 And xListaCortes(c).Ok = False Then
                        GMAIN.DrawSequencia(xListaCortes(c).Sequencia, g, xListaCortes(c).X1, xListaCortes(c).Y1, xListaCortes(c).X2, xListaCortes(c).Y2, xListaCortes(c).Texto, xListaCortes(c).Plano, cBase, cAltura, False, False)

                    End If
                Next

                c = 0
            Else

                c = 0
                p = 0
                ' Plain branch: only the sheet and its pieces are drawn, and no cut list is read
                ' or changed.
                cBase = xIDsViewers(iv).Base
                cAltura = xIDsViewers(iv).Altura


                GMAIN.Base = cBase
                GMAIN.Altura = cAltura
                g = ctrl.CreateGraphics()
                GMAIN.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xIDsViewers(iv).eSobra, cBase, cAltura, False, PrevFlag)

                ' Criar Peças
                Dim bwFlag As Boolean = False

                For p = 0 To xListaPedacos.Count - 1

                    If xListaPedacos(p).Plano = xIDsViewers(iv).Plano And xListaPedacos(p).Codigo = Trim(codigo).Replace(vbCr, "").Replace(vbLf, "") Then

                        bwFlag = False


                        If IsNumeric(xListaPedacos(p).Id) Then
                            If xListaPedacos(p).Id = "0" Then
                                bwFlag = True
                                brushIAP = sbrush(0)
                            Else
                                bwFlag = False
                                brushIAP = sbrush(CInt(xListaPedacos(p).Id) + 1)
                            End If

                        Else

                            Select Case xListaPedacos(p).Id
                                Case "s"
                                    bwFlag = False
                                    brushIAP = sbrush(0)
                                Case Else
                                    bwFlag = False
                                    brushIAP = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            GMAIN.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, Brushes.White, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, PrevFlag, xListaPedacos(p))

                        Else
                            GMAIN.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, brushIAP, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, PrevFlag, xListaPedacos(p))

                        End If

                    End If

                Next

                p = 0


            End If

        Catch ex As Exception
            ' Errors are shown with their stack trace and not rethrown, so a failure can leave the
            ' control partly drawn.
            MsgBox("DrawViewer: " & ex.Message & vbCr & ex.StackTrace)
        Finally
            ' g is still Nothing when the failure came before CreateGraphics.
            If g IsNot Nothing Then g.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Renders sheet iv into a new 970x684 bitmap at 120 DPI and returns it, or Nothing if drawing
    ''' failed; the caller owns the returned bitmap. tipoPrint = 1 takes the sheet from
    ''' xListaChapas, otherwise from xIDsViewers, and pt sets the drawing origin.
    ''' </summary>
    Public Function DrawViewerPrintImagem(ByVal pt As Point, ByVal iv As Integer, ByVal codigo As String, ByVal comseq As Boolean, Optional ByVal blackwhite As Boolean = False) As Bitmap

        Dim nImage As Bitmap = Nothing

        Dim cBase As Single = 0
        Dim cAltura As Single = 0

        Dim brushIAP As Brush = Nothing
        Dim IsIAP As Boolean = False
        Dim iplano As Integer

        ' iplano selects the pieces and cuts of this sheet from the same list the dimensions come
        ' from.
        If tipoPrint = 1 Then
            iplano = xListaChapas(iv).Plano
        Else
            iplano = xIDsViewers(iv).Plano

        End If


        GPRINT.cX = 20
        GPRINT.cY = 20

        ' These limits leave 70 units of the bitmap for margins, the same allowance the screen
        ' routine gives a control that is not a PictureBox.
        GPRINT.MaxWidth = 900
        GPRINT.MaxHeight = 614

        GPRINT.Mypt = pt

        Dim indexMat As Integer = xListaMateriais.FindIndex(Function(x) x.Codigo = codigo)
        If indexMat >= 0 AndAlso xListaMateriais(indexMat).Refilar Then
            ' Trim comes from the label text DrawViewerCorte last wrote, converted implicitly, not
            ' from RX and RY.
            GPRINT.RefiloX = LbRx.Text
            GPRINT.RefiloY = LbRy.Text

        Else
            GPRINT.RefiloX = 0
            GPRINT.RefiloY = 0
        End If


        If tipoPrint = 1 Then
            cBase = xListaChapas(iv).Base
            cAltura = xListaChapas(iv).Altura
        Else
            cBase = xIDsViewers(iv).Base
            cAltura = xIDsViewers(iv).Altura
        End If

        GPRINT.Base = cBase
        GPRINT.Altura = cAltura

        Dim PrintImage As Bitmap = New Bitmap(970, 684)

        ' At 120 DPI the 970x684 pixel image is about 8.1 by 5.7 inches.
        PrintImage.SetResolution(120, 120)

        Dim g As Graphics = Graphics.FromImage(PrintImage)
        ' A new bitmap starts transparent, so the page is filled white first.
        g.FillRectangle(Brushes.White, New Rectangle(New Point(0, 0), New Size(970, 684)))
        Try

            Dim c As Integer = 0
            Dim p As Integer = 0

            If comseq Then

                ' -------------------------------
                ' Criar Viewers
                c = 0
                p = 0

                If tipoPrint = 1 Then
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xListaChapas(iv).eSobra, cBase, cAltura, False, False)

                Else

                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xIDsViewers(iv).eSobra, cBase, cAltura, False, False)

                End If


                ' Criar Peças
                Dim bwFlag As Boolean = False

                For p = 0 To xListaPedacos.Count - 1

                    ' Unlike the screen routine, the code is compared as given, without trimming
                    ' or removing line breaks.
                    If xListaPedacos(p).Plano = iplano And xListaPedacos(p).Codigo = codigo Then

                        bwFlag = False
                        If IsNumeric(xListaPedacos(p).Id) Then
                            If xListaPedacos(p).Id = "0" Then
                                bwFlag = True
                                brushIAP = sbrush(0)
                            Else
                                bwFlag = False
                                brushIAP = sbrush(CInt(xListaPedacos(p).Id) + 1)
                            End If

                        Else
                            Select Case xListaPedacos(p).Id
                                Case "s"
                                    bwFlag = False
                                    brushIAP = sbrush(0)
                                Case Else
                                    bwFlag = False
                                    brushIAP = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            ' Print pieces get False and Nothing where the screen routine passes
                            ' PrevFlag and the piece object.
                            GPRINT.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, Brushes.White, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, False, Nothing)

                        Else
                            GPRINT.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, brushIAP, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, False, Nothing)
                        End If


                    End If
                    ' DoEvents after each piece keeps the window responsive during a long render,
                    ' and lets other events run while the shared lists are in use.
                    Application.DoEvents()
                Next


                ' --------------------------------------------
                ' Desenhar Cortes Numerados

                p = 0
                Dim c1 As Integer = 0
                Dim f As Integer = 0
                Dim s As Integer = 0

                For c = 0 To xListaCortes.Count - 1
                    If xListaCortes(c).Plano = iplano Then
                        If xListaCortes(c).Fase = 0 Then
                            xListaCortes(c).Fase = 1
                        End If

                        If xListaCortes(c).Fase > f Then
                            f = xListaCortes(c).Fase
                        End If

                    End If
                Next
                c = 0

                ' Here every cut of the plane is numbered, including those marked Ok, and no grid
                ' is filled, so printed numbers can differ from the on-screen ones and skip
                ' values. Example: A (phase 1, Ok) and B (phase 1) get A=1, B=2, and only 2 is
                ' drawn. The numbers are stored in the shared list, so a later screen redraw
                ' without a grid rebuild shows them.
                For f1 As Integer = 1 To f
                    For c = 0 To xListaCortes.Count - 1
                        If xListaCortes(c).Plano = iplano And xListaCortes(c).Fase = f1 Then

                            s = s + 1
                            xListaCortes(c).Sequencia = (s)

                        End If
                    Next
                    c = 0
                    Application.DoEvents()
                Next

                c = 0
                f = 0
                s = 0
                For c = 0 To xListaCortes.Count - 1
                    If xListaCortes(c).Plano = iplano And xListaCortes(c).Fase <> 0 And xListaCortes(c).Ok = False Then
                        GPRINT.DrawSequencia(xListaCortes(c).Sequencia, g, xListaCortes(c).X1, xListaCortes(c).Y1, xListaCortes(c).X2, xListaCortes(c).Y2, xListaCortes(c).Texto, xListaCortes(c).Plano, cBase, cAltura, False, False)

                    End If
                    Application.DoEvents()
                Next

                c = 0

            Else

                c = 0
                p = 0

                ' In this branch the last two size arguments come from the sheet for tipoPrint 1,
                ' and from the lbPBase and lbPAltura label text otherwise; the numbered branch
                ' passes cBase and cAltura.
                If tipoPrint = 1 Then
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xListaChapas(iv).eSobra, xListaChapas(iv).Base, xListaChapas(iv).Altura, False, False)

                Else
                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, cBase, cAltura, Brushes.BurlyWood, g, xIDsViewers(iv).eSobra, lbPBase.Text, lbPAltura.Text, False, False)

                End If


                ' Criar Peças
                Dim bwFlag As Boolean = False

                For p = 0 To xListaPedacos.Count - 1

                    If xListaPedacos(p).Plano = iplano And xListaPedacos(p).Codigo = codigo Then

                        bwFlag = False


                        If IsNumeric(xListaPedacos(p).Id) Then
                            If xListaPedacos(p).Id = "0" Then
                                bwFlag = True
                                brushIAP = sbrush(0)
                            Else
                                bwFlag = False
                                brushIAP = sbrush(CInt(xListaPedacos(p).Id) + 1)
                            End If


                        Else

                            Select Case xListaPedacos(p).Id
                                Case "s"
                                    bwFlag = False
                                    brushIAP = sbrush(0)
                                Case Else
                                    bwFlag = False
                                    brushIAP = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            GPRINT.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, Brushes.White, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, False, Nothing)

                        Else
                            GPRINT.CreatePeça(g, xListaPedacos(p).Id, xListaPedacos(p).Descricao, xListaPedacos(p).Rotaciona, xListaPedacos(p).Base, xListaPedacos(p).Altura, xListaPedacos(p).X, xListaPedacos(p).Y, brushIAP, codigo, cBase, cAltura, xListaPedacos(p).BordaS, xListaPedacos(p).BordaI, xListaPedacos(p).BordaE, xListaPedacos(p).BordaD, bwFlag, False, Nothing)
                        End If

                    End If
                    Application.DoEvents()
                Next

                p = 0


            End If
            ' nImage is set only after drawing finishes, which lets Finally tell success from
            ' failure.
            nImage = PrintImage

        Catch ex As Exception
            MsgBox("DrawViewer: " & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            g.Dispose()
            ' On failure the bitmap is disposed here and Nothing is returned to the caller.
            If nImage Is Nothing Then PrintImage.Dispose()
        End Try
        Return nImage
    End Function

End Class
