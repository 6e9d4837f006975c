' Describes one piece of a module as a mutable record: identity and block data, three Single
' dimensions, a layer, several string and integer slots, door pull and cross-member settings,
' lists of Ferragens and Usinagem, and a position with three angles. Every field starts at a
' non-Nothing default (empty string, zero, or the layer "0"), and the constructor creates both
' lists, so a new piece can be read without null checks until a caller assigns Nothing. Properties
' only store and return values; what the codes and flags mean is decided by the code that fills
' and reads them.
Namespace Orcamento.Quarovia

Public Class Pecas

    Private _num As Integer = 0
    Private _hand As String = String.Empty
    Private _codigo As String = String.Empty
    Private _bname As String = String.Empty
    Private _descri As String = String.Empty

    Private _base As Single = 0.0
    Private _altu As Single = 0.0
    Private _esp As Single = 0.0
    ''' <summary>
    ''' Unlike the other strings, the layer defaults to "0" rather than empty, so a piece that never
    ''' has Layer set still reports that layer name.
    ''' </summary>
    Private _layer As String = "0"
    Private _ch As String = String.Empty
    Private _rex As String = String.Empty
    Private _rin As String = String.Empty

    Private _f1 As String = String.Empty
    Private _f2 As String = String.Empty
    Private _f3 As String = String.Empty
    Private _f4 As String = String.Empty
    Private _outros As Integer = 0

    ''' <summary>
    ''' Exposed through the property Rota rather than a name matching the field; the four integers
    ''' here are stored exactly as given, with no range check.
    ''' </summary>
    Private _flagrota As Integer = 0
    Private _flagmat As Integer = 0
    Private _revborda As Integer = 0
    Private _borda2 As Integer = 0

    Private _trav As String = String.Empty
    Private _pux As String = String.Empty
    Private _pospux As Integer = 0
    Private _qttrav As Integer = 0

    ''' <summary>
    ''' Declared without an initializer; the constructor fills this field and _usinagens, so they
    ''' are Nothing only if set that way through ListaFerragens or ListaUsinagens.
    ''' </summary>
    Private _fixadores As List(Of Ferragens)
    Private _usinagens As List(Of Usinagem)
    Private _tipo As Integer = 0
    Private _x0 As Single = 0.0
    Private _y0 As Single = 0.0
    Private _z0 As Single = 0.0
    Private _angleX As Single = 0.0
    Private _angleY As Single = 0.0
    Private _angleZ As Single = 0.0
    Private _tipoPta As Integer = 0

    ''' <summary>
    ''' The only constructor takes no arguments; its sole job is to create the two empty lists,
    ''' which the field initializers above leave out.
    ''' </summary>
    Public Sub New()

        _fixadores = New List(Of Ferragens)
        _usinagens = New List(Of Usinagem)

    End Sub

    Public Property Numero() As Integer
        Get
            Return _num
        End Get
        Set(v As Integer)
            _num = v
        End Set
    End Property

    ''' <summary>
    ''' Handle is kept as a string and defaults to empty, so a piece never given one reports an
    ''' empty string rather than Nothing.
    ''' </summary>
    Public Property Handle() As String
        Get
            Return _hand
        End Get
        Set(v As String)
            _hand = v
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Return _codigo
        End Get
        Set(v As String)
            _codigo = v
        End Set
    End Property

    Public Property BlockName() As String
        Get
            Return _bname
        End Get
        Set(v As String)
            _bname = v
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return _descri
        End Get
        Set(v As String)
            _descri = v
        End Set
    End Property

    Public Property Base() As Single
        Get
            Return _base
        End Get
        Set(v As Single)
            _base = v
        End Set
    End Property

    Public Property Altura() As Single
        Get
            Return _altu
        End Get
        Set(v As Single)
            _altu = v
        End Set
    End Property

    Public Property Esp() As Single
        Get
            Return _esp
        End Get
        Set(v As Single)
            _esp = v
        End Set
    End Property

    Public Property Layer() As String
        Get
            Return _layer
        End Get
        Set(v As String)
            _layer = v
        End Set
    End Property

    Public Property Ch() As String
        Get
            Return _ch
        End Get
        Set(v As String)
            _ch = v
        End Set
    End Property

    Public Property Rex() As String
        Get
            Return _rex
        End Get
        Set(v As String)
            _rex = v
        End Set
    End Property

    Public Property Rin() As String
        Get
            Return _rin
        End Get
        Set(v As String)
            _rin = v
        End Set
    End Property

    Public Property F1() As String
        Get
            Return _f1
        End Get
        Set(v As String)
            _f1 = v
        End Set
    End Property

    Public Property F2() As String
        Get
            Return _f2
        End Get
        Set(v As String)
            _f2 = v
        End Set
    End Property

    Public Property F3() As String
        Get
            Return _f3
        End Get
        Set(v As String)
            _f3 = v
        End Set
    End Property

    Public Property F4() As String
        Get
            Return _f4
        End Get
        Set(v As String)
            _f4 = v
        End Set
    End Property

    Public Property Outros() As Integer
        Get
            Return _outros
        End Get
        Set(v As Integer)
            _outros = v
        End Set
    End Property

    Public Property Rota() As Integer
        Get
            Return _flagrota
        End Get
        Set(v As Integer)
            _flagrota = v
        End Set
    End Property

    Public Property FlagMat() As Integer
        Get
            Return _flagmat
        End Get
        Set(v As Integer)
            _flagmat = v
        End Set
    End Property

    Public Property RevBordas() As Integer
        Get
            Return _revborda
        End Get
        Set(v As Integer)
            _revborda = v
        End Set
    End Property

    Public Property Borda2() As Integer
        Get
            Return _borda2
        End Get
        Set(v As Integer)
            _borda2 = v
        End Set
    End Property

    Public Property Travessa() As String
        Get
            Return _trav
        End Get
        Set(v As String)
            _trav = v
        End Set
    End Property

    Public Property Puxador() As String
        Get
            Return _pux
        End Get
        Set(v As String)
            _pux = v
        End Set
    End Property

    Public Property PosPuxador() As Integer
        Get
            Return _pospux
        End Get
        Set(v As Integer)
            _pospux = v
        End Set
    End Property

    Public Property QtTravessas() As Integer
        Get
            Return _qttrav
        End Get
        Set(v As Integer)
            _qttrav = v
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy, so callers add hardware straight into the piece; the
    ''' setter swaps in a whole list, and the old one is no longer reachable from this piece.
    ''' </summary>
    Public Property ListaFerragens() As List(Of Ferragens)
        Get
            Return _fixadores
        End Get
        Set(v As List(Of Ferragens))
            _fixadores = v
        End Set
    End Property

    ''' <summary>
    ''' Shared the same way as ListaFerragens: each Usinagem added through the returned reference
    ''' belongs to this piece.
    ''' </summary>
    Public Property ListaUsinagens() As List(Of Usinagem)
        Get
            Return _usinagens
        End Get
        Set(v As List(Of Usinagem))
            _usinagens = v
        End Set
    End Property

    Public Property Tipo() As Integer
        Get
            Return _tipo
        End Get
        Set(v As Integer)
            _tipo = v
        End Set
    End Property

    ''' <summary>
    ''' X0, Y0 and Z0, with AngleX, AngleY and AngleZ below, make up the piece's placement; all six
    ''' start at zero, so a piece whose placement is never set sits at the origin with no rotation.
    ''' </summary>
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

    Public Property Z0() As Single
        Get
            Return _z0
        End Get
        Set(v As Single)
            _z0 = v
        End Set
    End Property

    Public Property AngleX() As Single
        Get
            Return _angleX
        End Get
        Set(v As Single)
            _angleX = v
        End Set
    End Property

    Public Property AngleY() As Single
        Get
            Return _angleY
        End Get
        Set(v As Single)
            _angleY = v
        End Set
    End Property

    Public Property AngleZ() As Single
        Get
            Return _angleZ
        End Get
        Set(v As Single)
            _angleZ = v
        End Set
    End Property

    ''' <summary>
    ''' Separate from Tipo; both are plain integers starting at zero, and nothing here ties one to
    ''' the other.
    ''' </summary>
    Public Property TipoPorta() As Integer
        Get
            Return _tipoPta
        End Get
        Set(v As Integer)
            _tipoPta = v
        End Set
    End Property

    ' Read and written by Orcamento.Relatorios (020).
    Public Property Id As Integer
    ''' <summary>
    ''' These auto-properties start as empty strings, like the private string fields, while Id and
    ''' VPorta start at zero.
    ''' </summary>
    Public Property Modulo As String = String.Empty
    Public Property Ch2 As String = String.Empty
    Public Property CPorta As String = String.Empty
    Public Property VPorta As Single
    Public Property Imagem As String = String.Empty

End Class

End Namespace
