' Loads material records into the shared ListaMateriais cache, works out a unit price for each,
' and follows linked and related material codes so they are cached too. It also holds helpers for
' order codes, user lookups and piece dimensions. SetMat must run for a code before GetMat can
' return anything for it, because GetMat reads only the cache. SetMat also writes the shared Ch2,
' and GerarCodigo writes the shared Indice.
Imports System.Data.SqlClient
Imports Orcamento.Relatorios.FrmOrcamento
Imports Autodesk.AutoCAD.Internal.Utils

Namespace Relatorios
Partial Module Globals

    ''' <summary>
    ''' Returns True when the code is already cached or GetMaterial loads it. Returns False for an
    ''' empty code or a failed load. Aplicar also loads the Link1 and Link2 materials.
    ''' </summary>
    Function SetMat(Codigo As String, Optional Aplicar As Boolean = False) As Boolean
        If Codigo = "" Then
            Return False
        End If
        Dim mt As Materiais = Nothing
        ' On a cache hit, only Ch2 is refreshed from the cached Codigo2, and the function returns
        ' True with no database work.
        If ListaMateriais.Count > 0 Then
            mt = ListaMateriais.Find(Function(mt1) mt1.Codigo = Codigo)
            If Not IsNothing(mt) Then
                Ch2 = mt.Codigo2
            End If
        End If
        If IsNothing(mt) Then
            Dim Codigo2, Descricao, textura As String
            Dim Base, Altura, Espessura, glossness, reflectivity, transparecy As Single
            Dim Tipo As Integer
            Dim CorId As Integer
            Dim Valor, MarkupMat, Desp, Aumento, BaseMin, AlturaMin As Single
            Dim Link1 As String = ""
            Dim Link2 As String = ""
            Dim Link3 As String = ""
            Dim TipoCalcMat As Integer
            Dim Veio As Integer
            Dim aa, bb, cc, dd, ee, ffc, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz As Single
            ' When GetMaterial reports failure, nothing is added to the cache and SetMat returns
            ' False.
            If GetMaterial(Codigo, Descricao, textura, glossness, reflectivity, transparecy, CorId, Base, Altura, Espessura, Tipo, Valor, Link1, Link2, Link3, aa, bb, cc, dd, ee, ffc, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz, Codigo2, TipoCalcMat, Desp, MarkupMat, BaseMin, AlturaMin, Aumento, Veio) Then
                Ch2 = Codigo2
                Dim Ml2 As New Materiais
                ' The record is added before its fields are set and before any recursive SetMat
                ' call. A nested call for this same code therefore finds it in the cache and
                ' returns, so cyclic links or relations end instead of recursing forever.
                ListaMateriais.Add(Ml2)
                With Ml2
                    .Codigo = Codigo
                    .Codigo2 = Codigo2
                    .Descricao = Descricao
                    .Base = Base
                    .Altura = Altura
                    .Espessura = Espessura
                    .Tipo = Tipo
                    .Textura = textura
                    .Cor = CorId
                    .Glossness = glossness
                    .Reflectivity = reflectivity
                    .Transparecy = transparecy
                    .Valor = Valor
                    .TipoCalculo = TipoCalcMat
                    .Desp = Desp
                    .Markup = MarkupMat
                    .BaseMin = BaseMin
                    .AlturaMin = AlturaMin
                    .Aumento = Aumento
                    .Veio = Veio
                    ' For types 0–2 and 26–28 the price is per square metre from Base and Altura
                    ' in millimetres. For types 3–8 and 11 it is per metre of Base. All other
                    ' types keep Valor as it is.
                    Select Case Tipo
                        Case 0, 1, 2, 26, 27, 28
                            ' Example: Base 2750 and Altura 1830 give 5.0325 m². With Valor 100
                            ' that is about 19.87 per m², before CalcDesp is added.
                            Dim m2 = Math.Round((Base * Altura / (1000 * 1000)), 6)
                            Dim preco2 As Double = Valor / m2
                            Dim preco = Math.Round((preco2 + CalcDesp(Valor, 0)) * If(MarkupMat > 0, 1, 1), 2)
                            ' A zero or missing Base or Altura makes m2 zero, and the division
                            ' yields Infinity or NaN. In that case the price is stored as 0.
                            If Double.IsNaN(preco) Or Double.IsInfinity(preco) Then preco = 0
                            .Preco = preco
                        Case 3, 4, 5, 6, 7, 8, 11
                            ' Example: Valor 30 with Base 2500 gives 30 / 2.5 = 12 per metre. When
                            ' Base is 0, Valor is used unchanged.
                            Dim preco2 As Single = Valor / If((Base <> 0 And Base <> Nothing), (Base / 1000), 1)
                            Dim preco = Math.Round(preco2, 2)
                            If preco.ToString = "NaN" Or preco.ToString = "Infinity" Then preco = 0
                            .Preco = preco
                        Case Else
                            .Preco = Valor
                            ' Related materials with a positive quantity are loaded recursively
                            ' after this material is added to the list.
                            Dim relacoesDespp As List(Of MateriaisRelacoes) = ListaRelacoes.FindAll(Function(comp) comp.Material = Codigo)
                            If relacoesDespp.Count > 0 Then
                                For Count As Integer = 0 To relacoesDespp.Count - 1
                                    If relacoesDespp(Count).Qt > 0 Then
                                        SetMat(relacoesDespp(Count).Relacao)
                                        .Relacoes.Add(New MateriaisRelacoes With {.Id = relacoesDespp(Count).Id, .Material = relacoesDespp(Count).Material, .Relacao = relacoesDespp(Count).Relacao, .Qt = relacoesDespp(Count).Qt})
                                    End If
                                Next
                            End If
                    End Select
                    .Link1 = Link1
                    .Link2 = Link2
                    .Link3 = Link3
                    .aa = aa
                    .bb = bb
                    .cc = cc
                    .dd = dd
                    .ee = ee
                    .ff = ffc
                    .gg = gg
                    .hh = hh
                    .ii = ii
                    .jj = jj
                    .kk = kk
                    .ll = ll
                    .mm = mm
                    .nn = nn
                    .oo = oo
                    .pp = pp
                    .qq = qq
                    .rr = rr
                    .ss = ss
                    .tt = tt
                    .uu = uu
                    .vv = vv
                    .ww = ww
                    .xx = xx
                    .yy = yy
                    .zz = zz
                End With
                ' A type-3 material also gets one Fitas entry in ListaFitas, keyed by code, and
                ' its Link1 material is loaded.
                If Tipo = 3 Then
                    Dim Fh = ListaFitas.Find(Function(bb1) bb1.Codigo = Codigo)
                    If IsNothing(Fh) Then
                        Dim FmtAdd As New Fitas
                        With FmtAdd
                            .Codigo = Codigo
                            .Descicao = Descricao
                        End With
                        ListaFitas.Add(FmtAdd)
                    End If
                    If Trim(Link1) <> "" Then
                        SetMat(Link1)
                    End If

                End If
                ' If Tipo is 3, Link1 may be requested twice. The second call is a cache hit.
                If Aplicar Then
                    If Trim(Link1) <> "" Then
                        SetMat(Link1)
                    End If
                    If Trim(Link2) <> "" Then
                        SetMat(Link2)
                    End If
                End If
            Else
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns one cached field, chosen by a lowercase key. It returns Nothing when the cache is
    ''' empty, the code isn't cached or the key is unknown. The result has no declared type, so
    ''' callers get an Object.
    ''' </summary>
    Function GetMat(Codigo As String, ByRef Item As String)
        Dim mt As Materiais = Nothing
        If ListaMateriais.Count > 0 Then
            mt = ListaMateriais.Find(Function(mt1) mt1.Codigo = Codigo)
            If Not IsNothing(mt) Then
                Select Case Item
                    Case "descricao"
                        Return mt.Descricao
                    Case "tipo"
                        Return mt.Tipo
                    Case "base"
                        Return mt.Base
                    Case "altura"
                        Return mt.Altura
                    Case "espessura"
                        Return mt.Espessura
                    Case "preco"
                        Return mt.Preco
                    Case "tipocalc"
                        Return mt.TipoCalculo
                    Case "aa"
                        Return mt.aa
                    Case "bb"
                        Return mt.bb
                    Case "cc"
                        Return mt.cc
                    Case "dd"
                        Return mt.dd
                    Case "ee"
                        Return mt.ee
                    Case "ff"
                        Return mt.ff
                    Case Else
                        Return Nothing
                End Select
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Builds the next free order code: iniciais followed by the first number after numseq that
    ''' appears in column 0 of neither the pedidos table nor the Temp table. It also stores that
    ''' number in Indice.
    ''' </summary>
    Function GerarCodigo() As String
        Dim cod As String = 0
        Dim n As Integer = 0
        Dim iniciais0 As String = Nothing
        Dim numseq0 As Integer = 0
        iniciais0 = iniciais
        numseq0 = numseq
        Dim totPeds As Integer = PedidosDS.Tables("pedidos").Rows.Count + TempDS.Tables("Temp").Rows.Count
        If totPeds > 0 Then
            ' There are totPeds + 1 candidates and at most totPeds rows that can block one. So
            ' some candidate is always free, and cod is always set before the loop ends.
            For n = 0 To totPeds
                numseq0 += 1

                For Each dRow As Object In PedidosDS.Tables("pedidos").Rows
                    ' Example: numseq 10 with rows holding 11 and 12. The candidates 11 and 12
                    ' jump to Proximo, and 13 is returned.
                    If dRow.Item(0).ToString() = numseq0 Then
                        GoTo Proximo
                    End If
                Next
                For Each dRow As DataRow In TempDS.Tables("Temp").Rows
                    If dRow(0).ToString() = numseq0 Then
                        GoTo Proximo
                    End If
                Next
                Indice = numseq0
                cod = iniciais0 & numseq0
                Exit For
Proximo:
            Next

        Else
            ' With no rows at all, numseq itself is used, not numseq + 1.
            Indice = numseq0
            cod = iniciais0 & numseq0

        End If
        Return cod
    End Function
    ''' <summary>
    ''' Looks up a user's display name through the shared conexão connection. Any error, or no
    ''' matching row, gives an empty string.
    ''' </summary>
    Function GetNomeUser(codeitem As String)
        Dim nome = ""
        Try

            ' The stored Usuario is trimmed and lowercased in SQL, and the argument is lowercased
            ' in code. So the match ignores case and surrounding spaces on the stored value.
            Dim sqlSelecttt = "SELECT * FROM usuarios WHERE LOWER(LTRIM(RTRIM(Usuario)))=@usuario"
            Dim CMD As New SqlCommand(sqlSelecttt, conexão)
            CMD.Parameters.AddWithValue("@usuario", If(LCase(codeitem), ""))
            Dim da As New SqlDataAdapter(CMD)
            Dim ds As New DataSet()
            da.Fill(ds, "usuarios")
            If ds.Tables("usuarios").Rows.Count > 0 Then
                ' The name is taken from column index 3 of the first matching row only.
                nome = Trim(ds.Tables("usuarios").Rows(0).Item(3))
            End If
        Catch ex As System.Exception
            nome = ""
        End Try
        nome = Trim(nome)
        Return nome
    End Function
    ''' <summary>
    ''' Returns column 2 (the user type, e.g. "Padrao") of the last row whose first column equals
    ''' nome, or "" when none match.
    ''' </summary>
    Function VerificaUser(nome As String) As String
        Dim Result As String = ""
        ' Unlike GetNomeUser, this comparison is exact: it is case-sensitive and nothing is
        ' trimmed.
        For Each dRow As DataRow In UsuariosDS.Tables("Usuarios").Rows
            If dRow(0).ToString() = nome Then
                Result = Trim(dRow(2).ToString())
            End If
        Next
        Return Result
    End Function
    ''' <summary>
    ''' Returns the smallest of the three absolute values, taken as the thickness. Example: (-18,
    ''' 600, 400) gives 18.
    ''' </summary>
    Function EncEsp(A As Double, B As Double, C As Double) As Double
        A = Math.Abs(A)
        B = Math.Abs(B)
        C = Math.Abs(C)
        Dim D As Double
        ' The strict comparisons pick a unique minimum. The later <= branches handle ties, so (18,
        ' 18, 600) still returns 18.
        If A < B And A < C Then
            D = A
        ElseIf B < A And B < C Then
            D = B
        ElseIf C < A And C < B Then
            D = C
        ElseIf A <= B And A <= C Then
            D = A
        ElseIf B <= A And B <= C Then
            D = B
        ElseIf C <= A And C <= B Then
            D = C
        End If
        Return D
    End Function
    ''' <summary>
    ''' Only for names containing "topo". When Profundidade equals Al and Espessura equals Pr, but
    ''' Pr and Al differ from them, Pr and Al are swapped.
    ''' </summary>
    Sub SetDimSize(ByRef La As Single, ByRef Pr As Single, ByRef Al As Single, ByRef Largura As Single, ByRef Profundidade As Single, ByRef Espessura As Single, Optional bName As String = "", Optional CodPeca As String = "")
        If bName.Contains("topo") Then
            ' Example: Pr 18, Al 550, Profundidade 550 and Espessura 18 become Pr 550 and Al 18.
            If Pr <> Profundidade And Profundidade = Al And Al <> Espessura And Espessura = Pr Then
                Pr = Profundidade
                Al = Espessura
            End If
        End If

    End Sub
End Module
End Namespace
