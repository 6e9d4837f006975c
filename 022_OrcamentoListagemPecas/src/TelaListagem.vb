Imports System.IO
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' The parts listing of the current drawing (LTPP: StartTela; from the reports: tipo = 1 and
''' ShowDialog) and its export to exportar.txt (MEXP: StartExportar), which the cutting-list
''' exporters (ExportarListas, ExportCorteCerto, ExportarListasCP) read from the program folder.
''' Parts are the model space solids carrying DOMUS XData "Parte;Movel;Ch;Fex;Fin;F1;F2;F3;F4;
''' outros;;rota;flagMat;RevBordas;DescriPeca", as the other readers of the drawing take them,
''' and the door blocks, read as 020 reads them.
''' </summary>
Public Class TelaListagem
    ''' <summary>0 opens on the parts, 1 (report export) on the cutting list.</summary>
    Public tipo As Integer = 0
    Private carregado As Boolean = False

    Public Sub New()
        Me.New(Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument, New SqlConnection(ConnString))
    End Sub

    Public Sub New(ByRef docu As Document, ByRef conexao As SqlConnection)
        InitializeComponent()
        doc = docu
        ed = doc.Editor
        db = doc.Database
        conexão = conexao
        export = LCase(GetConfig("expmed"))
        ListaPecas = New List(Of Lista)
        ListaPecasCorte = New List(Of ListaCorte)
        ListaChapas = New List(Of Chapa)
        ListaBordas = New List(Of Borda)
        ListaRevestimentos = New List(Of Revestimento)
    End Sub

    Public Sub StartTela()
        Carregar()
        Me.ShowDialog()
    End Sub

    Public Sub StartExportar()
        Carregar()
        Dim arquivo As String = Exportar()
        If ListaPecasCorte.Count = 0 Then
            ed.WriteMessage(vbLf & "Nenhuma peça para exportar." & vbLf)
        Else
            ed.WriteMessage(vbLf & ListaPecasCorte.Count & " itens exportados para " & arquivo & vbLf)
        End If
    End Sub

    ''' <summary>Reads the drawing's parts into ListaPecas and merges them into ListaPecasCorte.</summary>
    Public Sub Carregar()
        ListaPecas.Clear()
        ListaPecasCorte.Clear()
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim espaco As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForRead)
            For Each id As ObjectId In espaco
                Dim ent As Entity = tr.GetObject(id, OpenMode.ForRead)
                If TypeOf ent Is Solid3d OrElse TypeOf ent Is BlockReference Then
                    Dim peca As Lista = LerPeca(ent)
                    If Not IsNothing(peca) Then
                        peca.Index = ListaPecas.Count
                        ListaPecas.Add(peca)
                    End If
                End If
            Next
            tr.Commit()
        End Using
        MontarCorte()
        carregado = True
    End Sub

    Private Function LerPeca(ent As Entity) As Lista
        If IsNothing(ent.XData) Then Return Nothing
        ' A door block, as 020 reads it: named np... or fre..., or NOME np...; its code (or
        ' "code;module") in CODIGO, its sizes in LARGURA, PROFUNDIDADE and ALTURA, and its data in
        ' DOMUS_ORCA_NOME: the DOMUS fields without Movel.
        Dim blk As BlockReference = TryCast(ent, BlockReference)
        Dim at As New Dictionary(Of String, String)
        If Not IsNothing(blk) Then
            For Each aid As ObjectId In blk.AttributeCollection
                Dim ar As AttributeReference = aid.GetObject(OpenMode.ForRead)
                at(UCase(ar.Tag)) = ar.TextString
            Next
            If Not {"NOME", "CODIGO", "LARGURA", "ALTURA", "PROFUNDIDADE"}.All(Function(t) at.ContainsKey(t)) OrElse at("CODIGO") = "" OrElse at("NOME").Length < 3 Then Return Nothing
            If Not (blk.Name.StartsWith("np") OrElse blk.Name.StartsWith("fre") OrElse at("NOME").StartsWith("np")) Then Return Nothing
        End If
        Dim dados As String = Nothing
        Dim domus As Boolean = False
        For Each tv As TypedValue In ent.XData
            If tv.TypeCode = 1001 Then
                domus = (Trim(CStr(tv.Value)) = If(IsNothing(blk), "DOMUS", "DOMUS_ORCA_NOME"))
            ElseIf tv.TypeCode = 1000 AndAlso domus AndAlso IsNothing(dados) Then
                dados = CStr(tv.Value)
            End If
        Next
        If IsNothing(dados) Then Return Nothing
        Dim f() As String = Split(dados, ";")
        If Not IsNothing(blk) Then
            Dim cod() As String = Split(at("CODIGO"), ";")
            f = {cod(0), If(cod.Length > 1, cod(1), at("NOME"))}.Concat(f.Skip(1)).ToArray
        End If
        Dim parte As String = Campo(f, 0)
        ' Worktops and backsplashes are not cut from sheets; a one-field value names no module.
        If f.Length < 2 OrElse LCase(parte) = "tampo" OrElse LCase(parte) = "espelho" Then Return Nothing
        If IsNothing(blk) AndAlso Not ent.Bounds.HasValue Then Return Nothing

        ' The smallest extent is the thickness; the other two, in X, Y, Z order, are base and height.
        Dim dx As Double, dy As Double, dz As Double
        If IsNothing(blk) Then
            Dim mn = ent.Bounds.Value.MinPoint
            Dim mx = ent.Bounds.Value.MaxPoint
            dx = Math.Abs(mx.X - mn.X) : dy = Math.Abs(mx.Y - mn.Y) : dz = Math.Abs(mx.Z - mn.Z)
        Else
            dx = Math.Abs(CDbl(at("LARGURA"))) : dy = Math.Abs(CDbl(at("PROFUNDIDADE"))) : dz = Math.Abs(CDbl(at("ALTURA")))
        End If
        Dim b As Double, a As Double, e As Double
        If dx <= dy And dx <= dz Then
            e = dx : b = dy : a = dz
        ElseIf dy <= dx And dy <= dz Then
            e = dy : b = dx : a = dz
        Else
            e = dz : b = dx : a = dy
        End If
        ' The drawing is in centimetres; the listing is in the export unit (Parametros expmed).
        Dim fator As Double = If(export = "cm", 1, 10)

        Dim modulo As String = If(Campo(f, 1) = "", "IRREGULAR", Campo(f, 1))
        Dim peca As New Lista
        With peca
            .Id = ent.Handle.ToString
            .Modulo = modulo
            .Peca = parte
            .Descricao = If(Campo(f, 14) <> "", Campo(f, 14), GetNomePeca(parte, GetTipoMovel(modulo)))
            .Quantidade = 1
            .Rotaciona = Val(Campo(f, 11))
            .Base = Math.Round(b * fator, 1)
            .Altura = Math.Round(a * fator, 1)
            .Espessura = Math.Round(e * fator, 1)
            .Chapa = Campo(f, 2)
            .Revex = Campo(f, 3)
            .Revin = Campo(f, 4)
            .BordaS = Campo(f, 5)
            .BordaI = Campo(f, 6)
            .BordaE = Campo(f, 7)
            .BordaD = Campo(f, 8)
            .RevBordas = Val(Campo(f, 13))
            .CodigoBarra = .Id
        End With

        ' Material data comes through mGlobal's caches, each code read from Materiais once.
        If peca.Chapa <> "" AndAlso Not GetCodigo1(peca.Chapa) Then SetCodigo1(peca.Chapa)
        For Each bd As String In {peca.BordaS, peca.BordaI, peca.BordaE, peca.BordaD}
            If bd <> "" AndAlso Not GetCodigo2(bd) Then SetCodigo2(bd)
        Next
        For Each rv As String In {peca.Revex, peca.Revin}
            If rv <> "" AndAlso Not GetCodigo3(rv) Then SetCodigo3(rv)
        Next
        peca.Imagem = GetValorTex1(peca.Chapa)
        Return peca
    End Function

    Private Shared Function Campo(f() As String, i As Integer) As String
        Return If(i < f.Length, Trim(f(i)).Replace(vbLf, ""), "")
    End Function

    ''' <summary>
    ''' Cut sizes: the base loses the left and right bands, the height the top and bottom ones (only
    ''' bands of type 3 have a thickness), the thickness gains the coverings. A part with rota = 1
    ''' turns: sizes and edges swap. Equal rows are merged; Rotaciona is 1 for sheets with no grain.
    ''' </summary>
    Private Sub MontarCorte()
        For Each p As Lista In ListaPecas
            Dim base As Single = Math.Round(p.Base - GetValor2(p.BordaE) - GetValor2(p.BordaD), 1)
            Dim altura As Single = Math.Round(p.Altura - GetValor2(p.BordaS) - GetValor2(p.BordaI), 1)
            Dim esp As Single = Math.Round(p.Espessura + GetValor3(p.Revex) + GetValor3(p.Revin), 1)
            Dim bs As String = p.BordaS, bi As String = p.BordaI, be As String = p.BordaE, bdir As String = p.BordaD
            If p.Rotaciona = 1 Then
                Dim t As Single = base : base = altura : altura = t
                bs = p.BordaE : bi = p.BordaD : be = p.BordaS : bdir = p.BordaI
            End If
            Dim igual As ListaCorte = ListaPecasCorte.Find(Function(c) c.Descricao = p.Descricao AndAlso c.Chapa = p.Chapa AndAlso c.Base = base AndAlso c.Altura = altura AndAlso c.Espessura = esp AndAlso c.BordaS = bs AndAlso c.BordaI = bi AndAlso c.BordaE = be AndAlso c.BordaD = bdir)
            If IsNothing(igual) Then
                ListaPecasCorte.Add(New ListaCorte With {.Index = ListaPecasCorte.Count, .Chapa = p.Chapa, .Descricao = p.Descricao, .Quantidade = p.Quantidade,
                                    .Base = base, .Altura = altura, .Espessura = esp, .BordaS = bs, .BordaI = bi, .BordaE = be, .BordaD = bdir,
                                    .Rotaciona = GetValor1(p.Chapa), .Modulos = p.Modulo})
            Else
                igual.Quantidade += p.Quantidade
                If Not Split(igual.Modulos, "/").Contains(p.Modulo) Then igual.Modulos &= "/" & p.Modulo
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the cutting list to exportar.txt in the program folder, one CR LF line per row, tab
    ''' separated: 0 quantity, 1 base, 2 height, 3 sheet-thickness ("MDF15-15.5"), 4 description,
    ''' 5 rotate (1 = no grain), 6-9 edges left, top, right, bottom, 10 modules. Returns the path.
    ''' </summary>
    Public Function Exportar() As String
        Dim arquivo As String = mpath & "exportar.txt"
        Using sw As New StreamWriter(arquivo, False)
            ' The readers split lines on CR, so CR LF is written whatever the platform.
            sw.NewLine = vbCrLf
            For Each c As ListaCorte In ListaPecasCorte
                sw.WriteLine(String.Join(vbTab, {c.Quantidade.ToString, Num(c.Base), Num(c.Altura), c.Chapa & "-" & Num(c.Espessura), c.Descricao,
                                                 c.Rotaciona.ToString, c.BordaE, c.BordaS, c.BordaD, c.BordaI, c.Modulos}))
            Next
        End Using
        Return arquivo
    End Function

    Private Shared Function Num(v As Single) As String
        Return v.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub TelaListagem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not carregado Then Carregar()
        PreencherGrades()
        TabControl1.SelectedIndex = If(tipo = 1, 1, 0)
    End Sub

    Private Sub PreencherGrades()
        DtvPecas.Rows.Clear()
        For Each p As Lista In ListaPecas
            DtvPecas.Rows.Add(p.Modulo, p.Peca, p.Descricao, p.Quantidade, p.Base, p.Altura, p.Espessura, p.Chapa, p.Revex, p.Revin, p.BordaS, p.BordaI, p.BordaE, p.BordaD)
        Next
        DtvCorte.Rows.Clear()
        For Each c As ListaCorte In ListaPecasCorte
            DtvCorte.Rows.Add(c.Quantidade, c.Descricao, c.Chapa, c.Base, c.Altura, c.Espessura, c.BordaS, c.BordaI, c.BordaE, c.BordaD, c.Rotaciona, c.Modulos)
        Next
        lbTotal.Text = ListaPecas.Count & " peças, " & ListaPecasCorte.Count & " itens de corte (" & If(export = "cm", "cm", "mm") & ")"
    End Sub

    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        Carregar()
        PreencherGrades()
    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        MsgBox("Listagem exportada:" & vbCrLf & Exportar(), MsgBoxStyle.Information)
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub
End Class
