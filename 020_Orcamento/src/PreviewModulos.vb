' Tests a pair of extent corner points and rejects only the fully inverted case.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Public Class PreviewModulos
    Private Function ValidDbExtents(min As Point3d, max As Point3d) As Boolean
        '' Verifica validade dos extents
        If min.X > 0 AndAlso min.Y > 0 AndAlso min.Z > 0 AndAlso max.X < 0 AndAlso max.Y < 0 AndAlso max.Z < 0 Then
            Return False
        End If
        Return True
    End Function
End Class
