' Restores catalog data from a backup database folder into the working database on the local SQL
' Server. On load the form lists each subfolder of pastaOrc that holds an orcamento.mdf,
' attempting a permission grant on each file and deleting any orcamento_log.ldf along the way,
' then reads the texture folder from Parametros. btnUpdate_Click asks FrmTables which groups to
' copy; ResgatarDados then starts the service, detaches any database already attached under the
' fixed path name, attaches the chosen .mdf under that name and reads it through conexãoTmp while
' writing into the working database through conexão. The material copies share the class-level row
' fields: each Copia routine fills them per row and SetRegistro inserts or updates them, logging
' to the writer sw that ResgatarDados opens before any copy and closes afterwards.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.ServiceProcess

Public Class FrmRestore

    ''' <summary>
    ''' Used both as the Windows service name in StartService and to pick the server in GetDb2018:
    ''' "MSSQLSERVER" is the default instance's service name, so it maps to "(local)", while any
    ''' other value such as "SQLEXPRESS" becomes "localhost\SQLEXPRESS".
    ''' </summary>
    Friend Instance As String = "MSSQLSERVER"
    ''' <summary>
    ''' Target connection. Every write (SetRegistro, CopiaTabelas) and every check (ExistTabela,
    ''' GetConfig) goes through conexão, which FrmRestore_Load builds from this string. Each user
    ''' closes and reopens it around its own command, so it is never left open between calls.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf; Integrated Security=True"
    Public conexão As SqlConnection
    ''' <summary>
    ''' Source connection. Its Initial Catalog is the database name CreateDb gives the attached
    ''' backup, so the backup is reached by that name wherever its .mdf file actually sits.
    ''' GetDb2018 and ResgatarDados rebuild both the string and conexãoTmp before using them.
    ''' </summary>
    Public ConnStringTmp As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf; Integrated Security=True"
    Public conexãoTmp As SqlConnection

    ''' <summary>
    ''' Application folder with a trailing backslash; xres and the restore log path are built by
    ''' appending to it.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    Public xres As String = mpath & "xres\"
    ''' <summary>
    ''' Root folder whose subfolders VerificarDbs scans. pastaBkp receives the full path from column
    ''' 1 of the selected grid row, with no trailing backslash.
    ''' </summary>
    Public pastaOrc As String = "C:\Orcamento"
    Public pastaBkp As String = ""

    ''' <summary>
    ''' Counts rows that SetRegistro could not write; it is only ever incremented.
    ''' </summary>
    Private countErros As Integer = 0
    ''' <summary>
    ''' Set to True once the user answers No to the leave-the-application prompt in SetRegistro,
    ''' which suppresses that prompt for every later failed row for the rest of the form's life.
    ''' </summary>
    Private flagSair As Boolean = False
    ''' <summary>
    ''' Texture folder prefix that the Copia routines strip from image paths before storing them in
    ''' Img; VerificarDbs replaces it with the value configured in Parametros.
    ''' </summary>
    Dim dirTex As String = "C:\DomusCADTexturas"

    ''' <summary>
    ''' Group selection copied from FrmTables in btnUpdate_Click; ResgatarDados runs one Copia
    ''' routine for each flag that is True.
    ''' </summary>
    Public Chapas As Boolean
    Public Fitas As Boolean
    Public Revestimentos As Boolean
    Public Outros As Boolean
    Public Tabelas As Boolean

    'VARIAVEIS DA BASE DE DADOS MATERIAIS
    Dim Codigo As String = Nothing
    ''' <summary>
    ''' Row buffer shared by the Copia routines and SetRegistro: each routine resets these fields,
    ''' fills them from one source row and then calls SetRegistro, which reads them. Categoria,
    ''' Fornecedor, ValorFinal and CodFornecedor are strings given numeric values, so the numbers
    ''' are converted to their text form. Fornecedor, Aumento, Custom and CodBar are never assigned
    ''' by the Copia routines and keep their initial values for every row.
    ''' </summary>
    Dim Descricao As String = Nothing
    Dim Categoria As String = 0
    Dim Marca As String = Nothing
    Dim Fornecedor As String = 0
    Dim Valor As Double = 0
    Dim Markup As Double = 0
    Dim Desp As Double = 0
    Dim ValorFinal As String = 0
    Dim Base As Single = 0
    Dim Altura As Single = 0
    Dim Espess As Single = 0
    Dim BaseMin As Single = 0
    Dim AlturaMin As Single = 0
    Dim Veio As Integer = 0
    Dim CodFornecedor As String = 0
    Dim ModCalc As Integer = 0
    Dim Aumento As Single = 0
    Dim Custom As String = Nothing
    Dim CodBar As String = Nothing
    Dim Prev As String = Nothing
    Dim Dwg As String = Nothing

    'VARIAVEIS DA BASE DE DADOS PARAMETROS

    Dim userColor As Integer = 0
    ''' <summary>
    ''' Rendering fields written into the Mat* columns. The Copia routines give every row the same
    ''' values; MatUseBump and QuaroViaBump are never assigned, so they go out as 0.
    ''' </summary>
    Dim cColor As String = 0
    Dim MatWidht As Single = 0
    Dim MatHeight As Single = 0
    Dim MatRot As Single = 0
    Dim MatBritness As Single = 0
    Dim MatGlossness As Single = 0
    Dim MatReflection As Single = 0
    Dim MatTransparency As Single = 0
    Dim MatUseBump As Single = 0
    Dim QuaroViaBump As Single = 0
    Dim MatValueBump As Single = 0

    ''' <summary>
    ''' These fill Materiais columns A through Z in order and are never changed, so every inserted
    ''' row gets "0" in all 26 of them.
    ''' </summary>
    Dim aa As String = "0"
    Dim bb As String = "0"
    Dim cc As String = "0"
    Dim dd As String = "0"
    Dim ee As String = "0"
    Dim ff As String = "0"
    Dim gg As String = "0"
    Dim hh As String = "0"
    Dim ii As String = "0"
    Dim jj As String = "0"
    Dim kk As String = "0"
    Dim ll As String = "0"
    Dim mm As String = "0"
    Dim nn As String = "0"
    Dim oo As String = "0"
    Dim pp As String = "0"
    Dim qq As String = "0"
    Dim rr As String = "0"
    Dim ss As String = "0"
    Dim tt As String = "0"
    Dim uu As String = "0"
    Dim vv As String = "0"
    Dim ww As String = "0"
    Dim xx As String = "0"
    Dim yy As String = "0"
    Dim zz As String = "0"

    ''' <summary>
    ''' mat1 is set only by CopiaOutros for subtype 2; mat2 and mat3 stay empty for every row.
    ''' </summary>
    Dim mat1 As String = ""
    Dim mat2 As String = ""
    Dim mat3 As String = ""

    Dim flagSelect As Boolean = False
    ''' <summary>
    ''' Opened by ResgatarDados before any Copia routine runs and closed on every exit path there;
    ''' SetRegistro writes one line per row into it, so it must be open whenever SetRegistro is
    ''' called.
    ''' </summary>
    Dim sw As StreamWriter
    Dim registro As String = ""

    Private Sub FrmRestore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' conexão is only constructed here; VerificarDbs opens it next through GetConfig, so the
        ' working database must be reachable as soon as the form loads.
        ConnString = "Data Source=(local); Initial Catalog=Orcamento.mdf; Integrated Security=True"
        conexão = New SqlConnection(ConnString)

        ' Icons are optional: when a file is missing in xres the button simply keeps no image.
        If File.Exists(xres & "exit.png") Then
            Dim bm As New Bitmap(xres & "exit.png")
            btnSair.Image = CType(bm, Image)
        End If

        If File.Exists(xres & "Refresh_icon.png") Then
            Dim bm As New Bitmap(xres & "Refresh_icon.png")
            btnUpdate.Image = CType(bm, Image)
        End If

        Chapas = False
        Fitas = False
        Revestimentos = False
        Outros = False
        Tabelas = False

        ' Any exception from listing folders or from opening conexão in GetConfig propagates out
        ' of this handler, since neither call is wrapped in a Try.
        VerificarDbs()
    End Sub

#Region "FUNCOES PARA LER PASTAS DE BACKUP"

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grants the named account FullControl on spath, inherited by subfolders and files.
    ''' NoPropagateInherit limits inheritance to the immediate children. Only an existing directory
    ''' is changed; for any other path, a file path included, nothing happens. Errors from resolving
    ''' the account or writing the ACL are shown in a message box and swallowed, so the function
    ''' returns True in every case.
    ''' </summary>
    Public Function GravaPermissao(sConta As String, spath As String) As Boolean
        Try
            If System.IO.Directory.Exists(spath) Then
                Application.DoEvents()

                Dim di As New IO.DirectoryInfo(spath)
                Dim ds As DirectorySecurity = di.GetAccessControl

                ' The account name is resolved to a SID through the local account lookup; a name
                ' that does not resolve throws and ends in the Catch below.
                Dim oCont As New System.Security.Principal.NTAccount(sConta)
                Dim oIR As System.Security.Principal.SecurityIdentifier = _
                    oCont.Translate(GetType(System.Security.Principal.SecurityIdentifier))

                Dim fal As New System.Security.AccessControl.FileSystemAccessRule( _
                    oIR, _
                    System.Security.AccessControl.FileSystemRights.FullControl, _
                     System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit, _
                    System.Security.AccessControl.PropagationFlags.NoPropagateInherit, _
                    System.Security.AccessControl.AccessControlType.Allow)
                ' AddAccessRule only changes the in-memory copy of the ACL; without
                ' SetAccessControl on the next step the directory would be left unchanged.
                ds.AddAccessRule(fal)

                di.SetAccessControl(ds)

                Application.DoEvents()
            End If

        Catch ex As Exception
            MessageBox.Show(Me, "Erro(GravaPermissao - conta=" & sConta & " - path=" & spath & " ): " & ex.Message)

        End Try

        Return True
    End Function
    Private Sub VerificarDbs()
        ' Rebuilds the grid from scratch on each call. Column 0 holds the folder name for display
        ' and column 1 the full path that ResgatarDados later reads as pastaBkp.
        DtvDbs.Rows.Clear()

        ' GetDirectories throws when pastaOrc does not exist, and nothing here catches it.
        Dim currentDir = New DirectoryInfo(pastaOrc)

        For Each d As DirectoryInfo In currentDir.GetDirectories()
            If ExistDb(d) Then
                DtvDbs.Rows.Add(d.Name, d.FullName)
            End If
            Application.DoEvents()
        Next

        flagSelect = True
        ' After the rows are added the grid's current row is normally the first one, so pastaBkp
        ' starts as the first listed folder; with an empty grid pastaBkp keeps its previous value.
        If DtvDbs.CurrentRow IsNot Nothing AndAlso DtvDbs.CurrentRow.Index >= 0 Then pastaBkp = CStr(DtvDbs.Item(1, DtvDbs.CurrentRow.Index).Value)
        ' dirTex comes from Parametros here and replaces the default. With no dirtex row
        ' GetConfig gives "0" and the default stays.
        Dim cfgTex As String = CStr(GetConfig("dirtex"))
        If cfgTex <> "0" Then dirTex = cfgTex
    End Sub

    Private Function ExistDb(pasta As DirectoryInfo) As Boolean
        For Each file As FileInfo In pasta.GetFiles()
            Try
                GravaPermissao("Todos", file.FullName)
            Catch ex As Exception
                Try
                    GravaPermissao("Everyone", file.FullName)
                Catch ex2 As Exception
                    MsgBox("Houve algum problema ao definir as permissões dos arquivos de banco de dados!", vbExclamation)
                End Try
            End Try
            If LCase(file.Name) = "orcamento_log.ldf" Then My.Computer.FileSystem.DeleteFile(file.FullName)
            Application.DoEvents()
        Next

        ' The folder is listed again because the first pass may have deleted a file. The first
        ' name equal to orcamento.mdf in any letter case returns True.
        For Each file As FileInfo In pasta.GetFiles()
            If LCase(file.Name) = "orcamento.mdf" Then
                Return True
            End If
            Application.DoEvents()
        Next

        Return False
    End Function

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' ChkSelect is checked before the dialog opens; only an OK result copies the five flags
        ' back to this form.
        Dim frmTbl As New FrmTables
        frmTbl.ChkSelect.Checked = True
        frmTbl.ShowDialog()

        If frmTbl.DialogResult = Windows.Forms.DialogResult.OK Then
            Chapas = frmTbl.Chapas
            Fitas = frmTbl.Fitas
            Revestimentos = frmTbl.Revestimentos
            Outros = frmTbl.Outros
            Tabelas = frmTbl.Tabelas

            If frmTbl.Chapas = False And
                frmTbl.Fitas = False And
                frmTbl.Revestimentos = False And
                frmTbl.Outros = False And
                frmTbl.Tabelas = False Then
                ' When nothing is selected nothing is copied, but the flags above have already
                ' been overwritten with the all-False selection.
                MsgBox("Nenhuma opção seleiconada para resgatar!", MsgBoxStyle.Exclamation)
            Else
                ' The copy runs on the UI thread, so DoEvents lets the loading panel paint before
                ' ResgatarDados blocks; the panel is hidden only after ResgatarDados returns,
                ' whether or not it succeeded.
                PanelLoad.Visible = True
                Application.DoEvents()
                ResgatarDados()
                PanelLoad.Visible = False
            End If

        End If
    End Sub

    Public Function StartService() As Boolean
        ' The service is identified by the Instance name, so a named instance needs its service
        ' name stored in Instance.
        Dim sInstance As String = Instance

        Dim service As ServiceController

        LbStatus.Text = "Identificando Serviços"

        'validando nome da instancia do bd
        Try
            service = New ServiceController(sInstance)
        Catch ex As Exception
            MsgBox("Serviço de banco de dados não encontrado. Provavelmente este recurso não está instalado. [exception=" & ex.Message & "]", MsgBoxStyle.Critical)
            Return False
        End Try

        ' Only Stopped and StopPending trigger a start; any other state, Paused included, is
        ' reported as ready. WaitForStatus gives up after 30 seconds; a service that has not
        ' reported Running by then is shown as an error and False is returned.
        If service.Status.Equals(ServiceControllerStatus.Stopped) Or service.Status.Equals(ServiceControllerStatus.StopPending) Then
            Try
                Application.DoEvents()
                LbStatus.Text = "Iniciando Serviço de banco de dados"
                service.Start()
                service.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                LbStatus.Text = "Serviço iniciado!"
                Return True

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                LbStatus.Text = ex.Message
                Return False
            End Try
        Else
            LbStatus.Text = "..."
            Return True
        End If

    End Function

    Private Function GetDb2018() As Boolean
        ' Probes whether a database is already attached under the fixed path name by opening
        ' conexãoTmp and querying Chapas: success returns True and any exception returns False.
        ' The reader is never read; closing the connection releases it.
        ConnStringTmp = "Data Source=" & If(Instance = "MSSQLSERVER", "(local)", "localhost\" & Instance) & "; Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
        conexãoTmp = New SqlConnection(ConnStringTmp)

        ' This local hides the field of the same name and is not used.
        Dim bb As Boolean = False

        Try
            Application.DoEvents()

            conexãoTmp.Close()
            conexãoTmp.Open()

            Dim comando As SqlCommand
            Dim leitor As SqlDataReader

            Dim query As String = "SELECT * FROM Chapas"
            comando = conexãoTmp.CreateCommand
            comando.CommandText = query
            leitor = comando.ExecuteReader()

            conexãoTmp.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub DropDb2018()
        ' Detaches whatever database is attached under the fixed path name, working from master.
        ' DropDb2018 and CreateDb always connect to "(local)", whatever Instance holds.
        LbStatus.Text = "Desconectando Banco de dados 2018"

        Try
            Application.DoEvents()

            Dim strSQLDrop = "Data Source=(local);Initial Catalog=master;Integrated Security=True;"
            Dim con As New SqlConnection(strSQLDrop)
            ' With this flag set, server errors of severity 16 or lower are delivered through the
            ' InfoMessage event instead of being thrown, so onInfoMessage shows them in LbStatus
            ' and ExecuteNonQuery carries on.
            con.FireInfoMessageEventOnUserErrors = True
            con.Open()

            ' Single-user mode with rollback immediate disconnects the other sessions and rolls
            ' back their open transactions; without it an open connection to the database would
            ' block the detach that follows.
            Dim query = "alter database [c:\Orcamento\Orcamento.mdf] set single_user with rollback immediate;"

            AddHandler con.InfoMessage, New SqlInfoMessageEventHandler(AddressOf onInfoMessage)

            Dim cmd As New SqlCommand(query, con)
            cmd.ExecuteNonQuery()
            ' The second argument 'true' tells sp_detach_db to skip updating statistics before
            ' detaching.
            query = "EXEC sp_detach_db [c:\Orcamento\Orcamento.mdf], 'true'"
            cmd = New SqlCommand(query, con)
            cmd.ExecuteNonQuery()
            con.Close()

        Catch ex As SqlException
            ' Only SqlException is caught and shown; ResgatarDados goes on to the attach either
            ' way.
            MsgBox("Tentativa de detach: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Attaches the .mdf at db under the database name that conexãoTmp uses as its Initial Catalog.
    ''' Only the data file is named. Returns True once the command completes and False, after a
    ''' message box, on a SqlException.
    ''' </summary>
    Private Function CreateDb(db As String) As Boolean
        Try
            Application.DoEvents()

            Dim strSQLAttach = "Data Source=(local);Initial Catalog=master;Integrated Security=True;"
            Dim con As New SqlConnection(strSQLAttach)
            con.FireInfoMessageEventOnUserErrors = True
            con.Open()

            ' SqlTexto doubles quotes in the path, so a folder such as C:\Bkp\O'Neil produces
            ' FILENAME = N'C:\Bkp\O''Neil\ORCAMENTO.mdf' and the literal stays intact.
            Dim query = "" _
            & "CREATE DATABASE [c:\Orcamento\Orcamento.mdf]" _
            & " ON" _
            & " ( FILENAME = N'" & SqlTexto(db) & "' )" _
            & " FOR ATTACH;"

            AddHandler con.InfoMessage, New SqlInfoMessageEventHandler(AddressOf onInfoMessage)

            Dim cmd As New SqlCommand(query, con)
            cmd.ExecuteNonQuery()
            con.Close()

            LbStatus.Text = "Banco de dados anexado com sucesso"
            Return True
        Catch ex As SqlException
            MsgBox("Erro ao anexar: " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Drives a full restore in a fixed order: service start, detach of any earlier attach, attach
    ''' of the backup, the selected copies and a final detach. The copies need the attach to have
    ''' succeeded, because every Copia routine reads through conexãoTmp.
    ''' </summary>
    Private Sub ResgatarDados()
        Try
            System.Threading.Thread.Sleep(1000)

            ' The StreamWriter overwrites logRestore.txt, so the log holds only the latest run.
            sw = New StreamWriter(mpath & "logRestore.txt")

            ' The grid row is re-read here because the user may have selected another folder after
            ' the form loaded.
            If DtvDbs.CurrentRow IsNot Nothing AndAlso DtvDbs.CurrentRow.Index >= 0 Then pastaBkp = CStr(DtvDbs.Item(1, DtvDbs.CurrentRow.Index).Value)

            Application.DoEvents()

            Dim bdTmp As String = ""

            ' When the selected folder has no ORCAMENTO.mdf the whole block is skipped, and the
            ' log is closed empty before the success message below.
            If File.Exists((pastaBkp & "\ORCAMENTO.mdf").Replace("\", "/")) Then ' "/" also separates on Mono, which reads "\" as part of a name
                If StartService() Then
                    Application.DoEvents()

                    ' An existing attach under the fixed name is removed first, since the attach
                    ' below creates a database with that same name.
                    If GetDb2018() Then
                        Application.DoEvents()

                        DropDb2018()

                        Application.DoEvents()
                    End If

                    ' On a failed attach the log is closed and the method leaves without the
                    ' success message; the earlier detach has already freed the name.
                    If CreateDb(pastaBkp & "\ORCAMENTO.mdf") Then
                        Application.DoEvents()
                        ' The source connection is rebuilt against "(local)" so that TabelaDS
                        ' reads from the database just attached.
                        ConnStringTmp = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf; Integrated Security=True"
                        conexãoTmp = New SqlConnection(ConnStringTmp)

                        If Chapas Then
                            CopiaChapas()
                            Application.DoEvents()
                        End If

                        ' A Yes in SetRegistro's leave prompt disposes the form during an earlier
                        ' group, so each later group is skipped once IsDisposed is True.
                        If Fitas AndAlso Not IsDisposed Then
                            CopiaFitas()
                            Application.DoEvents()
                        End If

                        If Revestimentos AndAlso Not IsDisposed Then
                            CopiaRevest()
                            Application.DoEvents()
                        End If

                        If Outros AndAlso Not IsDisposed Then
                            CopiaOutros()
                        End If

                        If Tabelas AndAlso Not IsDisposed Then
                            CopiaTabelas()
                            Application.DoEvents()
                        End If

                        ' Detaching again releases the backup file and leaves the fixed name free
                        ' for the next run.
                        DropDb2018()

                        Application.DoEvents()
                    Else
                        sw.Close()
                        Exit Sub
                    End If
                Else
                    sw.Close()
                    LbStatus.Text = "Falha ao tentar iniciar serviço"
                    Exit Sub
                End If
            End If

            sw.Close()
            ' The success message depends only on the form still existing; rows that failed are
            ' recorded in the log, not reported here.
            If Not IsDisposed Then MsgBox("Dados copiados com sucesso!", MsgBoxStyle.Information)

        Catch ex As Exception
            ' Any exception that escapes the steps above ends the restore here, with the log
            ' closed first so that its lines are flushed.
            sw.Close()
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try

    End Sub

    'FUNCAO RESPONSAVEL PELO RETORNO DE UM DATASET DE QUALQUER TABELA
    Public Function TabelaDS(nome As String) As DataSet
        ' Loads the whole source table named nome from the attached backup into a DataSet whose
        ' table is also named nome, which is why callers index Tables with the same string.
        ' SqlDataAdapter.Fill opens and closes conexãoTmp itself when it is closed. The name is
        ' concatenated into the SQL text, and every caller passes a fixed literal.
        Dim sql As String = "SELECT * FROM " & nome
        Dim cmd As New SqlCommand(sql, conexãoTmp)
        Dim bd_adp As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        bd_adp.Fill(ds, nome)
        Return ds
    End Function

    Public Function Tabela20DS(nome As String) As DataSet
        ' Same as TabelaDS but reads from the working database through conexão.
        Dim sql As String = "SELECT * FROM " & nome
        Dim cmd As New SqlCommand(sql, conexão)
        Dim bd_adp As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        bd_adp.Fill(ds, nome)
        Return ds
    End Function

    ' duplica os apostrofos para usar o texto com seguranca dentro de um comando SQL
    Private Function SqlTexto(valor As String) As String
        ' Example: D'Água becomes D''Água, which SQL Server reads back as D'Água inside a quoted
        ' literal.
        Return Replace(valor, "'", "''")
    End Function

    Private Sub CopiaChapas()
        ' Every shared row field is reset first so that values left by a previously copied group
        ' cannot leak into this one.
        Codigo = Nothing
        CodFornecedor = Nothing
        Descricao = Nothing
        Base = 0
        Altura = 0
        Espess = 0
        BaseMin = 0
        AlturaMin = 0
        Veio = 0
        Valor = 0
        Categoria = 0
        Prev = Nothing
        Dwg = Nothing
        Marca = Nothing
        Desp = 0
        Markup = 0
        ModCalc = 0
        MatWidht = 0
        MatHeight = 0
        MatRot = 0
        MatBritness = 0
        MatGlossness = 0
        MatReflection = 0
        MatTransparency = 0
        userColor = 0
        cColor = 0
        LbStatus.Text = "Copiando Chapas..."

        Try

            ' Source mapping: column 0 is the code and also the supplier code, 1 the description,
            ' 2, 3 and 4 the base, height and thickness, 5 the price, 6 Desp, 10 the grain flag,
            ' 11 the image path and 12 ModCalc. The Try wraps the whole loop, so one bad value,
            ' such as DBNull in column 1, stops the remaining sheets with a single message box.
            For Each dtr As DataRow In TabelaDS("Chapas").Tables("Chapas").Rows
                Application.DoEvents()

                Codigo = Trim(dtr.Item(0))
                CodFornecedor = Trim(dtr.Item(0))
                Descricao = Trim(dtr.Item(1))
                Base = dtr.Item(2)
                Altura = dtr.Item(3)
                Espess = dtr.Item(4)
                ' Sheet defaults shared by every row: minimum size 300 by 300, texture size 1000
                ' by 1000, gloss 10 and a fixed colour value. The final value equals the price
                ' because Markup is 0.
                BaseMin = 300
                AlturaMin = 300
                MatWidht = 1000
                MatHeight = 1000
                MatRot = 0
                MatBritness = 0
                MatGlossness = 10
                MatReflection = 0
                MatTransparency = 0
                userColor = 0
                cColor = 15787720
                ' The source column is compared with True, so the grain flag becomes 1 or 0 in the
                ' Veio column.
                Veio = If(dtr.Item(10) = True, 1, 0)
                Valor = dtr.Item(5)
                ValorFinal = Valor
                Categoria = 0
                If Not IsDBNull(dtr.Item(11)) Then
                    ' Substring cuts the first dirTex.Length characters. Example: with dirTex
                    ' "C:\Tex", "C:\Tex\wood\oak.jpg" becomes "\wood\oak.jpg", keeping the leading
                    ' backslash.
                    If Trim(dtr.Item(11)).Contains(dirTex) Then
                        Prev = Trim(dtr.Item(11)).Substring(dirTex.Length)
                    Else
                        Prev = Trim(dtr.Item(11))
                    End If
                Else
                    Prev = ""
                End If
                ' Marca is a string, so every copied row stores "-1".
                Marca = -1
                Desp = dtr.Item(6)
                Markup = 0
                ModCalc = dtr.Item(12)

                SetRegistro()
                ' A Yes to leaving after a failed row disposed the form: the copy stops.
                If IsDisposed Then Exit Sub
                LbStatus.Text = "Copiando Chapas..." & vbCr & Codigo
                Application.DoEvents()
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CopiaFitas()
        ' Reset of every shared row field, as in CopiaChapas.
        Codigo = Nothing
        CodFornecedor = Nothing
        Descricao = Nothing
        Base = 0
        Altura = 0
        Espess = 0
        BaseMin = 0
        AlturaMin = 0
        Veio = 0
        Valor = 0
        Categoria = 0
        Prev = Nothing
        Dwg = Nothing
        Marca = Nothing
        Desp = 0
        Markup = 0
        ModCalc = 0
        MatWidht = 0
        MatHeight = 0
        MatRot = 0
        MatBritness = 0
        MatGlossness = 0
        MatReflection = 0
        MatTransparency = 0
        userColor = 0
        cColor = 0

        LbStatus.Text = "Copiando Fitas..."

        Dim wCont As Integer = 0

        Try
            ' Source mapping: 0 code, 1 description, 2 height, 3 thickness, 4 price, 5 Desp, 9
            ' image path. Base is fixed at 10000 and there is no grain and no minimum size.
            ' Category 3 marks every row of this group.
            For Each dtr As DataRow In TabelaDS("Fitas").Tables("Fitas").Rows
                Application.DoEvents()
                Codigo = Trim(dtr.Item(0))
                CodFornecedor = Trim(dtr.Item(0))
                Descricao = Trim(dtr.Item(1))
                Base = 10000
                Altura = dtr.Item(2)
                Espess = dtr.Item(3)
                BaseMin = 0
                AlturaMin = 0
                MatWidht = 1000
                MatHeight = 1000
                MatRot = 0
                MatBritness = 0
                MatGlossness = 10
                MatReflection = 0
                MatTransparency = 0
                userColor = 0
                cColor = 15787720
                Veio = 0
                Valor = dtr.Item(4)
                ValorFinal = Valor
                Categoria = 3

                ' Unlike the other groups, Replace removes every occurrence of dirTex wherever it
                ' sits. Example: with dirTex "C:\Tex", "C:\Tex\edge.png" becomes "\edge.png".
                If Not IsDBNull(dtr.Item(9)) And Not IsNothing(dtr.Item(9)) Then
                    If Trim(dtr.Item(9)).Contains(dirTex) Then
                        Prev = Trim(dtr.Item(9)).Replace(dirTex, "")
                    Else
                        Prev = Trim(dtr.Item(9))
                    End If
                Else
                    Prev = ""
                End If

                Marca = -1
                Desp = dtr.Item(5)
                Markup = 0
                ModCalc = 0

                ' Counts processed rows for the status label only, so the user can follow
                ' progress.
                wCont += 1

                SetRegistro()
                ' A Yes to leaving after a failed row disposed the form: the copy stops.
                If IsDisposed Then Exit Sub

                LbStatus.Text = "Copiando Fitas..." & wCont & ": " & vbCr & Codigo
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CopiaRevest()
        ' Reset of every shared row field, as in CopiaChapas.
        Codigo = Nothing
        CodFornecedor = Nothing
        Descricao = Nothing
        Base = 0
        Altura = 0
        Espess = 0
        BaseMin = 0
        AlturaMin = 0
        Veio = 0
        Valor = 0
        Categoria = 0
        Prev = Nothing
        Dwg = Nothing
        Marca = Nothing
        Desp = 0
        Markup = 0
        ModCalc = 0
        MatWidht = 0
        MatHeight = 0
        MatRot = 0
        MatBritness = 0
        MatGlossness = 0
        MatReflection = 0
        MatTransparency = 0
        userColor = 0
        cColor = 0

        LbStatus.Text = "Copiando Revestimentos..."

        Try
            ' Source mapping: 0 code, 1 description, 2 base, 3 height, 4 price, 5 Desp, 6 grain
            ' flag, 10 image path. Thickness and the minimum sizes are 0, and category 26 marks
            ' every row of this group.
            For Each dtr As DataRow In TabelaDS("Revestimento").Tables("Revestimento").Rows
                Application.DoEvents()
                Codigo = Trim(dtr.Item(0))
                CodFornecedor = Trim(dtr.Item(0))
                Descricao = Trim(dtr.Item(1))
                Base = dtr.Item(2)
                Altura = dtr.Item(3)
                Espess = 0
                BaseMin = 0
                AlturaMin = 0
                MatWidht = 1000
                MatHeight = 1000
                MatRot = 0
                MatBritness = 0
                MatGlossness = 10
                MatReflection = 0
                MatTransparency = 0
                userColor = 0
                cColor = 15787720
                Veio = If(dtr.Item(6) = True, 1, 0)
                Valor = dtr.Item(4)
                ValorFinal = Valor
                Categoria = 26
                If Not IsDBNull(dtr.Item(10)) Then
                    If Trim(dtr.Item(10)).Contains(dirTex) Then
                        ' The image path prefix is cut exactly as in CopiaChapas.
                        Prev = Trim(dtr.Item(10)).Substring(dirTex.Length)
                    Else
                        Prev = Trim(dtr.Item(10))
                    End If
                Else
                    Prev = ""
                End If
                Marca = -1
                Desp = dtr.Item(5)
                Markup = 0
                ModCalc = 0

                SetRegistro()
                ' A Yes to leaving after a failed row disposed the form: the copy stops.
                If IsDisposed Then Exit Sub

                LbStatus.Text = "Copiando Revestimentos..." & vbCr & Codigo
                Application.DoEvents()
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CopiaOutros()
        ' Reset of every shared row field, including mat1 to mat3, which only this group uses.
        Codigo = Nothing
        CodFornecedor = Nothing
        Descricao = Nothing
        Base = 0
        Altura = 0
        Espess = 0
        BaseMin = 0
        AlturaMin = 0
        Veio = 0
        Valor = 0
        Categoria = 0
        Prev = Nothing
        Dwg = Nothing
        Marca = Nothing
        Desp = 0
        Markup = 0
        ModCalc = 0
        MatWidht = 0
        MatHeight = 0
        MatRot = 0
        MatBritness = 0
        MatGlossness = 0
        MatReflection = 0
        MatTransparency = 0
        userColor = 0
        cColor = 0
        mat1 = ""
        mat2 = ""
        mat3 = ""

        LbStatus.Text = "Copiando Outros..."

        Try
            ' Source mapping: 0 code, 1 description, 2 price, 6 image path, 7 subtype. There are
            ' no dimensions and Desp is 0.
            For Each dtr As DataRow In TabelaDS("Outros").Tables("Outros").Rows
                Application.DoEvents()
                Codigo = Trim(dtr.Item(0))
                CodFornecedor = Trim(dtr.Item(0))
                Descricao = Trim(dtr.Item(1))
                Base = 0
                Altura = 0
                Espess = 0
                BaseMin = 0
                AlturaMin = 0
                MatWidht = 1000
                MatHeight = 1000
                MatRot = 0
                MatBritness = 0
                MatGlossness = 10
                MatReflection = 0
                MatTransparency = 0
                userColor = 0
                cColor = 15787720
                Veio = 0
                Valor = dtr.Item(2)
                ValorFinal = Valor
                Categoria = 10
                If Not IsDBNull(dtr.Item(6)) Then
                    If Trim(dtr.Item(6)).Contains(dirTex) Then
                        Prev = Trim(dtr.Item(6)).Substring(dirTex.Length)
                    Else
                        Prev = Trim(dtr.Item(6))
                    End If
                Else
                    Prev = ""
                End If
                ' mat1 is cleared per row so that a value from an earlier subtype-2 row is not
                ' carried into the rows after it.
                mat1 = ""
                If Not IsDBNull(dtr.Item(7)) Then
                    ' Subtype codes 0 to 7 map to fixed categories. A value outside that range
                    ' keeps the 10 assigned just above, and DBNull also gives 10.
                    Select Case dtr.Item(7)
                        Case 0
                            Categoria = 10
                        Case 1
                            Categoria = 16
                        Case 2
                            Categoria = 17
                            ' Subtype 2 stores the code without its last two characters: "ABC-01"
                            ' gives "ABC-". A code shorter than two characters makes Substring
                            ' throw, which ends the whole group through the Catch below.
                            mat1 = Codigo.Substring(0, Codigo.Length - 2)
                        Case 3
                            Categoria = 9
                        Case 4
                            Categoria = 19
                        Case 5
                            Categoria = 18
                        Case 6
                            Categoria = 14
                        Case 7
                            Categoria = 11
                    End Select
                Else
                    Categoria = 10
                End If
                Marca = -1
                Desp = 0
                Markup = 0
                ModCalc = 0

                SetRegistro()
                ' A Yes to leaving after a failed row disposed the form: the copy stops.
                If IsDisposed Then Exit Sub

                LbStatus.Text = "Copiando Outros..." & vbCr & Codigo
                Application.DoEvents()
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CopiaTabelas()
        ' Copies named tables, meaning the Pecas rows and the OutrosEscolhidosTabelas rows that
        ' share a NomeTabela. It builds the list of names from the source, asks before replacing
        ' names that already exist in the working database, then inserts the selected ones. Unlike
        ' the other groups, these rows are written directly rather than through SetRegistro.
        LbStatus.Text = "Copiando Tabelas..."
        Dim selectTabela As DialogResult
        Dim existTabelas As Boolean
        Dim msgTabelas As String

        'carrega tabelas
        Dim LstTab As New List(Of Tabela)
        ' Builds a list of distinct table names from column 0 of the source Pecas table. Names are
        ' trimmed, and "domus" and empty names are skipped. The match through Find is
        ' case-sensitive.
        For Each drT As DataRow In TabelaDS("Pecas").Tables("Pecas").Rows
            Application.DoEvents()
            Dim nomeTab = Trim(CStr(drT.Item(0)))
            If nomeTab <> "domus" And nomeTab <> "" Then
                Dim existeTab = LstTab.Find(Function(T) T.Nome = nomeTab)
                If IsNothing(existeTab) Then
                    Dim objTab = New Tabela(nomeTab)
                    LstTab.Add(objTab)
                End If
            End If
        Next

        'verifica quais tabelas já estão no Banco de dado corrente
        existTabelas = False
        ' ExistTabela marks each name that already exists in the working database; msgTabelas
        ' collects those names, one per line, for the question below.
        msgTabelas = ""
        For i = 0 To LstTab.Count - 1
            If ExistTabela(LstTab(i).Nome) Then
                LstTab(i).Exists = True
                existTabelas = True
                msgTabelas &= vbTab & "-" & LstTab(i).Nome & vbCr
            End If
            Application.DoEvents()
        Next

        If existTabelas Then
            selectTabela = MsgBox("As Tabelas Listadas a seguir já se encontram no seu banco de dados atual: " & vbCr + vbCr + msgTabelas & vbCr + vbCr & "Deseja alterar os dados atuais pelos dados importados?", vbQuestion Or vbYesNo)

            ' No deselects only the existing names, so the new names are still copied while the
            ' existing ones keep their current data.
            If selectTabela = DialogResult.No Then
                For i = 0 To LstTab.Count - 1
                    If LstTab(i).Exists Then
                        LstTab(i).Selected = False
                    End If
                    Application.DoEvents()
                Next

            Else
                For i = 0 To LstTab.Count - 1
                    If LstTab(i).Exists Then
                        Try
                            'apagando Peças existentes
                            conexão.Close()
                            ' Yes deletes the existing rows of each such name from Pecas and
                            ' OutrosEscolhidosTabelas before the copy loop re-inserts them. A
                            ' failed delete shows a message and the copy of that name still
                            ' follows. The trim in the WHERE applies to the literal, not to the
                            ' stored column.
                            conexão.Open()

                            Dim sSql As String = "DELETE FROM Pecas WHERE [NomeTabela] = LTRIM(RTRIM('" & SqlTexto(LstTab(i).Nome) & "')) "
                            Dim SqlCmd As New SqlCommand(sSql, conexão)

                            Dim count As Integer = SqlCmd.ExecuteNonQuery()
                            conexão.Close()
                        Catch ex As Exception
                            conexão.Close()
                            MsgBox("Erro em Pecas: " & ex.Message, MsgBoxStyle.Critical)
                        End Try
                        Application.DoEvents()

                        Try
                            'apagando Itens Outros Selecionados existentes
                            conexão.Close()
                            conexão.Open()

                            Dim sSql As String = "DELETE FROM OutrosEscolhidosTabelas WHERE [NomeTabela] = LTRIM(RTRIM('" & SqlTexto(LstTab(i).Nome) & "')) "
                            Dim SqlCmd As New SqlCommand(sSql, conexão)

                            Dim count As Integer = SqlCmd.ExecuteNonQuery()
                            conexão.Close()
                        Catch ex As Exception
                            conexão.Close()
                            MsgBox("Erro em OutrosTabelas: " & ex.Message, MsgBoxStyle.Critical)
                        End Try
                        Application.DoEvents()
                    End If
                    Application.DoEvents()
                Next
            End If
        Else
            ' With no name already present there is nothing to ask, and all names on the list go
            ' on to the copy loop.
            selectTabela = DialogResult.Yes 'Aplica para todas as tabelas que não existam no banco corrente
        End If

        ' Both answers reach the copy loop; a table's Selected flag decides whether it is copied.
        If selectTabela = DialogResult.Yes Or selectTabela = DialogResult.No Then 'Ou seja, se ele escolher todas todas as tabelas ou apenas as que não existam, entra nesse if
            For i = 0 To LstTab.Count - 1
                If LstTab(i).Selected Then 'aqui valida com base se a tabela atual foi selecionada ou não
                    LbStatus.Text = "Copiando Tabelas..." & vbCr & LstTab(i).Nome
                    Application.DoEvents()

                    ' inserindo itens da aba Peças
                    Try
                        ' The source Pecas table is loaded again for every selected name, and only
                        ' rows whose trimmed column 0 equals that name are inserted.
                        For Each dtr As DataRow In TabelaDS("Pecas").Tables("Pecas").Rows
                            Application.DoEvents()
                            Dim nomeTab = Trim(CStr(dtr.Item(0)))
                            If nomeTab <> "domus" And nomeTab <> "" Then
                                If nomeTab = LstTab(i).Nome Then
                                    Try
                                        conexão.Close()
                                        conexão.Open()

                                        ' Target columns take source columns 1, 2, 3, 5, 6 and 13
                                        ' to 18 in order; source column 4 and columns 7 to 12 are
                                        ' not copied, and Outros is always 0. Every value is
                                        ' trimmed and escaped with SqlTexto before it is quoted.
                                        Dim sSql As String = "INSERT INTO [Pecas] " & _
                    "(NomeTabela," & _
                    "Tipo," & _
                    "Peça," & _
                    "NomePeca," & _
                    "EnderecoEspessura," & _
                    "Material," & _
                    "RevestimentoExt," & _
                    "RevestimentoInt," & _
                    "FitaEsq," & _
                    "FitaAcima," & _
                    "FitaDir," & _
                    "FitaAbaixo," & _
                    "Outros) " & _
                    "VALUES ('" & SqlTexto(nomeTab) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(1).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(2).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(3).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(5).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(6).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(13).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(14).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(15).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(16).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(17).ToString))) & "','" & _
                    SqlTexto(LTrim(RTrim(dtr.Item(18).ToString))) & "','" & _
                    0 & "')"

                                        Dim SqlCmd As New SqlCommand(sSql, conexão)

                                        Dim count As Integer = SqlCmd.ExecuteNonQuery()
                                        conexão.Close()
                                    Catch ex As Exception
                                        conexão.Close()
                                        MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
                                        ' Exit For stops this table's pieces at the failing row;
                                        ' the remaining tables, whose old rows were already
                                        ' deleted above, are still copied.
                                        Exit For
                                    End Try
                                End If
                            End If
                        Next

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    ' inserindo outros itens selecionados da aba Outros Escolhidos
                    Try
                        ' Inserts this name's rows from the source OutrosEscolhidosTabelas,
                        ' reloaded for every selected name like Pecas above.
                        For Each dtr As DataRow In TabelaDS("OutrosEscolhidosTabelas").Tables("OutrosEscolhidosTabelas").Rows
                            Application.DoEvents()
                            Dim nomeTab = Trim(CStr(dtr.Item(0)))
                            If nomeTab <> "domus" And nomeTab <> "" Then
                                If nomeTab = LstTab(i).Nome Then
                                    Try
                                        conexão.Close()
                                        conexão.Open()

                                        ' Text columns 1 to 6 are trimmed and escaped, with DBNull
                                        ' giving empty text. Numeric columns 7, 8, 9, 11 and 12
                                        ' swap a decimal comma for a dot, so 12,5 becomes 12.5,
                                        ' with DBNull giving 0. TipoFix takes "NENHUM" when column
                                        ' 10 is DBNull. Dist1 and Dist2 come from columns 11 and
                                        ' 12, while Dist3, Lado, Diam and Prof are always 0.
                                        Dim sSql As String = "INSERT INTO [OutrosEscolhidosTabelas] " & _
                    "([NomeTabela]," & _
                    "[Codigo]," & _
                    "[TipoMovel]," & _
                    "[Descricao]," & _
                    "[Peca]," & _
                    "[CodigoMovel]," & _
                    "[NomePeca]," & _
                    "[Valor]," & _
                    "[Quantidade]," & _
                    "[ValorTotal]," & _
                    "[TipoFix]," & _
                    "[Dist1]," & _
                    "[Dist2]," & _
                    "[Dist3]," & _
                    "[Lado]," & _
                    "[Diam]," & _
                    "[Prof]) " & _
                    "VALUES ('" & SqlTexto(nomeTab) & "','" & _
                    If(IsDBNull(dtr.Item(1)), "", SqlTexto(Trim(CStr(dtr.Item(1))))) & "','" & _
                    If(IsDBNull(dtr.Item(2)), "", SqlTexto(Trim(CStr(dtr.Item(2))))) & "','" & _
                    If(IsDBNull(dtr.Item(3)), "", SqlTexto(Trim(CStr(dtr.Item(3))))) & "','" & _
                    If(IsDBNull(dtr.Item(4)), "", SqlTexto(Trim(CStr(dtr.Item(4))))) & "','" & _
                    If(IsDBNull(dtr.Item(5)), "", SqlTexto(Trim(CStr(dtr.Item(5))))) & "','" & _
                    If(IsDBNull(dtr.Item(6)), "", SqlTexto(Trim(CStr(dtr.Item(6))))) & "','" & _
                    If(IsDBNull(dtr.Item(7)), 0, Replace(CStr(dtr.Item(7)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(8)), 0, Replace(CStr(dtr.Item(8)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(9)), 0, Replace(CStr(dtr.Item(9)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(10)) Or IsNothing(dtr.Item(10)), "NENHUM", SqlTexto(Trim(CStr(dtr.Item(10))))) & "','" & _
                    If(IsDBNull(dtr.Item(11)), 0, Replace(CStr(dtr.Item(11)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(12)), 0, Replace(CStr(dtr.Item(12)), ",", ".")) & "','" & _
                    0 & "','" & _
                    0 & "','" & _
                    0 & "','" & _
                    0 & "')"

                                        Dim SqlCmd As New SqlCommand(sSql, conexão)

                                        Dim count As Integer = SqlCmd.ExecuteNonQuery()
                                        conexão.Close()
                                    Catch ex As Exception
                                        conexão.Close()
                                        ' The dialog repeats the values without SqlTexto, for
                                        ' display only. The Exit For after it stops this name's
                                        ' remaining rows, while the following names are still
                                        ' copied.
                                        MsgBox(ex.Message & vbCr & _
                    "('" & nomeTab & "','" & _
                    If(IsDBNull(dtr.Item(1)), "", Trim(CStr(dtr.Item(1)))) & "','" & _
                    If(IsDBNull(dtr.Item(2)), "", Trim(CStr(dtr.Item(2)))) & "','" & _
                    If(IsDBNull(dtr.Item(3)), "", Trim(CStr(dtr.Item(3)))) & "','" & _
                    If(IsDBNull(dtr.Item(4)), "", Trim(CStr(dtr.Item(4)))) & "','" & _
                    If(IsDBNull(dtr.Item(5)), "", Trim(CStr(dtr.Item(5)))) & "','" & _
                    If(IsDBNull(dtr.Item(6)), "", Trim(CStr(dtr.Item(6)))) & "','" & _
                    If(IsDBNull(dtr.Item(7)), 0, Replace(CStr(dtr.Item(7)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(8)), 0, Replace(CStr(dtr.Item(8)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(9)), 0, Replace(CStr(dtr.Item(9)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(10)) Or IsNothing(dtr.Item(10)), "NENHUM", Trim(CStr(dtr.Item(10)))) & "','" & _
                    If(IsDBNull(dtr.Item(11)), 0, Replace(CStr(dtr.Item(11)), ",", ".")) & "','" & _
                    If(IsDBNull(dtr.Item(12)), 0, Replace(CStr(dtr.Item(12)), ",", ".")) & "','" & _
                    0 & "','" & _
                    0 & "','" & _
                    0 & "','" & _
                    0 & "')", MsgBoxStyle.Critical)
                                        Exit For
                                    End Try
                                End If
                            End If
                        Next

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                End If
                Application.DoEvents()
            Next
        End If
    End Sub

    ' função para verificar se já existe tabela com determinado nome
    Private Function ExistTabela(nome As String) As Boolean
        ' Returns True when at least one Pecas row of the working database has a trimmed
        ' NomeTabela equal to nome. On an error it shows a message and returns False, so that name
        ' is treated as new: its rows are not deleted and it is copied whatever the user answers.
        Try
            conexão.Close()
            conexão.Open()
            Dim count As Integer

            Dim sSql As String = "SELECT COUNT(*) FROM Pecas WHERE LTRIM(RTRIM(NomeTabela)) = '" & SqlTexto(nome) & "' "
            Dim SqlCmd As New SqlCommand(sSql, conexão)

            count = CInt(SqlCmd.ExecuteScalar())
            If count <> 0 Then
                conexão.Close()
                Return True
            Else
                conexão.Close()
                Return False
            End If
        Catch ex As Exception
            MsgBox("Erro ao verificar tabelas existentes: " & ex.Message, MsgBoxStyle.Exclamation)
            conexão.Close()
            Return False
        End Try
    End Function

    ' procedimento para tomar ciência de mensagens de informação vindas do servidor sql 
    Private Sub onInfoMessage(ByVal sender As Object, ByVal e As SqlInfoMessageEventArgs)
        ' Each server message overwrites the previous one in the status label, so only the latest
        ' is visible.
        LbStatus.Text = e.Message
    End Sub

    'FUNCAO RESPONSAVEL PELA INSERCAO DE VALORES EM MATERIAIS
    Private Sub SetRegistro()
        ' Returns at once when the form was disposed by an earlier Yes to the leave prompt; the
        ' Copia loops check the same flag right after this call.
        If IsDisposed Then Exit Sub
        Try
            conexão.Close()
            ' The connection is opened and closed for each row, so a failure leaves no open
            ' connection behind for the next row.
            conexão.Open()

            ' Columns and values pair up by position, 66 of each. A change to one list needs the
            ' same change in the other, in the UPDATE below and in the failure dialog. Every value
            ' goes in as a quoted literal that SQL Server converts to the column type. Only
            ' Codigo, Descricao, Prev, CodFornecedor and mat1 pass through SqlTexto. MatBrilho
            ' receives MatGlossness, MatMap receives MatUseBump and MatBumpImg receives
            ' QuaroViaBump. Both bump sizes, Enable and Selected are a fixed 0. Double and Single
            ' values have their comma replaced, so 1234,5 becomes 1234.5. Dwg, Custom and CodBar
            ' hold Nothing and go in as empty text.
            Dim sSql As String = "INSERT INTO Materiais " & _
      "([Codigo]," & _
     "[Descricao]," & _
     "[Fornecedor]," & _
     "[Marca]," & _
     "[Tipo]," & _
     "[Preco]," & _
     "[Desp]," & _
     "[Markup]," & _
     "[Valorfinal]," & _
     "[ModCalc]," & _
     "[Base]," & _
     "[Altura]," & _
     "[Espessura]," & _
     "[Aumento]," & _
     "[Img]," & _
     "[Veio]," & _
     "[CodigoExt]," & _
     "[FiltroTabela]," & _
     "[BaseMin]," & _
     "[AlturaMin]," & _
     "[UseColor]," & _
     "[MatColor]," & _
     "[MatWidth]," & _
     "[MatHeight]," & _
     "[MatRot]," & _
     "[MatBrilho]," & _
     "[MatReflection]," & _
     "[MatTransp]," & _
     "[MatMap]," & _
     "[MatBumpImg]," & _
     "[MatBumpWidth]," & _
     "[MatBumpHeight]," & _
     "[Dwg]," & _
     "[Custom]," & _
     "[BarCode]," & _
     "[Enable]," & _
     "[A]," & _
     "[B]," & _
     "[C]," & _
     "[D]," & _
     "[E]," & _
     "[F]," & _
     "[G]," & _
     "[H]," & _
     "[I]," & _
     "[J]," & _
     "[K]," & _
     "[L]," & _
     "[M]," & _
     "[N]," & _
     "[O]," & _
     "[P]," & _
     "[Q]," & _
     "[R]," & _
     "[S]," & _
     "[T]," & _
     "[U]," & _
     "[V]," & _
     "[W]," & _
     "[X]," & _
     "[Y]," & _
     "[Z]," & _
     "[Selected]," & _
     "[mat1]," & _
     "[mat2]," & _
     "[mat3])" & _
    "VALUES ('" & SqlTexto(Codigo) & "','" & _
     SqlTexto(Descricao) & "','" & _
     Fornecedor & "','" & _
     Marca & "','" & _
     Categoria & "','" & _
     Valor.ToString.Replace(",", ".") & "','" & _
     Desp.ToString.Replace(",", ".") & "','" & _
     Markup.ToString.Replace(",", ".") & "','" & _
     ValorFinal.ToString.Replace(",", ".") & "','" & _
     ModCalc & "','" & _
     Base.ToString.Replace(",", ".") & "','" & _
     Altura.ToString.Replace(",", ".") & "','" & _
     Espess.ToString.Replace(",", ".") & "','" & _
     Aumento.ToString.Replace(",", ".") & "','" & _
     SqlTexto(Prev) & "','" & _
     Veio & "','" & _
     SqlTexto(CodFornecedor) & "','','" & _
     BaseMin.ToString.Replace(",", ".") & "','" & _
     AlturaMin.ToString.Replace(",", ".") & "','" & _
     userColor.ToString.Replace(",", ".") & "','" & _
     cColor & "','" & _
     MatWidht.ToString.Replace(",", ".") & "','" & _
     MatHeight.ToString.Replace(",", ".") & "','" & _
     MatRot & "','" & _
     MatGlossness & "','" & _
     MatReflection & "','" & _
     MatTransparency & "','" & _
     MatUseBump & "','" & _
     QuaroViaBump & "','0','0','" & _
     Dwg & "','" & _
     Custom & "','" & _
     CodBar & "','" & _
    0 & "','" & _
     aa & "','" & _
     bb & "','" & _
     cc & "','" & _
     dd & "','" & _
     ee & "','" & _
     ff & "','" & _
     gg & "','" & _
     hh & "','" & _
     ii & "','" & _
     jj & "','" & _
     kk & "','" & _
     ll & "','" & _
     mm & "','" & _
     nn & "','" & _
     oo & "','" & _
     pp & "','" & _
     qq & "','" & _
     rr & "','" & _
     ss & "','" & _
     tt & "','" & _
     uu & "','" & _
     vv & "','" & _
     ww & "','" & _
     xx & "','" & _
     yy & "','" & _
     zz & "','" & _
    0 & "','" & _
     SqlTexto(mat1) & "','" & _
     mat2 & "','" & _
     mat3 & "')"

            Dim SqlCmd As New SqlCommand(sSql, conexão)


            ' The INSERT affects one row or throws; every outcome then writes one log line.
            Dim count As Integer = SqlCmd.ExecuteNonQuery()

            conexão.Close()

            ' Each log line carries 17 tab-separated fields in a fixed order, code first and
            ' ModCalc last, followed by the outcome text; the success line and both failure lines
            ' share this layout.
            registro = Codigo & vbTab _
                & CodFornecedor & vbTab _
                & Descricao & vbTab _
                & Base & vbTab _
                & Altura & vbTab _
                & Espess & vbTab _
                & BaseMin & vbTab _
                & AlturaMin & vbTab _
                & Veio & vbTab _
                & Valor & vbTab _
                & Categoria & vbTab _
                & Prev & vbTab _
                & Dwg & vbTab _
                & Marca & vbTab _
                & Desp & vbTab _
                & Markup & vbTab _
                & ModCalc & vbTab _
                & "Sucess - Ok"
            sw.WriteLine(registro)

        Catch ex As Exception

            ' Only a duplicate key (SQL Server error 2627) is retried as an UPDATE keyed on Codigo.
            ' Every other exception is logged as failed and is never retried.
            If TypeOf ex Is SqlException AndAlso CType(ex, SqlException).Number = 2627 Then
                'tentando realizar update devido a falha de chave duplicada
                Try
                    conexão.Close()
                    conexão.Open()

                    ' Replaces only 17 columns of the existing row matched on Codigo. Markup, the
                    ' colour and texture settings, columns A to Z and mat1 to mat3 keep the values
                    ' already stored.
                    Dim sSql As String = "UPDATE Materiais SET " & _
                    "[Descricao] = '" & SqlTexto(Descricao) & "'," & _
                     "[Fornecedor] = '" & Fornecedor & "'," & _
                     "[Marca] = '" & Marca & "'," & _
                     "[Tipo] = '" & Categoria & "'," & _
                     "[Preco] = '" & Valor.ToString.Replace(",", ".") & "'," & _
                     "[Desp] = '" & Desp.ToString.Replace(",", ".") & "'," & _
                     "[Valorfinal] = '" & ValorFinal.ToString.Replace(",", ".") & "'," & _
                     "[ModCalc] = '" & ModCalc & "'," & _
                     "[Base] = '" & Base.ToString.Replace(",", ".") & "'," & _
                     "[Altura] = '" & Altura.ToString.Replace(",", ".") & "'," & _
                     "[Espessura] = '" & Espess.ToString.Replace(",", ".") & "'," & _
                     "[Aumento] = '" & Aumento.ToString.Replace(",", ".") & "'," & _
                     "[Img] = '" & SqlTexto(Prev) & "'," & _
                     "[Veio] = '" & Veio & "'," & _
                     "[CodigoExt] = '" & SqlTexto(CodFornecedor) & "'," & _
                     "[BaseMin] = '" & BaseMin.ToString.Replace(",", ".") & "'," & _
                     "[AlturaMin] = '" & AlturaMin.ToString.Replace(",", ".") & "'" & _
                    " WHERE [Codigo] = '" & SqlTexto(Codigo) & "' "

                    Dim comandoTmp As New SqlCommand(sSql, conexão)

                    Dim countTmp As Integer = comandoTmp.ExecuteNonQuery()

                    conexão.Close()

                    registro = Codigo & vbTab _
                        & CodFornecedor & vbTab _
                        & Descricao & vbTab _
                        & Base & vbTab _
                        & Altura & vbTab _
                        & Espess & vbTab _
                        & BaseMin & vbTab _
                        & AlturaMin & vbTab _
                        & Veio & vbTab _
                        & Valor & vbTab _
                        & Categoria & vbTab _
                        & Prev & vbTab _
                        & Dwg & vbTab _
                        & Marca & vbTab _
                        & Desp & vbTab _
                        & Markup & vbTab _
                        & ModCalc & vbTab _
                        & "Sucess - Ok"
                    sw.WriteLine(registro)

                Catch ex2 As Exception
                    ' The log line records the message of the first exception, the duplicate-key
                    ' error, while the dialog shows the UPDATE's error.
                    registro = Codigo & vbTab _
                    & CodFornecedor & vbTab _
                    & Descricao & vbTab _
                    & Base & vbTab _
                    & Altura & vbTab _
                    & Espess & vbTab _
                    & BaseMin & vbTab _
                    & AlturaMin & vbTab _
                    & Veio & vbTab _
                    & Valor & vbTab _
                    & Categoria & vbTab _
                    & Prev & vbTab _
                    & Dwg & vbTab _
                    & Marca & vbTab _
                    & Desp & vbTab _
                    & Markup & vbTab _
                    & ModCalc & vbTab _
                    & "Failed - " & ex.Message
                    countErros += 1
                    sw.WriteLine(registro)

                    If Not flagSair Then
                        ' Yes disposes the form in the middle of a copy, which stops the current
                        ' group and all later ones. No sets flagSair, so later failures are only
                        ' logged.
                        Dim resultado As DialogResult = MsgBox(ex2.HResult & " - Erro na operação" & vbCrLf & ex2.Message & vbCrLf & "Deseja sair da aplicação?", MsgBoxStyle.YesNo)
                        If resultado = DialogResult.Yes Then
                            Me.Dispose()
                        Else
                            flagSair = True
                        End If
                    End If
                End Try
            Else
                ' Any failure other than a duplicate key is logged as failed and counted, and the
                ' row is not retried.
                registro = Codigo & vbTab _
                    & CodFornecedor & vbTab _
                    & Descricao & vbTab _
                    & Base & vbTab _
                    & Altura & vbTab _
                    & Espess & vbTab _
                    & BaseMin & vbTab _
                    & AlturaMin & vbTab _
                    & Veio & vbTab _
                    & Valor & vbTab _
                    & Categoria & vbTab _
                    & Prev & vbTab _
                    & Dwg & vbTab _
                    & Marca & vbTab _
                    & Desp & vbTab _
                    & Markup & vbTab _
                    & ModCalc & vbTab _
                    & "Failed - " & ex.Message
                countErros += 1
                sw.WriteLine(registro)

                If Not flagSair Then
                    ' The dialog lists the row's values unescaped, with numbers in their default
                    ' text form.
                    Dim resultado As DialogResult = MsgBox(ex.HResult & " - Erro na operação" & vbCrLf & ex.Message & vbCrLf & _
                        "Descrição dos itens: " & "INSERT INTO Materiais ('" & Codigo & "','" & _
                     Descricao & "','" & _
                     Marca & "','" & _
                     Categoria & "','" & _
                     Valor & "','" & _
                     Desp & "','" & _
                     Markup & "','" & _
                     ValorFinal & "','" & _
                     ModCalc & "','" & _
                     Base & "','" & _
                     Altura & "','" & _
                     Espess & "','" & _
                     Aumento & "','" & _
                     Prev & "','" & _
                     Veio & "','" & _
                     CodFornecedor & "','','" & _
                     BaseMin & "','" & _
                     AlturaMin & "','" & _
                     userColor & "','" & _
                     cColor & "','" & _
                     MatWidht & "','" & _
                     MatHeight & "','" & _
                     MatRot & "','" & _
                     MatGlossness & "','" & _
                     MatReflection & "','" & _
                     MatTransparency & "','" & _
                     MatUseBump & "','" & _
                     QuaroViaBump & "','0','0','" & _
                     Dwg & "','" & _
                     Custom & "','" & _
                     CodBar & "','" & _
                    0 & "','" & _
                     aa & "','" & _
                     bb & "','" & _
                     cc & "','" & _
                     dd & "','" & _
                     ee & "','" & _
                     ff & "','" & _
                     gg & "','" & _
                     hh & "','" & _
                     ii & "','" & _
                     jj & "','" & _
                     kk & "','" & _
                     ll & "','" & _
                     mm & "','" & _
                     nn & "','" & _
                     oo & "','" & _
                     pp & "','" & _
                     qq & "','" & _
                     rr & "','" & _
                     ss & "','" & _
                     tt & "','" & _
                     uu & "','" & _
                     vv & "','" & _
                     ww & "','" & _
                     xx & "','" & _
                     yy & "','" & _
                     zz & "','" & _
                    0 & "','" & _
                     mat1 & "','" & _
                     mat2 & "','" & _
                     mat3 & "')" _
                    & vbCrLf & "Deseja sair da aplicação?", MsgBoxStyle.YesNo)
                    If resultado = DialogResult.Yes Then
                        Me.Dispose()
                    Else
                        flagSair = True
                    End If
                End If
            End If
        End Try

    End Sub

#End Region

#Region "FUNCAO PARA LER CAMPO DA TABELA Parametros"
    Public Function GetConfig(codeitem As String) As Object
        ' Open is outside the Try, so a connection failure propagates to the caller instead of
        ' returning 0.
        conexão.Close()
        conexão.Open()

        Dim retorno As Object = 0

        Try
            ' Matching is case- and space-insensitive on both sides: GetConfig("DirTex") finds a
            ' row whose Codigo is " dirtex ".
            Dim query As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))='" & SqlTexto(LCase(codeitem)) & "'"
            Dim comando As SqlCommand
            Dim leitor As SqlDataReader

            comando = conexão.CreateCommand
            comando.CommandText = query
            leitor = comando.ExecuteReader()

            ' When several rows match, the last one read wins. Column 2 holds the value; DBNull
            ' there makes Trim throw, and the Catch turns that into 0.
            While leitor.Read()
                retorno = Trim(leitor.Item(2))
            End While
        Catch ex As Exception
            retorno = 0
        End Try

        conexão.Close()

        ' Trim turns the 0 default into the string "0", which is the value VerificarDbs compares
        ' against when no row was found or the read failed.
        Return Trim(retorno)
    End Function
#End Region

End Class
