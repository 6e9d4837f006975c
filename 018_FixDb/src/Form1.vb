Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Form that moves the parts table to a new schema: it renames dbo.Pecas to Pecas_bkp, recreates an
''' empty Pecas with a fixed column list and copies the backup rows back in. It does the work once,
''' from a timer tick, and then closes itself.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Opens the local default SQL Server instance with the current Windows account, on the catalog
    ''' named Orcamento.mdf.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' One connection is shared by every method. Each step closes and then reopens it, so a call
    ''' works whatever state the last step left it in, because Close on a closed connection does
    ''' nothing.
    ''' </summary>
    Public conexão As SqlClient.SqlConnection
    Public dir1 As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Keeps the install path from its last "DomusCAD" onward, e.g. "C:\Apps\DomusCAD\bin" gives
    ''' "DomusCAD\bin". If that text is absent, LastIndexOf returns -1 and Substring throws while
    ''' the form is being built.
    ''' </summary>
    Public minhapasta As String = dir1.Substring(dir1.LastIndexOf("DomusCAD"))

    Private Tabela As String = Nothing
    Private Tipo As String = Nothing
    ''' <summary>
    ''' These holders are Strings, so the 0 initialisers and the numeric columns read later are kept
    ''' as text, e.g. "0" or "15".
    ''' </summary>
    Private Peça As String = 0
    Private Descrição As String = Nothing
    Private Movel As String = 0
    Private Endereco As String = 0
    Private Material As String = 0
    Private Textura As String = 0
    Private Valor As String = 0
    Private ValorCliente As String = 0
    Private Dimx As String = 0
    Private Dimy As String = 0
    Private Dimz As String = 0
    Private Revex As String = 0
    Private Revin As String = 0
    Private Fesq As String = 0
    Private Faci As String = 0
    Private Fdir As String = 0
    Private Faba As String = 0
    Private Espessura As String = 0
    Private Base As String = 0
    Private Altura As String = 0
    Private Outros As String = 0

    ''' <summary>
    ''' Set only when the rows should be copied from Pecas_bkp into Pecas: either right after Pecas
    ''' was recreated, or when an existing Pecas is empty.
    ''' </summary>
    Private flagInserir As Boolean = False

    ''' <summary>
    ''' The connection is only created here; the real work waits for the first timer tick, 100 ms
    ''' later, so the form and its label can appear first.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        conexão = New SqlClient.SqlConnection(ConnString)
        Timer1.Enabled = True
        Timer1.Interval = 100
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Returns True when Pecas already holds a row with the same NomeTabela, Tipo and Peça. The
    ''' caller uses this to skip duplicates from the backup.
    ''' </summary>
    Public Function Exists(nomeTabela As String, tipoPeca As String, peca As String) As Boolean
        Dim exist As Boolean = False
        Try
            conexão.Close()
            conexão.Open()
            Dim tmp1 As String = "SELECT * FROM dbo.Pecas WHERE NomeTabela = @tabela AND Tipo = @tipo AND Peça = @peca "
            Dim comm1 As New SqlClient.SqlCommand(tmp1, conexão)
            comm1.Parameters.AddWithValue("@tabela", If(nomeTabela, ""))
            comm1.Parameters.AddWithValue("@tipo", If(tipoPeca, ""))
            comm1.Parameters.AddWithValue("@peca", If(peca, ""))
            ' The reader is never closed on its own; closing the connection on the next lines also
            ' closes it.
            Dim rd1 As SqlClient.SqlDataReader = comm1.ExecuteReader
            If rd1.HasRows Then exist = True
            conexão.Close()
        Catch ex As Exception
            ' On any error the message is shown and False is returned, so the caller will still
            ' attempt the insert.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try

        Return exist
    End Function

    ''' <summary>
    ''' Reads the names of every base table through INFORMATION_SCHEMA and returns True on an exact
    ''' match with nome. Query errors are reported and give False, but a failed Open above the Try
    ''' reaches the caller.
    ''' </summary>
    Private Function ExisteTabela(ByVal nome As String) As Boolean
        Dim bol As Boolean = False
        conexão.Close()
        conexão.Open()
        Dim tbl As New DataTable
        Dim strSQL As String = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_TYPE"
        Try
            Dim da As New SqlDataAdapter(strSQL, conexão)
            da.Fill(tbl)

            For Each linha As DataRow In tbl.Rows
                If linha("TABLE_NAME").ToString = nome Then
                    conexão.Close()
                    Return True
                End If
            Next
            conexão.Close()
            Return False

        Catch ex As Exception
            MessageBox.Show("Erro ao verificar tabela: " & nome & vbNewLine & ex.Message)
            conexão.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stops the timer at once so the migration runs a single time, even if a later step shows a
    ''' dialog.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Try

            ' No backup table yet means a first run, so Pecas is renamed to Pecas_bkp and a new
            ' Pecas is created.
            If ExisteTabela("Pecas_bkp") = False Then
                conexão.Close()
                conexão.Open()

                Dim stm As String = "sp_rename [Pecas], [Pecas_bkp];"
                Dim cmd As SqlCommand = New SqlCommand(stm, conexão)
                Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                conexão.Close()

                ' Any nonzero count counts as True. That includes the -1 that ExecuteNonQuery
                ' returns when a statement reports no row count. If the rename throws, the outer
                ' Catch ends the form instead.
                If rowsAffected Then
                    conexão.Close()
                    conexão.Open()

                    ' Defines the new layout of Pecas. Peça is nvarchar and every column except
                    ' NomeTabela allows NULL.
                    Dim tmp As String = "CREATE TABLE [dbo].[Pecas]([NomeTabela] [nchar](50) NOT NULL,[tipo] [nchar](10) NULL,[Peça] [nvarchar](30) NULL,[NomePeca] [nchar](60) NULL,[Movel] [nchar](30) NULL,[EnderecoEspessura] [int] NULL,[Material] [nchar](50) NULL,[Textura] [nchar](50) NULL,[Valor] [numeric](18, 2) NULL,[ValorCliente] [numeric](18, 2) NULL,[Dimx] [numeric](18, 2) NULL,[Dimy] [numeric](18, 2) NULL,[Dimz] [numeric](18, 2) NULL,[RevestimentoExt] [nchar](50) NULL,[RevestimentoInt] [nchar](50) NULL,[FitaEsq] [nchar](50) NULL,[FitaAcima] [nchar](50) NULL,[FitaDir] [nchar](50) NULL,[FitaAbaixo] [nchar](50) NULL,[Espessura] [numeric](18, 0) NULL,[Base] [numeric](18, 1) NULL,[Altura] [numeric](18, 1) NULL,[Outros] [int] NULL) ON [PRIMARY]"
                    Dim comm1 As SqlClient.SqlCommand = New SqlClient.SqlCommand(tmp, conexão)
                    Dim qtd As Integer = comm1.ExecuteNonQuery
                    conexão.Close()

                    flagInserir = True
                End If

            Else

                ' The backup already exists, so this is a rerun. Rows are copied only when Pecas
                ' is empty. If Pecas has rows, the form just reports that it finished.
                conexão.Close()
                conexão.Open()
                Dim strsql As String = "SELECT * FROM Pecas"
                Dim command As New SqlClient.SqlCommand(strsql, conexão)
                Dim adapter = New SqlClient.SqlDataAdapter(command)
                Dim ds = New DataSet
                adapter.Fill(ds, "Pecas")
                If ds.Tables("Pecas").Rows.Count = 0 Then flagInserir = True
                conexão.Close()

            End If

            If flagInserir Then
                ' The connection is closed at this point. SqlDataAdapter.Fill opens a closed
                ' connection and closes it again by itself.
                Dim tmp As String = "SELECT * FROM Pecas_bkp ORDER BY NomeTabela"
                Dim command As New SqlClient.SqlCommand(tmp, conexão)
                Dim adapter = New SqlClient.SqlDataAdapter(command)
                Dim ds = New DataSet
                    adapter.Fill(ds, "Pecas_bkp")
                    For Each dr As DataRow In ds.Tables("Pecas_bkp").Rows

                        ' nchar columns come back padded with spaces. Trimming and removing line
                        ' feeds turns e.g. "Armario" padded to 50 into "Armario". NULL becomes ""
                        ' for text columns and 0 for numeric ones.
                        Tabela = LTrim(RTrim((If(IsDBNull(dr.Item(0)), "", dr.Item(0))))).Replace(vbLf, "")
                        Tipo = LTrim(RTrim((If(IsDBNull(dr.Item(1)), "", dr.Item(1))))).Replace(vbLf, "")
                        Peça = LTrim(RTrim((If(IsDBNull(dr.Item(2)), "", dr.Item(2))))).Replace(vbLf, "")
                        Descrição = LTrim(RTrim((If(IsDBNull(dr.Item(3)), "", dr.Item(3))))).Replace(vbLf, "")
                        Movel = LTrim(RTrim((If(IsDBNull(dr.Item(4)), "", dr.Item(4))))).Replace(vbLf, "")
                        ' The int value is stored as text, e.g. 15 becomes "15". SQL Server
                        ' converts it back when it is inserted into the int column.
                        Endereco = (If(IsDBNull(dr.Item(5)), 0, dr.Item(5)))
                        Material = LTrim(RTrim((If(IsDBNull(dr.Item(6)), "", dr.Item(6))))).Replace(vbLf, "")
                        Textura = (If(IsDBNull(dr.Item(7)), "", dr.Item(7)))
                        Valor = (If(IsDBNull(dr.Item(8)), 0, dr.Item(8)))
                        ValorCliente = (If(IsDBNull(dr.Item(9)), 0, dr.Item(9)))
                        Dimx = (If(IsDBNull(dr.Item(10)), 0, dr.Item(10)))
                        Dimy = (If(IsDBNull(dr.Item(11)), 0, dr.Item(11)))
                        Dimz = (If(IsDBNull(dr.Item(12)), 0, dr.Item(12)))
                        Revex = LTrim(RTrim((If(IsDBNull(dr.Item(13)), "", dr.Item(13))))).Replace(vbLf, "")
                        Revin = LTrim(RTrim((If(IsDBNull(dr.Item(14)), "", dr.Item(14))))).Replace(vbLf, "")
                        Fesq = LTrim(RTrim((If(IsDBNull(dr.Item(15)), "", dr.Item(15))))).Replace(vbLf, "")
                        Faci = LTrim(RTrim((If(IsDBNull(dr.Item(16)), "", dr.Item(16))))).Replace(vbLf, "")
                        Fdir = LTrim(RTrim((If(IsDBNull(dr.Item(17)), "", dr.Item(17))))).Replace(vbLf, "")
                        Faba = LTrim(RTrim((If(IsDBNull(dr.Item(18)), "", dr.Item(18))))).Replace(vbLf, "")
                        Espessura = (If(IsDBNull(dr.Item(19)), 0, dr.Item(19)))
                        Base = (If(IsDBNull(dr.Item(20)), 0, dr.Item(20)))
                        Altura = (If(IsDBNull(dr.Item(21)), 0, dr.Item(21)))
                        Outros = (If(IsDBNull(dr.Item(22)), 0, dr.Item(22)))

                        LbUpdate.Text = "Backup de Tabela: " & vbCr & Tabela & " - " & Peça
                        ' Both coverings are cleared after being read, so every copied row gets
                        ' empty RevestimentoExt and RevestimentoInt whatever the backup held.
                        Revex = ""
                        Revin = ""

                        ' Rows whose three-part key is already in Pecas are skipped, so duplicates
                        ' in the backup and rows copied by an earlier run are not inserted twice.
                        If Exists(Tabela, Tipo, Peça) = False Then
                            Try
                                conexão.Close()
                                conexão.Open()
                                ' Only these thirteen columns are copied. Movel, Textura, Valor,
                                ' ValorCliente, the dimensions, Espessura, Base and Altura stay
                                ' NULL in the new rows even though they were read above.
                                Dim tmp2 As String = "INSERT INTO dbo.Pecas (NomeTabela,Tipo,Peça,NomePeca,EnderecoEspessura,Material,RevestimentoExt,RevestimentoInt,FitaEsq,FitaAcima,FitaDir,FitaAbaixo,Outros) " & _
                                " VALUES (@tabela,@tipo,@peca,@descricao,@endereco,@material,@revex,@revin,@fesq,@faci,@fdir,@faba,@outros)  "
                                Dim comando As New SqlClient.SqlCommand(tmp2, conexão)
                                comando.Parameters.AddWithValue("@tabela", If(Tabela, ""))
                                comando.Parameters.AddWithValue("@tipo", If(Tipo, ""))
                                comando.Parameters.AddWithValue("@peca", If(Peça, ""))
                                comando.Parameters.AddWithValue("@descricao", If(Descrição, ""))
                                comando.Parameters.AddWithValue("@endereco", If(Endereco, ""))
                                comando.Parameters.AddWithValue("@material", If(Material, ""))
                                comando.Parameters.AddWithValue("@revex", If(Revex, ""))
                                comando.Parameters.AddWithValue("@revin", If(Revin, ""))
                                comando.Parameters.AddWithValue("@fesq", If(Fesq, ""))
                                comando.Parameters.AddWithValue("@faci", If(Faci, ""))
                                comando.Parameters.AddWithValue("@fdir", If(Fdir, ""))
                                comando.Parameters.AddWithValue("@faba", If(Faba, ""))
                                comando.Parameters.AddWithValue("@outros", If(Outros, ""))
                                Dim qtd As Integer = comando.ExecuteNonQuery
                                conexão.Close()
                            Catch ex As Exception
                                ' A failed insert is reported and the loop goes on with the next
                                ' backup row.
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                                conexão.Close()
                            End Try
                        End If
                        ' Lets the form repaint so the label follows the loop while it runs on the
                        ' UI thread.
                        Application.DoEvents()
                    Next

            End If
            conexão.Close()
            MsgBox("Proceso terminado!", MsgBoxStyle.Information)
            Me.Close()

        Catch ex As Exception
            ' Any error outside the per-row insert, such as a failed rename, create or read, ends
            ' the run after showing its message.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            conexão.Close()
            Me.Close()

        End Try

    End Sub


End Class
