' Stand-in for System.Data.SqlClient (SQL Server's ADO.NET provider): the types and members the
' suite calls, over SQLite (see Common.vb and Engine.vb).
Imports System.Collections
Imports DataStandIn

Namespace System.Data.SqlClient

    Public Class SqlConnection
        Inherits StandInConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub

        ''' <summary>When True, errors of severity 16 or lower raise InfoMessage instead of throwing.</summary>
        Public Property FireInfoMessageEventOnUserErrors As Boolean

        Public Event InfoMessage As SqlInfoMessageEventHandler

        Public Shadows Function CreateCommand() As SqlCommand
            Return CType(MyBase.CreateCommand(), SqlCommand)
        End Function

        Protected Overrides Function DialectOf() As Dialect
            Return Dialect.SqlServer
        End Function

        Protected Overrides Function NewCommand() As StandInCommand
            Return New SqlCommand()
        End Function

        Friend Overrides Function MakeException(err As EngineError) As Exception
            Return New SqlException(err)
        End Function

        Friend Overrides Function ReportAsInfo(err As EngineError) As Boolean
            If Not FireInfoMessageEventOnUserErrors OrElse err.Severity > 16 Then Return False
            RaiseEvent InfoMessage(Me, New SqlInfoMessageEventArgs(New SqlException(err)))
            Return True
        End Function
    End Class

    Public Class SqlCommand
        Inherits StandInCommand

        Public Sub New()
            MyBase.New(New SqlParameterCollection())
        End Sub

        Public Sub New(cmdText As String)
            Me.New()
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As SqlConnection)
            Me.New(cmdText)
            Me.Connection = connection
        End Sub

        Public Shadows Property Connection As SqlConnection
            Get
                Return CType(MyBase.Connection, SqlConnection)
            End Get
            Set(value As SqlConnection)
                MyBase.Connection = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As SqlParameterCollection
            Get
                Return CType(MyBase.Parameters, SqlParameterCollection)
            End Get
        End Property

        Public Shadows Function ExecuteReader() As SqlDataReader
            Return CType(MyBase.ExecuteReader(), SqlDataReader)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As SqlDataReader
            Return CType(MyBase.ExecuteReader(behavior), SqlDataReader)
        End Function

        Public Shadows Function CreateParameter() As SqlParameter
            Return New SqlParameter()
        End Function

        Protected Overrides Function NewReader(result As ResultSet) As StandInDataReader
            Return New SqlDataReader(result)
        End Function

        Protected Overrides Function NewParameter() As StandInParameter
            Return New SqlParameter()
        End Function
    End Class

    Public NotInheritable Class SqlParameter
        Inherits StandInParameter

        Public Sub New()
        End Sub

        Public Sub New(parameterName As String, value As Object)
            MyBase.New(parameterName, value)
        End Sub
    End Class

    Public NotInheritable Class SqlParameterCollection
        Inherits StandInParameterCollection

        Public Function AddWithValue(parameterName As String, value As Object) As SqlParameter
            Dim p As New SqlParameter(parameterName, value)
            Add(p)
            Return p
        End Function

        Public Shadows Function Add(value As SqlParameter) As SqlParameter
            MyBase.Add(value)
            Return value
        End Function

        Default Public Shadows Property Item(index As Integer) As SqlParameter
            Get
                Return CType(MyBase.Item(index), SqlParameter)
            End Get
            Set(value As SqlParameter)
                MyBase.Item(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(parameterName As String) As SqlParameter
            Get
                Return CType(MyBase.Item(parameterName), SqlParameter)
            End Get
            Set(value As SqlParameter)
                MyBase.Item(parameterName) = value
            End Set
        End Property
    End Class

    Public Class SqlDataReader
        Inherits StandInDataReader

        Friend Sub New(result As ResultSet)
            MyBase.New(result)
        End Sub
    End Class

    Public NotInheritable Class SqlDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As SqlCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As SqlConnection)
            Me.New(New SqlCommand(selectCommandText, selectConnection))
        End Sub

        Public Sub New(selectCommandText As String, selectConnectionString As String)
            Me.New(New SqlCommand(selectCommandText, New SqlConnection(selectConnectionString)))
        End Sub

        Public Shadows Property SelectCommand As SqlCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCommand)
            End Get
            Set(value As SqlCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

    Public NotInheritable Class SqlCommandBuilder
        Inherits DbCommandBuilder

        Public Overrides Function QuoteIdentifier(unquotedIdentifier As String) As String
            ' Always uses brackets, escaping ] as ]]; the QuotePrefix and QuoteSuffix properties
            ' are ignored here, whereas the real builder quotes with them.
            Return "[" & unquotedIdentifier.Replace("]", "]]") & "]"
        End Function

        Public Overrides Function UnquoteIdentifier(quotedIdentifier As String) As String
            Dim s = quotedIdentifier
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then s = s.Substring(1, s.Length - 2).Replace("]]", "]")
            Return s
        End Function

        ''' <summary>
        ''' Does nothing here; the real builder sets each generated parameter's SqlDbType, size,
        ''' precision and scale from the schema row, so parameters built by this stub keep their
        ''' defaults.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, datarow As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        ''' <summary>
        ''' Registers no handler, so the adapter's RowUpdating event never reaches this builder,
        ''' unlike the real one, which subscribes to it to regenerate commands during an update.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
        End Sub
    End Class

    Public NotInheritable Class SqlError
        Friend Sub New(e As EngineError)
            Number = e.Number
            Message = e.Message
            [Class] = e.Severity
        End Sub
        Public ReadOnly Property Number As Integer
        Public ReadOnly Property Message As String
        Public ReadOnly Property [Class] As Byte
        ''' <summary>
        ''' State, Server, Procedure and LineNumber are fixed values here, not what a real server
        ''' reports for the failing statement.
        ''' </summary>
        Public ReadOnly Property State As Byte = 1
        Public ReadOnly Property Server As String = "(local)"
        Public ReadOnly Property Procedure As String = ""
        Public ReadOnly Property LineNumber As Integer = 1
        Public ReadOnly Property Source As String = ".Net SqlClient Data Provider"
        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Public NotInheritable Class SqlErrorCollection
        Implements ICollection

        Private ReadOnly _list As New List(Of SqlError)

        Friend Sub New(e As SqlError)
            _list.Add(e)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As SqlError
            Get
                Return _list(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return _list.Count
            End Get
        End Property

        Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property

        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            CType(_list, ICollection).CopyTo(array, index)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>A SQL Server error: Number as the server gives it (208 missing table, 2627 duplicate key ...).</summary>
    <Serializable>
    Public NotInheritable Class SqlException
        Inherits DbException

        Private ReadOnly _err As SqlError

        Friend Sub New(e As EngineError)
            MyBase.New(e.Message, e.Inner)
            _err = New SqlError(e)
            HResult = -2146232060
        End Sub

        Public ReadOnly Property Number As Integer
            Get
                Return _err.Number
            End Get
        End Property

        Public ReadOnly Property [Class] As Byte
            Get
                Return _err.Class
            End Get
        End Property

        Public ReadOnly Property State As Byte
            Get
                Return _err.State
            End Get
        End Property

        Public ReadOnly Property LineNumber As Integer
            Get
                Return _err.LineNumber
            End Get
        End Property

        Public ReadOnly Property Procedure As String
            Get
                Return _err.Procedure
            End Get
        End Property

        Public ReadOnly Property Server As String
            Get
                Return _err.Server
            End Get
        End Property

        Public ReadOnly Property Errors As SqlErrorCollection
            Get
                ' Holds exactly one error and is a new collection on every read; a real
                ' SqlException can carry several errors in one collection.
                Return New SqlErrorCollection(_err)
            End Get
        End Property
    End Class

    Public NotInheritable Class SqlInfoMessageEventArgs
        Inherits EventArgs

        Private ReadOnly _ex As SqlException

        Friend Sub New(ex As SqlException)
            _ex = ex
        End Sub

        Public ReadOnly Property Errors As SqlErrorCollection
            Get
                Return _ex.Errors
            End Get
        End Property

        Public ReadOnly Property Message As String
            Get
                Return _ex.Message
            End Get
        End Property

        Public ReadOnly Property Source As String
            Get
                Return ".Net SqlClient Data Provider"
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Public Delegate Sub SqlInfoMessageEventHandler(sender As Object, e As SqlInfoMessageEventArgs)

End Namespace
