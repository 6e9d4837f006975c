''' <summary>
''' Holds a name with two flags; a new instance starts selected and not existing, and the properties
''' read and write the backing fields without checks.
''' </summary>
Public Class Tabela

    Private _Nome As String = ""
    Private _Selected As Boolean = False
    Private _Exists As Boolean = False

    Public Sub New(ByVal nome As String)
        _Nome = nome
        _Selected = True
        ' This goes through the property setter, writing False to a field already initialised to
        ' False.
        Exists = False
    End Sub

    Public Property Nome() As String
        Get

            Return _Nome

        End Get
        Set(ByVal value As String)
            _Nome = value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
        End Set
    End Property

    Public Property Exists() As Boolean
        Get
            Return _Exists
        End Get
        Set(ByVal value As Boolean)
            _Exists = value
        End Set
    End Property

End Class
