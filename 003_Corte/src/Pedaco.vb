' Holds the values of one item as a plain set of read-write properties, each stored in its own
' private field, with no methods and no logic between members. Every getter returns its field
' unchanged and every setter overwrites it with no validation, so any check on a value has to
' happen in the code that sets it. Members can be set in any order, and none of them is computed
' from another.
Imports System
''' <summary>
''' Public class with no explicit constructor, so New Pedaco() yields the defaults written on the
''' fields; as a reference type, two variables that point at the same instance see each other's
''' property changes.
''' </summary>
Public Class Pedaco

#Region "Propriedades"
    ''' <summary>
    ''' Properties declared without an access modifier are Public in a VB class, so every member
    ''' here can be read and written from outside; _Index starts at 0 and accepts any Integer,
    ''' negatives included.
    ''' </summary>
    Private _Index As Integer = 0
    Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    ''' <summary>
    ''' String fields start as Nothing, so code that reads Codigo or any other string member before
    ''' it is assigned must handle Nothing.
    ''' </summary>
    Private _Codigo As String = Nothing
    Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0; the setter stores any Integer without a range check.
    ''' </summary>
    Private _QuantiCh As Integer = 0
    Property QuantiCh() As Integer
        Get
            Return _QuantiCh
        End Get
        Set(ByVal value As Integer)
            _QuantiCh = value
        End Set
    End Property

    ''' <summary>
    ''' Id is a String, kept apart from the Integer Index; setting one leaves the other unchanged.
    ''' </summary>
    Private _Id As String = Nothing
    Property Id() As String
        Get
            Return _Id
        End Get
        Set(ByVal value As String)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' The property is named Rotaciona while its field is _rota; both refer to the same value, an
    ''' Integer that starts at 0.
    ''' </summary>
    Private _rota As Integer = 0
    Property Rotaciona() As Integer
        Get
            Return _rota
        End Get
        Set(ByVal value As Integer)
            _rota = value
        End Set
    End Property

    Private _Descricao As String = Nothing
    Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(ByVal value As String)
            _Descricao = value
        End Set
    End Property

    ''' <summary>
    ''' Base and Altura are Single, which carries about seven significant decimal digits; the setter
    ''' stores the given value as is, with no rounding or sign check.
    ''' </summary>
    Private _Base As Single = 0
    Property Base() As Single
        Get
            Return _Base
        End Get
        Set(ByVal value As Single)
            _Base = value
        End Set
    End Property

    Private _Altura As Single = 0
    Property Altura() As Single
        Get
            Return _Altura
        End Get
        Set(ByVal value As Single)
            _Altura = value
        End Set
    End Property

    Private _Posx As Single = 0
    ''' <summary>
    ''' X is backed by _Posx and Y by _Posy; both start at 0 and are not tied to Base or Altura.
    ''' </summary>
    Property X() As Single
        Get
            Return _Posx
        End Get
        Set(ByVal value As Single)
            _Posx = value
        End Set
    End Property

    Private _Posy As Single = 0
    Property Y() As Single
        Get
            Return _Posy
        End Get
        Set(ByVal value As Single)
            _Posy = value
        End Set
    End Property

    ''' <summary>
    ''' Fase, Tira and Plano are independent Integers that start at 0, and no setter here changes
    ''' another.
    ''' </summary>
    Private _Fase As Integer = 0
    Property Fase() As Integer
        Get
            Return _Fase
        End Get
        Set(ByVal value As Integer)
            _Fase = value
        End Set
    End Property

    Private _Tira As Integer = 0
    Property Tira() As Integer
        Get
            Return _Tira
        End Get
        Set(ByVal value As Integer)
            _Tira = value
        End Set
    End Property

    Private _Plano As Integer = 0
    Property Plano() As Integer
        Get
            Return _Plano
        End Get
        Set(ByVal value As Integer)
            _Plano = value
        End Set
    End Property

    Private _Tipo As String = Nothing
    Property Tipo() As String
        Get
            Return _Tipo
        End Get
        Set(ByVal value As String)
            _Tipo = value
        End Set
    End Property

    ''' <summary>
    ''' The four Borda strings are stored separately, so setting one never fills in the others.
    ''' </summary>
    Private _BordaS As String = Nothing
    Property BordaS() As String
        Get
            Return _BordaS
        End Get
        Set(ByVal value As String)
            _BordaS = value
        End Set
    End Property

    Private _BordaI As String = Nothing
    Property BordaI() As String
        Get
            Return _BordaI
        End Get
        Set(ByVal value As String)
            _BordaI = value
        End Set
    End Property

    Private _BordaE As String = Nothing
    Property BordaE() As String
        Get
            Return _BordaE
        End Get
        Set(ByVal value As String)
            _BordaE = value
        End Set
    End Property

    Private _BordaD As String = Nothing
    Property BordaD() As String
        Get
            Return _BordaD
        End Get
        Set(ByVal value As String)
            _BordaD = value
        End Set
    End Property

    Private _Cortes As String = Nothing
    Property Cortes() As String
        Get
            Return _Cortes
        End Get
        Set(ByVal value As String)
            _Cortes = value
        End Set
    End Property

    Private _CodigoBarra As String = Nothing
    Property CodigoBarra() As String
        Get
            Return _CodigoBarra
        End Get
        Set(ByVal value As String)
            _CodigoBarra = value
        End Set
    End Property

    ''' <summary>
    ''' This field has no initializer, but a String field still starts as Nothing in VB, just like
    ''' CodigoBarra.
    ''' </summary>
    Private _CodigoBarra2 As String
    Property CodigoBarra2() As String
        Get
            Return _CodigoBarra2
        End Get
        Set(ByVal value As String)
            _CodigoBarra2 = value
        End Set
    End Property


    Private _Imagem As String = Nothing
    Property Imagem() As String
        Get
            Return _Imagem
        End Get
        Set(ByVal value As String)
            _Imagem = value
        End Set
    End Property

    Private _Cliente As String = Nothing
    Property Cliente() As String
        Get
            Return _Cliente
        End Get
        Set(ByVal value As String)
            _Cliente = value
        End Set
    End Property

    Private _Obs As String = Nothing
    Property Obs() As String
        Get
            Return _Obs
        End Get
        Set(ByVal value As String)
            _Obs = value
        End Set
    End Property

    Private _Pedido As String = Nothing
    Property Pedido() As String
        Get
            Return _Pedido
        End Get
        Set(ByVal value As String)
            _Pedido = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0; nothing in this class increments it, so it changes only when a caller assigns
    ''' it.
    ''' </summary>
    Private _Duplicatas As Integer = 0
    Property Duplicatas() As Integer
        Get
            Return _Duplicatas
        End Get
        Set(ByVal value As Integer)
            _Duplicatas = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean fields start False unless they are assigned.
    ''' </summary>
    Private _cnc As Boolean = False
    Property CNC() As Boolean
        Get
            Return _cnc
        End Get
        Set(ByVal value As Boolean)
            _cnc = value
        End Set
    End Property

    ''' <summary>
    ''' MultiW and MultiH default to 1, unlike the other numeric members, which start at 0; a new
    ''' instance therefore reports 1 for both until a caller sets them.
    ''' </summary>
    Private _multiw As Integer = 1
    Property MultiW() As Integer
        Get
            Return _multiw
        End Get
        Set(ByVal value As Integer)
            _multiw = value
        End Set
    End Property

    Private _multih As Integer = 1
    Property MultiH() As Integer
        Get
            Return _multih
        End Get
        Set(ByVal value As Integer)
            _multih = value
        End Set
    End Property

    Private _print As Boolean = False
    Property Print() As Boolean
        Get
            Return _print
        End Get
        Set(ByVal value As Boolean)
            _print = value
        End Set
    End Property

#End Region

End Class
