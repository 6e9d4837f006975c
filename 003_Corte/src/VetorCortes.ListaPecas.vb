' Picks which piece from the working piece list goes into the current open region (wpedaco by
' hpedaco) of a sheet layout, copies the working lists from their source lists, and records sheets
' and leftover regions as the layout grows. The piece selectors return indexes into ListaPecas,
' not into the candidate list they are given. They pass the chosen orientation back through the
' shared fields wpecas and hpecas, so ListaPecas must be filled and wpedaco, hpedaco and lsobramin
' set before they run. After a plan is laid out, AgruparChapasCorte counts how many identical
' sheets the remaining quantities allow and marks that plan's sheet, cuts and regions with the
' count.
Imports System.Math
Imports System.Windows.Forms
Imports Func
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.OleDb
Partial Public Class VetorCortes

  ''' <summary>
  ''' Chooses a piece from pp for the open region and returns its index in ListaPecas, or -1. For a
  ''' full-width strip (TipoTira 1, or width equal to the sheet) it works across hpedaco. For a
  ''' full-height strip (TipoTira 2, or height equal to the sheet) it works across wpedaco.
  ''' Otherwise it takes the largest total-area piece with more than one unit. An exact fit across
  ''' the strip, first as lying and then turned, wins at once; failing that it compares the smallest
  ''' leftover each orientation would leave.
  ''' </summary>
  Private Function ObterMenorEspaco(pp As List(Of Lista)) As Integer
    'obtem a menor peça que cabe no pedaco
    If flgMsg Then : MsgBox("ObterMenorEspaco") : End If
    Dim idx As Integer = -1

    '30/07
    pp = pp.OrderByDescending(Function(a) a.Quantidade * a.Base * a.Altura).ToList

    If TipoTira = 1 Or (wpedaco = wChapa And hpedaco <> hChapa) Then
      'colagem com borda na hpedaco
      Dim menor As Single = hpedaco
      Dim melhor As Integer = -1
      Dim sob As Single = hpedaco, do_h As Single = hpedaco

      ' Exact fit lying as given: the height fills hpedaco and the base fits the width, leaving no
      ' strip leftover.
      melhor = pp.FindIndex(Function(p) p.Altura = hpedaco And p.Base <= wpedaco)
      If melhor > -1 Then
        Return ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id)
      End If

      ' The same exact fit with the piece turned, allowed only when Rotaciona is 1.
      melhor = pp.FindIndex(Function(p) p.Base = hpedaco And p.Altura <= wpedaco And p.Rotaciona = 1)
      If melhor > -1 Then
        Return ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id)
      End If


      ' A piece that fits as it lies leaves hpedaco - Altura, also when that is less than lsobramin
      ' (the general filter takes it so); only the turned fit keeps lsobramin.
      sob = pp.Min(Function(p1) If(hpedaco - p1.Altura >= 0, hpedaco - p1.Altura, hpedaco)) 'sobra horizontal não altera o X para sobra
      ' Worked example: hpedaco 100, lsobramin 10, pieces A (Base 40, Altura 70) and B (Base 85,
      ' Altura 50) give sob = min(30, 50) = 30 and do_h = min(60, 15) = 15, so the branch below is
      ' taken with B. A piece whose turned leftover would fall under lsobramin counts as hpedaco
      ' here, which keeps it out of the minimum.
      do_h = pp.Min(Function(p1) If(hpedaco - p1.Base - lsobramin >= 0, hpedaco - p1.Base, hpedaco)) 'sobra horizontal não altera o X para sobra

      ' When sob and do_h are equal, or both are negative, neither branch runs and the function
      ' returns -1.
      If do_h >= 0 And do_h < sob Then

        'deixar borda na hp sem recortar X - fica somente uma sobra
        melhor = pp.FindIndex(Function(p) hpedaco - p.Base = do_h) 'cabe a peça horizontal?
        If melhor >= 0 Then
          ' The piece giving the smallest turned leftover is used only if it may rotate; otherwise
          ' the search falls back to the smallest as-lying leftover, also requiring the base to
          ' leave more than lsobramin across wpedaco.
          If pp.Item(melhor).Rotaciona = 1 Then
            menor = do_h
            ' Accepts a leftover in the window menor-1 <= hpedaco-Base <= menor. For example, with
            ' menor = 12 leftovers of 11.5 and 12 match and 12.5 does not.
            idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And hpedaco - p.Base <= menor And hpedaco - p.Base >= menor - 1)
          Else
            melhor = pp.FindIndex(Function(p) wpedaco - p.Base - lsobramin > 0 And hpedaco - p.Altura = sob) 'cabe a peça horizontal?
            If melhor >= 0 Then
              menor = sob
              idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And hpedaco - p.Altura <= menor And hpedaco - p.Altura >= menor - 1)
            End If
          End If
        End If
      ElseIf sob >= 0 And sob < do_h Then
        ' The as-lying leftover is strictly smaller: the first piece (largest area) leaving
        ' exactly sob is taken, and its ListaPecas entry must leave a leftover within one unit
        ' below sob.
        melhor = pp.FindIndex(Function(p) hpedaco - p.Altura = sob) 'cabe a peça horizontal?
        If melhor >= 0 Then
          menor = sob
          idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And hpedaco - p.Altura <= menor And hpedaco - p.Altura >= menor - 1)
        End If

      End If
    ElseIf TipoTira = 2 Or (wpedaco <> wChapa And hpedaco = hChapa) Then
      ' Mirror of the branch above across wpedaco: here Base lies along the strip and Altura is
      ' the turned size.
      Dim menor As Single = wpedaco
      Dim melhor As Integer = -1
      Dim sob As Single = wpedaco, do_v As Single = wpedaco
      'vai encontrar o melhor encaixe com a menor sobra

      melhor = pp.FindIndex(Function(p) p.Base = wpedaco And p.Altura <= hpedaco)
      If melhor > -1 Then
        Return ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id)
      End If

      melhor = pp.FindIndex(Function(p) p.Altura = wpedaco And p.Base <= hpedaco And p.Rotaciona = 1)

      If melhor > -1 Then
        Return ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id)
      End If


      ' Unlike the hpedaco branch, both minimums here drop candidates whose leftover would be
      ' under lsobramin, counting them as wpedaco. Example: with wpedaco 60 and lsobramin 5, a
      ' single piece with Base 57 leaves 3 and gives sob = 60, while its Altura 50 gives do_v =
      ' 10, so the turned branch runs.
      sob = pp.Min(Function(p1) If(wpedaco - p1.Base - lsobramin >= 0, wpedaco - p1.Base, wpedaco)) 'sobra horizontal não altera o X para sobra
      do_v = pp.Min(Function(p1) If(wpedaco - p1.Altura - lsobramin >= 0, wpedaco - p1.Altura, wpedaco)) 'sobra vertical se alargou X


      ' Ties between sob and do_v again leave idx at -1.
      If do_v >= 0 And do_v < sob Then

        'deixar borda na wp sem recortar X - fica somente uma sobra
        melhor = pp.FindIndex(Function(p) wpedaco - p.Altura = do_v) 'cabe a peça vertical?
        If melhor >= 0 Then
          'procura pedacos menores com o mesmo size
          If pp.Item(melhor).Rotaciona = 1 Then
            menor = do_v
            idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And wpedaco - p.Altura <= menor And wpedaco - p.Altura >= menor - 1)
          Else
            melhor = pp.FindIndex(Function(p) wpedaco - p.Base - lsobramin > 0 And wpedaco - p.Base = sob) 'cabe a peça horizontal?
            If melhor >= 0 Then
              menor = sob
              idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And wpedaco - p.Base <= menor And wpedaco - p.Base >= menor - 1)
            End If
          End If
        End If
      ElseIf sob >= 0 And sob < do_v Then
        melhor = pp.FindIndex(Function(p) wpedaco - p.Base = sob) 'cabe a peça horizontal?
        If melhor >= 0 Then
          menor = sob
          idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(melhor).Id And wpedaco - p.Base <= menor And wpedaco - p.Base >= menor - 1)
        End If
      End If
    Else
      ' Neither dimension matches the sheet: only pieces with more than one unit left are
      ' considered, the one with the largest quantity times area wins, and a list of single units
      ' returns -1.
      Dim a0 As List(Of Lista) = pp.FindAll(Function(pe) pe.Quantidade > 1)
      If a0.Count > 0 Then
        Dim a1 As Lista = a0.OrderByDescending(Function(a) a.Quantidade * (a.Base * a.Altura)).First
        Return ListaPecas.FindIndex(Function(pe) pe.Id = a1.Id)
      Else
        Return -1
      End If
    End If


    ' An index into ListaPecas; -1 when no rule picked a piece.
    Return idx
  End Function

  ''' <summary>
  ''' Decides whether piece p1 lies as given or turned in the open region and writes that size to
  ''' wpecas and hpecas. It returns -1 when one side already spans the region exactly (wpedaco for
  ''' tipo "h", hpedaco for tipo "v"). Otherwise it returns the larger of the number of ListaPecas
  ''' entries with the as-given size (Qh) or the turned size (Qv), and ties keep the as-given size.
  ''' Counts are of list entries, not of Quantidade. Any other tipo returns 0 with the as-given
  ''' size.
  ''' </summary>
  Private Function MaxEncaixeBuscaPeca(p1 As Lista, ByVal tipo As String) As Integer
    Dim id As Integer
    Dim Qh As Integer = 0
    Dim Qv As Integer = 0
    Dim pp As List(Of Lista)
    Dim rota As Integer
    Dim base As Single
    Dim altura As Single
    id = p1.Id
    base = p1.Base
    altura = p1.Altura
    rota = p1.Rotaciona


    If tipo = "h" Then
      If base = wpedaco Then 'Se as bases são maiores que o altura somente verifica o horizontal
        wpecas = base
        hpecas = altura
        Return -1
      ElseIf altura = wpedaco And base <= hpedaco And rota = 1 Then 'Se as bases são maiores que o altura somente verifica o horizontal
        wpecas = altura
        hpecas = base
        Return -1
      End If

      ' Qh counts entries with identical size and the same Rotaciona value, p1 itself included, so
      ' it is at least 1 when p1 is in ListaPecas.
      pp = ListaPecas.FindAll(Function(p) p.Altura = altura And p.Base = base And p.Rotaciona = p1.Rotaciona)

      If pp.Count > 0 Then
        Qh = pp.Count
      End If



      'à esquerda
      If base <= hpedaco And altura <= wpedaco And rota = 1 Then
        ' Qv counts entries whose size is p1 turned, whatever their own Rotaciona; it is checked
        ' only when p1 may rotate and fits turned.
        pp = ListaPecas.FindAll(Function(p) p.Altura = base And p.Base = altura)
        If pp.Count > 0 Then
          Qv = pp.Count
        End If
      End If
    End If ' Fim "h"
    If tipo = "v" Then
      If altura = hpedaco Then  'Se as bases são maiores que o altura somente verifica o horizontal
        wpecas = base
        hpecas = altura
        Return -1
      ElseIf base = hpedaco And altura <= wpedaco And rota = 1 Then


        wpecas = altura
        hpecas = base
        Return -1
      End If

      'a direita
      pp = ListaPecas.FindAll(Function(p) p.Altura = altura And p.Base = base And p.Rotaciona = p1.Rotaciona)


      If pp.Count > 0 Then
        Qh = pp.Count
      End If


      If base <= hpedaco And altura <= wpedaco And rota = 1 Then
        pp = ListaPecas.FindAll(Function(p) p.Altura = base And p.Base = altura)
        If pp.Count > 0 Then
          Qv = pp.Count
        End If
      End If
    End If

    ' Example: p1 with Base 30 and Altura 50, rotatable and fitting turned, one such entry and two
    ' entries of Base 50 and Altura 30 give Qh = 1 and Qv = 2, so wpecas = 50, hpecas = 30 and 2
    ' is returned.
    If Qv > Qh Then
      wpecas = altura
      hpecas = base
      Return Qv
    Else
      wpecas = base
      hpecas = altura
      Return Qh
    End If


  End Function


  ''' <summary>
  ''' Takes the first piece in pp with the highest Quantidade and returns its ListaPecas index, or
  ''' -1 for an empty pp or an Id not found. It sets wpeca/hpeca and wpecas/hpecas to the
  ''' orientation MaxEncaixeBuscaPeca picks. Declared without a return type, so the result is an
  ''' Object holding that Integer.
  ''' </summary>
  Private Function GetIndexFromMaxEncaixeBuscaPeca(pp As List(Of Lista), ByVal tipo As String)
    If flgMsg Then : MsgBox("GetIndexFromMaxEncaixeBuscaPeca: " & tipo) : End If
    Dim idx As Integer = -1
    If pp.Count > 0 Then

      Dim maxEncaixe As Integer = pp.Max(Function(p) p.Quantidade)
      Dim a1 As Integer = pp.FindIndex(Function(p) p.Quantidade = maxEncaixe)


      If a1 > -1 Then
        idx = ListaPecas.FindIndex(Function(p) p.Id = pp.Item(a1).Id)
        ' The chosen piece's size, turned as MaxEncaixeBuscaPeca finds it fits best.
        MaxEncaixeBuscaPeca(pp.Item(a1), tipo)
        ' wpeca/hpeca receive the chosen size even when the Id was not found in ListaPecas;
        ' wpecas/hpecas are set again below only for a found piece.
        wpeca = wpecas
        hpeca = hpecas
      End If

      If idx > -1 Then
        wpecas = wpeca
        hpecas = hpeca
      End If
    End If

    Return idx
  End Function

  ''' <summary>
  ''' Appends copies of the x-prefixed source lists (pieces, cuts, edge bands, leftovers) to the
  ''' working lists and copies the glue values into MyColagem. Nothing is cleared first, so a second
  ''' call adds every entry again. Each copied piece gets Index 0, and the piece's Ok is not copied.
  ''' </summary>
  Private Sub CopiaLista_old()
    For i As Integer = 0 To xListaPecas.Count - 1
      iLista = New Lista
      With iLista
        .Index = 0
        .Id = xListaPecas.Item(i).Id
        .Codigo = xListaPecas.Item(i).Codigo
        .Quantidade = xListaPecas.Item(i).Quantidade
        .QuantidadeLista = xListaPecas.Item(i).QuantidadeLista
        .Base = xListaPecas.Item(i).Base
        .Altura = xListaPecas.Item(i).Altura
        .Descricao = xListaPecas.Item(i).Descricao
        .Rotaciona = xListaPecas.Item(i).Rotaciona
        .BordaS = xListaPecas.Item(i).BordaS
        .BordaI = xListaPecas.Item(i).BordaI
        .BordaE = xListaPecas.Item(i).BordaE
        .BordaD = xListaPecas.Item(i).BordaD
        .CodigoBarra = xListaPecas.Item(i).CodigoBarra
        .Imagem = xListaPecas.Item(i).Imagem
        .Cliente = xListaPecas.Item(i).Cliente
        .Obs = xListaPecas.Item(i).Obs
        .Pedido = xListaPecas.Item(i).Pedido

        .CodigoBarra2 = xListaPecas.Item(i).CodigoBarra2

      End With
      ListaPecas.Add(iLista)
    Next i

    For i As Integer = 0 To xListaCortes.Count - 1
      iCorte = New Corte
      With iCorte
        .Index = xListaCortes.Item(i).Index
        .Codigo = xListaCortes.Item(i).Codigo
        .Espessura = xListaCortes.Item(i).Espessura
        .Plano = xListaCortes.Item(i).Plano
        .Fase = xListaCortes.Item(i).Fase
        .X1 = xListaCortes.Item(i).X1
        .Y1 = xListaCortes.Item(i).Y1
        .X2 = xListaCortes.Item(i).X2
        .Y2 = xListaCortes.Item(i).Y2
        .Texto = xListaCortes.Item(i).Texto
        .Duplicatas = xListaCortes.Item(i).Duplicatas
        .Ok = xListaCortes.Item(i).Ok
      End With
      Me.ListaCortes.Add(iCorte)
    Next i
    For i As Integer = 0 To xListaFitas.Count - 1
      iFita = New Borda
      With iFita
        .Index = xListaFitas.Item(i).Index
        .Codigo = xListaFitas.Item(i).Codigo
        .Quantidade = xListaFitas.Item(i).Quantidade
        .Acresc = xListaFitas.Item(i).Acresc
        .Valor = xListaFitas.Item(i).Valor
        .Espessura = xListaFitas.Item(i).Espessura
        .Percent = xListaFitas.Item(i).Percent

      End With
      Me.ListaFitas.Add(iFita)
    Next i

    With Me.MyColagem
      .Index = xColagem.Index
      .Quantidade = xColagem.Quantidade
      .Medida = xColagem.Medida
      .Valor = xColagem.Valor
    End With

    For i As Integer = 0 To xListaSobras.Count - 1
      iSobra = New Sobra
      With iSobra
        .Index = xListaSobras(i).Index
        .Codigo = xListaSobras(i).Codigo
        .Descricao = xListaSobras(i).Descricao
        .Base = xListaSobras(i).Base
        .Altura = xListaSobras(i).Altura
        .Quantidade = xListaSobras(i).Quantidade
        .QuantidadeOrig = xListaSobras(i).QuantidadeOrig
        .Usado = xListaSobras(i).Usado
        .Retalho = xListaSobras(i).Retalho
      End With
      Me.ListaSobras.Add(iSobra)
    Next i


  End Sub
  ''' <summary>
  ''' Fills the working lists from the t-prefixed source lists, building a new object for each entry
  ''' so later quantity changes in ListaPecas leave the sources as they were. Glue values still come
  ''' from xColagem. Entries are appended to whatever the lists already hold.
  ''' </summary>
  Private Sub CopiaLista()
    For i As Integer = 0 To tListaPecas.Count - 1
      ' Parts with none left to cut are not copied.
      If tListaPecas.Item(i).Quantidade = 0 Then Continue For
      iLista = New Lista
      With iLista
        ' Index is reset to 0 for each copied piece, and Ok is not carried over.
        .Index = 0
        .Id = tListaPecas.Item(i).Id
        .Codigo = tListaPecas.Item(i).Codigo
        .Quantidade = tListaPecas.Item(i).Quantidade
        .QuantidadeLista = tListaPecas.Item(i).QuantidadeLista
        .Base = tListaPecas.Item(i).Base
        .Altura = tListaPecas.Item(i).Altura
        .Descricao = tListaPecas.Item(i).Descricao
        .Rotaciona = tListaPecas.Item(i).Rotaciona
        .BordaS = tListaPecas.Item(i).BordaS
        .BordaI = tListaPecas.Item(i).BordaI
        .BordaE = tListaPecas.Item(i).BordaE
        .BordaD = tListaPecas.Item(i).BordaD
        .CodigoBarra = tListaPecas.Item(i).CodigoBarra
        .Imagem = tListaPecas.Item(i).Imagem
        .Cliente = tListaPecas.Item(i).Cliente
        .Obs = tListaPecas.Item(i).Obs
        .Pedido = tListaPecas.Item(i).Pedido

        .CodigoBarra2 = tListaPecas.Item(i).CodigoBarra2

      End With
      ListaPecas.Add(iLista)
    Next i

    For i As Integer = 0 To tListaCortes.Count - 1
      iCorte = New Corte
      With iCorte
        .Index = tListaCortes.Item(i).Index
        .Codigo = tListaCortes.Item(i).Codigo
        .Espessura = tListaCortes.Item(i).Espessura
        .Plano = tListaCortes.Item(i).Plano
        .Fase = tListaCortes.Item(i).Fase
        .X1 = tListaCortes.Item(i).X1
        .Y1 = tListaCortes.Item(i).Y1
        .X2 = tListaCortes.Item(i).X2
        .Y2 = tListaCortes.Item(i).Y2
        .Texto = tListaCortes.Item(i).Texto
        .Duplicatas = tListaCortes.Item(i).Duplicatas
        .Ok = tListaCortes.Item(i).Ok
      End With
      Me.ListaCortes.Add(iCorte)
    Next i
    For i As Integer = 0 To tListaFitas.Count - 1
      iFita = New Borda
      With iFita
        .Index = tListaFitas.Item(i).Index
        .Codigo = tListaFitas.Item(i).Codigo
        .Quantidade = tListaFitas.Item(i).Quantidade
        .Acresc = tListaFitas.Item(i).Acresc
        .Valor = tListaFitas.Item(i).Valor
        .Espessura = tListaFitas.Item(i).Espessura
        .Percent = tListaFitas.Item(i).Percent

      End With
      Me.ListaFitas.Add(iFita)
    Next i

    With Me.MyColagem
      .Index = xColagem.Index
      .Quantidade = xColagem.Quantidade
      .Medida = xColagem.Medida
      .Valor = xColagem.Valor
    End With

    If tListaSobras.Count > 0 Then
      For i As Integer = 0 To tListaSobras.Count - 1
        If i >= 0 And i <= tListaSobras.Count - 1 Then
          iSobra = New Sobra
          With iSobra
            .Index = tListaSobras.Item(i).Index
            .Codigo = tListaSobras.Item(i).Codigo
            .Descricao = tListaSobras.Item(i).Descricao
            .Base = tListaSobras.Item(i).Base
            .Altura = tListaSobras.Item(i).Altura
            .Quantidade = tListaSobras.Item(i).Quantidade
            .QuantidadeOrig = tListaSobras.Item(i).QuantidadeOrig
            .Usado = tListaSobras.Item(i).Usado
            .Retalho = tListaSobras.Item(i).Retalho
          End With
          Me.ListaSobras.Add(iSobra)
        End If
      Next i
    End If



  End Sub

  ''' <summary>
  ''' Counts how many sheets can be cut with the same layout as plan plano, itself included, and
  ''' returns that count, which is at least 1. A field-by-field copy of ListaPecas is drawn down by
  ''' one unit per piece region of the plan for each extra sheet. ListaPecas takes the new
  ''' quantities only after a whole sheet's worth of pieces is found.
  ''' </summary>
  Private Function AgruparChapasCorte(ccur As String, QtdChapa As Integer, plano As Integer) As Integer
    AgruparChapasCorte = 1
    Dim PecedoPecas As List(Of Lista) = New List(Of Lista)
    For i As Integer = 0 To Me.ListaPecas.Count - 1
      Dim p As New Lista
      p.Index = Me.ListaPecas.Item(i).Index
      p.Codigo = Me.ListaPecas.Item(i).Codigo
      p.Id = Me.ListaPecas.Item(i).Id
      p.Quantidade = Me.ListaPecas.Item(i).Quantidade
      p.QuantidadeLista = Me.ListaPecas.Item(i).QuantidadeLista
      p.Base = Me.ListaPecas.Item(i).Base
      p.Altura = Me.ListaPecas.Item(i).Altura
      p.Descricao = Me.ListaPecas.Item(i).Descricao
      p.Rotaciona = Me.ListaPecas.Item(i).Rotaciona
      p.BordaS = Me.ListaPecas.Item(i).BordaS
      p.BordaI = Me.ListaPecas.Item(i).BordaI
      p.BordaE = Me.ListaPecas.Item(i).BordaE
      p.BordaD = Me.ListaPecas.Item(i).BordaD
      p.CodigoBarra = Me.ListaPecas.Item(i).CodigoBarra
      p.Imagem = Me.ListaPecas.Item(i).Imagem
      p.Cliente = Me.ListaPecas.Item(i).Cliente
      p.Obs = Me.ListaPecas.Item(i).Obs
      p.Pedido = Me.ListaPecas.Item(i).Pedido
      p.Ok = Me.ListaPecas.Item(i).Ok
      p.CodigoBarra2 = Me.ListaPecas.Item(i).CodigoBarra2
      PecedoPecas.Add(p)
    Next


    Dim Flag As Boolean = True
    Dim qp, q As Integer
    qp = 0 : q = 0
    ' qp is the number of regions in the plan that hold a piece: those with a numeric Id other
    ' than 0, so leftovers with Id 0 and non-numeric Ids are skipped. DoEvents keeps the window
    ' responsive while looping.
    For i As Integer = 0 To Me.ListaPedacos.Count - 1
      If IsNumeric(Me.ListaPedacos.Item(i).Id) Then
        If Me.ListaPedacos.Item(i).Plano = plano And Me.ListaPedacos.Item(i).Id <> 0 Then qp += 1
      End If
      Application.DoEvents()
    Next
    ' A plan with no piece has nothing to repeat.
    Do While Flag And qp > 0
      For i As Integer = 0 To Me.ListaPedacos.Count - 1
        If IsNumeric(Me.ListaPedacos.Item(i).Id) Then
          If Me.ListaPedacos.Item(i).Plano = plano And Me.ListaPedacos.Item(i).Id <> 0 Then
            ' Each region takes one unit from the first matching piece that still has quantity.
            For j = 0 To PecedoPecas.Count - 1
              If Me.ListaPedacos.Item(i).Id = PecedoPecas.Item(j).Id And PecedoPecas.Item(j).Quantidade > 0 Then
                PecedoPecas.Item(j).Quantidade -= 1
                q += 1
                Exit For
              End If
            Next
          End If
        End If
      Next
      ' Example: a plan with three regions of piece 7 and 7 units left drops to 4 units (count 2),
      ' then 1 unit (count 3). On the next pass only one region matches, q = 1 is not 3, the loop
      ' stops, ListaPecas keeps 1 unit and 3 is returned.
      If q = qp Then
        ' ListaPecas is rebuilt from new copies, so PecedoPecas stays separate and keeps being
        ' drawn down on the next pass; a failed pass's partial decrements reach only PecedoPecas.
        ListaPecas.Clear()
        For j = 0 To PecedoPecas.Count - 1
          Dim p As New Lista
          p.Index = PecedoPecas.Item(j).Index
          p.Codigo = PecedoPecas.Item(j).Codigo
          p.Id = PecedoPecas.Item(j).Id
          p.Quantidade = PecedoPecas.Item(j).Quantidade
          p.QuantidadeLista = PecedoPecas.Item(j).QuantidadeLista
          p.Base = PecedoPecas.Item(j).Base
          p.Altura = PecedoPecas.Item(j).Altura
          p.Descricao = PecedoPecas.Item(j).Descricao
          p.Rotaciona = PecedoPecas.Item(j).Rotaciona
          p.BordaS = PecedoPecas.Item(j).BordaS
          p.BordaI = PecedoPecas.Item(j).BordaI
          p.BordaE = PecedoPecas.Item(j).BordaE
          p.BordaD = PecedoPecas.Item(j).BordaD
          p.CodigoBarra = PecedoPecas.Item(j).CodigoBarra
          p.Imagem = PecedoPecas.Item(j).Imagem
          p.Cliente = PecedoPecas.Item(j).Cliente
          p.Obs = PecedoPecas.Item(j).Obs
          p.Pedido = PecedoPecas.Item(j).Pedido
          p.Ok = PecedoPecas.Item(j).Ok
          p.CodigoBarra2 = PecedoPecas.Item(j).CodigoBarra2
          ListaPecas.Add(p)
        Next j

        AgruparChapasCorte += 1
        q = 0
        Flag = True

        ' Only the first sheet of the plan receives the count, while every cut and region of the
        ' plan receives it.
        For i As Integer = 0 To Me.ListaChapas.Count - 1
          If Me.ListaChapas.Item(i).Plano = plano Then
            Me.ListaChapas.Item(i).Duplicatas = AgruparChapasCorte
            Exit For
          End If
        Next

        For i As Integer = 0 To Me.ListaCortes.Count - 1
          If Me.ListaCortes.Item(i).Plano = plano Then
            Me.ListaCortes.Item(i).Duplicatas = AgruparChapasCorte
          End If
        Next

        For i As Integer = 0 To Me.ListaPedacos.Count - 1
          If Me.ListaPedacos.Item(i).Plano = plano Then
            Me.ListaPedacos.Item(i).Duplicatas = AgruparChapasCorte
            ' Each extra sheet adds edge band for every bordered region: top and bottom edges with
            ' the region's Base, left and right edges with its Altura.
            If Me.ListaPedacos.Item(i).BordaS <> Nothing Then SetFita(Me.ListaPedacos.Item(i).BordaS, Me.ListaPedacos.Item(i).Base)
            If Me.ListaPedacos.Item(i).BordaI <> Nothing Then SetFita(Me.ListaPedacos.Item(i).BordaI, Me.ListaPedacos.Item(i).Base)
            If Me.ListaPedacos.Item(i).BordaE <> Nothing Then SetFita(Me.ListaPedacos.Item(i).BordaE, Me.ListaPedacos.Item(i).Altura)
            If Me.ListaPedacos.Item(i).BordaD <> Nothing Then SetFita(Me.ListaPedacos.Item(i).BordaD, Me.ListaPedacos.Item(i).Altura)

          End If
        Next
      Else
        Flag = False
      End If
    Loop

    Return AgruparChapasCorte

  End Function

  ''' <summary>
  ''' Returns 1 when any piece has Codigo ccur and 0 otherwise, so it reports presence rather than a
  ''' count. An exception shows a message box and returns 0.
  ''' </summary>
  Private Function ListaPecasCount(ByVal ccur As String) As Integer
    Dim ip As Integer
    Try
      ip = 0
      If Not IsNothing(ListaPecas.Find(Function(p) p.Codigo = ccur)) Then
        Return 1
      End If
    Catch ex As Exception
      MsgBox("Erro ao obter a lista de peças!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
      Return 0
    End Try

    Return ip
  End Function
  ''' <summary>
  ''' Sums Quantidade over pieces with the given code and positive quantity. It stores in
  ''' AreaFaltante the sum of Base times Altura divided by 10000 over those same entries, each entry
  ''' counted once regardless of its quantity. AreaFaltante is written even after an exception, then
  ''' holding the partial sum.
  ''' </summary>
  Public Function PecasCount(ByVal codigo As String) As Integer
    Dim ip As Integer
    Dim area As Single
    ip = 0
    area = 0.0
    Try
      For i As Integer = 0 To Me.ListaPecas.Count - 1
        If Me.ListaPecas.Item(i).Codigo = codigo Then
          If Me.ListaPecas.Item(i).Quantidade > 0 Then
            ip += Me.ListaPecas.Item(i).Quantidade
            area += (Me.ListaPecas.Item(i).Base * Me.ListaPecas.Item(i).Altura) / 10000
          End If
        End If
      Next
    Catch ex As Exception
      MsgBox("Erro ao obter a lista de peças!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
    End Try
    Me.AreaFaltante = area
    Return ip
  End Function
  ''' <summary>
  ''' Scans ListaPedacos in order for a leftover region (Id "0" or "s") of material ccur whose Plano
  ''' equals i, and asks VerificaEncaixes whether a piece fits its size, phase and strip. The first
  ''' hit returns the region's index and puts the piece index from VerificaEncaixes into Prox. A
  ''' result of -1 means no region took a piece, and Prox is then left unchanged.
  ''' </summary>
  Private Function BuscarRecortesUtilizaveis(indice As Integer, passo As Integer, ccur As String, ByRef Prox As Integer) As Integer
    BuscarRecortesUtilizaveis = -1
    Dim encaixou As Integer = -1
    For j = 0 To ListaPedacos.Count - 1
      If Me.ListaPedacos.Item(j).Codigo = ccur And Me.ListaPedacos.Item(j).Plano = i And (Me.ListaPedacos.Item(j).Id = "0" Or Me.ListaPedacos.Item(j).Id = "s") Then
        encaixou = VerificaEncaixes(ccur, Me.ListaPedacos.Item(j).Base, Me.ListaPedacos.Item(j).Altura, Me.ListaPedacos.Item(j).Fase, Me.ListaPedacos.Item(j).Tira)
        If encaixou > -1 Then 'Vai para o layout "Tira"
          If flagMsg Then : MsgBox("Achou um pedaço utilizavel, vai ir para TIRA" & vbCr &
                                   "Peça comparada: " & Me.ListaPecas.Item(encaixou).Id & vbCr &
                                   "Plano: " & Me.ListaPedacos.Item(j).Plano & vbCr &
                                   "Código: " & Me.ListaPedacos.Item(j).Codigo & vbCr &
                                   "Base: " & Me.ListaPedacos.Item(j).Base & vbCr &
                                   "Altura: " & Me.ListaPedacos.Item(j).Altura) : End If
          Prox = encaixou
          Return j
        End If
      End If
      Application.DoEvents()
    Next
    Return -1
  End Function
  ''' <summary>
  ''' GetType returns the runtime type, so a derived class reports its own name even without
  ''' overriding.
  ''' </summary>
  Public Overridable Function GetShapeTypeName() As [String]
    Return Me.GetType().Name
  End Function


    ''' <summary>
    ''' Appends a new Chapa for material ccur of size base by altura on plan iii, with IsSobra and
    ''' idSobra marking it as cut from a leftover, and returns its position in ListaChapas.
    ''' Duplicatas starts at 0, and AgruparChapasCorte may set it later.
    ''' </summary>
    Function SetChapa(p As Integer, ccur As String, Qtd As Integer, base As Single,
                    altura As Single, iii As Integer, iAss As Integer, uc As Integer,
                    IsSobra As Integer, idSobra As String) As Integer

    iChapa = New Chapa
    With iChapa
      .Index = 0
      .Codigo = ccur
      .QuantiCh = Qtd
      .Base = base
      .Altura = altura
      .Plano = iii
      .eSobra = IsSobra
      ' CInt throws for an idSobra that is not numeric, before the sheet is added.
      .IdSobra = CInt(idSobra)
      .Corte = Nothing
      .Duplicatas = 0
      .Descricao = Me.Descricao
      .CodigoBarra = ""
      .Imagem = ""
      .Cliente = ""
      .Obs = ""
      .Pedido = ""
    End With
    ListaChapas.Add(iChapa)

    Return ListaChapas.Count - 1
  End Function
  ''' <summary>
  ''' Appends a leftover region (Id 0, Descricao "Sobra") at px, py with size base by altura on plan
  ''' iii, phase nfase and strip tt, and returns its position in ListaPedacos. Id 0 is what
  ''' AgruparChapasCorte skips and BuscarRecortesUtilizaveis looks for.
  ''' </summary>
  Function SetPedaco(p As Integer, ccur As String, QtdChapa As Integer, id As Integer, QtdSobra As Integer,
                     base As Single, altura As Single, px As Single, py As Single, nfase As Integer, tt As Integer, iii As Integer) As Integer
    ' Index comes from SetindexPedaco and need not equal the returned list position.
    Dim idx As Integer = SetindexPedaco()
    iPedaco = New Pedaco
    With iPedaco
      .Index = idx
      .Codigo = ccur
      .QuantiCh = 0
      .Id = 0
      .Rotaciona = Me.rota
      .Descricao = "Sobra"
      ' Size and position are rounded to one decimal, so a stored value can differ from the one
      ' passed by up to 0.05.
      .Base = Round(base, 1)
      .Altura = Round(altura, 1)
      .X = Round(px, 1)
      .Y = Round(py, 1)
      .Fase = nfase
      .Tira = tt
      .Plano = iii
      .Tipo = Me.TipoSobra
      .Duplicatas = 0
    End With
    ListaPedacos.Add(iPedaco)
    Return ListaPedacos.Count - 1
  End Function

End Class
