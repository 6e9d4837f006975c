Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.Data.SqlClient

Namespace Orcamento.Clientes
    Module Globals

        Public doc As Document
        Public ed As Editor
        Public db As Database
        ''' <summary>
        ''' Shared connection for every query in this module. It must be assigned before any
        ''' function here is called: ConfigDS uses an OleDb adapter when tcon is 1, while ClientesDS
        ''' and VerificaUser always build SqlClient commands on it.
        ''' </summary>
        Public conexão As Data.Common.DbConnection
        Public Usuario As String
        Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
        Public CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
        Public filetex As String = "C:\CyneVexTexturas"
        Public vPecas(,) As String

        ''' <summary>
        ''' Selects the data provider in ConfigDS: 1 means OleDb, and any other value means
        ''' SqlClient.
        ''' </summary>
        Public tcon As Integer
        ''' <summary>
        ''' Ends with a separator, so xres and mdfcru below can append names directly.
        ''' </summary>
        Public mpath As String = My.Application.Info.DirectoryPath & "\"
        ''' <summary>
        ''' Parent of the application folder, found by cutting at the last separator; for example
        ''' C:\App\Bin gives C:\App.
        ''' </summary>
        Public dirdomus As String = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
        Public xres As String = mpath & "xres\"
        Public mdfcru As String = mpath & "mdf_cru.jpg"

        Public Function ConfigDS() As DataSet
            Dim comm As Object
            If tcon = 1 Then
                comm = New System.Data.OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM config", conexão))
            Else
                comm = New SqlDataAdapter(New SqlCommand("SELECT * FROM Parametros", conexão))
            End If
            Dim ds As DataSet = New DataSet()
            ' Both providers fill a table named Parametros, so callers read one table name
            ' whichever source table was queried.
            comm.Fill(ds, "Parametros")
            Return ds
        End Function

        Public Function ClientesDS() As DataSet
            Dim comm As Object = New SqlDataAdapter(New SqlCommand("SELECT * FROM ClientesN", conexão))
            Dim ds As DataSet = New DataSet()
            comm.Fill(ds, "clientes")
            Return ds
        End Function

        Public Function VerificaUser(nome As String) As String
            'Começa rotina de verificação usuario
            Dim senha As String = Nothing
            Dim usersql As String
            Dim usercomm As SqlCommand
            Dim usersearch As SqlDataAdapter
            usersql = "SELECT * FROM Usuarios"
            usercomm = New SqlCommand(usersql, conexão)
            usersearch = New SqlDataAdapter(usercomm)
            'Carrega os dados que vieram do bds 
            Dim dsuser As DataSet = New DataSet
            usersearch.Fill(dsuser, "usuarios")
            For Each Dr As DataRow In dsuser.Tables("Usuarios").Rows
                ' Matches the first column against nome and takes the third column. There is no
                ' early exit, so the last matching row wins, and Nothing is returned when no row
                ' matches.
                If Dr(0).ToString = nome Then
                    senha = Dr(2).ToString
                End If
            Next
            'Termina rotina de verificação
            VerificaUser = senha
        End Function

    End Module
End Namespace
