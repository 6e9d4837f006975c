' Stores one record's values as mutable properties with no logic; the quantity fields start at 1,
' while the other numeric fields start at 0.
Imports System
Public Class Sobra

#Region "Propriedades"

    ''' <summary>
    ''' This field has no initializer, but an Integer field starts at 0, and the setter accepts any
    ''' Integer.
    ''' </summary>
    Private _Index As Integer
    Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    ''' <summary>
    ''' Codigo and Descricao have no initializer and start as Nothing.
    ''' </summary>
    Private _Codigo As String
    Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property


    ''' <summary>
    ''' Quantidade and QuantidadeOrig both start at 1, and setting one leaves the other unchanged;
    ''' for example, setting Quantidade to 3 still leaves QuantidadeOrig at 1.
    ''' </summary>
    Private _Quantidade As Integer = 1
    Property Quantidade() As Integer
        Get
            Return _Quantidade
        End Get
        Set(ByVal value As Integer)
            _Quantidade = value
        End Set
    End Property

    Private _QuantOrig As Integer = 1

    Property QuantidadeOrig() As Integer
        Get
            Return _QuantOrig
        End Get
        Set(ByVal value As Integer)
            _QuantOrig = value
        End Set
    End Property

   
    Private _Descricao As String
    Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(ByVal value As String)
            _Descricao = value
        End Set
    End Property

    ''' <summary>
    ''' Base and Altura are Single fields with no initializer, so they start at 0.0 and hold about
    ''' seven significant decimal digits.
    ''' </summary>
    Private _Base As Single
    Property Base() As Single
        Get
            Return _Base
        End Get
        Set(ByVal value As Single)
            _Base = value
        End Set
    End Property

    Private _Altura As Single
    Property Altura() As Single
        Get
            Return _Altura
        End Get
        Set(ByVal value As Single)
            _Altura = value
        End Set
    End Property

    ''' <summary>
    ''' Usado and Retalho are Integers that start at 0; the setters store any value, negatives
    ''' included.
    ''' </summary>
    Private _Usado As Integer = 0
    Property Usado() As Integer
        Get
            Return _Usado
        End Get
        Set(ByVal value As Integer)
            _Usado = value
        End Set
    End Property

    Private _Retalho As Integer = 0
    Property Retalho() As Integer
        Get
            Return _Retalho
        End Get
        Set(ByVal value As Integer)
            _Retalho = value
        End Set
    End Property


#End Region

End Class
