Imports System.Data.SqlClient

''' <summary>Small helpers the fixtures share.</summary>
Friend Module Comum
    ''' <summary>The control named nome anywhere inside f.</summary>
    Friend Function Ctl(Of T As Control)(f As Control, nome As String) As T
        Return CType(f.Controls.Find(nome, True)(0), T)
    End Function

    ''' <summary>The first row of sql on a connection of its own to cs; Nothing if there is none.</summary>
    Friend Function Ler(cs As String, sql As String) As Object()
        Using cn As New SqlConnection(cs)
            cn.Open()
            Dim dr = New SqlCommand(sql, cn).ExecuteReader()
            If Not dr.Read() Then Return Nothing
            Dim v(dr.FieldCount - 1) As Object
            dr.GetValues(v)
            Return v
        End Using
    End Function

    ''' <summary>The last job number CUPS gave (lpstat), so a test sees its print reach the printer.</summary>
    Friend Function UltimoTrabalho() As Integer
        Dim p = Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim linhas = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        p.WaitForExit()
        Return linhas.Select(Function(l) CInt(Val(l.Split(" "c)(0).Split("-"c).Last))).DefaultIfEmpty(0).Max
    End Function
End Module
