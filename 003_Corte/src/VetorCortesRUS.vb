' Picks the next free area of a sheet to cut and the part to place in it. RecorteAtual filters the
' free areas of one material and tries VerificaEncaixesExato on each, looking for a part of
' exactly the same size. Only if none matches does it fall back to VerificaEncaixes, which accepts
' any part that fits. The chosen part's index goes into the shared Prox field, and the area's
' position in ListaPedacos is returned. Both searches also read the class fields ListaPecas,
' wChapa, hChapa and FasesCorte.
Partial Public Class VetorCortes

    ''' <summary>
    ''' Returns the ListaPedacos index of the chosen area. When no area holds any part it returns
    ''' indice unchanged, and Prox keeps its previous value.
    ''' </summary>
    Private Function RecorteAtual(indice As Integer, passo As Integer, ccur As String, ByRef Prox2 As Integer) As Integer

        Dim tempIndice As Integer


        Dim ListaFiltradaTemp As List(Of Pedaco)

        tempIndice = indice
        Prox2 = -1
        Dim ProxAtual As Integer = -1


        ' Only free areas (Id "0") of the current material are candidates.
        ListaFiltradaTemp = ListaPedacos.FindAll(Function(ped2) ped2.Id = "0" And ped2.Codigo = ccur)

        ' The later OrderByDescending re-sorts by Tira alone, so areas with a higher Tira come
        ' first. Because LINQ sorting is stable, the first key only settles ties.
        Dim ListaFiltradaTempOrder = ListaFiltradaTemp.OrderBy(Function(ped2) ((ped2.Base And ped2.Altura) And ped2.Tira)).OrderByDescending(Function(ped2) ped2.Tira)


        ' First pass: an exact fit in any area wins over a loose fit, even one in an area listed
        ' earlier.
        For count2 As Integer = 0 To ListaFiltradaTempOrder.Count - 1
            If flagMsg = True Then
            End If
            ProxAtual = VerificaEncaixesExato(ccur, ListaFiltradaTempOrder(count2).Base, ListaFiltradaTempOrder(count2).Altura, ListaFiltradaTempOrder(count2).Fase, ListaFiltradaTempOrder(count2).Tira)
            If ProxAtual > -1 Then
                Dim indicePedaco = ListaFiltradaTempOrder(count2).Index
                ' Index is the area's own key, so its position is looked up again in the full
                ' ListaPedacos rather than taken from the filtered list.
                tempIndice = ListaPedacos.FindIndex(Function(ped3) ped3.Index = indicePedaco)
                Prox = ProxAtual
                ' Skips the loose-fit pass, so an exact match is never replaced.
                GoTo comeco
            End If
            ' Lets the window process events during long searches.
            Application.DoEvents()
        Next

        ProxAtual = -1

        ' Second pass: takes the first area, in sorted order, that holds any part according to
        ' VerificaEncaixes.
        For count2 As Integer = 0 To ListaFiltradaTempOrder.Count - 1
            If flagMsg = True Then
                MsgBox("PERCORRENDO PEDAÇOS >>> THREAD = " & Me.Index & vbNewLine & vbNewLine & "Contador: " & ListaFiltradaTempOrder(count2).Index & vbNewLine & "Id pedaço: " & ListaFiltradaTempOrder(count2).Id & vbNewLine & "TipoTira: " & ListaFiltradaTempOrder(count2).Tira & vbNewLine & "Fase: " & ListaFiltradaTempOrder(count2).Fase & vbNewLine & "Base: " & ListaFiltradaTempOrder(count2).Base & vbNewLine & "Altura: " & ListaFiltradaTempOrder(count2).Altura & vbNewLine & "Pos X: " & ListaFiltradaTempOrder(count2).X & vbNewLine & "Pos Y:" & ListaFiltradaTempOrder(count2).Y)
            End If
            ProxAtual = VerificaEncaixes(ccur, ListaFiltradaTempOrder(count2).Base, ListaFiltradaTempOrder(count2).Altura, ListaFiltradaTempOrder(count2).Fase, ListaFiltradaTempOrder(count2).Tira)
            If ProxAtual > -1 Then
                Dim indicePedaco = ListaFiltradaTempOrder(count2).Index
                tempIndice = ListaPedacos.FindIndex(Function(ped3) ped3.Index = indicePedaco)
                Prox = ProxAtual
                Exit For
            End If
            Application.DoEvents()
        Next

comeco:
        If flagMsg = True Then
            If tempIndice > -1 Then
                MsgBox("PEDAÇO SELECIONADO : THREAD = " & Me.Index & vbCr & vbCr & "Contador: " & ListaPedacos(tempIndice).Index & vbCr & "Id pedaço: " & ListaPedacos(tempIndice).Id & vbCr & "TipoTira: " & ListaPedacos(tempIndice).Tira & vbCr & "Fase: " & ListaPedacos(tempIndice).Fase & vbCr & "Base: " & ListaPedacos(tempIndice).Base & vbCr & "Altura: " & ListaPedacos(tempIndice).Altura & vbCr & "Pos X: " & ListaPedacos(tempIndice).X & vbCr & "Pos Y:" & ListaPedacos(tempIndice).Y & vbCr & "Peça Comparada: " & ListaPecas(ProxAtual).Id, vbExclamation)
            End If
        End If


        RecorteAtual = tempIndice
    End Function

    ''' <summary>
    ''' Returns the ListaPecas index of the first part of material ccur no larger than w1 by h1, or
    ''' -1. Parts are not rotated: a 600x400 piece takes 500x400 but not 400x500. On the whole sheet
    ''' a part that may turn is taken turned too, or one that fits the sheet only turned never opens it.
    ''' </summary>
    Private Function VerificaEncaixes(ccur As String, w1 As Single, h1 As Single, fase As Integer, TipoTira As Integer) As Integer

        Dim wpeco As Single = w1
        Dim hpeco As Single = h1
        Dim troca As Integer = 0

        Dim Prox As Integer = -1

        ' Last phase, with FasesCorte from 1 to 5: only strip types 1 and 2 are searched, and any
        ' other TipoTira returns -1.
        If fase = FasesCorte And (FasesCorte > 0 AndAlso FasesCorte <= 5) Then
            Select Case TipoTira
                Case 1
                    Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco And (peca.Tira <> 1 Or peca.Tira <> 2))
                Case 2
                    Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco And (peca.Tira <> 1 Or peca.Tira <> 2))
            End Select
        ElseIf (fase < FasesCorte) Or (FasesCorte = 0) Then

            Select Case TipoTira
                Case 1
                    Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco)
                Case 2
                    Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco)
                Case Else
                    If wpeco = wChapa And hpeco = hChapa Then
                        ' And binds tighter than Or, so a part passes if it fits upright, or if
                        ' Rotaciona = 1 and it fits turned. Example: on a 1000x600 sheet, a
                        ' rotatable 500x800 part fails upright because 800 > 600, but passes
                        ' turned because 800 <= 1000 and 500 <= 600.
                        Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And (peca.Base <= wpeco And peca.Altura <= hpeco Or peca.Rotaciona = 1 And peca.Altura <= wpeco And peca.Base <= hpeco))
                    ElseIf wpeco = wChapa Then
                        Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco)
                    ElseIf hpeco = hChapa Then
                        Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco)
                    Else
                        Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And peca.Base <= wpeco And peca.Altura <= hpeco)
                    End If
            End Select

        Else
            ' A phase beyond FasesCorte gets no part.
            Prox = -1
        End If

        VerificaEncaixes = Prox

    End Function

    ''' <summary>
    ''' Returns the ListaPecas index of the first part of material ccur whose Base and Altura equal
    ''' w1 and h1 exactly, or -1. Only strip types 1 and 2 are searched, fase is not used, and parts
    ''' are not turned. Sizes are compared as Single, so 500 matches 500.0 but not 500.01.
    ''' </summary>
    Private Function VerificaEncaixesExato(ccur As String, w1 As Single, h1 As Single, fase As Integer, TipoTira As Integer) As Integer
        Dim wpeco As Single = w1
        Dim hpeco As Single = h1
        Dim troca As Integer = 0

        Dim Prox As Integer = -1

        Select Case TipoTira
            Case 1
                Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And CSng(peca.Base) = wpeco And peca.Altura = hpeco And (peca.Tira <> 1 Or peca.Tira <> 2))
            Case 2
                Prox = ListaPecas.FindIndex(Function(peca) peca.Codigo = ccur And CSng(peca.Base) = wpeco And peca.Altura = hpeco And (peca.Tira <> 1 Or peca.Tira <> 2))
            Case Else
                Prox = -1
        End Select

        Return Prox

    End Function


End Class
