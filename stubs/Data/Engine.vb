' Stand-in for SQL Server and the Access (ACE) engine: opens the SQLite file a connection string
' names and runs the statements the code sends, translated from T-SQL / Access SQL (Translator.vb).
' Data folder: environment variable ORCAMENTO_DATA, default "C:/Orcamento" under the current
' folder. The product database (catalog Orcamento.mdf or C:\Orcamento\Orcamento.mdf) is the file
' Orcamento.db there, made from database/schema.sql and database/seed.sql when missing.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DataStandIn

    ''' <summary>What a connection string points at.</summary>
    Public Class DbTarget
        Public Server As String = ""
        Public Catalog As String = ""
        Public File As String
        Public IsMaster As Boolean
        Public IsProduct As Boolean
        Public Kind As Dialect
    End Class

    Public NotInheritable Class Engine
        Private Sub New()
        End Sub

        ''' <summary>Databases attached on "master" (CREATE DATABASE ... FOR ATTACH): name → file.</summary>
        Private Shared ReadOnly Attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly CreateLock As New Object

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(SqlServerCollation))
            SqliteFunction.RegisterFunction(GetType(LowerFunction))
            SqliteFunction.RegisterFunction(GetType(UpperFunction))
            SqliteFunction.RegisterFunction(GetType(LikeFunction))
            SqliteFunction.RegisterFunction(GetType(LikeEscapeFunction))
        End Sub

        ' ---------------------------------------------------------------- paths

        ''' <summary>The data folder (ORCAMENTO_DATA, default C:/Orcamento under the current folder).</summary>
        Public Shared ReadOnly Property DataFolder As String
            Get
                Dim d = Environment.GetEnvironmentVariable("ORCAMENTO_DATA")
                If String.IsNullOrEmpty(d) Then d = "C:/Orcamento"
                d = MapPath(d)
                Directory.CreateDirectory(d)
                Return d
            End Get
        End Property

        ''' <summary>The product database's file.</summary>
        Public Shared ReadOnly Property ProductFile As String
            Get
                Return Path.Combine(DataFolder, "Orcamento.db")
            End Get
        End Property

        ''' <summary>A Windows path as Mono sees it with MONO_IOMAP=all: "\" is "/", a drive letter
        ''' "C:" is a folder of the current folder, and names match existing ones without regard to case.</summary>
        Public Shared Function MapPath(p As String) As String
            Dim s = If(p, "").Trim().Trim(""""c).Replace("\"c, "/"c)
            If Regex.IsMatch(s, "^[A-Za-z]:(/|$)") Then s = Path.Combine(Environment.CurrentDirectory, s)
            s = Path.GetFullPath(s)
            Dim parts = s.Split("/"c)
            Dim cur = "/"
            For i = 1 To parts.Length - 1
                Dim part = parts(i)
                If part = "" Then Continue For
                Dim nxt = Path.Combine(cur, part)
                If Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) AndAlso Directory.Exists(cur) Then
                    Try
                        For Each e In Directory.EnumerateFileSystemEntries(cur)
                            If String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase) Then nxt = e : Exit For
                        Next
                    Catch ex As Exception
                    End Try
                End If
                cur = nxt
            Next
            Return cur
        End Function

        ''' <summary>The folder holding schema.sql and seed.sql: "database" next to this assembly,
        ''' or found walking up from it or from the current folder.</summary>
        Public Shared Function SchemaFolder() As String
            Dim starts As New List(Of String)
            Try
                starts.Add(Path.GetDirectoryName(GetType(Engine).Assembly.Location))
            Catch ex As Exception
            End Try
            starts.Add(Environment.CurrentDirectory)
            For Each st In starts
                Dim d = st
                While Not String.IsNullOrEmpty(d)
                    Dim c = Path.Combine(d, "database")
                    If File.Exists(Path.Combine(c, "schema.sql")) Then Return c
                    d = Path.GetDirectoryName(d)
                End While
            Next
            Throw New FileNotFoundException("database/schema.sql not found next to " & starts(0))
        End Function

        ' ---------------------------------------------------------------- connection strings

        Friend Shared Function ParamKey(name As String) As String
            Dim n = If(name, "").Trim()
            If n.StartsWith("@") OrElse n.StartsWith("?") OrElse n.StartsWith(":") Then n = n.Substring(1)
            Return n.ToLowerInvariant()
        End Function

        Private Shared Function Normalize(catalog As String) As String
            Return catalog.Trim().Replace("/"c, "\"c).ToLowerInvariant()
        End Function

        Friend Shared Function Describe(cs As String, kind As Dialect) As DbTarget
            Dim t As New DbTarget With {.Kind = kind}
            Dim b As New DbConnectionStringBuilder()
            Try
                b.ConnectionString = cs
            Catch ex As Exception
                Throw New ArgumentException("Format of the initialization string does not conform to specification.", ex)
            End Try
            Dim v As Object = Nothing
            For Each k In {"Data Source", "Server", "Address", "Addr"}
                If b.TryGetValue(k, v) Then t.Server = CStr(v).Trim() : Exit For
            Next
            If kind = Dialect.Access Then
                t.Catalog = t.Server
                If t.Server <> "" Then t.File = MapPath(t.Server)
                Return t
            End If
            For Each k In {"Initial Catalog", "Database"}
                If b.TryGetValue(k, v) Then t.Catalog = CStr(v).Trim() : Exit For
            Next
            Dim n = Normalize(t.Catalog)
            If n = "master" Then
                t.IsMaster = True
                Return t
            End If
            ' Attachments live only in this process's memory, are lost when it exits and are
            ' unseen by other programs, unlike SQL Server, where an attached database stays
            ' attached for every client and across restarts.
            SyncLock Attached
                Dim f As String = Nothing
                If Attached.TryGetValue(n, f) Then t.File = f : Return t
            End SyncLock
            If n = "orcamento.mdf" OrElse n.EndsWith("\orcamento.mdf") OrElse n = "orcamento" Then
                t.File = ProductFile
                t.IsProduct = True
            End If
            Return t
        End Function

        Friend Shared Function OpenTarget(t As DbTarget, ByRef err As EngineError) As SqliteConnection
            Dim file As String
            If t.IsMaster Then
                ' The master catalog opens as an empty in-memory SQLite database, unlike SQL
                ' Server's master, which holds system views such as sys.databases. Queries on
                ' those views therefore find no table here.
                file = ":memory:"
            ElseIf t.File Is Nothing Then
                If t.Kind = Dialect.Access Then
                    err = New EngineError With {.Number = -1, .Message = "Could not find file '" & t.Server & "'."}
                Else
                    err = New EngineError With {.Number = 4060, .Severity = 11, .Message = "Cannot open database """ & t.Catalog & """ requested by the login. The login failed."}
                End If
                Return Nothing
            Else
                file = t.File
                If Not IO.File.Exists(file) Then
                    If t.IsProduct Then
                        CreateProduct(file)
                    ElseIf t.Kind = Dialect.Access Then
                        ' A missing Access file is made here from the schemas embedded in this
                        ' assembly, whereas the ACE engine reports a missing file as not found. In
                        ' this stub, that error comes only when the connection string has no Data
                        ' Source.
                        CreateAccess(file)
                    Else
                        err = MissingFile(t.File)
                        Return Nothing
                    End If
                End If
            End If
            Return OpenFile(file)
        End Function

        Private Shared Function OpenFile(file As String) As SqliteConnection
            Dim c As New SqliteConnection("Data Source=" & file & ";Version=3;")
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "PRAGMA busy_timeout=10000;"
                cmd.ExecuteNonQuery()
            End Using
            Return c
        End Function

        ''' <summary>Makes the product database from database/schema.sql and database/seed.sql.</summary>
        Private Shared Sub CreateProduct(file As String)
            Dim folder = SchemaFolder()
            Dim scripts As New List(Of String) From {IO.File.ReadAllText(Path.Combine(folder, "schema.sql"))}
            Dim seed = Path.Combine(folder, "seed.sql")
            If IO.File.Exists(seed) Then scripts.Add(IO.File.ReadAllText(seed))
            CreateFrom(file, scripts, Dialect.SqlServer)
        End Sub

        ''' <summary>Makes an Access file: cadastro.mdb holds "materiais", LEPTON.MDB "VIDRIOS" (the
        ''' schemas of the programs that own them, embedded in this assembly); any other name both.</summary>
        Private Shared Sub CreateAccess(file As String)
            Dim name = Path.GetFileNameWithoutExtension(file).ToLowerInvariant()
            Dim scripts As New List(Of String)
            For Each r In {"cadastro", "lepton"}
                If name = r OrElse (name <> "cadastro" AndAlso name <> "lepton") Then
                    Using s = GetType(Engine).Assembly.GetManifestResourceStream("access." & r & ".sql"), rd As New StreamReader(s)
                        scripts.Add(rd.ReadToEnd())
                    End Using
                End If
            Next
            CreateFrom(file, scripts, Dialect.Access)
        End Sub

        Private Shared Sub CreateFrom(file As String, scripts As List(Of String), kind As Dialect)
            SyncLock CreateLock
                If IO.File.Exists(file) Then Return
                Dim dir = Path.GetDirectoryName(file)
                If dir <> "" Then Directory.CreateDirectory(dir)
                Dim tmp = file & "." & Guid.NewGuid().ToString("N") & ".new"
                Using c = OpenFile(tmp)
                    Using tr = c.BeginTransaction()
                        Dim target As New DbTarget With {.Kind = kind, .File = tmp}
                        For Each script In scripts
                            For Each batch In Regex.Split(script, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                                If batch.Trim() = "" Then Continue For
                                Dim err As EngineError = Nothing
                                Run(c, target, batch, New List(Of DbParameter), False, err)
                                If err IsNot Nothing Then Throw New InvalidDataException("database script: " & err.Message, err.Inner)
                            Next
                        Next
                        tr.Commit()
                    End Using
                    c.Close()
                End Using
                Try
                    IO.File.Move(tmp, file)
                Catch ex As IOException
                    ' Another program made the file meanwhile.
                    IO.File.Delete(tmp)
                End Try
            End SyncLock
        End Sub

        ' ---------------------------------------------------------------- statements

        Friend Shared Function Execute(conn As StandInConnection, sql As String, params As List(Of DbParameter), wantRows As Boolean, ByRef err As EngineError) As ResultSet
            Return Run(conn.Db, conn.Target, sql, params, wantRows, err)
        End Function

        Private Shared Function Run(db As SqliteConnection, target As DbTarget, sql As String, params As List(Of DbParameter), wantRows As Boolean, ByRef err As EngineError) As ResultSet
            Dim result As New ResultSet()
            Dim affected = -1
            Dim positional = 0
            Try
                For Each stmt In Translator.Split(sql)
                    If ServerStatement(stmt, target) Then Continue For
                    Dim tr = Translator.Translate(stmt, target.Kind)
                    If tr.Text.Trim() = "" Then Continue For
                    Using cmd = db.CreateCommand()
                        cmd.CommandText = tr.Text
                        For Each p In tr.Params
                            Dim value As Object
                            If p.Positional Then
                                If positional >= params.Count Then Throw New EngineException(New EngineError With {.Number = -1, .Message = "No value given for one or more required parameters."})
                                value = params(positional).Value
                                positional += 1
                            Else
                                Dim found = params.Find(Function(q) ParamKey(q.ParameterName) = p.Key)
                                If found Is Nothing Then Throw New EngineException(New EngineError With {.Number = 137, .Severity = 15, .Message = "Must declare the scalar variable ""@" & p.Key & """."})
                                value = found.Value
                            End If
                            cmd.Parameters.Add(New SqliteParameter(p.Placeholder, ToSqlite(value)))
                        Next
                        If tr.IsQuery Then
                            Using rd = cmd.ExecuteReader()
                                Dim rs = ReadAll(rd)
                                ' Only the first result set of a batch is kept, and later SELECTs
                                ' run but their rows are dropped. SQL Server would return each
                                ' result set in turn to the reader.
                                If Not result.HasResult Then result = rs
                            End Using
                        Else
                            Dim n = cmd.ExecuteNonQuery()
                            If tr.CountsRows Then affected = If(affected < 0, 0, affected) + n
                        End If
                    End Using
                Next
            Catch ex As EngineException
                err = ex.Err
                Return Nothing
            Catch ex As SqliteException
                err = MapError(ex, target.Kind)
                Return Nothing
            End Try
            result.Affected = affected
            Return result
        End Function

        Private Class EngineException
            Inherits Exception
            Public ReadOnly Err As EngineError
            Public Sub New(e As EngineError)
                MyBase.New(e.Message)
                Err = e
            End Sub
        End Class

        ''' <summary>Statements about databases (attach, detach, single user) and nothing else: those
        ''' the server does itself. Returns False when the statement is an ordinary one.</summary>
        Private Shared Function ServerStatement(stmt As List(Of Token), target As DbTarget) As Boolean
            Dim w = Translator.Called(stmt)
            If w.Count = 0 Then Return False
            Dim first = w(0).ToLowerInvariant()
            ' ALTER DATABASE and USE are accepted and do nothing. USE does not switch the
            ' connection to another database, unlike SQL Server, so later statements still run
            ' against the file the connection string named.
            If first = "alter" AndAlso w.Count > 1 AndAlso w(1).ToLowerInvariant() = "database" Then Return True
            If first = "use" Then Return True
            If first = "sp_detach_db" Then
                Dim given = Translator.Unquote(Translator.Args(stmt)(0))
                Dim name = Normalize(given)
                SyncLock Attached
                    If Not Attached.Remove(name) Then Throw New EngineException(New EngineError With {.Number = 15010, .Message = "The database '" & given & "' does not exist. Supply a valid database name. To see available databases, use sys.databases."})
                End SyncLock
                Return True
            End If
            If first = "create" AndAlso w.Count > 2 AndAlso w(1).ToLowerInvariant() = "database" Then
                Dim given = Translator.Unquote(w(2))
                Dim name = Normalize(given)
                Dim m = Regex.Match(Translator.Text(stmt), "FILENAME\s*=\s*N?'((?:[^']|'')*)'", RegexOptions.IgnoreCase)
                Dim file As String
                If m.Success Then
                    file = MapPath(m.Groups(1).Value.Replace("''", "'"))
                    If Not IO.File.Exists(file) Then Throw New EngineException(MissingFile(m.Groups(1).Value))
                Else
                    ' CREATE DATABASE without FILENAME only records a path in the data folder and
                    ' makes no file. Unless that file already exists, opening the database later
                    ' fails with error 5120, whereas SQL Server creates a new, empty database.
                    file = Path.Combine(DataFolder, Path.GetFileNameWithoutExtension(name.Replace("\"c, "/"c)) & ".db")
                End If
                SyncLock Attached
                    If Attached.ContainsKey(name) Then Throw New EngineException(New EngineError With {.Number = 1801, .Message = "Database '" & given & "' already exists. Choose a different database name."})
                    Attached(name) = file
                End SyncLock
                Return True
            End If
            If first = "drop" AndAlso w.Count > 2 AndAlso w(1).ToLowerInvariant() = "database" Then
                SyncLock Attached
                    ' DROP DATABASE only forgets the name: it deletes no file and raises no error
                    ' for an unknown name. SQL Server, by contrast, removes the database's files
                    ' and raises error 3701 when the database does not exist.
                    Attached.Remove(Normalize(Translator.Unquote(w(2))))
                End SyncLock
                Return True
            End If
            Return False
        End Function

        Private Shared Function MissingFile(file As String) As EngineError
            Return New EngineError With {.Number = 5120, .Message = "Unable to open the physical file """ & file & """. Operating system error 2: ""2(The system cannot find the file specified.)""."}
        End Function

        Private Shared Function ToSqlite(value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Boolean : Return If(CBool(value), 1L, 0L)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64
                    Return Convert.ToInt64(value)
                Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
                Case TypeCode.DateTime : Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
                Case TypeCode.Char : Return value.ToString()
            End Select
            If TypeOf value Is Byte() OrElse TypeOf value Is String Then Return value
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Reads every row, giving each column the .NET type SQL Server gives its declared type.</summary>
        Private Shared Function ReadAll(rd As SqliteDataReader) As ResultSet
            Dim rs As New ResultSet With {.HasResult = True}
            Dim n = rd.FieldCount
            rs.Names = New String(n - 1) {}
            rs.DeclTypes = New String(n - 1) {}
            rs.Types = New Type(n - 1) {}
            Dim scales(n - 1) As Integer
            For i = 0 To n - 1
                rs.Names(i) = rd.GetName(i).Replace(" COLLATE SQLSRV", "")
                Dim decl = ""
                Try
                    decl = rd.GetDataTypeName(i)
                Catch ex As Exception
                End Try
                rs.DeclTypes(i) = decl
                rs.Types(i) = TypeOfDecl(decl, scales(i))
            Next
            While rd.Read()
                Dim row(n - 1) As Object
                For i = 0 To n - 1
                    Dim v As Object
                    Try
                        v = rd.GetValue(i)
                    Catch ex As Exception
                        v = rd.GetString(i)
                    End Try
                    row(i) = Coerce(v, rs.Types(i), scales(i))
                Next
                rs.Rows.Add(row)
            End While
            ' Columns of no declared type (expressions): the type of their values.
            For i = 0 To n - 1
                If rs.Types(i) Is Nothing Then
                    Dim t As Type = Nothing
                    For Each r In rs.Rows
                        If Not TypeOf r(i) Is DBNull Then
                            If t Is Nothing Then t = r(i).GetType() Else If t IsNot r(i).GetType() Then t = GetType(Object)
                        End If
                    Next
                    rs.Types(i) = If(t, GetType(Object))
                    If rs.Types(i) Is GetType(Object) Then
                        For Each r In rs.Rows
                            If Not TypeOf r(i) Is DBNull AndAlso TypeOf r(i) Is Integer Then r(i) = CDbl(r(i))
                        Next
                    End If
                End If
            Next
            Return rs
        End Function

        ''' <summary>The .NET type SQL Server returns for a declared column type (Nothing: take the value's own).</summary>
        Private Shared Function TypeOfDecl(decl As String, ByRef scale As Integer) As Type
            scale = -1
            Dim d = decl.ToLowerInvariant().Replace("""", "").Replace("[", "").Replace("]", "").Trim()
            If d = "" Then Return Nothing
            Dim m = Regex.Match(d, "^\s*(numeric|decimal|money|smallmoney)\s*(\(\s*\d+\s*(,\s*(\d+)\s*)?\))?")
            If m.Success Then
                If m.Groups(1).Value.EndsWith("money") Then
                    scale = 4
                ElseIf m.Groups(2).Success Then
                    scale = If(m.Groups(4).Success, Integer.Parse(m.Groups(4).Value), 0)
                Else
                    scale = 0
                End If
                Return GetType(Decimal)
            End If
            ' A uniqueidentifier column is read back as String here, whereas SqlClient gives
            ' System.Guid for it.
            If d.Contains("char") OrElse d.Contains("text") OrElse d.Contains("clob") OrElse d.StartsWith("memo") OrElse d.StartsWith("uniqueidentifier") OrElse d.StartsWith("xml") Then Return GetType(String)
            If d.StartsWith("bigint") Then Return GetType(Long)
            If d.StartsWith("smallint") Then Return GetType(Short)
            If d.StartsWith("tinyint") OrElse d.StartsWith("byte") Then Return GetType(Byte)
            If d.StartsWith("int") OrElse d.StartsWith("integer") OrElse d.StartsWith("long") OrElse d.StartsWith("counter") OrElse d.StartsWith("autoincrement") Then Return GetType(Integer)
            If d.StartsWith("bit") OrElse d.StartsWith("bool") OrElse d.StartsWith("yesno") Then Return GetType(Boolean)
            If d.StartsWith("float") OrElse d.StartsWith("double") Then Return GetType(Double)
            If d.StartsWith("real") OrElse d.StartsWith("single") Then Return GetType(Single)
            ' A datetimeoffset column also maps to Date here because its name starts with "date",
            ' whereas SqlClient returns DateTimeOffset. A time column matches no prefix and keeps
            ' whatever type SQLite gives, where SqlClient returns TimeSpan.
            If d.StartsWith("date") OrElse d.StartsWith("smalldatetime") Then Return GetType(Date)
            If d.StartsWith("varbinary") OrElse d.StartsWith("binary") OrElse d.StartsWith("image") OrElse d.StartsWith("blob") Then Return GetType(Byte())
            Return Nothing
        End Function

        Private Shared Function Coerce(v As Object, t As Type, scale As Integer) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim inv = CultureInfo.InvariantCulture
            Try
                If t Is Nothing Then
                    If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                    Return v
                End If
                If t Is GetType(String) Then
                    If TypeOf v Is String Then Return v
                    If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return Convert.ToString(v, inv)
                    If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(v, Byte()))
                    Return Convert.ToString(v, inv)
                End If
                If t Is GetType(Decimal) Then
                    Dim d As Decimal
                    If TypeOf v Is String Then
                        Dim s = CStr(v).Trim()
                        If s = "" Then Return 0D
                        If Not Decimal.TryParse(s, NumberStyles.Float, inv, d) Then
                            If Not Decimal.TryParse(s.Replace(","c, "."c), NumberStyles.Float, inv, d) Then Return 0D
                        End If
                    ElseIf TypeOf v Is Double Then
                        d = CDec(CDbl(v))
                    Else
                        d = Convert.ToDecimal(v, inv)
                    End If
                    If scale >= 0 Then
                        d = Decimal.Round(d, scale, MidpointRounding.AwayFromZero)
                        d += New Decimal(0, 0, 0, False, CByte(scale))
                    End If
                    Return d
                End If
                If t Is GetType(Boolean) Then
                    If TypeOf v Is String Then
                        Dim s = CStr(v).Trim().ToLowerInvariant()
                        If s = "true" Then Return True
                        If s = "false" OrElse s = "" Then Return False
                        Return Double.Parse(s, inv) <> 0
                    End If
                    Return Convert.ToDouble(v, inv) <> 0
                End If
                If t Is GetType(Date) Then
                    If TypeOf v Is Date Then Return v
                    Dim dt As Date
                    If Date.TryParse(Convert.ToString(v, inv), inv, DateTimeStyles.None, dt) Then Return dt
                    If Date.TryParse(Convert.ToString(v, inv), dt) Then Return dt
                    Return DBNull.Value
                End If
                If t Is GetType(Byte()) Then
                    If TypeOf v Is Byte() Then Return v
                    Return Text.Encoding.UTF8.GetBytes(Convert.ToString(v, inv))
                End If
                If TypeOf v Is String Then
                    Dim s = CStr(v).Trim()
                    If s = "" Then Return Convert.ChangeType(0, t, inv)
                    Return Convert.ChangeType(Double.Parse(s.Replace(","c, "."c), inv), t, inv)
                End If
                If (t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Byte)) AndAlso (TypeOf v Is Double OrElse TypeOf v Is Decimal) Then
                    v = Math.Truncate(Convert.ToDouble(v, inv))
                End If
                Return Convert.ChangeType(v, t, inv)
            Catch ex As Exception
                Return v
            End Try
        End Function

        ''' <summary>A SQLite error in the server's terms (number and message).</summary>
        Private Shared Function MapError(ex As SqliteException, kind As Dialect) As EngineError
            Dim msg = ex.Message
            Dim e As New EngineError With {.Inner = ex, .Number = 50000, .Message = msg}
            Dim m As Match
            m = Regex.Match(msg, "no such table: (?:main\.)?(\S+)")
            If m.Success Then
                e.Number = 208
                e.Message = If(kind = Dialect.Access, "The Microsoft Access database engine cannot find the input table or query '" & m.Groups(1).Value & "'.", "Invalid object name '" & m.Groups(1).Value & "'.")
                Return e
            End If
            m = Regex.Match(msg, "no such column: (\S+)")
            If m.Success Then
                e.Number = 207
                e.Message = If(kind = Dialect.Access, "No value given for one or more required parameters.", "Invalid column name '" & m.Groups(1).Value & "'.")
                Return e
            End If
            m = Regex.Match(msg, "UNIQUE constraint failed: (\w+)\.|(?:PRIMARY KEY must be unique)|(?:is not unique)")
            If m.Success Then
                ' Every unique-constraint failure, including one on a plain unique index, is
                ' reported as primary-key violation 2627 with a constraint name built as PK_ plus
                ' the table. SQL Server reports error 2601 for a unique index and gives the real
                ' constraint or index name.
                e.Number = 2627
                Dim table = If(m.Groups(1).Success, m.Groups(1).Value, "")
                e.Message = If(kind = Dialect.Access, "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship.", "Violation of PRIMARY KEY constraint 'PK_" & table & "'. Cannot insert duplicate key in object 'dbo." & table & "'." & vbCrLf & "The statement has been terminated.")
                Return e
            End If
            m = Regex.Match(msg, "(?:table|index) ""?([^""\s]+)""? already exists")
            If m.Success Then
                e.Number = 2714
                e.Message = "There is already an object named '" & m.Groups(1).Value & "' in the database."
                Return e
            End If
            m = Regex.Match(msg, "NOT NULL constraint failed: (\w+)\.(\w+)")
            If m.Success Then
                e.Number = 515
                e.Message = "Cannot insert the value NULL into column '" & m.Groups(2).Value & "', table '" & m.Groups(1).Value & "'; column does not allow nulls. INSERT fails." & vbCrLf & "The statement has been terminated."
                Return e
            End If
            m = Regex.Match(msg, "(?:near ""([^""]*)"": syntax error|incomplete input)")
            If m.Success Then
                ' Every SQLite syntax error becomes error 102. For "incomplete input" no token is
                ' captured, so the message reads "near ''", unlike SQL Server, which names the
                ' offending token or reports a different error.
                e.Number = 102
                e.Message = "Incorrect syntax near '" & m.Groups(1).Value & "'."
                Return e
            End If
            m = Regex.Match(msg, "table \S+ has \d+ columns but \d+ values were supplied|\d+ values for \d+ columns")
            If m.Success Then
                e.Number = 213
                e.Message = "Column name or number of supplied values does not match table definition."
                Return e
            End If
            e.Message = Regex.Replace(msg, "^SQLite error\s*", "").Trim()
            Return e
        End Function
    End Class

    ' ---------------------------------------------------------------- SQL Server's behaviour in SQLite

    ''' <summary>SQL Server's default collation: case-insensitive, accent-sensitive, trailing spaces ignored.</summary>
    <SqliteFunction(Name:="SQLSRV", FuncType:=FunctionType.Collation)>
    Public Class SqlServerCollation
        Inherits SqliteFunction
        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Return String.Compare(If(param1, "").TrimEnd(" "c), If(param2, "").TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
        End Function
    End Class

    <SqliteFunction(Name:="LOWER", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class LowerFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Convert.ToString(args(0), CultureInfo.InvariantCulture).ToLowerInvariant()
        End Function
    End Class

    <SqliteFunction(Name:="UPPER", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class UpperFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Convert.ToString(args(0), CultureInfo.InvariantCulture).ToUpperInvariant()
        End Function
    End Class

    ''' <summary>LIKE as SQL Server matches it: case-insensitive, with % _ and [set] wildcards.</summary>
    <SqliteFunction(Name:="LIKE", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class LikeFunction
        Inherits SqliteFunction
        ' SQLite calls like(pattern, value[, escape]).
        Public Overrides Function Invoke(args As Object()) As Object
            Return Matches(args(0), args(1), Nothing)
        End Function

        Friend Shared Function Matches(pattern As Object, value As Object, escape As Object) As Object
            If pattern Is Nothing OrElse TypeOf pattern Is DBNull OrElse value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Dim p = Convert.ToString(pattern, CultureInfo.InvariantCulture)
            Dim v = Convert.ToString(value, CultureInfo.InvariantCulture)
            Dim esc As String = If(escape Is Nothing OrElse TypeOf escape Is DBNull, Nothing, Convert.ToString(escape))
            Dim sb As New Text.StringBuilder("^")
            Dim i = 0
            While i < p.Length
                Dim c = p(i)
                If esc IsNot Nothing AndAlso esc.Length > 0 AndAlso c = esc(0) AndAlso i + 1 < p.Length Then
                    sb.Append(Regex.Escape(p(i + 1).ToString())) : i += 2 : Continue While
                End If
                Select Case c
                    Case "%"c : sb.Append(".*")
                    Case "_"c : sb.Append(".")
                    Case "["c
                        Dim j = p.IndexOf("]"c, i + 1)
                        If j > i + 1 Then
                            Dim body = p.Substring(i + 1, j - i - 1)
                            Dim neg = body.StartsWith("^")
                            If neg Then body = body.Substring(1)
                            sb.Append("[").Append(If(neg, "^", "")).Append(body.Replace("\", "\\").Replace("[", "\[")).Append("]")
                            i = j
                        Else
                            sb.Append("\[")
                        End If
                    Case Else : sb.Append(Regex.Escape(c.ToString()))
                End Select
                i += 1
            End While
            sb.Append("$")
            Return If(Regex.IsMatch(v, sb.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant), 1L, 0L)
        End Function
    End Class

    <SqliteFunction(Name:="LIKE", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class LikeEscapeFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Return LikeFunction.Matches(args(0), args(1), args(2))
        End Function
    End Class

End Namespace
