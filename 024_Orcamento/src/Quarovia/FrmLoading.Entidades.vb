' Collects ids of AutoCAD entities by layer in two ways: an editor selection filtered on a named
' layer, or a walk through model space that keeps entities on layer "0". GetParticularEntities
' uses the form's db field and opens each id through GetEntity.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD

Namespace Quarovia
Partial Public Class FrmLoading
    Inherits System.Windows.Forms.Form


    Private Function GetEntitiesOnLayer(ByVal layerName As String) As ObjectIdCollection
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim res As PromptSelectionResult
        Dim sf As SelectionFilter
        ' DXF group code 8 is the layer name, so SelectAll returns only entities on layerName.
        sf = New SelectionFilter(New TypedValue() {New TypedValue(8, layerName)})
        res = ed.SelectAll(sf)

        If res.Status = PromptStatus.OK Then
            Return New ObjectIdCollection(res.Value.GetObjectIds)
        End If
        ' Any status other than OK, including no matches, gives an empty collection rather than
        ' Nothing.
        Return New ObjectIdCollection()
    End Function
    Private Function GetEntity(tran As Transaction, id As ObjectId) As Entity

        ' TryCast yields Nothing when the opened object is not an Entity.
        Return TryCast(tran.GetObject(id, OpenMode.ForRead),
                       Entity)
    End Function

    Private Function GetParticularEntities() As List(Of ObjectId)
        Using trans As Transaction = db.TransactionManager.StartTransaction

            Dim blkTbl As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForRead)

            Dim modelSpace As BlockTableRecord = trans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead)

            Dim allEntsInModelSpace As IEnumerable(Of ObjectId) = modelSpace.Cast(Of ObjectId)()


            ' ToList runs the query immediately, while trans is still open to read each entity's
            ' layer.
            Dim particularEntities As List(Of ObjectId) = allEntsInModelSpace.Where(Function(id) GetEntity(trans, id).Layer = "0").ToList()

            trans.Commit()

            Return particularEntities

        End Using
    End Function


End Class
End Namespace
