' Holds an AutoCAD drawing-extents check that rejects one inverted box shape and accepts every
' other min/max pair.
Imports Autodesk.AutoCAD

Namespace Relatorios
Public Class PreviewModulos

    Private Function ValidDbExtents(ByVal min As Geometry.Point3d, ByVal max As Geometry.Point3d) As Boolean
        'check for some trivial invalid dwg extents
        If min.X > 0 AndAlso min.Y > 0 AndAlso min.Z > 0 AndAlso max.X < 0 AndAlso max.Y < 0 AndAlso max.Z < 0 Then
            Return False
        End If
        ' Mixed signs still pass, e.g. min (1,-1,0) with max (-1,2,0) returns True.
        Return True
    End Function

End Class
End Namespace
