' Shows a modal list of the modules held in ListaModulos and, when one is selected, fills a second
' grid with that module's pieces and a small preview of each. AddListas loads the module grid and
' opens the dialog. The selection handler then finds the chosen module, stores it in ModuloAtual
' and adds one row per piece. Each preview paints the piece's material texture from ListaMateriais
' and draws up to four coloured edge lines. An edge's colour depends on where its band code sits
' in ListaFitas.
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.EditorInput

Namespace Orcamento.Quarovia
Public Class FrmListaPecas
    ''' <summary>
    ''' Stays False until AddListas has filled the module grid, so selection events raised while
    ''' rows are added on the first load do not try to build piece rows.
    ''' </summary>
    Dim flagSelectMod As Boolean = False
    Private Sub FrmListaPecas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Rebuilds the module grid with code, description, table and type in that column order, then
    ''' opens the form modally; the call returns only when the dialog closes.
    ''' </summary>
    Public Sub AddListas()
        DtvModulos.Rows.Clear()
        For I = 0 To ListaModulos.Count - 1
            DtvModulos.Rows.Add(ListaModulos(I).Codigo, ListaModulos(I).Descricao, ListaModulos(I).Tabela, ListaModulos(I).Tipo)
        Next
        flagSelectMod = True
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds the piece grid for the module whose code is in the first column of the current row;
    ''' that module object is also published as ModuloAtual.
    ''' </summary>
    Private Sub DtvModulos_SelectionChanged(sender As Object, e As EventArgs) Handles DtvModulos.SelectionChanged
        If flagSelectMod = True Then

            DtvPecas.Rows.Clear()

            Dim Codigo As String = Nothing
            Dim Desc As String = Nothing
            Dim cBaixo As Double = 0.0
            Dim ch As String = Nothing
            Dim RexExt As String = Nothing
            Dim RexIn As String = Nothing
            Dim c1 As String = Nothing
            Dim c2 As String = Nothing
            Dim c3 As String = Nothing
            Dim c4 As String = Nothing
            ' Integer variables initialised with Nothing start at 0.
            Dim outros As Integer = Nothing
            Dim rota As Integer = Nothing
            Dim FlagMat As Integer = Nothing
            Dim FlagRev As Integer = Nothing
            Dim HandleP As String = Nothing
            Dim Tipo As Integer = Nothing
            ' These are Single, so the two-decimal Double returned by Math.Round is narrowed on
            ' assignment.
            Dim D, D1 As Single
            Dim pos, pos1 As Single
            Dim posad As Single
            Dim BlockName As String = ""

            ' Find returns the first module whose code equals the selected cell, so duplicate
            ' codes resolve to the earliest entry in ListaModulos.
            Dim md As Modulos = ListaModulos.Find(Function(c As Modulos) c.Codigo = DtvModulos(0, DtvModulos.CurrentRow.Index).Value)
            ModuloAtual = md
            For Each pc As Pecas In md.Pecas

                Dim code As String = md.Codigo
                Codigo = pc.Codigo
                HandleP = pc.Handle
                ch = pc.Ch
                RexExt = pc.Rex
                RexIn = pc.Rin
                c1 = pc.F1
                c2 = pc.F2
                c3 = pc.F3
                c4 = pc.F4
                outros = pc.Outros
                rota = pc.Rota
                FlagMat = pc.FlagMat
                FlagRev = pc.RevBordas
                Desc = pc.Descricao
                ' Sizes and the X/Y/Z origin are rounded to two decimals for display, e.g. 597.456
                ' becomes 597.46.
                D = Math.Round(pc.Base, 2)
                D1 = Math.Round(pc.Altura, 2)
                cBaixo = Math.Round(pc.Esp, 2)
                Tipo = pc.Tipo
                pos = Math.Round(pc.X0, 2)
                pos1 = Math.Round(pc.Y0, 2)
                posad = Math.Round(pc.Z0, 2)
                BlockName = pc.BlockName
                ' The four edge fields are passed so the preview can mark which sides carry edge
                ' band.
                Dim bmp As Bitmap = GetPreview(pc, c1, c2, c3, c4)
                If code = DtvModulos(0, DtvModulos.CurrentRow.Index).Value Then
                    ' Values must follow DtvPecas' column order; the two Nothing entries leave the
                    ' columns between the Z position and the block name empty.
                    DtvPecas.Rows.Add(Codigo, Desc, D, D1, cBaixo, HandleP, bmp, ch, RexExt, RexIn, c1, c2, c3, c4, outros, rota, Tipo, pos, pos1, posad, Nothing, Nothing, BlockName)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns a new 30x30 bitmap that the caller owns; the Graphics and every pen used to draw it
    ''' are disposed here.
    ''' </summary>
    Private Function GetPreview(PecaAtual As Pecas, f1 As String, f2 As String, f3 As String, f4 As String) As Bitmap
        Dim Screen As New Bitmap(30, 30)
        Dim Gfx As Graphics = Graphics.FromImage(Screen)

        ' The material code is trimmed before lookup so codes with padding still match.
        Dim Mat As String = Trim(PecaAtual.Ch)
        Dim Textura As String = Nothing, Descricao As String = Nothing

        Dim mt As Materiais = ListaMateriais.Find(Function(ccc As Materiais) ccc.Codigo = Mat)
        If IsNothing(mt) = False Then
            Textura = mt.Textura
            Descricao = mt.Descricao
        End If
        ' Textura stays Nothing when no material matches, and File.Exists is False for Nothing, so
        ' the preview falls back to a white square.
        If IO.File.Exists(Textura) Then
            Dim image As Image = Image.FromFile(Textura)
            ' The listed codes and all other pieces use opposite Rota values. The texture is
            ' rotated 270° and mirrored when Rota is 0 for the listed codes, and when Rota is 1
            ' for the rest.
            Select Case PecaAtual.Codigo
                Case "base", "prateleira", "tampo", "basei", "bases", "baseii", "baseis", "basesi", "basess", "topo", "topoa", "topob", "topoc", "topod", "topoe"
                    If PecaAtual.Rota = 0 Then
                        image.RotateFlip(RotateFlipType.Rotate270FlipX)
                    End If
                Case Else
                    If PecaAtual.Rota = 1 Then
                        image.RotateFlip(RotateFlipType.Rotate270FlipX)
                    End If
            End Select
            ' The texture is stretched over the whole 30x30 area and disposed right after, which
            ' releases the file that Image.FromFile keeps open.
            Gfx.DrawImage(image, New Rectangle(0, 0, 30, 30))
            image.Dispose()
        Else
            Gfx.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        End If
        ' Draws the black frame with a one-pixel margin; the edge lines below are drawn just
        ' inside it.
        Gfx.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))
        ' Red is the default pen. Each edge block may replace it, and disposes the previous pen
        ' only when a new one was actually created.
        Dim p As New Pen(Brushes.Red, 2)
        Dim pos As New Point
        Dim pos2 As New Point

        ' In VB, comparing a String with Nothing treats Nothing as an empty string, so both null
        ' and empty codes skip the edge; this one draws the top line at y=3.
        If f1 <> Nothing Then

            Dim pAnt As Pen = p
            ' The colour comes from the band's index in ListaFitas, so index 2 gives green.
            ' Indexes above 15 match no case, so the pen from the previous edge, or the default
            ' red, is reused.
            Select Case GetFitaCount(f1)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If p IsNot pAnt Then pAnt.Dispose()
            pos = New Point(3, 3)
            pos2 = New Point(27, 3)
            Gfx.DrawLine(p, pos, pos2)

        End If
        ' Bottom edge, drawn along y=26 with the same colour rule.
        If f2 <> Nothing Then

            Dim pAnt As Pen = p
            Select Case GetFitaCount(f2)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If p IsNot pAnt Then pAnt.Dispose()

            pos = New Point(3, 26)
            pos2 = New Point(27, 26)
            Gfx.DrawLine(p, pos, pos2)

        End If
        ' Left edge, drawn along x=3.
        If f3 <> Nothing Then

            Dim pAnt As Pen = p
            Select Case GetFitaCount(f3)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If p IsNot pAnt Then pAnt.Dispose()
            pos = New Point(3, 3)
            pos2 = New Point(3, 27)
            Gfx.DrawLine(p, pos, pos2)

        End If
        ' Right edge, drawn along x=26.
        If f4 <> Nothing Then

            Dim pAnt As Pen = p
            Select Case GetFitaCount(f4)
                Case 0
                    p = New Pen(Brushes.Red, 2)
                Case 1
                    p = New Pen(Brushes.Blue, 2)
                Case 2
                    p = New Pen(Brushes.Green, 2)
                Case 3
                    p = New Pen(Brushes.Yellow, 2)
                Case 4
                    p = New Pen(Brushes.Orange, 2)
                Case 5
                    p = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    p = New Pen(Brushes.Magenta, 2)
                Case 7
                    p = New Pen(Brushes.Brown, 2)
                Case 8
                    p = New Pen(Brushes.Salmon, 2)
                Case 9
                    p = New Pen(Brushes.Olive, 2)
                Case 10
                    p = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    p = New Pen(Brushes.Lime, 2)
                Case 12
                    p = New Pen(Brushes.Gold, 2)
                Case 13
                    p = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    p = New Pen(Brushes.DarkRed, 2)
                Case 15
                    p = New Pen(Brushes.Maroon, 2)
            End Select
            If p IsNot pAnt Then pAnt.Dispose()
            pos = New Point(26, 3)
            pos2 = New Point(26, 27)
            Gfx.DrawLine(p, pos, pos2)

        End If
        ' Disposes whichever pen was last in use; pens replaced earlier were already disposed
        ' inside the edge blocks.
        p.Dispose()
        Gfx.Dispose()
        Return Screen
    End Function
    ''' <summary>
    ''' Returns the zero-based position of the first band whose code equals cod, or 0 when none
    ''' matches. An unknown code is therefore drawn in the same red as the first band.
    ''' </summary>
    Private Function GetFitaCount(cod As String) As Integer
        Dim pos As Integer = 0
        Dim p As Integer = ListaFitas.FindIndex(Function(c As Fitas) c.Codigo = cod)
        If p >= 0 Then

            pos = p
        Else

            pos = pos
        End If
        Return pos
    End Function
End Class
End Namespace
