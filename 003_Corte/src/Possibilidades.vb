' Pairs an Integer Index with a list of Integer Ids and applies no rules to either.
Imports System
Imports System.Collections.Generic
Public Class Possibilidades

    Private _Index As Integer = 0
    Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    ''' <summary>
    ''' _Ids is never initialized, so Ids is Nothing until assigned, and calling Ids.Add before that
    ''' throws a NullReferenceException. The setter keeps the list reference it is given, so later
    ''' changes made through the caller's variable show up here.
    ''' </summary>
    Private _Ids As List(Of Integer)
    Property Ids() As List(Of Integer)
        Get
            Return _Ids
        End Get
        Set(ByVal value As List(Of Integer))
            _Ids = value
        End Set
    End Property

End Class
