Namespace Orcamento.Quarovia

''' <summary>
''' One line of a module's price breakdown (a material, an edge tape, a piece of hardware or a
''' service) as the quote builds it: code, description, quantity, unit text and value.
''' </summary>
Public Class Componentes
    Public Property Index As Integer
    Public Property CodModulo As String = String.Empty
    Public Property CodMat As String = String.Empty
    Public Property CodMat2 As String = String.Empty
    Public Property DescriMat As String = String.Empty
    Public Property DescriPeca As String = String.Empty
    Public Property Fitas As String = String.Empty
    Public Property Quantidade As Single
    Public Property Unidades As String = String.Empty
    Public Property Valor As Single
    Public Property Tipo As Integer
End Class

End Namespace
