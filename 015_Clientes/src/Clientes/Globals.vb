Imports System.Data.SqlClient

Namespace Clientes
Module Globals
    Public Usuario As String
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Shared by every query below; each Fill opens it when closed and closes it afterwards.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    Public CopyRight As String = "Copyright (c) 2017 CyneVex Softwares"
    Public xres As String = My.Application.Info.DirectoryPath & "\xres\"
    Public DirImg As String = My.Application.Info.DirectoryPath & "\imgs\"
    ''' <summary>
    ''' Loads every Parametros row into a new DataSet table named "Parametros".
    ''' </summary>
    Public Function ConfigDS() As DataSet
        Dim strConfig As String = "SELECT * FROM Parametros"
        Dim cmdConfig As New SqlCommand(strConfig, conexão)
        Dim adapterConfig As New SqlDataAdapter(cmdConfig)
        Dim dsConfig As New DataSet
        adapterConfig.Fill(dsConfig, "Parametros")
        Return dsConfig
    End Function
    ''' <summary>
    ''' ClientesN rows land in a table named "Clientes", the name callers must use.
    ''' </summary>
    Public Function ClientesDS() As DataSet
        Dim strClientes As String = "SELECT * FROM ClientesN"
        Dim adapterClientes As SqlDataAdapter
        Dim cmdClientes As New SqlCommand(strClientes, conexão)
        adapterClientes = New SqlDataAdapter(cmdClientes)
        Dim dsClientes As New DataSet
        adapterClientes.Fill(dsClientes, "Clientes")
        Return dsClientes
    End Function
    Public Function VerificaUser(ByVal nome As String) As String
        Dim pass As String = Nothing
        Dim strUsers As String = "SELECT * FROM Usuarios"
        Dim cmdUsers As New SqlCommand(strUsers, conexão)
        Dim adapterUsers As New SqlDataAdapter(cmdUsers)
        Dim dsUsers As New DataSet
        adapterUsers.Fill(dsUsers, "usuarios")
        ' The table was filled as "usuarios" but is still found, because DataSet name lookup
        ' ignores case when only one table matches.
        For Each linha As DataRow In dsUsers.Tables("Usuarios").Rows
            ' Exact, case-sensitive match on column 0; the loop never breaks, so with duplicate
            ' names the last row's column 2 wins.
            If linha.Item(0).ToString = nome Then
                pass = linha.Item(2).ToString
            End If
        Next
        ' Returns Nothing when no row matched.
        Return pass
    End Function
End Module
End Namespace
