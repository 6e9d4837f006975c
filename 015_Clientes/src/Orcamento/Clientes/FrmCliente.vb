Imports System.Data.Common

Namespace Orcamento.Clientes
''' <summary>
''' The client dialog. FrmListaClientes fills it and reads it back: with vl = 0 (new client) the
''' list writes the rows itself after OK; with vl = 1 (edit) nothing writes after it, so Salvar
''' updates ClientesN and replaces the client's addresses and contacts here.
''' </summary>
Public Class FrmCliente
    ''' <summary>
    ''' btnSalvar reads this field: only 1 makes this form write to the database itself.
    ''' </summary>
    Public vl As Integer = 0
    ''' <summary>
    ''' Person type written to ClientesN.Tipo by Gravar: 0 is a legal person and 1 a natural person.
    ''' ObterSelect keeps it in step with the checkboxes.
    ''' </summary>
    Public tp As Integer = 1

    ' Country list; the UF list below belongs to the first one (Brasil). Addresses abroad take the
    ' UF "EX" and the city "EXTERIOR", as Brazilian documents do.
    Private Shared ReadOnly Paises() As String = {"Brasil", "Argentina", "Paraguai", "Uruguai", "Chile", "Portugal", "Angola", "Moçambique", "Estados Unidos"}
    ''' <summary>
    ''' Estados and Capitais are parallel arrays of 28 entries each, so one index gives a UF and its
    ''' capital. Index 24 gives "SP" and "São Paulo", and the last index, 27, pairs "EX" with
    ''' "EXTERIOR".
    ''' </summary>
    Private Shared ReadOnly Estados() As String = {"AC", "AL", "AP", "AM", "BA", "CE", "DF", "ES", "GO", "MA", "MT", "MS", "MG", "PA", "PB", "PR", "PE", "PI", "RJ", "RN", "RS", "RO", "RR", "SC", "SP", "SE", "TO", "EX"}
    Private Shared ReadOnly Capitais() As String = {"Rio Branco", "Maceió", "Macapá", "Manaus", "Salvador", "Fortaleza", "Brasília", "Vitória", "Goiânia", "São Luís", "Cuiabá", "Campo Grande", "Belo Horizonte", "Belém", "João Pessoa", "Curitiba", "Recife", "Teresina", "Rio de Janeiro", "Natal", "Porto Alegre", "Porto Velho", "Boa Vista", "Florianópolis", "São Paulo", "Aracaju", "Palmas", "EXTERIOR"}

    ''' <summary>
    ''' Fills the country combo and selects Brasil, the first entry.
    ''' </summary>
    Public Sub CarregarPais(cb As ComboBox)
        cb.Items.Clear()
        cb.Items.AddRange(Paises)
        cb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the country's index, with 0 for Brasil and -1 for an empty or unknown name. For
    ''' example, " Chile " gives 4.
    ''' </summary>
    Public Function GetPaisSelecionado(pais As String) As Integer
        Return Array.IndexOf(Paises, Trim(pais))
    End Function

    ''' <summary>
    ''' The match ignores case through UCase: "sp" gives 24, "EX" gives 27, and an unknown UF gives
    ''' -1.
    ''' </summary>
    Public Function GetEstadoSelecionado(uf As String) As Integer
        Return Array.IndexOf(Estados, UCase(Trim(uf)))
    End Function

    ''' <summary>Fills a UF cell: Brazil's states (also when no country is chosen), else "EX".</summary>
    Public Sub CarregarEstado(idPais As Integer, cell As DataGridViewComboBoxCell)
        ' The current value is read before the items are cleared, so a stored UF outside the new
        ' list can be added back and stays valid.
        Dim atual As String = Trim(If(cell.Value, "").ToString)
        cell.Items.Clear()
        If idPais <= 0 Then
            ' Length - 2 leaves out "EX", so Brazil gets its 27 states. An unknown country (index
            ' -1) also gets this list.
            For i As Integer = 0 To Estados.Length - 2
                cell.Items.Add(Estados(i))
            Next
        Else
            ' Any other country offers only "EX".
            cell.Items.Add("EX")
        End If
        If atual <> "" AndAlso Not cell.Items.Contains(atual) Then cell.Items.Add(atual)
    End Sub

    ''' <summary>Fills a city cell: the state's capital and every city already stored for that UF.</summary>
    Public Sub CarregarCidades(idEstado As Integer, cell As DataGridViewComboBoxCell)
        Dim atual As String = Trim(If(cell.Value, "").ToString)
        Dim cidades As New List(Of String)
        ' An unknown UF (-1) gets no capital and no stored cities; only the current value is kept.
        If idEstado >= 0 Then
            cidades.Add(Capitais(idEstado))
            If Not IsNothing(conexão) Then
                ' The connection is opened only if it was closed, and closed only if this method
                ' opened it. A connection the caller already had open therefore stays open.
                Dim abrir As Boolean = conexão.State <> ConnectionState.Open
                If abrir Then conexão.Open()
                ' The capital comes first, then each distinct non-empty city stored for that UF,
                ' in reader order. Duplicates are dropped by the Contains check.
                Using cmd As DbCommand = Comando("SELECT Cidade FROM Clientes_enderecos WHERE UF=@p0", Estados(idEstado))
                    Using dr As DbDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            Dim cid As String = Trim(dr(0).ToString)
                            If cid <> "" AndAlso Not cidades.Contains(cid) Then cidades.Add(cid)
                        End While
                    End Using
                End Using
                If abrir Then conexão.Close()
            End If
        End If
        ' A typed city that is not stored yet stays selectable.
        If atual <> "" AndAlso Not cidades.Contains(atual) Then cidades.Add(atual)
        cell.Items.Clear()
        cell.Items.AddRange(cidades.ToArray)
    End Sub

    ''' <summary>0 = pessoa jurídica (CNPJ, IE), 1 = pessoa física (CPF, RG).</summary>
    Public Sub ObterSelect(tipo As Integer)
        ' Setting the checkboxes raises their CheckedChanged handlers, which call back here with
        ' the same type. The second pass assigns unchanged values, raises no events, and so ends
        ' the loop. For example, checking chkFisica calls ObterSelect(1); unchecking chkJuridica
        ' then calls ObterSelect(1) again, which changes nothing.
        tp = tipo
        chkJuridica.Checked = (tipo = 0)
        chkFisica.Checked = (tipo = 1)
        lbCnpj.Text = If(tipo = 0, "CNPJ:", "CPF:")
        lbIE.Text = If(tipo = 0, "Inscrição estadual:", "RG:")
    End Sub

    Private Sub chkJuridica_CheckedChanged(sender As Object, e As EventArgs) Handles chkJuridica.CheckedChanged
        ObterSelect(If(chkJuridica.Checked, 0, 1))
    End Sub

    Private Sub chkFisica_CheckedChanged(sender As Object, e As EventArgs) Handles chkFisica.CheckedChanged
        ObterSelect(If(chkFisica.Checked, 1, 0))
    End Sub

    Private Sub CbPais_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbPais.SelectedIndexChanged
        ' Column 5 is the UF. A country change reloads the UF list of every address row.
        For Each linha As DataGridViewRow In DtvEnderecos.Rows
            CarregarEstado(GetPaisSelecionado(CbPais.Text), linha.Cells(5))
        Next
    End Sub

    Private Sub btnAddEndereco_Click(sender As Object, e As EventArgs) Handles btnAddEndereco.Click
        ' The first address is tagged "Principal" and every later one "Entrega". Rows.Add returns
        ' the new row's index.
        Dim i As Integer = DtvEnderecos.Rows.Add(If(DtvEnderecos.Rows.Count = 0, "Principal", "Entrega"))
        CarregarEstado(GetPaisSelecionado(CbPais.Text), DtvEnderecos(5, i))
        ' For an address abroad, "EX" is set after the list is loaded, so the value is already
        ' among the cell's items.
        If GetPaisSelecionado(CbPais.Text) > 0 Then
            DtvEnderecos(5, i).Value = "EX"
        End If
        ' Moves the cursor to column 1, so typing starts in the new row.
        DtvEnderecos.CurrentCell = DtvEnderecos(1, i)
    End Sub

    Private Sub btnDelEndereco_Click(sender As Object, e As EventArgs) Handles btnDelEndereco.Click
        If Not IsNothing(DtvEnderecos.CurrentRow) Then DtvEnderecos.Rows.Remove(DtvEnderecos.CurrentRow)
    End Sub

    Private Sub btnAddContato_Click(sender As Object, e As EventArgs) Handles btnAddContato.Click
        ' Rows.Add() returns the index of the new empty row, and the cursor moves to its first
        ' cell.
        DtvContatos.CurrentCell = DtvContatos(0, DtvContatos.Rows.Add())
    End Sub

    Private Sub btnDelContato_Click(sender As Object, e As EventArgs) Handles btnDelContato.Click
        If Not IsNothing(DtvContatos.CurrentRow) Then DtvContatos.Rows.Remove(DtvContatos.CurrentRow)
    End Sub

    ' A chosen UF reloads that row's cities.
    Private Sub DtvEnderecos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DtvEnderecos.CellValueChanged
        ' Only a change in the UF column (5) rebuilds the city list in column 4 of the same row.
        ' The header row (-1) is skipped.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 5 Then
            CarregarCidades(GetEstadoSelecionado(If(DtvEnderecos(5, e.RowIndex).Value, "").ToString), DtvEnderecos(4, e.RowIndex))
        End If
    End Sub

    Private Sub DtvEnderecos_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DtvEnderecos.CurrentCellDirtyStateChanged
        ' Committing a combo pick at once makes CellValueChanged fire on selection instead of when
        ' the cell is left, so the city list follows the UF straight away.
        If DtvEnderecos.IsCurrentCellDirty AndAlso TypeOf DtvEnderecos.CurrentCell Is DataGridViewComboBoxCell Then
            DtvEnderecos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ' A city not yet in the list may be typed in.
    Private Sub DtvEnderecos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DtvEnderecos.EditingControlShowing
        ' DropDown style lets the city combo in column 4 accept typed text.
        If DtvEnderecos.CurrentCell.ColumnIndex = 4 AndAlso TypeOf e.Control Is ComboBox Then
            CType(e.Control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    Private Sub DtvEnderecos_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DtvEnderecos.CellValidating
        If e.ColumnIndex = 4 Then
            ' A typed city is added to the cell's items and set as its value, so the grid accepts
            ' a value that was not in the list.
            Dim cel As DataGridViewComboBoxCell = DtvEnderecos(4, e.RowIndex)
            Dim texto As String = Trim(If(e.FormattedValue, "").ToString)
            If texto <> "" AndAlso Not cel.Items.Contains(texto) Then
                cel.Items.Add(texto)
                cel.Value = texto
            End If
        End If
    End Sub

    ''' <summary>
    ''' The empty handler suppresses the grid's default error dialog for both grids.
    ''' </summary>
    Private Sub Dtv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DtvEnderecos.DataError, DtvContatos.DataError
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' The name or company name is the only field required here.
        If Trim(txtRazao.Text) = "" Then
            MsgBox("Informe o nome ou a razão social do cliente!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' EndEdit commits any cell still being edited, so Gravar and the calling list read its
        ' value.
        DtvEnderecos.EndEdit()
        DtvContatos.EndEdit()
        ' Only in edit mode does this form write. If the write fails, a message is shown and
        ' DialogResult stays unset, so the dialog remains open.
        If vl = 1 Then
            Try
                Gravar()
            Catch ex As Exception
                MsgBox("Erro ao gravar o cliente: " & ex.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try
        End If
        ' Setting DialogResult on a modal form closes it and returns OK to FrmListaClientes.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Edit mode: rewrites the client row and replaces its addresses and contacts.</summary>
    Private Sub Gravar()
        Dim chave As String = Trim(lblChave.Text)
        ' Closing and then opening leaves the connection freshly open whatever its state was.
        ' Finally closes it even when a statement fails.
        conexão.Close()
        conexão.Open()
        Try
            ' Values are passed in @p0…@p8 order. Under OleDb the markers become positional "?",
            ' so this order must match the SQL.
            Comando("UPDATE ClientesN SET [RespCad]=@p0,[NomeEmpresa]=@p1,[NomeFantasia]=@p2,[Socio]=@p3,[CNPJ]=@p4,[IE]=@p5,[Tipo]=@p6,[Pais]=@p7 WHERE [Codigo]=@p8",
                    lbResponsavel.Text, txtRazao.Text, txtFantasia.Text, TxtSocio.Text, txtCnpj.Text, TxtIE.Text, tp, CbPais.Text, chave).ExecuteNonQuery()
            ' Addresses are replaced wholesale: all of the client's rows are deleted and every
            ' grid row is inserted again.
            Comando("DELETE FROM Clientes_enderecos WHERE Codigo=@p0", chave).ExecuteNonQuery()
            For Each linha As DataGridViewRow In DtvEnderecos.Rows
                ' Grid columns 0 to 7 map in order to TipoEndereco, Endereco, Numero, Bairro,
                ' Cidade (4), UF (5), CEP and Complemento.
                Comando("INSERT INTO Clientes_enderecos ([Codigo],[TipoEndereco],[Endereco],[Numero],[Bairro],[Cidade],[UF],[CEP],[Complemento]) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)",
                        chave, linha.Cells(0).Value, linha.Cells(1).Value, linha.Cells(2).Value, linha.Cells(3).Value, linha.Cells(4).Value, linha.Cells(5).Value, linha.Cells(6).Value, linha.Cells(7).Value).ExecuteNonQuery()
            Next
            Comando("DELETE FROM Clientes_contatos WHERE Codigo=@p0", chave).ExecuteNonQuery()
            For Each linha As DataGridViewRow In DtvContatos.Rows
                ' Contact grid columns 0 to 4 map in order to NomeContato, Cargo, Tel1, Tel2 and
                ' Email.
                Comando("INSERT INTO Clientes_contatos ([Codigo],[NomeContato],[Cargo],[Tel1],[Tel2],[Email]) VALUES (@p0,@p1,@p2,@p3,@p4,@p5)",
                        chave, linha.Cells(0).Value, linha.Cells(1).Value, linha.Cells(2).Value, linha.Cells(3).Value, linha.Cells(4).Value).ExecuteNonQuery()
            Next
        Finally
            conexão.Close()
        End Try
    End Sub

    ' Values go through FrmListaClientes.AddParametros; "?" markers under OleDb (tcon = 1).
    Private Function Comando(sql As String, ParamArray valores() As Object) As DbCommand
        Dim cmd As DbCommand = conexão.CreateCommand()
        ' Each @pN becomes "?" for OleDb, so "WHERE UF=@p0" turns into "WHERE UF=?". \d+ also
        ' catches two-digit markers. Values then bind by position in the order they are passed.
        cmd.CommandText = If(tcon = 1, System.Text.RegularExpressions.Regex.Replace(sql, "@p\d+", "?"), sql)
        FrmListaClientes.AddParametros(cmd, valores)
        Return cmd
    End Function
End Class
End Namespace
