Imports System.Data.SqlClient

''' <summary>
''' Plain record with no validation. Marca defaults to 0 and the strings default to Nothing until
''' set.
''' </summary>
Public Class Mate
    ''' <summary>
    ''' Each property of Mate reads and writes only its own private backing field with no
    ''' conversion, so whatever a caller stores, including Nothing or an empty string, is returned
    ''' unchanged.
    ''' </summary>
    Private _Cod As String
    ''' <summary>
    ''' Nothing here enforces uniqueness, so two Mate instances may carry the same Codigo value.
    ''' </summary>
    Public Property Codigo As String
        Get
            Return _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property
    Private _Descri As String
    Public Property Descicao As String
        Get
            Return _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property
    ''' <summary>
    ''' Being an Integer, Marca cannot hold Nothing; an unset value reads back as 0, so a caller
    ''' cannot tell an unset Marca from an explicit 0.
    ''' </summary>
    Private _Marca As Integer
    Public Property Marca As Integer
        Get
            Return _Marca
        End Get
        Set(ByVal value As Integer)
            _Marca = value
        End Set
    End Property
    ''' <summary>
    ''' Imagem accepts any string, and no check is made on its content or format.
    ''' </summary>
    Private _Img As String
    Public Property Imagem As String
        Get
            Return _Img
        End Get
        Set(ByVal value As String)
            _Img = value
        End Set
    End Property

End Class

''' <summary>
''' Same shape as Mate but a separate type, so instances of one cannot be assigned to the other.
''' </summary>
Public Class MatSearch
    ''' <summary>
    ''' The backing fields mirror Mate one for one, so copying a Mate into a MatSearch means
    ''' assigning each of the four properties in turn.
    ''' </summary>
    Private _Cod As String
    Public Property Codigo As String
        Get
            Return _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property
    Private _Descri As String
    Public Property Descicao As String
        Get
            Return _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property
    ''' <summary>
    ''' As in Mate, an unset Marca reads back as 0 rather than Nothing.
    ''' </summary>
    Private _Marca As Integer
    Public Property Marca As Integer
        Get
            Return _Marca
        End Get
        Set(ByVal value As Integer)
            _Marca = value
        End Set
    End Property
    Private _Img As String
    Public Property Imagem As String
        Get
            Return _Img
        End Get
        Set(ByVal value As String)
            _Img = value
        End Set
    End Property

End Class

''' <summary>
''' Plain record. Chapa, the coverings and the four Fita edges are free strings; nothing here checks
''' them against Materiais.
''' </summary>
Public Class Peca
    ''' <summary>
    ''' Every Peca property passes straight through to its private field, storing values verbatim
    ''' with no trimming or case change.
    ''' </summary>
    Private _Cod As String
    Public Property Codigo As String
        Get
            Return _Cod
        End Get
        Set(ByVal value As String)
            _Cod = value
        End Set
    End Property
    Private _Descri As String
    Public Property Descicao As String
        Get
            Return _Descri
        End Get
        Set(ByVal value As String)
            _Descri = value
        End Set
    End Property
    ''' <summary>
    ''' Chapa is a plain string rather than a reference to another object, so later changes made
    ''' elsewhere are not reflected here.
    ''' </summary>
    Private _Chapa As String
    Public Property Chapa As String
        Get
            Return _Chapa
        End Get
        Set(ByVal value As String)
            _Chapa = value
        End Set
    End Property
    Private _RevExt As String
    Public Property RevExt As String
        Get
            Return _RevExt
        End Get
        Set(ByVal value As String)
            _RevExt = value
        End Set
    End Property
    Private _RevInt As String
    Public Property RevInt As String
        Get
            Return _RevInt
        End Get
        Set(ByVal value As String)
            _RevInt = value
        End Set
    End Property
    ''' <summary>
    ''' The four Fita properties are independent; setting one leaves the other three unchanged, and
    ''' any of them may stay Nothing.
    ''' </summary>
    Private _FitaAci As String
    Public Property FitaAci As String
        Get
            Return _FitaAci
        End Get
        Set(ByVal value As String)
            _FitaAci = value
        End Set
    End Property
    Private _FitaAba As String
    Public Property FitaAba As String
        Get
            Return _FitaAba
        End Get
        Set(ByVal value As String)
            _FitaAba = value
        End Set
    End Property
    Private _FitaEsq As String
    Public Property FitaEsq As String
        Get
            Return _FitaEsq
        End Get
        Set(ByVal value As String)
            _FitaEsq = value
        End Set
    End Property
    ''' <summary>
    ''' FitaDir completes the set of four; an edge that was never set reads back as Nothing.
    ''' </summary>
    Private _FitaDir As String
    Public Property FitaDir As String
        Get
            Return _FitaDir
        End Get
        Set(ByVal value As String)
            _FitaDir = value
        End Set
    End Property

End Class
