''' <summary>
''' Carries one piece of a cutting list as plain mutable state: identifiers, two quantities, a
''' rotation value, width and height, four edge strings, two barcode strings, and image, customer,
''' note and order text. Every property is a direct read and write of its own backing field, with no
''' validation or derived value. Keeping related values consistent, such as Quantidade against
''' QuantidadeLista, is therefore up to callers. A new instance holds zero in both quantities,
''' Rotaciona and Tira, True in Ok, and Nothing in every string.
''' </summary>
Public Class Lista
    Dim _Index As Integer
    Dim _Id As Integer
    Dim _Codigo As String
    ''' <summary>
    ''' Starts at an explicit zero, and the setter accepts any Integer, including negative values.
    ''' </summary>
    Dim _Quantidade As Integer = 0
    ''' <summary>
    ''' Backs Rotaciona under a different name; because it is stored as an Integer, it is not
    ''' limited to two states.
    ''' </summary>
    Dim _rota As Integer = 0
    Dim _Descricao As String
    Dim _Base As Single
    Dim _Altura As Single
    Dim _BordaS As String
    Dim _BordaI As String
    Dim _BordaE As String
    Dim _BordaD As String
    Dim _CodigoBarra As String
    Dim _CodigoBarra2 As String
    Dim _Imagem As String
    Dim _Cliente As String
    Dim _Obs As String
    Dim _Pedido As String
    Dim _QuantidadeLista As Integer = 0
    Dim _Ok As Boolean = True

    Public Sub New()
        ' Repeats the field initializer, so Ok is True after construction whichever of the two
        ' runs last.
        _Ok = True
    End Sub

    Public Property Index As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property

    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property

    Public Property Codigo As String
        Get
            Return _Codigo
        End Get
        Set(value As String)
            _Codigo = value
        End Set
    End Property

    Public Property Quantidade As Integer
        Get
            Return _Quantidade
        End Get
        Set(value As Integer)
            _Quantidade = value
        End Set
    End Property
    Public Property Rotaciona() As Integer
        Get
            Return _rota
        End Get
        Set(ByVal value As Integer)
            _rota = value
        End Set
    End Property
    Public Property Descricao As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property

    ''' <summary>
    ''' Base and Altura are Single values with no unit or sign check; zero and negative values are
    ''' stored as given.
    ''' </summary>
    Public Property Base As Single
        Get
            Return _Base
        End Get
        Set(value As Single)
            _Base = value
        End Set
    End Property

    Public Property Altura As Single
        Get
            Return _Altura
        End Get
        Set(value As Single)
            _Altura = value
        End Set
    End Property

    ''' <summary>
    ''' The four edge strings are independent and have no default, so an edge that is never set
    ''' reads as Nothing, not as an empty string.
    ''' </summary>
    Public Property BordaS As String
        Get
            Return _BordaS
        End Get
        Set(value As String)
            _BordaS = value
        End Set
    End Property

    Public Property BordaI As String
        Get
            Return _BordaI
        End Get
        Set(value As String)
            _BordaI = value
        End Set
    End Property

    Public Property BordaE As String
        Get
            Return _BordaE
        End Get
        Set(value As String)
            _BordaE = value
        End Set
    End Property

    Public Property BordaD As String
        Get
            Return _BordaD
        End Get
        Set(value As String)
            _BordaD = value
        End Set
    End Property

    Public Property CodigoBarra As String
        Get
            Return _CodigoBarra
        End Get
        Set(value As String)
            _CodigoBarra = value
        End Set
    End Property

    ''' <summary>
    ''' CodigoBarra2 is separate from CodigoBarra; nothing here derives one from the other or
    ''' requires both to be set.
    ''' </summary>
    Public Property CodigoBarra2 As String
        Get
            Return _CodigoBarra2
        End Get
        Set(value As String)
            _CodigoBarra2 = value
        End Set
    End Property

    Public Property Imagem As String
        Get
            Return _Imagem
        End Get
        Set(value As String)
            _Imagem = value
        End Set
    End Property

    Public Property Cliente As String
        Get
            Return _Cliente
        End Get
        Set(value As String)
            _Cliente = value
        End Set
    End Property

    Public Property Obs As String
        Get
            Return _Obs
        End Get
        Set(value As String)
            _Obs = value
        End Set
    End Property

    Public Property Pedido As String
        Get
            Return _Pedido
        End Get
        Set(value As String)
            _Pedido = value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from Quantidade; setting one never changes the other.
    ''' </summary>
    Public Property QuantidadeLista As Integer
        Get
            Return _QuantidadeLista
        End Get
        Set(value As Integer)
            _QuantidadeLista = value
        End Set
    End Property

    ''' <summary>
    ''' The setter can clear the flag that the constructor always sets to True.
    ''' </summary>
    Public Property Ok As Boolean
        Get
            Return _Ok
        End Get
        Set(value As Boolean)
            _Ok = value
        End Set
    End Property

    ''' <summary>
    ''' Strip type, as Pedaco.Tira (0 none, 1 and 2 the two strip directions).
    ''' </summary>
    Public Property Tira As Integer
End Class
