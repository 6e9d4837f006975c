''' <summary>
''' Describes one sheet material: codes, description, width, height and thickness, minimum sizes and
''' area, price figures, type and grain numbers, trimming and optimisation flags, appearance values,
''' three link strings and twenty-six short-named string slots. Each public property reads and
''' writes its own private field with no validation. The one exception is Cor, which takes any
''' Object and converts it to Single when set. Starting values differ by field: Refilar begins True,
''' Otimizado False, and the twenty-six slots hold the text "0"; the other property-backed numbers
''' start at zero and the other strings at Nothing. The nested Tipos enum gives names to four
''' numeric type values.
''' </summary>
Public Class Material

    Dim frmv As FrmVetores

    Dim flagMsg As Boolean = False
    Dim AreaChapa As Single = 0
    Dim AreaSobrante As Single = 0
    Dim SobrasC As Integer = 0
    Dim Desperdicio As Single = 0
    Dim PecasFalt As Boolean = False
    Dim AreaUtilizada As Single = 0
    Dim PecasTotal As Integer = 0
    Dim CortesTotal As Integer = 0
    Dim ChapasTotal As Integer = 0
    Dim wpedaco As Single = 0
    Dim hpedaco As Single = 0
    Dim i As Integer = 0
    Dim QtdPassos As Integer = 12

    Dim _Index As Integer
    Dim _Codigo As String
    Dim _Codigo2 As String
    Dim _Descricao As String
    Dim _Base As Single
    Dim _Altura As Single
    Dim _Espessura As Single
    Dim _Valor As Single
    Dim _Preco As Single
    Dim _Textura As String
    Dim _CodigoBarra As String
    Dim _BaseMin As Single
    Dim _AlturaMin As Single
    Dim _AreaMin As Single
    Dim _Tipo As Integer
    ''' <summary>
    ''' Among the property-backed fields, only _Veio, _Refilar, _Otimizado and the slots below have
    ''' explicit initializers; the 0 given to _Veio matches the Integer default anyway.
    ''' </summary>
    Dim _Veio As Integer = 0
    Dim _Refilar As Boolean = True
    Dim _Otimizado As Boolean = False
    Dim _desp As Single
    Dim _mark As Single
    Dim _tipoCalc As Integer
    Dim _Dwg As String
    ''' <summary>
    ''' Stored as a Single even though Cor exposes Object; see the Cor setter for how values are
    ''' converted.
    ''' </summary>
    Dim _Color As Single
    Dim _Refr As Single
    Dim _Refl As Single
    Dim _Transp As Single
    Dim _Link1 As String
    Dim _Link2 As String
    Dim _Link3 As String
    Dim _Aumento As Single
    ''' <summary>
    ''' The twenty-six slots _aa to _zz start as the text "0", not Nothing, so reading one before
    ''' assignment returns "0". Val or CSng on that text gives 0, while a test against an empty
    ''' string is False.
    ''' </summary>
    Dim _aa As String = "0"
    Dim _bb As String = "0"
    Dim _cc As String = "0"
    Dim _dd As String = "0"
    Dim _ee As String = "0"
    Dim _ff As String = "0"
    Dim _gg As String = "0"
    Dim _hh As String = "0"
    Dim _ii As String = "0"
    Dim _jj As String = "0"
    Dim _kk As String = "0"
    Dim _ll As String = "0"
    Dim _mm As String = "0"
    Dim _nn As String = "0"
    Dim _oo As String = "0"
    Dim _pp As String = "0"
    Dim _qq As String = "0"
    Dim _rr As String = "0"
    Dim _ss As String = "0"
    Dim _tt As String = "0"
    Dim _uu As String = "0"
    Dim _vv As String = "0"
    Dim _ww As String = "0"
    Dim _xx As String = "0"
    Dim _yy As String = "0"
    Dim _zz As String = "0"


    Public Property Index As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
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

    Public Property Codigo2 As String
        Get
            Return _Codigo2
        End Get
        Set(value As String)
            _Codigo2 = value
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
    ''' Base and Altura are kept as Single with no sign or range check, and nothing here relates
    ''' them to BaseMin, AlturaMin or Espessura.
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
    ''' Espessura is independent of Base and Altura, and zero is accepted.
    ''' </summary>
    Public Property Espessura As Single
        Get
            Return _Espessura
        End Get
        Set(value As Single)
            _Espessura = value
        End Set
    End Property

    ''' <summary>
    ''' Valor and Preco are separate Single fields: setting one leaves the other as it was, and
    ''' neither is computed from Markup or Desp.
    ''' </summary>
    Public Property Valor As Single
        Get
            Return _Valor
        End Get
        Set(value As Single)
            _Valor = value
        End Set
    End Property

    Public Property Preco As Single
        Get
            Return _Preco
        End Get
        Set(value As Single)
            _Preco = value
        End Set
    End Property

    Public Property Textura As String
        Get
            Return _Textura
        End Get
        Set(value As String)
            _Textura = value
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
    ''' BaseMin, AlturaMin and AreaMin are stored independently. AreaMin is not derived from BaseMin
    ''' times AlturaMin, so with 300 by 200 it keeps whatever was set rather than becoming 60000.
    ''' </summary>
    Public Property BaseMin As Single
        Get
            Return _BaseMin
        End Get
        Set(value As Single)
            _BaseMin = value
        End Set
    End Property

    Public Property AlturaMin As Single
        Get
            Return _AlturaMin
        End Get
        Set(value As Single)
            _AlturaMin = value
        End Set
    End Property

    Public Property AreaMin As Single
        Get
            Return _AreaMin
        End Get
        Set(value As Single)
            _AreaMin = value
        End Set
    End Property

    ''' <summary>
    ''' Typed Integer rather than Tipos, so values outside 5 to 8 are accepted. A test such as Tipo
    ''' = Tipos.BrancoTxt widens the enum and is True when Tipo holds 6.
    ''' </summary>
    Public Property Tipo As Integer

        Get
            Return _Tipo
        End Get
        Set(value As Integer)
            _Tipo = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is stored; a new Material reads 0 here because _Veio starts at 0.
    ''' </summary>
    Public Property Veio As Integer

        Get
            Return _Veio
        End Get
        Set(ByVal value As Integer)
            _Veio = value
        End Set
    End Property

    ''' <summary>
    ''' Begins True, unlike Otimizado, so a caller must clear it explicitly to get False.
    ''' </summary>
    Public Property Refilar As Boolean
        Get
            Return _Refilar
        End Get
        Set(value As Boolean)
            _Refilar = value
        End Set
    End Property

    Public Property Otimizado As Boolean
        Get
            Return _Otimizado
        End Get
        Set(ByVal value As Boolean)
            _Otimizado = value
        End Set
    End Property

    ''' <summary>
    ''' Desp and Markup are free Single values with no range check; a negative or zero figure is
    ''' stored as given.
    ''' </summary>
    Public Property Desp As Single
        Get
            Return _desp
        End Get
        Set(ByVal value As Single)
            _desp = value
        End Set
    End Property
    Public Property Markup() As Single
        Get
            Return _mark
        End Get
        Set(ByVal value As Single)
            _mark = value
        End Set
    End Property
    ''' <summary>
    ''' TipoCalculo has no enum of its own here, so any Integer is accepted and a new instance reads
    ''' 0.
    ''' </summary>
    Public Property TipoCalculo() As Integer
        Get
            Return _tipoCalc
        End Get
        Set(ByVal value As Integer)
            _tipoCalc = value
        End Set
    End Property
    Public Property Dwg() As String
        Get
            Return _Dwg
        End Get
        Set(ByVal value As String)
            _Dwg = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Object but backed by a Single, so the getter returns a boxed Single. A caller
    ''' that set Cor to the text "12" reads back the number 12, not the string.
    ''' </summary>
    Public Property Cor() As Object
        Get
            Return _Color
        End Get
        Set(value As Object)
            ' CSng follows Visual Basic conversion rules: Nothing becomes 0, a numeric string is
            ' parsed in the current culture, and True becomes -1. Text that is not a number raises
            ' InvalidCastException and leaves _Color unchanged.
            _Color = CSng(value)
        End Set
    End Property
    ''' <summary>
    ''' Glossness reads and writes _Refr; the property and the field have different names but hold
    ''' one value.
    ''' </summary>
    Public Property Glossness() As Single
        Get
            Return _Refr
        End Get
        Set(ByVal value As Single)
            _Refr = value
        End Set
    End Property
    Public Property Reflectivity() As Single
        Get
            Return _Refl
        End Get
        Set(ByVal value As Single)
            _Refl = value
        End Set
    End Property
    ''' <summary>
    ''' Backs _Transp, and callers bind to the name Transparecy exactly as written.
    ''' </summary>
    Public Property Transparecy() As Single
        Get
            Return _Transp
        End Get
        Set(ByVal value As Single)
            _Transp = value
        End Set
    End Property
    ''' <summary>
    ''' Link1, Link2 and Link3 are independent strings that stay Nothing until set, and none is
    ''' checked for format.
    ''' </summary>
    Public Property Link1() As String
        Get
            Return _Link1
        End Get
        Set(ByVal value As String)
            _Link1 = value
        End Set
    End Property
    Public Property Link2() As String
        Get
            Return _Link2
        End Get
        Set(ByVal value As String)
            _Link2 = value
        End Set
    End Property
    Public Property Link3() As String
        Get
            Return _Link3
        End Get
        Set(ByVal value As String)
            _Link3 = value
        End Set
    End Property
    ''' <summary>
    ''' Aumento is a plain Single with no range check; a new instance reads 0.
    ''' </summary>
    Public Property Aumento() As Single
        Get
            Return _Aumento
        End Get
        Set(ByVal value As Single)
            _Aumento = value
        End Set
    End Property
    ''' <summary>
    ''' Each of aa to zz passes values straight through. Assigning Nothing replaces the "0" default
    ''' with Nothing, so later readers can no longer rely on that text.
    ''' </summary>
    Public Property aa() As String
        Get
            Return _aa
        End Get
        Set(ByVal value As String)
            _aa = value
        End Set
    End Property
    Public Property bb() As String
        Get
            Return _bb
        End Get
        Set(ByVal value As String)
            _bb = value
        End Set
    End Property
    Public Property cc() As String
        Get
            Return _cc
        End Get
        Set(ByVal value As String)
            _cc = value
        End Set
    End Property
    Public Property dd() As String
        Get
            Return _dd
        End Get
        Set(ByVal value As String)
            _dd = value
        End Set
    End Property
    Public Property ee() As String
        Get
            Return _ee
        End Get
        Set(ByVal value As String)
            _ee = value
        End Set
    End Property
    Public Property ff() As String
        Get
            Return _ff
        End Get
        Set(ByVal value As String)
            _ff = value
        End Set
    End Property
    Public Property gg() As String
        Get
            Return _gg
        End Get
        Set(ByVal value As String)
            _gg = value
        End Set
    End Property
    Public Property hh() As String
        Get
            Return _hh
        End Get
        Set(ByVal value As String)
            _hh = value
        End Set
    End Property
    Public Property ii() As String
        Get
            Return _ii
        End Get
        Set(ByVal value As String)
            _ii = value
        End Set
    End Property
    Public Property jj() As String
        Get
            Return _jj
        End Get
        Set(ByVal value As String)
            _jj = value
        End Set
    End Property
    Public Property kk() As String
        Get
            Return _kk
        End Get
        Set(ByVal value As String)
            _kk = value
        End Set
    End Property
    Public Property ll() As String
        Get
            Return _ll
        End Get
        Set(ByVal value As String)
            _ll = value
        End Set
    End Property
    Public Property mm() As String
        Get
            Return _mm
        End Get
        Set(ByVal value As String)
            _mm = value
        End Set
    End Property
    Public Property nn() As String
        Get
            Return _nn
        End Get
        Set(ByVal value As String)
            _nn = value
        End Set
    End Property
    Public Property oo() As String
        Get
            Return _oo
        End Get
        Set(ByVal value As String)
            _oo = value
        End Set
    End Property
    Public Property pp() As String
        Get
            Return _pp
        End Get
        Set(ByVal value As String)
            _pp = value
        End Set
    End Property
    Public Property qq() As String
        Get
            Return _qq
        End Get
        Set(ByVal value As String)
            _qq = value
        End Set
    End Property
    Public Property rr() As String
        Get
            Return _rr
        End Get
        Set(ByVal value As String)
            _rr = value
        End Set
    End Property
    Public Property ss() As String
        Get
            Return _ss
        End Get
        Set(ByVal value As String)
            _ss = value
        End Set
    End Property
    Public Property tt() As String
        Get
            Return _tt
        End Get
        Set(ByVal value As String)
            _tt = value
        End Set
    End Property
    Public Property uu() As String
        Get
            Return _uu
        End Get
        Set(ByVal value As String)
            _uu = value
        End Set
    End Property
    Public Property vv() As String
        Get
            Return _vv
        End Get
        Set(ByVal value As String)
            _vv = value
        End Set
    End Property
    Public Property ww() As String
        Get
            Return _ww
        End Get
        Set(ByVal value As String)
            _ww = value
        End Set
    End Property
    Public Property xx() As String
        Get
            Return _xx
        End Get
        Set(ByVal value As String)
            _xx = value
        End Set
    End Property
    Public Property yy() As String
        Get
            Return _yy
        End Get
        Set(ByVal value As String)
            _yy = value
        End Set
    End Property
    Public Property zz() As String
        Get
            Return _zz
        End Get
        Set(ByVal value As String)
            _zz = value
        End Set
    End Property

    ''' <summary>
    ''' Material types drawn as thin strips (types 5 to 8, as Graficos tests them by number).
    ''' </summary>
    Public Enum Tipos
        ''' <summary>
        ''' Members start at 5, so no Tipos name equals 0, which is the value Tipo holds on a new
        ''' Material.
        ''' </summary>
        Faqueada = 5
        BrancoTxt = 6
        BeRusticoU = 7
        BeRusticoL = 8
    End Enum
End Class
