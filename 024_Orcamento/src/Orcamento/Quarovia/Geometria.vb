' Holds three independent single-precision scale factors, one per axis, each stored and returned
' as given with no checks or derived values.
Namespace Orcamento.Quarovia
Public Class Geometria

    ''' <summary>
    ''' Each axis starts at zero, so a property that is never set reads back as zero.
    ''' </summary>
    Private _ScaleX As Single = 0
    Private _ScaleZ As Single = 0
    Private _ScaleY As Single = 0


    Public Property ScaleX As Single
        Get
            Return _ScaleX
        End Get
        Set(value As Single)
            _ScaleX = value
        End Set
    End Property

    Public Property ScaleZ As Single
        Get
            Return _ScaleZ
        End Get
        Set(value As Single)
            _ScaleZ = value
        End Set
    End Property

    Public Property ScaleY As Single
        Get
            Return _ScaleY
        End Get
        Set(value As Single)
            _ScaleY = value
        End Set
    End Property

End Class
End Namespace
