' Derives a piece's thickness as the smallest of three dimensions, maps piece codes to display
' names and a type flag, and keeps entries in DataGridView grids and in the shared ListaPecas list
' of Peca objects. The Get functions only report whether a matching entry exists. The Set routines
' change the first match and do nothing when none is found, and AddItemModulo is the only routine
' here that creates an entry. The class fields FlagTipo and ltaPeça carry NormalizaDimensoes
' results to the caller, and a Peca's Tipo decides whether SetItemModulo replaces or accumulates
' quantity and value.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    'Função para identificar a Espessura
    Function EncEsp(ByRef A As Single, ByRef B As Single, ByRef C As Single) As Single

        ' The three arguments are ByRef, so the caller's variables are left holding their absolute
        ' values after the call. The result is the smallest of the three magnitudes: the
        ' strict-order tests and the two-equal-and-third-smaller tests pick it directly, and the
        ' remaining ties reach the Math.Min fallback.
        A = Math.Abs(A)
        B = Math.Abs(B)
        C = Math.Abs(C)

        If (A > B And A > C And B > C) Then EncEsp = C
        ' For A=600, B=-18, C=400: after Abs, A>B, A>C and B<C all hold, so B = 18 is returned.
        If (A > B And A > C And B < C) Then EncEsp = B
        If (A > B And A < C And B < C) Then EncEsp = B

        If (A < B And A > C And B > C) Then EncEsp = C
        If (A < B And A < C And B > C) Then EncEsp = A
        If (A > B And A < C And B > C) Then EncEsp = A
        If (A < B And A < C And B < C) Then EncEsp = A

        ' Equal pairs are decided here only when the third value is smaller; for 15, 15, 20 none
        ' of these tests match and EncEsp is still 0.
        If (A = B And C < A And C < B) Then EncEsp = C
        If (A = C And B < A And B < C) Then
            EncEsp = B
        ElseIf (C = B And A < C And A < B) Then
            EncEsp = A
        End If
        ' An unassigned function result is 0, so this catches every unmatched case; for 15, 15, 20
        ' it returns 15. A zero dimension also lands here and gives 0.
        If (EncEsp = 0) Then EncEsp = Math.Min(A, Math.Min(B, C))

    End Function

    ''' <summary>
    ''' Translates a piece code into the display name returned through ltaNomePeca and sets the
    ''' class field FlagTipo to 0, 1, 2 or 3. The flag can depend on the spelling of the code:
    ''' prateleira gives 0 while PRATELEIRA gives 2.
    ''' </summary>
    Private Sub NormalizaDimensoes(Peca As String, ByRef ltaNomePeca As String)

        Select Case Peca
            Case "TAMPO"
                ltaNomePeca = "tampo"
                FlagTipo = 2
            Case "BOLEADO"
                ltaNomePeca = "Boleado"
                FlagTipo = 2
            Case "VIDRO"
                ltaNomePeca = "vidro"
                FlagTipo = 2
            Case "painel"
                ltaNomePeca = "Painel"
                FlagTipo = 1
            Case "PAINEL"
                ltaNomePeca = "Painel"
                FlagTipo = 1
            Case "lateral"
                ltaNomePeca = "Lateral"
                FlagTipo = 0
            Case "LATERAL"
                ltaNomePeca = "Lateral"
                FlagTipo = 0
            Case "laterali"
                ltaNomePeca = "Lateral Interna"
                FlagTipo = 0
            Case "laterald"
                ltaNomePeca = "Lateral"
                FlagTipo = 0
            Case "basei"
                ltaNomePeca = "Base inferior"
                FlagTipo = 2
            Case "bases"
                ltaNomePeca = "Base Superior"
                FlagTipo = 2

            Case "basesi"
                ltaNomePeca = "Base inferior"
                FlagTipo = 2
            Case "basess"
                ltaNomePeca = "Base Superior"
                FlagTipo = 2
            Case "prateleira"
                ltaNomePeca = "Prateleiras"
                FlagTipo = 0

            ' Suffixed variants are collapsed into one base code by also writing the class field
            ' ltaPeça; cases without such a line leave ltaPeça holding whatever it had before.
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                ltaPeça = "topo"
                ltaNomePeca = "Topo"
                FlagTipo = 0
            Case "TOPO"
                ltaNomePeca = "Topo"
                FlagTipo = 0
            Case "fundo"
                ltaNomePeca = "Fundo"
                FlagTipo = 1
            Case "FUNDO"
                ltaNomePeca = "Fundo"
                FlagTipo = 1
            Case "basepiso"
                ltaNomePeca = "Rodape"
                FlagTipo = 0
            Case "PRATELEIRA"
                ltaNomePeca = "Prateleiras"
                FlagTipo = 2
            Case "BASE"
                ltaNomePeca = "Rodape"
                FlagTipo = 2
            Case "espelho"
                ltaNomePeca = "Espelho"
                FlagTipo = 0
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                ltaPeça = "ptabrir"
                ltaNomePeca = "Porta de abrir"
                FlagTipo = 1
            Case "PORTA"
                ltaPeça = "ptabrir"
                ltaNomePeca = "Porta de abrir"
                FlagTipo = 1
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd"
                ltaPeça = "ptbasc"
                ltaNomePeca = "Porta Basculante"
                FlagTipo = 1
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                ltaPeça = "ptintinf"
                ltaNomePeca = "Pta. correr int. inf."
                FlagTipo = 1
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                ltaPeça = "ptextinf"
                ltaNomePeca = "Pta. correr ext. inf."
                FlagTipo = 1
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                ltaPeça = "ptintsup"
                ltaNomePeca = "Pta. correr int. sup."
                FlagTipo = 1
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                ltaPeça = "ptextsup"
                ltaNomePeca = "Pta. correr ext. sup."
                FlagTipo = 1
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                ltaPeça = "ptinttot"
                ltaNomePeca = "Pta. correr int. totais"
                FlagTipo = 1
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                ltaPeça = "ptexttot"
                ltaNomePeca = "Pta. correr ext. totais"
                FlagTipo = 1
            Case "gaveta"
                ltaNomePeca = "Frente de Gaveta"
                FlagTipo = 1
            Case "GAVETA"
                ltaNomePeca = "Frente de Gaveta"
                FlagTipo = 1
            Case "cont_fre"
                ltaNomePeca = "Contra Frente de Gav."
                FlagTipo = 1
            Case "fundo_gv"
                ltaNomePeca = "Fundo Gaveta"
                FlagTipo = 0
            Case "tras_gav"
                ltaNomePeca = "Traseira da Gaveta"
                FlagTipo = 1
            Case "lat_gavi"
                ltaNomePeca = "Laterais Gaveta"
                FlagTipo = 0
            Case "laterais"
                ltaNomePeca = "Lateral Caixa Moldada"
                FlagTipo = 3
            Case "maleiro"
                ltaNomePeca = "Prateleira do maleiro"
                FlagTipo = 2
            Case "roda"
                ltaNomePeca = "Rodateto"
                FlagTipo = 0
            Case "arremate"
                ltaNomePeca = "Arremate"
                FlagTipo = 0
            Case "sapateira"
                ltaNomePeca = "Sapateira"
                FlagTipo = 0
            Case "tamburato"
                ltaNomePeca = "Tamburato"
                FlagTipo = 0
            Case "sarrafo"
                ltaNomePeca = "sarrafo"
                FlagTipo = 0
            ' Unknown codes pass through as their own display name with FlagTipo 0.
            Case Else
                ltaNomePeca = Peca
                FlagTipo = 0
        End Select

    End Sub

    ''' <summary>
    ''' Reports whether any row holds item in column col, trimming and lower-casing both sides, so "
    ''' Lateral " matches "lateral". It stops at the first match and returns False for a grid with
    ''' no rows.
    ''' </summary>
    Private Function GetItem(ByRef dtv As DataGridView, col As Integer, item As String) As Boolean

        Dim ok As Boolean = False

        If (dtv.Rows.Count > 0) Then

            For Each itens As DataGridViewRow In dtv.Rows

                If (Trim(LCase(itens.Cells(col).Value)) = Trim(LCase(item))) Then
                    ok = True
                    Exit For
                End If

            Next

        End If


        Return ok

    End Function

    ''' <summary>
    ''' Updates only the first row whose colItem cell matches item under the same trim and
    ''' lower-case comparison as GetItem; when no row matches nothing is written and no row is
    ''' added.
    ''' </summary>
    Private Sub SetItem(dtv As DataGridView, valor As Object,
                        col As Integer, item As String, colItem As Integer, Optional replace As Boolean = False)
        'Atualiza o valor somado dos modulos
        For Each itens As DataGridViewRow In dtv.Rows

            If (Trim(LCase(itens.Cells(colItem).Value)) = Trim(LCase(item))) Then

                Select Case col

                    ' Columns 1 and 3 are always overwritten: numeric values are stored as text
                    ' with three decimals, anything else as given.
                    Case 3, 1 'Material e Al

                        If IsNumeric(valor) Then
                            itens.Cells(col).Value = CSng(valor).ToString("0.000")
                        Else

                            itens.Cells(col).Value = valor
                        End If

                    Case 4 'Quantidade

                        If (replace) Then
                            itens.Cells(col).Value = CSng(valor).ToString("0.00")
                        Else
                            ' Without replace the quantity accumulates: a cell holding 2.00 plus
                            ' valor 1.5 becomes 4.00, stored as text with two decimals. The
                            ' existing cell must hold text that CSng can convert.
                            itens.Cells(col).Value = (CSng(itens.Cells(col).Value) + CSng(valor)).ToString("0.00")
                        End If

                    Case Else

                        If (replace) Then
                            itens.Cells(col).Value = CSng(valor).ToString("0.000")
                        Else
                            ' Other columns also accumulate but keep three decimals, e.g. 0.250
                            ' plus 0.125 gives 0.375.
                            itens.Cells(col).Value = (CSng(itens.Cells(col).Value) + CSng(valor)).ToString("0.000")
                        End If

                End Select

                Exit For

            End If

        Next

    End Sub

    ''' <summary>
    ''' Looks in ListaPecas for a Peca whose CodMat equals item and whose CodModulo equals itemMod,
    ''' compared exactly without trimming or case folding.
    ''' </summary>
    Private Function GetItemModulo(dtv As DataGridView, col As Integer, item As String, itemMod As String) As Boolean
        Dim ok As Boolean = False
        Dim itemsModulo As Peca = ListaPecas.Find(Function(p) p.CodMat = item And p.CodModulo = itemMod)

        If Not (IsNothing(itemsModulo)) Then
            ok = True
        End If

        Return ok
    End Function

    Private Sub SetItemModulo(dtv As DataGridView, valor As Object, col As Integer, item As String, Modulo As String, Optional replace As Boolean = False)
        ' Uses the same CodMat and CodModulo pair as GetItemModulo; FindIndex repeats the
        ' predicate, so index points at that same first match.
        Dim itemsModulo As Peca = ListaPecas.Find(Function(p) p.CodMat = item And p.CodModulo = Modulo)

        If Not (IsNothing(itemsModulo)) Then
            Dim index As Integer = ListaPecas.FindIndex(Function(p) p.CodMat = item And p.CodModulo = Modulo)

            ' Pieces with Tipo 0 take every value as a replacement whatever replace says; quantity
            ' is stored with three decimals and Valor with two.
            If (ListaPecas(index).Tipo = 0) Then
                Select Case col
                    Case 0
                        ' Writing column 0 or 1 changes the key fields, so later lookups for this
                        ' piece must use the new module or material code.
                        ListaPecas(index).CodModulo = valor
                    Case 1
                        ListaPecas(index).CodMat = valor
                    Case 2
                        ListaPecas(index).DescriMat = valor
                    Case 3
                        Dim ltaTeste As Single = valor
                        ListaPecas(index).Quantidade = ltaTeste.ToString("0.000")
                    Case 4
                        ListaPecas(index).Unidades = valor
                    Case 5
                        ListaPecas(index).DescriPeca = valor
                    Case 6
                        ListaPecas(index).Fitas = valor
                    Case 7
                        Dim valor1 As Single = valor
                        ListaPecas(index).Valor = valor1.ToString("0.00")

                    Case 8
                        ' Changing Tipo switches how later calls for this piece treat columns 3
                        ' and 7.
                        ListaPecas(index).Tipo = CSng(valor)
                End Select
            Else
                Select Case col
                    Case 0
                        ListaPecas(index).CodModulo = valor
                    Case 1
                        ListaPecas(index).CodMat = valor
                    Case 2
                        ListaPecas(index).DescriMat = valor
                    Case 3
                        ' For any other Tipo the quantity adds to the stored one unless replace is
                        ' set: 2.000 plus 0.5 becomes 2.500.
                        Dim valor1 As Single = If(Not (replace), ListaPecas(index).Quantidade + CSng(valor), CSng(valor))
                        ListaPecas(index).Quantidade = valor1.ToString("0.000")
                    Case 4
                        ListaPecas(index).Unidades = valor
                    Case 5
                        ListaPecas(index).DescriPeca = valor
                    Case 6
                        ListaPecas(index).Fitas = valor
                    Case 7
                        ' Valor follows the same rule with two decimals, e.g. 10.00 plus 5 gives
                        ' 15.00.
                        Dim valor1 As Single = If(Not (replace), ListaPecas(index).Valor + CSng(valor), CSng(valor))
                        ListaPecas(index).Valor = valor1.ToString("0.00")
                    Case 8
                        ListaPecas(index).Tipo = CSng(valor)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a new Peca filled from the nine strings in parameter order. No duplicate check is
    ''' made, and List.Find returns the first match, so a second piece with the same CodMat and
    ''' CodModulo would never be reached by the lookups above.
    ''' </summary>
    Private Sub AddItemModulo(item1 As String, item2 As String, item3 As String, item4 As String, item5 As String, item6 As String, item7 As String, item8 As String, item9 As String)
        Dim tmpListapecas As New Peca()
        With tmpListapecas
            ' The list count before the add is the zero-based position the new piece takes.
            .Index = ListaPecas.Count
            .CodModulo = item1
            .CodMat = item2
            .DescriMat = item3
            .Quantidade = item4
            .Unidades = item5
            .DescriPeca = item6
            .Fitas = item7
            .Valor = item8
            .Tipo = item9
        End With

        ListaPecas.Add(tmpListapecas)

    End Sub

    ''' <summary>
    ''' True when some row has item in column 0 and handle in column 6. Unlike SetItemMat, neither
    ''' value is trimmed or case-folded here.
    ''' </summary>
    Private Function GetItemMat(dtv As DataGridView, item As String, handle As String) As Boolean

        Dim ok As Boolean = False

        If (dtv.Rows.Count > 0) Then

            For Each itens As DataGridViewRow In dtv.Rows

                If (itens.Cells(0).Value = item And itens.Cells(6).Value = handle) Then
                    ok = True
                    Exit For
                End If

            Next

        End If


        Return ok

    End Function

    Private Sub SetItemMat(ByVal dtv As DataGridView, ByVal valor As Object, ByVal col As Integer, ByVal handle As String, ByVal mat As String)
        Try
            For Each itens As DataGridViewRow In dtv.Rows
                ' The row changed is the first whose column 0 matches mat ignoring case and
                ' surrounding spaces and whose column 6 equals handle exactly.
                If Trim(LCase(itens.Cells(0).Value)) = Trim(LCase(mat)) And (itens.Cells(6).Value = handle) Then

                    ' Columns 4 and 5 accumulate with three decimals, e.g. 1.200 plus 0.3 gives
                    ' 1.500; every other column is overwritten with valor as given.
                    If col = 4 Or col = 5 Then
                        Dim val As Single = CSng(itens.Cells(col).Value) + CSng(valor)
                        itens.Cells(col).Value = val.ToString("0.000")
                    Else
                        itens.Cells(col).Value = valor
                    End If

                    Exit For
                End If
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught and shown in a message box with the stack
            ' trace; others, such as a failed CSng conversion, reach the caller.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub SetLayout(nome As String)
    End Sub

End Class
