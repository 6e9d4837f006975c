' Reads every row of dbo.Parametros through conexão and returns, as an integer, the third column
' of the first row whose trimmed first column equals codigo.
Imports System.Data.SqlClient
Imports System.Data
Imports Login
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime


Partial Public Class Carregando
    Inherits System.Windows.Forms.Form

    Private Function ConfigDescontos(codigo As String) As Integer
        Dim Result As Integer = 0
        Dim SQL_CA As String = "SELECT * FROM dbo.Parametros"
        Try
            Dim CMD_CA As New SqlCommand(SQL_CA, conexão)
            Dim DA As New SqlDataAdapter(CMD_CA)
            Dim ds As New DataSet
            DA.Fill(ds, "Parametros")
            Dim r As DataRow
            For Each r In ds.Tables("Parametros").Rows
                ' Only the stored code is trimmed, so codigo must arrive without surrounding
                ' spaces, and the first matching row wins.
                If LTrim(RTrim(r(0).ToString)) = codigo Then
                    Result = CInt(r(2).ToString)
                    Exit For
                End If
            Next
        Catch p As System.Exception
            MsgBox(p.Message & ": Não existeo parâmetro " & codigo)
        End Try

        ' Returns 0 when no row matches, when conversion fails, or when the query fails, and only
        ' failures show a message.
        Return Result
    End Function
End Class
