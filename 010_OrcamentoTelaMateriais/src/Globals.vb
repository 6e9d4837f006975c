Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput

''' <summary>
''' Members of this module are shared by the whole application, and conexão must be assigned before
''' any data function below runs, since each one builds its command on it.
''' </summary>
Module Globals
    Public Usuario As String
    Public dirTex As String
    Public doc As Document
    Public ed As Editor
    Public db As Autodesk.AutoCAD.DatabaseServices.Database
    Public conexão As SqlConnection

    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"

    Public CopyRight As String = "Copyright (c) 2017 CyneVex Softwares"

    ''' <summary>
    ''' Both folder paths end with a backslash, so callers can append a file name directly.
    ''' </summary>
    Public xres As String = My.Application.Info.DirectoryPath + "\xres\"
    Public DirImg As String = My.Application.Info.DirectoryPath + "\imgs\"

    'Outros
    Public SepDecimalDin As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    ''' <summary>
    ''' Both separators are read once, from the current culture, when the module is first used; the
    ''' currency and number separators can differ in some cultures.
    ''' </summary>
    Public SepDecimalNum As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

    ''' <summary>
    ''' Each of these functions loads a whole table into a new DataSet under the table's own name.
    ''' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, so they work
    ''' whether conexão is open or not.
    ''' </summary>
    Function MateriaisDS() As DataSet
        Dim Sql As String = "SELECT * FROM Materiais"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "Materiais")
        Return dataset
    End Function

    Function MarcasDS() As DataSet
        Dim Sql As String = "SELECT * FROM Marcas"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "Marcas")
        Return dataset
    End Function

    Function MateriaisRelacoesDS() As DataSet
        Dim Sql As String = "SELECT * FROM MateriaisRelacoes"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "MateriaisRelacoes")
        Return dataset
    End Function

    Function CategoriasDS() As DataSet
        Dim Sql As String = "SELECT * FROM categorias"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "categorias")
        Return dataset
    End Function

    Function UsuariosDS() As DataSet
        Dim Sql As String = "SELECT * FROM Usuarios"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "Usuarios")
        Return dataset
    End Function
    Function PecasDS() As DataSet
        Dim Sql As String = "SELECT * FROM Pecas"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "Pecas")
        Return dataset
    End Function

    Function OutrosEscolhidosTabelasDS() As DataSet
        Dim Sql As String = "SELECT * FROM OutrosEscolhidosTabelas"
        Dim cmd As New SqlCommand(Sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "OutrosEscolhidosTabelas")
        Return dataset
    End Function

    ''' Função que verifica se um material existe. 
    Function GetMatExists(ByVal codigo As String) As Boolean
        ' Matching ignores case and surrounding spaces on both sides, so input "Abc1" finds a
        ' stored " ABC1 ". Closing first means Open starts from a closed connection, and Close
        ' does not throw when the connection is already closed.
        GetMatExists = False
        conexão.Close()
        conexão.Open()
        Dim sql As String = "SELECT * FROM Materiais " &
        "WHERE LTRIM(RTRIM(LOWER(Codigo))) = @codigo "
        Dim cmd As SqlCommand = conexão.CreateCommand
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@codigo", LTrim(RTrim(LCase(codigo))))
        Try
            Dim objreader As SqlDataReader = cmd.ExecuteReader
            ' One row is enough to answer True. No row or a SqlException gives False.
            If objreader.Read Then
                conexão.Close()
                Return True
            End If
            objreader.Close()
            conexão.Close()
        Catch exp As SqlException
            conexão.Close()
            Return False
        End Try
        Return GetMatExists
    End Function

    ''' <summary>
    ''' Returns the third column of the last row whose first column equals nome exactly, with no
    ''' trimming and with case kept, or Nothing when no row matches.
    ''' </summary>
    Function VerificaUser(ByVal nome As String) As String
        Dim senha As String = Nothing
        Dim sql As String = "SELECT * FROM Usuarios"
        Dim cmd As New SqlCommand(sql, conexão)
        Dim sda As New SqlDataAdapter(cmd)
        Dim dataset As New DataSet
        sda.Fill(dataset, "usuarios")

        ' DataSet table lookup by name ignores case when only one table matches, so "Usuarios"
        ' finds the table filled as "usuarios".
        For Each row As DataRow In dataset.Tables("Usuarios").Rows
            If row.Item(0).ToString() = nome Then
                senha = row.Item(2).ToString()
            End If
        Next
        Return senha
    End Function
    Function GetConfig(ByVal codeitem As String)
        ' The connection is opened only when closed, and it is closed again after every lookup,
        ' even if it was open on entry.
        If conexão.State = ConnectionState.Closed Then conexão.Open()
        GetConfig = 0
        Dim sql As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        Dim reader As SqlDataReader
        Dim cmd As SqlCommand = conexão.CreateCommand
        cmd.CommandText = sql
        ' Only the input is lower-cased, not trimmed, so a codeitem with leading spaces never
        ' matches. A Nothing codeitem is sent as an empty string.
        cmd.Parameters.AddWithValue("@codigo", If(LCase(codeitem), ""))
        Try
            reader = cmd.ExecuteReader
            While reader.Read
                ' If several rows match, the last one read wins.
                GetConfig = Trim(CStr(reader.Item(2)))
            End While
        Catch exp As System.Exception
            ' Any failure gives 1, and no matching row leaves 0, so callers see "1" or "0" instead
            ' of a stored value.
            GetConfig = 1
        End Try
        conexão.Close()
        ' Converts the numeric defaults 0 and 1 to the strings "0" and "1", so the result is
        ' always a trimmed string.
        GetConfig = Trim(CStr(GetConfig))
    End Function

    ''' Função que verifica se um serviço de banco de dados existe. 
    Sub Service()
        ' This is the service name of the default SQL Server instance. Reading Status throws when
        ' no such service exists, and the application then exits.
        Dim svcName As String = "MSSQLSERVER"
        Dim scServicecontroller As New ServiceController(svcName)
        Try
            ' Apenas teste, este assunto abaixo é desprezado
            scServicecontroller.Status.ToString()
        Catch ex As System.Exception
            MsgBox("Serviço de banco de dados não encontrado. Provavelmente este recurso não está instalado. [exception=" & ex.Message & "]", MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End Try
        ' Only a stopped or stopping service starts the StartService.exe helper from the
        ' application folder. WaitForExit holds the caller until the helper finishes. If the
        ' helper cannot be launched, the application exits.
        If scServicecontroller.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or scServicecontroller.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
            Try
                ' Iniciando o serviço de banco de dados
                Dim oProc As New Process
                oProc.StartInfo.FileName = My.Application.Info.DirectoryPath + "\StartService.exe"
                oProc.Start()
                oProc.WaitForExit()
            Catch e As System.Exception
                MsgBox(e.Message, MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
            End Try
        End If
    End Sub

End Module
