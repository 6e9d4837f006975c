' Stand-in for AutoCAD's Autodesk.AutoCAD.DatabaseServices objects (acdbmgd): entities (block
' references with attributes, Solid3d, Face, DBText, polylines), symbol tables and records
' (blocks, layers, reg apps, UCS, viewports, views), dictionaries, groups and materials.
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum AttachmentPoint
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        MiddleLeft = 4
        MiddleCenter = 5
        MiddleRight = 6
        BottomLeft = 7
        BottomCenter = 8
        BottomRight = 9
        BaseLeft = 10
        BaseCenter = 11
        BaseRight = 12
        BaseAlign = 13
        BaseMid = 16
        BaseFit = 19
    End Enum
    Public Enum TextHorizontalMode
        TextLeft = 0
        TextCenter = 1
        TextRight = 2
        TextAlign = 3
        TextMid = 4
        TextFit = 5
    End Enum
    Public Enum TextVerticalMode
        TextBase = 0
        TextBottom = 1
        TextVerticalMid = 2
        TextTop = 3
    End Enum
    Public Enum Poly3dType
        SimplePoly = 0
        QuadSplinePoly = 1
        CubicSplinePoly = 2
    End Enum
    Public Enum Intersect
        OnBothOperands = 0
        ExtendThis = 1
        ExtendArgument = 2
        ExtendBoth = 3
    End Enum
    Public Enum SweepOptionsAlignOption
        NoAlignment = 0
        AlignSweepEntityToPath = 1
        TranslateSweepEntityToPath = 2
        TranslatePathToSweepEntity = 3
    End Enum

    ' ================================ entities ================================

    Public MustInherit Class Entity
        Inherits DBObject
        Friend LayerName As String = "0"
        Friend ColorValue As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
        Friend MaterialName As String = "ByLayer"
        Friend MapperValue As Mapper
        Friend VisibleValue As Boolean = True
        Friend LinetypeName As String = "ByLayer"

        ''' <summary>The layer name. A database entity can only be put on a layer of its database (eKeyNotFound).</summary>
        Public Property Layer As String
            Get
                Return LayerName
            End Get
            Set(value As String)
                WriteCheck()
                If DbInternal IsNot Nothing AndAlso Not DbInternal.LayerTableInternal.Has(value) Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
                If DbInternal IsNot Nothing Then value = CType(DbInternal.LayerTableInternal(value).Obj, LayerTableRecord).Name
                LayerName = value
            End Set
        End Property
        Public Property LayerId As ObjectId
            Get
                If DbInternal Is Nothing OrElse Not DbInternal.LayerTableInternal.Has(LayerName) Then Return ObjectId.Null
                Return DbInternal.LayerTableInternal(LayerName)
            End Get
            Set(value As ObjectId)
                Layer = CType(value.Obj, LayerTableRecord).Name
            End Set
        End Property
        Public Property Color As Color
            Get
                Return ColorValue
            End Get
            Set(value As Color)
                WriteCheck()
                ColorValue = value
            End Set
        End Property
        Public Property ColorIndex As Integer
            Get
                Return ColorValue.ColorIndex
            End Get
            Set(value As Integer)
                WriteCheck()
                ColorValue = If(value = 256, Color.FromColorIndex(ColorMethod.ByLayer, 256),
                                If(value = 0, Color.FromColorIndex(ColorMethod.ByBlock, 0), Color.FromColorIndex(ColorMethod.ByAci, CShort(value))))
            End Set
        End Property
        ''' <summary>The material name ("ByLayer", "ByBlock", "Global" or one of the material dictionary; eKeyNotFound otherwise).</summary>
        Public Property Material As String
            Get
                Return MaterialName
            End Get
            Set(value As String)
                WriteCheck()
                If DbInternal IsNot Nothing AndAlso Not DbInternal.MaterialDictInternal.Contains(value) Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
                MaterialName = value
            End Set
        End Property
        Public Property MaterialId As ObjectId
            Get
                If DbInternal Is Nothing OrElse Not DbInternal.MaterialDictInternal.Contains(MaterialName) Then Return ObjectId.Null
                Return DbInternal.MaterialDictInternal.GetAt(MaterialName)
            End Get
            Set(value As ObjectId)
                WriteCheck()
                Dim m = TryCast(value.Obj, Material)
                If m Is Nothing Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
                MaterialName = m.Name
            End Set
        End Property
        Public Property MaterialMapper As Mapper
            Get
                Return MapperValue
            End Get
            Set(value As Mapper)
                WriteCheck()
                MapperValue = value
            End Set
        End Property
        Public Property Linetype As String
            Get
                Return LinetypeName
            End Get
            Set(value As String)
                WriteCheck()
                LinetypeName = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return VisibleValue
            End Get
            Set(value As Boolean)
                WriteCheck()
                VisibleValue = value
            End Set
        End Property
        Public Sub SetDatabaseDefaults()
            SetDatabaseDefaults(If(DbInternal, ApplicationServices.Core.Application.WorkingDatabaseInternal))
        End Sub
        Public Sub SetDatabaseDefaults(db As Database)
            WriteCheck()
            LayerName = If(db Is Nothing, "0", db.CurrentLayerName)
            ColorValue = Color.FromColorIndex(ColorMethod.ByLayer, 256)
            MaterialName = "ByLayer"
            LinetypeName = "ByLayer"
        End Sub
        ''' <summary>The box around the entity in world coordinates, or Nothing when it has no geometry.</summary>
        Public Overridable ReadOnly Property Bounds As Extents3d?
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim b = Bounds
                If Not b.HasValue Then Throw New Runtime.Exception(ErrorStatus.NullExtents)
                Return b.Value
            End Get
        End Property
        Public Overridable ReadOnly Property Ecs As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
        Public Sub TransformBy(transform As Matrix3d)
            WriteCheck()
            Me.Transform(transform)
        End Sub
        Friend MustOverride Sub Transform(m As Matrix3d)
        ''' <summary>
        ''' Draw, Highlight and Unhighlight do nothing in this stub. In AutoCAD they draw the
        ''' entity's graphics or highlight and unhighlight it on screen.
        ''' </summary>
        Public Sub Draw()
        End Sub
        Public Sub Highlight()
        End Sub
        Public Sub Unhighlight()
        End Sub
        ''' <summary>
        ''' This stub ignores setModified and records nothing. In AutoCAD the call marks the
        ''' entity's graphics as changed so the display regenerates them.
        ''' </summary>
        Public Sub RecordGraphicsModified(setModified As Boolean)
        End Sub
    End Class

    Public MustInherit Class Curve
        Inherits Entity
        Public Overridable ReadOnly Property StartPoint As Point3d
            Get
                Return Point3d.Origin
            End Get
        End Property
        Public Overridable ReadOnly Property EndPoint As Point3d
            Get
                Return Point3d.Origin
            End Get
        End Property
        Public Overridable ReadOnly Property Closed As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    Public Class Line
        Inherits Curve
        Friend P1, P2 As Point3d
        Public Sub New()
        End Sub
        Public Sub New(pointer1 As Point3d, pointer2 As Point3d)
            P1 = pointer1 : P2 = pointer2
        End Sub
        Public Overloads Property StartPoint As Point3d
            Get
                Return P1
            End Get
            Set(value As Point3d)
                WriteCheck() : P1 = value
            End Set
        End Property
        Public Overloads Property EndPoint As Point3d
            Get
                Return P2
            End Get
            Set(value As Point3d)
                WriteCheck() : P2 = value
            End Set
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return P1.DistanceTo(P2)
            End Get
        End Property
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                Return Extents3d.FromPoints({P1, P2})
            End Get
        End Property
        Friend Overrides Sub Transform(m As Matrix3d)
            P1 = P1.TransformBy(m) : P2 = P2.TransformBy(m)
        End Sub
    End Class

    ''' <summary>A lightweight polyline: 2D vertices at an elevation.</summary>
    Public Class Polyline
        Inherits Curve
        Friend Vertices As New List(Of Point2d)
        Friend Bulges As New List(Of Double)
        Friend ClosedValue As Boolean
        Friend ElevationValue As Double
        Public Sub New()
        End Sub
        Public Sub New(vertices As Integer)
        End Sub
        Public ReadOnly Property NumberOfVertices As Integer
            Get
                Return Vertices.Count
            End Get
        End Property
        Public Function GetPoint2dAt(index As Integer) As Point2d
            Return Vertices(index)
        End Function
        Public Function GetPoint3dAt(index As Integer) As Point3d
            Return New Point3d(Vertices(index).X, Vertices(index).Y, ElevationValue)
        End Function
        Public Function GetBulgeAt(index As Integer) As Double
            Return Bulges(index)
        End Function
        Public Overloads Property Closed As Boolean
            Get
                Return ClosedValue
            End Get
            Set(value As Boolean)
                WriteCheck() : ClosedValue = value
            End Set
        End Property
        Public Property Elevation As Double
            Get
                Return ElevationValue
            End Get
            Set(value As Double)
                WriteCheck() : ElevationValue = value
            End Set
        End Property
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return If(Vertices.Count = 0, Point3d.Origin, GetPoint3dAt(0))
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return If(Vertices.Count = 0, Point3d.Origin, GetPoint3dAt(Vertices.Count - 1))
            End Get
        End Property
        ''' <summary>
        ''' Every segment is measured as a straight chord, and the Bulges list is never read.
        ''' AutoCAD measures a segment with a nonzero bulge along its arc. Take vertices (0,0) and
        ''' (2,0) with bulge 1 on the first: this gives 2, while AutoCAD gives the half-circle
        ''' length of about 3.14.
        ''' </summary>
        Public ReadOnly Property Length As Double
            Get
                Dim l As Double = 0
                For i = 1 To Vertices.Count - 1
                    l += Vertices(i - 1).GetDistanceTo(Vertices(i))
                Next
                If ClosedValue AndAlso Vertices.Count > 1 Then l += Vertices(Vertices.Count - 1).GetDistanceTo(Vertices(0))
                Return l
            End Get
        End Property
        ''' <summary>
        ''' The box spans the vertices only. AutoCAD's extents also take in any bulge arc that bows
        ''' out past its end vertices.
        ''' </summary>
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                If Vertices.Count = 0 Then Return Nothing
                Return Extents3d.FromPoints(Enumerable.Range(0, Vertices.Count).Select(Function(i) GetPoint3dAt(i)))
            End Get
        End Property
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim pts = Enumerable.Range(0, Vertices.Count).Select(Function(i) GetPoint3dAt(i).TransformBy(m)).ToList()
            Vertices = pts.Select(Function(p) New Point2d(p.X, p.Y)).ToList()
            If pts.Count > 0 Then ElevationValue = pts(0).Z
        End Sub
    End Class

    Public Class Polyline3d
        Inherits Curve
        Friend Points As New List(Of Point3d)
        Friend ClosedValue As Boolean
        Friend PolyType As Poly3dType
        Public Sub New()
        End Sub
        Public Sub New(type As Poly3dType, vertices As Point3dCollection, closed As Boolean)
            PolyType = type : ClosedValue = closed
            If vertices IsNot Nothing Then Points.AddRange(vertices)
        End Sub
        Public Overloads Property Closed As Boolean
            Get
                Return ClosedValue
            End Get
            Set(value As Boolean)
                WriteCheck() : ClosedValue = value
            End Set
        End Property
        Public ReadOnly Property PolyType3d As Poly3dType
            Get
                Return PolyType
            End Get
        End Property
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return If(Points.Count = 0, Point3d.Origin, Points(0))
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return If(Points.Count = 0, Point3d.Origin, Points(Points.Count - 1))
            End Get
        End Property
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                If Points.Count = 0 Then Return Nothing
                Return Extents3d.FromPoints(Points)
            End Get
        End Property
        Friend Overrides Sub Transform(m As Matrix3d)
            Points = Points.Select(Function(p) p.TransformBy(m)).ToList()
        End Sub
    End Class

    Public Class SweepOptions
        Friend Sub New(b As SweepOptionsBuilder)
            Align = b.Align : AlignStart = b.AlignStart : Bank = b.Bank : BasePoint = b.BasePoint
        End Sub
        Public ReadOnly Property Align As SweepOptionsAlignOption
        Public ReadOnly Property AlignStart As Boolean
        Public ReadOnly Property Bank As Boolean
        Public ReadOnly Property BasePoint As Point3d
    End Class

    Public Class SweepOptionsBuilder
        Public Property Align As SweepOptionsAlignOption
        Public Property AlignStart As Boolean
        Public Property Bank As Boolean
        Public Property BasePoint As Point3d
        Public Property ScaleFactor As Double = 1
        Public Property TwistAngle As Double
        ''' <summary>
        ''' ScaleFactor and TwistAngle are set on the builder but never copied into the SweepOptions
        ''' built here. AutoCAD's SweepOptions carries both.
        ''' </summary>
        Public Function ToSweepOptions() As SweepOptions
            Return New SweepOptions(Me)
        End Function
    End Class

    ''' <summary>A 3D solid kept as its bounding box (no modelling kernel).</summary>
    Public Class Solid3d
        Inherits Entity
        Friend HasBody As Boolean
        Friend MinPt, MaxPt As Point3d
        Public Sub New()
        End Sub
        ''' <summary>Records the sweep as a box: the path's extents grown by the profile's size.</summary>
        Public Sub CreateSweptSolid(sweepEntity As Entity, pathEntity As Entity, sweepOptions As SweepOptions)
            ' The sweep options are ignored, and the box depends only on the two extents. AutoCAD
            ' uses alignment, bank, scale and twist to shape the swept solid.
            WriteCheck()
            Dim pb = pathEntity.Bounds, sb = sweepEntity.Bounds
            If Not pb.HasValue OrElse Not sb.HasValue Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Dim s = sb.Value
            Dim r = Math.Max(s.MaxPoint.X - s.MinPoint.X, Math.Max(s.MaxPoint.Y - s.MinPoint.Y, s.MaxPoint.Z - s.MinPoint.Z)) / 2
            HasBody = True
            MinPt = New Point3d(pb.Value.MinPoint.X - r, pb.Value.MinPoint.Y - r, pb.Value.MinPoint.Z - r)
            MaxPt = New Point3d(pb.Value.MaxPoint.X + r, pb.Value.MaxPoint.Y + r, pb.Value.MaxPoint.Z + r)
        End Sub
        Friend Sub SetBox(min As Point3d, max As Point3d)
            HasBody = True : MinPt = min : MaxPt = max
        End Sub
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                If Not HasBody Then Return Nothing
                Return New Extents3d(MinPt, MaxPt)
            End Get
        End Property
        ''' <summary>
        ''' The solid is kept only as an axis-aligned box, so a rotation stores the box around the
        ''' rotated box. A rotation followed by its inverse can leave a larger box than before. An
        ''' AutoCAD solid keeps its exact shape, so its extents return to what they were.
        ''' </summary>
        Friend Overrides Sub Transform(m As Matrix3d)
            If Not HasBody Then Return
            Dim e = New Extents3d(MinPt, MaxPt).Transformed(m)
            MinPt = e.MinPoint : MaxPt = e.MaxPoint
        End Sub
    End Class

    Public Class Face
        Inherits Entity
        Friend V As Point3d() = {Point3d.Origin, Point3d.Origin, Point3d.Origin, Point3d.Origin}
        Public Sub New()
        End Sub
        Public Sub New(pt0 As Point3d, pt1 As Point3d, pt2 As Point3d, pt3 As Point3d,
                       edge1Visibility As Boolean, edge2Visibility As Boolean, edge3Visibility As Boolean, edge4Visibility As Boolean)
            ' The four edge-visibility flags are ignored in this stub. In AutoCAD they decide
            ' which edges of the face are drawn.
            V = {pt0, pt1, pt2, pt3}
        End Sub
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                Return Extents3d.FromPoints(V)
            End Get
        End Property
        Friend Overrides Sub Transform(m As Matrix3d)
            V = V.Select(Function(p) p.TransformBy(m)).ToArray()
        End Sub
        Public Overrides Function Clone() As Object
            Dim c = CType(MyBase.Clone(), Face)
            c.V = CType(V.Clone(), Point3d())
            Return c
        End Function
    End Class

    Public Class DBText
        Inherits Entity
        Friend TextValue As String = ""
        Friend PositionValue As Point3d
        Friend AlignmentValue As Point3d
        Friend HeightValue As Double = 2.5
        Friend RotationValue As Double
        Friend JustifyValue As AttachmentPoint = AttachmentPoint.BaseLeft
        Friend WidthFactorValue As Double = 1
        Public Sub New()
        End Sub
        Public Property TextString As String
            Get
                Return TextValue
            End Get
            Set(value As String)
                WriteCheck() : TextValue = If(value, "")
            End Set
        End Property
        Public Property Position As Point3d
            Get
                Return PositionValue
            End Get
            Set(value As Point3d)
                WriteCheck() : PositionValue = value
            End Set
        End Property
        Public Property AlignmentPoint As Point3d
            Get
                Return AlignmentValue
            End Get
            Set(value As Point3d)
                WriteCheck() : AlignmentValue = value
            End Set
        End Property
        Public Property Height As Double
            Get
                Return HeightValue
            End Get
            Set(value As Double)
                WriteCheck() : HeightValue = value
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return RotationValue
            End Get
            Set(value As Double)
                WriteCheck() : RotationValue = value
            End Set
        End Property
        Public Property WidthFactor As Double
            Get
                Return WidthFactorValue
            End Get
            Set(value As Double)
                WriteCheck() : WidthFactorValue = value
            End Set
        End Property
        Public Property Justify As AttachmentPoint
            Get
                Return JustifyValue
            End Get
            Set(value As AttachmentPoint)
                WriteCheck() : JustifyValue = value
            End Set
        End Property
        ''' <summary>
        ''' HorizontalMode and VerticalMode are stored apart from Justify here, so setting one
        ''' leaves the others unchanged. In AutoCAD, setting Justify also sets both modes.
        ''' </summary>
        Public Property HorizontalMode As TextHorizontalMode
        Public Property VerticalMode As TextVerticalMode
        Public Property TextStyleId As ObjectId
        Public Property Oblique As Double
        Public Property Normal As Vector3d = Vector3d.ZAxis
        ''' <summary>
        ''' This stub's AdjustAlignment does nothing. In AutoCAD it recomputes the text's position
        ''' from its alignment point and justification.
        ''' </summary>
        Public Sub AdjustAlignment(db As Database)
        End Sub
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                ' The width is estimated as 0.8 × height × width factor per character, counting at
                ' least one character, instead of using font metrics as AutoCAD does.
                ' Justification is also ignored. For "AB" at height 2.5 and width factor 1, the
                ' box is 4 wide and 2.5 high, rotated about Position.
                Dim w = Math.Max(1, TextValue.Length) * HeightValue * WidthFactorValue * 0.8
                Dim a = Math.Cos(RotationValue), b = Math.Sin(RotationValue)
                Dim p = PositionValue
                Return Extents3d.FromPoints({p, New Point3d(p.X + w * a, p.Y + w * b, p.Z),
                                             New Point3d(p.X - HeightValue * b, p.Y + HeightValue * a, p.Z),
                                             New Point3d(p.X + w * a - HeightValue * b, p.Y + w * b + HeightValue * a, p.Z)})
            End Get
        End Property
        Friend Overrides Sub Transform(m As Matrix3d)
            PositionValue = PositionValue.TransformBy(m)
            AlignmentValue = AlignmentValue.TransformBy(m)
            Dim x = Vector3d.XAxis.TransformBy(m)
            Dim s = x.Length
            If s > 0 Then HeightValue *= s
            RotationValue += Math.Atan2(x.Y, x.X)
        End Sub
    End Class

    Public Class AttributeDefinition
        Inherits DBText
        Friend TagValue As String = ""
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, text As String, tag As String, prompt As String, style As ObjectId)
            ' The style argument is ignored here. AutoCAD's constructor uses it as the attribute's
            ' text style.
            PositionValue = position : TextValue = If(text, "") : TagValue = If(tag, "") : Me.Prompt = prompt
        End Sub
        Public Property Tag As String
            Get
                Return TagValue
            End Get
            Set(value As String)
                WriteCheck() : TagValue = If(value, "").ToUpperInvariant()
            End Set
        End Property
        Public Property Prompt As String
        Public Property Verifiable As Boolean
        Public Property Invisible As Boolean
        Public Property Constant As Boolean
        Public Property Preset As Boolean
        Public Property LockPositionInBlock As Boolean
    End Class

    Public Class AttributeReference
        Inherits DBText
        Friend TagValue As String = ""
        Public Sub New()
        End Sub
        Public Property Tag As String
            Get
                Return TagValue
            End Get
            Set(value As String)
                WriteCheck() : TagValue = If(value, "").ToUpperInvariant()
            End Set
        End Property
        Public Property Invisible As Boolean
        Public Property LockPositionInBlock As Boolean
        ''' <summary>Takes tag, text, layer and height from the definition, placed by the block's transform.</summary>
        Public Sub SetAttributeFromBlock(attDef As AttributeDefinition, blockTransform As Matrix3d)
            WriteCheck()
            TagValue = attDef.TagValue
            TextValue = attDef.TextValue
            LayerName = attDef.LayerName
            ColorValue = attDef.ColorValue
            HeightValue = attDef.HeightValue
            RotationValue = attDef.RotationValue
            JustifyValue = attDef.JustifyValue
            PositionValue = attDef.PositionValue
            AlignmentValue = attDef.AlignmentValue
            Invisible = attDef.Invisible
            Transform(blockTransform)
        End Sub
        Public Sub SetAttributeFromBlock(blockTransform As Matrix3d)
            WriteCheck()
            Transform(blockTransform)
        End Sub
    End Class

    ''' <summary>The attributes of a block reference: ObjectIds of AttributeReference.</summary>
    Public Class AttributeCollection
        Implements IEnumerable
        Private ReadOnly _owner As BlockReference
        Friend Sub New(owner As BlockReference)
            _owner = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _owner.Attributes.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ObjectId
            Get
                Return _owner.Attributes(index)
            End Get
        End Property
        Public Function AppendAttribute(attribute As AttributeReference) As ObjectId
            Return _owner.AppendAttributeInternal(attribute)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _owner.Attributes.Where(Function(a) Not a.IsErased).ToList().GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Friend BtrId As ObjectId
        Friend PositionValue As Point3d
        Friend RotationValue As Double
        Friend ScaleValue As New Scale3d(1, 1, 1)
        Friend Attributes As New List(Of ObjectId)
        Friend PendingAttributes As New List(Of AttributeReference)

        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            PositionValue = position : BtrId = blockTableRecord
        End Sub
        Public ReadOnly Property Name As String
            Get
                Dim b = TryCast(BtrId.Obj, BlockTableRecord)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        Public Property BlockTableRecord As ObjectId
            Get
                Return BtrId
            End Get
            Set(value As ObjectId)
                WriteCheck() : BtrId = value
            End Set
        End Property
        ''' <summary>
        ''' DynamicBlockTableRecord is always the block's own record here, and IsDynamicBlock is
        ''' always False. In AutoCAD, a reference to a dynamic block reports True and returns the
        ''' dynamic definition's record.
        ''' </summary>
        Public ReadOnly Property DynamicBlockTableRecord As ObjectId
            Get
                Return BtrId
            End Get
        End Property
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Return False
            End Get
        End Property
        Public Property Position As Point3d
            Get
                Return PositionValue
            End Get
            Set(value As Point3d)
                WriteCheck()
                Dim d = PositionValue.GetVectorTo(value)
                PositionValue = value
                MoveAttributes(Matrix3d.Displacement(d))
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return RotationValue
            End Get
            Set(value As Double)
                WriteCheck() : RotationValue = value
            End Set
        End Property
        Public Property ScaleFactors As Scale3d
            Get
                Return ScaleValue
            End Get
            Set(value As Scale3d)
                WriteCheck() : ScaleValue = value
            End Set
        End Property
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return New AttributeCollection(Me)
            End Get
        End Property
        Private Function BlockOrigin() As Point3d
            Dim b = TryCast(BtrId.Obj, BlockTableRecord)
            Return If(b Is Nothing, Point3d.Origin, b.OriginValue)
        End Function
        ''' <summary>Position * Rotation (about Z) * ScaleFactors * (minus the block's origin).</summary>
        Public Property BlockTransform As Matrix3d
            Get
                ' The transform turns only about the Z axis and never reads Normal. AutoCAD also
                ' orients the block by the reference's normal.
                Dim o = BlockOrigin()
                Return Matrix3d.Displacement(PositionValue.GetAsVector()) * Matrix3d.Rotation(RotationValue, Vector3d.ZAxis, Point3d.Origin) *
                       ScaleMatrix(ScaleValue.X, ScaleValue.Y, ScaleValue.Z) * Matrix3d.Displacement(o.GetAsVector().Negate())
            End Get
            Set(value As Matrix3d)
                WriteCheck()
                Decompose(value)
            End Set
        End Property
        Private Sub Decompose(m As Matrix3d)
            Dim cs = m.CoordinateSystem3d
            Dim sx = cs.Xaxis.Length, sy = cs.Yaxis.Length, sz = cs.Zaxis.Length
            If cs.Xaxis.CrossProduct(cs.Yaxis).DotProduct(cs.Zaxis) < 0 Then sx = -sx
            RotationValue = Math.Atan2(cs.Xaxis.Y / sx, cs.Xaxis.X / sx)
            If RotationValue < 0 Then RotationValue += 2 * Math.PI
            ScaleValue = New Scale3d(sx, sy, sz)
            Dim o = BlockOrigin()
            Dim rs = Matrix3d.Rotation(RotationValue, Vector3d.ZAxis, Point3d.Origin) * ScaleMatrix(sx, sy, sz)
            PositionValue = cs.Origin.Add(o.TransformBy(rs).GetAsVector())
        End Sub
        Private Shared Function ScaleMatrix(x As Double, y As Double, z As Double) As Matrix3d
            Return New Matrix3d({x, 0, 0, 0, 0, y, 0, 0, 0, 0, z, 0, 0, 0, 0, 1})
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            Decompose(m * BlockTransform)
            MoveAttributes(m)
        End Sub
        Private Sub MoveAttributes(m As Matrix3d)
            For Each a In Attributes
                Dim ar = TryCast(a.Obj, AttributeReference)
                If ar IsNot Nothing Then ar.NotifyChange() : ar.Transform(m)
            Next
            For Each ar In PendingAttributes
                ar.Transform(m)
            Next
        End Sub
        Friend Function AppendAttributeInternal(att As AttributeReference) As ObjectId
            WriteCheck()
            If DbInternal Is Nothing Then
                PendingAttributes.Add(att)
                Return ObjectId.Null
            End If
            Dim id = DbInternal.Register(att, ObjectId)
            Attributes.Add(id)
            Return id
        End Function
        Friend Overrides Function OwnedObjects() As IEnumerable(Of DBObject)
            Return Attributes.Select(Function(a) a.Obj).Where(Function(o) o IsNot Nothing)
        End Function
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                Dim b = TryCast(BtrId.Obj, BlockTableRecord)
                If b Is Nothing Then Return Nothing
                Dim pts As New List(Of Point3d)
                Dim m = BlockTransform
                For Each eid In b.EntityIds
                    Dim e = TryCast(eid.Obj, Entity)
                    If e Is Nothing OrElse e.IsErased OrElse TypeOf e Is AttributeDefinition Then Continue For
                    Dim eb = e.Bounds
                    If eb.HasValue Then pts.AddRange(eb.Value.Transformed(m).Corners())
                Next
                If pts.Count = 0 Then Return Nothing
                Return Extents3d.FromPoints(pts)
            End Get
        End Property
        Public Overrides ReadOnly Property Ecs As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
        Public Overrides Function Clone() As Object
            Dim c = CType(MyBase.Clone(), BlockReference)
            c.Attributes = New List(Of ObjectId)
            c.PendingAttributes = New List(Of AttributeReference)
            For Each a In Attributes
                Dim ar = TryCast(a.Obj, AttributeReference)
                If ar IsNot Nothing AndAlso Not ar.IsErased Then c.PendingAttributes.Add(CType(ar.Clone(), AttributeReference))
            Next
            For Each ar In PendingAttributes
                c.PendingAttributes.Add(CType(ar.Clone(), AttributeReference))
            Next
            Return c
        End Function
    End Class

    ' ============================ groups, materials, dictionaries ============================

    ''' <summary>A named set of entities (its name is its key in the group dictionary). Adding an entity
    ''' puts the group in the entity's persistent reactors.</summary>
    Public Class Group
        Inherits DBObject
        Friend NameValue As String = ""
        Friend DescriptionValue As String = ""
        Friend Members As New List(Of ObjectId)
        Friend SelectableValue As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(grpDesc As String, selectable As Boolean)
            DescriptionValue = If(grpDesc, "") : SelectableValue = selectable
        End Sub
        Public Property Name As String
            Get
                Return NameValue
            End Get
            Set(value As String)
                WriteCheck()
                Dim d = TryCast(OwnerInternal.Obj, DBDictionary)
                If d IsNot Nothing Then d.Rename(NameValue, value)
                NameValue = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return DescriptionValue
            End Get
            Set(value As String)
                WriteCheck() : DescriptionValue = If(value, "")
            End Set
        End Property
        Public Property Selectable As Boolean
            Get
                Return SelectableValue
            End Get
            Set(value As Boolean)
                WriteCheck() : SelectableValue = value
            End Set
        End Property
        Public ReadOnly Property IsAnonymous As Boolean
            Get
                Return NameValue.StartsWith("*")
            End Get
        End Property
        Public ReadOnly Property NumEntities As Integer
            Get
                Return GetAllEntityIds().Length
            End Get
        End Property
        Public Sub InsertAt(index As Integer, id As ObjectId)
            WriteCheck()
            If DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NotInDatabase)
            If id.IsNull Then Throw New Runtime.Exception(ErrorStatus.NullObjectId)
            If Members.Contains(id) Then Throw New Runtime.Exception(ErrorStatus.DuplicateKey)
            Members.Insert(Math.Min(index, Members.Count), id)
            id.Obj.AddPersistentReactor(ObjectId)
        End Sub
        Public Sub Append(id As ObjectId)
            InsertAt(Members.Count, id)
        End Sub
        Public Sub Append(ids As ObjectIdCollection)
            For Each aid As ObjectId In ids
                Append(aid)
            Next
        End Sub
        Public Sub Remove(id As ObjectId)
            WriteCheck()
            If Members.Remove(id) Then id.Obj.RemovePersistentReactor(ObjectId)
        End Sub
        Public Sub Clear()
            For Each memberId In Members.ToArray()
                Remove(memberId)
            Next
        End Sub
        Public Function Has(entity As Entity) As Boolean
            Return Members.Contains(entity.ObjectId)
        End Function
        Public Function GetAllEntityIds() As ObjectId()
            Return Members.Where(Function(m) Not m.IsErased).ToArray()
        End Function
        Friend Overrides Sub SetErased(eraseIt As Boolean)
            MyBase.SetErased(eraseIt)
            For Each m In Members
                If eraseIt Then m.Obj.RemovePersistentReactor(ObjectId) Else m.Obj.AddPersistentReactor(ObjectId)
            Next
        End Sub
    End Class

    Public Class Material
        Inherits DBObject
        Friend NameValue As String = ""
        Public Sub New()
        End Sub
        Public Property Name As String
            Get
                Return NameValue
            End Get
            Set(value As String)
                WriteCheck() : NameValue = value
            End Set
        End Property
        Public Property Description As String = ""
        Public Property Ambient As MaterialColor
        Public Property Diffuse As MaterialDiffuseComponent
        Public Property Specular As MaterialSpecularComponent
        Public Property Reflection As MaterialMap
        Public Property Reflectivity As Double
        Public Property Opacity As MaterialOpacityComponent
        Public Property Refraction As MaterialRefractionComponent
        Public Property Bump As MaterialMap
        Public Property Translucence As Double
        Public Property SelfIllumination As Double
        Public Property Mode As Mode
        Public Property IlluminationModel As IlluminationModel
    End Class

    Public Structure DBDictionaryEntry
        Private ReadOnly _key As String
        Private ReadOnly _value As ObjectId
        Public Sub New(key As String, value As ObjectId)
            _key = key : _value = value
        End Sub
        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property
        Public ReadOnly Property Value As ObjectId
            Get
                Return _value
            End Get
        End Property
    End Structure

    ''' <summary>A dictionary of named objects; keys ignore case. A missing key raises eKeyNotFound.</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable
        Friend Entries As New List(Of DBDictionaryEntry)
        Public Sub New()
        End Sub
        Private Function IndexOfKey(key As String) As Integer
            Return Entries.FindIndex(Function(e) String.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase) AndAlso Not e.Value.IsErased)
        End Function
        Public Function Contains(searchKey As String) As Boolean
            Return IndexOfKey(searchKey) >= 0
        End Function
        Public Function Contains(id As ObjectId) As Boolean
            Return Entries.Any(Function(e) e.Value = id AndAlso Not id.IsErased)
        End Function
        Public Function GetAt(entryName As String) As ObjectId
            Dim i = IndexOfKey(entryName)
            If i < 0 Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
            Return Entries(i).Value
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Return GetAt(key)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Entries.Where(Function(e) Not e.Value.IsErased).Count()
            End Get
        End Property
        ''' <summary>Adds the object under the key (an object already there under that key is erased).</summary>
        Public Function SetAt(searchKey As String, newValue As DBObject) As ObjectId
            WriteCheck()
            If DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoDatabase)
            If String.IsNullOrEmpty(searchKey) Then Throw New Runtime.Exception(ErrorStatus.InvalidKey)
            Dim id As ObjectId = If(newValue.DbInternal Is Nothing, DbInternal.Register(newValue, ObjectId), newValue.ObjectId)
            Dim i = IndexOfKey(searchKey)
            If i >= 0 Then
                Dim old = Entries(i).Value.Obj
                If old IsNot newValue Then old.SetErased(True)
                Entries(i) = New DBDictionaryEntry(searchKey, id)
            Else
                Entries.Add(New DBDictionaryEntry(searchKey, id))
            End If
            If TypeOf newValue Is Group Then CType(newValue, Group).NameValue = searchKey
            If TypeOf newValue Is Material AndAlso CType(newValue, Material).NameValue = "" Then CType(newValue, Material).NameValue = searchKey
            Return id
        End Function
        Friend Sub Rename(oldKey As String, newKey As String)
            NotifyChange()
            Dim i = IndexOfKey(oldKey)
            If i >= 0 Then Entries(i) = New DBDictionaryEntry(newKey, Entries(i).Value)
        End Sub
        Public Function Remove(key As String) As ObjectId
            WriteCheck()
            Dim i = IndexOfKey(key)
            If i < 0 Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
            Dim id = Entries(i).Value
            Entries.RemoveAt(i)
            Return id
        End Function
        Public Sub Remove(id As ObjectId)
            WriteCheck()
            Dim i = Entries.FindIndex(Function(e) e.Value = id)
            If i < 0 Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
            Entries.RemoveAt(i)
        End Sub
        Public Function GetEnumerator() As DbDictionaryEnumerator
            Return New DbDictionaryEnumerator(Entries.Where(Function(e) Not e.Value.IsErased).ToArray())
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public NotInheritable Class DbDictionaryEnumerator
        Inherits ArrayEnumerator(Of DBDictionaryEntry)
        Friend Sub New(e As DBDictionaryEntry())
            MyBase.New(e)
        End Sub
    End Class

    Public Class DBObjectCollection
        Inherits DisposableWrapper
        Implements IEnumerable
        Private ReadOnly _items As New List(Of DBObject)
        Public Sub New()
        End Sub
        Public Function Add(value As DBObject) As Integer
            _items.Add(value)
            Return _items.Count - 1
        End Function
        Public Sub Remove(value As DBObject)
            _items.Remove(value)
        End Sub
        Public Function Contains(value As DBObject) As Boolean
            Return _items.Contains(value)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As DBObject
            Get
                Return _items(index)
            End Get
        End Property
        Public Sub Clear()
            _items.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ' ================================ symbol tables ================================

    Public MustInherit Class SymbolTableRecord
        Inherits DBObject
        Friend NameValue As String = ""
        Public Property Name As String
            Get
                Return NameValue
            End Get
            Set(value As String)
                WriteCheck()
                Dim t = TryCast(OwnerInternal.Obj, SymbolTable)
                If t IsNot Nothing AndAlso Not String.Equals(value, NameValue, StringComparison.OrdinalIgnoreCase) AndAlso t.Has(value) Then
                    Throw New Runtime.Exception(ErrorStatus.DuplicateRecordName)
                End If
                NameValue = value
            End Set
        End Property
        Public ReadOnly Property IsDependent As Boolean
            Get
                Return NameValue.Contains("|")
            End Get
        End Property
        ''' <summary>
        ''' IsResolved is always True in this stub. AutoCAD returns False for an xref-dependent
        ''' record whose reference is not resolved.
        ''' </summary>
        Public ReadOnly Property IsResolved As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public NotInheritable Class SymbolTableEnumerator
        Inherits ArrayEnumerator(Of ObjectId)
        Friend Sub New(ids As ObjectId())
            MyBase.New(ids)
        End Sub
    End Class

    ''' <summary>A symbol table: names ignore case; a missing name raises eKeyNotFound, a repeated one eDuplicateRecordName.</summary>
    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable
        Friend Records As New List(Of ObjectId)
        Friend Function Find(key As String) As ObjectId
            For Each r In Records
                If Not r.IsErased AndAlso String.Equals(CType(r.Obj, SymbolTableRecord).NameValue, key, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return ObjectId.Null
        End Function
        Public Function Has(key As String) As Boolean
            Return Not Find(key).IsNull
        End Function
        Public Function Has(id As ObjectId) As Boolean
            Return Records.Contains(id) AndAlso Not id.IsErased
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Dim r = Find(key)
                If r.IsNull Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
                Return r
            End Get
        End Property
        Public Function Add(value As SymbolTableRecord) As ObjectId
            WriteCheck()
            If DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoDatabase)
            If String.IsNullOrEmpty(value.NameValue) Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            If Has(value.NameValue) Then Throw New Runtime.Exception(ErrorStatus.DuplicateRecordName)
            Dim id = DbInternal.Register(value, ObjectId)
            Records.Add(id)
            Return id
        End Function
        Public Function GetEnumerator() As SymbolTableEnumerator
            Return New SymbolTableEnumerator(Records.Where(Function(r) Not r.IsErased).ToArray())
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class BlockTable
        Inherits SymbolTable
    End Class
    Public Class LayerTable
        Inherits SymbolTable
    End Class
    Public Class RegAppTable
        Inherits SymbolTable
    End Class
    Public Class UcsTable
        Inherits SymbolTable
    End Class
    Public Class ViewportTable
        Inherits SymbolTable
    End Class
    Public Class ViewTable
        Inherits SymbolTable
    End Class
    Public Class TextStyleTable
        Inherits SymbolTable
    End Class
    Public Class LinetypeTable
        Inherits SymbolTable
    End Class

    Public NotInheritable Class BlockTableRecordEnumerator
        Inherits ArrayEnumerator(Of ObjectId)
        Friend Sub New(ids As ObjectId())
            MyBase.New(ids)
        End Sub
    End Class

    ''' <summary>A block definition or a space: its entities, in the order appended.</summary>
    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable
        Public Const ModelSpace As String = "*Model_Space"
        Public Const PaperSpace As String = "*Paper_Space"
        Friend EntityIds As New List(Of ObjectId)
        Friend OriginValue As Point3d
        Public Sub New()
        End Sub
        Public Function AppendEntity(entity As Entity) As ObjectId
            WriteCheck()
            If DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoDatabase)
            Dim id = DbInternal.Register(entity, ObjectId)
            EntityIds.Add(id)
            Return id
        End Function
        Public Function GetEnumerator() As BlockTableRecordEnumerator
            Return New BlockTableRecordEnumerator(EntityIds.Where(Function(e) Not e.IsErased).ToArray())
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Public Property Origin As Point3d
            Get
                Return OriginValue
            End Get
            Set(value As Point3d)
                WriteCheck() : OriginValue = value
            End Set
        End Property
        Public ReadOnly Property IsLayout As Boolean
            Get
                Return NameValue.StartsWith(ModelSpace, StringComparison.OrdinalIgnoreCase) OrElse NameValue.StartsWith(PaperSpace, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property IsAnonymous As Boolean
            Get
                Return NameValue.StartsWith("*") AndAlso Not IsLayout
            End Get
        End Property
        ''' <summary>
        ''' IsFromExternalReference and IsDynamicBlock are fixed at False in this stub. AutoCAD
        ''' reports True for xref blocks and dynamic block definitions.
        ''' </summary>
        Public ReadOnly Property IsFromExternalReference As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property HasAttributeDefinitions As Boolean
            Get
                Return EntityIds.Any(Function(e) Not e.IsErased AndAlso TypeOf e.Obj Is AttributeDefinition)
            End Get
        End Property
        Public Property Comments As String = ""
        Public Property Explodable As Boolean = True
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord
        Friend ColorValue As Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
        Friend MaterialIdValue As ObjectId
        Public Sub New()
        End Sub
        Public Property Color As Color
            Get
                Return ColorValue
            End Get
            Set(value As Color)
                WriteCheck() : ColorValue = value
            End Set
        End Property
        Public Property MaterialId As ObjectId
            Get
                Return MaterialIdValue
            End Get
            Set(value As ObjectId)
                WriteCheck() : MaterialIdValue = value
            End Set
        End Property
        Public Property IsOff As Boolean
        Public Property IsFrozen As Boolean
        Public Property IsLocked As Boolean
        Public Property IsPlottable As Boolean = True
        Public Property IsHidden As Boolean
        Public Property Description As String = ""
        Public Property LinetypeObjectId As ObjectId
    End Class

    Public Class RegAppTableRecord
        Inherits SymbolTableRecord
        Public Sub New()
        End Sub
    End Class

    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
        Public Sub New()
        End Sub
        Public Property FileName As String = "txt"
        Public Property TextSize As Double
    End Class

    Public Class LinetypeTableRecord
        Inherits SymbolTableRecord
        Public Sub New()
        End Sub
    End Class

    Public Class UcsTableRecord
        Inherits SymbolTableRecord
        Public Sub New()
        End Sub
        Public Property Origin As Point3d
        Public Property XAxis As Vector3d = Vector3d.XAxis
        Public Property YAxis As Vector3d = Vector3d.YAxis
    End Class

    Public MustInherit Class AbstractViewTableRecord
        Inherits SymbolTableRecord
        Public Property Height As Double = 100
        Public Property Width As Double = 100
        Public Property CenterPoint As Point2d
        Public Property Target As Point3d
        Public Property ViewDirection As Vector3d = Vector3d.ZAxis
        Public Property ViewTwist As Double
    End Class

    Public Class ViewTableRecord
        Inherits AbstractViewTableRecord
        Public Sub New()
        End Sub
    End Class

    Public Class ViewportTableRecord
        Inherits AbstractViewTableRecord
        Public Sub New()
        End Sub
        Public Property IconAtOrigin As Boolean
        Public Property IconEnabled As Boolean = True
        Public ReadOnly Property UcsName As ObjectId
            Get
                Return UcsIdValue
            End Get
        End Property
        Friend UcsIdValue As ObjectId
        Public Sub SetUcs(ucsId As ObjectId)
            WriteCheck() : UcsIdValue = ucsId
        End Sub
        ''' <summary>
        ''' The origin and axes are ignored here, and the viewport's UCS id is just cleared. AutoCAD
        ''' sets the viewport's UCS to the given origin and axes.
        ''' </summary>
        Public Sub SetUcs(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            WriteCheck() : UcsIdValue = ObjectId.Null
        End Sub
        Public Sub SetUcsToWorld()
            WriteCheck() : UcsIdValue = ObjectId.Null
        End Sub
    End Class

End Namespace
