''' <summary>
''' An edge band in mGlobal's cache (ListaBordas), loaded by SetCodigo2. Codigo is the trimmed,
''' lower-cased material code; Espessura is in the export unit.
''' </summary>
Public Class Borda
    Public Property Index As Integer
    Public Property Codigo As String
    Public Property Espessura As Single
    Public Property Textura As String
    Public Property Tipo As Integer
End Class
