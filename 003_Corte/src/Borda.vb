''' <summary>
''' Holds a coded, indexed record of quantity, value, addition, thickness and percentage figures,
''' plus an integer TipoCalculo flag that starts at zero.
''' </summary>
Public Class Borda
    Public Property Index As Int32
    Public Property Codigo As String
    Public Property Quantidade As Single
    Public Property Valor As Single
    Public Property Acresc As Single
    Public Property Espessura As Single
    Public Property TipoCalculo As Integer = 0
    Public Property Percent As Single
End Class
