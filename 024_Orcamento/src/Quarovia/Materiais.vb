' Holds one material's catalogue data and render settings: code, description, type, dimensions,
' value, texture, edge-band code and subtype, plus colour and three optical values kept in private
' Single fields.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports AcadTest.Extensions
Imports Autodesk.AutoCAD.DatabaseServices.TransactionFlags

Namespace Quarovia
Public Class Materiais

    Private _Color As Single
    Private _Refr As Single
    Private _Refl As Single
    Private _Transp As Single

    Public Property Codigo As String
    Public Property Descricao As String
    Public Property Tipo As String
    Public Property Base As Single
    Public Property Altura As Single
    Public Property Espessura As Single
    Public Property Valor As Single
    Public Property Textura As String

    Public Property CodigoFita As String

    Public Property SubTipo As Integer

    ''' <summary>
    ''' Accepts any value CSng can convert, so "3" is stored as 3 and Nothing as 0, while a
    ''' non-numeric string throws; the getter returns the stored Single boxed as Object.
    ''' </summary>
    Public Property Cor As Object
        Get
            Return _Color
        End Get
        Set(value As Object)
            _Color = CSng(value)
        End Set
    End Property

    ''' <summary>
    ''' Glossness is backed by the field _Refr.
    ''' </summary>
    Public Property Glossness As Single
        Get
            Return _Refr
        End Get
        Set(value As Single)
            _Refr = value
        End Set
    End Property

    Public Property Reflectivity As Single
        Get
            Return _Refl
        End Get
        Set(value As Single)
            _Refl = value
        End Set
    End Property

    Public Property Transparecy As Single
        Get
            Return _Transp
        End Get
        Set(value As Single)
            _Transp = value
        End Set
    End Property
End Class
End Namespace
