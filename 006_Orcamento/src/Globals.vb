' Shares one SQL Server connection and some folder and file settings across the program, and
' provides helpers that read the database through it. The DataSet loaders read whole tables. The
' lookups return single values by a Codigo key from parameters, materials or any named table.
' Further helpers find a user by name, check the database service, and draw a tile that marks
' which of four sides are set. GetConfig, GetValor, GetMaterial and GetPropMat open the shared
' connection themselves and close it before returning. GetMaterial builds texture paths from
' filetex, which must be assigned before it is called.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Drawing
Imports Autodesk.AutoCAD.DatabaseServices.Intersect
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Runtime.InteropServices.Marshal
Imports System.ServiceProcess

Module Globals

    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Every helper here uses this single connection, so closing it in one lookup also cuts off any
    ''' reader another caller still has open on it.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)

    Public Usuario As String
    Public vPecas(,) As String

    ''' <summary>
    ''' Joined directly in front of the texture file name by GetMaterial, so it must carry its own
    ''' trailing separator.
    ''' </summary>
    Public filetex As String
    Public CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
    ''' <summary>
    ''' Both folder paths end in a backslash so file names can be appended directly, as mdfcru does.
    ''' </summary>
    Public xres As String = My.Application.Info.DirectoryPath & "\Orcamento\xres\"
    Public mpath As String = My.Application.Info.DirectoryPath & "\Orcamento\"
    Public none As String = "Nenhum"
    Public mdfcru As String = mpath & "mdf_cru.jpg"

    ''' <summary>
    ''' Each loader reads a whole table into a new DataSet under a table of the same name;
    ''' SqlDataAdapter.Fill opens the shared connection when it is closed and closes it again
    ''' afterwards.
    ''' </summary>
    Public Function MateriaisDS() As DataSet
        Dim varA As String = "Materiais"
        Dim query As String = "SELECT * FROM Materiais"
        Dim comm As New SqlCommand(query, conexão)
        Dim adp As New SqlDataAdapter(comm)
        Dim ds As New DataSet
        adp.Fill(ds, varA)
        Return ds
    End Function

    Public Function CategoriasDS() As DataSet
        Dim varA As String = "Marcas"
        Dim query As String = "SELECT * FROM Marcas"
        Dim comm As New SqlCommand(query, conexão)
        Dim adp As New SqlDataAdapter(comm)
        Dim ds As New DataSet
        adp.Fill(ds, varA)
        Return ds
    End Function

    Public Function UsuariosDS() As DataSet
        Dim varA As String = "Usuarios"
        Dim query As String = "SELECT * FROM Usuarios"
        Dim comm As New SqlCommand(query, conexão)
        Dim adp As New SqlDataAdapter(comm)
        Dim ds As New DataSet
        adp.Fill(ds, varA)
        Return ds
    End Function
    Public Function PecasDS() As DataSet
        Dim varA As String = "Pecas"
        Dim query As String = "SELECT * FROM Pecas"
        Dim comm As New SqlCommand(query, conexão)
        Dim adp As New SqlDataAdapter(comm)
        Dim ds As New DataSet
        adp.Fill(ds, varA)
        Return ds
    End Function

    ''' <summary>
    ''' Scans every user row and returns column 2 of a row whose column 0 equals nome. When several
    ''' rows match, the last one wins, and the result is Nothing when none match.
    ''' </summary>
    Public Function VerificaUser(nome As String) As String
        Dim usr As String = Nothing
        Dim query As String = "SELECT * FROM Usuarios"
        Dim comm As New SqlCommand(query, conexão)
        Dim adp As New SqlDataAdapter(comm)
        Dim ds As New DataSet
        adp.Fill(ds, "usuarios")
        ' The table was filled as "usuarios" but is read as "Usuarios"; DataSet table names match
        ' case-insensitively when only one name fits.
        For Each row As DataRow In ds.Tables("Usuarios").Rows
            If row(0).ToString = nome Then
                usr = row(2).ToString
            End If
        Next
        Return usr
    End Function

    ''' <summary>
    ''' Returns column 2 of the Parametros row whose trimmed, lower-cased Codigo equals the
    ''' lower-cased codeitem, trimmed. If no row matches, sdr(2) throws and the result becomes 1,
    ''' which the final Trim turns into the string "1".
    ''' </summary>
    Public Function GetConfig(codeitem As String)
        ' Closing first lets Open succeed even when an earlier caller left the connection open.
        conexão.Close()
        conexão.Open()
        GetConfig = 0
        Dim strsql As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        Dim comm As SqlCommand = conexão.CreateCommand
        comm.CommandText = strsql
        comm.Parameters.AddWithValue("@codigo", If(LCase(codeitem), ""))
        Try
            Dim sdr As SqlDataReader = comm.ExecuteReader
            sdr.Read()
            GetConfig = Trim(sdr(2))
        Catch ex As Exception
            GetConfig = 1
        End Try

        conexão.Close()
        GetConfig = Trim(GetConfig)
    End Function

    ''' <summary>
    ''' Reading Status throws when the local default SQL Server service does not exist, and the
    ''' application then exits. If the service is stopped or stopping, the user chooses between
    ''' running StartService.exe from the program folder, waiting for it to finish, or exiting.
    ''' </summary>
    Public Sub Service()
        Dim servName As String = "MSSQLSERVER"
        Dim controller As New System.ServiceProcess.ServiceController(servName)

        Try
            ' The value is discarded; this line only raises the exception for a missing service.
            controller.Status.ToString()
        Catch ex As Exception
            MsgBox("Serviço de banco de dados não encontrado. Provavelmente este recurso não está instalado. [exception=" & ex.Message & "]", MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End Try

        If controller.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or controller.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
            Try
                If MsgBox("O serviço de banco de dados está parado! Deseja iniciá-lo agora?" & vbCrLf & "Obs: O programa de orçamento não funcionará sem este recurso.", MsgBoxStyle.YesNo) = vbYes Then
                    Dim myProcess = New Process()
                    myProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\StartService.exe"
                    myProcess.Start()
                    myProcess.WaitForExit()
                Else
                    System.Windows.Forms.Application.Exit()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws a 30x30 white tile with a black frame and a 3-pixel red line for each non-empty
    ''' argument: f1 top, f2 bottom, f3 left, f4 right. In VB, "" = Nothing is True, so an empty
    ''' string draws no line. For example, ("a", "", Nothing, "b") marks only the top and right
    ''' sides.
    ''' </summary>
    Public Function GetPreview(f1 As String, f2 As String, f3 As String, f4 As String) As Bitmap

        Dim btm As New Bitmap(30, 30)
        Dim Grf As Graphics = Graphics.FromImage(btm)

        Grf.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        Grf.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))
        Dim caneta As New Pen(Brushes.Red, 3)
        If Not f1 = Nothing Then
            Grf.DrawLine(caneta, New Point(3, 3), New Point(27, 3))
        End If

        If Not f2 = Nothing Then
            Grf.DrawLine(caneta, New Point(3, 26), New Point(27, 26))
        End If

        If Not f3 = Nothing Then
            Grf.DrawLine(caneta, New Point(3, 3), New Point(3, 27))
        End If


        If Not f4 = Nothing Then
            Grf.DrawLine(caneta, New Point(26, 3), New Point(26, 27))
        End If

        caneta.Dispose()
        Grf.Dispose()
        Return btm
    End Function


    ''' <summary>
    ''' Returns column Coluna, counted from 0, of the first row in Tabela whose Codigo matches,
    ''' trimmed. The result is Nothing when no row matches, the value is NULL, the index is out of
    ''' range or the query fails.
    ''' </summary>
    Public Function GetValor(Tabela As String, Codigo As String, Coluna As Integer) As String
        GetValor = Nothing

        conexão.Close()
        conexão.Open()
        Dim query As String = "SELECT * FROM " & Tabela & " WHERE Codigo =@Codigo"
        Dim comm As SqlCommand = conexão.CreateCommand
        comm.CommandText = query
        comm.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Dim dr As SqlDataReader
        Try
            dr = comm.ExecuteReader
            If dr.Read Then
                If Not IsDBNull(dr(Coluna)) Then
                    GetValor = Trim(dr(Coluna))
                End If
            End If
        Catch ex As Exception
            GetValor = Nothing
        End Try
        conexão.Close()
        GetValor = GetValor
    End Function

    ''' <summary>
    ''' Looks up a material by trimmed Codigo and fills the ByRef outputs from fixed column
    ''' positions: descri from 1, texmat from 14 (with filetex prepended), clr from 21, and refr,
    ''' refl and opac from 26 to 28. NULL columns give "" or 0. Numbers pass through Trim as strings
    ''' and are converted back to Double or Integer. The result is True only when a row is found.
    ''' With no row, the outputs stay Nothing or 0. On any error, descri becomes "..." and texmat
    ''' becomes mdfcru.
    ''' </summary>
    Public Function GetMaterial(ByVal codigo As String, ByRef descri As String, ByRef texmat As String, Optional ByRef refr As Double = 0, Optional ByRef refl As Double = 0, Optional ByRef opac As Double = 0, Optional ByRef clr As Integer = 0) As Boolean
        GetMaterial = False
        Try
            descri = Nothing
            texmat = Nothing
            clr = 0
            refr = 0.0
            refl = 0.0
            opac = 0.0

            ' Opens only when closed, so a connection that is already open is reused; it is closed
            ' on both the success and the error path.
            If (conexão.State = ConnectionState.Closed) Then
                conexão.Open()
            End If

            Dim query As String = "SELECT * FROM Materiais" & " WHERE LTRIM(RTRIM(Codigo))=" & "@codigo"
            Dim comm As SqlCommand = conexão.CreateCommand
            comm.CommandText = query
            comm.Parameters.AddWithValue("@codigo", Trim(codigo))
            Dim dr As SqlDataReader = comm.ExecuteReader()

            If dr.Read Then
                descri = If(IsDBNull(dr(1)), "", Trim(dr(1)))
                texmat = If(IsDBNull(dr(14)), "", filetex + Trim(dr(14)))
                clr = If(IsDBNull(dr(21)), 0, Trim(dr(21)))
                refr = If(IsDBNull(dr(26)), 0, Trim(dr(26)))
                refl = If(IsDBNull(dr(27)), 0, Trim(dr(27)))
                opac = If(IsDBNull(dr(28)), 0, Trim(dr(28)))
                GetMaterial = True
            End If

            conexão.Close()

        Catch e As Exception
            descri = "..."
            texmat = mdfcru
            clr = 0
            refr = 0.0
            refl = 0.0
            opac = 0.0
            conexão.Close()
        End Try
        GetMaterial = GetMaterial
    End Function


    ''' <summary>
    ''' Returns column col of the material row with the matching trimmed Codigo, converted to
    ''' String. The result stays "0" when no row matches, the value is NULL or the query fails, so
    ''' it is never Nothing.
    ''' </summary>
    Public Function GetPropMat(codigo As String, col As Integer) As String
        GetPropMat = "0"
        Try
            If (conexão.State = ConnectionState.Closed) Then
                conexão.Open()
            End If

            Dim query As String = ("SELECT * FROM Materiais" & " WHERE LTRIM(RTRIM(Codigo))=" & "@codigo")
            Dim comm As SqlCommand = conexão.CreateCommand
            comm.CommandText = query
            comm.Parameters.AddWithValue("@codigo", LTrim(RTrim(codigo)))
            Dim dr As SqlDataReader = comm.ExecuteReader()
            If dr.Read Then
                If Not (IsDBNull(dr(col))) Then
                    GetPropMat = dr(col)
                End If
            End If
            conexão.Close()
        Catch ex As Exception
            conexão.Close()
        End Try

        GetPropMat = GetPropMat
    End Function

End Module
