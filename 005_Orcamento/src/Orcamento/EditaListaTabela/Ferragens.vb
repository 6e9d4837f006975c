' Holds one row of hardware data as a plain property bag: each public property reads and writes
' its own private field with no checks or conversion, so a value set is returned unchanged.
' Codigo, Descicao and TipoFix are strings, Invert is an Integer, and the other seven properties
' are Single.
Namespace Orcamento.EditaListaTabela
Public Class Ferragens
    ''' <summary>
    ''' Unset String fields stay Nothing, while numeric fields start at 0.
    ''' </summary>
    Private _Cod As String
    Private _Descri As String
    ''' <summary>
    ''' Single keeps fractional amounts but only about seven significant digits, so large or very
    ''' precise values are rounded.
    ''' </summary>
    Private _Qtd As Single
    Private _Val As Single
    Private _TipoFix As String
    Private _dist1 As Single
    Private _dist2 As Single
    Private _dist3 As Single
    Private _inv As Integer
    Private _diam As Single
    Private _prof As Single

    Public Property Codigo() As String
        Get
            ' Assigning to the property name inside Get sets the return value; it does not call
            ' the property again.
            Codigo = _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property

    ''' <summary>
    ''' The name is spelled Descicao, and any caller or binding that looks it up by name must use
    ''' that exact spelling.
    ''' </summary>
    Public Property Descicao() As String
        Get
            Descicao = _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property

    Public Property Quant() As Single
        Get
            Quant = _Qtd
        End Get
        Set(ByVal value As Single)
            _Qtd = value
        End Set
    End Property

    Public Property Valor() As Single
        Get
            Valor = _Val
        End Get
        Set(ByVal value As Single)
            _Val = value
        End Set
    End Property

    Public Property TipoFix() As String
        Get
            TipoFix = _TipoFix
        End Get
        Set(ByVal value As String)
            _TipoFix = value
        End Set
    End Property

    Public Property Dist1() As Single
        Get
            Dist1 = _dist1
        End Get
        Set(ByVal value As Single)
            _dist1 = value
        End Set
    End Property

    Public Property Dist2() As Single
        Get
            Dist2 = _dist2
        End Get
        Set(ByVal value As Single)
            _dist2 = value
        End Set
    End Property

    Public Property Dist3() As Single
        Get
            Dist3 = _dist3
        End Get
        Set(ByVal value As Single)
            _dist3 = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other numeric properties, this one is an Integer, so values are stored as whole
    ''' numbers.
    ''' </summary>
    Public Property Invert() As Integer
        Get
            Invert = _inv
        End Get
        Set(ByVal value As Integer)
            _inv = value
        End Set
    End Property

    Public Property Diam() As Single
        Get
            Diam = _diam
        End Get
        Set(ByVal value As Single)
            _diam = value
        End Set
    End Property

    Public Property Prof() As Single
        Get
            Prof = _prof
        End Get
        Set(ByVal value As Single)
            _prof = value
        End Set
    End Property

End Class
End Namespace
