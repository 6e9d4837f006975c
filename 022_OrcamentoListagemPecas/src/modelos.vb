''' <summary>
''' Defines two plain data classes, Lista and Chapa, in which every member is a private field
''' exposed through a read/write property that stores and returns the value unchanged. Neither class
''' checks ranges, derives values or calls the other, so callers own all consistency between fields.
''' Lista's own Chapa member is a String rather than a reference to the Chapa class, so any pairing
''' of a Lista record with a Chapa object has to be made by outside code. Both classes can be
''' created with New and filled in any order.
''' </summary>
Public Class Lista

    ''' <summary>
    ''' Index is only stored; nothing here keeps it unique across instances or in step with a
    ''' position in any collection.
    ''' </summary>
    Private _Index As Integer
    Private _Id As String
    Private _Modulo As String
    Private _Peca As String
    Private _Descricao As String
    ''' <summary>
    ''' Quantidade starts at 0 and the setter accepts negative values as well, so a freshly built
    ''' record reports zero until a caller assigns it.
    ''' </summary>
    Private _Quantidade As Integer = 0
    ''' <summary>
    ''' Backs the Rotaciona property despite the different name; it is an Integer, not a Boolean,
    ''' and any value is kept, with 0 as the default.
    ''' </summary>
    Private _rota As Integer = 0
    ''' <summary>
    ''' Base, Altura and the thickness field are Single, so a value such as 0.1 is held only
    ''' approximately, and equality tests after arithmetic can fail where a tolerance would pass.
    ''' </summary>
    Private _Base As Single
    Private _Altura As Single
    ''' <summary>
    ''' Backs the Espessura property; the shortened field name is the one to search for inside the
    ''' class.
    ''' </summary>
    Private _Esp As Single
    ''' <summary>
    ''' Holds text only and is not tied to the Chapa class declared below in this file.
    ''' </summary>
    Private _Chapa As String
    Private _Revex As String
    Private _Revin As String
    Private _BordaS As String
    Private _BordaI As String
    Private _BordaE As String
    Private _BordaD As String
    ''' <summary>
    ''' The two barcode fields are independent strings; setting one never fills or checks the other.
    ''' </summary>
    Private _CodigoBarra As String
    Private _CodigoBarra2 As String
    Private _Imagem As String
    Private _Cliente As String
    Private _Obs As String
    Private _Pedido As String
    ''' <summary>
    ''' Ok is True both from this initializer and from the constructor, so every new Lista starts as
    ''' True until a caller sets it to False.
    ''' </summary>
    Private _Ok As Boolean = True
    ''' <summary>
    ''' RevBordas is an Integer counter-style field that starts at 0 and accepts any value.
    ''' </summary>
    Private _RevBordas As Integer = 0

    ''' <summary>
    ''' Runs after the field initializers, so Ok is already True when this line sets it again; the
    ''' string fields stay Nothing, not empty strings.
    ''' </summary>
    Public Sub New()
        _Ok = True
    End Sub

    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return _Id
        End Get
        Set(value As String)
            _Id = value
        End Set
    End Property

    Public Property Modulo() As String
        Get
            Return _Modulo
        End Get
        Set(value As String)
            _Modulo = value
        End Set
    End Property

    Public Property Peca() As String
        Get
            Return _Peca
        End Get
        Set(value As String)
            _Peca = value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property

    Public Property Quantidade() As Integer
        Get
            Return _Quantidade
        End Get
        Set(value As Integer)
            _Quantidade = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed under a different name from its backing field _rota, so a rename or search on one
    ''' will not find the other.
    ''' </summary>
    Public Property Rotaciona() As Integer
        Get
            Return _rota
        End Get
        Set(value As Integer)
            _rota = value
        End Set
    End Property

    Public Property Base() As Single
        Get
            Return _Base
        End Get
        Set(value As Single)
            _Base = value
        End Set
    End Property

    Public Property Altura() As Single
        Get
            Return _Altura
        End Get
        Set(value As Single)
            _Altura = value
        End Set
    End Property

    Public Property Espessura() As Single
        Get
            Return _Esp
        End Get
        Set(value As Single)
            _Esp = value
        End Set
    End Property

    Public Property Chapa() As String
        Get
            Return _Chapa
        End Get
        Set(value As String)
            _Chapa = value
        End Set
    End Property

    Public Property Revex() As String
        Get
            Return _Revex
        End Get
        Set(value As String)
            _Revex = value
        End Set
    End Property

    Public Property Revin() As String
        Get
            Return _Revin
        End Get
        Set(value As String)
            _Revin = value
        End Set
    End Property

    Public Property BordaS() As String
        Get
            Return _BordaS
        End Get
        Set(value As String)
            _BordaS = value
        End Set
    End Property

    Public Property BordaI() As String
        Get
            Return _BordaI
        End Get
        Set(value As String)
            _BordaI = value
        End Set
    End Property

    Public Property BordaE() As String
        Get
            Return _BordaE
        End Get
        Set(value As String)
            _BordaE = value
        End Set
    End Property

    Public Property BordaD() As String
        Get
            Return _BordaD
        End Get
        Set(value As String)
            _BordaD = value
        End Set
    End Property

    Public Property CodigoBarra() As String
        Get
            Return _CodigoBarra
        End Get
        Set(value As String)
            _CodigoBarra = value
        End Set
    End Property

    Public Property CodigoBarra2() As String
        Get
            Return _CodigoBarra2
        End Get
        Set(value As String)
            _CodigoBarra2 = value
        End Set
    End Property

    Public Property Imagem() As String
        Get
            Return _Imagem
        End Get
        Set(value As String)
            _Imagem = value
        End Set
    End Property

    Public Property Cliente() As String
        Get
            Return _Cliente
        End Get
        Set(value As String)
            _Cliente = value
        End Set
    End Property

    Public Property Obs() As String
        Get
            Return _Obs
        End Get
        Set(value As String)
            _Obs = value
        End Set
    End Property

    Public Property Pedido() As String
        Get
            Return _Pedido
        End Get
        Set(value As String)
            _Pedido = value
        End Set
    End Property

    ''' <summary>
    ''' Only this property changes Ok after construction; nothing else in the class reads it.
    ''' </summary>
    Public Property Ok() As Boolean
        Get
            Return _Ok
        End Get
        Set(value As Boolean)
            _Ok = value
        End Set
    End Property

    Public Property RevBordas() As Integer
        Get
            Return _RevBordas
        End Get
        Set(value As Integer)
            _RevBordas = value
        End Set
    End Property

End Class

''' <summary>
''' Chapa declares no constructor, so New leaves its strings as Nothing and its numbers as 0 until
''' the caller fills them.
''' </summary>
Public Class Chapa

    Private _Index As Integer
    ''' <summary>
    ''' Codigo is a free string with no uniqueness or format check, and is separate from
    ''' CodigoBarra.
    ''' </summary>
    Private _Codigo As String
    Private _Descricao As String
    Private _Base As Single
    Private _Altura As Single
    Private _Espessura As Single
    ''' <summary>
    ''' Valor is a Single, so sums over many Chapa objects accumulate rounding error; no currency
    ''' type or rounding is applied here.
    ''' </summary>
    Private _Valor As Single
    ''' <summary>
    ''' Tipo and Veio are plain Integers with no allowed set of values enforced by the class.
    ''' </summary>
    Private _Tipo As Integer
    Private _Textura As String
    Private _CodigoBarra As String
    ''' <summary>
    ''' BaseMin, AlturaMin and AreaMin are stored independently of Base and Altura; nothing keeps a
    ''' minimum below the full size.
    ''' </summary>
    Private _BaseMin As Single
    Private _AlturaMin As Single
    ''' <summary>
    ''' AreaMin is not computed from the other two minimums: setting BaseMin to 100 and AlturaMin to
    ''' 50 leaves AreaMin at 0 rather than 5000 until it is assigned.
    ''' </summary>
    Private _AreaMin As Single
    Private _Veio As Integer

    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(value As String)
            _Codigo = value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property

    Public Property Base() As Single
        Get
            Return _Base
        End Get
        Set(value As Single)
            _Base = value
        End Set
    End Property

    Public Property Altura() As Single
        Get
            Return _Altura
        End Get
        Set(value As Single)
            _Altura = value
        End Set
    End Property

    Public Property Espessura() As Single
        Get
            Return _Espessura
        End Get
        Set(value As Single)
            _Espessura = value
        End Set
    End Property

    Public Property Valor() As Single
        Get
            Return _Valor
        End Get
        Set(value As Single)
            _Valor = value
        End Set
    End Property

    Public Property Tipo() As Integer
        Get
            Return _Tipo
        End Get
        Set(value As Integer)
            _Tipo = value
        End Set
    End Property

    Public Property Textura() As String
        Get
            Return _Textura
        End Get
        Set(value As String)
            _Textura = value
        End Set
    End Property

    Public Property CodigoBarra() As String
        Get
            Return _CodigoBarra
        End Get
        Set(value As String)
            _CodigoBarra = value
        End Set
    End Property

    Public Property BaseMin() As Single
        Get
            Return _BaseMin
        End Get
        Set(value As Single)
            _BaseMin = value
        End Set
    End Property

    Public Property AlturaMin() As Single
        Get
            Return _AlturaMin
        End Get
        Set(value As Single)
            _AlturaMin = value
        End Set
    End Property

    ''' <summary>
    ''' Returns exactly what was last assigned, so a caller that wants it to match BaseMin times
    ''' AlturaMin must set it explicitly after changing either one.
    ''' </summary>
    Public Property AreaMin() As Single
        Get
            Return _AreaMin
        End Get
        Set(value As Single)
            _AreaMin = value
        End Set
    End Property

    Public Property Veio() As Integer
        Get
            Return _Veio
        End Get
        Set(value As Integer)
            _Veio = value
        End Set
    End Property

End Class
