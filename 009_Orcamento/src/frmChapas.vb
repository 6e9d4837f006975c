' Shows the plate materials of the Chapas table in a grid, with buttons to add, edit, duplicate
' and delete them, and a text box that filters the grid. On load the bound dataset is filled, and
' the Chapas table and its index are created when testaTabela reports that the table cannot be
' read. Add, edit and duplicate all open a frmDadosChapa dialog whose tr value (0, 1 or 2) selects
' the mode, with an edge-band combo filled from the Fitas table; only the add path runs its own
' INSERT here. Every query shares the one conexão field, which each handler opens through
' AbreConexao and closes itself. After a change the list is refreshed by showing a new frmChapas
' modally and then closing this one.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.IO


Public Class frmChapas


    ''' <summary>
    ''' Names the local SQL Server instance with Windows integrated login; each query in this form
    ''' runs through the connection built from it.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' The one connection shared by every handler; each opens it first and closes it before showing
    ''' the next form.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    Public codigoAnt As String = Nothing
    ''' <summary>
    ''' Holds the Tipo column of the last row loaded for edit or duplicate, or 1 when that column is
    ''' NULL, and passes it on to the dialog's chk.
    ''' </summary>
    Public ft As Integer
    Public Sub frmChapas_Load() Handles MyBase.Load

        ' With constraints off, Fill loads rows that break the typed dataset's keys or non-null
        ' rules instead of throwing a ConstraintException.
        Me._C__Orcamento_Orcamento_mdfDataSet.EnforceConstraints = False
        ' The table adapter uses its own connection, so the grid is filled before conexão is
        ' opened for the table check.
        Me.ChapasTableAdapter.Fill(Me._C__Orcamento_Orcamento_mdfDataSet.Chapas)

        Try
            conexão.Open()
            ' testaTabela returns False only when its SELECT throws, and that is taken to mean the
            ' table is missing.
            If testaTabela("Chapas") = False Then
                Dim commandstring As String
                ' The column order fixes the ordinal indexes read back in edit and Duplicar: 0
                ' Codigo, 1 Descricao, 2 Base, 3 Altura, 4 Espessura, 5 Preco, 6 Desperdicio, 7
                ' Grupo, 8 SubGrupo, 9 PlContas, 10 Veio, 11 Textura, 12 Tipo, 13 Fita.
                commandstring = "CREATE TABLE dbo.Chapas  (Codigo  nchar(10) NOT NULL, Descricao nchar(100) NOT NULL, Base numeric(18,2) NOT NULL, Altura numeric(18,2) NOT NULL, Espessura numeric(18,2) NOT NULL, Preco numeric(18,2) NOT NULL, Desperdicio numeric(18,3) NULL, Grupo nchar(10) NULL, SubGrupo nchar(10) NULL, PlContas nchar(15) NULL, Veio bit NULL, Textura nvarchar(MAX), Tipo int NULL, Fita nchar(10) NULL  PRIMARY KEY (Codigo))"
                Dim com As New SqlCommand(commandstring, conexão)
                Dim resp As Integer = com.ExecuteNonQuery()
                commandstring = "CREATE UNIQUE INDEX IX_Chapas ON Chapas (Codigo ASC)"
                Dim comUnidade As New SqlCommand(commandstring, conexão)
                Dim respUnidade As Integer = comUnidade.ExecuteNonQuery()

            End If


            conexão.Close()

        Catch ex As Exception
            ' Any failure while opening the connection or creating the table is only shown; the
            ' form still opens with whatever Fill loaded.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Probes the table by running a SELECT and reading at most one row. An empty table still gives
    ''' True, and any exception gives a message and False. The query text is fixed to Chapas
    ''' whatever nome holds.
    ''' </summary>
    Public Function testaTabela(ByVal nome As String) As Boolean
        Dim dr As DbDataReader = Nothing
        Dim dc As DbCommand = conexão.CreateCommand()
        Dim commandTxt As String = "SELECT * FROM Chapas ORDER BY Codigo"
        dc.CommandText = commandTxt

        Try
            dr = dc.ExecuteReader()
            dr.Read()
            Return True

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            testaTabela = False
            MsgBox("Não tenho tabela")
        End Try

    End Function
    ''' <summary>
    ''' Add mode (tr = 0): fills the dialog's edge-band combo, shows the dialog, and on OK inserts a
    ''' row built from its fields, then reloads the list.
    ''' </summary>
    Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click

        Dim Form2 As New frmDadosChapa
        Form2.tr = 0
        Dim dataAdapter As SqlDataAdapter
        Dim sqlCmd As SqlCommand
        Dim dataste As DataSet
        Dim cmdTxt As String
        cmdTxt = "SELECT * FROM dbo.Fitas"
        sqlCmd = New SqlCommand(cmdTxt, conexão)

        dataAdapter = New SqlDataAdapter(sqlCmd)
        dataste = New DataSet()
        ' When the connection is closed, Fill opens it and closes it again, so this works before
        ' AbreConexao is called.
        dataAdapter.Fill(dataste, "Fitas")
        Dim user As DataRow
        Try
            Form2.ComboBox1.Items.Clear()
            ' The fixed first entry stands for no edge band and is preselected.
            Form2.ComboBox1.Items.Add("Sem fita de borda")

            For Each user In dataste.Tables("Fitas").Rows

                ' Column 1 of Fitas is the text shown in the combo. Edit and Duplicar compare
                ' column 0 against the stored Chapas.Fita to find which entry to select.
                Form2.ComboBox1.Items.Add(user.Item(1).ToString)
            Next
            Form2.ComboBox1.SelectedItem = "Sem fita de borda"


        Catch ex2 As Exception
            MsgBox(ex2.Message + ": Não foi possível adicionar as fitas de borda a lista!")
        End Try


        Form2.ShowDialog()
        Try
            ' The connection is opened before the DialogResult check. The empty-code exit and the
            ' insert both close it; a cancelled dialog leaves it open.
            AbreConexao()
            If (Form2.DialogResult = System.Windows.Forms.DialogResult.OK) Then

                Dim Codigo As String = Form2.txtCodigo.Text
                Dim Desc As String = Form2.txtDescricao.Text
                Dim Base As String = Form2.txtBase.Text
                Dim Altura As String = Form2.txtAltura.Text
                Dim esp As String = Form2.txtEspessura.Text
                Dim Preco As String = Form2.txtPreco.Text
                Dim desp As String = Form2.txtDesperdicio.Text

                Dim tipo As String = Form2.rtipo()
                Dim subg As String = Form2.txtSubGrupo.Text
                Dim Contas As String = Form2.txtContas.Text
                Dim Veio As Integer = 0
                Dim cam As String = Form2.imgloc
                Dim aux As Integer = Form2.rad
                Dim fita As String = Form2.ffita
                If Form2.chkVeio.Checked = True Then
                    Veio = "1"
                Else
                    Veio = "0"
                End If
                ' Codigo is the NOT NULL primary key, so a blank or all-space code stops the save
                ' before any SQL is sent.
                If Form2.txtCodigo.Text.Trim = "" Then
                    MsgBox(" Formulario Vazio, nada a ser gravado, retorno")
                    conexão.Close()
                    Exit Sub
                End If

                Form2.imgloc = cam
                Dim commandstring As String = "INSERT INTO dbo.Chapas (Codigo,Descricao,Base,Altura,Espessura,Preco, Desperdicio,Veio, Grupo, SubGrupo, PlContas, Textura, Tipo, Fita)  VALUES (@Codigo, @Descricao, @Base, @Altura, @Espessura, @Preco, @Desperdicio, @Veio, @Grupo, @SubGrupo, @PlContas, @Textura, @Tipo, @Fita)"
                Dim com As New SqlCommand(commandstring, conexão)
                com.Parameters.AddWithValue("@Codigo", Codigo)
                com.Parameters.AddWithValue("@Descricao", Desc)
                ' The decimal comma is swapped for a dot, so "2,75" is sent as "2.75" and SQL
                ' Server converts the string to numeric(18,2) 2.75. Text such as "1.234,5" becomes
                ' "1.234.5", fails the conversion, and ends in the catch below.
                com.Parameters.AddWithValue("@Base", Replace(Base, ",", "."))
                com.Parameters.AddWithValue("@Altura", Replace(Altura, ",", "."))
                com.Parameters.AddWithValue("@Espessura", Replace(esp, ",", "."))
                com.Parameters.AddWithValue("@Preco", Replace(Preco, ",", "."))
                com.Parameters.AddWithValue("@Desperdicio", Replace(desp, ",", "."))
                com.Parameters.AddWithValue("@Veio", CStr(Veio))
                ' If() swaps Nothing for an empty string so that each parameter carries a value.
                com.Parameters.AddWithValue("@Grupo", If(tipo, ""))
                com.Parameters.AddWithValue("@SubGrupo", subg)
                com.Parameters.AddWithValue("@PlContas", Contas)
                com.Parameters.AddWithValue("@Textura", If(cam, ""))
                ' The dialog's rad value goes to the int Tipo column as text, and the server
                ' converts it.
                com.Parameters.AddWithValue("@Tipo", CStr(aux))
                com.Parameters.AddWithValue("@Fita", If(fita, ""))
                ' A Codigo that already exists breaks the primary key. The exception goes to the
                ' catch below and the list is not reloaded.
                Dim resp As Integer = com.ExecuteNonQuery()

                conexão.Close()
                ' The list is reloaded by opening a fresh frmChapas modally. This instance stays
                ' hidden underneath until that one closes, and then closes too.
                Me.Hide()
                Dim nova As New frmChapas
                nova.ShowDialog()
                Me.Close()

            End If
        Catch ex As Exception
            ' Closes the connection and shows this form again, because the failure may come after
            ' Me.Hide.
            conexão.Close()
            MsgBox(ex.Message)
            Me.Update()
            Me.Visible = True
        End Try

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        conexão.Close()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Edit mode (tr = 1): loads the row whose key is in the first grid column of the current row
    ''' into the dialog, then reloads the list however the dialog closed.
    ''' </summary>
    Private Sub btnEditarCh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        AbreConexao()
        ' A selected row is needed. CurrentRow is Nothing when the grid is empty or after the
        ' filter has cleared the current cell; then there is nothing to edit.
        If DataGridView1.CurrentRow Is Nothing Then conexão.Close() : Exit Sub
        Dim registro As Integer = DataGridView1.CurrentRow.Index
        ' The first grid column is used as the Codigo key.
        Dim codigo As String = DataGridView1.Item(0, registro).Value
        Dim cmdTxt As String = "SELECT * FROM Chapas WHERE Codigo = @codigo  ORDER BY Codigo"
        Dim Existe As Boolean = False

        Dim cmdTxtfita As String
        cmdTxtfita = "SELECT * FROM dbo.Fitas"
        Dim sqlCmd2 As SqlCommand = New SqlCommand(cmdTxtfita, conexão)
        Dim DataAdapter5 As SqlDataAdapter = New SqlDataAdapter(sqlCmd2)
        Dim Dts5 As DataSet = New DataSet()
        ' Two identical Fitas datasets are loaded: Dts5 fills the combo and Dts7 is searched for
        ' the row's stored Fita code.
        DataAdapter5.Fill(Dts5, "Fitas")

        Dim cmdTxtfita2 As String
        cmdTxtfita2 = "SELECT * FROM dbo.Fitas"
        Dim sqlCmd4 As SqlCommand = New SqlCommand(cmdTxtfita2, conexão)
        Dim DataAdapter7 As SqlDataAdapter = New SqlDataAdapter(sqlCmd4)
        Dim Dts7 As DataSet = New DataSet()
        DataAdapter7.Fill(Dts7, "Fitas")

        If conexão IsNot Nothing Then
            ' End Using disposes the shared connection; the refresh below works anyway because the
            ' new frmChapas builds its own.
            Using conexão
                Dim Form2 As New frmDadosChapa
                Form2.tr = 1
                Dim comand As SqlCommand = conexão.CreateCommand()
                comand.CommandText = cmdTxt
                comand.Parameters.AddWithValue("@codigo", codigo)
                Dim reader As DbDataReader = comand.ExecuteReader()
                ' When no row has this code, for example after another user deleted it, the dialog
                ' opens empty.
                If reader.Read() Then
                    Form2.txtCodigo.Text = Trim(reader.Item(0))
                    Form2.txtDescricao.Text = LTrim(RTrim((reader.Item(1))))
                    Form2.txtBase.Text = Trim(Val(reader.Item(2)))
                    Form2.txtAltura.Text = Trim(Val(reader.Item(3)))
                    Form2.txtEspessura.Text = Trim(reader.Item(4))
                    Form2.txtPreco.Text = Trim(reader.Item(5))
                    Form2.txtDesperdicio.Text = Trim(Val(reader.Item(6)))
                    ' Grupo is passed on only when it is non-null and numeric, otherwise 0. The
                    ' add path writes rtipo() into this column.
                    Form2.tipo = If(Not IsDBNull(reader.Item(7)) And IsNumeric(reader.Item(7)), reader.Item(7), 0)
                    Form2.txtSubGrupo.Text = Trim(reader.Item(8))
                    Form2.txtContas.Text = Trim(reader.Item(9))

                    ' A stored image path is kept only if the file still exists. A NULL path gives
                    ' a single space, and a path to a missing file leaves imgloc as the dialog set
                    ' it.
                    If Not IsDBNull(reader.Item(11)) Then
                        If File.Exists(LTrim(RTrim(reader.Item(11)))) = True Then Form2.imgloc = LTrim(RTrim(reader.Item(11)))
                    Else
                        Form2.imgloc = " "
                    End If
                    If Not IsDBNull(reader.Item(12)) Then
                        ft = Trim(reader.Item(12))
                        Form2.chk = ft
                    Else
                        ft = 1
                        Form2.chk = ft
                    End If

                    Try
                        Form2.ComboBox1.Items.Clear()
                        Form2.ComboBox1.Items.Add("Sem fita de borda")
                        For Each user As DataRow In Dts5.Tables("Fitas").Rows

                            Form2.ComboBox1.Items.Add(LTrim(RTrim(user.Item(1).ToString)))

                        Next
                    Catch ex2 As Exception
                        MsgBox(ex2.Message + ": Não foi possível adicionar as fitas de borda a lista!")
                    End Try



                    Try
                        For Each user As DataRow In Dts7.Tables("Fitas").Rows
                            If Not IsDBNull(reader.Item(13)) Then
                                If LTrim(RTrim(reader.Item(13))) = LTrim(RTrim(user.Item(0).ToString)) Then

                                    Form2.ComboBox1.SelectedItem = LTrim(RTrim(user.Item(1).ToString))

                                    Exit Try

                                End If

                            Else
                                Form2.ComboBox1.SelectedItem = "Sem fita de borda"
                                Exit Try
                            End If
                        Next
                        Form2.ComboBox1.SelectedItem = "Sem fita de borda"
                    Catch ex3 As Exception
                        MsgBox(ex3.Message + ": Não foi possível selecionar")
                    End Try

                    ' Veio is a bit column, read here as a Boolean.
                    If reader.Item(10) = True Then Form2.chkVeio.Checked = True Else Form2.chkVeio.Checked = False
                End If
                ' The dialog is shown while the reader is still open on the shared connection.
                Form2.ShowDialog()



            End Using
        End If
        Me.Hide()
        Dim nova As New frmChapas
        conexão.Close()
        nova.ShowDialog()
        Me.Close()

    End Sub
    ''' <summary>
    ''' Opens the shared connection. Any failure, including a connection that is already open, is
    ''' only shown and not rethrown, so the caller goes on and fails at its first command.
    ''' </summary>
    Public Sub AbreConexao()
        Try

            conexão.Open()
            If conexão.State = ConnectionState.Open Then

            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        ' Asks for confirmation first; only Yes deletes.
        Dim result As DialogResult = MsgBox("Tem certeza que deseja excluir este material?", MsgBoxStyle.YesNo)
        If result = DialogResult.Yes Then
            Try
                AbreConexao()
                ' With no current row this throws, and the catch shows the message and closes the
                ' connection.
                Dim registro As Integer = DataGridView1.CurrentRow.Index
                Dim codigo As String = DataGridView1.Item(0, registro).Value
                Dim commandstring As String = "DELETE FROM dbo.Chapas WHERE Codigo = @codigo"
                Dim com As New SqlCommand(commandstring, conexão)
                com.Parameters.AddWithValue("@codigo", codigo)
                ' A code with no matching row affects 0 rows and raises no error; the list is
                ' still reloaded.
                Dim resp As Integer = com.ExecuteNonQuery()
                Me.Hide()
                Dim nova As New frmChapas
                conexão.Close()
                nova.ShowDialog()
                Me.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                conexão.Close()
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Duplicate mode (tr = 2): fills the dialog from the selected row like edit does, but leaves
    ''' txtCodigo empty so that a new key can be entered.
    ''' </summary>
    Public Sub Duplicar()

        Dim Form2 As New frmDadosChapa
        Form2.tr = 2

        AbreConexao()
        ' Nothing to duplicate without a current row (empty grid or a filter cleared the cell).
        If DataGridView1.CurrentRow Is Nothing Then conexão.Close() : Exit Sub
        Dim registro As Integer = DataGridView1.CurrentRow.Index
        Dim codigo As String = DataGridView1.Item(0, registro).Value
        Dim cmdTxt As String = "SELECT * FROM Chapas WHERE Codigo = @codigo  ORDER BY Codigo"
        Dim Existe As Boolean = False

        Dim cmdTxtfita As String
        cmdTxtfita = "SELECT * FROM dbo.Fitas"
        Dim sqlCmd2 As SqlCommand = New SqlCommand(cmdTxtfita, conexão)
        Dim DataAdapter5 As SqlDataAdapter = New SqlDataAdapter(sqlCmd2)
        Dim Dts5 As DataSet = New DataSet()
        DataAdapter5.Fill(Dts5, "Fitas")

        Dim cmdTxtfita2 As String
        cmdTxtfita2 = "SELECT * FROM dbo.Fitas"
        Dim sqlCmd4 As SqlCommand = New SqlCommand(cmdTxtfita2, conexão)
        Dim DataAdapter7 As SqlDataAdapter = New SqlDataAdapter(sqlCmd4)
        Dim Dts7 As DataSet = New DataSet()
        DataAdapter7.Fill(Dts7, "Fitas")


        If conexão IsNot Nothing Then
            Using conexão
                Try

                    Dim comand As SqlCommand = conexão.CreateCommand()
                    comand.CommandText = cmdTxt
                    comand.Parameters.AddWithValue("@codigo", codigo)
                    Dim reader As DbDataReader = comand.ExecuteReader()
                    ' The result of Read is not checked. When the code has no row, the first Item
                    ' access throws, the catch shows it, and the dialog below still opens partly
                    ' filled.
                    reader.Read()

                    Form2.txtDescricao.Text = LTrim(RTrim((reader.Item(1))))
                    Form2.txtBase.Text = Trim(Val(reader.Item(2)))
                    Form2.txtAltura.Text = Trim(Val(reader.Item(3)))
                    Form2.txtEspessura.Text = Trim(reader.Item(4))
                    Form2.txtPreco.Text = Trim(reader.Item(5))
                    Form2.txtDesperdicio.Text = Trim(Val(reader.Item(6)))
                    Form2.tipo = If(Not IsDBNull(reader.Item(7)) And IsNumeric(reader.Item(7)), reader.Item(7), 0)
                    Form2.txtSubGrupo.Text = Trim(reader.Item(8))
                    Form2.txtContas.Text = Trim(reader.Item(9))

                    If Not IsDBNull(reader.Item(11)) Then
                        If File.Exists(LTrim(RTrim(reader.Item(11)))) = True Then Form2.imgloc = LTrim(RTrim(reader.Item(11)))
                    Else
                        Form2.imgloc = " "
                    End If
                    If Not IsDBNull(reader.Item(12)) Then
                        ft = Trim(reader.Item(12))
                        Form2.chk = ft
                    Else
                        ft = 1
                        Form2.chk = ft
                    End If

                    Try
                        Form2.ComboBox1.Items.Clear()
                        Form2.ComboBox1.Items.Add("Sem fita de borda")
                        For Each user As DataRow In Dts5.Tables("Fitas").Rows

                            Form2.ComboBox1.Items.Add(LTrim(RTrim(user.Item(1).ToString)))

                        Next
                    Catch ex2 As Exception
                        MsgBox(ex2.Message + ": Não foi possível adicionar as fitas de borda a lista!")
                    End Try


                    Try
                        For Each user As DataRow In Dts7.Tables("Fitas").Rows
                            If Not IsDBNull(reader.Item(13)) Then
                                If LTrim(RTrim(reader.Item(13))) = LTrim(RTrim(user.Item(0).ToString)) Then

                                    Form2.ComboBox1.SelectedItem = LTrim(RTrim(user.Item(1).ToString))

                                    Exit Try

                                End If

                            Else
                                Form2.ComboBox1.SelectedItem = "Sem fita de borda"
                                Exit Try
                            End If

                        Next

                        Form2.ComboBox1.SelectedItem = "Sem fita de borda"
                    Catch ex3 As Exception
                        MsgBox(ex3.Message + ": Não foi possível selecionar")
                    End Try

                    If reader.Item(10) = True Then
                        Form2.chkVeio.Checked = True
                    Else
                        Form2.chkVeio.Checked = False
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try
            End Using


        End If
        ' The dialog opens after End Using, whether or not loading worked, and the list is
        ' reloaded after it closes.
        Form2.ShowDialog()
        Me.Hide()
        Dim nova As New frmChapas
        Me.Hide()
        conexão.Close()
        nova.ShowDialog()
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicar.Click
        Duplicar()
    End Sub

    ''' <summary>
    ''' Filters in place: hides all rows except the binding position, then shows each row where any
    ''' non-image cell, trimmed and lowercased, contains the trimmed and lowercased search text.
    ''' Empty text shows every row again.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' A DataGridView refuses to hide the row of its current cell, so the current cell is
        ' cleared before any row is hidden.
        DataGridView1.CurrentCell = Nothing
        Dim c As Integer = DataGridView1.Rows.Count - 1
        Dim i As Integer = c
        ' Turn off visibility on all rows
        Dim txvar1 As String = Nothing
        Dim txvar2 As String = Nothing
        Dim imgC As New DataGridViewImageCell
        ' Mono also refuses to hide the row at the binding position: that row stays until the end.
        Dim p As Integer = ChapasBindingSource.Position
        If TextBox1.Text <> "" Then
            Do While i >= 0
                If i <> p Then DataGridView1.Rows(i).Visible = False
                i = i - 1
            Loop
            i = 0
            c = 0
            Do While c <> DataGridView1.Rows.Count
                For i = 0 To DataGridView1.ColumnCount - 1 ' Unless found loop through every item in every column
                    If IsDBNull(DataGridView1.Item(i, c).Value) = False Then
                        ' Image cells are skipped by comparing their EditType with that of a new
                        ' DataGridViewImageCell, because their values are not text.
                        If Not DataGridView1.Rows(c).Cells(i).EditType Is imgC.EditType Then
                            ' Example: a search for " Mdf " becomes "mdf", which is found in the
                            ' cell "MDF Branco" once it is lowercased to "mdf branco".
                            txvar1 = LCase(LTrim(RTrim(DataGridView1.Item(i, c).Value)))
                            txvar2 = LCase(LTrim(RTrim(TextBox1.Text)))
                            If txvar1.ToString.Contains(txvar2) Then
                                DataGridView1.Rows(c).Visible = True
                                ' Setting p to -1 marks the binding-position row as matched, so
                                ' the step after the loop leaves it shown.
                                If c = p Then p = -1
                                Exit For
                            End If
                        End If
                    End If
                Next  ' Loop x
                i = 0
                c = c + 1
            Loop
            ' The binding position moves to a shown row, then its unmatched row is hidden too.
            If p >= 0 Then
                For Each dgvr As DataGridViewRow In DataGridView1.Rows
                    If dgvr.Visible And dgvr.Index <> p Then ChapasBindingSource.Position = dgvr.Index : Exit For
                Next
                ' When no other row is visible, the position cannot move, and the unmatched row at
                ' p stays shown.
                If ChapasBindingSource.Position <> p Then DataGridView1.Rows(p).Visible = False
            End If
        Else
            ' Empty search text shows every row again.
            For Each dgvr As DataGridViewRow In DataGridView1.Rows
                DataGridView1.Rows(dgvr.Index).Visible = True
            Next
        End If


    End Sub
End Class
