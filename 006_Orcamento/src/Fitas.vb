''' <summary>
''' Holds a code and a description as plain strings, each behind a read-write property with no
''' checks, so either stays Nothing until it is set.
''' </summary>
Public Class Fitas

    Private _Cod As String
    Private _Descri As String

    Public Property Codigo() As String
        Get
            Return _Cod
        End Get
        Set(ByVal Value As String)
            _Cod = Value
        End Set
    End Property


    Public Property Descicao() As String
        Get
            Return _Descri
        End Get
        Set(ByVal Value As String)
            _Descri = Value
        End Set
    End Property
End Class
