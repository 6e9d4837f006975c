Namespace Relatorios
''' <summary>
''' The drawer or sliding-door rail of a module, one per module and side ("sup"/"inf").
''' </summary>
Public Class Trilhos
    Public Property Modulo As String
    Public Property Codigo As String
    Public Property Descricao As String
    Public Property Tipo As String
    Public Property Largura As Single
End Class
End Namespace
