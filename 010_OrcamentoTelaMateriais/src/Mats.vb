''' <summary>
''' Holds one record as four properties backed by private fields: two Boolean flags, Sel and Status,
''' and two strings, Codigo and Tipo. The constructor sets both flags to False, while Codigo and
''' Tipo stay Nothing until assigned.
''' </summary>
Public Class Mats

    Public Sub New()

        _Sel = False
        _Status = False
    End Sub
    Dim _Sel As Boolean
    Public Property Sel() As Boolean
        Get
            Return _Sel
        End Get
        Set(value As Boolean)
            _Sel = value
        End Set
    End Property

    Dim _Codigo As String
    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(value As String)
            _Codigo = value
        End Set
    End Property

    Dim _Tipo As String
    Public Property Tipo() As String
        Get
            Return _Tipo
        End Get
        Set(value As String)
            _Tipo = value
        End Set
    End Property

    Dim _Status As Boolean
    Public Property Status() As Boolean
        Get
            Return _Status
        End Get
        Set(value As Boolean)
            _Status = value
        End Set
    End Property

End Class
