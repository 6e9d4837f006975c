' Lists customer records in a grid and lets the user add, edit or delete them in the SQL Server
' tables ClientesN, Clientes_enderecos and Clientes_contatos. An AutoCAD command opens the form
' modally, and its Load handler sets the button images from files under xres and fills the grid
' from the shared ClientesDS data set. Add and edit both drive a FrmCliente dialog: add fills in a
' generated code and writes the header, addresses and contacts in one transaction, while edit
' loads those rows into the dialog before showing it. After an add, an edit or a delete, this form
' hides itself and opens a new instance, whose Load handler fills the grid again from ClientesDS.
' All database work uses the shared connection conexão, which each operation closes and reopens
' first.
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Namespace Clientes
Public Class FrmListaClientes

    ''' <summary>
    ''' Registers CCLI as an AutoCAD command; ShowDialog makes it modal, so the command does not
    ''' return until the form closes.
    ''' </summary>
    <CommandMethod("CCLI")>
    Sub MeLoad()


        Me.ShowDialog()

    End Sub


    ''' <summary>
    ''' Each image is loaded only when its file exists, so a missing file leaves the button's
    ''' default look instead of throwing; the grid is filled last.
    ''' </summary>
    Private Sub FrmListaFornecedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' xres is joined to the file name with no separator, so it must already end with one for
        ' these paths to resolve.
        If System.IO.File.Exists(xres & "fundo-geral.jpg") Then
            Dim bm As New Bitmap(xres & "fundo-geral.jpg")
            Me.BackgroundImage = bm
        End If

        If File.Exists(xres & "add_file.png") Then
            Dim bmp As New Bitmap(xres & "add_file.png")
            Me.btnAdd.Image = bmp
        End If

        If File.Exists(xres & "edit.png") Then
            Dim bmp As New Bitmap(xres & "edit.png")
            Me.btnEditar.Image = bmp
        End If

        If File.Exists(xres & "delete.png") Then
            Dim bmp As New Bitmap(xres & "delete.png")
            Me.btnDel.Image = bmp
        End If

        If File.Exists(xres & "import.png") Then
            Dim bmp As New Bitmap(xres & "import.png")
            Me.btnImportar.Image = bmp
        End If

        If File.Exists(xres & "exit.png") Then
            Dim bmp As New Bitmap(xres & "exit.png")
            Me.btnSair.Image = bmp
        End If

        PreencherLista("clientes")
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets vl to 0 where EditCliente sets 1, and fills in the country list, a generated code, the
    ''' current user and the juridica box before the dialog opens.
    ''' </summary>
    Private Sub AddCliente()
        Dim frmNovoCliente As New Clientes.FrmCliente
        frmNovoCliente.vl = 0
        frmNovoCliente.CarregarPais(frmNovoCliente.CbPais)
        ' The integer from GerarCodigo becomes the label text, and that text is later read back as
        ' the Codigo for all three inserts.
        Dim idnvoc = GerarCodigo("ClientesN")
        frmNovoCliente.lblChave.Text = idnvoc
        frmNovoCliente.lbResponsavel.Text = Globals.Usuario
        frmNovoCliente.chkJuridica.Checked = True
        frmNovoCliente.ShowDialog()

        Dim trans As SqlTransaction = Nothing
        Try
            ' Nothing is written unless the dialog closes with OK; on cancel this form stays
            ' visible and unchanged.
            If frmNovoCliente.DialogResult = DialogResult.OK Then
                Dim NewCodigo = frmNovoCliente.lblChave.Text
                Dim NewResp = frmNovoCliente.lbResponsavel.Text
                Dim newrazao = frmNovoCliente.txtRazao.Text
                Dim newfantasia = frmNovoCliente.txtFantasia.Text
                Dim NewSocio = frmNovoCliente.TxtSocio.Text
                Dim NewCPF = frmNovoCliente.txtCnpj.Text
                Dim NewIE = frmNovoCliente.TxtIE.Text
                Dim NewTipo = frmNovoCliente.tp
                Dim newpais As String = frmNovoCliente.CbPais.SelectedItem
                Dim sql As String

                ' Closing first means Open cannot fail because an earlier operation left the
                ' shared connection open.
                conexão.Close()
                conexão.Open()
                ' One transaction covers the header insert and every address and contact insert,
                ' so a failure in any of them rolls back all of them.
                trans = conexão.BeginTransaction()

                sql = "INSERT INTO ClientesN ([Codigo],[RespCad],[NomeEmpresa],[NomeFantasia],[Socio],[CNPJ],[IE],[Tipo],[Pais]) VALUES (" &
                                                    "@Codigo,@RespCad,@NomeEmpresa,@NomeFantasia,@Socio,@CNPJ,@IE,@Tipo,@Pais)"

                Dim comando As New SqlCommand(sql, conexão, trans)
                comando.Parameters.AddWithValue("@Codigo", NewCodigo)
                comando.Parameters.AddWithValue("@RespCad", NewResp)
                comando.Parameters.AddWithValue("@NomeEmpresa", newrazao)
                comando.Parameters.AddWithValue("@NomeFantasia", newfantasia)
                comando.Parameters.AddWithValue("@Socio", NewSocio)
                comando.Parameters.AddWithValue("@CNPJ", NewCPF)
                comando.Parameters.AddWithValue("@IE", NewIE)
                ' Tipo is stored as the text form of the dialog's tp, and EditCliente reads column
                ' 7 back and compares it with 0 and 1.
                comando.Parameters.AddWithValue("@Tipo", CStr(NewTipo))
                ' With no country selected, SelectedItem is Nothing, and a parameter whose value
                ' is Nothing counts as not supplied, so it is replaced with an empty string.
                comando.Parameters.AddWithValue("@Pais", If(newpais, ""))
                Dim cmdresult = comando.ExecuteNonQuery()

                If frmNovoCliente.DtvEnderecos.Rows.Count > 0 Then
                    ' Every grid row becomes one address under the same Codigo. Cells are read by
                    ' position 0 to 7, so this order must match the dialog grid's column order.
                    ' Convert.ToString turns an empty cell into an empty string.
                    For Each row As DataGridViewRow In frmNovoCliente.DtvEnderecos.Rows

                        Dim sqlInsert As String = "INSERT INTO Clientes_enderecos ([Codigo],[TipoEndereco],[Endereco],[Numero],[Bairro],[Cidade],[UF],[CEP],[Complemento]) VALUES (" &
                            "@Codigo,@TipoEndereco,@Endereco,@Numero,@Bairro,@Cidade,@UF,@CEP,@Complemento)"

                        Dim cmdInsert As New SqlCommand(sqlInsert, conexão, trans)
                        cmdInsert.Parameters.AddWithValue("@Codigo", NewCodigo)
                        cmdInsert.Parameters.AddWithValue("@TipoEndereco", Convert.ToString(row.Cells(0).Value))
                        cmdInsert.Parameters.AddWithValue("@Endereco", Convert.ToString(row.Cells(1).Value))
                        cmdInsert.Parameters.AddWithValue("@Numero", Convert.ToString(row.Cells(2).Value))
                        cmdInsert.Parameters.AddWithValue("@Bairro", Convert.ToString(row.Cells(3).Value))
                        cmdInsert.Parameters.AddWithValue("@Cidade", Convert.ToString(row.Cells(4).Value))
                        cmdInsert.Parameters.AddWithValue("@UF", Convert.ToString(row.Cells(5).Value))
                        cmdInsert.Parameters.AddWithValue("@CEP", Convert.ToString(row.Cells(6).Value))
                        cmdInsert.Parameters.AddWithValue("@Complemento", Convert.ToString(row.Cells(7).Value))
                        cmdInsert.ExecuteNonQuery()

                    Next
                End If

                If frmNovoCliente.DtvContatos.Rows.Count > 0 Then
                    For Each row As DataGridViewRow In frmNovoCliente.DtvContatos.Rows
                        Dim sqlInsert As String = "INSERT INTO Clientes_contatos ([Codigo],[NomeContato],[Cargo],[Tel1],[Tel2],[Email]) VALUES (" &
                            "@Codigo,@NomeContato,@Cargo,@Tel1,@Tel2,@Email)"

                        Dim cmdInsert As New SqlCommand(sqlInsert, conexão, trans)
                        cmdInsert.Parameters.AddWithValue("@Codigo", NewCodigo)
                        cmdInsert.Parameters.AddWithValue("@NomeContato", Convert.ToString(row.Cells(0).Value))
                        cmdInsert.Parameters.AddWithValue("@Cargo", Convert.ToString(row.Cells(1).Value))
                        cmdInsert.Parameters.AddWithValue("@Tel1", Convert.ToString(row.Cells(2).Value))
                        cmdInsert.Parameters.AddWithValue("@Tel2", Convert.ToString(row.Cells(3).Value))
                        cmdInsert.Parameters.AddWithValue("@Email", Convert.ToString(row.Cells(4).Value))
                        cmdInsert.ExecuteNonQuery()

                    Next
                End If

                ' trans is cleared after the commit so the handler below cannot try to roll back a
                ' transaction that has already been committed.
                trans.Commit()
                trans = Nothing

                ' The new list is shown modally, so this method does not return until that list is
                ' closed.
                Me.Hide()
                Dim frmClassificacao As New FrmListaClientes
                conexão.Close()
                frmClassificacao.ShowDialog()

            End If
        Catch ex As System.Exception
            ' Rolls back only a live transaction; once a SqlTransaction has been committed or
            ' rolled back, its Connection becomes Nothing.
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            conexão.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selected grid row's code from column 0 and loads the matching ClientesN row by
    ''' column position: 0 code, 1 responsible, 2 company name, 3 trade name, 4 partner, 5 CNPJ, 6
    ''' IE, 7 type, 8 country.
    ''' </summary>
    Private Sub EditCliente()
        Dim frme As New FrmCliente
        frme.vl = 1
        frme.CarregarPais(frme.CbPais)
        conexão.Close()
        conexão.Open()
        Dim CodigoPrimary As String = Nothing

        Dim rgnd As Integer

        Dim cidadeSelecionada As String = Nothing
        Dim ufsel As String = Nothing
        rgnd = 0
        Dim idx As Integer
        Try
            ' When no row is current, CurrentRow is Nothing and reading Index throws, which is
            ' reported as an attempt to edit an empty record.
            idx = DtvClientes.CurrentRow.Index

        Catch ex As System.Exception
            MsgBox(ex.Message & ": Não é possível editar um registro vazio!")
            Exit Sub
        End Try
        Dim var As Object
        var = DtvClientes(0, idx).Value

        Dim Linha As String = "SELECT * FROM ClientesN WHERE [Codigo]=@Codigo "
        Try
            Dim comando = conexão.CreateCommand
            comando.CommandText = Linha
            comando.Parameters.AddWithValue("@Codigo", Convert.ToString(DtvClientes(0, idx).Value))
            Dim reader As SqlDataReader
            Dim field As DataRow
            reader = comando.ExecuteReader()
            If Not reader.Read() Then
                reader.Close()
                conexão.Close()
                MsgBox("Registro não encontrado!")
                Exit Sub
            End If
            CodigoPrimary = Trim(reader(0))
            frme.lblChave.Text = Trim(reader(0))
            frme.lbResponsavel.Text = Trim(reader(1))
            frme.txtRazao.Text = Trim(reader(2))
            frme.txtFantasia.Text = Trim(reader(3))
            frme.txtCnpj.Text = Trim(reader(5))
            frme.TxtIE.Text = Trim(reader(6))
            frme.TxtSocio.Text = Trim(reader(4))
            frme.CbPais.SelectedItem = Trim(reader(8))

            ' Trim returns a string, which VB converts to a number for this comparison; "0" checks
            ' juridica and "1" checks fisica, passing the same value to ObterSelect, and any other
            ' value leaves both boxes as the dialog set them.
            If Trim(reader(7)) = 0 Then
                frme.chkJuridica.Checked = True
                frme.ObterSelect(0)

            End If

            If Trim(reader(7)) = 1 Then
                frme.chkFisica.Checked = True
                frme.ObterSelect(1)

            End If

            frme.CbPais.SelectedItem = Trim(reader(8))
            ' The connection is closed before the adapters run; SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            conexão.Close()


            'Escreve nos dtvs enderecos
            Dim sqlConsulta As String = "SELECT * FROM Clientes_enderecos"
            ' Loads the whole address table and keeps only the rows whose trimmed column 0 equals
            ' CodigoPrimary.
            Dim comm As New SqlCommand(sqlConsulta, conexão)
            Dim adptador As New SqlDataAdapter(comm)
            Dim Ds2 As New DataSet
            adptador.Fill(Ds2, "Clientes_enderecos")
            For Each field In Ds2.Tables("Clientes_enderecos").Rows

                If Trim(field(0).ToString) = CodigoPrimary Then
                    ' Line breaks are removed so the stored city and UF text can match the combo
                    ' item strings they are assigned to below.
                    cidadeSelecionada = Trim(field(6).ToString.Replace(vbCrLf, "").Replace(vbLf, ""))
                    ufsel = Trim(field(7).ToString.Replace(vbCrLf, "").Replace(vbLf, ""))
                    ' Table fields go to grid cells in the order 1, 2, 3, 5, 6, 7, 8, 4. Field 6
                    ' (city) lands in cell 4 and field 7 (UF) lands in cell 5, which the combo
                    ' handling below depends on.
                    frme.DtvEnderecos.Rows.Add(field(1).ToString, field(2).ToString, field(3).ToString, field(5).ToString, field(6).ToString, field(7).ToString, field(8).ToString, field(4).ToString)

                    Dim ComboCel As DataGridViewComboBoxCell
                    Dim ComboEstado As DataGridViewComboBoxCell
                    ' rgnd counts the rows added so far from an empty grid, so it is the index of
                    ' the row just added. The UF list depends on the country and the city list
                    ' depends on the UF, so each list is loaded before its value is set.
                    ComboCel = frme.DtvEnderecos.Rows(rgnd).Cells(5)
                    ComboEstado = frme.DtvEnderecos.Rows(rgnd).Cells(4)
                    frme.CarregarEstado(frme.GetPaisSelecionado(frme.CbPais.Text), ComboCel)
                    ComboCel.Value = ufsel
                    frme.CarregarCidades(frme.GetEstadoSelecionado(ufsel), ComboEstado)
                    ComboEstado.Value = cidadeSelecionada
                    rgnd += 1
                End If

            Next
            rgnd = 0

            Dim sqlConsulta2 As String = "SELECT * FROM Clientes_contatos"
            Dim comm2 As New SqlCommand(sqlConsulta2, conexão)
            Dim adptador2 As New SqlDataAdapter(comm2)
            Dim FIELd2 As DataRow
            Dim Ds3 As New DataSet
            adptador2.Fill(Ds3, "Clientes_contatos")

            ' Uses the same in-memory filter; fields 1 to 5 go to cells 0 to 4, the order
            ' AddCliente reads them back in.
            For Each FIELd2 In Ds3.Tables("Clientes_contatos").Rows
                If Trim(FIELd2(0).ToString) = CodigoPrimary Then
                    frme.DtvContatos.Rows.Add(FIELd2(1).ToString, FIELd2(2).ToString, FIELd2(3).ToString, FIELd2(4).ToString, FIELd2(5).ToString)
                End If
            Next


            ' The dialog's result is not checked here, and the list is reopened after the dialog
            ' closes whatever the result.
            Me.Hide()
            frme.ShowDialog()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.ToString)
            Me.Dispose()
        End Try


        ' A fresh list instance is shown after editing; its Load handler fills the grid again from
        ' ClientesDS.
        Dim martinho As New FrmListaClientes

        conexão.Close()
        martinho.ShowDialog()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Asks for confirmation showing the code and column 1, then deletes the header, the addresses
    ''' and the contacts for that code with three separate commands outside any transaction.
    ''' </summary>
    Private Sub ApagarCliente()
        Try
            conexão.Close()
            conexão.Open()
            Dim idx As Integer
            idx = DtvClientes.CurrentRow.Index
            ' Trim on the cell value gives the code text that all three DELETE statements match
            ' on.
            Dim Codigo = Trim(DtvClientes(0, idx).Value)
            Dim resp As MsgBoxResult = MsgBox("Tem certeza que deseja excluir o Cliente " & Codigo & "?  " & vbCrLf & "Descrição: " & DtvClientes(1, idx).Value, MsgBoxStyle.YesNo)

            If resp = MsgBoxResult.Yes Then


                Dim SQLExcluirUser As String = "DELETE FROM ClientesN WHERE Codigo = @Codigo"
                Dim delCMD As New SqlCommand(SQLExcluirUser, conexão)
                delCMD.Parameters.AddWithValue("@Codigo", Codigo)
                Dim CountrowsEffect As Integer = delCMD.ExecuteNonQuery

                Dim SQLExcluirUserDepend As String = "DELETE FROM Clientes_enderecos WHERE Codigo = @Codigo"
                Dim delCMD2 As New SqlCommand(SQLExcluirUserDepend, conexão)
                delCMD2.Parameters.AddWithValue("@Codigo", Codigo)
                Dim CountrowsEffect2 As Integer = delCMD2.ExecuteNonQuery

                Dim SQLExcluirUserDepend2 As String = "DELETE FROM Clientes_contatos WHERE Codigo = @Codigo"
                Dim delCMD3 As New SqlCommand(SQLExcluirUserDepend2, conexão)
                delCMD3.Parameters.AddWithValue("@Codigo", Codigo)
                Dim CountrowsEffect3 As Integer = delCMD3.ExecuteNonQuery

                Me.Hide()
                Dim frmClassificacao As New FrmListaClientes
                conexão.Close()
                frmClassificacao.ShowDialog()
                Exit Sub
            Else
                conexão.Close()
            End If
        Catch ex As System.Exception

            MsgBox(ex.Message)
            Dim frmClassificacao As New FrmListaClientes
            conexão.Close()
            frmClassificacao.ShowDialog()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the grid from the in-memory ClientesDS table "Clientes", not from the database. When
    ''' VerificaUser returns "Padrao", only rows whose column 1 equals Usuario are shown; any other
    ''' result shows every row. Column 4 is never copied into the grid.
    ''' </summary>
    Private Sub PreencherLista(ByVal nometabela As String)
        DtvClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DtvClientes.Rows.Clear()

        If VerificaUser(Usuario) = "Padrao" Then

            For Each dr As DataRow In ClientesDS.Tables("Clientes").Rows

                If dr(1).ToString = Usuario Then
                    DtvClientes.Rows.Add(dr(0).ToString, dr(1).ToString, dr(2).ToString, dr(3).ToString, dr(5).ToString, dr(6).ToString, dr(7).ToString)

                End If
            Next
        Else
            For Each drw As DataRow In ClientesDS.Tables("Clientes").Rows
                DtvClientes.Rows.Add(drw(0).ToString, drw(1).ToString, drw(2).ToString, drw(3).ToString, drw(5).ToString, drw(6).ToString, drw(7).ToString)

            Next

        End If

        DtvClientes.ClearSelection()
    End Sub


    ''' <summary>
    ''' Returns the smallest positive integer not used in column 0 of the table, checking 1, 2, 3
    ''' and so on against the whole table read into memory. An empty table gives 1.
    ''' </summary>
    Private Function GerarCodigo(ByVal nometabela As String) As Integer
        Dim contld As Integer = 0
        Dim sqlConsulta As String = _
            "SELECT * FROM " & nometabela & ""
        Dim comm As New SqlCommand(sqlConsulta, conexão)

        Dim adptador As New SqlDataAdapter(comm)
        Dim FIELD As DataRow
        Dim DS2 As New DataSet
        adptador.Fill(DS2, nometabela)

        Dim quantidaderegistros As Integer = DS2.Tables(nometabela).Rows.Count
        If quantidaderegistros = 0 Then

            contld += 1
            Return contld

        End If

        ' With n rows, at most n+1 candidates are tried, so one of them must be free. For example,
        ' codes 1, 2, 4 match 1 and 2 and return 3, and codes 1, 2, 3 return 4.
        While contld <= quantidaderegistros

            contld += 1

            For Each FIELD In DS2.Tables(nometabela).Rows

                ' A String compared with an Integer is compared as a number, so a stored "007"
                ' matches candidate 7.
                If FIELD(0).ToString = contld Then
                    Continue While
                End If
            Next
            Return contld


        End While

    End Function


    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click

    End Sub

    ''' <summary>
    ''' Hides every row, then shows each row in which some non-null, non-image cell, trimmed and
    ''' lowercased, contains the trimmed and lowercased filter text. For example, " ABC " matches
    ''' "xabcx". An empty filter shows every row again.
    ''' </summary>
    Private Sub TxtFiltro_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltro.TextChanged
        ' Clears the current cell first, because DataGridView throws if the row holding the
        ' current cell is hidden.
        DtvClientes.CurrentCell = Nothing
        Dim mm As Integer = DtvClientes.Rows.Count - 1
        Dim ccc As Integer = DtvClientes.Rows.Count - 1
        Dim anOtherString As String = Nothing
        Dim anOtherString2 As String = Nothing
        Dim imgCom As New DataGridViewImageCell()
        ' A filter made only of spaces passes this test but trims to an empty string, which every
        ' checked cell contains, so every row with a checkable cell becomes visible again.
        If TxtFiltro.Text <> "" Then
            For i As Integer = mm To 0 Step -1
                DtvClientes.Rows(i).Visible = False
            Next
            mm = 0
            ccc = 0
            While ccc <> DtvClientes.Rows.Count

                For mm = 0 To DtvClientes.ColumnCount - 1


                    If Not IsDBNull(DtvClientes(mm, ccc).Value) Then
                        If DtvClientes.Rows(ccc).Cells(mm).EditType <> imgCom.EditType Then

                            anOtherString = LCase(LTrim(RTrim(DtvClientes(mm, ccc).Value)))
                            anOtherString2 = LCase(LTrim(RTrim(TxtFiltro.Text)))


                            If anOtherString.ToString.Contains(anOtherString2) Then
                                DtvClientes.Rows(ccc).Visible = True
                                ' The first matching cell is enough to show the row, so its
                                ' remaining cells are skipped.
                                Exit For
                            End If
                        End If
                    End If

                Next
                mm = 0

                ccc += 1
            End While
        Else
            For Each row As DataGridViewRow In DtvClientes.Rows
                DtvClientes.Rows(row.Index).Visible = True

            Next
        End If
    End Sub

End Class
End Namespace
