' The typed DataSet that frmChapas and frmDadosChapa bind (its generated code is absent): the
' plainest working form, the Chapas and Fitas tables and the table adapters' Fill.
<System.ComponentModel.DesignerCategory("code")>
Partial Public Class _C__Orcamento_Orcamento_mdfDataSet
    Inherits System.Data.DataSet

    Public Sub New()
        DataSetName = "_C__Orcamento_Orcamento_mdfDataSet"
        Tables.Add(Chapas)
        Tables.Add(Fitas)
    End Sub

    Public ReadOnly Property Chapas As New ChapasDataTable
    Public ReadOnly Property Fitas As New FitasDataTable

    ''' <summary>dbo.Chapas, columns in their physical order.</summary>
    Public Class ChapasDataTable
        Inherits System.Data.DataTable
        Public Sub New()
            MyBase.New("Chapas")
            For Each c In {"Codigo", "Descricao"}
                Columns.Add(c, GetType(String))
            Next
            For Each c In {"Base", "Altura", "Espessura", "Preco", "Desperdicio"}
                Columns.Add(c, GetType(Decimal))
            Next
            For Each c In {"Grupo", "SubGrupo", "PlContas"}
                Columns.Add(c, GetType(String))
            Next
            Columns.Add("Veio", GetType(Boolean))
            Columns.Add("Textura", GetType(String))
            Columns.Add("Tipo", GetType(Integer))
            Columns.Add("Fita", GetType(String))
        End Sub
    End Class

    ''' <summary>dbo.Fitas: code and name; Fill adds the other columns it reads.</summary>
    Public Class FitasDataTable
        Inherits System.Data.DataTable
        Public Sub New()
            MyBase.New("Fitas")
            Columns.Add("Codigo", GetType(String))
            Columns.Add("Descricao", GetType(String))
        End Sub
    End Class
End Class

Namespace _C__Orcamento_Orcamento_mdfDataSetTableAdapters

    ''' <summary>Common part of the two adapters: the connection and Fill.</summary>
    <System.ComponentModel.DesignerCategory("code")>
    Public MustInherit Class TableAdapterBase
        Inherits System.ComponentModel.Component
        Public Property Connection As New System.Data.SqlClient.SqlConnection("Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True")
        Public Property ClearBeforeFill As Boolean = True
        Private ReadOnly SelectText As String

        Protected Sub New(selectText As String)
            Me.SelectText = selectText
        End Sub

        Protected Function FillTable(dataTable As System.Data.DataTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Using adapter As New System.Data.SqlClient.SqlDataAdapter(SelectText, Connection)
                Return adapter.Fill(dataTable)
            End Using
        End Function
    End Class

    Public Class ChapasTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("SELECT Codigo, Descricao, Base, Altura, Espessura, Preco, Desperdicio, Grupo, SubGrupo, PlContas, Veio, Textura, Tipo, Fita FROM dbo.Chapas")
        End Sub
        Public Function Fill(dataTable As _C__Orcamento_Orcamento_mdfDataSet.ChapasDataTable) As Integer
            Return FillTable(dataTable)
        End Function
    End Class

    Public Class FitasTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("SELECT * FROM dbo.Fitas")
        End Sub
        Public Function Fill(dataTable As _C__Orcamento_Orcamento_mdfDataSet.FitasDataTable) As Integer
            Return FillTable(dataTable)
        End Function
    End Class
End Namespace
