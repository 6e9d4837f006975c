' Stand-in for System.Data.OleDb with the Access (ACE) provider: an Access file "<path>.mdb" is a
' SQLite file at that path; positional "?" parameters (see Common.vb and Engine.vb).
Imports DataStandIn

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits StandInConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return CType(MyBase.CreateCommand(), OleDbCommand)
        End Function

        Protected Overrides Function DialectOf() As Dialect
            Return Dialect.Access
        End Function

        Protected Overrides Function NewCommand() As StandInCommand
            Return New OleDbCommand()
        End Function

        ''' <summary>
        ''' Unlike the real OleDbException, the one built here carries no Errors collection, so no
        ''' native error number or SQLState reaches the caller; only the message, the inner
        ''' exception and a fixed HResult do.
        ''' </summary>
        Friend Overrides Function MakeException(err As EngineError) As Exception
            Return New OleDbException(err)
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits StandInCommand

        Public Sub New()
            MyBase.New(New OleDbParameterCollection())
        End Sub

        Public Sub New(cmdText As String)
            Me.New()
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            Me.New(cmdText)
            Me.Connection = connection
        End Sub

        Public Shadows Property Connection As OleDbConnection
            Get
                Return CType(MyBase.Connection, OleDbConnection)
            End Get
            Set(value As OleDbConnection)
                MyBase.Connection = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return CType(MyBase.Parameters, OleDbParameterCollection)
            End Get
        End Property

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return CType(MyBase.ExecuteReader(), OleDbDataReader)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return CType(MyBase.ExecuteReader(behavior), OleDbDataReader)
        End Function

        Protected Overrides Function NewReader(result As ResultSet) As StandInDataReader
            Return New OleDbDataReader(result)
        End Function

        Protected Overrides Function NewParameter() As StandInParameter
            Return New OleDbParameter()
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits StandInParameter

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            MyBase.New(name, value)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits StandInParameterCollection

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            Add(p)
            Return p
        End Function

        Public Shadows Function Add(value As OleDbParameter) As OleDbParameter
            MyBase.Add(value)
            Return value
        End Function
    End Class

    Public NotInheritable Class OleDbDataReader
        Inherits StandInDataReader

        Friend Sub New(result As ResultSet)
            MyBase.New(result)
        End Sub
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Me.New(New OleDbCommand(selectCommandText, selectConnection))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

    ''' <summary>An Access error; ErrorCode is E_FAIL (-2147467259) as ACE gives for a duplicate key.</summary>
    <Serializable>
    Public NotInheritable Class OleDbException
        Inherits DbException

        Friend Sub New(e As EngineError)
            MyBase.New(e.Message, e.Inner)
            HResult = -2147467259
        End Sub
    End Class

End Namespace
