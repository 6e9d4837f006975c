Imports System.Data.SqlClient
Imports Document = Autodesk.AutoCAD.ApplicationServices.Document
Imports Orcamento.Clientes

''' <summary>
''' 015 Clientes: the list 012's CCLI opens, FrmListaClientes(doc, conexão, Usuario), on a
''' database of three clients, driven through its toolbar, filter box and the client dialog.
''' </summary>
<TestFixture>
Public Class ClientesTests

    ''' <summary>
    ''' The list form is given this connection. Ler fills its tables through the same connection.
    ''' </summary>
    Private conn As SqlConnection
    Private doc As Document
    Private lista As FrmListaClientes

    ''' <summary>
    ''' Runs the steps in order, each on the modal form then on top once it has stayed there a tick.
    ''' A step is posted, not run in the tick, so the dialogs it opens get ticks of their own.
    ''' </summary>
    Private Class Roteiro
        ''' <summary>
        ''' Steps run in queue order. Each step receives the modal form it acts on.
        ''' </summary>
        Private ReadOnly passos As New Queue(Of Action(Of Form))
        ''' <summary>
        ''' The top modal form seen at the previous tick. A step runs only when the same form is on
        ''' top at two ticks in a row, so a dialog that has just opened gets a tick before it is
        ''' driven.
        ''' </summary>
        Private visto As Form
        ''' <summary>
        ''' True while a step is posted but has not started yet, so a tick in between cannot dequeue
        ''' a second step for the same form.
        ''' </summary>
        Private ocupado As Boolean
        Private WithEvents tm As New Timer With {.Interval = 350}
        Public Sub New(ParamArray p() As Action(Of Form))
            For Each x In p : passos.Enqueue(x) : Next
            ' Ticks keep arriving while the test's click is blocked inside a modal dialog, because
            ' the dialog's loop pumps messages on this thread.
            tm.Start()
        End Sub
        Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
            ' The last modal, visible entry in OpenForms is taken as the dialog to drive.
            Dim topo As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
            If ocupado OrElse topo Is Nothing OrElse passos.Count = 0 Then Return
            ' For example, the first tick that finds FrmCliente only records it and returns. The
            ' next tick, 350 ms later, finds it again and runs the step.
            If topo IsNot visto Then visto = topo : Return
            visto = Nothing
            Dim passo = passos.Dequeue()
            ' The timer is stopped as soon as the last step leaves the queue.
            If passos.Count = 0 Then tm.Stop()
            ocupado = True
            topo.BeginInvoke(New Action(Sub()
                                            ' This is cleared before the step runs. A step that
                                            ' opens a dialog does not return until that dialog
                                            ' closes, so clearing it afterwards would hold back
                                            ' every later step.
                                            ocupado = False
                                            passo(topo)
                                        End Sub))
        End Sub
    End Class

    ''' <summary>
    ''' Toolbar buttons are ToolStrip items, not controls, so they are looked up in the strip's
    ''' Items by name.
    ''' </summary>
    Private Shared Function Botao(f As Form, nome As String) As ToolStripButton
        Return CType(Ctl(Of ToolStrip)(f, "ToolStrip1").Items(nome), ToolStripButton)
    End Function

    ''' <summary>
    ''' Messages are pumped instead of sleeping outright, so timers, event handlers and painting on
    ''' this thread run during the wait.
    ''' </summary>
    Private Shared Sub Esperar(ms As Integer)
        Dim fim = Date.Now.AddMilliseconds(ms)
        While Date.Now < fim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Function Ler(sql As String, ParamArray p() As Object) As DataTable
        Dim t As New DataTable
        Using cmd As New SqlCommand(sql, conn)
            For k = 0 To p.Length - 1 : cmd.Parameters.AddWithValue("@p" & k, p(k)) : Next
            Call New SqlDataAdapter(cmd).Fill(t)
        End Using
        Return t
    End Function

    <SetUp>
    Public Sub Preparar()
        ' A GUID folder gives each test its own data folder, named in ORCAMENTO_DATA.
        Dim pasta = Path.Combine(Path.GetTempPath(), "clientes-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        Environment.SetEnvironmentVariable("ORCAMENTO_DATA", pasta)
        conn = New SqlConnection("Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True")
        conn.Open()
        ' Three clients with codes 1 to 3 are seeded, all registered by "ana". A new client
        ' therefore gets code 4, as the inclusion test expects.
        For Each c In {({"1", "ana", "Madeireira Sul Ltda", "Madeisul", "J. Souza", "11.222.333/0001-44", "123", "0", "Brasil"}),
                       ({"2", "ana", "Carlos Pereira", "", "", "123.456.789-00", "", "1", "Brasil"}),
                       ({"3", "ana", "Móveis Norte", "Norte", "L. Lima", "55.666.777/0001-88", "456", "0", "Brasil"})}
            Using cmd As New SqlCommand("INSERT INTO ClientesN VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)", conn)
                For k = 0 To 8 : cmd.Parameters.AddWithValue("@p" & k, c(k)) : Next
                cmd.ExecuteNonQuery()
            End Using
        Next
        ' Only client 3 gets an address. The edit and delete tests select that client.
        Using cmd As New SqlCommand("INSERT INTO Clientes_enderecos VALUES ('3','Principal','Rua A','10','','Centro','Manaus','AM','69000-000')", conn)
            cmd.ExecuteNonQuery()
        End Using
        ' The connection is closed before it is handed to the list.
        conn.Close()
        doc = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add("")
        lista = New FrmListaClientes(doc, conn, "ana")
        lista.Show()
        ' The list gets time to load and fill its grid before any test counts rows.
        Esperar(600)
    End Sub

    <TearDown>
    Public Sub Fechar()
        ' The forms are copied to a list first, because disposing a form removes it from OpenForms
        ' during the loop.
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
    End Sub

    <Test>
    Public Sub ListaFiltraAoDigitar()
        Dim grade = Ctl(Of DataGridView)(lista, "DtvClientes")
        ' The grid holds the three seeded clients.
        Assert.AreEqual(3, grade.Rows.Count)
        ' The filter is upper case while the name is mixed case, so a single row means the match
        ' ignores case.
        CType(Ctl(Of ToolStrip)(lista, "ToolStrip1").Items("TxtFiltro"), ToolStripTextBox).Text = "MADEI"
        Esperar(600)
        Assert.AreEqual(1, grade.Rows.Count)
        ' Column 2 of the grid holds the company name.
        Assert.AreEqual("Madeireira Sul Ltda", Trim(grade(2, 0).Value))
    End Sub

    <Test>
    Public Sub IncluiClienteComEnderecoEContato_EListaReabertaGuardaOUsuario()
        Dim respReaberta As String = Nothing
        ' The script fills and saves the new client, then presses btnAdd on the modal form on top.
        ' It reads lbResponsavel from the next dialog and cancels it, and finally closes whatever
        ' remains.
        Dim r As New Roteiro(
            Sub(f)
                Dim c = CType(f, FrmCliente)
                Ctl(Of TextBox)(c, "txtRazao").Text = "Ana Móveis"
                Ctl(Of CheckBox)(c, "chkJuridica").Checked = True
                Ctl(Of TextBox)(c, "txtCnpj").Text = "99.888.777/0001-66"
                Ctl(Of Button)(c, "btnAddEndereco").PerformClick()
                Dim enderecos = Ctl(Of DataGridView)(c, "DtvEnderecos")
                enderecos(1, 0).Value = "Av. Brasil" : enderecos(2, 0).Value = "500" : enderecos(5, 0).Value = "AM"
                enderecos(4, 0).Value = "Manaus"
                Ctl(Of Button)(c, "btnAddContato").PerformClick()
                Dim contatos = Ctl(Of DataGridView)(c, "DtvContatos")
                contatos(0, 0).Value = "Bia" : contatos(2, 0).Value = "9999-0000"
                Ctl(Of Button)(c, "btnSalvar").PerformClick()
            End Sub,
            Sub(f) Botao(f, "btnAdd").PerformClick(),
            Sub(f)
                respReaberta = Ctl(Of Label)(f, "lbResponsavel").Text
                f.DialogResult = DialogResult.Cancel
            End Sub,
            Sub(f) f.Close())
        ' This call blocks until the dialogs close while Roteiro drives them, so the queries below
        ' see the saved rows.
        Botao(lista, "btnAdd").PerformClick()

        Dim cli = Ler("SELECT * FROM ClientesN WHERE Codigo='4'")
        Assert.AreEqual("ana", Trim(cli.Rows(0)("RespCad")))
        Assert.AreEqual("Ana Móveis", Trim(cli.Rows(0)("NomeEmpresa")))
        ' A checked chkJuridica is stored as Tipo "0", like the seeded companies.
        Assert.AreEqual("0", Trim(cli.Rows(0)("Tipo")))
        Dim ends = Ler("SELECT * FROM Clientes_enderecos WHERE Codigo='4'")
        Assert.AreEqual("Av. Brasil|Manaus|AM", Trim(ends.Rows(0)("Endereco")) & "|" & Trim(ends.Rows(0)("Cidade")) & "|" & Trim(ends.Rows(0)("UF")))
        Assert.AreEqual("Bia", Trim(Ler("SELECT * FROM Clientes_contatos WHERE Codigo='4'").Rows(0)("NomeContato")))
        ' The list reopened after the insert still knows the user.
        Assert.AreEqual("ana", respReaberta)
    End Sub

    <Test>
    Public Sub EditaClienteGravaPeloDialogo()
        Dim grade = Ctl(Of DataGridView)(lista, "DtvClientes")
        ' Row 2 is Móveis Norte, code 3, the client seeded with an address.
        grade.CurrentCell = grade(0, 2)
        Dim cidade As Object = Nothing
        Dim r As New Roteiro(
            Sub(f)
                Dim c = CType(f, FrmCliente)
                ' The city is read before any change, which shows the dialog loaded the stored
                ' address.
                cidade = Ctl(Of DataGridView)(c, "DtvEnderecos")(4, 0).Value
                Ctl(Of TextBox)(c, "txtFantasia").Text = "Norte Planejados"
                Ctl(Of DataGridView)(c, "DtvEnderecos")(2, 0).Value = "12"
                Ctl(Of Button)(c, "btnSalvar").PerformClick()
            End Sub,
            Sub(f) f.Close())
        Botao(lista, "btnEditar").PerformClick()

        Assert.AreEqual("Manaus", cidade)
        Assert.AreEqual("Norte Planejados", Trim(Ler("SELECT * FROM ClientesN WHERE Codigo='3'").Rows(0)("NomeFantasia")))
        Dim ends = Ler("SELECT * FROM Clientes_enderecos WHERE Codigo='3'")
        ' One row remains, so saving the edit updates the address rather than adding another.
        Assert.AreEqual(1, ends.Rows.Count)
        Assert.AreEqual("12", Trim(ends.Rows(0)("Numero")))
    End Sub

    <Test>
    Public Sub EditarComAListaVaziaAvisa()
        Dim grade = Ctl(Of DataGridView)(lista, "DtvClientes")
        ' No client matches this text, so the grid empties.
        CType(Ctl(Of ToolStrip)(lista, "ToolStrip1").Items("TxtFiltro"), ToolStripTextBox).Text = "nenhum cliente assim"
        Esperar(600)
        Assert.AreEqual(0, grade.Rows.Count)
        Dim texto As String = Nothing
        Dim r As New Roteiro(Sub(f)
                                 ' The message form keeps its text in a private field, which is
                                 ' read here by reflection.
                                 texto = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                 f.Close()
                             End Sub)
        Botao(lista, "btnEditar").PerformClick()
        Assert.That(texto, Does.Contain("Não é possível editar um registro vazio!"))
        ' The list stays open after the warning.
        Assert.That(lista.Visible, [Is].True)
    End Sub

    <Test>
    Public Sub ApagaClienteDasTresTabelas()
        Dim grade = Ctl(Of DataGridView)(lista, "DtvClientes")
        grade.CurrentCell = grade(0, 2)
        Dim texto As String = Nothing
        Dim r As New Roteiro(Sub(f)
                                 texto = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                 ' Answering Yes confirms the deletion. The next step closes the
                                 ' form that follows.
                                 f.DialogResult = DialogResult.Yes
                             End Sub, Sub(f) f.Close())
        Botao(lista, "btnDel").PerformClick()
        ' The check is against the client's name, not the user who registered it.
        Assert.That(texto, Does.Contain("Descrição: Móveis Norte"))   ' the client's name, not the user who registered it
        Assert.AreEqual(0, Ler("SELECT * FROM ClientesN WHERE Codigo='3'").Rows.Count)
        Assert.AreEqual(0, Ler("SELECT * FROM Clientes_enderecos WHERE Codigo='3'").Rows.Count)
        ' The other two seeded clients remain.
        Assert.AreEqual(2, Ler("SELECT * FROM ClientesN").Rows.Count)
    End Sub
End Class
