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
End Module
