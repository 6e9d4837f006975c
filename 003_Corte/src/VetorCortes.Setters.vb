' Keeps the cut plan's slots, saw cuts and edge-tape totals current. SetPeca fills an existing
' slot in ListaPedacos when it is empty and matches in size, takes one unit from ListaPecas at the
' shared cursor vlcur, and charges tape through SetFita for each edge that has a code. SetSerra
' appends cuts to ListaCortes with the index from SetindexCorte, and RemoveSerra deletes them by
' that index. State shared across calls includes vlcur, Idatual, flagMultiW and flagMultiH.
Imports System.Data.OleDb
Imports System.Math
Partial Public Class VetorCortes
#Region "Setters"

    ''' <summary>
    ''' Empties slot x: Index and Plano become -1, numbers become 0 and strings Nothing; MultiW,
    ''' MultiH and CodigoBarra2 keep their values.
    ''' </summary>
    Public Sub SetNull(x As Integer)
        ListaPedacos(x).Index = -1
        ListaPedacos(x).Codigo = Nothing
        ListaPedacos(x).QuantiCh = 0
        ListaPedacos(x).Id = Nothing
        ListaPedacos(x).Rotaciona = 0
        ListaPedacos(x).Descricao = Nothing
        ListaPedacos(x).Base = 0
        ListaPedacos(x).Altura = 0
        ListaPedacos(x).X = 0
        ListaPedacos(x).Y = 0
        ListaPedacos(x).Fase = 0
        ListaPedacos(x).Tira = 0
        ListaPedacos(x).Plano = -1
        ListaPedacos(x).BordaS = Nothing
        ListaPedacos(x).BordaI = Nothing
        ListaPedacos(x).BordaE = Nothing
        ListaPedacos(x).BordaD = Nothing
        ListaPedacos(x).Cortes = Nothing
        ListaPedacos(x).CodigoBarra = Nothing
        ListaPedacos(x).Imagem = Nothing
        ListaPedacos(x).Cliente = Nothing
        ListaPedacos(x).Obs = Nothing
        ListaPedacos(x).Pedido = Nothing
    End Sub


    ''' <summary>
    ''' Next slot index is the highest Index plus one, or 1 on an empty list; for indices 1, 2 and 5
    ''' it returns 6.
    ''' </summary>
    Private Function SetindexPedaco() As Integer
        Dim indice = 1
        If ListaPedacos.Count > 0 Then
            indice = (ListaPedacos.Max(Function(c) c.Index) + 1)
        End If
        Return indice
    End Function

    Public Sub SetPeca(p As Integer, ccur As String, QtdChapa As Integer, id As Integer, QtdSobra As Integer, desc As String, [base] As Single, altura As Single, px As Single, py As Single, nfase As Integer, tt As String, pb As Integer, ir As Integer, _
                       b1 As String, b2 As String, b3 As String, b4 As String)
        Dim [mybase], myh As Single
        [mybase] = [base]
        myh = altura
        ' A part is placed only when slot pb holds Id "0" and its Base and Altura equal the given
        ' sizes exactly; otherwise nothing changes and only the message may show.
        If (ListaPedacos(pb).Id = "0") And (ListaPedacos(pb).Base = [mybase]) And (ListaPedacos(pb).Altura = myh) Then
            ' When the part at vlcur is used up, another with the same Codigo, stock left and the
            ' same size is searched for. A swapped size also matches when Rotaciona = 1; if none
            ' matches, the sub leaves without any change or message.
            If ListaPecas(vlcur).Quantidade = 0 Then
                vlcur = ListaPecas.FindIndex(Function(c) ((c.Codigo = ccur) And (c.Quantidade > 0)) And (((c.Rotaciona = 1) And ((c.Base = [mybase]) And (c.Altura = myh) Or (c.Altura = [mybase]) And (c.Base = myh)) Or ((c.Base = [mybase]) And (c.Altura = myh)))))
                If vlcur < 0 Then
                    Exit Sub
                End If
                ' A rotatable part whose Base differs from the slot base is placed turned, so the
                ' caller's edge codes are replaced with the part's own, shifted one side around.
                If ListaPecas(vlcur).Rotaciona = 1 And Not ListaPecas(vlcur).Base = [mybase] Then
                    b1 = ListaPecas(vlcur).BordaE
                    b2 = ListaPecas(vlcur).BordaD
                    b3 = ListaPecas(vlcur).BordaI
                    b4 = ListaPecas(vlcur).BordaS
                End If
            End If
            ListaPedacos(pb).Index = p
            ListaPedacos(pb).Codigo = ccur
            ListaPedacos(pb).QuantiCh = ListaPecas(vlcur).QuantidadeLista
            ListaPedacos(pb).Id = CStr(ListaPecas(vlcur).Id)
            ListaPedacos(pb).Rotaciona = ListaPecas(vlcur).Rotaciona
            ListaPedacos(pb).Descricao = ListaPecas(vlcur).Descricao
            ListaPedacos(pb).X = px
            ListaPedacos(pb).Y = py
            ListaPedacos(pb).Fase = nfase
            ListaPedacos(pb).Tira = CInt(tt)
            ListaPedacos(pb).Plano = ir

            ListaPedacos(pb).BordaS = b1
            ListaPedacos(pb).BordaI = b2
            ListaPedacos(pb).BordaE = b3
            ListaPedacos(pb).BordaD = b4
            ' Idatual is attached here and cleared below, so a cut id is given to only one placed
            ' part.
            ListaPedacos(pb).Cortes = Idatual
            ListaPedacos(pb).CodigoBarra = ListaPecas(vlcur).CodigoBarra
            ListaPedacos(pb).CodigoBarra2 = ListaPecas(vlcur).CodigoBarra2
            ListaPedacos(pb).Imagem = ListaPecas(vlcur).Imagem
            ListaPedacos(pb).Cliente = ListaPecas(vlcur).Cliente
            ListaPedacos(pb).Obs = ListaPecas(vlcur).Obs
            ListaPedacos(pb).Pedido = ListaPecas(vlcur).Pedido
            ' The flags are copied into the slot first and then capped at 1, so a value above 1
            ' reaches only this one part.
            ListaPedacos(pb).MultiW = flagMultiW
            ListaPedacos(pb).MultiH = flagMultiH
            If flagMultiW > 1 Then flagMultiW = 1
            If flagMultiH > 1 Then flagMultiH = 1

            ' Edges b1 and b2 are charged with the base length, b3 and b4 with the height; an edge
            ' code of Nothing adds no tape.
            If b1 <> Nothing Then
                SetFita(b1, [mybase])
            End If
            If b2 <> Nothing Then
                SetFita(b2, [mybase])
            End If
            If b3 <> Nothing Then
                SetFita(b3, myh)
            End If
            If b4 <> Nothing Then
                SetFita(b4, myh)
            End If
            Dim flago As Boolean = False
            ' Stock drops by one per placement, which makes the lookup above move to the next part
            ' once this one reaches 0.
            ListaPecas(vlcur).Quantidade -= 1
            flago = True
            descpeca = desc
            Idatual = Nothing

            If flagMsg Then MsgBox("===PEÇA ENCAIXADA==THREAD===" & Me.Index & vbNewLine & "INDICE NO VETOR: " & pb & vbNewLine & "Passo: " & ListaPedacos(pb).Index & vbNewLine & "MATERIAL: " & ListaPedacos(pb).Codigo & vbNewLine & "ID PEÇA: " & ListaPedacos(pb).Id & vbNewLine & "Descrição: " & ListaPedacos(pb).Descricao & vbNewLine & "Base: " & ListaPedacos(pb).Base & vbNewLine & "Altura: " & ListaPedacos(pb).Altura & vbNewLine & "Pos X: " & ListaPedacos(pb).X & vbNewLine & "Pos Y: " & ListaPedacos(pb).Y & vbNewLine & "Qtde restante: " & If(flago, ListaPecas(vlcur).Quantidade, 0), vbInformation)
        Else
            If flagMsg Then MsgBox("===PEÇA NÃO ENCAIXA==THREAD===" & Me.Index & vbNewLine & "INDICE NO VETOR: " & pb & vbNewLine & "Passo: " & ListaPedacos(pb).Index & vbNewLine & "MATERIAL: " & ListaPedacos(pb).Codigo & vbNewLine & "ID PEÇA: " & ListaPedacos(pb).Id & vbNewLine & "Descrição: " & ListaPedacos(pb).Descricao & vbNewLine & "Base: " & ListaPedacos(pb).Base & vbNewLine & "Altura: " & ListaPedacos(pb).Altura & vbNewLine & "Pos X: " & ListaPedacos(pb).X & vbNewLine & "Pos Y: " & ListaPedacos(pb).Y & vbNewLine & "Qtde restante: " & ListaPecas(vlcur).Quantidade, vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Searches by the Corte's Index, not by list position; if no cut has that Index, FindIndex
    ''' gives -1 and RemoveAt throws.
    ''' </summary>
    Public Sub RemoveSerra(x As Integer)
        Dim idx = ListaCortes.FindIndex(Function(c) c.Index = x)
        ListaCortes.RemoveAt(idx)
    End Sub

    ''' <summary>
    ''' Coordinates are rounded to two decimals, and Ok is True only when p is -1. The function
    ''' returns the new Index, which RemoveSerra accepts.
    ''' </summary>
    Public Function SetSerra(p As Integer, ccur As String, ir As Integer, ids As Integer, esp As Integer, x1 As Single, y1 As Single, x2 As Single, y2 As Single, desc As String, nfase As Integer) As Integer 'SUB PARA ADICIONAR CORTES NO VETOR
        Dim idx As Integer = -1
        Dim I = SetindexCorte()
        iCorte = New Corte
        With iCorte
            .Index = I
            .Codigo = ccur
            .Plano = ir
            .X1 = CSng(Round(x1, 2))
            .Y1 = CSng(Round(y1, 2))
            .X2 = CSng(Round(x2, 2))
            .Y2 = CSng(Round(y2, 2))
            .Texto = desc
            .Fase = nfase
            .Duplicatas = 0
            .Ok = (p = -1)
        End With
        ListaCortes.Add(iCorte)
        idx = I
        Return idx
    End Function

    ''' <summary>
    ''' Works like SetindexPedaco, but for ListaCortes, so cut indices start at 1 and grow past the
    ''' current maximum.
    ''' </summary>
    Private Function SetindexCorte() As Integer
        Dim indice = 1
        If ListaCortes.Count > 0 Then
            indice = (ListaCortes.Max(Function(c) c.Index) + 1)
        End If
        Return indice
    End Function
    Public Sub SetFita(fcodigo As String, metro As Single)
        Dim i As Integer
        For i = 0 To ListaFitas.Count - 1
            If ListaFitas(i).Codigo = fcodigo Then
                ' Adds the length plus the fixed Acresc plus Percent of the length; for metro 500,
                ' Acresc 20 and Percent 10 this is 500 + 20 + 50 = 570.
                ListaFitas(i).Quantidade += (metro + ListaFitas(i).Acresc) + (metro * (ListaFitas(i).Percent * 0.01))
                MyColagem.Quantidade += 1
                ' Each charged edge counts as one gluing; Medida gets the padded 570 when
                ' somardespcol = 1, else the raw 500.
                MyColagem.Medida += If(somardespcol = 1, metro + ListaFitas(i).Acresc + metro * (ListaFitas(i).Percent * 0.01), metro)

                ' Only the first tape with a matching code is charged; an unknown code changes
                ' nothing.
                Exit Sub
            End If
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Takes metro as passed from the first matching tape, without applying Acresc or Percent; an
    ''' unknown code changes nothing.
    ''' </summary>
    Public Sub ClearFita(fcodigo As String, metro As Single)
        Dim i As Integer = 0
        Do While i <= ListaFitas.Count - 1
            If ListaFitas(i).Codigo = fcodigo Then
                ListaFitas(i).Quantidade = ((ListaFitas(i).Quantidade) - metro)
                Exit Sub
            End If
            i += 1
            Application.DoEvents()
        Loop
    End Sub
#End Region


End Class
