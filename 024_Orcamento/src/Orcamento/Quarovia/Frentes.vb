' Holds one Frentes record as plain values: Esp as a Single, Layer and seven other text fields,
' and four Integer fields. Every property stores what it is given and returns it unchanged, with
' no validation, conversion or computation. Any meaning or consistency between the values is up to
' the code that fills and reads the object.
Namespace Orcamento.Quarovia
Public Class Frentes
    Dim _esp As Single = 0
    ''' <summary>
    ''' Layer is the one text field that does not start empty: a new instance reports "0" until it
    ''' is set.
    ''' </summary>
    Dim _layer As String = "0"
    ''' <summary>
    ''' The other text fields start as String.Empty rather than Nothing, so a fresh instance can be
    ''' read and compared without a null check; assigning Nothing later still stores Nothing.
    ''' </summary>
    Dim _ch As String = String.Empty
    Dim _rex As String = String.Empty
    Dim _rin As String = String.Empty
    Dim _borda As String = String.Empty
    Dim _trav As String = String.Empty
    Dim _pux As String = String.Empty
    Dim _pospux As Integer = 0
    Dim _qttrav As Integer = 0
    Dim _porta As String = String.Empty
    Dim _revborda As Integer = 0
    Dim _tipo As Integer = 0

    Public Property Esp As Single
        Set(value As Single)
            _esp = value
        End Set
        Get
            ' The getter returns by assigning to the property's own name, which is Visual Basic's
            ' implicit return variable; every getter in the class uses this form.
            Esp = _esp
        End Get
    End Property
    Public Property Layer As String
        Set(value As String)
            _layer = value
        End Set
        Get
            Layer = _layer
        End Get
    End Property
    Public Property Ch As String
        Set(value As String)
            _ch = value
        End Set
        Get
            Ch = _ch
        End Get
    End Property
    Public Property Rex As String
        Set(value As String)
            _rex = value
        End Set
        Get
            Rex = _rex
        End Get
    End Property
    Public Property Rin As String
        Set(value As String)
            _rin = value
        End Set
        Get
            Rin = _rin
        End Get
    End Property
    Public Property Borda As String
        Set(value As String)
            _borda = value
        End Set
        Get
            Borda = _borda
        End Get
    End Property
    Public Property Travessa As String
        Set(value As String)
            _trav = value
        End Set
        Get
            Travessa = _trav
        End Get
    End Property
    Public Property Puxador As String
        Set(value As String)
            _pux = value
        End Set
        Get
            Puxador = _pux
        End Get
    End Property
    Public Property PosPuxador As Integer
        Set(value As Integer)
            _pospux = value
        End Set
        Get
            PosPuxador = _pospux
        End Get
    End Property
    ''' <summary>
    ''' Counts and positions are plain Integers with no range check: a negative QtTravessas or
    ''' PosPuxador is stored and returned as given, and each reads 0 until set.
    ''' </summary>
    Public Property QtTravessas As Integer
        Set(value As Integer)
            _qttrav = value
        End Set
        Get
            QtTravessas = _qttrav
        End Get
    End Property
    Public Property Porta As String
        Set(value As String)
            _porta = value
        End Set
        Get
            Porta = _porta
        End Get
    End Property
    Public Property RevBordas As Integer
        Set(value As Integer)
            _revborda = value
        End Set
        Get
            RevBordas = _revborda
        End Get
    End Property
    Public Property Tipo As Integer
        Set(value As Integer)
            _tipo = value
        End Set
        Get
            Tipo = _tipo
        End Get
    End Property

End Class
End Namespace
