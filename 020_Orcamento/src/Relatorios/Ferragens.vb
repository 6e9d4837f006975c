Namespace Relatorios
''' <summary>
''' Plain data holder for one hardware item. Every property stores and returns its value as given,
''' with no checks, so zero or negative quantities and prices pass through.
''' </summary>
Public Class Ferragens

#Region "Propriedades"
    ''' <summary>
    ''' Backing field for Codigo; the class reads and writes it only through the Codigo property.
    ''' </summary>
    Private _Cod As String
    ''' <summary>
    ''' Tipo starts at -1, unlike the other fields, which start at Nothing or 0.
    ''' </summary>
    Private _Tipo As Integer = -1
    ''' <summary>
    ''' _Descri and _TipoFix are String references with no initializer, so like _Cod they hold
    ''' Nothing until their property is set.
    ''' </summary>
    Private _Descri As String
    ''' <summary>
    ''' _Qtd and _Val are Singles that start at 0, so a fresh instance reports a zero quantity and
    ''' zero value rather than failing.
    ''' </summary>
    Private _Qtd As Single
    Private _Val As Single
    Private _TipoFix As String
    Private _dist1 As Single
    Private _dist2 As Single
    Private _dist3 As Single
    ''' <summary>
    ''' Backing field for Invert; any Integer is stored, not just 0 and 1.
    ''' </summary>
    Private _inv As Integer
    Private _diam As Single
    Private _prof As Single

#End Region

#Region "Acessores aos peçops"
    ''' <summary>
    ''' Codigo and Descicao stay Nothing until assigned, so reading them first gives Nothing, not an
    ''' empty string.
    ''' </summary>
    Public Property Codigo() As String
        Set(ByVal value As String)
            ' The setter keeps the string reference as passed. Strings are immutable, so the
            ' caller cannot alter the stored text afterwards, and passing Nothing puts the field
            ' back to its starting state.
            _Cod = value
        End Set
        Get
            ' Returns the stored reference, which is Nothing on a new instance until Codigo is
            ' assigned.
            Return _Cod
        End Get
    End Property

    ''' <summary>
    ''' Because -1 is also a legal value to assign, a reader cannot tell an unset Tipo from one set
    ''' to -1. A new instance returns -1, after Tipo = 3 it returns 3, and after Tipo = -1 it again
    ''' reads exactly like a fresh object.
    ''' </summary>
    Public Property Tipo() As Integer
        Set(ByVal value As Integer)
            _Tipo = value
        End Set
        Get
            Return _Tipo
        End Get
    End Property
    ''' <summary>
    ''' The property name Descicao differs from its field _Descri. Any caller binding by name must
    ''' use Descicao as spelled here.
    ''' </summary>
    Public Property Descicao() As String
        Set(ByVal value As String)
            _Descri = value
        End Set
        Get
            Return _Descri
        End Get
    End Property
    ''' <summary>
    ''' Quant and Valor are Single, which keeps about seven significant digits; for example
    ''' 123456.78 is held as 123456.78125.
    ''' </summary>
    Public Property Quant() As Single
        Set(ByVal value As Single)
            ' No range or finiteness check is made, so NaN and infinities are stored and returned
            ' just like ordinary quantities.
            _Qtd = value
        End Set
        Get
            Return _Qtd
        End Get
    End Property
    ''' <summary>
    ''' Assigning a Decimal or Double rounds it to the nearest Single. For example, 0.1 is held as
    ''' about 0.100000001490116, so exact money amounts may not read back exactly.
    ''' </summary>
    Public Property Valor() As Single
        Set(ByVal value As Single)
            _Val = value
        End Set
        Get
            Return _Val
        End Get
    End Property
    ''' <summary>
    ''' TipoFix is a String and Tipo an Integer; they share no field, so setting one never changes
    ''' the other.
    ''' </summary>
    Public Property TipoFix() As String
        Set(ByVal value As String)
            _TipoFix = value
        End Set
        Get
            Return _TipoFix
        End Get
    End Property
    ''' <summary>
    ''' Dist1 to Dist3, Diam and Prof start at 0 and accept any Single, including negatives.
    ''' </summary>
    Public Property Dist1() As Single
        Set(ByVal value As Single)
            ' Dist1, Dist2 and Dist3 are independent fields. No order among them is enforced, so
            ' Dist2 may be smaller than Dist1.
            _dist1 = value
        End Set
        Get
            Return _dist1
        End Get
    End Property
    Public Property Dist2() As Single
        Set(ByVal value As Single)
            _dist2 = value
        End Set
        Get
            Return _dist2
        End Get
    End Property
    Public Property Dist3() As Single
        Set(ByVal value As Single)
            _dist3 = value
        End Set
        Get
            Return _dist3
        End Get
    End Property

    ''' <summary>
    ''' Invert is an Integer, not a Boolean, and starts at 0.
    ''' </summary>
    Public Property Invert() As Integer
        Set(ByVal value As Integer)
            ' The value is stored unchanged, so 2 or -5 reads back as 2 or -5. Any code that
            ' treats Invert as a flag decides for itself how such values count.
            _inv = value
        End Set
        Get
            Return _inv
        End Get
    End Property

    ''' <summary>
    ''' Diam and Prof are kept separately, and nothing compares one with the other or with the Dist
    ''' values.
    ''' </summary>
    Public Property Diam() As Single
        Set(ByVal value As Single)
            _diam = value
        End Set
        Get
            Return _diam
        End Get
    End Property

    Public Property Prof() As Single
        Set(ByVal value As Single)
            _prof = value
        End Set
        Get
            Return _prof
        End Get
    End Property

    ''' <summary>
    ''' These 26 Singles all start at 0 and are exposed one-to-one by aa through zz below.
    ''' </summary>
    Dim _aa As Single = 0.0
    ''' <summary>
    ''' At class level Dim declares a Private field, so these have the same access as the Private
    ''' fields in the first region.
    ''' </summary>
    Dim _bb As Single = 0.0
    ''' <summary>
    ''' The 0.0 initializers give the same value a Single field gets by default; the Double literal
    ''' is converted to Single as a constant.
    ''' </summary>
    Dim _cc As Single = 0.0
    Dim _dd As Single = 0.0
    Dim _ee As Single = 0.0
    Dim _ff As Single = 0.0
    Dim _gg As Single = 0.0
    Dim _hh As Single = 0.0
    Dim _ii As Single = 0.0
    Dim _jj As Single = 0.0
    Dim _kk As Single = 0.0
    Dim _ll As Single = 0.0
    Dim _mm As Single = 0.0
    Dim _nn As Single = 0.0
    Dim _oo As Single = 0.0
    Dim _pp As Single = 0.0
    Dim _qq As Single = 0.0
    Dim _rr As Single = 0.0
    Dim _ss As Single = 0.0
    Dim _tt As Single = 0.0
    Dim _uu As Single = 0.0
    Dim _vv As Single = 0.0
    Dim _ww As Single = 0.0
    Dim _xx As Single = 0.0
    Dim _yy As Single = 0.0
    Dim _zz As Single = 0.0

    ''' <summary>
    ''' Each setter stores the value unchanged; nothing ties these to one another or to the named
    ''' properties above.
    ''' </summary>
    Public Property aa() As Single
        Set(ByVal value As Single)
            _aa = value
        End Set
        Get
            ' Returns whatever aa last received, or 0 if it was never set; reading it has no side
            ' effect.
            Return _aa
        End Get
    End Property
    Public Property bb() As Single
        Set(ByVal value As Single)
            _bb = value
        End Set
        Get
            Return _bb
        End Get
    End Property
    Public Property cc() As Single
        Set(ByVal value As Single)
            _cc = value
        End Set
        Get
            Return _cc
        End Get
    End Property
    Public Property dd() As Single
        Set(ByVal value As Single)
            _dd = value
        End Set
        Get
            Return _dd
        End Get
    End Property
    Public Property ee() As Single
        Set(ByVal value As Single)
            _ee = value
        End Set
        Get
            Return _ee
        End Get
    End Property
    Public Property ff() As Single
        Set(ByVal value As Single)
            _ff = value
        End Set
        Get
            Return _ff
        End Get
    End Property
    Public Property gg() As Single
        Set(ByVal value As Single)
            _gg = value
        End Set
        Get
            Return _gg
        End Get
    End Property
    Public Property hh() As Single
        Set(ByVal value As Single)
            _hh = value
        End Set
        Get
            Return _hh
        End Get
    End Property
    ''' <summary>
    ''' ii, like every letter property here, is a plain Single slot with no link to the fields of
    ''' the first region.
    ''' </summary>
    Public Property ii() As Single
        Set(ByVal value As Single)
            _ii = value
        End Set
        Get
            Return _ii
        End Get
    End Property
    Public Property jj() As Single
        Set(ByVal value As Single)
            _jj = value
        End Set
        Get
            Return _jj
        End Get
    End Property
    Public Property kk() As Single
        Set(ByVal value As Single)
            _kk = value
        End Set
        Get
            Return _kk
        End Get
    End Property
    Public Property ll() As Single
        Set(ByVal value As Single)
            _ll = value
        End Set
        Get
            Return _ll
        End Get
    End Property
    Public Property mm() As Single
        Set(ByVal value As Single)
            _mm = value
        End Set
        Get
            Return _mm
        End Get
    End Property
    Public Property nn() As Single
        Set(ByVal value As Single)
            _nn = value
        End Set
        Get
            Return _nn
        End Get
    End Property
    Public Property oo() As Single
        Set(ByVal value As Single)
            _oo = value
        End Set
        Get
            Return _oo
        End Get
    End Property
    Public Property pp() As Single
        Set(ByVal value As Single)
            _pp = value
        End Set
        Get
            Return _pp
        End Get
    End Property
    Public Property qq() As Single
        Set(ByVal value As Single)
            _qq = value
        End Set
        Get
            Return _qq
        End Get
    End Property
    Public Property rr() As Single
        Set(ByVal value As Single)
            _rr = value
        End Set
        Get
            Return _rr
        End Get
    End Property
    Public Property ss() As Single
        Set(ByVal value As Single)
            _ss = value
        End Set
        Get
            Return _ss
        End Get
    End Property
    Public Property tt() As Single
        Set(ByVal value As Single)
            _tt = value
        End Set
        Get
            Return _tt
        End Get
    End Property
    Public Property uu() As Single
        Set(ByVal value As Single)
            _uu = value
        End Set
        Get
            Return _uu
        End Get
    End Property
    Public Property vv() As Single
        Set(ByVal value As Single)
            _vv = value
        End Set
        Get
            Return _vv
        End Get
    End Property
    Public Property ww() As Single
        Set(ByVal value As Single)
            _ww = value
        End Set
        Get
            Return _ww
        End Get
    End Property
    Public Property xx() As Single
        Set(ByVal value As Single)
            _xx = value
        End Set
        Get
            Return _xx
        End Get
    End Property
    Public Property yy() As Single
        Set(ByVal value As Single)
            _yy = value
        End Set
        Get
            Return _yy
        End Get
    End Property
    Public Property zz() As Single
        Set(ByVal value As Single)
            ' There is no array or indexer behind aa through zz, so code that wants them by
            ' position must name each property in turn. Adding another slot means adding both a
            ' field and a property pair.
            _zz = value
        End Set
        Get
            Return _zz
        End Get
    End Property

#End Region

End Class
End Namespace
