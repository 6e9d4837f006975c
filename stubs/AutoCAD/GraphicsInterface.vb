' Stand-in for AutoCAD's Autodesk.AutoCAD.GraphicsInterface namespace (acdbmgd): the material and
' texture-mapping value types the suite builds (kept as plain values; nothing is rendered).
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.GraphicsInterface

    Public Enum Tiling
        InheritTiling = 0
        Tile = 1
        Crop = 2
        Clamp = 3
        Mirror = 4
    End Enum
    Public Enum Projection
        InheritProjection = 0
        Planar = 1
        Box = 2
        Cylinder = 3
        Sphere = 4
    End Enum
    Public Enum AutoTransform
        InheritAutoTransform = 0
        None = 1
        TransformObject = 2
        TransformModel = 4
    End Enum
    Public Enum Source
        Scene = 0
        File = 1
        Procedural = 2
    End Enum
    Public Enum Method
        UseCurrent = 0
        Override = 1
    End Enum
    Public Enum Mode
        Realistic = 0
        Advanced = 1
    End Enum
    Public Enum IlluminationModel
        BlinnShader = 0
        MetalShader = 1
    End Enum

    Public Class Mapper
        Public Sub New()
            Me.New(Projection.Planar, Tiling.Tile, Tiling.Tile, AutoTransform.TransformObject, Matrix3d.Identity)
        End Sub
        Public Sub New(projection As Projection, uTiling As Tiling, vTiling As Tiling, autoTransform As AutoTransform, transform As Matrix3d)
            Me.Projection = projection : Me.UTiling = uTiling : Me.VTiling = vTiling
            Me.AutoTransform = autoTransform : Me.Transform = transform
        End Sub
        Public Property Projection As Projection
        Public Property UTiling As Tiling
        Public Property VTiling As Tiling
        Public Property AutoTransform As AutoTransform
        Public Property Transform As Matrix3d
    End Class

    Public MustInherit Class MaterialTexture
        Inherits Runtime.RXObject
    End Class

    Public Class ImageFileTexture
        Inherits MaterialTexture
        Public Property SourceFileName As String
    End Class

    Public Class MaterialColor
        Public Sub New()
            Me.New(Method.UseCurrent, 1.0, New EntityColor())
        End Sub
        Public Sub New(method As Method, factor As Double, color As EntityColor)
            Me.Method = method : Me.Factor = factor : Me.Color = color
        End Sub
        Public Property Method As Method
        Public Property Factor As Double
        Public Property Color As EntityColor
    End Class

    Public Class MaterialMap
        Public Sub New()
        End Sub
        Public Sub New(source As Source, texture As MaterialTexture, blendFactor As Double, mapper As Mapper)
            Me.Source = source : Me.Texture = texture : Me.BlendFactor = blendFactor : Me.Mapper = mapper
        End Sub
        Public Property Source As Source
        Public Property Texture As MaterialTexture
        Public Property BlendFactor As Double
        Public Property Mapper As Mapper
    End Class

    Public Class MaterialDiffuseComponent
        Public Sub New(color As MaterialColor, map As MaterialMap)
            Me.Color = color : Me.Map = map
        End Sub
        Public Property Color As MaterialColor
        Public Property Map As MaterialMap
    End Class

    Public Class MaterialSpecularComponent
        Public Sub New(color As MaterialColor, map As MaterialMap, gloss As Double)
            Me.Color = color : Me.Map = map : Me.Gloss = gloss
        End Sub
        Public Property Color As MaterialColor
        Public Property Map As MaterialMap
        Public Property Gloss As Double
    End Class

    Public Class MaterialOpacityComponent
        Public Sub New(percentage As Double, map As MaterialMap)
            Me.Percentage = percentage : Me.Map = map
        End Sub
        Public Property Percentage As Double
        Public Property Map As MaterialMap
    End Class

    Public Class MaterialRefractionComponent
        Public Sub New(index As Double, map As MaterialMap)
            Me.Index = index : Me.Map = map
        End Sub
        Public Property Index As Double
        Public Property Map As MaterialMap
    End Class

End Namespace
