''' <summary>
''' Plain record for one CodigoTipo row: code fragment, type and description.
''' </summary>
Public Class CodigoTipo
    Public Codigo As String
    Public Tipo As String
    Public Descricao As String
End Class
