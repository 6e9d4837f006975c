' Records one machining operation as plain values: a type fixed at construction, a face, two X/Y
' points, a diameter and a depth, plus piece data kept alongside. Instances are held in
' Pecas.ListaUsinagens.
Namespace Orcamento.Quarovia

Public Class Usinagem

    Private _tipo As Integer = 0
    Private _face As Integer = 0
    Private _x0 As Single = 0.0
    Private _y0 As Single = 0.0
    Private _x1 As Single = 0.0
    Private _y1 As Single = 0.0
    Private _diam As Single = 0.0
    Private _prof As Single = 0.0

    ''' <summary>
    ''' Declaring this constructor removes the parameterless one, so every instance is created with
    ''' an explicit Tipo, though the setter can still change it later. All other values start at
    ''' zero.
    ''' </summary>
    Sub New(type As Integer)
        _tipo = type
    End Sub

    Public Property Tipo() As Integer
        Get
            Return _tipo
        End Get
        Set(v As Integer)
            _tipo = v
        End Set
    End Property

    Public Property Face() As Integer
        Get
            Return _face
        End Get
        Set(v As Integer)
            _face = v
        End Set
    End Property

    Public Property X0() As Single
        Get
            Return _x0
        End Get
        Set(v As Single)
            _x0 = v
        End Set
    End Property

    Public Property Y0() As Single
        Get
            Return _y0
        End Get
        Set(v As Single)
            _y0 = v
        End Set
    End Property

    Public Property X1() As Single
        Get
            Return _x1
        End Get
        Set(v As Single)
            _x1 = v
        End Set
    End Property

    Public Property Y1() As Single
        Get
            Return _y1
        End Get
        Set(v As Single)
            _y1 = v
        End Set
    End Property

    Public Property Diam() As Single
        Get
            Return _diam
        End Get
        Set(v As Single)
            _diam = v
        End Set
    End Property

    Public Property Prof() As Single
        Get
            Return _prof
        End Get
        Set(v As Single)
            _prof = v
        End Set
    End Property

    ' The piece's data, read and written by Orcamento.Relatorios (020).
    Public Property IdPeca As Integer
    ''' <summary>
    ''' Base and Altura here are separate values set by callers; nothing links them to the owning
    ''' Pecas, so they can differ from that piece after it changes.
    ''' </summary>
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Contato As Integer

End Class

End Namespace
