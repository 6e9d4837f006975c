' Stand-in for the ADO.NET providers of SQL Server (SqlClient) and Access (OleDb): the shared
' base classes behind System.Data.SqlClient.* and System.Data.OleDb.* (see SqlClient.vb, OleDb.vb).
' The statements go to SQLite through Mono.Data.Sqlite (Engine.vb).
Imports System.Collections
Imports System.ComponentModel
Imports Mono.Data.Sqlite

Namespace DataStandIn

    ''' <summary>Which server the connection stands in for.</summary>
    Public Enum Dialect
        SqlServer
        Access
    End Enum

    ''' <summary>A connection: a SQLite connection opened on the file the connection string names.</summary>
    Public MustInherit Class StandInConnection
        Inherits DbConnection

        Private _cs As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Friend Db As SqliteConnection
        Friend Target As DbTarget
        ''' <summary>The reader last opened on the connection (SQL Server allows one open reader: no MARS).</summary>
        Friend OpenReader As StandInDataReader
        Friend ReadOnly Property Kind As Dialect
            Get
                Return DialectOf()
            End Get
        End Property

        Protected MustOverride Function DialectOf() As Dialect
        Protected MustOverride Function NewCommand() As StandInCommand
        ''' <summary>Builds the provider's exception for a failed statement.</summary>
        Friend MustOverride Function MakeException(err As EngineError) As Exception
        ''' <summary>Reports an error as an info message instead of throwing (SqlClient's FireInfoMessageEventOnUserErrors).</summary>
        Friend Overridable Function ReportAsInfo(err As EngineError) As Boolean
            Return False
        End Function

        Protected Sub New()
        End Sub

        Protected Sub New(connectionString As String)
            _cs = If(connectionString, "")
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                ' Accepted even while the connection is open, where both providers throw
                ' InvalidOperationException.
                _cs = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Engine.Describe(_cs, Kind).Catalog
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Engine.Describe(_cs, Kind).Server
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed version string whatever file is open; the providers report the server's
                ' own version.
                Return "11.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            ' Always throws, where SqlConnection switches the open connection to the named
            ' database.
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim t = Engine.Describe(_cs, Kind)
            Dim err As EngineError = Nothing
            Db = Engine.OpenTarget(t, err)
            If err IsNot Nothing Then Throw MakeException(err)
            Target = t
            _state = ConnectionState.Open
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _state = ConnectionState.Closed Then Return
            If OpenReader IsNot Nothing Then OpenReader.MarkClosed()
            OpenReader = Nothing
            If Db IsNot Nothing Then
                Db.Close()
                Db.Dispose()
                Db = Nothing
            End If
            _state = ConnectionState.Closed
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If _state <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection.")
            Return New StandInTransaction(Me, isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Dim c = NewCommand()
            c.Connection = Me
            Return c
        End Function
    End Class

    ''' <summary>A transaction: a SQLite transaction on the connection's file. The connection's
    ''' commands run inside it until Commit or Rollback; closing the connection rolls it back.</summary>
    Public Class StandInTransaction
        Inherits DbTransaction

        Private _conn As StandInConnection
        Private ReadOnly _level As IsolationLevel
        Private _tr As SqliteTransaction
        Private ReadOnly _db As SqliteConnection

        Friend Sub New(conn As StandInConnection, level As IsolationLevel)
            _conn = conn
            _level = level
            _db = conn.Db
            ' The isolation level is only stored and reported back, and the SQLite transaction is
            ' begun without it; the providers apply the requested level.
            _tr = _db.BeginTransaction()
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _level
            End Get
        End Property

        Public Overrides Sub Commit()
            If _tr Is Nothing Then Throw New InvalidOperationException("This transaction has completed; it is no longer usable.")
            _tr.Commit()
            _tr = Nothing
            _conn = Nothing
        End Sub

        Public Overrides Sub Rollback()
            If _tr Is Nothing Then Throw New InvalidOperationException("This transaction has completed; it is no longer usable.")
            ' A connection closed meanwhile has already rolled it back.
            If _conn.Db Is _db Then _tr.Rollback()
            _tr = Nothing
            _conn = Nothing
        End Sub
    End Class

    ''' <summary>A command: its text is translated to SQLite and run on the connection's file.</summary>
    Public MustInherit Class StandInCommand
        Inherits DbCommand

        Private _text As String = ""
        Private _conn As StandInConnection
        Private _timeout As Integer = 30
        Private _type As CommandType = CommandType.Text
        Private ReadOnly _params As StandInParameterCollection

        Protected Sub New(params As StandInParameterCollection)
            _params = params
        End Sub

        Protected MustOverride Function NewReader(result As ResultSet) As StandInDataReader
        Protected MustOverride Function NewParameter() As StandInParameter

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Only stored: no timeout reaches the statement when it runs, so a long statement is never
        ''' stopped after 30 seconds as the providers do.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer
            Get
                Return _timeout
            End Get
            Set(value As Integer)
                _timeout = value
            End Set
        End Property

        ''' <summary>
        ''' Only stored: the statement runs as its text whatever the type, so a StoredProcedure
        ''' command is not turned into a procedure call as the providers do.
        ''' </summary>
        Public Overrides Property CommandType As CommandType
            Get
                Return _type
            End Get
            Set(value As CommandType)
                _type = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
            Set(value As DbConnection)
                _conn = CType(value, StandInConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property

        ''' <summary>
        ''' Only stored and never read by the command: statements run inside whatever transaction
        ''' the connection has open. SqlCommand instead throws when its connection has a pending
        ''' transaction that the command was not given.
        ''' </summary>
        Protected Overrides Property DbTransaction As DbTransaction

        ''' <summary>
        ''' Cancel and Prepare do nothing here; SqlCommand tries to stop a running statement and
        ''' prepares the statement on the server.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return NewParameter()
        End Function

        Private Function Run(wantRows As Boolean) As ResultSet
            If _conn Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            If _conn.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            If _conn.Kind = Dialect.SqlServer AndAlso _conn.OpenReader IsNot Nothing AndAlso Not _conn.OpenReader.IsClosed Then
                Throw New InvalidOperationException("There is already an open DataReader associated with this Command which must be closed first.")
            End If
            Dim err As EngineError = Nothing
            Dim r = Engine.Execute(_conn, _text, _params.Items, wantRows, err)
            If err IsNot Nothing Then
                If _conn.ReportAsInfo(err) Then Return New ResultSet With {.Affected = -1}
                Throw _conn.MakeException(err)
            End If
            Return r
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(False).Affected
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim r = Run(True)
            If r.Rows.Count = 0 OrElse r.Names.Length = 0 Then Return Nothing
            Return r.Rows(0)(0)
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim rd = NewReader(Run(True))
            _conn.OpenReader = rd
            ' CloseConnection is the only behaviour honoured. Others, such as SingleRow or
            ' SchemaOnly, still give every row.
            If (behavior And CommandBehavior.CloseConnection) <> 0 Then rd.CloseWith = _conn
            Return rd
        End Function
    End Class

    ''' <summary>A parameter: name and value (the type follows the value).</summary>
    Public Class StandInParameter
        Inherits DbParameter

        Private _name As String = ""
        Private _value As Object
        Private _dbType As DbType = DbType.String
        Private _typeSet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            _name = If(name, "")
            Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType
            Get
                If _typeSet OrElse _value Is Nothing OrElse TypeOf _value Is DBNull Then Return _dbType
                Select Case Type.GetTypeCode(_value.GetType())
                    Case TypeCode.Int16 : Return DbType.Int16
                    Case TypeCode.Int32 : Return DbType.Int32
                    Case TypeCode.Int64 : Return DbType.Int64
                    Case TypeCode.Double : Return DbType.Double
                    Case TypeCode.Single : Return DbType.Single
                    Case TypeCode.Decimal : Return DbType.Decimal
                    Case TypeCode.Boolean : Return DbType.Boolean
                    Case TypeCode.DateTime : Return DbType.DateTime
                    ' Guid, Byte and byte-array values fall here and report String, where
                    ' SqlParameter infers Guid, Byte and Binary.
                    Case Else : Return DbType.String
                End Select
            End Get
            Set(value As DbType)
                _dbType = value
                _typeSet = True
            End Set
        End Property

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean

        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current

        Public Overrides Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _typeSet = False
        End Sub
    End Class

    ''' <summary>The parameters of a command, in the order they were added.</summary>
    Public Class StandInParameterCollection
        Inherits DbParameterCollection

        Friend ReadOnly Items As New List(Of DbParameter)
        Private ReadOnly _sync As New Object

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _sync
            End Get
        End Property

        Public Overrides Function Add(value As Object) As Integer
            Items.Add(CType(value, DbParameter))
            Return Items.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            Items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return Items.Contains(TryCast(value, DbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(Items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return Items.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return Items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("No parameter named " & parameterName)
            Return Items(i)
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return Items.IndexOf(TryCast(value, DbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Dim n = Engine.ParamKey(parameterName)
            For i = 0 To Items.Count - 1
                If Engine.ParamKey(Items(i).ParameterName) = n Then Return i
            Next
            Return -1
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            Items.Insert(index, CType(value, DbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            Items.Remove(TryCast(value, DbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            Items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            Items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            Items(index) = value
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            Items(IndexOf(parameterName)) = value
        End Sub
    End Class

    ''' <summary>The rows a statement returned, read in full when the statement ran.</summary>
    Public Class ResultSet
        Friend Names As String() = New String() {}
        Friend Types As Type() = New Type() {}
        Friend DeclTypes As String() = New String() {}
        Friend Rows As New List(Of Object())
        Friend Affected As Integer = -1
        Friend HasResult As Boolean
    End Class

    ''' <summary>A forward-only reader over the rows a statement returned.</summary>
    Public Class StandInDataReader
        Inherits DbDataReader

        Private ReadOnly _r As ResultSet
        Private _pos As Integer = -1
        Private _closed As Boolean
        Friend CloseWith As StandInConnection

        Protected Sub New(result As ResultSet)
            _r = result
        End Sub

        Private Function Current() As Object()
            If _closed Then Throw New InvalidOperationException("Invalid attempt to read when reader is closed.")
            If _pos < 0 OrElse _pos >= _r.Rows.Count Then Throw New InvalidOperationException("Invalid attempt to read when no data is present.")
            Return _r.Rows(_pos)
        End Function

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _r.Names.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _r.Rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _r.Affected
            End Get
        End Property

        Friend Sub MarkClosed()
            _closed = True
        End Sub

        Public Overrides Sub Close()
            _closed = True
            If CloseWith IsNot Nothing Then CloseWith.Close()
        End Sub

        Public Overrides Function Read() As Boolean
            If _closed Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            If _pos < _r.Rows.Count Then _pos += 1
            Return _pos < _r.Rows.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            ' Each statement yields one result set: this skips the remaining rows and reports no
            ' further set. A provider reader moves on to the next statement of a batch instead.
            _pos = _r.Rows.Count
            Return False
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _r.Names(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            For i = 0 To _r.Names.Length - 1
                If _r.Names(i) = name Then Return i
            Next
            For i = 0 To _r.Names.Length - 1
                If String.Equals(_r.Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _r.Types(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _r.DeclTypes(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Current()(ordinal)
        End Function

        Public Overrides Function GetValues(values As Object()) As Integer
            Dim row = Current()
            Dim n = Math.Min(values.Length, row.Length)
            Array.Copy(row, values, n)
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return TypeOf GetValue(ordinal) Is DBNull
        End Function

        ''' <summary>
        ''' The typed getters convert the stored value rather than requiring its exact type, so an
        ''' Int64 of 5 gives 5 from GetInt32 and a numeric string converts. SqlDataReader throws
        ''' InvalidCastException on such a mismatch.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            Dim b = CType(GetValue(ordinal), Byte())
            If buffer Is Nothing Then Return b.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, b.Length - dataOffset)))
            Array.Copy(b, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Dim s = GetString(ordinal)
            If buffer Is Nothing Then Return s.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, s.Length - dataOffset)))
            s.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            ' Goes through the value's text, so a stored string in Guid form reads as a Guid;
            ' SqlDataReader throws unless the column holds a uniqueidentifier.
            Return New Guid(GetString(ordinal))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Dim t As New DataTable("SchemaTable")
            t.Columns.Add("ColumnName", GetType(String))
            t.Columns.Add("ColumnOrdinal", GetType(Integer))
            t.Columns.Add("ColumnSize", GetType(Integer))
            t.Columns.Add("NumericPrecision", GetType(Short))
            t.Columns.Add("NumericScale", GetType(Short))
            t.Columns.Add("DataType", GetType(Type))
            t.Columns.Add("AllowDBNull", GetType(Boolean))
            t.Columns.Add("IsKey", GetType(Boolean))
            t.Columns.Add("IsUnique", GetType(Boolean))
            t.Columns.Add("BaseColumnName", GetType(String))
            t.Columns.Add("DataTypeName", GetType(String))
            ' Each column gets size -1, no precision or scale, nullable, and neither key nor
            ' unique, where the providers fill these from the table's schema.
            For i = 0 To _r.Names.Length - 1
                t.Rows.Add(_r.Names(i), i, -1, DBNull.Value, DBNull.Value, _r.Types(i), True, False, False, _r.Names(i), _r.DeclTypes(i))
            Next
            Return t
        End Function
    End Class

    ''' <summary>An error of a statement, in the terms of the server it stands in for.</summary>
    Public Class EngineError
        Public Number As Integer
        Public Message As String
        Public Severity As Byte = 16
        Public Inner As Exception
    End Class

End Namespace
