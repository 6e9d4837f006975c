' Holds one door type record as four read-write properties (code, numeric type, description,
' value), each a plain pass-through to a private field with no validation.
Namespace Orcamento.Quarovia
Public Class TiposPortas

    ''' <summary>
    ''' Fields start as empty strings and zero, so a fresh instance returns empty text rather than
    ''' Nothing from Codigo or Descricao until a setter changes it.
    ''' </summary>
    Private _codigo As String = String.Empty
    Private _tipo As Int32 = 0
    Private _descri As String = String.Empty
    Private _valor As Single = 0.0

    Public Property Codigo As String
        Get
            Return _codigo
        End Get
        Set(value As String)
            _codigo = value
        End Set
    End Property

    Public Property Tipo As Int32
        Get
            Return _tipo
        End Get
        Set(value As Int32)
            _tipo = value
        End Set
    End Property

    Public Property Descricao As String
        Get
            Return _descri
        End Get
        Set(value As String)
            _descri = value
        End Set
    End Property

    Public Property Valor As Single
        Get
            Return _valor
        End Get
        Set(value As Single)
            _valor = value
        End Set
    End Property

End Class
End Namespace
