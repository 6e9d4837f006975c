' Holds a code and its description as plain string properties, each backed by a private field with
' no validation.
Namespace Relatorios
Public Class Fitas

#Region "Propriedades"
    Private _Cod As String
    Private _Descri As String

#End Region

#Region "Acessores aos peçops"
    ''' <summary>
    ''' Any string, including Nothing, is stored as given.
    ''' </summary>
    Public Property Codigo() As String
        Set(ByVal value As String)
            _Cod = value
        End Set
        Get
            Return _Cod
        End Get
    End Property
    Public Property Descicao() As String
        Set(ByVal value As String)
            _Descri = value
        End Set
        Get
            Return _Descri
        End Get
    End Property

#End Region

End Class
End Namespace
