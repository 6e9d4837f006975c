''' <summary>
''' A covering in mGlobal's cache (ListaRevestimentos), loaded by SetCodigo3. Acresc is what the
''' covering adds to a part's thickness, in the export unit.
''' </summary>
Public Class Revestimento
    Public Property Index As Integer
    Public Property Codigo As String
    Public Property Acresc As Single
    Public Property Textura As String
    Public Property Tipo As Integer
End Class
