' Shows the client list inside an AutoCAD document session and drives adding, editing and deleting
' clients stored across three tables: ClientesN holds the main record, and Clientes_enderecos and
' Clientes_contatos hold rows keyed by the same Codigo. The list is filled from the in-memory
' ClientesDS table "Clientes" and refiltered through a 300 ms timer that restarts on each
' keystroke. After a change, this form hides and a fresh FrmListaClientes opens modally so the new
' instance shows current data. Inserts build placeholders with Marcadores and fill them with
' AddParametros, which together choose "?" or "@pN" from tcon, while the edit and delete paths use
' SqlClient commands directly. Most database steps close and reopen the shared connection before
' starting.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO

Namespace Orcamento.Clientes
Public Class FrmListaClientes
    ''' <summary>
    ''' Prss counts rows processed and ProgBar holds the total row count during PreencherLista;
    ''' Percent is derived from the two for the progress bar and its label.
    ''' </summary>
    Private Prss As Integer = 0
    Private Percent As Integer = 0
    Private ProgBar As Integer = 0
    ''' <summary>
    ''' Set to False while PreencherLista rebuilds the grid and back to True once the grid is shown
    ''' again.
    ''' </summary>
    Private flagSelect As Boolean = False
    Private txtPercent As String = Nothing

    ''' <summary>
    ''' Stores the document, its editor and database, the connection and the user name in the form's
    ''' shared fields that the database methods here read; an empty user name makes AddCliente hide
    ''' the responsible-person labels.
    ''' </summary>
    Sub New(ByRef docu As Document, ByRef conexao As SqlConnection, Optional user As String = "")
        InitializeComponent()
        doc = docu
        ed = doc.Editor
        db = doc.Database
        conexão = conexao
        Usuario = user
    End Sub
    ''' <summary>
    ''' Centres the progress panel, sets each button icon only if its file exists under xres, and
    ''' fills the list unfiltered. It then starts the debounce timer, whose first tick refills the
    ''' list with whatever is in the filter box.
    ''' </summary>
    Private Sub FrmListaFornecedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PositionLoad()

        If System.IO.File.Exists(xres & "add_file.png") = True Then
            Dim img As New Bitmap(xres & "add_file.png")
            btnAdd.Image = img
        End If
        If System.IO.File.Exists(xres & "edit.png") = True Then
            Dim img As New Bitmap(xres & "edit.png")
            btnEditar.Image = img
        End If
        If System.IO.File.Exists(xres & "delete.png") = True Then
            Dim img As New Bitmap(xres & "delete.png")
            btnDel.Image = img
        End If
        If System.IO.File.Exists(xres & "import.png") = True Then
            Dim img As New Bitmap(xres & "import.png")
            btnImport.Image = img
        End If
        If System.IO.File.Exists(xres & "export.png") = True Then
            Dim img As New Bitmap(xres & "export.png")
            btnExport.Image = img
        End If


        PreencherLista("")
        Timer1.Enabled = True
        Timer1.Interval = 300
        Timer1.Start()
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddCliente()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        EditCliente()
    End Sub
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ApagarCliente()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' The dialog starts as a new record (vl = 0) with the lowest free code from GerarCodigo and
    ''' chkFisica checked. On OK, the main row, every address grid row and every contact grid row
    ''' are inserted in one transaction, all keyed by the code in lblChave, so a failure in any
    ''' insert rolls back all of them.
    ''' </summary>
    Private Sub AddCliente()
        Dim frmNovoCliente As New FrmCliente
        frmNovoCliente.vl = 0

        If Usuario <> "" Then
            frmNovoCliente.lbResponsavel.Text = Usuario
            frmNovoCliente.lbTextRespo.Visible = True
            frmNovoCliente.lbResponsavel.Visible = True
        Else
            frmNovoCliente.lbTextRespo.Visible = False
            frmNovoCliente.lbResponsavel.Visible = False
        End If
        frmNovoCliente.CarregarPais(frmNovoCliente.CbPais)
        Dim newID As Integer = GerarCodigo("ClientesN")
        frmNovoCliente.lblChave.Text = newID
        frmNovoCliente.chkFisica.Checked = True
        frmNovoCliente.ShowDialog()

        Dim trans As DbTransaction = Nothing
        Try
            If frmNovoCliente.DialogResult = DialogResult.OK Then
                Dim chave As String = frmNovoCliente.lblChave.Text
                Dim Resp As String = frmNovoCliente.lbResponsavel.Text
                Dim nomeEmp As String = frmNovoCliente.txtRazao.Text
                Dim NomeFant As String = frmNovoCliente.txtFantasia.Text
                Dim Socio As String = frmNovoCliente.TxtSocio.Text
                Dim cnpj As String = frmNovoCliente.txtCnpj.Text
                Dim Ie As String = frmNovoCliente.TxtIE.Text
                Dim Tip As Integer = frmNovoCliente.tp
                Dim pais As String = frmNovoCliente.CbPais.SelectedItem
                ' Closing first keeps Open from failing on a connection that is already open, and
                ' the transaction needs it open.
                conexão.Close()
                conexão.Open()
                trans = conexão.BeginTransaction()
                ' Nine values in column order: code, responsible user, company name, trade name,
                ' partner, CNPJ, IE, type and country; AddParametros turns each into text, so Tip
                ' 1 is sent as "1".
                Dim sqlInsertest As String = "INSERT INTO ClientesN ([Codigo],[RespCad],[NomeEmpresa],[NomeFantasia],[Socio],[CNPJ],[IE],[Tipo],[Pais]) VALUES (" & Marcadores(9) & ")"
                Dim cmd As DbCommand
                If tcon = 1 Then
                    cmd = New OleDbCommand(sqlInsertest, conexão)
                Else
                    cmd = New SqlCommand(sqlInsertest, conexão)
                End If
                cmd.Transaction = trans
                AddParametros(cmd, chave, Resp, nomeEmp, NomeFant, Socio, cnpj, Ie, Tip, pais)
                cmd.ExecuteNonQuery()

                If frmNovoCliente.DtvEnderecos.Rows.Count > 0 Then
                    For Each linha As DataGridViewRow In frmNovoCliente.DtvEnderecos.Rows
                        Dim sqlInsertest2 As String = "INSERT INTO Clientes_enderecos ([Codigo],[TipoEndereco],[Endereco],[Numero],[Bairro],[Cidade],[UF],[CEP],[Complemento]) VALUES (" & Marcadores(9) & ")"
                        Dim cmd2 As DbCommand
                        If tcon = 1 Then
                            cmd2 = New OleDbCommand(sqlInsertest2, conexão)
                        Else
                            cmd2 = New SqlCommand(sqlInsertest2, conexão)
                        End If
                        cmd2.Transaction = trans
                        ' The code comes first, then grid cells 0 to 7 in order, matching the
                        ' eight address columns after Codigo.
                        AddParametros(cmd2, chave, linha.Cells(0).Value, linha.Cells(1).Value, linha.Cells(2).Value, linha.Cells(3).Value, linha.Cells(4).Value, linha.Cells(5).Value, linha.Cells(6).Value, linha.Cells(7).Value)
                        cmd2.ExecuteNonQuery()
                    Next
                End If

                If frmNovoCliente.DtvContatos.Rows.Count > 0 Then
                    For Each linha As DataGridViewRow In frmNovoCliente.DtvContatos.Rows
                        Dim sqlInsertestCO As String = "INSERT INTO Clientes_contatos ([Codigo],[NomeContato],[Cargo],[Tel1],[Tel2],[Email]) VALUES (" & Marcadores(6) & ")"
                        Dim cmdCO As DbCommand
                        If tcon = 1 Then
                            cmdCO = New OleDbCommand(sqlInsertestCO, conexão)
                        Else
                            cmdCO = New SqlCommand(sqlInsertestCO, conexão)
                        End If
                        cmdCO.Transaction = trans
                        ' Contact rows use six placeholders: the code plus grid cells 0 to 4.
                        AddParametros(cmdCO, chave, linha.Cells(0).Value, linha.Cells(1).Value, linha.Cells(2).Value, linha.Cells(3).Value, linha.Cells(4).Value)
                        cmdCO.ExecuteNonQuery()
                    Next

                End If

                trans.Commit()
                ' Clearing the reference after commit keeps the catch block from rolling back a
                ' committed transaction.
                trans = Nothing

                ' The list is refreshed by hiding this form and opening a new instance modally,
                ' whose Load fills its own grid.
                Me.Hide()

                Dim frmClassificacao As New FrmListaClientes(doc, conexão, Usuario)
                conexão.Close()
                frmClassificacao.ShowDialog()

            End If
        Catch ex As System.Exception
            ' A transaction whose Connection is Nothing has already completed, so rollback is
            ' attempted only while it is still live.
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            conexão.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selected client's main row, addresses and contacts into a FrmCliente in edit mode
    ''' (vl = 1) and shows it modally. A fresh list opens afterwards whether or not the dialog was
    ''' confirmed.
    ''' </summary>
    Private Sub EditCliente()
        Dim FrmCliete As New FrmCliente
        FrmCliete.vl = 1

        FrmCliete.CarregarPais(FrmCliete.CbPais)
        conexão.Close()
        conexão.Open()
        Dim LINHA As Integer

        Dim chave As String = Nothing
        Dim Endereco As String = Nothing
        Dim UF As String = Nothing
        Dim linhas As Integer = 0
        Dim niveis2 As DataGridViewComboBoxCell
        Dim niveis As DataGridViewComboBoxCell

        Try
            ' CurrentRow is Nothing when the grid has no rows, so reading Index throws and the
            ' method stops with a message.
            LINHA = DtvClientes.CurrentRow.Index
        Catch ex As System.Exception
            MsgBox((ex.Message & ": Não é possível editar um registro vazio!"))
            Exit Sub
        End Try

        Dim dadoChave As Object = DtvClientes(0, LINHA).Value

        Dim SqlBuscaCadastro As String = "SELECT * FROM ClientesN WHERE [Codigo]=@Codigo "
        Try
            Dim cmd As SqlCommand = conexão.CreateCommand()
            cmd.CommandText = SqlBuscaCadastro
            cmd.Parameters.AddWithValue("@Codigo", Convert.ToString(DtvClientes(0, LINHA).Value))
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If Not reader.Read() Then
                reader.Close()
                conexão.Close()
                MsgBox("Registro não encontrado!")
                Exit Sub
            End If

            ' Columns are read by position from SELECT *, so the order must stay: 0 code, 1
            ' responsible, 2 company, 3 trade name, 4 partner, 5 CNPJ, 6 IE, 7 type, 8 country.
            chave = Trim(reader(0))
            FrmCliete.lblChave.Text = Trim(reader(0))
            FrmCliete.lbResponsavel.Text = Trim(reader(1))
            Dim TemResponsavel As String = If(IsDBNull(reader(1)) = False, Trim(reader(1)), "")
            If TemResponsavel <> "" Then
                FrmCliete.lbResponsavel.Text = Trim(reader(1))
                FrmCliete.lbTextRespo.Visible = True
                FrmCliete.lbResponsavel.Visible = True
            Else
                FrmCliete.lbTextRespo.Visible = False
                FrmCliete.lbResponsavel.Visible = False
            End If

            FrmCliete.txtRazao.Text = Trim(reader(2))
            FrmCliete.txtFantasia.Text = Trim(reader(3))
            FrmCliete.txtCnpj.Text = Trim(reader(5))
            FrmCliete.TxtIE.Text = Trim(reader(6))
            FrmCliete.TxtSocio.Text = Trim(reader(4))
            FrmCliete.CbPais.SelectedItem = Trim(reader(8))

            ' Type 0 checks chkJuridica and calls ObterSelect(0), and type 1 checks chkFisica with
            ' ObterSelect(1); any other value leaves both boxes as the dialog set them.
            If Trim(reader(7)) = 0 Then
                FrmCliete.chkJuridica.Checked = True
                FrmCliete.ObterSelect(0)
            End If
            If Trim(reader(7)) = 1 Then
                FrmCliete.chkFisica.Checked = True
                FrmCliete.ObterSelect(1)
            End If
            FrmCliete.CbPais.SelectedItem = Trim(reader(8))

            conexão.Close()
            ' Every address row is loaded and matched on the client side by its trimmed first
            ' column, so only rows whose code equals chave reach the grid.
            Dim SqlBusca As String = "SELECT * FROM Clientes_enderecos"
            Dim cmd2 As SqlCommand = New SqlCommand(SqlBusca, conexão)
            Dim adp2 As New SqlDataAdapter(cmd2)
            Dim ds2 As New DataSet
            adp2.Fill(ds2, "Clientes_enderecos")

            For Each itemDeb2 As DataRow In ds2.Tables("Clientes_enderecos").Rows
                If Trim(itemDeb2(0).ToString) = chave Then
                    Endereco = Trim(itemDeb2(6).ToString.Replace(vbCrLf, "").Replace(vbLf, ""))
                    UF = Trim(itemDeb2(7).ToString.Replace(vbCrLf, "").Replace(vbLf, ""))
                    ' The grid row takes table columns 1, 2, 3, 5, 6, 7, 8 and 4 in that order, so
                    ' grid column 4 holds table column 6 and grid column 5 holds table column 7.
                    FrmCliete.DtvEnderecos.Rows.Add(itemDeb2(1).ToString, itemDeb2(2).ToString, itemDeb2(3).ToString, itemDeb2(5).ToString, itemDeb2(6).ToString, itemDeb2(7).ToString, itemDeb2(8).ToString, itemDeb2(4).ToString)

                    ' linhas counts the rows added so far, so it indexes the row just added as
                    ' long as the grid started empty.
                    niveis2 = FrmCliete.DtvEnderecos(5, linhas)
                    niveis = FrmCliete.DtvEnderecos(4, linhas)

                    ' Each combo cell's item list is loaded before its Value is set. This keeps
                    ' the state among the states of the chosen country and the city among the
                    ' cities of that state.
                    FrmCliete.CarregarEstado(FrmCliete.GetPaisSelecionado(FrmCliete.CbPais.Text), niveis2)
                    niveis2.Value = UF
                    FrmCliete.CarregarCidades(FrmCliete.GetEstadoSelecionado(UF), niveis)
                    niveis.Value = Endereco
                    linhas = linhas + 1


                End If
            Next
            linhas = 0

            Dim SqlBuscaCo As String = "SELECT * FROM Clientes_contatos"
            Dim cmdCO As SqlCommand = New SqlCommand(SqlBuscaCo, conexão)
            Dim adpCO As New SqlDataAdapter(cmdCO)
            Dim dsCO As New DataSet
            adpCO.Fill(dsCO, "Clientes_contatos")

            ' Contacts are matched the same way, and their grid cells take table columns 1 to 5.
            For Each itemDebCO As DataRow In dsCO.Tables("Clientes_contatos").Rows
                If Trim(itemDebCO(0).ToString) = chave Then
                    FrmCliete.DtvContatos.Rows.Add(itemDebCO(1).ToString, itemDebCO(2).ToString, itemDebCO(3).ToString, itemDebCO(4).ToString, itemDebCO(5).ToString)
                End If
            Next

            Me.Hide()
            FrmCliete.ShowDialog()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are handled here; after the message, the form is
            ' disposed.
            MsgBox(ex.ToString)
            MyBase.Dispose()
        End Try
        Dim frmClassificacao As New FrmListaClientes(doc, conexão, Usuario)
        conexão.Close()
        frmClassificacao.ShowDialog()
    End Sub
    ''' <summary>
    ''' Asks for Yes/No confirmation, then deletes the selected client's rows from ClientesN,
    ''' Clientes_enderecos and Clientes_contatos by trimmed code, with each DELETE running on its
    ''' own. Both success and failure end in a fresh list, while No only closes the connection.
    ''' </summary>
    Private Sub ApagarCliente()
        Try
            conexão.Close()
            conexão.Open()
            Dim LINHA As Integer = DtvClientes.CurrentRow.Index
            Dim chave As String = Trim(DtvClientes(0, LINHA).Value)


            ' The confirmation shows the code and the name column.
            If MsgBox("Tem certeza que deseja excluir o Cliente " & chave & "?  " & vbCrLf & "Descrição: " & DtvClientes(2, LINHA).Value, vbYesNo) = vbYes Then
                Dim SqlDelete As String = "DELETE FROM ClientesN WHERE Codigo = @Codigo"
                Dim cmadesp1 As SqlCommand = New SqlCommand(SqlDelete, conexão)
                cmadesp1.Parameters.AddWithValue("@Codigo", chave)
                cmadesp1.ExecuteNonQuery()

                Dim SqlDeletee As String = "DELETE FROM Clientes_enderecos WHERE Codigo = @Codigo"
                Dim cmadesp2 As SqlCommand = New SqlCommand(SqlDeletee, conexão)
                cmadesp2.Parameters.AddWithValue("@Codigo", chave)
                cmadesp2.ExecuteNonQuery()

                Dim SqlDeleteCo As String = "DELETE FROM Clientes_contatos WHERE Codigo = @Codigo"
                Dim cmadesp2CO As SqlCommand = New SqlCommand(SqlDeleteCo, conexão)
                cmadesp2CO.Parameters.AddWithValue("@Codigo", chave)
                cmadesp2CO.ExecuteNonQuery()

                Me.Hide()
                Dim frmClassificacao As New FrmListaClientes(doc, conexão, Usuario)
                conexão.Close()
                frmClassificacao.ShowDialog()


            Else
                conexão.Close()
            End If
        Catch ex As System.Exception

            MsgBox(ex.Message)
            Dim frmClassificacao As New FrmListaClientes(doc, conexão, Usuario)
            conexão.Close()
            frmClassificacao.ShowDialog()

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from ClientesDS table "Clientes", keeping rows where the filter appears,
    ''' ignoring case, as a substring of any of columns 0 to 3; an empty filter keeps all rows. The
    ''' grid stays hidden behind the progress panel while it fills, and DoEvents after each row lets
    ''' the bar repaint.
    ''' </summary>
    Private Sub PreencherLista(filtroTxt As String)
        DtvClientes.ClearSelection()
        Prog1.Value = 0
        DtvClientes.Visible = False  ' sempre fica visible false e mostra progress bar em panel1
        Panel1.Visible = True
        flagSelect = False
        Prss = 0
        Percent = 0
        ProgBar = 0
        DtvClientes.Rows.Clear()
        System.Windows.Forms.Application.DoEvents()
        Try
            conexão.Close()
            conexão.Open()

            ProgBar = ClientesDS.Tables("Clientes").Rows.Count

            Dim ck As Integer = 0

            For Each item As DataRow In ClientesDS.Tables("Clientes").Rows

                ck = 0

                Dim verificado As Boolean = True
                If filtroTxt <> "" Then
                    verificado = False
                    ck = 0
                    Do
                        If ck = 0 Or ck = 1 Or ck = 2 Or ck = 3 Then
                            ' The loop stops at the first matching column; for example, filter
                            ' "sil" matches a row whose column 2 is "Silva".
                            If LCase(Trim(item(ck))).Contains(LCase(filtroTxt)) Then
                                verificado = True
                                Exit Do
                            End If
                        End If
                        ck = ck + 1
                    Loop While ck <= 3
                End If
                If verificado = True Then
                    ' Only source columns 0, 1, 2 and 5 are shown, so grid column 2 holds source
                    ' column 2, which the delete confirmation displays.
                    DtvClientes.Rows.Add(item(0).ToString, If(Not IsDBNull(item(1).ToString), item(1).ToString, ""), If(Not IsDBNull(item(2).ToString), item(2).ToString, ""), If(Not IsDBNull(item(5).ToString), item(5).ToString, ""))
                End If

                Prss += 1
                ' VB "/" divides as Double and the Integer store rounds the result; row 1 of 3
                ' gives 33.33, stored as 33, and the last row gives 100. With zero rows the loop
                ' body never runs, so there is no division by zero.
                Percent = ((Prss * 100) / ProgBar)
                txtPercent = Percent & " %"
                lbPercent.Text = txtPercent
                Prog1.Value = Percent
                System.Windows.Forms.Application.DoEvents()

            Next

            conexão.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Preencher lista: " & ex.Message)

        End Try
        DtvClientes.Visible = True
        Panel1.Visible = False
        flagSelect = True
    End Sub
    ''' <summary>
    ''' Returns the lowest positive integer not present in the table's first column, or 1 when the
    ''' table is empty.
    ''' </summary>
    Private Function GerarCodigo(nometabela As String) As Integer
        Dim linha As Integer = 0
        Dim comando As String = "SELECT * FROM " & nometabela & ""
        Dim cmd2 As SqlCommand = New SqlCommand(comando, conexão)
        Dim adp2 As New SqlDataAdapter(cmd2)
        Dim ds As New DataSet
        adp2.Fill(ds, nometabela)
        Dim QtdLinhas As Integer = ds.Tables(nometabela).Rows.Count

        If QtdLinhas = 0 Then
            linha = linha + 1
            Return linha
        Else
            ' Continue Do jumps to the While test, so a match moves on to the next candidate. For
            ' example, with codes 1, 2 and 4, candidates 1 and 2 are rejected, and 3 finds no
            ' match and is returned.
            Do
                linha = linha + 1
                For Each item As DataRow In ds.Tables(nometabela).Rows
                    If item(0).ToString = linha Then
                        Continue Do
                    End If
                Next
                Return linha
            Loop While linha <= QtdLinhas
        End If
    End Function
    ''' <summary>
    ''' Centres the progress panel on the form; the halves are computed as Double and rounded when
    ''' stored in the Integer positions.
    ''' </summary>
    Private Sub PositionLoad()
        Panel1.Left = Me.Width / 2 - Panel1.Width / 2
        Panel1.Top = Me.Height / 2 - Panel1.Height / 2
    End Sub
    Private Sub btnImportar_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Each keystroke restarts the 300 ms timer, so the list is refilled only once typing pauses.
    ''' </summary>
    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        Timer1.Stop()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped before refilling, so one pause causes exactly one refill.
        Timer1.Stop()
        PreencherLista(TxtFiltro.Text)
    End Sub

    Private Sub FrmListaClientes_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PositionLoad()
    End Sub
    Private Sub FrmListaClientes_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        PositionLoad()
    End Sub

    ' Marcadores de parâmetro: "?" para OleDb, "@pN" para SqlClient
    Private Function Marcadores(qtd As Integer) As String
        ' For qtd 3 this gives "?,?,?" or "@p0,@p1,@p2". The placeholder order must match the
        ' order in which AddParametros adds values.
        Dim lista As New List(Of String)
        For i As Integer = 0 To qtd - 1
            lista.Add(If(tcon = 1, "?", "@p" & i))
        Next
        Return String.Join(",", lista)
    End Function

    Friend Shared Sub AddParametros(cmd As DbCommand, ParamArray valores() As Object)
        For i As Integer = 0 To valores.Length - 1
            Dim par As DbParameter = cmd.CreateParameter()
            par.ParameterName = "@p" & i
            par.Value = If(IsNothing(valores(i)), "", valores(i).ToString())
            cmd.Parameters.Add(par)
        Next
    End Sub
End Class
End Namespace
