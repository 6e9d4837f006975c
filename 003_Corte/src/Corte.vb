''' <summary>
''' One saw cut of a plan, from (X1, Y1) to (X2, Y2) on sheet Plano. Texto tells the direction and
''' kind ("X", "Y", "RX", "RY"...). Cuts with Ok = True are not counted nor drawn as cuts.
''' </summary>
Public Class Corte
    Public Property Index As Int32
    Public Property Codigo As String
    Public Property Plano As Integer
    Public Property X1 As Single
    Public Property Y1 As Single
    Public Property X2 As Single
    Public Property Y2 As Single
    Public Property Texto As String
    Public Property Fase As Integer
    Public Property Duplicatas As Integer
    Public Property Espessura As Single
    Public Property Ok As Boolean
    Public Property Sequencia As Integer

    ''' <summary>
    ''' The cut's number as Pedaco.Cortes lists it (";"-separated), which is its Index.
    ''' </summary>
    Public ReadOnly Property Numero As Integer
        Get
            Return Index
        End Get
    End Property
End Class
