' Copies sheet rows (table Chapas) and edge-band rows (table Fitas) from the SQL Server budget
' database into the materiais table of an Access cutting-plan database reached through OLE DB. On
' load, a timer fires once after one second, runs Atualizar and then disposes the form. Atualizar
' finds the Access file, opens the shared connection cn, loads both SQL tables and, for each row,
' fills the form-level fields before calling InsereLinhaMaterial. InsereLinhaMaterial reads those
' fields, so every field must be assigned before each call. When the insert fails with one
' particular OLE DB error code, AtualizaLinhaMaterial rewrites the existing row that has the same
' Codigo.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Public Class FrmAtualizaCorte
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlConnection(ConnString)
    Public Cadastro As String = "C:\Program Files (x86)\DomusCADC\cadastro.mdb"
    ''' <summary>
    ''' Holds an ACE OLE DB connection string only when the file exists, and Nothing otherwise.
    ''' Atualizar recomputes it from whichever install folder it finds.
    ''' </summary>
    Public Arquivo As String = IIf(File.Exists(Cadastro), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
    Public cn As OleDbConnection
    ''' <summary>
    ''' drCurrent and the fields below work as the implicit arguments of InsereLinhaMaterial and
    ''' AtualizaLinhaMaterial. A field keeps the previous row's value unless the current loop
    ''' iteration reassigns it.
    ''' </summary>
    Public drCurrent As DataRow
    Public num As Integer = 0
    Public Preco As Double = 0
    Public Valor As Double = 0
    Public Base As Double = 0
    Public Altura As Double = 0
    Public Espessura As Double = 0
    Public BaseMin As Double = 0
    Public AlturaMin As Double = 0
    Public Codigo As String = Nothing
    Public CodigoExterno As String = Nothing
    Public Descricao As String = Nothing
    Public textura As String = Nothing
    ''' <summary>
    ''' Veio is concatenated straight into the SQL text without quotes, unlike the text columns,
    ''' which are bound as parameters.
    ''' </summary>
    Public veio As String = "N"
    Public Giro As Boolean = False
    Public Tipo As String = "0"
    Public i As Integer = 0
    Dim tipoexp As String
    Dim dirtex As String
    Public Prog As Integer = 0
    ''' <summary>
    ''' Prss counts rows across both loops and is not reset inside Atualizar, so within one run the
    ''' bar goes from 1 up to Maximum.
    ''' </summary>
    Dim Prss As Integer = 0
    Dim Percent As Integer = 0
    ''' <summary>
    ''' Bound to the Data column on insert. Nothing in this class assigns it another value.
    ''' </summary>
    Dim Data As String = ""

    Public Sub New()
        InitializeComponent()
        ConnString = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
        conexão = New SqlConnection(ConnString)
    End Sub

    Private Sub FrmAtualiza_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The one-second delay lets the form appear and paint before the long copy begins in the
        ' Tick handler.
        Timer1.Enabled() = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' The newer install folder is checked before the older one. If neither holds the file, a
    ''' warning is shown and the method returns before any connection is opened.
    ''' </summary>
    Public Sub Atualizar()
        If File.Exists("C:\Program Files (x86)\DomusCAD20C\cadastro.mdb".Replace("\", "/")) Then ' "/" also separates on Mono, which reads "\" as part of a name
            Cadastro = "C:\Program Files (x86)\DomusCAD20C\cadastro.mdb"
            Arquivo = IIf(File.Exists(Cadastro.Replace("\", "/")), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
        ElseIf File.Exists("C:\Program Files (x86)\DomusCADC\cadastro.mdb".Replace("\", "/")) Then
            Cadastro = "C:\Program Files (x86)\DomusCADC\cadastro.mdb"
            Arquivo = IIf(File.Exists(Cadastro.Replace("\", "/")), "Provider=Microsoft.ACE.OleDb.12.0; Data Source=" & Cadastro, Nothing)
        Else
            MsgBox("O banco de dados do plano de corte não foi encontrado!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' cn stays open for the whole run and is shared by the insert and update methods. It is
        ' closed after the Try, so a row error caught below still closes it; a failure to open
        ' propagates to the caller.
        cn = New OleDbConnection(Arquivo)
        cn.Open()
        Try
        Dim sqlchapa As String
        Dim daChapas As SqlDataAdapter
        Dim scChapas As SqlCommand
        Dim dsChapas As DataSet
        ' GetConfig opens and closes conexão itself for each key.
        tipoexp = GetConfig("expmed")
        dirtex = GetConfig("dirtex")
        sqlchapa = "SELECT * FROM Chapas"
        scChapas = New SqlCommand(sqlchapa, conexão)
        daChapas = New SqlDataAdapter(scChapas)
        dsChapas = New DataSet
        ' Fill opens and closes conexão on its own when it is closed.
        daChapas.Fill(dsChapas, "Chapas")

        Dim sqlfita As String
        Dim daFitas As SqlDataAdapter
        Dim scFitas As SqlCommand
        Dim dsFitas As DataSet
        sqlfita = "SELECT * FROM Fitas"
        scFitas = New SqlCommand(sqlfita, conexão)
        daFitas = New SqlDataAdapter(scFitas)
        dsFitas = New DataSet
        daFitas.Fill(dsFitas, "Fitas")
        Application.DoEvents()

        Progbar.Visible() = True
        ' A single bar covers both loops. For example, 40 sheets and 10 bands give Maximum 50.
        Progbar.Maximum() = dsChapas.Tables("Chapas").Rows.Count + dsFitas.Tables("Fitas").Rows.Count
        Progbar.Step = 1
        Progbar.Value = 0
        'ProgBar
        Dim y As Integer
        Dim x As Integer
        ' A null grain, price or thickness is stored as 0. A row that cannot be converted lands in
        ' this Catch and ends both loops. Rows already written stay written.
            i = 1
            Prog = 0
            For y = 0 To dsChapas.Tables("Chapas").Rows.Count - 1

                ' Codigo comes from ToString, so a null code becomes an empty string instead of
                ' throwing.
                drCurrent = dsChapas.Tables("Chapas").Rows(y)
                Codigo = Trim(drCurrent.Item("Codigo").ToString)
                LbRegistro.Text() = Prog + 1 & " de " & Progbar.Maximum() & "  " & Codigo
                If Not IsDBNull(drCurrent.Item("Descricao")) Then
                    Descricao = Trim(drCurrent.Item("Descricao").ToString)
                Else
                    Descricao = ""
                End If
                If Not IsDBNull(drCurrent.Item("Codigo")) Then
                    CodigoExterno = Codigo
                Else
                    CodigoExterno = ""
                End If


                Tipo = "Chapa"
                ' These direct assignments convert implicitly, so a null or non-numeric sheet
                ' value throws here.
                Base = drCurrent.Item("Base")
                Altura = drCurrent.Item("Altura")
                Preco = drCurrent.Item("Preco")
                Valor = drCurrent.Item("Preco")
                Espessura = drCurrent.Item("Espessura")
                ' A null grain becomes "0" for sheets; bands always get "0".
                If Not IsDBNull(drCurrent.Item("Veio")) Then veio = drCurrent.Item("Veio") Else veio = "0"
                ' Sheets get a minimum usable size of 300 by 300, while bands get 0 and 0.
                BaseMin = 300
                AlturaMin = 300
                textura = ""
                CodigoExterno = Codigo
                InsereLinhaMaterial()

                'ProgressBar
                Prss = Prss + 1
                Progbar.Value = Prss
                ' Worked example: Prss 25 and Maximum 50 give 2500 / 50 = 50, shown as "50 %".
                ' CInt rounds any fractional result.
                Percent = CInt((Prss * 100) / Progbar.Maximum)
                lbPercent.Text = Percent & " %"
                Prog = Prog + 1
                Application.DoEvents()
                'ProgressBar
            Next

            For x = 0 To dsFitas.Tables("Fitas").Rows.Count - 1
                drCurrent = dsFitas.Tables("Fitas").Rows(x)
                Codigo = Trim(drCurrent.Item("Codigo").ToString)
                LbRegistro.Text() = Prog + 1 & " de " & Progbar.Maximum() & "  " & Codigo
                If Not IsDBNull(drCurrent.Item("Descricao")) Then
                    Descricao = Trim(drCurrent.Item("Descricao").ToString)
                Else
                    Descricao = ""
                End If
                If Not IsDBNull(drCurrent.Item("Codigo")) Then
                    CodigoExterno = Codigo
                Else
                    CodigoExterno = ""
                End If


                Tipo = "Fita"
                ' Bands have no sheet dimensions, so Base is fixed at 100 and Altura at 0.
                ' Espessura still goes to Parametro3.
                Base = 100
                Altura = 0
                If Not IsDBNull(drCurrent.Item("Preco")) Then Preco = drCurrent.Item("Preco") Else Preco = 0
                Valor = Preco
                If Not IsDBNull(drCurrent.Item("Espessura")) Then Espessura = drCurrent.Item("Espessura") Else Espessura = 0
                veio = "0"
                BaseMin = 0
                AlturaMin = 0
                textura = ""
                CodigoExterno = Codigo
                InsereLinhaMaterial()

                'ProgressBar
                Prss = Prss + 1
                Progbar.Value = Prss
                Percent = CInt((Prss * 100) / Progbar.Maximum)
                lbPercent.Text = Percent & " %"
                Prog = Prog + 1
                Application.DoEvents()
                'ProgressBar
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
        cn.Close()

    End Sub

    ''' <summary>
    ''' Closing before opening makes the call work whether or not conexão was left open. Codigo is
    ''' trimmed and lowercased on the server and compared with the lowercased key, so the match
    ''' ignores case and surrounding spaces. The third column of the first matching row is returned
    ''' as trimmed text. If no row matches, Read returns False, reading the item throws, and the
    ''' result is "1".
    ''' </summary>
    Public Function GetConfig(ByVal codeitem As String)
        Dim sql As String
        Dim cmd As SqlCommand
        Dim r As SqlDataReader
        Dim res As Object = 0
        conexão.Close()
        conexão.Open()
        sql = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        cmd = conexão.CreateCommand
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@codigo", LCase(codeitem))
        Try
            r = cmd.ExecuteReader()
            r.Read()
            res = Trim(r.Item(2))
        Catch ex As Exception
            res = 1
        End Try
        conexão.Close()
        Return Trim(res)
    End Function

    ''' <summary>
    ''' Text values are bound through "?" placeholders, while numbers are concatenated after
    ''' replacing a comma with a dot. With a decimal-comma culture, 12,5 therefore becomes 12.5.
    ''' Fornecedor is '0', IPI and FRETE are 0, Qtde is 1 and ValorEstoque equals Preco. The unit is
    ''' m2 for Chapa and ml for anything else.
    ''' </summary>
    Public Sub InsereLinhaMaterial()
        Dim teste As String = ""
        Try
            Dim sql As String = "INSERT INTO materiais ([Codigo],[Descricao],[Fornecedor],[Categoria],[Unidade],[Preco],[IPI],[FRETE],[Valor final],[Parametro1],[Parametro2],[Parametro3],[Img],[Veio],[CodFornecedor],[Data],[Qtde],[ValorEstoque],[MinBase],[MinAltura]) " _
                                & "VALUES (?,?,'0',?,'" & If(Tipo = "Chapa", "m2", "ml") & "'," & Preco.ToString.Replace(",", ".") & "," & 0 & "," & 0 & "," & Valor.ToString.Replace(",", ".") & "," & Base.ToString.Replace(",", ".") & "," & Altura.ToString.Replace(",", ".") & "," & Espessura.ToString.Replace(",", ".") & ",?," & veio & ",?,?," & 1 & "," & Preco.ToString.Replace(",", ".") & "," & BaseMin.ToString.Replace(",", ".") & "," & AlturaMin.ToString.Replace(",", ".") & ") "
            ' Keeps the final SQL text so it can be shown if the insert fails.
            teste = sql

            Dim cmd As New OleDbCommand(sql, cn)
            ' OLE DB binds parameters by position, not by name, so these six calls must stay in
            ' the same order as the "?" marks: Codigo, Descricao, Categoria, Img, CodFornecedor,
            ' Data.
            cmd.Parameters.AddWithValue("@Codigo", Codigo)
            cmd.Parameters.AddWithValue("@Descricao", Trim(Descricao))
            cmd.Parameters.AddWithValue("@Categoria", Tipo)
            cmd.Parameters.AddWithValue("@Img", textura)
            cmd.Parameters.AddWithValue("@CodFornecedor", CodigoExterno)
            cmd.Parameters.AddWithValue("@Data", Data)
            Dim tmp As Integer = cmd.ExecuteNonQuery
            i = i + 1
        Catch ex As OleDbException
            ' Only this error code switches to an update of the existing row. Any other OLE DB
            ' error is shown together with the SQL. Non-OLE DB exceptions, and any exception from
            ' the update, rise to Atualizar's Catch, which ends both loops.
            If ex.ErrorCode = -2147467259 Then
                AtualizaLinhaMaterial()
            Else
                MsgBox(ex.Message & vbCr & ex.StackTrace & vbCr & vbCr & teste, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Public Sub AtualizaLinhaMaterial()
        ' Replace on a Double first turns it into culture-formatted text and then swaps comma for
        ' dot, which matches the insert's formatting. Data is left unchanged, and CodFornecedor is
        ' taken from Codigo.
        Dim sql As String = "UPDATE materiais SET [Descricao] = ?, [Categoria] = ?, [Unidade] = '" & If(Tipo = "Chapa", "m2", "ml") & "', [Preco] = " & Replace(Preco, ",", ".") & ", [Valor final] = " & Replace(Valor, ",", ".") & ", [Parametro1] = " & Replace(Base, ",", ".") & ", [Parametro2] = " & Replace(Altura, ",", ".") & ", [Parametro3] = " & Replace(Espessura, ",", ".") & ", [Img] = ?, [Veio] = " & veio & ", [CodFornecedor] = ?, [Qtde] = " & 1 & ", [ValorEstoque] = " & Replace(Preco * 1, ",", ".") & ", [MinBase] = " & Replace(BaseMin * 1, ",", ".") & ", [MinAltura] = " & Replace(AlturaMin * 1, ",", ".") & " WHERE [Codigo] = ?"

        Dim cmd As New OleDbCommand(sql, cn)
        ' The parameters follow placeholder order: Descricao, Categoria, Img, CodFornecedor, and
        ' then the Codigo used in WHERE.
        cmd.Parameters.AddWithValue("@Descricao", Trim(Descricao))
        cmd.Parameters.AddWithValue("@Categoria", Tipo)
        cmd.Parameters.AddWithValue("@Img", textura)
        cmd.Parameters.AddWithValue("@CodFornecedor", Codigo)
        cmd.Parameters.AddWithValue("@Codigo", Codigo)
        Dim tmp As Integer = cmd.ExecuteNonQuery
    End Sub

    ''' <summary>
    ''' Reopens cn, returns True when at least one materiais row has the given code, and closes cn
    ''' on every return path. A query error yields False, and a Nothing code is searched as "".
    ''' </summary>
    Private Function ExisteMaterialCorte(ByVal Codigo As String) As Boolean
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim r As OleDbDataReader
        'Verifica DB
        cn.Close()
        cn.Open()
        sql = "SELECT * FROM materiais WHERE Codigo=?"
        cmd = cn.CreateCommand
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Try
            r = cmd.ExecuteReader()
            If r.HasRows Then
                cn.Close()
                Return True
            Else
                cn.Close()
                Return False
            End If
        Catch ex As Exception
            cn.Close()
            Return False
        End Try
    End Function


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping the timer first keeps DoEvents inside Atualizar from delivering another Tick
        ' and starting a second run. After the copy the form disposes itself.
        Timer1.Stop()
        Atualizar()
        Timer1.Enabled() = False
        Me.Dispose()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
