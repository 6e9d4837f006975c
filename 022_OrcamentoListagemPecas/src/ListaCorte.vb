''' <summary>
''' A row of the cutting list (ListaPecasCorte): equal parts of the listing (same name, sheet,
''' cut sizes and edges) merged, with their quantities added. Base and Altura are the cut sizes
''' (the part less its edge bands), Espessura the sheet plus its coverings.
''' </summary>
Public Class ListaCorte
    Public Property Index As Integer
    Public Property Chapa As String
    Public Property Descricao As String
    Public Property Quantidade As Integer
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Espessura As Single
    Public Property BordaS As String
    Public Property BordaI As String
    Public Property BordaE As String
    Public Property BordaD As String
    Public Property Rotaciona As Integer
    Public Property Modulos As String
End Class
