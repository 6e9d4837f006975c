' Holds one material record: its dimensions, prices, rendering values and a long run of
' single-valued factors, plus quote usage totals and a list of related materials. Every property
' passes its value straight through to a field or auto-property. Nothing is derived or checked,
' and the only conversion is that Cor narrows whatever it is given to Single. No rule between
' fields, such as Base against BaseMin, is enforced in this class.
Namespace Orcamento.Quarovia
Public Class Materiais
    ''' <summary>
    ''' The fields from _Codigo to _Veio have no initializer, so the String ones start as Nothing
    ''' and the numeric ones as 0. An unset Codigo or Textura therefore reads back as Nothing, not
    ''' as an empty string.
    ''' </summary>
    Dim _Codigo As String
    Dim _Descricao As String
    Dim _Tipo As Integer
    Dim _Base As Single
    Dim _Altura As Single
    Dim _Espessura As Single
    ''' <summary>
    ''' Prices and measures are Single, which keeps only about seven significant digits: 16777217
    ''' assigned here reads back as 16777216, and decimal amounts are stored as the nearest binary
    ''' value.
    ''' </summary>
    Dim _Valor As Single
    Dim _Textura As String
    Dim _Dwg As String
    ''' <summary>
    ''' _Color is a Single even though Cor, the property that exposes it, is untyped; see Cor for
    ''' the conversion this causes.
    ''' </summary>
    Dim _Color As Single
    ''' <summary>
    ''' _Refr, _Refl and _Transp back Glossness, Reflectivity and Transparecy respectively, so the
    ''' field names do not match the property names.
    ''' </summary>
    Dim _Refr As Single
    Dim _Refl As Single
    Dim _Transp As Single
    Dim _Link1 As String
    Dim _Link2 As String
    Dim _Link3 As String
    Dim _preco As Single
    Dim _desp As Single
    Dim _mark As Single
    Dim _tipoCalc As Integer
    Dim _BaseMin As Single
    Dim _AlturaMin As Single
    Dim _Aumento As Single
    Dim _Veio As Integer
    ''' <summary>
    ''' From here to _zz every field is set to 0 explicitly, the same value a Single field gets by
    ''' default, so a new instance starts with all of them at 0.
    ''' </summary>
    Dim _aa As Single = 0 'Acabamento Superior
    Dim _bb As Single = 0 'Acabamento Interior
    Dim _cc As Single = 0 'Acabamento Inferior
    Dim _dd As Single = 0 'Acabamento Intermediario
    Dim _ee As Single = 0 'Acabamento Esquerdo
    Dim _ff As Single = 0 'Acabamento Direito
    Dim _gg As Single = 0 'Producao (Regu/serra)
    Dim _hh As Single = 0 'Fita Lateral
    Dim _ii As Single = 0 'Fita SI
    Dim _jj As Single = 0 'Fita II
    Dim _kk As Single = 0 'Fita Inferior
    Dim _ll As Single = 0 'Fita Intermediario
    Dim _mm As Single = 0 'x-Fita Esquerda
    Dim _nn As Single = 0 'x-Fita Direita
    Dim _oo As Single = 0 'col-Coluna
    Dim _pp As Single = 0 'tap-Tampo
    Dim _qq As Single = 0 'div-Divisória
    Dim _rr As Single = 0 'prat-Prateleira/tubulação
    Dim _ss As Single = 0 't-Traço
    Dim _tt As Single = 0 '//-Barra
    Dim _uu As Single = 0 'X-Struder
    Dim _vv As Single = 0 'F//-Painel
    Dim _ww As Single = 0 'G-Gaveta
    Dim _xx As Single = 0 'Processamento
    Dim _yy As Single = 0 'Ferragens
    Dim _zz As Single = 0 'Módulos

    'Dados da tabela de materiais
    Public Property Codigo As String
        Set(value As String)
            _Codigo = value
        End Set
        Get
            ' Each getter returns by assigning to the property's own name, which is Visual Basic's
            ' implicit return variable, rather than by using Return.
            Codigo = _Codigo
        End Get
    End Property
    Public Property Descricao As String
        Set(value As String)
            _Descricao = value
        End Set
        Get
            Descricao = _Descricao
        End Get
    End Property
    Public Property Tipo As Integer
        Set(value As Integer)
            _Tipo = value
        End Set
        Get
            Tipo = _Tipo
        End Get
    End Property
    Public Property Base As Single
        Set(value As Single)
            _Base = value
        End Set
        Get
            Base = _Base
        End Get
    End Property
    Public Property Altura As Single
        Set(value As Single)
            _Altura = value
        End Set
        Get
            Altura = _Altura
        End Get
    End Property
    Public Property Espessura As Single
        Set(value As Single)
            _Espessura = value
        End Set
        Get
            Espessura = _Espessura
        End Get
    End Property
    Public Property Valor As Single
        Set(value As Single)
            _Valor = value
        End Set
        Get
            Valor = _Valor
        End Get
    End Property
    Public Property Textura As String
        Set(value As String)
            _Textura = value
        End Set
        Get
            Textura = _Textura
        End Get
    End Property
    Public Property Dwg As String
        Set(value As String)
            _Dwg = value
        End Set
        Get
            Dwg = _Dwg
        End Get
    End Property
    ''' <summary>
    ''' Cor has no As clause, so it is typed Object. The setter converts the assigned value to
    ''' Single when storing it: an Integer 3 is kept as 3.0, Nothing becomes 0, and a value that
    ''' cannot convert throws InvalidCastException. The getter returns that Single boxed as Object.
    ''' </summary>
    Public Property Cor
        Set(value)
            _Color = value
        End Set
        Get
            Cor = _Color
        End Get
    End Property
    Public Property Glossness As Single
        Set(value As Single)
            _Refr = value
        End Set
        Get
            Glossness = _Refr
        End Get
    End Property
    Public Property Reflectivity As Single
        Set(value As Single)
            _Refl = value
        End Set
        Get
            Reflectivity = _Refl
        End Get
    End Property
    Public Property Transparecy As Single
        Set(value As Single)
            _Transp = value
        End Set
        Get
            Transparecy = _Transp
        End Get
    End Property
    Public Property Link1 As String
        Set(value As String)
            _Link1 = value
        End Set
        Get
            Link1 = _Link1
        End Get
    End Property
    Public Property Link2 As String
        Set(value As String)
            _Link2 = value
        End Set
        Get
            Link2 = _Link2
        End Get
    End Property
    Public Property Link3 As String
        Set(value As String)
            _Link3 = value
        End Set
        Get
            Link3 = _Link3
        End Get
    End Property
    ''' <summary>
    ''' Preco, Desp and Markup are separate stored values, and no price is computed from them in
    ''' this class, so changing Markup does not change Preco or Valor.
    ''' </summary>
    Public Property Preco As Single
        Set(value As Single)
            _preco = value
        End Set
        Get
            Preco = _preco
        End Get
    End Property
    Public Property Desp As Single
        Set(value As Single)
            _desp = value
        End Set
        Get
            Desp = _desp
        End Get
    End Property
    Public Property Markup As Single
        Set(value As Single)
            _mark = value
        End Set
        Get
            Markup = _mark
        End Get
    End Property
    ''' <summary>
    ''' TipoCalculo, like Tipo and Veio, is a plain Integer with no range or value check; any number
    ''' assigned is returned as is, and it reads 0 when never set.
    ''' </summary>
    Public Property TipoCalculo As Integer
        Set(value As Integer)
            _tipoCalc = value
        End Set
        Get
            TipoCalculo = _tipoCalc
        End Get
    End Property
    ''' <summary>
    ''' BaseMin and AlturaMin are stored independently of Base and Altura: nothing here compares
    ''' them, so a BaseMin larger than Base is kept as given.
    ''' </summary>
    Public Property BaseMin As Single
        Set(value As Single)
            _BaseMin = value
        End Set
        Get
            BaseMin = _BaseMin
        End Get
    End Property
    Public Property AlturaMin As Single
        Set(value As Single)
            _AlturaMin = value
        End Set
        Get
            AlturaMin = _AlturaMin
        End Get
    End Property
    Public Property Aumento As Single
        Set(value As Single)
            _Aumento = value
        End Set
        Get
            Aumento = _Aumento
        End Get
    End Property
    Public Property Veio As Integer
        Set(value As Integer)
            _Veio = value
        End Set
        Get
            Veio = _Veio
        End Get
    End Property
    ''' <summary>
    ''' The properties aa through zz all follow one pattern: the setter stores into the matching
    ''' underscore field and the getter returns it, with no conversion, so the value assigned is the
    ''' value read.
    ''' </summary>
    Public Property aa As Single
        Set(value As Single)
            _aa = value
        End Set
        Get
            aa = _aa
        End Get
    End Property
    Public Property bb As Single
        Set(value As Single)
            _bb = value
        End Set
        Get
            bb = _bb
        End Get
    End Property
    Public Property cc As Single
        Set(value As Single)
            _cc = value
        End Set
        Get
            cc = _cc
        End Get
    End Property
    Public Property dd As Single
        Set(value As Single)
            _dd = value
        End Set
        Get
            dd = _dd
        End Get
    End Property
    Public Property ee As Single
        Set(value As Single)
            _ee = value
        End Set
        Get
            ee = _ee
        End Get
    End Property
    Public Property ff As Single
        Set(value As Single)
            _ff = value
        End Set
        Get
            ff = _ff
        End Get
    End Property
    Public Property gg As Single
        Set(value As Single)
            _gg = value
        End Set
        Get
            gg = _gg
        End Get
    End Property
    Public Property hh As Single
        Set(value As Single)
            _hh = value
        End Set
        Get
            hh = _hh
        End Get
    End Property
    Public Property ii As Single
        Set(value As Single)
            _ii = value
        End Set
        Get
            ii = _ii
        End Get
    End Property
    Public Property jj As Single
        Set(value As Single)
            _jj = value
        End Set
        Get
            jj = _jj
        End Get
    End Property
    Public Property kk As Single
        Set(value As Single)
            _kk = value
        End Set
        Get
            kk = _kk
        End Get
    End Property
    Public Property ll As Single
        Set(value As Single)
            _ll = value
        End Set
        Get
            ll = _ll
        End Get
    End Property
    Public Property mm As Single
        Set(value As Single)
            _mm = value
        End Set
        Get
            mm = _mm
        End Get
    End Property
    Public Property nn As Single
        Set(value As Single)
            _nn = value
        End Set
        Get
            nn = _nn
        End Get
    End Property
    Public Property oo As Single
        Set(value As Single)
            _oo = value
        End Set
        Get
            oo = _oo
        End Get
    End Property
    Public Property pp As Single
        Set(value As Single)
            _pp = value
        End Set
        Get
            pp = _pp
        End Get
    End Property
    Public Property qq As Single
        Set(value As Single)
            _qq = value
        End Set
        Get
            qq = _qq
        End Get
    End Property
    Public Property rr As Single
        Set(value As Single)
            _rr = value
        End Set
        Get
            rr = _rr
        End Get
    End Property
    Public Property ss As Single
        Set(value As Single)
            _ss = value
        End Set
        Get
            ss = _ss
        End Get
    End Property
    Public Property tt As Single
        Set(value As Single)
            _tt = value
        End Set
        Get
            tt = _tt
        End Get
    End Property
    Public Property uu As Single
        Set(value As Single)
            _uu = value
        End Set
        Get
            uu = _uu
        End Get
    End Property
    Public Property vv As Single
        Set(value As Single)
            _vv = value
        End Set
        Get
            vv = _vv
        End Get
    End Property
    Public Property ww As Single
        Set(value As Single)
            _ww = value
        End Set
        Get
            ww = _ww
        End Get
    End Property
    Public Property xx As Single
        Set(value As Single)
            _xx = value
        End Set
        Get
            xx = _xx
        End Get
    End Property
    Public Property yy As Single
        Set(value As Single)
            _yy = value
        End Set
        Get
            yy = _yy
        End Get
    End Property
    Public Property zz As Single
        Set(value As Single)
            _zz = value
        End Set
        Get
            zz = _zz
        End Get
    End Property
    ' Quote totals and related materials, read and written by Orcamento.Relatorios (020).
    Public Property Codigo2 As String
    ''' <summary>
    ''' QtdUtilizada, QtdUtilizadaM2, QtdPercent and ValorUtilizado are independent auto-properties
    ''' that start at 0. Setting one does not update any other, so a change to QtdUtilizada leaves
    ''' ValorUtilizado at its previous value until that is set too.
    ''' </summary>
    Public Property QtdUtilizada As Single
    Public Property QtdUtilizadaM2 As Single
    Public Property QtdPercent As Single
    Public Property ValorUtilizado As Single
    ''' <summary>
    ''' The As New clause creates a separate empty list for each instance when it is constructed.
    ''' Callers can add to Relacoes without a null check, unless something assigns Nothing to it.
    ''' </summary>
    Public Property Relacoes As New List(Of MateriaisRelacoes)
End Class
End Namespace
