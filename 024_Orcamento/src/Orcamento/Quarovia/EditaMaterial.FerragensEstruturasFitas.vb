' Declares an empty partial part of a form class and three plain data classes, Ferragens,
' Estruturas and Fitas, which hold values and have no behaviour of their own. Every property is a
' public get/set pair over one private field, with no validation, conversion or change
' notification, so whatever a caller assigns is returned unchanged. Values enter only through the
' setters and leave only through the getters. The classes share no base type or state, and no
' order of calls is required.
Imports System.Data.OleDb
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Acadbaan = Autodesk.AutoCAD.ApplicationServices.Document
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports System.Security.Permissions


Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

End Class

''' <summary>
''' Has no declared constructor, so the language supplies a public parameterless one, and object
''' initializers such as New Ferragens With {.Codigo = "x"} work. As a reference type without an
''' Equals override, two instances with identical values are still unequal, so List.Contains or
''' Remove match only the same object.
''' </summary>
Public Class Ferragens
    Private _Cod As String
    ''' <summary>
    ''' A property with no access modifier is Public in VB. In each getter, assigning to the
    ''' property's own name sets the return value.
    ''' </summary>
    Property Codigo() As String
        Get
            ' _Cod has no initializer, so reading Codigo before any assignment returns Nothing,
            ' not an empty string. The same holds for Descicao and TipoFix.
            Codigo = _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property


    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0, so a new object reports -1 until Tipo is
    ''' assigned.
    ''' </summary>
    Private _Tipo As Integer = -1
    Property Tipo() As Integer
        Get
            Tipo = _Tipo
        End Get
        Set(ByVal value As Integer)
            _Tipo = value
        End Set
    End Property


    ''' <summary>
    ''' The property name is spelled Descicao, and callers must use that exact spelling. Fitas uses
    ''' the same spelling.
    ''' </summary>
    Private _Descri As String
    Property Descicao() As String
        Get
            Descicao = _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property

    ''' <summary>
    ''' Quant and Valor are Single, which keeps about seven significant digits. A Double such as 0.1
    ''' is rounded to the nearest Single when assigned, and reading it back as a Double gives
    ''' 0.100000001490116 rather than 0.1.
    ''' </summary>
    Private _Qtd As Single
    Property Quant() As Single
        Get
            Quant = _Qtd
        End Get
        Set(ByVal value As Single)
            _Qtd = value
        End Set
    End Property

    Private _Val As Single
    Property Valor() As Single
        Get
            Valor = _Val
        End Get
        Set(ByVal value As Single)
            _Val = value
        End Set
    End Property

    Private _TipoFix As String
    Property TipoFix() As String
        Get
            TipoFix = _TipoFix
        End Get
        Set(ByVal value As String)
            _TipoFix = value
        End Set
    End Property

    ''' <summary>
    ''' Dist1, Dist2, Dist3, Diam and Prof are Singles with no initializer, so they read 0 until
    ''' set.
    ''' </summary>
    Private _dist1 As Single
    Property Dist1() As Single
        Get
            Dist1 = _dist1
        End Get
        Set(ByVal value As Single)
            _dist1 = value
        End Set
    End Property

    Private _dist2 As Single
    Property Dist2() As Single
        Get
            Dist2 = _dist2
        End Get
        Set(ByVal value As Single)
            _dist2 = value
        End Set
    End Property

    Private _dist3 As Single
    Property Dist3() As Single
        Get
            Dist3 = _dist3
        End Get
        Set(ByVal value As Single)
            _dist3 = value
        End Set
    End Property

    ''' <summary>
    ''' Invert is an Integer, not a Boolean. Any integer value is stored as given, and it reads 0
    ''' until set.
    ''' </summary>
    Private _inv As Integer
    Property Invert() As Integer
        Get
            Invert = _inv
        End Get
        Set(ByVal value As Integer)
            _inv = value
        End Set
    End Property

    Private _diam As Single
    Property Diam() As Single
        Get
            Diam = _diam
        End Get
        Set(ByVal value As Single)
            _diam = value
        End Set
    End Property

    Private _prof As Single
    Property Prof() As Single
        Get
            Prof = _prof
        End Get
        Set(ByVal value As Single)
            _prof = value
        End Set
    End Property

    ''' <summary>
    ''' The 26 properties aa through zz all follow the same pattern: a Single field explicitly
    ''' initialized to 0, which equals the default value, with a plain getter and setter.
    ''' </summary>
    Private _aa As Single = 0
    Property aa() As Single
        Get
            aa = _aa
        End Get
        Set(ByVal value As Single)
            _aa = value
        End Set
    End Property

    Private _bb As Single = 0
    Property bb() As Single
        Get
            bb = _bb
        End Get
        Set(ByVal value As Single)
            _bb = value
        End Set
    End Property

    Private _cc As Single = 0
    Property cc() As Single
        Get
            cc = _cc
        End Get
        Set(ByVal value As Single)
            _cc = value
        End Set
    End Property

    Private _dd As Single = 0
    Property dd() As Single
        Get
            dd = _dd
        End Get
        Set(ByVal value As Single)
            _dd = value
        End Set
    End Property

    Private _ee As Single = 0
    Property ee() As Single
        Get
            ee = _ee
        End Get
        Set(ByVal value As Single)
            _ee = value
        End Set
    End Property

    Private _ff As Single = 0
    Property ff() As Single
        Get
            ff = _ff
        End Get
        Set(ByVal value As Single)
            _ff = value
        End Set
    End Property

    Private _gg As Single = 0
    Property gg() As Single
        Get
            gg = _gg
        End Get
        Set(ByVal value As Single)
            _gg = value
        End Set
    End Property

    Private _hh As Single = 0
    Property hh() As Single
        Get
            hh = _hh
        End Get
        Set(ByVal value As Single)
            _hh = value
        End Set
    End Property

    Private _ii As Single = 0
    Property ii() As Single
        Get
            ii = _ii
        End Get
        Set(ByVal value As Single)
            _ii = value
        End Set
    End Property

    Private _jj As Single = 0
    Property jj() As Single
        Get
            jj = _jj
        End Get
        Set(ByVal value As Single)
            _jj = value
        End Set
    End Property

    Private _kk As Single = 0
    Property kk() As Single
        Get
            kk = _kk
        End Get
        Set(ByVal value As Single)
            _kk = value
        End Set
    End Property

    Private _ll As Single = 0
    Property ll() As Single
        Get
            ll = _ll
        End Get
        Set(ByVal value As Single)
            _ll = value
        End Set
    End Property

    Private _mm As Single = 0
    Property mm() As Single
        Get
            mm = _mm
        End Get
        Set(ByVal value As Single)
            _mm = value
        End Set
    End Property

    Private _nn As Single = 0
    Property nn() As Single
        Get
            nn = _nn
        End Get
        Set(ByVal value As Single)
            _nn = value
        End Set
    End Property

    Private _oo As Single = 0
    Property oo() As Single
        Get
            oo = _oo
        End Get
        Set(ByVal value As Single)
            _oo = value
        End Set
    End Property

    Private _pp As Single = 0
    Property pp() As Single
        Get
            pp = _pp
        End Get
        Set(ByVal value As Single)
            _pp = value
        End Set
    End Property

    Private _qq As Single = 0
    Property qq() As Single
        Get
            qq = _qq
        End Get
        Set(ByVal value As Single)
            _qq = value
        End Set
    End Property

    Private _rr As Single = 0
    Property rr() As Single
        Get
            rr = _rr
        End Get
        Set(ByVal value As Single)
            _rr = value
        End Set
    End Property

    Private _ss As Single = 0
    Property ss() As Single
        Get
            ss = _ss
        End Get
        Set(ByVal value As Single)
            _ss = value
        End Set
    End Property

    Private _tt As Single = 0
    Property tt() As Single
        Get
            tt = _tt
        End Get
        Set(ByVal value As Single)
            _tt = value
        End Set
    End Property

    Private _uu As Single = 0
    Property uu() As Single
        Get
            uu = _uu
        End Get
        Set(ByVal value As Single)
            _uu = value
        End Set
    End Property

    Private _vv As Single = 0
    Property vv() As Single
        Get
            vv = _vv
        End Get
        Set(ByVal value As Single)
            _vv = value
        End Set
    End Property

    Private _ww As Single = 0
    Property ww() As Single
        Get
            ww = _ww
        End Get
        Set(ByVal value As Single)
            _ww = value
        End Set
    End Property

    Private _xx As Single = 0
    Property xx() As Single
        Get
            xx = _xx
        End Get
        Set(ByVal value As Single)
            _xx = value
        End Set
    End Property

    Private _yy As Single = 0
    Property yy() As Single
        Get
            yy = _yy
        End Get
        Set(ByVal value As Single)
            _yy = value
        End Set
    End Property

    ''' <summary>
    ''' zz is the last of the 26 single-letter-pair properties. Adding another property means adding
    ''' both a field and a property block in this same pattern.
    ''' </summary>
    Private _zz As Single = 0
    Property zz() As Single
        Get
            zz = _zz
        End Get
        Set(ByVal value As Single)
            _zz = value
        End Set
    End Property



End Class

''' <summary>
''' Unlike Ferragens, every field here has an initializer, so a new instance never returns Nothing
''' from a String property.
''' </summary>
Public Class Estruturas
    Private _esp As Single = 0
    Property Esp() As Single
        Get
            Esp = _esp
        End Get
        Set(ByVal value As Single)
            _esp = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the one-character string "0", not to an empty string, so a check for
    ''' String.Empty will not detect an unset Layer.
    ''' </summary>
    Private _layer As String = "0"
    Property Layer() As String
        Get
            Layer = _layer
        End Get
        Set(ByVal value As String)
            _layer = value
        End Set
    End Property

    ''' <summary>
    ''' Ch, Rex, Rin, F1 and F2 start as String.Empty. Code that tests these values with IsNothing
    ''' sees False even on a new object, while String.IsNullOrEmpty sees True.
    ''' </summary>
    Private _ch As String = String.Empty
    Property Ch() As String
        Get
            Ch = _ch
        End Get
        Set(ByVal value As String)
            _ch = value
        End Set
    End Property

    Private _rex As String = String.Empty
    Property Rex() As String
        Get
            Rex = _rex
        End Get
        Set(ByVal value As String)
            _rex = value
        End Set
    End Property

    Private _rin As String = String.Empty
    Property Rin() As String
        Get
            Rin = _rin
        End Get
        Set(ByVal value As String)
            _rin = value
        End Set
    End Property

    Private _f1 As String = String.Empty
    Property F1() As String
        Get
            F1 = _f1
        End Get
        Set(ByVal value As String)
            _f1 = value
        End Set
    End Property

    Private _f2 As String = String.Empty
    Property F2() As String
        Get
            F2 = _f2
        End Get
        Set(ByVal value As String)
            _f2 = value
        End Set
    End Property

    ''' <summary>
    ''' RevBordas and Borda2 are Integers starting at 0. Any integer value is accepted, with no
    ''' range check.
    ''' </summary>
    Private _revborda As Integer = 0
    Property RevBordas() As Integer
        Get
            RevBordas = _revborda
        End Get
        Set(ByVal value As Integer)
            _revborda = value
        End Set
    End Property

    Private _borda2 As Integer = 0
    Property Borda2() As Integer
        Get
            Borda2 = _borda2
        End Get
        Set(ByVal value As Integer)
            _borda2 = value
        End Set
    End Property


End Class

''' <summary>
''' Repeats the Codigo and Descicao members of Ferragens, with the same Nothing defaults. Because
''' the two classes share no base class or interface, code that handles both must deal with each
''' type separately.
''' </summary>
Public Class Fitas
    Private _Cod As String
    Property Codigo() As String
        Get
            Codigo = _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property

    Private _Descri As String
    Property Descicao() As String
        Get
            Descicao = _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property

End Class
End Namespace
