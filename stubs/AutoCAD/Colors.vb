' Stand-in for AutoCAD's Autodesk.AutoCAD.Colors namespace (acdbmgd): ACI/true colours.
Namespace Autodesk.AutoCAD.Colors

    Public Enum ColorMethod
        ByAci = 195
        ByBlock = 193
        ByColor = 194
        ByLayer = 192
        ByPen = 196
        Foreground = 197
        LayerOff = 198
        LayerFrozen = 199
        None = 200
    End Enum

    Public NotInheritable Class Color
        Private Sub New(method As ColorMethod, index As Short, r As Byte, g As Byte, b As Byte)
            ColorMethod = method : ColorIndex = index : Red = r : Green = g : Blue = b
        End Sub
        Public ReadOnly Property ColorMethod As ColorMethod
        Public ReadOnly Property ColorIndex As Short
        Public ReadOnly Property Red As Byte
        Public ReadOnly Property Green As Byte
        Public ReadOnly Property Blue As Byte
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return ColorMethod = ColorMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByBlock As Boolean
            Get
                Return ColorMethod = ColorMethod.ByBlock
            End Get
        End Property
        Public ReadOnly Property IsByAci As Boolean
            Get
                Return ColorMethod = ColorMethod.ByAci
            End Get
        End Property
        Public ReadOnly Property ColorValue As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(Red, Green, Blue)
            End Get
        End Property
        Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
            Select Case method
                Case ColorMethod.ByLayer : Return New Color(method, 256, 255, 255, 255)
                Case ColorMethod.ByBlock : Return New Color(method, 0, 255, 255, 255)
            End Select
            Dim rgb = AciToRgb(index)
            Return New Color(method, index, rgb.R, rgb.G, rgb.B)
        End Function
        Public Shared Function FromRgb(r As Byte, g As Byte, b As Byte) As Color
            Return New Color(ColorMethod.ByColor, 0, r, g, b)
        End Function
        Public Shared Function FromColor(c As System.Drawing.Color) As Color
            Return FromRgb(c.R, c.G, c.B)
        End Function
        ''' <summary>
        ''' Only indices 1 to 6, 8 and 9 get their AutoCAD colour. Index 7 and every other index, 10
        ''' to 255 included, come out white (255,255,255), so ColorValue of such an ACI colour
        ''' differs from AutoCAD's.
        ''' </summary>
        Friend Shared Function AciToRgb(index As Integer) As System.Drawing.Color
            Select Case index
                Case 1 : Return System.Drawing.Color.FromArgb(255, 0, 0)
                Case 2 : Return System.Drawing.Color.FromArgb(255, 255, 0)
                Case 3 : Return System.Drawing.Color.FromArgb(0, 255, 0)
                Case 4 : Return System.Drawing.Color.FromArgb(0, 255, 255)
                Case 5 : Return System.Drawing.Color.FromArgb(0, 0, 255)
                Case 6 : Return System.Drawing.Color.FromArgb(255, 0, 255)
                Case 8 : Return System.Drawing.Color.FromArgb(128, 128, 128)
                Case 9 : Return System.Drawing.Color.FromArgb(192, 192, 192)
                Case Else : Return System.Drawing.Color.FromArgb(255, 255, 255)
            End Select
        End Function
        ''' <summary>The text the stand-in's drawing format uses: BYLAYER, BYBLOCK, an index, or r,g,b.</summary>
        Public Overrides Function ToString() As String
            Select Case ColorMethod
                Case ColorMethod.ByLayer : Return "BYLAYER"
                Case ColorMethod.ByBlock : Return "BYBLOCK"
                Case ColorMethod.ByColor : Return Red & "," & Green & "," & Blue
                Case Else : Return ColorIndex.ToString()
            End Select
        End Function
        Friend Shared Function Parse(s As String) As Color
            If String.Equals(s, "BYLAYER", StringComparison.OrdinalIgnoreCase) Then Return FromColorIndex(ColorMethod.ByLayer, 256)
            If String.Equals(s, "BYBLOCK", StringComparison.OrdinalIgnoreCase) Then Return FromColorIndex(ColorMethod.ByBlock, 0)
            Dim p = s.Split(","c)
            If p.Length = 3 Then Return FromRgb(CByte(p(0)), CByte(p(1)), CByte(p(2)))
            Return FromColorIndex(ColorMethod.ByAci, CShort(s))
        End Function
    End Class

    Public Structure EntityColor
        Private ReadOnly _r, _g, _b As Byte
        Private ReadOnly _set As Boolean
        Public Sub New(red As Byte, green As Byte, blue As Byte)
            _r = red : _g = green : _b = blue : _set = True
        End Sub
        Public ReadOnly Property Red As Byte
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property Green As Byte
            Get
                Return _g
            End Get
        End Property
        Public ReadOnly Property Blue As Byte
            Get
                Return _b
            End Get
        End Property
        Public ReadOnly Property ColorMethod As ColorMethod
            Get
                Return If(_set, ColorMethod.ByColor, ColorMethod.ByLayer)
            End Get
        End Property
    End Structure

End Namespace
