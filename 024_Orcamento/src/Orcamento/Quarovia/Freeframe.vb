Namespace Orcamento.Quarovia
''' <summary>
''' The board, edge and handle codes of one door (UpdateUmaPorta), with the predicates that find
''' each of them in ListaMateriais by Codigo.
''' </summary>
Public Class Freeframe

    Public Property Chapa As String
    Public Property Borda As String
    Public Property Puxador As String

    Public Function verificachapa(ByVal m As Materiais) As Boolean
        Return m.Codigo = Chapa
    End Function

    Public Function verificaborda(ByVal m As Materiais) As Boolean
        Return m.Codigo = Borda
    End Function

    Public Function verificaPux(ByVal m As Materiais) As Boolean
        Return m.Codigo = Puxador
    End Function

End Class
End Namespace
