' Holds a code and description as two string properties passed straight to private fields without
' validation; both stay Nothing until set.
Namespace Orcamento.EditaListaTabela
Public Class Fitas
    Private _Cod As String
    Private _Descri As String

    Public Property Codigo() As String
        Get
            Codigo = _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property

    Public Property Descicao() As String
        Get
            Descicao = _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property

End Class
End Namespace
