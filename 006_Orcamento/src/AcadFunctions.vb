''' <summary>
''' The value store shared with the AutoCAD commands: the active drawing's LISP variables.
''' LerVar gives Nothing for a variable that was never set.
''' </summary>
Public Module AcadFunctions

    Public Function LerVar(ByVal nome As String) As String
        Dim valor As Object = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.GetLispSymbol(nome)
        If valor Is Nothing Then Return Nothing
        Return valor.ToString
    End Function

    Public Sub EscreveVar(ByVal nome As String, ByVal valor As String)
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.SetLispSymbol(nome, valor)
    End Sub

End Module
