' Holds one module of a quote as plain data: identifying text, dimensions, its pieces as a list of
' Pecas, an AutoCAD Matrix3d, and price fields with component and detail lists. Members only store
' and return values with no checks, and the lists are shared by reference with whoever reads them.
Imports Autodesk.AutoCAD.Geometry

Namespace Orcamento.Quarovia

Public Class Modulos

    Private _num As Integer
    Private _codigo As String
    Private _descri As String
    Private _tabela As String
    Private _tipo As String
    ''' <summary>
    ''' Largura is a Single, but Altura and Prof below are strings, so any numeric work on those two
    ''' needs a parse by the caller.
    ''' </summary>
    Private _larg As Single
    Private _altu As String
    Private _prof As String
    ''' <summary>
    ''' Created with the object, so Pecas is Nothing only if a caller assigns Nothing through the
    ''' setter; adding to the returned list changes this module directly.
    ''' </summary>
    Private _pecas As New List(Of Pecas)
    Private _ecs As Matrix3d

    Public Property Numero() As Integer
        Get
            Return _num
        End Get
        Set(v As Integer)
            _num = v
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Return _codigo
        End Get
        Set(v As String)
            _codigo = v
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return _descri
        End Get
        Set(v As String)
            _descri = v
        End Set
    End Property

    Public Property Tabela() As String
        Get
            Return _tabela
        End Get
        Set(v As String)
            _tabela = v
        End Set
    End Property

    Public Property Tipo() As String
        Get
            Return _tipo
        End Get
        Set(v As String)
            _tipo = v
        End Set
    End Property

    Public Property Largura() As Single
        Get
            Return _larg
        End Get
        Set(v As Single)
            _larg = v
        End Set
    End Property

    Public Property Altura() As String
        Get
            Return _altu
        End Get
        Set(v As String)
            _altu = v
        End Set
    End Property

    Public Property Prof() As String
        Get
            Return _prof
        End Get
        Set(v As String)
            _prof = v
        End Set
    End Property

    Public Property Pecas() As List(Of Pecas)
        Get
            Return _pecas
        End Get
        Set(v As List(Of Pecas))
            _pecas = v
        End Set
    End Property

    ''' <summary>
    ''' Matrix3d is a structure, so the getter returns a copy and only the setter changes the stored
    ''' matrix.
    ''' </summary>
    Public Property Ecs() As Matrix3d
        Get
            Return _ecs
        End Get
        Set(v As Matrix3d)
            _ecs = v
        End Set
    End Property

    ' Price and quote data of the module, read and written by Orcamento.Relatorios (020).
    Public Property Imagem As String
    Public Property Quantidade As Integer
    Public Property Valor As Single
    Public Property ValorTotal As Single
    ''' <summary>
    ''' Both lists start empty on construction, unlike Imagem, which starts as Nothing.
    ''' </summary>
    Public Property ListaComponentes As New List(Of Componentes)
    Public Property ListaDetalhes As New List(Of Detalhes)

End Class

End Namespace
