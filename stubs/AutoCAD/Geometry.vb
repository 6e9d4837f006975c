' Stand-in for AutoCAD's Autodesk.AutoCAD.Geometry namespace (acdbmgd): points, vectors, scales,
' 4x4 matrices (row-major, as Matrix3d.ToArray gives them) and the math the suite calls.
Imports System.Globalization

Namespace Autodesk.AutoCAD.Geometry

    Friend Module Fmt
        Public Function N(d As Double) As String
            Return d.ToString("R", CultureInfo.InvariantCulture)
        End Function
    End Module

    Public Class Tolerance
        Public Shared ReadOnly Property [Global] As New Tolerance()
        Public ReadOnly Property EqualPoint As Double = 0.0000000001
        Public ReadOnly Property EqualVector As Double = 0.000000000001
    End Class

    Public Structure Point3d
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public ReadOnly Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Sub New(xyz As Double())
            Me.New(xyz(0), xyz(1), xyz(2))
        End Sub
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return If(i = 0, X, If(i = 1, Y, Z))
            End Get
        End Property
        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(X, Y, Z, 1)
        End Function
        Public Function Add(v As Vector3d) As Point3d
            Return New Point3d(X + v.X, Y + v.Y, Z + v.Z)
        End Function
        Public Function Subtract(v As Vector3d) As Point3d
            Return New Point3d(X - v.X, Y - v.Y, Z - v.Z)
        End Function
        Public Function GetVectorTo(p As Point3d) As Vector3d
            Return New Vector3d(p.X - X, p.Y - Y, p.Z - Z)
        End Function
        Public Function DistanceTo(p As Point3d) As Double
            Return GetVectorTo(p).Length
        End Function
        Public Function GetAsVector() As Vector3d
            Return New Vector3d(X, Y, Z)
        End Function
        Public Function IsEqualTo(p As Point3d) As Boolean
            Return DistanceTo(p) <= Tolerance.[Global].EqualPoint
        End Function
        Public Function IsEqualTo(p As Point3d, t As Tolerance) As Boolean
            Return DistanceTo(p) <= t.EqualPoint
        End Function
        Public Function ToArray() As Double()
            Return {X, Y, Z}
        End Function
        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return p.Add(v)
        End Operator
        Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
            Return p.Subtract(v)
        End Operator
        Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
            Return b.GetVectorTo(a)
        End Operator
        Public Shared Operator *(m As Matrix3d, p As Point3d) As Point3d
            Return p.TransformBy(m)
        End Operator
        ''' <summary>
        ''' Compares coordinates exactly, so points that differ by rounding are unequal here;
        ''' AutoCAD's equality operator compares through IsEqualTo with Tolerance.Global.
        ''' </summary>
        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator
        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a = b
        End Operator
        Public Overrides Function ToString() As String
            Return "(" & N(X) & "," & N(Y) & "," & N(Z) & ")"
        End Function
    End Structure

    Public Structure Point2d
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Shared ReadOnly Property Origin As Point2d
            Get
                Return New Point2d(0, 0)
            End Get
        End Property
        Public Function GetDistanceTo(p As Point2d) As Double
            Return Math.Sqrt((p.X - X) ^ 2 + (p.Y - Y) ^ 2)
        End Function
        Public Overrides Function ToString() As String
            Return "(" & N(X) & "," & N(Y) & ")"
        End Function
    End Structure

    Public Structure Vector2d
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Overrides Function ToString() As String
            Return "(" & N(X) & "," & N(Y) & ")"
        End Function
    End Structure

    Public Structure Vector3d
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public ReadOnly Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Shared ReadOnly Property XAxis As Vector3d
            Get
                Return New Vector3d(1, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector3d
            Get
                Return New Vector3d(0, 1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property ZAxis As Vector3d
            Get
                Return New Vector3d(0, 0, 1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
        Public Function GetNormal() As Vector3d
            Dim l = Length
            If l = 0 Then Return Me
            Return New Vector3d(X / l, Y / l, Z / l)
        End Function
        Public Function MultiplyBy(f As Double) As Vector3d
            Return New Vector3d(X * f, Y * f, Z * f)
        End Function
        Public Function Negate() As Vector3d
            Return New Vector3d(-X, -Y, -Z)
        End Function
        Public Function Add(v As Vector3d) As Vector3d
            Return New Vector3d(X + v.X, Y + v.Y, Z + v.Z)
        End Function
        Public Function Subtract(v As Vector3d) As Vector3d
            Return New Vector3d(X - v.X, Y - v.Y, Z - v.Z)
        End Function
        Public Function DotProduct(v As Vector3d) As Double
            Return X * v.X + Y * v.Y + Z * v.Z
        End Function
        Public Function CrossProduct(v As Vector3d) As Vector3d
            Return New Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
        End Function
        Public Function GetAngleTo(v As Vector3d) As Double
            Dim d = Length * v.Length
            If d = 0 Then Return 0
            Return Math.Acos(Math.Max(-1, Math.Min(1, DotProduct(v) / d)))
        End Function
        Public Function TransformBy(m As Matrix3d) As Vector3d
            Dim p = m.Apply(X, Y, Z, 0)
            Return New Vector3d(p.X, p.Y, p.Z)
        End Function
        Public Function ToArray() As Double()
            Return {X, Y, Z}
        End Function
        Public Shared Operator +(a As Vector3d, b As Vector3d) As Vector3d
            Return a.Add(b)
        End Operator
        Public Shared Operator -(a As Vector3d, b As Vector3d) As Vector3d
            Return a.Subtract(b)
        End Operator
        Public Shared Operator -(a As Vector3d) As Vector3d
            Return a.Negate()
        End Operator
        Public Shared Operator *(a As Vector3d, f As Double) As Vector3d
            Return a.MultiplyBy(f)
        End Operator
        Public Shared Operator *(f As Double, a As Vector3d) As Vector3d
            Return a.MultiplyBy(f)
        End Operator
        ''' <summary>
        ''' Exact comparison here as well, whereas AutoCAD's Vector3d equality operator applies the
        ''' global tolerance.
        ''' </summary>
        Public Shared Operator =(a As Vector3d, b As Vector3d) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator
        Public Shared Operator <>(a As Vector3d, b As Vector3d) As Boolean
            Return Not a = b
        End Operator
        Public Overrides Function ToString() As String
            Return "(" & N(X) & "," & N(Y) & "," & N(Z) & ")"
        End Function
    End Structure

    Public Structure Scale3d
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public ReadOnly Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Sub New(f As Double)
            Me.New(f, f, f)
        End Sub
        Public Overrides Function ToString() As String
            Return "(" & N(X) & "," & N(Y) & "," & N(Z) & ")"
        End Function
    End Structure

    Public Structure CoordinateSystem3d
        Public ReadOnly Origin As Point3d
        Public ReadOnly Xaxis As Vector3d
        Public ReadOnly Yaxis As Vector3d
        Public ReadOnly Zaxis As Vector3d
        Public Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            Me.Origin = origin : Me.Xaxis = xAxis : Me.Yaxis = yAxis
            Me.Zaxis = xAxis.CrossProduct(yAxis)
        End Sub
        Friend Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d, zAxis As Vector3d)
            Me.Origin = origin : Me.Xaxis = xAxis : Me.Yaxis = yAxis : Me.Zaxis = zAxis
        End Sub
    End Structure

    Public Class Line3d
        Public Sub New(p1 As Point3d, p2 As Point3d)
            StartPoint = p1 : EndPoint = p2
        End Sub
        Public ReadOnly Property StartPoint As Point3d
        Public ReadOnly Property EndPoint As Point3d
    End Class

    Public Class Plane
        Public Sub New()
            Me.New(Point3d.Origin, Vector3d.ZAxis)
        End Sub
        Public Sub New(origin As Point3d, normal As Vector3d)
            Me.PointOnPlane = origin : Me.Normal = normal.GetNormal()
        End Sub
        Public ReadOnly Property PointOnPlane As Point3d
        Public ReadOnly Property Normal As Vector3d
    End Class

    Public Class Point3dCollection
        Inherits System.Collections.ObjectModel.Collection(Of Point3d)
        Public Sub New()
        End Sub
        Public Sub New(points As Point3d())
            For Each p In points
                Add(p)
            Next
        End Sub
        Public Function ToArray() As Point3d()
            Return Me.Items.ToArray()
        End Function
    End Class

    ''' <summary>A 4x4 transform, row-major (ToArray gives the 16 values row by row; translation in
    ''' elements 3, 7 and 11).</summary>
    Public Structure Matrix3d
        Private ReadOnly _m As Double()   ' Nothing = identity (the default value of the structure)

        Public Sub New(values As Double())
            If values Is Nothing OrElse values.Length <> 16 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            _m = CType(values.Clone(), Double())
        End Sub

        Private ReadOnly Property M As Double()
            Get
                If _m Is Nothing Then Return {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1}
                Return _m
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Double
            Get
                Return M(row * 4 + column)
            End Get
        End Property
        Public Function ElementAt(row As Integer, column As Integer) As Double
            Return M(row * 4 + column)
        End Function

        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d({1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1})
            End Get
        End Property

        Public Function ToArray() As Double()
            Return CType(M.Clone(), Double())
        End Function

        Friend Function Apply(x As Double, y As Double, z As Double, w As Double) As Point3d
            Dim a = M
            Return New Point3d(a(0) * x + a(1) * y + a(2) * z + a(3) * w,
                               a(4) * x + a(5) * y + a(6) * z + a(7) * w,
                               a(8) * x + a(9) * y + a(10) * z + a(11) * w)
        End Function

        Public Shared Function Multiply(a As Matrix3d, b As Matrix3d) As Matrix3d
            Dim x = a.M, y = b.M
            Dim r(15) As Double
            For i = 0 To 3
                For j = 0 To 3
                    Dim s As Double = 0
                    For k = 0 To 3
                        s += x(i * 4 + k) * y(k * 4 + j)
                    Next
                    r(i * 4 + j) = s
                Next
            Next
            Return New Matrix3d(r)
        End Function
        Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
            Return Multiply(a, b)
        End Operator

        ''' <summary>Me = leftSide * Me (the given transform applied after this one).</summary>
        Public Function PreMultiplyBy(leftSide As Matrix3d) As Matrix3d
            Return Multiply(leftSide, Me)
        End Function
        Public Function PostMultiplyBy(rightSide As Matrix3d) As Matrix3d
            Return Multiply(Me, rightSide)
        End Function

        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Return New Matrix3d({1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z, 0, 0, 0, 1})
        End Function
        Public Shared Function Scaling(f As Double, center As Point3d) As Matrix3d
            Return New Matrix3d({f, 0, 0, center.X * (1 - f), 0, f, 0, center.Y * (1 - f), 0, 0, f, center.Z * (1 - f), 0, 0, 0, 1})
        End Function
        Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
            Dim u = axis.GetNormal()
            Dim c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim r As Double() = {
                t * u.X * u.X + c, t * u.X * u.Y - s * u.Z, t * u.X * u.Z + s * u.Y, 0,
                t * u.X * u.Y + s * u.Z, t * u.Y * u.Y + c, t * u.Y * u.Z - s * u.X, 0,
                t * u.X * u.Z - s * u.Y, t * u.Y * u.Z + s * u.X, t * u.Z * u.Z + c, 0,
                0, 0, 0, 1}
            Return Displacement(center.GetAsVector()) * New Matrix3d(r) * Displacement(center.GetAsVector().Negate())
        End Function
        ''' <summary>Mirror through a line (a half turn about it), as AutoCAD's Mirroring(Line3d).</summary>
        Public Shared Function Mirroring(line As Line3d) As Matrix3d
            Return Rotation(Math.PI, line.StartPoint.GetVectorTo(line.EndPoint), line.StartPoint)
        End Function
        ''' <summary>Point reflection through a point.</summary>
        Public Shared Function Mirroring(p As Point3d) As Matrix3d
            Return Scaling(-1, p)
        End Function
        Public Shared Function Mirroring(pl As Plane) As Matrix3d
            Dim n = pl.Normal
            Dim d = -n.DotProduct(pl.PointOnPlane.GetAsVector())
            Return New Matrix3d({1 - 2 * n.X * n.X, -2 * n.X * n.Y, -2 * n.X * n.Z, -2 * n.X * d,
                                 -2 * n.X * n.Y, 1 - 2 * n.Y * n.Y, -2 * n.Y * n.Z, -2 * n.Y * d,
                                 -2 * n.X * n.Z, -2 * n.Y * n.Z, 1 - 2 * n.Z * n.Z, -2 * n.Z * d,
                                 0, 0, 0, 1})
        End Function

        Public ReadOnly Property CoordinateSystem3d As CoordinateSystem3d
            Get
                Dim a = M
                Return New CoordinateSystem3d(New Point3d(a(3), a(7), a(11)), New Vector3d(a(0), a(4), a(8)),
                                              New Vector3d(a(1), a(5), a(9)), New Vector3d(a(2), a(6), a(10)))
            End Get
        End Property
        Public ReadOnly Property Translation As Vector3d
            Get
                Dim a = M
                Return New Vector3d(a(3), a(7), a(11))
            End Get
        End Property
        Public Function GetScale() As Double
            Return CoordinateSystem3d.Xaxis.Length
        End Function

        Public Function Inverse() As Matrix3d
            Dim a = M
            Dim inv(15) As Double
            inv(0) = a(5) * a(10) * a(15) - a(5) * a(11) * a(14) - a(9) * a(6) * a(15) + a(9) * a(7) * a(14) + a(13) * a(6) * a(11) - a(13) * a(7) * a(10)
            inv(4) = -a(4) * a(10) * a(15) + a(4) * a(11) * a(14) + a(8) * a(6) * a(15) - a(8) * a(7) * a(14) - a(12) * a(6) * a(11) + a(12) * a(7) * a(10)
            inv(8) = a(4) * a(9) * a(15) - a(4) * a(11) * a(13) - a(8) * a(5) * a(15) + a(8) * a(7) * a(13) + a(12) * a(5) * a(11) - a(12) * a(7) * a(9)
            inv(12) = -a(4) * a(9) * a(14) + a(4) * a(10) * a(13) + a(8) * a(5) * a(14) - a(8) * a(6) * a(13) - a(12) * a(5) * a(10) + a(12) * a(6) * a(9)
            inv(1) = -a(1) * a(10) * a(15) + a(1) * a(11) * a(14) + a(9) * a(2) * a(15) - a(9) * a(3) * a(14) - a(13) * a(2) * a(11) + a(13) * a(3) * a(10)
            inv(5) = a(0) * a(10) * a(15) - a(0) * a(11) * a(14) - a(8) * a(2) * a(15) + a(8) * a(3) * a(14) + a(12) * a(2) * a(11) - a(12) * a(3) * a(10)
            inv(9) = -a(0) * a(9) * a(15) + a(0) * a(11) * a(13) + a(8) * a(1) * a(15) - a(8) * a(3) * a(13) - a(12) * a(1) * a(11) + a(12) * a(3) * a(9)
            inv(13) = a(0) * a(9) * a(14) - a(0) * a(10) * a(13) - a(8) * a(1) * a(14) + a(8) * a(2) * a(13) + a(12) * a(1) * a(10) - a(12) * a(2) * a(9)
            inv(2) = a(1) * a(6) * a(15) - a(1) * a(7) * a(14) - a(5) * a(2) * a(15) + a(5) * a(3) * a(14) + a(13) * a(2) * a(7) - a(13) * a(3) * a(6)
            inv(6) = -a(0) * a(6) * a(15) + a(0) * a(7) * a(14) + a(4) * a(2) * a(15) - a(4) * a(3) * a(14) - a(12) * a(2) * a(7) + a(12) * a(3) * a(6)
            inv(10) = a(0) * a(5) * a(15) - a(0) * a(7) * a(13) - a(4) * a(1) * a(15) + a(4) * a(3) * a(13) + a(12) * a(1) * a(7) - a(12) * a(3) * a(5)
            inv(14) = -a(0) * a(5) * a(14) + a(0) * a(6) * a(13) + a(4) * a(1) * a(14) - a(4) * a(2) * a(13) - a(12) * a(1) * a(6) + a(12) * a(2) * a(5)
            inv(3) = -a(1) * a(6) * a(11) + a(1) * a(7) * a(10) + a(5) * a(2) * a(11) - a(5) * a(3) * a(10) - a(9) * a(2) * a(7) + a(9) * a(3) * a(6)
            inv(7) = a(0) * a(6) * a(11) - a(0) * a(7) * a(10) - a(4) * a(2) * a(11) + a(4) * a(3) * a(10) + a(8) * a(2) * a(7) - a(8) * a(3) * a(6)
            inv(11) = -a(0) * a(5) * a(11) + a(0) * a(7) * a(9) + a(4) * a(1) * a(11) - a(4) * a(3) * a(9) - a(8) * a(1) * a(7) + a(8) * a(3) * a(5)
            inv(15) = a(0) * a(5) * a(10) - a(0) * a(6) * a(9) - a(4) * a(1) * a(10) + a(4) * a(2) * a(9) + a(8) * a(1) * a(6) - a(8) * a(2) * a(5)
            Dim det = a(0) * inv(0) + a(1) * inv(4) + a(2) * inv(8) + a(3) * inv(12)
            If det = 0 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput, "eSingularMatrix")
            For i = 0 To 15
                inv(i) /= det
            Next
            Return New Matrix3d(inv)
        End Function

        Public Function IsEqualTo(other As Matrix3d) As Boolean
            Dim a = M, b = other.M
            For i = 0 To 15
                If Math.Abs(a(i) - b(i)) > 0.000000001 Then Return False
            Next
            Return True
        End Function

        Public Overrides Function ToString() As String
            Dim a = M
            Dim rows As New List(Of String)
            For i = 0 To 3
                rows.Add("(" & N(a(i * 4)) & "," & N(a(i * 4 + 1)) & "," & N(a(i * 4 + 2)) & "," & N(a(i * 4 + 3)) & ")")
            Next
            Return "(" & String.Join(",", rows) & ")"
        End Function
    End Structure

End Namespace
