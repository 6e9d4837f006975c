''' <summary>
''' The AutoCAD side of the accessories dialog. EscreveVar hands the chosen drawing to the insert
''' command through the value store (the drawing's LISP variables); InsertSkp hands a chosen
''' SketchUp model to AutoCAD's own import at a point the user picks.
''' </summary>
Public Class Class1

    Public Shared Sub EscreveVar(ByVal nome As String, ByVal valor As String)
        Orcamento.AcadFunctions.EscreveVar(nome, valor)
    End Sub

    ''' <summary>
    ''' Reading the model is AutoCAD's work: the file and the point picked go to its IMPORT command,
    ''' called from LISP so that it prompts instead of opening its file dialog, when this command ends.
    ''' </summary>
    Public Shared Sub InsertSkp(ByVal caminho As String)
        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ponto As Autodesk.AutoCAD.EditorInput.PromptPointResult = doc.Editor.GetPoint(New Autodesk.AutoCAD.EditorInput.PromptPointOptions(vbLf & "Ponto de inserção: "))
        If ponto.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Sub
        doc.SendStringToExecute(String.Format(Globalization.CultureInfo.InvariantCulture, "(command ""_.IMPORT"" ""{0}"" '({1} {2} {3})) ", caminho.Replace("\", "/"), ponto.Value.X, ponto.Value.Y, ponto.Value.Z), True, False, False)
    End Sub

End Class
