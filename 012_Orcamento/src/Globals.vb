Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports Orcamento.Login

Module Globals
    'Conexão de banco de Dados
    Friend Usuario As String
    Friend ExpireData As String
    ''' <summary>
    ''' Typed as the general DbConnection, but UsuariosDS and VerificaUser pass it to SqlCommand, so
    ''' it must hold the SqlConnection that Service creates. It stays Nothing until Service
    ''' succeeds.
    ''' </summary>
    Friend conexão As System.Data.Common.DbConnection
    Friend conexaoOLE As System.Data.OleDb.OleDbConnection
    Friend TypeDb As Integer = 0 'Tipo de banco de dados utilizado
    ''' <summary>
    ''' Service uses this as both the Windows service name and the SQL instance name. The default
    ''' value makes the connection string use "(local)"; any other name becomes "localhost\name".
    ''' </summary>
    Friend Instance As String = "MSSQLSERVER" 'Instância SQL
    Friend Database As String = "Orcamento.mdf" 'Nome do db
    Friend DatabaseOLE As String = My.Application.Info.DirectoryPath & "\ORCAMENTO.mdb"
    ''' <summary>
    ''' This is only a starting value: Service rebuilds it from Instance and Database each time it
    ''' runs, before creating conexão.
    ''' </summary>
    Friend ConnString As String = "Data Source=(local); Initial Catalog=" & Database & ";Integrated Security=True"
    Friend ConnStringOLE As String = "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & DatabaseOLE

    Public Property doc As Autodesk.AutoCAD.ApplicationServices.Document
    Friend CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
    Friend mpath As String = My.Application.Info.DirectoryPath & "\"
    Friend xres As String = mpath & "xres\"
    Friend dirTex As String = "C:\CyneVexTexturas"
    ''' <summary>
    ''' Both separators are taken from the current culture when the module is first used, so they
    ''' are a comma or a point depending on the machine's regional settings.
    ''' </summary>
    Friend SepDecimalDin As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    Friend SepDecimalNum As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    'Versão do software
    Friend Version As String = "CyneVex Marceneiro"
    Friend nVersao As Integer = 20
    Friend Data As String = Today
    Friend DataExpire As String = Nothing
    Friend ContatoEmail As String = "comercial@empresa.example"
    Friend ContatoTelefone As String = "(11) 5555-0100"


    ''' <summary>
    ''' Expects database.dat beside the program with at least two non-blank lines. The first line is
    ''' only checked for content; the second becomes the Access database path. Returns True only
    ''' when both lines are present; otherwise DatabaseOLE falls back to ORCAMENTO.mdb under the
    ''' program folder.
    ''' </summary>
    Public Function GetDataBase() As Boolean
        'Ler arquivo de configuração de conexão
        Dim sR As StreamReader = New StreamReader(mpath & "database.dat")
        Dim content As String = sR.ReadToEnd
        sR.Close()

        Dim lines() As String = content.Split(vbCrLf)

        Dim ok1 As Boolean = False
        Dim ok2 As Boolean = False

        If lines.Count > 0 Then
            If Not Trim(lines(0)) = "" Then
                ok1 = True
            End If
        End If
        If lines.Count > 1 Then
            If Not Trim(lines(1)) = "" Then
                DatabaseOLE = lines(1)
                ok2 = True
            End If
        End If

        If ok1 And ok2 Then
            Return True
        Else
            DatabaseOLE = mpath & "\ORCAMENTO.mdb"
            Return False
        End If

    End Function

    Public Function UsuariosDS() As DataSet

        'Procura cadastro
        Dim UsuDS As New DataSet
        ' Loads every user row into a table named "Usuarios". GetUser only looks at its row count,
        ' to decide whether a login is needed at all.
        Dim StrSQL As String = "SELECT * FROM Usuarios"
        Dim cmd As New SqlCommand(StrSQL, conexão)
        Dim da As New SqlDataAdapter(cmd)

        da.Fill(UsuDS, "Usuarios")
        Return UsuDS

    End Function

    ''' <summary>
    ''' Makes sure the SQL Server service is running and prepares conexão; GetUser calls it before
    ''' any user query.
    ''' </summary>
    Public Function Service() As Boolean
        GetDataBase()
        Dim NomeServico As String = Instance
        Try
            Dim sc As New ServiceController(NomeServico)
            Dim Timeout As TimeSpan = TimeSpan.FromMilliseconds(10000)
            sc.Refresh()

            ' A stopped service is started through the external StartService.exe, and the method
            ' waits for that process to exit. Without the helper, the method gives up with False.
            If sc.Status = ServiceControllerStatus.Stopped Then
                If File.Exists(My.Application.Info.DirectoryPath & "\StartService.exe") Then

                    Dim info As ProcessStartInfo = New ProcessStartInfo()
                    info.FileName = My.Application.Info.DirectoryPath & "\StartService.exe"
                    Dim proc = New Process()
                    proc.StartInfo = info
                    proc.Start()
                    proc.WaitForExit()

                Else
                    Return False
                End If
            End If
            ' Example: Instance "MSSQLSERVER" gives "Data Source=(local); Initial
            ' Catalog=Orcamento.mdf;Integrated Security=True", while "SQLEXPRESS" gives "Data
            ' Source=localhost\SQLEXPRESS; Initial Catalog=Orcamento.mdf;...".
            ConnString = "Data Source=" & If(Instance = "MSSQLSERVER", "(local)", "localhost\" & Instance) & "; Initial Catalog=" & Database & ";Integrated Security=True"
            conexão = New SqlClient.SqlConnection(ConnString)
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            Return False
        End Try

    End Function

    'Obter variável do Autocad
    Public Function ObterVar(ByVal Variavel As String) As String

        ' Reads an AutoLISP symbol from the active drawing; an AutoCAD runtime error makes the
        ' result Nothing.
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Try
            ObterVar = ed.Document.GetLispSymbol(Variavel)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ObterVar = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the caller may go on: the user named in the drawing's "mUser" symbol must
    ''' have type "0", the administrator type, unless allow is True. When no users are registered at
    ''' all, access is granted without a login.
    ''' </summary>
    Public Function GetUser(Optional allow As Boolean = False) As Boolean
        GetUser = False
        If Service() Then
            'Procedimento para definição ou obtenção do login 
            If IsDBNull(ObterVar("mUser")) Or ObterVar("mUser") = "" Then
                If UsuariosDS.Tables("Usuarios").Rows.Count > 0 Then
                    Dim LoginForm As New FrmLogin(doc, conexão)

                    If LoginForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        ' Trim turns a Nothing type from VerificaUser into "", which fails the "0"
                        ' comparison.
                        If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow Then
                            'Login ok
                            Return True

                        Else
                            MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", vbExclamation + vbOKOnly, "Atenção!")
                            Return False
                        End If

                    Else
                        MsgBox("Id de usuário ou senha incorretas. ", vbCritical + vbOKOnly, "Atenção!")
                        Return False
                    End If
                Else
                    'Não há registro de senha, crie um quando abrir a janela de configuração
                    Return True
                End If

            Else
                'Já há login
                If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow Then
                    'Login ok
                    Return True
                Else
                    ' A logged-in user who is not an administrator gets one more login attempt,
                    ' checked the same way.
                    MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", vbExclamation + vbOKOnly, "Atenção!")

                    Dim LoginForm As New FrmLogin(doc, conexão)
                    If LoginForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        If Trim(VerificaUser(ObterVar("mUser"))) = "0" Or allow Then
                            'Login ok
                            Return True

                        Else
                            MsgBox("Para acessar este recurso é necessário entrar como Administrador! ", vbExclamation + vbOKOnly, "Atenção!")
                            Return False
                        End If
                    Else
                        MsgBox("Id de usuário ou senha incorretas. ", vbCritical + vbOKOnly, "Atenção!")
                        Return False
                    End If

                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the third column of the first Usuarios row whose Usuario matches nome, or Nothing
    ''' when no row matches. A Nothing name is searched as "". The name travels as a parameter and
    ''' is never spliced into the SQL text.
    ''' </summary>
    Public Function VerificaUser(ByVal nome As String) As String
        'Verifica o tipo de usuário
        Dim Tipo As String = Nothing
        Dim UsuDS As New DataSet
        Dim StrSQL As String = "SELECT * FROM Usuarios WHERE Usuario=@Usuario"
        Dim cmd As New SqlCommand(StrSQL, conexão)
        cmd.Parameters.AddWithValue("@Usuario", If(nome, ""))
        Dim da As New SqlDataAdapter(cmd)


        da.Fill(UsuDS, "usuarios")

        If UsuDS.Tables("usuarios").Rows.Count > 0 Then
            Tipo = UsuDS.Tables("usuarios").Rows(0).Item(2)
        Else
            Return Tipo
        End If
        Return Tipo

    End Function

End Module
