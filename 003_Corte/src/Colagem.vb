''' <summary>
''' Gluing totals of a plan: Quantidade counts the banded edges, Medida adds their lengths and Valor
''' is the gluing price (Parametros valorscolagem).
''' </summary>
Public Class Colagem
    Public Property Index As Int32
    Public Property Quantidade As Integer
    Public Property Medida As Single
    Public Property Valor As Single
End Class
