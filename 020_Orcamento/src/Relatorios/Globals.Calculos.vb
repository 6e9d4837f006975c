Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Relatorios
Partial Module Globals

    ''' <summary>
    ''' The model-space blocks and solids that the walk in Atualizando visits; only the count is
    ''' used, as the progress total. MAIN_TRANS and MODEL_SPACE must be open.
    ''' </summary>
    Function GetParticularEntities() As List(Of ObjectId)
        Dim lista As New List(Of ObjectId)
        For Each id As ObjectId In MODEL_SPACE
            Dim nome As String = id.ObjectClass.DxfName.ToUpper
            If nome = "INSERT" Or nome = "3DSOLID" Then lista.Add(id)
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Shows the piece's panel material Ch on the entity's layer, with an "H" variant for a rotated
    ''' grain (rota = 1), creating the drawing material from ListaMateriais when it is missing.
    ''' MAIN_TRANS must be open; the other arguments are the piece data as read from the drawing.
    ''' </summary>
    Sub AplicaMatUpdate(ByVal Modulo As String, ByVal CodPeca As String, ByVal Tabela As String, ByVal Ch As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal Fin As String, ByVal Fex As String, ByVal outros As String, ByVal rota As Integer, ByVal flagMat As String, ByVal RevBordas As String, ByVal descriPeca As String, ByVal Borda2 As String, ByVal travess As String, ByVal pux As String, ByVal pospux As String, ByVal qtdtravess As String, ByVal Largura As Single, ByVal Profundidade As Single, ByVal Espessura As Single, ByRef ent As Entity)
        If Trim(Ch) = "" Then Exit Sub
        Dim mat As Materiais = ListaMateriais.Find(Function(x) x.Codigo = Trim(Ch))
        If IsNothing(mat) Then Exit Sub
        Dim nome As String = mat.Codigo & If(rota = 1, "H", "")
        If Not MATDICTIONARY.Contains(nome) Then
            Dim nova As New Material With {.Name = nome, .Description = mat.Descricao}
            MATDICTIONARY.UpgradeOpen()
            MATDICTIONARY.SetAt(nome, nova)
            MAIN_TRANS.AddNewlyCreatedDBObject(nova, True)
        End If
        Dim layerTable As LayerTable = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForRead)
        If layerTable.Has(ent.Layer) Then
            Dim lay As LayerTableRecord = MAIN_TRANS.GetObject(layerTable.Item(ent.Layer), OpenMode.ForWrite)
            lay.MaterialId = MATDICTIONARY.GetAt(nome)
        End If
    End Sub

    ''' <summary>
    ''' Returns the name of the first group among the entity's persistent reactors, or "" when it
    ''' belongs to none; grdescrip and grr receive its description and the group. MAIN_TRANS must be
    ''' open.
    ''' </summary>
    Function FindGroup(ent As Entity, db As Database, ByRef grdescrip As String, ByRef grr As Group) As String
        For Each id As ObjectId In ent.GetPersistentReactorIds()
            Dim obj As DBObject = MAIN_TRANS.GetObject(id, OpenMode.ForWrite)
            If TypeOf obj Is Group Then
                grr = CType(obj, Group)
                grdescrip = grr.Description
                Return grr.Name
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Looks up the drawer slide of type cod and length tam (cm; the catalogue Base is in mm) in
    ''' Materiais: its code, description and price, one unit. A missing slide is reported once per
    ''' run (OpCorr) and leaves the outputs as they were.
    ''' </summary>
    Sub GetCorredica(cod As String, tam As Single, ByRef codCorr As String, ByRef descrCorr As String, ByRef valCorr As Single, ByRef qtdCorr As Single, ByRef valTotal As Single)
        Dim cmd As New SqlCommand("SELECT * FROM Materiais WHERE mat1=@cod AND Base=@base", conexão)
        cmd.Parameters.AddWithValue("@cod", If(cod, ""))
        cmd.Parameters.AddWithValue("@base", tam * 10)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(ds, "Materiais")
        If ds.Tables("Materiais").Rows.Count > 0 Then
            Dim dr As DataRow = ds.Tables("Materiais").Rows(0)
            codCorr = Trim(dr(0))
            descrCorr = Trim(If(IsDBNull(dr(1)), "", dr(1)))
            valCorr = If(IsDBNull(dr(8)), 0, dr(8))
            qtdCorr = 1
            valTotal = valCorr * qtdCorr
        ElseIf OpCorr = False Then
            OpCorr = True
            MsgBox("Corrediça não encontrada no Cadastro! " & vbCr & "Tipo: " & cod & vbCr & "Tamanho: " & tam * 10, vbExclamation, "Atenção")
        End If
    End Sub

    ''' <summary>
    ''' The door type of model codigo in ListaTiposPortas (0 for a plain or unknown door). For a
    ''' special door (type not 0) descri receives its description and VPorta its price per m².
    ''' </summary>
    Function GetTipoPorta(codigo As String, ByRef descri As String) As Integer
        If Trim(codigo) = "" Or IsNothing(ListaTiposPortas) Then Return 0
        Dim porta As TiposPortas = ListaTiposPortas.Find(Function(p) Trim(p.Codigo) = Trim(codigo))
        If IsNothing(porta) Then Return 0
        If porta.Tipo <> 0 Then
            descri = porta.Descricao
            VPorta = porta.Valor
        End If
        Return porta.Tipo
    End Function

    ''' <summary>
    ''' Reads material codigo from Materiais (columns by position, as the catalogue lays them out)
    ''' into the outputs. Returns False, with the outputs cleared, when there is no such row.
    ''' </summary>
    Function GetMaterial(codigo As String, ByRef descri As String, ByRef texmat As String, ByRef refr As Single, ByRef refl As Single, ByRef opac As Single, ByRef clr As Integer, ByRef Base As Single, ByRef altu As Single, ByRef esp As Single, ByRef tipo As Integer, ByRef valor As Single, ByRef link1 As String, ByRef link2 As String, ByRef link3 As String, ByRef aa As Single, ByRef bb As Single, ByRef cc As Single, ByRef dd As Single, ByRef ee As Single, ByRef ff As Single, ByRef gg As Single, ByRef hh As Single, ByRef ii As Single, ByRef jj As Single, ByRef kk As Single, ByRef ll As Single, ByRef mm As Single, ByRef nn As Single, ByRef oo As Single, ByRef pp As Single, ByRef qq As Single, ByRef rr As Single, ByRef ss As Single, ByRef tt As Single, ByRef uu As Single, ByRef vv As Single, ByRef ww As Single, ByRef xx As Single, ByRef yy As Single, ByRef zz As Single, ByRef cod2 As String, ByRef tipocalc As Integer, ByRef desp As Single, ByRef mark As Single, ByRef basmin As Single, ByRef altmin As Single, ByRef aum As Single, ByRef veio As Integer) As Boolean
        descri = "" : texmat = "" : cod2 = "" : link1 = "" : link2 = "" : link3 = ""
        refr = 0 : refl = 0 : opac = 0 : clr = 0 : Base = 0 : altu = 0 : esp = 0 : tipo = 0 : valor = 0
        tipocalc = 0 : desp = 0 : mark = 0 : basmin = 0 : altmin = 0 : aum = 0 : veio = 0
        Dim cmd As New SqlCommand("SELECT * FROM Materiais WHERE LTRIM(RTRIM(Codigo))=@codigo", conexão)
        cmd.Parameters.AddWithValue("@codigo", Trim(codigo))
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(ds, "Materiais")
        If ds.Tables("Materiais").Rows.Count = 0 Then Return False
        Dim r As DataRow = ds.Tables("Materiais").Rows(0)
        Dim num = Function(i As Integer) As Single
                      Return If(IsDBNull(r(i)) OrElse Trim(r(i).ToString) = "", 0, CSng(r(i)))
                  End Function
        Dim txt = Function(i As Integer) As String
                      Return If(IsDBNull(r(i)), "", Trim(r(i).ToString))
                  End Function
        descri = txt(1) : tipo = num(4) : valor = num(5) : desp = num(6) : mark = num(7) : tipocalc = num(9)
        Base = num(10) : altu = num(11) : esp = num(12) : aum = num(13) : veio = num(15) : cod2 = txt(16)
        basmin = num(18) : altmin = num(19) : clr = num(21) : refr = num(26) : refl = num(27) : opac = num(28)
        If txt(14) <> "" Then texmat = filetex & "\" & txt(14)
        link1 = txt(64) : link2 = txt(65) : link3 = txt(66)
        aa = num(37) : bb = num(38) : cc = num(39) : dd = num(40) : ee = num(41) : ff = num(42) : gg = num(43)
        hh = num(44) : ii = num(45) : jj = num(46) : kk = num(47) : ll = num(48) : mm = num(49) : nn = num(50)
        oo = num(51) : pp = num(52) : qq = num(53) : rr = num(54) : ss = num(55) : tt = num(56) : uu = num(57)
        vv = num(58) : ww = num(59) : xx = num(60) : yy = num(61) : zz = num(62)
        Return True
    End Function

    ''' <summary>
    ''' valor percent of valorOrig: CalcDesp(250, 1) is 2.5.
    ''' </summary>
    Function CalcDesp(valorOrig As Double, valor As Double) As Double
        Return CalcPercentual(valorOrig, valor)
    End Function

    ''' <summary>
    ''' taxa percent of valor: CalcPercentual(1000, 5) is 50.
    ''' </summary>
    Function CalcPercentual(valor As Double, taxa As Double) As Double
        Return valor * taxa / 100
    End Function

    ''' <summary>
    ''' The categorias factor (mat_0 to mat_28) of a material type; 1 for any other type.
    ''' </summary>
    Function FatorCategoria(tipo As Integer) As Single
        Dim fatores() As Single = {mat_0, mat_1, mat_2, mat_3, mat_4, mat_5, mat_6, mat_7, mat_8, mat_9, mat_10, mat_11, mat_12, mat_13, mat_14, mat_15, mat_16, mat_17, mat_18, mat_19, mat_20, mat_21, mat_22, mat_23, mat_24, mat_25, mat_26, mat_27, mat_28}
        Return If(tipo >= 0 And tipo < fatores.Length, fatores(tipo), 1)
    End Function

    ''' <summary>
    ''' Records qtd units (of unidade) of material mat on the module: usage on the material, one
    ''' component row per code, and the value (with its categorias factor under tipocalc 0 or 1)
    ''' added to valor.
    ''' </summary>
    Private Sub SomaItem(ByRef Modulo As Modulos, mat As Materiais, qtd As Single, unidade As String, ByRef valor As Single)
        Dim custo As Single = mat.Valor * qtd
        mat.QtdUtilizada += qtd
        mat.QtdPercent = mat.QtdUtilizada
        mat.ValorUtilizado += custo
        valor += custo * If(tipocalc = 0 Or tipocalc = 1, FatorCategoria(mat.Tipo), 1)
        Dim comp As Componentes = Modulo.ListaComponentes.Find(Function(c) c.CodMat = mat.Codigo)
        If IsNothing(comp) Then
            comp = New Componentes With {.Index = Modulo.ListaComponentes.Count, .CodModulo = Modulo.Codigo, .CodMat = mat.Codigo,
                                         .CodMat2 = Trim(mat.Codigo2), .DescriMat = mat.Descricao, .Unidades = unidade, .Tipo = mat.Tipo}
            Modulo.ListaComponentes.Add(comp)
        End If
        comp.Quantidade += qtd
        comp.Valor += custo
    End Sub

    ''' <summary>
    ''' Glue for an edge tape or a coating. The glue is the related material (MateriaisRelacoes) of
    ''' type 23 (Colas); its Qt is the amount per m² glued. The glued area is a by b in the piece's
    ''' units (tipoexp), with desp added: metres of length for a tape (types 3 to 8), a margin on
    ''' each side for a coating. Example: a 22 mm tape on 700 mm plus 0.07 m with Qt 0.2 and a glue
    ''' Valor of 30 costs 0.022 * 0.77 * 0.2 * 30 = 0.10.
    ''' </summary>
    Sub SomaCola(ByRef Modulo As Modulos, mat As Materiais, a As Single, b As Single, ByRef valor As Single, desp As Single)
        If IsNothing(ListaRelacoes) Then Exit Sub
        Dim divisor As Single = If(tipoexp = "cm", 100, 1000)
        Dim area As Single
        If mat.Tipo >= 3 And mat.Tipo <= 8 Then
            area = (a / 1000) * (b / divisor + desp)
        Else
            area = ((a + desp) / divisor) * ((b + desp) / divisor)
        End If
        For Each rel As MateriaisRelacoes In ListaRelacoes.FindAll(Function(r) Trim(r.Material) = Trim(mat.Codigo) And r.Qt > 0)
            SetMat(Trim(rel.Relacao))
            Dim cola As Materiais = ListaMateriais.Find(Function(m) m.Codigo = Trim(rel.Relacao))
            If Not IsNothing(cola) AndAlso cola.Tipo = 23 Then SomaItem(Modulo, cola, area * rel.Qt, "(Unidades)", valor)
        Next
    End Sub

    ''' <summary>
    ''' The materials that go with one use of mat (its Relacoes, loaded by SetMat): Qt units of each,
    ''' priced at its Valor, added to the module and to valorAcc.
    ''' </summary>
    Sub SomaRelacoes(ByRef Modulo As Modulos, mat As Materiais, ByRef valorAcc As Single)
        For Each rel As MateriaisRelacoes In mat.Relacoes
            Dim item As Materiais = ListaMateriais.Find(Function(m) m.Codigo = Trim(rel.Relacao))
            If Not IsNothing(item) Then SomaItem(Modulo, item, rel.Qt, "(Unidades)", valorAcc)
        Next
    End Sub

    ''' <summary>
    ''' Prices the services from the quantities SomaValores and Atualizando gathered, each only when
    ''' it is charged: cutting (cobrarscorte; by metres when tiposcorte = 1, else by cuts), gluing
    ''' (cobrarscolagem; by edges when tiposcolagem = 1, else by metres), machining
    ''' (cobrarsusinagem; by volume when tiposusinagem = 1, else by operations), fabrication hours
    ''' (tipocalc 0 or 4) and area (tipocalc 0 or 3). VerificarQtdMats, run next, works out the
    ''' project totals.
    ''' </summary>
    Sub SomaServicos()
        For Each s As Servicos In ListaServicos
            Select Case s.Tipo
                Case 0
                    s.ValorUtilizado = If(cobrarscorte = 1, s.Valor * If(tiposcorte = 1, s.QtdUtilizada2, s.QtdUtilizada), 0)
                Case 1
                    s.ValorUtilizado = If(cobrarscolagem = 1, s.Valor * If(tiposcolagem = 1, s.QtdUtilizada2, s.QtdUtilizada), 0)
                Case 2
                    s.ValorUtilizado = If(cobrarsusinagem = 1, s.Valor * If(tiposusinagem = 1, s.QtdUtilizada2, s.QtdUtilizada), 0)
                Case 3
                    s.ValorUtilizado = If(tipocalc = 0 Or tipocalc = 4, s.Valor * s.QtdUtilizada, 0)
                Case 4
                    s.ValorUtilizado = If(tipocalc = 0 Or tipocalc = 3, s.Valor * s.QtdUtilizada, 0)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The project totals: ValorTotal (= ValorFinal) is the sum of the modules' quantity times unit
    ''' value; commission, assembly, tax, RT, additional and labour are their Parametros percentages
    ''' of it; CustoTotal is what the materials and services cost. All rounded to cents.
    ''' </summary>
    Sub CalcularTotais()
        Dim total As Double = 0
        For Each m As Modulos In ListaModulos
            total += m.Quantidade * m.ValorTotal
        Next
        Dim custo As Double = ListaMateriais.Sum(Function(m) CDbl(m.ValorUtilizado)) + ListaServicos.Sum(Function(s) CDbl(s.ValorUtilizado))
        ValorTotal = Math.Round(total, 2)
        ValorFinal = ValorTotal
        Totalcomissao = Math.Round(CalcPercentual(total, comissao), 2)
        Totalmontagem = Math.Round(CalcPercentual(total, montagem), 2)
        Totalimposto = Math.Round(CalcPercentual(total, imposto), 2)
        Totalrt = Math.Round(CalcPercentual(total, rt), 2)
        Totaladicional = Math.Round(CalcPercentual(total, adicional), 2)
        Totalmaodeobra = Math.Round(CalcPercentual(total, maodeobra), 2)
        CustoTotal = Math.Round(custo, 2)
    End Sub

    ''' <summary>
    ''' Panels bought by the whole sheet (TipoCalculo 1) are charged in whole sheets: 2.3 sheets
    ''' used (QtdPercent keeps them) become 3, the 0.7 sheet extra is added to the material's cost and spread over the
    ''' modules' unit values, and the totals are worked out again.
    ''' </summary>
    Sub VerificarQtdMats()
        Dim extra As Single = 0
        For Each mat As Materiais In ListaMateriais
            If (mat.Tipo = 0 Or mat.Tipo = 1 Or mat.Tipo = 2) And mat.TipoCalculo = 1 And mat.QtdUtilizada > 0 Then
                Dim inteiras As Single = Math.Ceiling(mat.QtdUtilizada)
                Dim dif As Single = (inteiras - mat.QtdUtilizada) * mat.Valor
                mat.QtdUtilizada = inteiras
                mat.ValorUtilizado += dif
                extra += dif
            End If
        Next
        Dim unidades As Integer = ListaModulos.Sum(Function(m) m.Quantidade)
        If extra > 0 And unidades > 0 Then
            For Each m As Modulos In ListaModulos
                m.Valor += extra / unidades
                m.ValorTotal += extra / unidades
            Next
        End If
        CalcularTotais()
    End Sub

End Module
End Namespace
