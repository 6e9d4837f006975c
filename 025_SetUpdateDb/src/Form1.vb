' Brings an existing SQL Server database up to the table layout the rest of the program reads,
' then closes the form. A one-shot timer started in Load calls UpdateData, which walks a fixed
' list of tables: missing ones are created, categorias is refilled when it has fewer than 4 rows,
' Parametros is dropped and rebuilt when it has fewer than 10, and Portas is rebuilt when its
' first row has 16 columns. The fill routines read semicolon- or tab-separated text from project
' resources and insert one parameterized row per line. All methods share the single conexão
' object, and every command is preceded by a Close and Open, so each step gets an open connection
' whatever state the previous step left it in.
Imports System.Data.SqlClient

Public Class Form1
    ''' <summary>
    ''' Initial Catalog carries the database name exactly as written, here a file path, on the
    ''' default local instance, signing in with the current Windows account.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Fields initialize in declaration order, so ConnString already holds its value when this
    ''' connection is built; this one connection is used by every method in the form.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    Public dir1 As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Tail of the application folder from the last occurrence of the searched name onward; e.g.
    ''' C:\Apps\&lt;name&gt;20 gives &lt;name&gt;20. PreencherPortas puts it into image paths. With
    ''' no occurrence LastIndexOf returns -1 and Substring throws while the form is constructed, so
    ''' the install path must contain that name.
    ''' </summary>
    Public minhapasta As String = dir1.Substring(dir1.LastIndexOf("DomusCAD"))

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The work runs from Tick rather than Load: Tick fires from the message loop one second
        ' after Load returns, when the form has already been shown.
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Each block checks one table and acts on its own; a failure in one block is reported in a
    ''' message box and the following blocks still run. A fill routine called right after CREATE
    ''' sits inside the same Try, so an exception escaping the fill is reported as an error creating
    ''' that table.
    ''' </summary>
    Public Sub UpdateData()
        'cria a tabela de categorias e preenche:

        If ExisteTabela("categorias") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[categorias](" &
               "[Codigo] [nchar](50) NOT NULL," &
               "[Unidade] [nchar](10) NULL," &
               "[Chave] [numeric](18, 2) NULL," &
               "[ID] [nchar](10) NULL," &
               "[IDtipo] [nchar](10) NULL" &
               ") ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

                'preenche a tabela categorias
                PreencherCategorias()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""categorias""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try

        Else
            ' An existing table with 0 to 3 rows is refilled; PreencherCategorias deletes all rows
            ' first, so a partial fill is replaced, not duplicated. E.g. an insert error after 2
            ' rows leaves 2, the next run sees 2 < 4 and reloads the whole resource.
            If CountLinhas("categorias") < 4 Then
                PreencherCategorias()
            End If
        End If

        ' ClientesN and the tables after it up to usuarios are only created when absent; an
        ' existing table is left as it is even if its columns differ, and none of them is filled.
        If ExisteTabela("ClientesN") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[ClientesN](" &
               "[Codigo] [nchar](10) NOT NULL, " &
               "[RespCad] [nchar](50) NULL," &
               "[NomeEmpresa] [nchar](50) NULL, " &
               " [NomeFantasia] [nchar](50) NULL," &
               " [Socio] [nchar](50) NULL," &
               " [CNPJ] [nchar](20) NULL," &
               " [IE] [nchar](20) NULL," &
               " [Tipo] [nchar](2) NULL," &
               " [Pais] [nchar](30) NULL " &
               ") ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""ClientesN""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("Clientes_contatos") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[Clientes_contatos](" &
                "[Codigo] [nchar](10) NOT NULL," &
                " [NomeContato] [nchar](50) NOT NULL," &
                " [Cargo] [nchar](30) NOT NULL," &
                " [Tel1] [nchar](15) NOT NULL," &
                " [Tel2] [nchar](15) NOT NULL," &
                " [Email] [nchar](50) NOT NULL " &
               ")"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Clientes_contatos""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("Clientes_enderecos") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[Clientes_enderecos](" &
                    "[Codigo] [nchar](10) NOT NULL," &
                    "[TipoEndereco] [nchar](15) NULL," &
                    " [Endereco] [nchar](70) NULL," &
                    "[Numero] [nchar](10) NULL," &
                    "[Complemento] [nchar](50) NULL," &
                    "[Bairro] [nchar](40) NULL," &
                    "[Cidade] [nchar](40) NULL," &
                    "[UF] [nchar](10) NULL," &
                    "[CEP] [nchar](10) NULL" &
                    ")"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Clientes_enderecos""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("Materiais") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            ' TEXTIMAGE_ON puts the nvarchar(max) columns (Img, MatBumpImg, Dwg, Custom) in the
            ' same PRIMARY filegroup as the rows.
            comando = "CREATE TABLE [dbo].[Materiais]([Codigo] [nchar](50) NOT NULL,[Descricao] [nchar](100) NULL,[Marca] [nchar](30) NULL,[Tipo] [numeric](18, 0) NULL,[Preco] [numeric](18, 2) NULL,[Desp] [numeric](18, 2) NULL,[Markup] [numeric](18, 2) NULL,[Valorfinal] [numeric](18, 2) NULL,[ModCalc] [numeric](18, 0) NULL,[Base] [numeric](18, 2) NULL,[Altura] [numeric](18, 2) NULL,[Espessura] [numeric](18, 2) NULL,[Aumento] [numeric](18, 2) NULL,[Img] [nvarchar](max) NULL,[Veio] [numeric](18, 0) NULL,[CodigoExt] [nchar](50) NULL,[FiltroTabela] [nchar](50) NULL,[BaseMin] [numeric](18, 2) NULL,[AlturaMin] [numeric](18, 2) NULL,[UseColor] [numeric](18, 0) NULL,[MatColor] [nchar](20) NULL,[MatWidth] [numeric](18, 2) NULL,[MatHeight] [numeric](18, 2) NULL,[MatRot] [numeric](18, 2) NULL,[MatBritness] [numeric](18, 2) NULL,[MatBrilho] [numeric](18, 2) NULL,[MatReflection] [numeric](18, 2) NULL,[MatTransp] [numeric](18, 2) NULL,[MatMap] [nchar](20) NULL,[MatBumpImg] [nvarchar](max) NULL,[MatBumpWidth] [numeric](18, 2) NULL,[MatBumpHeight] [numeric](18, 2) NULL,[Dwg] [nvarchar](max) NULL,[Custom] [nvarchar](max) NULL,[BarCode] [nchar](50) NULL,[Enable] [numeric](18, 0) NULL,[A] [numeric](18, 2) NULL,[B] [numeric](18, 2) NULL,[C] [numeric](18, 2) NULL,[D] [numeric](18, 2) NULL,[E] [numeric](18, 2) NULL,[F] [numeric](18, 2) NULL,[G] [numeric](18, 2) NULL,[H] [numeric](18, 2) NULL,[I] [numeric](18, 2) NULL,[J] [numeric](18, 2) NULL,[K] [numeric](18, 2) NULL,[L] [numeric](18, 2) NULL,[M] [numeric](18, 2) NULL,[N] [numeric](18, 2) NULL,[O] [numeric](18, 2) NULL,[P] [numeric](18, 2) NULL,[Q] [numeric](18, 2) NULL,[R] [numeric](18, 2) NULL,[S] [numeric](18, 2) NULL,[T] [numeric](18, 2) NULL,[U] [numeric](18, 2) NULL,[V] [numeric](18, 2) NULL,[W] [numeric](18, 2) NULL,[X] [numeric](18, 2) NULL,[Y] [numeric](18, 2) NULL,[Z] [numeric](18, 2) NULL) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Materiais""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("Pedidos") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[Pedidos](" &
                "[ID] [nchar](30) NULL," &
                "[Pedido] [nchar](50) NULL," &
                "[Vendedor] [nchar](50) NULL," &
                "[Data] [nchar](30) NULL," &
                "[Cliente] [nchar](10) NULL," &
                "[NomeCliente] [nvarchar](max) NULL," &
                "[Frete] [numeric](18, 2) NULL," &
                "[DescPercent] [numeric](18, 2) NULL," &
                "[Desconto] [numeric](18, 2) NULL," &
                "[Valor] [numeric](18, 2) NULL," &
                "[Status] [nchar](30) NULL," &
                "[Obs] [nvarchar](max) NULL," &
                "[LocalFile] [nvarchar](max) NULL," &
                "[Ordem] [nchar](30) NULL," &
                "[Nfe] [nchar](10) NULL," &
                "[NumNfe] [nchar](60) NULL," &
                "[Pais] [nchar](30) NULL" &
                ") ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Pedidos""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("Temp") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[Temp](" &
                "[Pedido] [nchar](30) NULL," &
                "[Codigo] [nchar](50) NULL" &
                ") ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Temp""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        If ExisteTabela("usuarios") = False Then
            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[usuarios](" &
                    "[Usuario] [nchar](30) NOT NULL," &
                    "[Senha] [nchar](30) NULL," &
                    "[Tipo] [nchar](20) NULL," &
                    "[Nome] [nchar](50) NULL," &
                    "[Doc] [nchar](20) NULL," &
                    "[Telefone1] [nchar](20) NULL," &
                    "[Telefone2] [nchar](20) NULL," &
                    "[Email] [nchar](50) NULL," &
                    "[Endereco] [nchar](50) NULL," &
                    "[Bairro] [nchar](20) NULL," &
                    "[Cidade] [nchar](20) NULL," &
                    "[Estado] [nchar](20) NULL," &
                    "[CEP] [nchar](10) NULL," &
                    "[Foto] [nvarchar](max) NULL" &
                ") ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Usuarios""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        ' Fewer than 10 rows, an absent table included, triggers a full rebuild. With no table,
        ' CountLinhas shows its own error and returns 0, the DROP below then fails and shows
        ' another, and CREATE and the fill still run because each has its own Try.
        If CountLinhas("Parametros") < 10 Then
            conexão.Close()
            conexão.Open()
            Dim comando0 As String
            comando0 = "DROP TABLE [dbo].[Parametros]"

            Dim objCmd0 As New SqlCommand(comando0, conexão)

            Dim numLinhas0 As Integer

            Try
                numLinhas0 = objCmd0.ExecuteNonQuery()
                conexão.Close()

            Catch ex As Exception
                MsgBox("Erro ao recilcar tabela ""Parametros""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try

            conexão.Close()
            conexão.Open()
            Dim comando As String
            comando = "CREATE TABLE [dbo].[Parametros]([Codigo] [nchar](30) NOT NULL,[Descrição] [nvarchar](max) NULL,[Valor] [nvarchar](max) NULL) ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

                ' Reached only when CREATE succeeded, so the fill works on a new empty table and
                ' needs no DELETE.
                PreencherParametros()

            Catch ex As Exception
                MsgBox("Erro ao criar tabela ""Parametros""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            End Try
        End If

        ' Portas is rebuilt only when CountColunas returns False: the first row has exactly 16
        ' fields (the older layout), or the table can't be read. The old table is dropped first in
        ' its own Try, so CREATE still runs when there is none.
        If CountColunas("Portas") = False Then
            conexão.Close()
            conexão.Open()
            Try
                Call New SqlCommand("DROP TABLE [dbo].[Portas]", conexão).ExecuteNonQuery()
            Catch ex As Exception
            End Try

            conexão.Close()
            conexão.Open()
            Dim comando As String
            ' 17 columns, one more than the 16 CountColunas looks for, so once this table holds a
            ' row the next run sees 17 and leaves it alone.
            comando = "CREATE TABLE [dbo].[Portas]([Codigo] [nchar](10) NOT NULL,[Descricao] [nchar](50) NOT NULL,[Tipo] [nchar](30) NOT NULL,[Valor] [numeric](18, 2) NOT NULL,[img] [nvarchar](max) NOT NULL,[chapa] [nvarchar](30) NULL,[revex] [nvarchar](30) NULL,[revin] [nvarchar](30) NULL,[b1] [nvarchar](30) NULL,[b2] [nvarchar](30) NULL,[b3] [nvarchar](30) NULL,[b4] [nvarchar](30) NULL,[dwg] [nvarchar](max) NULL,[pux] [nvarchar](max) NULL,[pos] [nchar](10) NULL,[trav] [nvarchar](30) NULL,[qtd] [numeric](18, 0) NULL) ON [PRIMARY]"

            Dim objCmd As New SqlCommand(comando, conexão)

            Dim numLinhas As Integer

            Try
                numLinhas = objCmd.ExecuteNonQuery()
                conexão.Close()

                ' PreencherPortas handles its own insert errors, so only a failed CREATE or a
                ' short resource line reaches the empty Catch below, which shows nothing.
                PreencherPortas()

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Lists every base table visible in the current database and compares TABLE_NAME with nome
    ''' without looking at the schema, so a same-named table outside dbo also counts as present. The
    ''' connection is closed on each return path. On a query error it shows a message and returns
    ''' False, which makes UpdateData try CREATE.
    ''' </summary>
    Private Function ExisteTabela(nome As String) As Boolean
        Dim resp As Boolean = False
        conexão.Close()
        conexão.Open()
        Dim dt As New DataTable()
        Dim query As String
        query = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_TYPE"
        Try
            Dim adapter As New SqlDataAdapter(query, conexão)
            adapter.Fill(dt)

            For Each row As DataRow In dt.Rows
                'Lets find ourself a table!  
                If row("TABLE_NAME").ToString() = nome Then
                    conexão.Close()
                    resp = True
                    Return True
                End If
            Next
            conexão.Close()
            resp = False
            Return False

        Catch ex As Exception
            MessageBox.Show("Erro ao verificar tabela: " & nome & vbNewLine & ex.Message)
            conexão.Close()
            resp = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts rows by reading the whole SELECT * result one row at a time, so the time grows with
    ''' table size. nome is placed unquoted in the SQL text, so it must be a plain table name. On
    ''' error, e.g. a missing table, it shows a message and returns 0. On success the connection
    ''' stays open with its reader; the Close at the start of the next call resets it.
    ''' </summary>
    Private Function CountLinhas(nome As String) As Integer
        Dim resp As Integer = 0
        conexão.Close()
        conexão.Open()
        Dim comandoconsult As String = "SELECT * FROM " & nome & ""
        Dim objCmd As New SqlCommand(comandoconsult, conexão)

        Dim i As Integer
        Dim contLinhas As Integer = 0

        Try

            Dim leitor As SqlDataReader = objCmd.ExecuteReader

            While leitor.Read

                contLinhas = contLinhas + 1

            End While

            resp = contLinhas

        Catch ex As Exception
            MsgBox("Erro ao verificar linhas da tabela: " & nome & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)
            conexão.Close()
            resp = 0
            Exit Function
        End Try

        Return resp
    End Function

    ''' <summary>
    ''' Returns False only when the first row has exactly 16 fields or the query fails, and True for
    ''' any other count and for an empty table, since FieldCount is read only after Read finds a
    ''' row. E.g. an empty Portas gives 0 and True and is kept whatever its layout; a missing Portas
    ''' shows an error and gives False, so UpdateData creates it.
    ''' </summary>
    Private Function CountColunas(nome As String) As Boolean
        Dim resp As Boolean = False
        conexão.Close()
        conexão.Open()
        Dim comandoconsult As String = "SELECT * FROM " & nome & ""
        Dim objCmd As New SqlCommand(comandoconsult, conexão)

        Dim i As Integer
        Dim contColunas As Integer = 0

        Try

            Dim leitor As SqlDataReader = objCmd.ExecuteReader

            If leitor.Read Then

                contColunas = leitor.FieldCount

            End If

            If contColunas = 16 Then

                conexão.Close()
                resp = False
                Return resp

            Else
                conexão.Close()
                resp = True
                Return resp

            End If

        Catch ex As Exception
            MsgBox("Erro ao verificar colunas da tabela: " & nome & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)
            conexão.Close()
            resp = False
            Return resp
        End Try

    End Function

    ''' <summary>
    ''' Empties categorias and reloads it from the Categorias resource, one row per non-blank line
    ''' with five semicolon-separated fields in column order. If the DELETE fails nothing is
    ''' inserted. The first failing INSERT stops the loop, keeping the rows inserted before it.
    ''' </summary>
    Private Sub PreencherCategorias()

        conexão.Close()
        conexão.Open()

        Dim comando As String
        comando = "DELETE FROM [dbo].[categorias]"

        Dim objCmd As New SqlCommand(comando, conexão)

        Dim numLinhas As Integer

        Try
            numLinhas = objCmd.ExecuteNonQuery()
            conexão.Close()

        Catch ex As Exception
            MsgBox("Erro ao deletar itens na tabela ""categorias""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

            Exit Sub

        End Try

        'insere os dados:
        Dim linhas() As String = Nothing
        For Each linha As String In My.Resources.Categorias.Split(vbNewLine)
            ' Removing vbLf strips line feeds left in a piece by the split; a piece that is then
            ' empty equals Nothing under VB string comparison and is skipped, so blank lines add
            ' no row.
            If linha.Replace(vbLf, "") <> Nothing Then
                linhas = linha.Replace(vbLf, "").Split(";")

                conexão.Close()
                conexão.Open()

                Dim comando2 As String
                comando2 = "INSERT INTO [dbo].[categorias] ([Codigo],[Unidade],[Chave],[ID],[IDtipo]) VALUES (@Codigo,@Unidade,@Chave,@ID,@IDtipo)"

                Dim objCmd2 As New SqlCommand(comando2, conexão)
                ' A line needs at least five fields; a shorter one throws here, outside the Try,
                ' and leaves the method. Extra fields are ignored. Chave goes in as text and SQL
                ' Server converts it to numeric(18, 2).
                objCmd2.Parameters.AddWithValue("@Codigo", linhas(0))
                objCmd2.Parameters.AddWithValue("@Unidade", linhas(1))
                objCmd2.Parameters.AddWithValue("@Chave", linhas(2))
                objCmd2.Parameters.AddWithValue("@ID", linhas(3))
                objCmd2.Parameters.AddWithValue("@IDtipo", linhas(4))

                Dim numLinhas2 As Integer

                Try
                    numLinhas2 = objCmd2.ExecuteNonQuery()
                    conexão.Close()

                Catch ex As Exception
                    MsgBox("Erro ao inserir itens na tabela ""categorias""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)
                    Exit For

                End Try

            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts one Parametros row per non-blank line of the Parametros resource, tab-separated in
    ''' the order code, description, value. It deletes nothing first; UpdateData calls it only right
    ''' after CREATE. Unlike PreencherCategorias, a failed INSERT shows a message and the loop goes
    ''' on with the next line.
    ''' </summary>
    Private Sub PreencherParametros()

        Dim linhas() As String = Nothing
        For Each linha As String In My.Resources.Parametros.Split(vbNewLine)

            ' Trim drops surrounding spaces before the line-feed strip, so a line of only spaces
            ' is skipped as blank.
            If Trim(linha).Replace(vbLf, "") <> Nothing Then
                linhas = Trim(linha).Replace(vbLf, "").Split(vbTab)

                conexão.Close()
                conexão.Open()

                Dim comando2 As String
                comando2 = "INSERT INTO [dbo].[Parametros] ([Codigo],[Descrição],[Valor]) VALUES (@Codigo,@Descricao,@Valor)"

                Dim objCmd2 As New SqlCommand(comando2, conexão)
                ' Three fields are needed; a line with fewer throws outside the Try and ends the
                ' fill, extra fields are ignored.
                objCmd2.Parameters.AddWithValue("@Codigo", linhas(0))
                objCmd2.Parameters.AddWithValue("@Descricao", linhas(1))
                objCmd2.Parameters.AddWithValue("@Valor", linhas(2))

                Dim numLinhas2 As Integer

                Try
                    numLinhas2 = objCmd2.ExecuteNonQuery()
                    conexão.Close()

                Catch ex As Exception
                    MsgBox("Erro ao inserir itens na tabela ""Parametros""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

                End Try

            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts one Portas row per non-blank line of the Portas resource, 17 tab-separated fields in
    ''' the column order of the INSERT. Like PreencherParametros it deletes nothing and continues
    ''' after a failed INSERT; a line with fewer than 17 fields throws before reaching its Try.
    ''' </summary>
    Private Sub PreencherPortas()

        Dim linhas() As String = Nothing
        For Each linha As String In My.Resources.Portas.Split(vbNewLine)
            If linha.Replace(vbLf, "") <> Nothing Then
                linhas = linha.Replace(vbLf, "").Split(vbTab)

                conexão.Close()
                conexão.Open()

                'atualizar demais portas.
                Dim comando2 As String
                comando2 = "INSERT INTO [dbo].[Portas] ([Codigo],[Descricao],[Tipo],[Valor],[img],[chapa],[revex],[revin],[b1],[b2],[b3],[b4],[dwg],[pux],[pos],[trav],[qtd]) VALUES (" &
                    "@Codigo,@Descricao,@Tipo,@Valor,@img,@chapa,@revex,@revin,@b1,@b2,@b3,@b4,@dwg,@pux,@pos,@trav,@qtd)"

                Dim objCmd2 As New SqlCommand(comando2, conexão)
                objCmd2.Parameters.AddWithValue("@Codigo", linhas(0))
                objCmd2.Parameters.AddWithValue("@Descricao", linhas(1))
                objCmd2.Parameters.AddWithValue("@Tipo", linhas(2))
                objCmd2.Parameters.AddWithValue("@Valor", linhas(3))
                ' Each occurrence of the fixed folder name in the image path is replaced by
                ' minhapasta, the tail of the running program's path; the other fields go in
                ' unchanged.
                objCmd2.Parameters.AddWithValue("@img", linhas(4).Replace("DomusCAD16M", minhapasta))
                objCmd2.Parameters.AddWithValue("@chapa", linhas(5))
                objCmd2.Parameters.AddWithValue("@revex", linhas(6))
                objCmd2.Parameters.AddWithValue("@revin", linhas(7))
                objCmd2.Parameters.AddWithValue("@b1", linhas(8))
                objCmd2.Parameters.AddWithValue("@b2", linhas(9))
                objCmd2.Parameters.AddWithValue("@b3", linhas(10))
                objCmd2.Parameters.AddWithValue("@b4", linhas(11))
                objCmd2.Parameters.AddWithValue("@dwg", linhas(12))
                objCmd2.Parameters.AddWithValue("@pux", linhas(13))
                objCmd2.Parameters.AddWithValue("@pos", linhas(14))
                objCmd2.Parameters.AddWithValue("@trav", linhas(15))
                ' Valor and qtd arrive as text and SQL Server converts them to numeric; a value
                ' that cannot convert fails only that line's INSERT.
                objCmd2.Parameters.AddWithValue("@qtd", linhas(16))

                Dim numLinhas2 As Integer

                Try
                    numLinhas2 = objCmd2.ExecuteNonQuery()
                    conexão.Close()

                Catch ex As Exception
                    MsgBox("Erro ao inserir itens na tabela ""Portas""" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Nothing)

                End Try
            End If
        Next

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping before UpdateData matters: its message boxes pump messages, and a timer still
        ' running would fire Tick again and start a second UpdateData while the first waits.
        Timer1.Stop()
        Timer1.Enabled = False
        UpdateData()
        ' Reached once UpdateData returns, closing the form after the last table step.
        Me.Close()
    End Sub

End Class
