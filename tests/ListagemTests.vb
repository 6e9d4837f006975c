Imports System.Data.SqlClient
Imports Document = Autodesk.AutoCAD.ApplicationServices.Document
Imports Orcamento.ListagemPecas

''' <summary>
''' 022 ListagemPecas: TelaListagem as 012's LTPP (StartTela) and MEXP (StartExportar) and 020's
''' report export (tipo = 1, ShowDialog) use it, on tests/data/listagem.dwg (modules balcao1 and
''' aereo1, drawn in cm) and a database with their materials (export unit mm).
''' </summary>
<TestFixture>
Public Class ListagemTests
    Private conn As SqlConnection
    Private doc As Document
    Private exportar As String

    <OneTimeSetUp>
    Public Sub Preparar()
        Dim dados = Path.Combine(Path.GetTempPath(), "listagem-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dados)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", dados)
        conn = New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        conn.Open()
        For Each m In {({"MDF15BR", "MDF Branco 15mm", 0, 15, 0}), ({"MDF15CARV", "MDF Carvalho 15mm", 0, 15, 1}), ({"HDF6BR", "HDF Branco 6mm", 1, 6, 0}),
                       ({"FITA22BR", "Fita branca 22mm", 3, 1, 0}), ({"LAMBR", "Laminado branco", 26, 0.8, 0})}
            Using cmd As New SqlCommand("INSERT INTO Materiais (Codigo,Descricao,Tipo,ModCalc,Espessura,Img,Veio) VALUES (@p0,@p1,@p2,0,@p3,'tex.jpg',@p4)", conn)
                For k = 0 To 4 : cmd.Parameters.AddWithValue("@p" & k, m(k)) : Next
                cmd.ExecuteNonQuery()
            End Using
        Next
        conn.Close()
        Dim f = Path.Combine(dados, "listagem.dwg")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "data", "listagem.dwg"), f)
        doc = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(f)
        exportar = Path.Combine(New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath, "exportar.txt")
    End Sub

    <OneTimeTearDown>
    Public Sub Limpar()
        File.Delete(exportar)
    End Sub

    ''' <summary>Shows the form modally, hands it to olhar once shown, then closes it.</summary>
    Private Shared Sub Mostrar(tela As Form, abrir As Action, olhar As Action)
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                If Not tela.Visible Then Return
                                tm.Stop()
                                olhar()
                                tela.Close()
                            End Sub
        tm.Start()
        abrir()
    End Sub

    Private Shared Function Linhas(g As DataGridView) As List(Of String)
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))).ToList
    End Function

    <Test>
    Public Sub StartTelaListaAsPecasDoDesenho()
        Dim tela As New TelaListagem(doc, conn)
        Dim pecas As List(Of String) = Nothing
        Mostrar(tela, AddressOf tela.StartTela, Sub() pecas = Linhas(CType(tela.Controls.Find("DtvPecas", True)(0), DataGridView)))
        ' Nine parts: the worktop is no sheet part and the line carries no part data.
        Assert.AreEqual(9, pecas.Count)
        Assert.AreEqual("balcao1|lateral|Lateral|1|550|720|15|MDF15BR|||FITA22BR|||", pecas(0))
        Assert.AreEqual("aereo1|prateleira|Prateleira|1|570|330|15|MDF15BR||||FITA22BR||", pecas(8))
    End Sub

    <Test>
    Public Sub StartExportarEscreveExportarTxt()
        File.Delete(exportar)
        Call New TelaListagem(doc, conn).StartExportar()
        Dim txt = File.ReadAllText(exportar)
        ' 013 and 014 split the file on CR and take ten tab-separated fields from each line.
        Dim linhas = txt.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.AreEqual(linhas.Length, txt.Split(vbCr).Length - 1)
        Assert.That(linhas.All(Function(l) l.Split(vbTab).Length >= 10))
        ' The door: cut size less its four 1 mm bands, thickness 15 plus the 0.8 laminate.
        Assert.Contains("1|598|703|MDF15BR-15.8|Porta de abrir|1|FITA22BR|FITA22BR|FITA22BR|FITA22BR|balcao1", linhas.Select(Function(l) l.Replace(vbTab, "|")).ToList)
    End Sub

    <Test>
    Public Sub StartExportarTiraQuebraDeLinhaDoNomeDaPeca()
        ' A part name stored with a Windows line break ends no line of exportar.txt.
        Dim nome = Sub(n As String)
                       conn.Open()
                       Using cmd As New SqlCommand("UPDATE Pecas SET NomePeca = @p0 WHERE LTRIM(RTRIM(tipo)) = 'INF' AND LTRIM(RTRIM(Peça)) = 'lateral'", conn)
                           cmd.Parameters.AddWithValue("@p0", n)
                           cmd.ExecuteNonQuery()
                       End Using
                       conn.Close()
                   End Sub
        nome("Lateral" & vbCrLf)
        Try
            Call New TelaListagem(doc, conn).StartExportar()
            Assert.That(File.ReadAllText(exportar).Replace(vbCrLf, ""), Does.Not.Contain(vbCr))
        Finally
            nome("Lateral")
        End Try
    End Sub

    <Test>
    Public Sub RelatoriosAbremComTipo1NaListaDeCorteJuntandoPecasIguais()
        Dim tela As New TelaListagem(doc, conn)
        tela.tipo = 1
        Dim aba As Integer = -1, corte As List(Of String) = Nothing
        Mostrar(tela, Sub() tela.ShowDialog(), Sub()
                                                 aba = CType(tela.Controls.Find("TabControl1", True)(0), TabControl).SelectedIndex
                                                 corte = Linhas(CType(tela.Controls.Find("DtvCorte", True)(0), DataGridView))
                                             End Sub)
        Assert.AreEqual(1, aba)
        Assert.AreEqual(6, corte.Count)
        ' The shelves of both modules are one cutting row; the grained oak sides may not turn.
        Assert.Contains("2|Prateleira|MDF15BR|570|329|15||FITA22BR|||1|balcao1/aereo1", corte)
        Assert.Contains("2|Lateral|MDF15CARV|350|699|15|FITA22BR||||0|aereo1", corte)
    End Sub
End Class
