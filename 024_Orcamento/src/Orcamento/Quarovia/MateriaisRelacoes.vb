' Holds one material-relation record as four plain fields behind get/set properties; the Id is
' stored as an Integer but read and written as a String.
Namespace Orcamento.Quarovia

    Public Class MateriaisRelacoes
        ''' <summary>
        ''' Stays -1 until Id is set, so a new record reads back "-1".
        ''' </summary>
        Private _id As Integer = -1
        Private _material As String = String.Empty
        Private _relacao As String = String.Empty
        Private _qt As Single = 0

        ''' <summary> ID Material </summary>
        Public Property Id As String
            Get
                Return CStr(_id)
            End Get
            Set(ByVal Value As String)
                ' CInt throws on empty or non-numeric text and on values outside the Integer
                ' range. It rounds a decimal half to even, so "2.5" is stored as 2 and Id may not
                ' read back as written.
                _id = CInt(Value)
            End Set
        End Property

        ''' <summary> Material </summary>
        Public Property Material As String
            Get
                Return _material
            End Get
            Set(ByVal Value As String)
                _material = Value
            End Set
        End Property

        ''' <summary> Relacao </summary>
        Public Property Relacao As String
            Get
                Return _relacao
            End Get
            Set(ByVal Value As String)
                _relacao = Value
            End Set
        End Property

        ''' <summary> Qt </summary>
        Public Property Qt As Single
            Get
                Return _qt
            End Get
            Set(ByVal Value As Single)
                _qt = Value
            End Set
        End Property
    End Class

End Namespace
