''' <summary>
''' Holds data only, with no behaviour: an index and code, a QuantiCh count that defaults to zero,
''' base and height sizes, the integer Plano, Duplicatas, eSobra and IdSobra fields, and free-text
''' cut, barcode, image, client, note and order strings.
''' </summary>
Public Class Chapa
    Public Property Index As Int32
    Public Property Codigo As String
    Public Property QuantiCh As Integer = 0
    Public Property Descricao As String
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Plano As Integer
    Public Property Duplicatas As Integer
    Public Property eSobra As Integer
    Public Property IdSobra As Integer
    Public Property Corte As String
    Public Property CodigoBarra As String
    Public Property Imagem As String
    Public Property Cliente As String
    Public Property Obs As String
    Public Property Pedido As String
End Class
