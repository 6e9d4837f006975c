' Stand-in for System.ServiceProcess.ServiceController (Windows services; Mono has none): the SQL
' Server service "MSSQLSERVER" (or MSSQL$<instance>) is there and reports Running; Start works.
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Inherits ComponentModel.Component

        Private Shared ReadOnly States As New Dictionary(Of String, ServiceControllerStatus)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            ServiceName = name
        End Sub

        Public Sub New(name As String, machineName As String)
            Me.New(name)
            Me.MachineName = machineName
        End Sub

        Public Property ServiceName As String = ""
        Public Property MachineName As String = "."

        Public ReadOnly Property DisplayName As String
            Get
                Return If(IsSqlServer(), "SQL Server (" & ServiceName & ")", ServiceName)
            End Get
        End Property

        Private Function IsSqlServer() As Boolean
            Return String.Equals(ServiceName, "MSSQLSERVER", StringComparison.OrdinalIgnoreCase) OrElse ServiceName.StartsWith("MSSQL$", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Sub Known()
            If Not IsSqlServer() Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '" & MachineName & "'.")
        End Sub

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Known()
                SyncLock States
                    Dim s As ServiceControllerStatus
                    If States.TryGetValue(ServiceName, s) Then Return s
                End SyncLock
                Return ServiceControllerStatus.Running
            End Get
        End Property

        Private Sub SetStatus(s As ServiceControllerStatus)
            SyncLock States
                States(ServiceName) = s
            End SyncLock
        End Sub

        Public Sub Refresh()
        End Sub

        ''' <summary>
        ''' Sets Running at once, never StartPending, and does not throw when the service already
        ''' runs, as the real Start does.
        ''' </summary>
        Public Sub Start()
            Known()
            SetStatus(ServiceControllerStatus.Running)
        End Sub

        Public Sub Start(args As String())
            Start()
        End Sub

        Public Sub [Stop]()
            Known()
            SetStatus(ServiceControllerStatus.Stopped)
        End Sub

        ''' <summary>
        ''' Returns at once without checking Status, unlike the real method, which blocks until the
        ''' service reaches desiredStatus.
        ''' </summary>
        Public Sub WaitForStatus(desiredStatus As ServiceControllerStatus)
            Known()
        End Sub

        Public Sub WaitForStatus(desiredStatus As ServiceControllerStatus, timeout As TimeSpan)
            Known()
            If Status <> desiredStatus Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
        End Sub
    End Class

End Namespace
