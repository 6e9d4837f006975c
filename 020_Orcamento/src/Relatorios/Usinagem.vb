' Stores one machining record whose Tipo, passed to the constructor, selects which property group
' applies: part settings, a machining face, or line, hole and slot geometry.
Namespace Relatorios
Public Class Usinagem
    'TIPO 0 - CONFIGURAÇÕES DE PEÇA
    Public Property IdPeca As Integer
    Public Property Base As Single
    Public Property Altura As Single
    'TIPO 1 - FACE DE USINAGEM
    Public Property Tipo As Integer
    Public Property Face As Integer
    Public Property Contato As Integer
    'TIPO 2 - LINHA, FURO, RASGO
    Public Property X0 As Single
    Public Property Y0 As Single
    Public Property X1 As Single
    Public Property Y1 As Single
    Public Property Diam As Single
    Public Property Prof As Single
    ''' <summary>
    ''' Every other numeric field starts at zero, so callers set only the group their Tipo uses.
    ''' </summary>
    Sub New(ByVal type As Integer)
        Tipo = type : IdPeca = 0 : Base = 0 : Altura = 0
        Face = 0 : X0 = 0 : Y0 = 0 : X1 = 0 : Y1 = 0 : Diam = 0 : Prof = 0
    End Sub
End Class
End Namespace
