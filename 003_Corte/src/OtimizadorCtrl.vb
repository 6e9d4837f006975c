Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' The optimiser's driver, as its caller (the budget reports) uses it: fill ListaPartes, put the
''' control on a form, call Processar, then read ListaPedacos and ListaCortes or show FrmPrw. Each
''' material of the pieces is optimised by one ProcessMaterialCtrl, one after the other; its results
''' join the global lists that FrmPreview reads. ProgressBar1 and lbPercent show the progress.
''' </summary>
Public Class OtimizadorCtrl

    Public ListaPartes As New List(Of Lista)
    Public ListaChapas As New List(Of Chapa)
    Public ListaPedacos As New List(Of Pedaco)
    Public ListaCortes As New List(Of Corte)
    Public ListaFitas As New List(Of Borda)
    ''' <summary>The optimisation of each material, by material code, with its totals.</summary>
    Public Processos As New Dictionary(Of String, ProcessMaterialCtrl)
    Public FrmPrw As FrmPreview

    ''' <summary>
    ''' Optimises ListaPartes with the materials, machine and settings of the database behind
    ''' conexao. Selecionar shows FrmRefilarMateriais first, to choose the materials to optimise and
    ''' to trim; Visualizar shows the preview at the end. FrmPrw is built either way.
    ''' </summary>
    Public Sub Processar(conexao As SqlConnection, Selecionar As Boolean, Visualizar As Boolean)
        conexão = conexao
        ' The optimising threads report through Invoke, so the handles are made here, on the
        ' thread that waits for them.
        CreateControl()
        Dim h As IntPtr = ProgressBar1.Handle
        h = lbPercent.Handle

        xListaMateriais = New List(Of Material)
        xListaFitas = New List(Of Borda)
        xListaSobras = New List(Of Sobra)
        xListaChapas = New List(Of Chapa)
        xListaPedacos = New List(Of Pedaco)
        xListaCortes = New List(Of Corte)
        xListaPecas = New List(Of Lista)
        xIDsViewers = New List(Of Chapa)
        ListaPecasOrder = New List(Of Lista)
        xColagem = New Colagem
        ListaChapas = New List(Of Chapa)
        ListaPedacos = New List(Of Pedaco)
        ListaCortes = New List(Of Corte)
        ListaFitas = New List(Of Borda)
        Processos = New Dictionary(Of String, ProcessMaterialCtrl)

        ' Machine and cut settings, then the Parametros values the plans, prints and labels use.
        Maqatual = GetMaquina()
        CarregarParametros()

        ' The pieces, with their materials and the edge bands they use.
        For Each pt As Lista In ListaPartes
            If pt.QuantidadeLista = 0 Then pt.QuantidadeLista = pt.Quantidade
            xListaPecas.Add(pt)
            SetMat(Trim(pt.Codigo))
            For Each fita As String In {pt.BordaS, pt.BordaI, pt.BordaE, pt.BordaD}
                If Trim(fita) <> "" Then SetMat(Trim(fita))
            Next
        Next

        ' Only sheet materials are cut; a band or any other type keeps its pieces out.
        Dim mats As List(Of Material) = xListaMateriais.FindAll(Function(m) ListaPartes.Exists(Function(pt) Trim(pt.Codigo) = m.Codigo) And (m.Tipo = 0 Or m.Tipo = 1 Or m.Tipo = 2 Or m.Tipo = 26 Or m.Tipo = 27 Or m.Tipo = 28 Or (m.Tipo >= Material.Tipos.Faqueada And m.Tipo <= Material.Tipos.BeRusticoL)))
        For Each m As Material In mats
            m.Otimizado = True
        Next
        If Selecionar Then SelecionarMateriais(mats)

        Dim maxId As Integer = 0
        For Each pt As Lista In xListaPecas
            pt.Codigo = Trim(pt.Codigo)
            If pt.Id > maxId Then maxId = pt.Id
        Next
        CriarCores(maxId)

        For Each m As Material In mats
            If m.Otimizado Then OtimizarMaterial(m)
        Next

        xListaPecas = New List(Of Lista)(ListaPartes)
        xListaChapas = ListaChapas
        xListaPedacos = ListaPedacos
        xListaCortes = ListaCortes
        xListaFitas = ListaFitas
        ListaPecasOrder = xListaPecas.OrderBy(Function(x) x.Id).ToList

        lbPercent.Text = "100 % Processado..."
        ProgressBar1.Value = 100

        FrmPrw = New FrmPreview
        FrmPrw.Otimizador = Me
        If Visualizar Then FrmPrw.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the material's ProcessMaterialCtrl on its thread and waits for it, then adds its
    ''' sheets, pieces, cuts, bands and gluing to this control's lists. Plan, piece and cut numbers
    ''' continue from the materials before, and the pieces' cut lists follow their cuts.
    ''' </summary>
    Private Sub OtimizarMaterial(m As Material)
        Dim indMat As Integer = xListaMateriais.IndexOf(m)
        OtiPrss = 0
        OtiPercent = 0
        OtiProgress = 0
        ' The candidates search the piece list by size only, so it holds this material's pieces.
        xListaPecas = ListaPartes.FindAll(Function(pt) pt.Codigo = m.Codigo)
        Dim pm As New ProcessMaterialCtrl(0, indMat, Me)
        Processos(m.Codigo) = pm
        pm.Trd.Start()
        Do While Not pm.Finalizado And pm.Trd.IsAlive
            ' A message of our own keeps Mono's queue turning, so the thread's Invoke calls run.
            BeginInvoke(New MethodInvoker(AddressOf Update))
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        pm.Trd.Join()

        Dim offPlano As Integer = If(ListaChapas.Count > 0, ListaChapas.Max(Function(c) c.Plano) + 1, 0)
        Dim offPedaco As Integer = If(ListaPedacos.Count > 0, ListaPedacos.Max(Function(c) c.Index), 0)
        Dim offCorte As Integer = If(ListaCortes.Count > 0, ListaCortes.Max(Function(c) c.Index), 0)

        For Each ch As Chapa In pm.ListaChapas.FindAll(Function(c) c.Codigo = m.Codigo)
            ch.Plano += offPlano
            ListaChapas.Add(ch)
        Next
        For Each pe As Pedaco In pm.ListaPedacos.FindAll(Function(c) c.Codigo = m.Codigo)
            pe.Plano += offPlano
            pe.Index += offPedaco
            If Trim(pe.Cortes) <> "" Then
                pe.Cortes = String.Join(";", pe.Cortes.Split(";"c).Select(Function(n) If(IsNumeric(n), CStr(CInt(n) + offCorte), n)))
            End If
            ListaPedacos.Add(pe)
        Next
        For Each co As Corte In pm.ListaCortes.FindAll(Function(c) c.Codigo = m.Codigo)
            co.Plano += offPlano
            co.Index += offCorte
            ListaCortes.Add(co)
        Next
        For Each bo As Borda In pm.ListaFitas
            If bo.Quantidade = 0 Then Continue For
            Dim f As Borda = ListaFitas.Find(Function(c) c.Codigo = bo.Codigo)
            If IsNothing(f) Then
                ListaFitas.Add(bo)
            Else
                f.Quantidade += bo.Quantidade
            End If
        Next
        xColagem.Quantidade += pm.MyColagem.Quantidade
        xColagem.Medida += pm.MyColagem.Medida
        ' The offcut stock left by this material is the stock the next ones take from.
        xListaSobras = pm.ListaSobras
    End Sub

    ''' <summary>
    ''' Shows the materials in FrmRefilarMateriais, all marked to optimise and to trim, and takes
    ''' back the marks when it closes with Next.
    ''' </summary>
    Private Sub SelecionarMateriais(mats As List(Of Material))
        Dim frm As New FrmRefilarMateriais
        For Each m As Material In mats
            frm.DtvSobras.Rows.Add(1, If(m.Tipo >= Material.Tipos.Faqueada And m.Tipo <= Material.Tipos.BeRusticoL, 0, 1), m.Codigo, m.Descricao, m.Base, m.Altura, m.Base - RX, m.Altura - RY)
        Next
        If frm.ShowDialog() = DialogResult.OK Then
            For Each row As DataGridViewRow In frm.DtvSobras.Rows
                Dim m As Material = mats.Find(Function(x) x.Codigo = row.Cells(2).Value)
                If Not IsNothing(m) Then
                    m.Otimizado = (row.Cells(0).Value = 1)
                    m.Refilar = (row.Cells(1).Value = 1)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The piece palette: sbrush(0) for offcuts and free areas, then one brush per piece Id + 1.
    ''' </summary>
    Private Sub CriarCores(maxId As Integer)
        Dim cores() As Color = {Color.LightSkyBlue, Color.LightGreen, Color.Khaki, Color.LightSalmon, Color.Plum, Color.PaleTurquoise, Color.Wheat, Color.LightPink, Color.PaleGreen, Color.LightSteelBlue}
        ReDim sbrush(maxId + 1)
        sbrush(0) = New SolidBrush(Color.Gainsboro)
        For k As Integer = 1 To maxId + 1
            sbrush(k) = New SolidBrush(cores(k Mod cores.Length))
        Next
    End Sub

    ''' <summary>
    ''' Reads the Parametros values of the plans, the prices of cuts and gluing, the prints and the
    ''' labels into the globals. A missing or non-numeric key leaves the global as it is.
    ''' </summary>
    Private Sub CarregarParametros()
        Dim ds As DataSet = ConfigDS()
        For Each dr As DataRow In ds.Tables("config").Rows
            Dim valor As String = Trim(dr(2).ToString)
            Dim n As Integer = 0
            Dim numero As Boolean = Integer.TryParse(valor, n)
            Select Case Trim(dr(0).ToString)
                Case "cobrarscorte" : If numero Then cobrarscorte = n
                Case "cobrarrefilo" : If numero Then cobrarrefilo = n
                Case "tiposcorte" : If numero Then tiposcorte = n
                Case "valorscorte" : If IsNumeric(valor) Then valorscorte = CSng(valor.Replace(".", SepDecimalNum))
                Case "cobrarscolagem" : If numero Then cobrarscolagem = n
                Case "tiposcolagem" : If numero Then tiposcolagem = n
                Case "valorscolagem" : If valor <> "" Then valorscolagem = valor.Replace(".", SepDecimalNum)
                Case "somardespcol" : If numero Then somardespcol = n
                Case "sombrearplano" : If numero Then sombrearplano = n
                Case "preenchersob" : If numero Then preenchersob = n
                Case "estiloborda" : If numero Then estiloborda = n
                Case "printlocal" : If numero Then printlocal = n
                Case "etiqadic" : If numero Then etiqadic = n
                Case "etiqadicqtd" : If numero Then etiqadicqtd = n
                Case "codebardig" : If numero Then codebardig = n
                Case "printsobras" : If numero Then printsobras = (n = 1)
            End Select
        Next
    End Sub

End Class
