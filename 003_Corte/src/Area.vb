''' <summary>
''' Holds a coded, described entry with a quantity that defaults to zero, plus base, height and area
''' values.
''' </summary>
Public Class Area
    Public Property Id As Int32
    Public Property Codigo As String
    Public Property Qty As Integer = 0
    Public Property Descricao As String
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Area As Single
End Class
