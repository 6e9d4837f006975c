' Copies sheet, coating and edge-band records from a SQL Server catalogue into the materiais table
' of an Access database read through OLE DB. Atualizar finds that database and loads sheets
' followed by coatings into one table and bands into another. It reads a size-unit setting through
' GetConfig, then matches each row by trimmed code against a snapshot of materiais. Matched rows
' go to AtualizaLinhaDemateriaisEMLepton and the others to InsereLinhaMateriaiEmLepton. Both
' writers read the row from the class fields Atualizar assigns just before the call, so those
' fields must be set first. Tipo picks the category and unit, and the counter i decides whether
' sizes are read.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text

Public Class Atualiza
    ''' <summary>
    ''' Shared by conexão, which GetConfig uses, and by the three catalogue adapters below.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=C:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlClient.SqlConnection(ConnString)
    Public Cadastro As String = "C:\Program Files (x86)\DomusCADC\cadastro.mdb"
    Public Arquivo As String = IIf(System.IO.File.Exists(Cadastro), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
    Public cn As OleDbConnection
    ''' <summary>
    ''' Holds sheets and then coatings in the single table "Material", so a row's position tells its
    ''' kind. MTDF holds bands alone.
    ''' </summary>
    Public MTDS As New DataSet
    Public MTDF As New DataSet
    Public numMat As Integer = 0
    Public numRev As Integer = 0
    Public numFit As Integer = 0
    Public Chapas As New SqlClient.SqlDataAdapter("Select Codigo, Descricao, Base, Altura, Preco, Espessura, Veio From Chapas", ConnString)
    Public Revestimentos As New SqlClient.SqlDataAdapter("Select Codigo, Descricao, Base, Altura, Preco, Veio From Revestimento", ConnString)
    Public Fitas As New SqlClient.SqlDataAdapter("Select Codigo, Descricao, Largura, Espessura, Preco From Fitas", ConnString)
    Public drCurrent As DataRow
    Public num As Integer = 0
    Public CodigoInterno As String = Nothing
    Public Preco As Double = 0
    Public Base As Integer = 0
    Public Altura As Integer = 0
    Public Espessura As Double = 0
    Public CodigoExterno As String = Nothing
    Public Descricao As String = Nothing
    Public veio As String = "N"
    Public Giro As Boolean = False
    Public xcodigo As String = Nothing
    Public Tipo As Integer = 0
    ''' <summary>
    ''' Advanced once by each successful insert or update. The material loop compares it with numMat
    ''' + numRev to decide whether to read sizes.
    ''' </summary>
    Public i As Integer = 0

    Private Codigo As String = Nothing
    Private tipoexp As String
    Public Sub New()

    End Sub

    Public Sub Atualizar()
        ' The two install locations are tried in order, so the first one wins when both exist.
        ' With neither, the method stops before opening anything.
        If System.IO.File.Exists("C:\Program Files (x86)\DomusCAD20C\cadastro.mdb".Replace("\", "/")) = True Then ' "/" also separates on Mono, which reads "\" as part of a name
            Cadastro = "C:\Program Files (x86)\DomusCAD20C\cadastro.mdb"
            Arquivo = IIf(System.IO.File.Exists(Cadastro.Replace("\", "/")), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
        ElseIf System.IO.File.Exists("C:\Program Files (x86)\DomusCADC\cadastro.mdb".Replace("\", "/")) = True Then
            Cadastro = "C:\Program Files (x86)\DomusCADC\cadastro.mdb"
            Arquivo = IIf(System.IO.File.Exists(Cadastro.Replace("\", "/")), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
        Else
            MsgBox("O banco de dados do plano de corte não foi encontrado!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        cn = New OleDbConnection(Arquivo)
        MTDS.EnforceConstraints = False
        MsgBox("Atualizando os registros do DomusCUT com os dados do Orçamento", MsgBoxStyle.Information)

        ' GetConfig yields 1 when the setting is absent, so tipoexp is then "1" and sizes are
        ' scaled by 0.1.
        tipoexp = CStr(GetConfig("expmed"))
        Try
            Me.Chapas.Fill(MTDS, "Material")
            If Me.MTDS.Tables("Material").HasErrors = True Then
                MsgBox("Erro Tabela Chapas")
            End If
            numMat = Me.MTDS.Tables("Material").Rows.Count
        Catch ex As Exception
            MsgBox("'erro Chapas' " & ex.Message)
        End Try

        Try
            ' The coating rows are appended to the same "Material" table. Its query has no
            ' Espessura column, so that field stays null for coating rows.
            Me.Revestimentos.Fill(MTDS, "Material")
            If Me.MTDS.Tables("Material").HasErrors = True Then
                MsgBox("Erro Tabela Revestimento")
            End If
            ' The row count is cumulative. With 40 sheets and 25 coatings it is 65, and 65 − 40
            ' gives numRev = 25.
            numRev = Me.MTDS.Tables("Material").Rows.Count - numMat
        Catch ex As Exception
            MsgBox("'Erro Revestimento' " & ex.Message)
        End Try

        Try
            Me.Fitas.Fill(MTDF, "Fitas")
            If Me.MTDF.Tables("Fitas").HasErrors = True Then
                MsgBox("Erro Tabela Fitas")
            End If
            numFit = Me.MTDF.Tables("Fitas").Rows.Count
        Catch ex As Exception
            MsgBox("Erro Fitas " & ex.Message)
        End Try
        ' Each writer closes and reopens this connection per call, so it is closed again by the
        ' time of the final Close.
        cn.Open()
        Dim sql As String = "SELECT * FROM materiais"
        Dim cmd As New OleDbCommand(sql, cn)
        Dim da As New OleDbDataAdapter(cmd)
        Dim ds As New DataSet
        ' A snapshot of materiais taken once before both loops. Rows inserted during this run are
        ' not added to it, so matching only sees rows present beforehand.
        da.Fill(ds, "materiais")
        Dim m2 As Double = 0
        Dim vrETC As Double = 0
        Try
            ' drCurrent is the class field, so the last row stays visible to other members after
            ' the loop.
            For Each drCurrent In Me.MTDS.Tables("Material").Rows
                Codigo = drCurrent.Item(0).ToString

                Tipo = 0
                ' While fewer than numMat + numRev writes have succeeded, sizes come from the row.
                ' Otherwise Base and Altura are forced to 0.
                If i < numMat + numRev Then
                    ' Sizes are kept when expmed is "mm" and otherwise scaled by 0.1. Base is an
                    ' Integer, so 1835 becomes 183.5 and is rounded to even, giving 184.
                    ' A null size is stored as 0.
                    If IsDBNull(drCurrent.Item("Base")) = False Then Base = CDbl(drCurrent.Item("Base").ToString) * If(tipoexp = "mm", 1, 0.1) Else Base = 0
                    If IsDBNull(drCurrent.Item("Altura")) = False Then Altura = CDbl(drCurrent.Item("Altura").ToString) * If(tipoexp = "mm", 1, 0.1) Else Altura = 0
                Else
                    Base = 0
                    Altura = 0

                End If
                m2 = 100 / ((Base * 0.0001) * (Altura * 0.0001))
                If IsDBNull(drCurrent.Item("Preco")) = False Then vrETC = CDbl(drCurrent.Item("Preco")) Else vrETC = 0
                Preco = vrETC
                ' Thickness keeps its fractions, as for the bands below.
                If IsDBNull(drCurrent.Item("Espessura")) = False Then Espessura = CDbl(drCurrent.Item("Espessura")) Else Espessura = 0
                Descricao = drCurrent.Item("Descricao").ToString

                ' veio is only recomputed here. When this branch is skipped, it keeps the previous
                ' row's value.
                If i < numMat + numRev Then
                    If IsDBNull(drCurrent.Item("Veio")) = False Then Giro = CBool(drCurrent.Item("Veio").ToString) Else Giro = False
                    If Giro = True Then
                        veio = "1"
                    Else
                        veio = "0"
                    End If
                End If
                ' Codes are compared after trimming both sides, so "A1 " matches " A1".
                For Each dr As DataRow In ds.Tables("materiais").Rows
                    If LTrim(RTrim(dr.Item(0).ToString)) = LTrim(RTrim(Codigo)) Then
                        CodigoInterno = dr.Item(0).ToString
                        CodigoExterno = LTrim(RTrim(drCurrent.Item("Codigo").ToString))
                        ' xcodigo becomes the decimal ASCII codes of the trimmed code joined
                        ' together, so "AB" gives "6566".
                        Dim asciiByte As Byte() = Encoding.ASCII.GetBytes(LTrim(RTrim(dr.Item(0).ToString)))
                        xcodigo = ""
                        For Each ASCIICode As Byte In asciiByte
                            xcodigo += ASCIICode.ToString
                        Next
                        Try
                            AtualizaLinhaDemateriaisEMLepton(cn)
                        Catch ex As Exception
                            MsgBox(ex.Message & _
                                   "--> " & "Erro Local Atual  = cod= " & Codigo & ", preco= " & Replace(CStr(Preco), ",", ".").TrimEnd & ", bas= " & Replace(CStr(Base), ",", ".").TrimEnd & ", alt= " & Replace(CStr(Altura), ",", ".").TrimEnd & ", esp= " & Replace(CStr(Espessura), ",", ".").TrimEnd & ", veio= " & veio & ", cod= " & Codigo & ", des= " & Descricao.TrimEnd)
                        End Try
                        ' Jumps past the insert once a row has been updated, so each source row is
                        ' written exactly once.
                        GoTo xpp
                    End If
                Next
                ' Nothing matched here, so CodigoInterno still holds the code from the last
                ' matched row, or Nothing if none matched yet.
                Dim asciiBytes As Byte() = Encoding.ASCII.GetBytes(LTrim(RTrim(CodigoInterno)))
                xcodigo = ""
                For Each ASCIICode As Byte In asciiBytes
                    xcodigo += ASCIICode.ToString
                Next
                CodigoExterno = LTrim(RTrim(drCurrent.Item(0).ToString))
                Try
                    InsereLinhaMateriaiEmLepton(cn)
                Catch ex As Exception
                    MsgBox(ex.Message & _
                           "--> " & "Erro Local Atual  = cod= " & Codigo & ", preco= " & Replace(CStr(Preco), ",", ".").TrimEnd & ", bas= " & Replace(CStr(Base), ",", ".").TrimEnd & ", alt= " & Replace(CStr(Altura), ",", ".").TrimEnd & ", esp= " & Replace(CStr(Espessura), ",", ".").TrimEnd & ", veio= " & veio & ", cod= " & Codigo & ", des= " & Descricao.TrimEnd)
                End Try
xpp:
            Next


            i = 0
            ' Bands take the same path as materials, but Tipo = 1 makes the writers store the
            ' category "Fita" with unit "ml".
            For Each drCurrent In Me.MTDF.Tables("Fitas").Rows
                Codigo = drCurrent.Item(0).ToString
                Tipo = 1
                ' The price is converted through its string form, so the current culture's decimal
                ' separator applies.
                If IsDBNull(drCurrent.Item("Preco")) = False Then Preco = CType(drCurrent.Item("Preco").ToString, Double) Else Preco = 0
                Base = 0
                Altura = 0
                ' Assigning the integer 0 to this String field stores "0", so bands are written
                ' with Veio 0.
                veio = 0
                ' A null thickness is stored as 0.
                If IsDBNull(drCurrent.Item("Espessura")) = False Then Espessura = CDbl(drCurrent.Item("Espessura")) Else Espessura = 0
                Descricao = drCurrent.Item("Descricao").ToString
                ' Unlike the material loop, CodigoExterno comes from the same trimmed Codigo that
                ' is used for matching.
                For Each dr As DataRow In ds.Tables("materiais").Rows
                    If LTrim(RTrim(dr.Item(0).ToString)) = LTrim(RTrim(Codigo)) Then
                        CodigoInterno = dr.Item(0).ToString
                        CodigoExterno = LTrim(RTrim(Codigo))
                        Dim asciiByte As Byte() = Encoding.ASCII.GetBytes(LTrim(RTrim(dr.Item(0).ToString)))
                        xcodigo = ""
                        For Each ASCIICode As Byte In asciiByte
                            xcodigo += ASCIICode.ToString
                        Next
                        Try
                            AtualizaLinhaDemateriaisEMLepton(cn)
                        Catch ex As Exception
                            MsgBox(ex.Message & _
                           "--> " & "Erro Local Atual  = cod= " & Codigo & ", preco= " & Replace(CStr(Preco), ",", ".").TrimEnd & ", bas= " & Replace(CStr(Base), ",", ".").TrimEnd & ", alt= " & Replace(CStr(Altura), ",", ".").TrimEnd & ", esp= " & Replace(CStr(Espessura), ",", ".").TrimEnd & ", veio= " & veio & ", cod= " & Codigo & ", des= " & Descricao.TrimEnd)
                        End Try

                        GoTo xpf
                    End If
                Next
                Try
                    InsereLinhaMateriaiEmLepton(cn)
                Catch ex As Exception
                    MsgBox(ex.Message & _
                           "--> " & "Erro Local Atual  = cod= " & Codigo & ", preco= " & Replace(CStr(Preco), ",", ".").TrimEnd & ", bas= " & Replace(CStr(Base), ",", ".").TrimEnd & ", alt= " & Replace(CStr(Altura), ",", ".").TrimEnd & ", esp= " & Replace(CStr(Espessura), ",", ".").TrimEnd & ", veio= " & veio & ", cod= " & Codigo & ", des= " & Descricao.TrimEnd)
                End Try
xpf:
            Next
        Catch ex As Exception
            ' An exception outside the per-row handlers ends both loops, so the bands are skipped
            ' if it happens in the material loop.
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try
        cn.Close()

    End Sub
    ''' <summary>
    ''' Returns the third column of the first Parametros row whose trimmed, lower-cased Codigo
    ''' equals the lower-cased key. "ExpMed" therefore matches a stored " expmed ".
    ''' </summary>
    Function GetConfig(ByVal codeitem As String)
        conexão.Close()
        conexão.Open()
        GetConfig = 0
        Dim distsql As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        Dim cmd As SqlClient.SqlCommand = conexão.CreateCommand
        cmd.CommandText = distsql
        cmd.Parameters.AddWithValue("@codigo", LCase(codeitem))
        Dim dr As SqlClient.SqlDataReader
        Try
            dr = cmd.ExecuteReader
            dr.Read()
            GetConfig = Trim(dr.Item(2))
        Catch ex As Exception
            ' With no matching row, Read returns False and reading the item throws, so the result
            ' is 1.
            GetConfig = 1
        End Try
        conexão.Close()
        GetConfig = Trim(GetConfig)
    End Function
    ''' <summary>
    ''' Writes a new materiais row from the class fields. Numbers are built with CStr and commas
    ''' turned into dots, so 12,5 under a decimal-comma culture becomes 12.5 in the SQL.
    ''' </summary>
    Sub InsereLinhaMateriaiEmLepton(ByVal cn2 As OleDbConnection)
        cn2.Close()
        cn2.Open()
        Dim cmd As OleDbCommand = cn2.CreateCommand
        Dim insert As String = "INSERT INTO materiais ([Codigo],[Descricao],[Fornecedor],[Categoria],[Unidade],[Preco],[IPI],[FRETE],[Valor final],[Parametro1],[Parametro2],[Parametro3],[Img],[Veio],[CodFornecedor],[Data],[Qtde],[ValorEstoque])VALUES " & _
                          "(?,?,'0','" & If(Tipo = 0, "Chapa", "Fita") & "','" & If(Tipo = 0, "m2", "ml") & "'," & Replace(CStr(Preco), ",", ".") & "," & CStr(0) & "," & CStr(0) & "," & Replace(CStr(Preco), ",", ".") & "," & Replace(CStr(Base), ",", ".") & "," & Replace(CStr(Altura), ",", ".") & "," & Replace(CStr(Espessura), ",", ".") & ",'0'," & veio & ",?,'" & CStr(Date.Now) & "'," & CStr(1) & "," & Replace(CStr(Preco * 1), ",", ".") & ")"
        cmd.CommandText = insert
        cmd.Parameters.AddWithValue("@Codigo", Codigo)
        cmd.Parameters.AddWithValue("@Descricao", Trim(Descricao))
        cmd.Parameters.AddWithValue("@CodFornecedor", Codigo)
        Dim x As Integer = cmd.ExecuteNonQuery()
        ' Reached only when ExecuteNonQuery does not throw, so failed rows are not counted.
        i = i + 1
        cn2.Close()
    End Sub
    ''' <summary>
    ''' Overwrites the matched materiais row with the class fields, with numbers formatted the same
    ''' way as in the insert.
    ''' </summary>
    Sub AtualizaLinhaDemateriaisEMLepton(ByVal cn3 As OleDbConnection)
        cn3.Close()
        cn3.Open()
        Dim cmd As OleDbCommand = cn3.CreateCommand
        ' Positional parameters again: Descricao, CodFornecedor, then the matched catalogue code
        ' (CodigoInterno) in the WHERE clause. Changing the order of the Add calls below changes
        ' which value lands where.
        Dim update As String = "UPDATE materiais SET [Descricao] = ?, [Categoria] = '" & If(Tipo = 0, "Chapa", "Fita") & "', [Unidade] = '" & If(Tipo = 0, "m2", "ml") & "', [Preco] = " & Replace(CStr(Preco), ",", ".") & ", [Valor final] = " & Replace(CStr(Preco), ",", ".") & ", [Parametro1] = " & Replace(CStr(Base), ",", ".") & ", [Parametro2] = " & Replace(CStr(Altura), ",", ".") & ", [Parametro3] = " & Replace(CStr(Espessura), ",", ".") & ", [Img] = '', [Veio] = " & veio & ", [CodFornecedor] = ?, [Data] = '" & CStr(Date.Now) & "', [Qtde] = " & CStr(1) & ", [ValorEstoque] = " & Replace(CStr(Preco * 1), ",", ".") & " WHERE [Codigo] = ?"
        ' Replaces the command created above with one bound to the update text on the same
        ' connection.
        cmd = New OleDbCommand(update, cn3)
        cmd.Parameters.AddWithValue("@Descricao", Trim(Descricao))
        cmd.Parameters.AddWithValue("@CodFornecedor", Codigo)
        cmd.Parameters.AddWithValue("@Codigo", CodigoInterno)
        Dim xx As Integer = cmd.ExecuteNonQuery()
        ' Counts updates alongside inserts, so the size check in Atualizar sees both.
        i = i + 1
        cn3.Close()
    End Sub

End Class
