' Carries one material search result: Codigo, Descicao and Imagem as text and Marca as an Integer,
' each stored and returned unchanged with no validation.
Namespace Orcamento.Quarovia
Public Class MatSearch
    ''' <summary>
    ''' None of the fields has an initializer, so unset text properties return Nothing and Marca
    ''' returns 0.
    ''' </summary>
    Dim _Cod As String
    Dim _Descri As String
    Dim _Marca As Integer
    Dim _Img As String

    Public Property Codigo As String
        Set(value As String)
            _Cod = value
        End Set
        Get
            Codigo = _Cod
        End Get
    End Property
    Public Property Descicao As String
        Set(value As String)
            _Descri = value
        End Set
        Get
            Descicao = _Descri
        End Get
    End Property
    Public Property Marca As Integer
        Set(value As Integer)
            _Marca = value
        End Set
        Get
            Marca = _Marca
        End Get
    End Property
    Public Property Imagem As String
        Set(value As String)
            _Img = value
        End Set
        Get
            Imagem = _Img
        End Get
    End Property
End Class
End Namespace
