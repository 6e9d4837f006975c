' Lists the modules held in ListaModulos in one grid and, when the user picks a module, fills a
' second grid with that module's pieces, each with a 30x30 preview image. AddListas fills the
' module grid, sets flagSelectMod and then shows the form modally. The SelectionChanged handler
' does nothing until that flag is set, and it also stores the chosen module in
' Globals.ModuloAtual. GetPreview draws the material texture found through Globals.ListaMateriais,
' then draws coloured edge lines for F1 to F4, each colour picked from the position that
' GetFitaCount finds in ListaFitas.
Imports Orcamento.Relatorios

Namespace Relatorios
Public Class FrmListaPecas

  ''' <summary>
  ''' Keeps DtvModulos_SelectionChanged idle until AddListas has filled the module grid. Nothing in
  ''' this class sets it back to False.
  ''' </summary>
  Dim flagSelectMod As Boolean = False

  Private Sub FrmListaPecas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

  End Sub

  ''' <summary>
  ''' Column 0 of each module row holds Codigo, and the selection handler uses that cell as the
  ''' lookup key, so the column order here must match the grid. ShowDialog blocks the caller until
  ''' the form closes.
  ''' </summary>
  Public Sub AddListas()

    DtvModulos.Rows.Clear()

    For i As Integer = 0 To ListaModulos.Count - 1

      DtvModulos.Rows.Add(ListaModulos(i).Codigo, ListaModulos(i).Descricao, ListaModulos(i).Tabela, ListaModulos(i).Tipo)

    Next

    ' The flag is set after the rows are added, so selection events raised while filling the grid
    ' are ignored. It is set before ShowDialog, so the selections the user makes do load pieces.
    flagSelectMod = True
    Me.ShowDialog()
  End Sub

  Private Sub DtvModulos_SelectionChanged(sender As Object, e As EventArgs) Handles DtvModulos.SelectionChanged
    If flagSelectMod = True Then

      DtvPecas.Rows.Clear()

      Dim cod, descri As String
      Dim b, h, h0 As Single
      Dim es As Double
      Dim tipo As Integer
      Dim x0, y0, z0 As Single
      Dim strblock As String = Nothing
      Dim Hid As String
      Dim ch, rex, rin, f1, f2, f3, f4, strrota, codp As String
      Dim tref, flagmat, revbordas, rota, cpta As Integer
      Dim vpta As Single
      Dim codmod As String = Nothing
      Dim codpta As String = ""
      Dim tpta As Integer = Nothing
      Dim strtabela As String
      Dim Pic As Drawing.Bitmap

      ' The current row's column 0 value is matched against each module's Codigo, and the first
      ' match wins. The module is then published globally for other code to read.
      Dim ModuloAtual As Modulos = ListaModulos.Find(Function(c) c.Codigo = DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value)
      Globals.ModuloAtual = ModuloAtual
      For Each Peca As Pecas In ModuloAtual.Pecas
        codmod = ModuloAtual.Codigo
        cod = Peca.Codigo
        Hid = Peca.Handle
        ch = Peca.Ch
        rex = Peca.Rex
        rin = Peca.Rin
        f1 = Peca.F1
        f2 = Peca.F2
        f3 = Peca.F3
        f4 = Peca.F4
        cpta = Peca.Outros
        rota = Peca.Rota
        flagmat = Peca.FlagMat
        revbordas = Peca.RevBordas
        descri = Peca.Descricao
        ' Sizes and positions are rounded to two decimals for display only; for example, a Base of
        ' 600.456 shows as 600.46.
        b = Math.Round(Peca.Base, 2)
        h = Math.Round(Peca.Altura, 2)
        es = Math.Round(Peca.Esp, 2)
        tipo = Peca.Tipo
        x0 = Math.Round(Peca.X0, 2)
        y0 = Math.Round(Peca.Y0, 2)
        z0 = Math.Round(Peca.Z0, 2)
        strblock = Peca.BlockName
        codp = Peca.CPorta
        tpta = Peca.TipoPorta
        vpta = Peca.VPorta

        Pic = GetPreview(Peca, f1, f2, f3, f4)

        ' codmod comes from the module that Find matched with this same comparison, so every piece
        ' of that module passes this test.
        If codmod = DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value Then
          ' Values go in by position, so this order must follow the DtvPecas column order. The two
          ' Nothing entries fill the 21st and 22nd columns.
          DtvPecas.Rows.Add(cod, descri, b, h, es, Hid, Pic, ch, rex, rin, f1, f2, f3, f4, cpta, rota, tipo, x0, y0, z0, Nothing, Nothing, strblock, codp, tpta, vpta)
        End If

      Next

    End If

  End Sub

  ''' <summary>
  ''' Builds a 30x30 bitmap for one piece. The material is looked up by the trimmed Ch code. If
  ''' there is no matching material or no texture file on disk, the background is plain white.
  ''' </summary>
  Private Function GetPreview(PecaAtual As Pecas, f1 As String, f2 As String, f3 As String, f4 As String) As Drawing.Bitmap

    Dim Preview As New Drawing.Bitmap(30, 30)
    Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(Preview)

    Dim chav As String = Trim(PecaAtual.Ch)
    Dim textura As String = Nothing
    Dim descricao As String = Nothing
    Dim MatAtual As Materiais = Globals.ListaMateriais.Find(Function(Mat) Mat.Codigo = chav)
    If Not IsNothing(MatAtual) Then
      textura = MatAtual.Textura
      descricao = MatAtual.Descricao
    End If

    If IO.File.Exists(textura) Then

      Dim img As Drawing.Image = Drawing.Image.FromFile(textura)
      ' Which Rota value triggers the rotation depends on the piece code. The listed codes rotate
      ' when Rota is 0, and every other code rotates when Rota is 1.
      Select Case PecaAtual.Codigo
        Case "base", "prateleira", "tampo", "basei", "bases", "baseii", "baseis", "basesi", "basess", "topo", "topoa", "topob", "topoc", "topod", "topoe"
          If PecaAtual.Rota = 0 Then img.RotateFlip(RotateFlipType.Rotate270FlipX)
        Case Else
          If PecaAtual.Rota = 1 Then img.RotateFlip(RotateFlipType.Rotate270FlipX)
      End Select

      g.DrawImage(img, New Rectangle(0, 0, 30, 30))
      ' Image.FromFile keeps the texture file locked until the image is disposed, so it is
      ' released here right after drawing.
      img.Dispose()
    Else
      g.FillRectangle(Drawing.Brushes.White, New Rectangle(0, 0, 30, 30))
    End If

    ' Draws a black frame just inside the bitmap edge. The edge lines below are drawn over it.
    g.DrawRectangle(Drawing.Pens.Black, New Rectangle(1, 1, 27, 27))
    ' Red is the default pen. An edge keeps this colour, or the colour of the edge drawn before
    ' it, when its tape index falls outside 0 to 15.
    Dim pen As New Drawing.Pen(Drawing.Brushes.Red, 2.0)
    Dim p1, p2 As Drawing.Point

    ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string, so both
    ' Nothing and an empty code skip this edge.
    If f1 <> Nothing Then
      Dim anterior As Drawing.Pen = pen
      Select Case GetFitaCount(f1)
        Case 0
          pen = New Drawing.Pen(Brushes.Red, 2.0)
        Case 1
          pen = New Drawing.Pen(Brushes.Blue, 2.0)
        Case 2
          pen = New Drawing.Pen(Brushes.Green, 2.0)
        Case 3
          pen = New Drawing.Pen(Brushes.Yellow, 2.0)
        Case 4
          pen = New Drawing.Pen(Brushes.Orange, 2.0)
        Case 5
          pen = New Drawing.Pen(Brushes.SkyBlue, 2.0)
        Case 6
          pen = New Drawing.Pen(Brushes.Magenta, 2.0)
        Case 7
          pen = New Drawing.Pen(Brushes.Brown, 2.0)
        Case 8
          pen = New Drawing.Pen(Brushes.Salmon, 2.0)
        Case 9
          pen = New Drawing.Pen(Brushes.Olive, 2.0)
        Case 10
          pen = New Drawing.Pen(Brushes.MidnightBlue, 2.0)
        Case 11
          pen = New Drawing.Pen(Brushes.Lime, 2.0)
        Case 12
          pen = New Drawing.Pen(Brushes.Gold, 2.0)
        Case 13
          pen = New Drawing.Pen(Brushes.CadetBlue, 2.0)
        Case 14
          pen = New Drawing.Pen(Brushes.DarkRed, 2.0)
        Case 15
          pen = New Drawing.Pen(Brushes.Maroon, 2.0)
      End Select
      ' The old pen is disposed only when a new one replaced it. If no Case matched, pen and
      ' anterior are the same object and must stay alive for the DrawLine call.
      If pen IsNot anterior Then anterior.Dispose()
      ' F1 is drawn along the top at y = 3. F2 uses the bottom at y = 26, F3 the left side at x =
      ' 3, and F4 the right side at x = 26.
      p1 = New Drawing.Point(3, 3)
      p2 = New Drawing.Point(27, 3)
      g.DrawLine(pen, p1, p2)
    End If

    If f2 <> Nothing Then
      Dim anterior As Drawing.Pen = pen
      Select Case GetFitaCount(f2)
        Case 0
          pen = New Drawing.Pen(Brushes.Red, 2.0)
        Case 1
          pen = New Drawing.Pen(Brushes.Blue, 2.0)
        Case 2
          pen = New Drawing.Pen(Brushes.Green, 2.0)
        Case 3
          pen = New Drawing.Pen(Brushes.Yellow, 2.0)
        Case 4
          pen = New Drawing.Pen(Brushes.Orange, 2.0)
        Case 5
          pen = New Drawing.Pen(Brushes.SkyBlue, 2.0)
        Case 6
          pen = New Drawing.Pen(Brushes.Magenta, 2.0)
        Case 7
          pen = New Drawing.Pen(Brushes.Brown, 2.0)
        Case 8
          pen = New Drawing.Pen(Brushes.Salmon, 2.0)
        Case 9
          pen = New Drawing.Pen(Brushes.Olive, 2.0)
        Case 10
          pen = New Drawing.Pen(Brushes.MidnightBlue, 2.0)
        Case 11
          pen = New Drawing.Pen(Brushes.Lime, 2.0)
        Case 12
          pen = New Drawing.Pen(Brushes.Gold, 2.0)
        Case 13
          pen = New Drawing.Pen(Brushes.CadetBlue, 2.0)
        Case 14
          pen = New Drawing.Pen(Brushes.DarkRed, 2.0)
        Case 15
          pen = New Drawing.Pen(Brushes.Maroon, 2.0)
      End Select
      If pen IsNot anterior Then anterior.Dispose()
      p1 = New Drawing.Point(3, 26)
      p2 = New Drawing.Point(27, 26)
      g.DrawLine(pen, p1, p2)
    End If

    If f3 <> Nothing Then
      Dim anterior As Drawing.Pen = pen
      Select Case GetFitaCount(f3)
        Case 0
          pen = New Drawing.Pen(Brushes.Red, 2.0)
        Case 1
          pen = New Drawing.Pen(Brushes.Blue, 2.0)
        Case 2
          pen = New Drawing.Pen(Brushes.Green, 2.0)
        Case 3
          pen = New Drawing.Pen(Brushes.Yellow, 2.0)
        Case 4
          pen = New Drawing.Pen(Brushes.Orange, 2.0)
        Case 5
          pen = New Drawing.Pen(Brushes.SkyBlue, 2.0)
        Case 6
          pen = New Drawing.Pen(Brushes.Magenta, 2.0)
        Case 7
          pen = New Drawing.Pen(Brushes.Brown, 2.0)
        Case 8
          pen = New Drawing.Pen(Brushes.Salmon, 2.0)
        Case 9
          pen = New Drawing.Pen(Brushes.Olive, 2.0)
        Case 10
          pen = New Drawing.Pen(Brushes.MidnightBlue, 2.0)
        Case 11
          pen = New Drawing.Pen(Brushes.Lime, 2.0)
        Case 12
          pen = New Drawing.Pen(Brushes.Gold, 2.0)
        Case 13
          pen = New Drawing.Pen(Brushes.CadetBlue, 2.0)
        Case 14
          pen = New Drawing.Pen(Brushes.DarkRed, 2.0)
        Case 15
          pen = New Drawing.Pen(Brushes.Maroon, 2.0)
      End Select
      If pen IsNot anterior Then anterior.Dispose()
      p1 = New Drawing.Point(3, 3)
      p2 = New Drawing.Point(3, 27)
      g.DrawLine(pen, p1, p2)
    End If

    If f4 <> Nothing Then
      Dim anterior As Drawing.Pen = pen
      Select Case GetFitaCount(f4)
        Case 0
          pen = New Drawing.Pen(Brushes.Red, 2.0)
        Case 1
          pen = New Drawing.Pen(Brushes.Blue, 2.0)
        Case 2
          pen = New Drawing.Pen(Brushes.Green, 2.0)
        Case 3
          pen = New Drawing.Pen(Brushes.Yellow, 2.0)
        Case 4
          pen = New Drawing.Pen(Brushes.Orange, 2.0)
        Case 5
          pen = New Drawing.Pen(Brushes.SkyBlue, 2.0)
        Case 6
          pen = New Drawing.Pen(Brushes.Magenta, 2.0)
        Case 7
          pen = New Drawing.Pen(Brushes.Brown, 2.0)
        Case 8
          pen = New Drawing.Pen(Brushes.Salmon, 2.0)
        Case 9
          pen = New Drawing.Pen(Brushes.Olive, 2.0)
        Case 10
          pen = New Drawing.Pen(Brushes.MidnightBlue, 2.0)
        Case 11
          pen = New Drawing.Pen(Brushes.Lime, 2.0)
        Case 12
          pen = New Drawing.Pen(Brushes.Gold, 2.0)
        Case 13
          pen = New Drawing.Pen(Brushes.CadetBlue, 2.0)
        Case 14
          pen = New Drawing.Pen(Brushes.DarkRed, 2.0)
        Case 15
          pen = New Drawing.Pen(Brushes.Maroon, 2.0)
      End Select
      If pen IsNot anterior Then anterior.Dispose()
      p1 = New Drawing.Point(26, 3)
      p2 = New Drawing.Point(26, 27)
      g.DrawLine(pen, p1, p2)
    End If

    ' Only the last pen and the Graphics are disposed here. The bitmap is returned to the caller,
    ' which places it in a grid cell.
    pen.Dispose()
    g.Dispose()
    Return Preview

  End Function

  ''' <summary>
  ''' Returns the zero-based position of the tape code in ListaFitas, which GetPreview turns into a
  ''' colour. An unknown code also returns 0, so it draws in the same red as the first tape; a code
  ''' at position 2 draws green.
  ''' </summary>
  Private Function GetFitaCount(cod As String) As Integer

    Dim FitaCount As Integer = 0
    Dim index = ListaFitas.FindIndex(Function(c) c.Codigo = cod)
    If index >= 0 Then
      FitaCount = index
    Else
      Return FitaCount
    End If
    Return FitaCount

  End Function

End Class
End Namespace
