''' <summary>
''' The AutoCAD side of the accessories dialog. EscreveVar hands the chosen drawing to the insert
''' command through the value store (the drawing's LISP variables); InsertSkp inserts a chosen
''' SketchUp model into the active drawing at a point the user picks.
''' </summary>
Public Class Class1

    Public Shared Sub EscreveVar(ByVal nome As String, ByVal valor As String)
        Orcamento.AcadFunctions.EscreveVar(nome, valor)
    End Sub

    ''' <summary>
    ''' The model becomes a block named after its file (defined once in the drawing), and a
    ''' reference to it is placed in model space.
    ''' </summary>
    Public Shared Sub InsertSkp(ByVal caminho As String)
        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ponto As Autodesk.AutoCAD.EditorInput.PromptPointResult = doc.Editor.GetPoint(New Autodesk.AutoCAD.EditorInput.PromptPointOptions(vbLf & "Ponto de inserção: "))
        If ponto.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Sub
        Dim nome As String = IO.Path.GetFileNameWithoutExtension(caminho)
        Using trava As Autodesk.AutoCAD.ApplicationServices.DocumentLock = doc.LockDocument()
            Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = doc.Database.TransactionManager.StartTransaction()
                Dim bt As Autodesk.AutoCAD.DatabaseServices.BlockTable = tr.GetObject(doc.Database.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                Dim idBloco As Autodesk.AutoCAD.DatabaseServices.ObjectId
                If bt.Has(nome) Then
                    idBloco = bt(nome)
                Else
                    Dim bloco As New Autodesk.AutoCAD.DatabaseServices.BlockTableRecord()
                    bloco.Name = nome
                    idBloco = bt.Add(bloco)
                    tr.AddNewlyCreatedDBObject(bloco, True)
                End If
                Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                Dim ref As New Autodesk.AutoCAD.DatabaseServices.BlockReference(ponto.Value, idBloco)
                ms.AppendEntity(ref)
                tr.AddNewlyCreatedDBObject(ref, True)
                tr.Commit()
            End Using
        End Using
    End Sub

End Class
