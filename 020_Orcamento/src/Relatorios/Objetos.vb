' Holds plain data objects for reports: door types, services and cut pieces. They keep values in
' memory through properties and contain no logic of their own. None of the setters validate,
' convert or derive anything, so whatever a caller assigns is returned unchanged. The classes
' share no state with one another. The imported namespaces are not used by any member shown here.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Corte

Namespace Relatorios

    ''' <summary>
    ''' Each property of TiposPortas simply reads and writes its own private field. A new instance
    ''' returns String.Empty for its texts and 0 for its numbers, so it never returns Nothing unless
    ''' Nothing is assigned to it.
    ''' </summary>
    Public Class TiposPortas
        Private _codigo As String = String.Empty
        Private _tipo As Integer = 0
        Private _descri As String = String.Empty
        ''' <summary>
        ''' Valor is a Single, so it keeps only about seven significant digits, like the other
        ''' Single fields in this file.
        ''' </summary>
        Private _valor As Single = 0

        ''' <summary> Codigo </summary>
        Public Property Codigo As String
            Get
                Return _codigo
            End Get
            Set(ByVal Value As String)
                _codigo = Value
            End Set
        End Property

        ''' <summary> Tipo </summary>
        Public Property Tipo As Integer
            Get
                Return _tipo
            End Get
            Set(ByVal Value As Integer)
                _tipo = Value
            End Set
        End Property

        ''' <summary> Descricao Porta </summary>
        Public Property Descricao As String
            Get
                Return _descri
            End Get
            Set(ByVal Value As String)
                _descri = Value
            End Set
        End Property

        ''' <summary> Valor </summary>
        Public Property Valor As Single
            Get
                Return _valor
            End Get
            Set(ByVal Value As Single)
                _valor = Value
            End Set
        End Property
    End Class

    Public Class Servicos
        ''' <summary>
        ''' These fields have no initializer, unlike the ones in TiposPortas. On a new Servicos,
        ''' Codigo and Descricao return Nothing until they are set, and callers that concatenate or
        ''' compare them must allow for that.
        ''' </summary>
        Private _Codigo As String
        Private _Descricao As String
        Private _Tipo As Integer
        Private _Valor As Single
        ''' <summary>
        ''' TipoCalculo is stored as a bare integer. No value is interpreted or rejected here, so
        ''' any code that chooses a calculation from it must handle unexpected numbers itself.
        ''' </summary>
        Private _tipoCalc As Integer
        ''' <summary>
        ''' QtdUtilizada, QtdUtilizada2 and ValorUtilizado start at 0 and are independent of Valor.
        ''' ValorUtilizado is never computed from the quantities inside this class, so it holds only
        ''' what a caller assigns.
        ''' </summary>
        Private _qtdUtil As Single = 0
        Private _qtdUtil2 As Single = 0
        Private _valorUtil As Single = 0

        ''' <summary> Codigo </summary>
        Public Property Codigo As String
            Get
                Return _Codigo
            End Get
            Set(ByVal Value As String)
                _Codigo = Value
            End Set
        End Property

        ''' <summary> Descricao </summary>
        Public Property Descricao As String
            Get
                Return _Descricao
            End Get
            Set(ByVal Value As String)
                _Descricao = Value
            End Set
        End Property

        ''' <summary> Tipo </summary>
        Public Property Tipo As Integer
            Get
                Return _Tipo
            End Get
            Set(ByVal Value As Integer)
                _Tipo = Value
            End Set
        End Property

        ''' <summary> Valor </summary>
        Public Property Valor As Single
            Get
                Return _Valor
            End Get
            Set(ByVal Value As Single)
                _Valor = Value
            End Set
        End Property

        ''' <summary> Tipo Calculo </summary>
        Public Property TipoCalculo As Integer
            Get
                Return _tipoCalc
            End Get
            Set(ByVal Value As Integer)
                _tipoCalc = Value
            End Set
        End Property

        ''' <summary> Quantidade Utilizada </summary>
        Public Property QtdUtilizada As Single
            Get
                Return _qtdUtil
            End Get
            Set(ByVal Value As Single)
                _qtdUtil = Value
            End Set
        End Property

        ''' <summary> Quantidade Utilizada 2 </summary>
        Public Property QtdUtilizada2 As Single
            Get
                Return _qtdUtil2
            End Get
            Set(ByVal Value As Single)
                _qtdUtil2 = Value
            End Set
        End Property

        ''' <summary> Valor Utilizado </summary>
        Public Property ValorUtilizado As Single
            Get
                Return _valorUtil
            End Get
            Set(ByVal Value As Single)
                _valorUtil = Value
            End Set
        End Property
    End Class

    ''' <summary> Tabela Pecas </summary>
    Public Class PecasCorte
        ''' <summary>
        ''' PecasCorte uses auto-implemented properties with initializers. Every new instance starts
        ''' with "" for strings, 0 for numbers and True for Ok.
        ''' </summary>
        Public Property Index As Integer = 0
        Public Property Id As Integer = 0
        Public Property Codigo As String = ""
        Public Property Quantidade As Integer = 0
        ''' <summary>
        ''' Rotaciona is an Integer rather than a Boolean, and no range is enforced here.
        ''' </summary>
        Public Property Rotaciona As Integer = 0
        Public Property Descricao As String = ""
        Public Property Base As Single = 0
        Public Property Altura As Single = 0
        ''' <summary>
        ''' The four border codes are independent strings, and an empty string is their default.
        ''' </summary>
        Public Property BordaS As String = ""
        Public Property BordaI As String = ""
        Public Property BordaE As String = ""
        Public Property BordaD As String = ""
        Public Property CodigoBarra As String = ""
        Public Property CodigoBarra2 As String = ""
        Public Property Imagem As String = ""
        Public Property Cliente As String = ""
        Public Property Obs As String = ""
        Public Property Pedido As String = ""
        Public Property QuantidadeLista As Integer = 0
        Public Property Ok As Boolean = True
        ''' <summary>
        ''' Each PecasCorte gets its own new List, so adding machining items to one piece never
        ''' changes another piece. The property can still be replaced, including with Nothing.
        ''' </summary>
        Public Property Usinagens As New List(Of Usinagem)
        Public Property PUID As String = ""
        Public Property Grupo As String = ""
        ''' <summary>
        ''' aux1 through aux10 are ten free text slots. Each defaults to "" and has no meaning
        ''' imposed by this class.
        ''' </summary>
        Public Property aux1 As String = ""
        Public Property aux2 As String = ""
        Public Property aux3 As String = ""
        Public Property aux4 As String = ""
        Public Property aux5 As String = ""
        Public Property aux6 As String = ""
        Public Property aux7 As String = ""
        Public Property aux8 As String = ""
        Public Property aux9 As String = ""
        Public Property aux10 As String = ""
    End Class

End Namespace
