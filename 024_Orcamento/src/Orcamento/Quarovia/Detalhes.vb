Namespace Orcamento.Quarovia

''' <summary>
''' One description line of a module in the quote ("- Dimensões: ...", "- 2 Porta(s) em ...").
''' The number given on creation is both its kind (Tipo) and its place in the list (ID).
''' </summary>
Public Class Detalhes
    Public Property ID As Integer
    Public Property Tipo As Integer
    Public Property Descricao As String

    Public Sub New(id As Integer, texto As String)
        Me.ID = id
        Tipo = id
        Descricao = texto
    End Sub
End Class

End Namespace
