' Extends Pedaco with Rect, Width, Height, pX and pY, so one instance carries all inherited values
' plus these. None of the new setters reads or changes an inherited member.
Imports System
''' <summary>
''' Because of Inherits, any code that takes a Pedaco also accepts a PedacoView.
''' </summary>
Public Class PedacoView
    Inherits Pedaco

#Region "Propriedades"

    Private _Rectangle As Rectangle
    Property Rect() As Rectangle
        Get
            Return _Rectangle
        End Get
        Set(ByVal value As Rectangle)
            _Rectangle = value
        End Set
    End Property

    ''' <summary>
    ''' Width and Height are stored apart from the inherited Base and Altura; changing one pair
    ''' leaves the other as it was.
    ''' </summary>
    Private _Width As Single = 0
    Property Width() As Single
        Get
            Return _Width
        End Get
        Set(ByVal value As Single)
            _Width = value
        End Set
    End Property

    Private _Height As Single = 0
    Property Height() As Single
        Get
            Return _Height
        End Get
        Set(ByVal value As Single)
            _Height = value
        End Set
    End Property


    ''' <summary>
    ''' pX and pY are separate from the inherited X and Y, which are backed by _Posx and _Posy, so
    ''' each pair keeps its own value.
    ''' </summary>
    Private _Px As Single = 0
    Property pX() As Single
        Get
            Return _Px
        End Get
        Set(ByVal value As Single)
            _Px = value
        End Set
    End Property

    Private _Py As Single = 0
    Property pY() As Single
        Get
            Return _Py
        End Get
        Set(ByVal value As Single)
            _Py = value
        End Set
    End Property

#End Region

End Class
