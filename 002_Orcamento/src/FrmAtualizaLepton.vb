''' <summary>
''' Copies plate and edge-band records from a SQL Server database into the VIDRIOS table of an
''' Access database, updating rows found by external code and inserting the rest. On load the form
''' arms a one-second timer; the first tick stops it, runs Atualizar once and disposes the form.
''' Atualizar reads the Chapas and Fitas tables into datasets, fills the shared fields (Codigo,
''' Base, Tipo, veio and others) from each row, and calls InsereLinhaMaterial, which builds its
''' commands from those fields. The fields must therefore be set for a row before each call, and the
''' counter i supplies internal codes for inserts.
''' </summary>
Public Class FrmAtualizaLepton
    ''' <summary>
    ''' ConnString and conexão are set here and again in the constructor with the same text;
    ''' GetConfig opens and closes conexão for each lookup.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public conexão As New SqlClient.SqlConnection(ConnString)
    Public Arquivo As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=C:\leptonfull\LEPTON.MDB"
    ''' <summary>
    ''' Opened in Atualizar and shared by InsereLinhaMaterial, ExisteCodigoCorte and
    ''' GetUltimoCodigo; ExisteMaterialCorte closes and reopens it.
    ''' </summary>
    Public cn As System.Data.OleDb.OleDbConnection
    Public drCurrent As DataRow
    ''' <summary>
    ''' These fields act as implicit parameters: Atualizar writes them for each row and
    ''' InsereLinhaMaterial and AtualizaLinhaMaterial read them. i is the next internal code to
    ''' insert and Prog counts rows shown in the label.
    ''' </summary>
    Public num As Integer = 0, Preco As Double = 0, Valor As Double = 0, Base As Double = 0, Altura As Double = 0, Espessura As Double = 0, BaseMin As Double = 0, AlturaMin As Double = 0, Codigo As String = Nothing, CodigoInterno As String = Nothing, CodigoExterno As String = Nothing, Descricao As String = Nothing, xcodigo As String = Nothing, textura As String = Nothing, veio As String = "N", Giro As Boolean = False, Tipo As String = "0", i As Integer = 0, Prog As Integer = 0

    Public Sub New()
        Me.InitializeComponent()
        ' Here you have to initialize your form.
        ' Here goes you code
        Me.ConnString = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
        Me.conexão = New SqlClient.SqlConnection(ConnString)
    End Sub


    ''' <summary>
    ''' Load only arms the timer, so the import runs from the first tick, after Load has returned.
    ''' </summary>
    Private Sub FrmAtualiza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub
    Private tipoexp, dirtex As String
    ''' <summary>
    ''' Prss counts rows across both loops and drives the progress bar; Percent is its whole-number
    ''' percentage.
    ''' </summary>
    Private Prss As Integer = 0, Percent As Integer = 0
    Dim Data As String = ""
    Public Sub Atualizar()

        If System.IO.File.Exists("C:\leptonfull\LEPTON.MDB".Replace("\", "/")) Then ' "/" also separates on Mono, which reads "\" as part of a name
            Arquivo = "Provider=Microsoft.ACE.OleDb.12.0; Data Source=C:\leptonfull\LEPTON.MDB"
        Else
            ' With no Access file the user is warned and nothing is opened or written.
            MsgBox("O banco de dados do plano de corte não foi encontrado!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        cn = New System.Data.OleDb.OleDbConnection(Arquivo)
        cn.Open()

        ' A parameter that GetConfig cannot read comes back as "1".
        tipoexp = GetConfig("expmed")
        dirtex = GetConfig("dirtex")
        Dim s As String
        s = "SELECT * FROM Chapas"
        Dim cmd As New SqlClient.SqlCommand(s, conexão)
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Dim ds As New DataSet
        ' The adapter opens conexão if it is closed and closes it again, so both tables are loaded
        ' in full before any row is written.
        da.Fill(ds, "Chapas")
        Dim ss As String
        ss = "SELECT * FROM Fitas"
        Dim cmds As New SqlClient.SqlCommand(ss, conexão)
        Dim das As New SqlClient.SqlDataAdapter(cmds)
        Dim dss As New DataSet
        das.Fill(dss, "Fitas")
        System.Windows.Forms.Application.DoEvents()
        Progbar.Visible = True
        ' The bar spans both tables. For example, 40 plates and 10 bands give 50; after the 20th
        ' plate Percent is 20 * 100 / 50 = 40.
        Progbar.Maximum = ds.Tables("Chapas").Rows.Count + dss.Tables("Fitas").Rows.Count
        Progbar.Step = 1

        Progbar.Value = 0
        Try
            ' Internal codes restart at 1 on each run; codes already taken in VIDRIOS are skipped
            ' by the retry in InsereLinhaMaterial.
            i = 1
            Prog = 0
            For j As Integer = 0 To ds.Tables("Chapas").Rows.Count - 1
                Me.drCurrent = ds.Tables("Chapas").Rows(j)
                Me.Codigo = Trim(Me.drCurrent("Codigo").ToString)
                ' Shows the position and code, for example "3 de 50  ABC".
                LbRegistro.Text = CStr(Prog + 1) & " de " & CStr(Progbar.Maximum) & "  " & Me.Codigo
                If IsDBNull(drCurrent("Descricao")) = False Then
                    Descricao = Trim(Me.drCurrent("Descricao").ToString)
                Else
                    Descricao = ""
                End If
                CodigoExterno = Codigo
                Me.Tipo = "0" 'Chapa
                ' Base and Altura are scaled by 10, so 275 becomes 2750.
                Me.Base = CDbl(Me.drCurrent("Base")) * 10
                Me.Altura = CDbl(Me.drCurrent("Altura")) * 10
                ' Thickness is scaled like the sizes, keeping fractions.
                ' For example, 2.5 becomes 25.
                Me.Espessura = CDbl(Me.drCurrent("Espessura")) * 10
                ' Preco and Valor get the same price; only Preco is written to VIDRIOS by the
                ' commands shown.
                Me.Preco = CDbl(Me.drCurrent("Preco"))
                Me.Valor = CDbl(Me.drCurrent("Preco"))
                ' Veio is a bit, and True converts to -1, hence Abs. Any other value keeps veio
                ' from the previous plate. For the first plate that value is "N".
                Select Case Math.Abs(CInt(Me.drCurrent("Veio")))
                    Case 0
                        Me.veio = "N"
                    Case 1
                        Me.veio = "S"
                End Select
                ' Plates get a fixed minimum of 3000 for both sizes, while bands get 0.
                Me.BaseMin = 3000
                Me.AlturaMin = 3000
                Me.textura = ""
                ' CodigoInterno takes i without advancing it; InsereLinhaMaterial advances i only
                ' when it inserts, so rows that are only updated use no code.
                CodigoInterno = CStr(i)
                CodigoExterno = Codigo
                Me.InsereLinhaMaterial()
                Prss = Prss + 1
                Progbar.Value = Prss
                Percent = (Prss * 100) / Progbar.Maximum
                lbPercent.Text = Percent & " %"
                Prog = Prog + 1
                ' The loops run on the UI thread, so DoEvents lets the label and bar repaint after
                ' each row.
                System.Windows.Forms.Application.DoEvents()
            Next
            ' Bands go through the same fields as plates, with Tipo "1", zero sizes and an empty
            ' veio.
            For k As Integer = 0 To dss.Tables("Fitas").Rows.Count - 1
                Me.drCurrent = dss.Tables("Fitas").Rows(k)
                Me.Codigo = Trim(Me.drCurrent("Codigo").ToString)
                LbRegistro.Text = CStr(Prog + 1) & " de " & CStr(Progbar.Maximum) & "  " & Me.Codigo
                If IsDBNull(drCurrent("Descricao")) = False Then
                    Descricao = Trim(Me.drCurrent("Descricao").ToString)
                Else
                    Descricao = ""
                End If
                If IsDBNull(drCurrent("Codigo")) = False Then
                    CodigoExterno = Codigo
                Else
                    CodigoExterno = ""
                End If
                Me.Tipo = "1" 'Fita
                Me.Base = 0
                Me.Altura = 0
                Me.Preco = CDbl(Me.drCurrent("Preco"))
                Me.Valor = CDbl(Me.drCurrent("Preco"))
                Me.Espessura = CDbl(Me.drCurrent("Espessura")) * 10
                Me.veio = ""
                Me.BaseMin = 0
                Me.AlturaMin = 0
                Me.textura = ""
                CodigoInterno = CStr(i)
                CodigoExterno = Codigo
                Me.InsereLinhaMaterial()
                Prss = Prss + 1
                Progbar.Value = Prss
                Percent = (Prss * 100) / Progbar.Maximum
                lbPercent.Text = Percent & " %"
                Prog = Prog + 1
                System.Windows.Forms.Application.DoEvents()
            Next
        Catch ex As Exception
            ' Any exception stops both loops for the rest of the run; the connection is still
            ' closed afterwards.
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
        cn.Close()

    End Sub
    ''' <summary>
    ''' Finds the Parametros row whose trimmed, lowercased Codigo equals the lowercased key and
    ''' returns its third column, trimmed. When no row matches, Read returns False and reading the
    ''' item throws, so the result is 1; Trim turns that into the string "1".
    ''' </summary>
    Public Function GetConfig(ByVal codeitem As String) As Object
        Dim CMD As SqlClient.SqlCommand = Nothing, DA As SqlClient.SqlDataReader = Nothing, C As Object = 0
        ' Closing first keeps Open from throwing when the connection is already open.
        conexão.Close()
        conexão.Open()
        Dim s As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        CMD = conexão.CreateCommand
        CMD.CommandText = s
        CMD.Parameters.AddWithValue("@codigo", LCase(codeitem))
        Try
            DA = CMD.ExecuteReader()
            DA.Read()
            C = Trim(DA.Item(2))
        Catch ex As Exception
            C = 1
        End Try
        conexão.Close()
        Return Trim(C)
    End Function
    ''' <summary>
    ''' Tries an UPDATE by external code first; only when no row is affected does it INSERT a new
    ''' row with CodigoInterno as CODIGO and the derived xcodigo. All values come from the shared
    ''' fields set by Atualizar.
    ''' </summary>
    Sub InsereLinhaMaterial()
        Try

            Dim CMDs As System.Data.OleDb.OleDbCommand
            Dim Retorno As Integer
            Dim sql As String = "UPDATE VIDRIOS " & _
                                "SET [tipo] = ?, " & _
                                "[PRECIO] = ?, " & _
                                "[BASE] = ?, " & _
                                "[ALTURA] = ?, " & _
                                "[ESPESOR] = ?, " & _
                                "[DIRECCION] = ?, " & _
                                "[BASE_MIN] = ?, " & _
                                "[ALTURA_MIN] = ?, " & _
                                "[textura] = ?, " & _
                                "[descri] = ? " & _
                                "WHERE [COD_EXT] = ? "

            ' OLE DB placeholders are positional, so parameters must be added in the order of the
            ' "?" marks; their names are ignored.
            CMDs = New System.Data.OleDb.OleDbCommand(sql, cn)
            CMDs.Parameters.AddWithValue("@tipo", If(Tipo, ""))
            CMDs.Parameters.AddWithValue("@preco", Preco)
            CMDs.Parameters.AddWithValue("@base", Base)
            CMDs.Parameters.AddWithValue("@altura", Altura)
            CMDs.Parameters.AddWithValue("@espessura", Espessura)
            CMDs.Parameters.AddWithValue("@veio", If(veio, ""))
            CMDs.Parameters.AddWithValue("@basemin", BaseMin)
            CMDs.Parameters.AddWithValue("@alturamin", AlturaMin)
            CMDs.Parameters.AddWithValue("@textura", If(textura, ""))
            CMDs.Parameters.AddWithValue("@descricao", If(Descricao, ""))
            CMDs.Parameters.AddWithValue("@codext", If(CodigoExterno, ""))

            Retorno = CMDs.ExecuteNonQuery()
            ' Zero means no VIDRIOS row has this external code; when several rows share it, all of
            ' them were updated.
            If Retorno = 0 Then
                ' xcodigo joins the decimal ASCII codes of each character, so CodigoInterno "12"
                ' gives bytes 49 and 50 and xcodigo "4950".
                Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(LTrim(RTrim(CodigoInterno)))
                xcodigo = ""
                For Each myByte As Byte In b
                    xcodigo = xcodigo & myByte.ToString()
                    Application.DoEvents()
                Next myByte
                ' The column order here differs from the UPDATE, and the parameters below follow
                ' this list.
                Dim sqlssss As String = "INSERT INTO VIDRIOS (CODIGO, PRECIO, BASE, ALTURA, ESPESOR, DIRECCION, BASE_MIN, ALTURA_MIN, COD_EXT, textura, descri, tipo, xcodigo) VALUES " & _
                " (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                Dim CMD As System.Data.OleDb.OleDbCommand
                Dim Retorno1 As Integer

                CMD = New System.Data.OleDb.OleDbCommand(sqlssss, cn)
                CMD.Parameters.AddWithValue("@codigo", If(CodigoInterno, ""))
                CMD.Parameters.AddWithValue("@preco", Preco)
                CMD.Parameters.AddWithValue("@base", Base)
                CMD.Parameters.AddWithValue("@altura", Altura)
                CMD.Parameters.AddWithValue("@espessura", Espessura)
                CMD.Parameters.AddWithValue("@veio", Trim(veio))
                CMD.Parameters.AddWithValue("@basemin", BaseMin)
                CMD.Parameters.AddWithValue("@alturamin", AlturaMin)
                CMD.Parameters.AddWithValue("@codext", CodigoExterno.TrimEnd)
                CMD.Parameters.AddWithValue("@textura", If(textura, ""))
                CMD.Parameters.AddWithValue("@descricao", Trim(Descricao))
                CMD.Parameters.AddWithValue("@tipo", If(Tipo, ""))
                CMD.Parameters.AddWithValue("@xcodigo", Trim(xcodigo))

                Retorno1 = CMD.ExecuteNonQuery()
                ' i advances only when the INSERT returns without an exception.
                i = i + 1
            End If
            Application.DoEvents()

        Catch ex As System.Data.OleDb.OleDbException
            Application.DoEvents()

            ' On an OleDbException with this error code while the internal code is already in use,
            ' the next internal code is tried by calling this method again, and the UPDATE runs
            ' again first. Each consecutive failure adds one level of recursion. Any other error
            ' is only shown to the user.
            If ex.ErrorCode = -2147467259 AndAlso ExisteCodigoCorte(CodigoInterno) Then
                i = i + 1
                CodigoInterno = CStr(i)
                InsereLinhaMaterial()
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Counts VIDRIOS rows with this internal code. Any error returns False, which makes the caller
    ''' show the message instead of retrying.
    ''' </summary>
    Private Function ExisteCodigoCorte(ByVal Codigo As String) As Boolean
        Try
            Dim CMD As System.Data.OleDb.OleDbCommand = cn.CreateCommand
            CMD.CommandText = "SELECT COUNT(*) FROM VIDRIOS WHERE CODIGO=?"
            CMD.Parameters.AddWithValue("@codigo", If(Codigo, ""))
            Return CInt(CMD.ExecuteScalar()) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Updates, by trimmed external code, every VIDRIOS row that matches, writing the shared fields
    ''' and also resetting COD_EXT to its right-trimmed value. It never inserts, and errors are only
    ''' shown.
    ''' </summary>
    Public Sub AtualizaLinhaMaterial()
        Try
            Dim CMDs As System.Data.OleDb.OleDbCommand
            Dim Retorno As Integer
            Dim sql As String = "UPDATE VIDRIOS  " & _
                                "SET  descri = ? , " & _
                                "textura = ? , " & _
                                "BASE = ?  , " & _
                                "ALTURA = ?, " & _
                                "ESPESOR = ?, " & _
                                "PRECIO = ? ," & _
                                "COD_EXT = ?, " & _
                                "DIRECCION = ?, " & _
                          "tipo = ?, " & _
                          "BASE_MIN = ?, " & _
                          "ALTURA_MIN = ? " & _
                          "WHERE Ltrim(Rtrim(COD_EXT)) = ? "

            CMDs = New System.Data.OleDb.OleDbCommand(sql, cn)
            CMDs.Parameters.AddWithValue("@descricao", Trim(Descricao))
            CMDs.Parameters.AddWithValue("@textura", Trim(textura))
            CMDs.Parameters.AddWithValue("@base", Base)
            CMDs.Parameters.AddWithValue("@altura", Altura)
            CMDs.Parameters.AddWithValue("@espessura", Espessura)
            CMDs.Parameters.AddWithValue("@preco", Preco)
            CMDs.Parameters.AddWithValue("@codext", CodigoExterno.TrimEnd)
            CMDs.Parameters.AddWithValue("@veio", Trim(veio))
            CMDs.Parameters.AddWithValue("@tipo", If(Tipo, ""))
            CMDs.Parameters.AddWithValue("@basemin", BaseMin)
            CMDs.Parameters.AddWithValue("@alturamin", AlturaMin)
            ' The filter value is added last because its placeholder is the last "?" in the
            ' statement.
            CMDs.Parameters.AddWithValue("@codextfiltro", LTrim(RTrim(CodigoExterno)))

            Retorno = CMDs.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Reopens cn and returns True when any VIDRIOS row has exactly this external code; query
    ''' errors return False.
    ''' </summary>
    Private Function ExisteMaterialCorte(ByVal Codigo As String) As Boolean
        Dim Resultado As Boolean = False
        cn.Close()
        cn.Open()
        Dim s As String = "SELECT * FROM VIDRIOS WHERE COD_EXT=?", CMD As System.Data.OleDb.OleDbCommand = Nothing, dr As System.Data.OleDb.OleDbDataReader
        CMD = cn.CreateCommand
        CMD.CommandText = s
        CMD.Parameters.AddWithValue("@codext", If(Codigo, ""))
        Try
            dr = CMD.ExecuteReader
            If dr.HasRows = True Then

                Resultado = True

                Return Resultado
            End If

            Resultado = False

        Catch ex As Exception
            Resultado = False
        End Try

        Return Resultado
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first matters because the DoEvents calls inside Atualizar would otherwise let
        ' further ticks start the import again.
        Timer1.Stop()
        Atualizar()
        Timer1.Enabled = False
        ' Disposing closes the form once the import ends, whether it finished or failed.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns MAX(CODIGO) + 1, so a maximum of "41" gives 42. On an empty table MAX yields NULL,
    ''' the conversion throws, and the result is 1; any other error also gives 1.
    ''' </summary>
    Private Function GetUltimoCodigo() As Integer
        Dim s As String = "SELECT MAX(CODIGO) FROM VIDRIOS", CMD As System.Data.OleDb.OleDbCommand = Nothing, Resultado As Integer = 1, dr As System.Data.OleDb.OleDbDataReader
        CMD = cn.CreateCommand
        CMD.CommandText = s
        Try
            dr = CMD.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                Resultado = CInt(LTrim(RTrim(dr(0)))) + 1
                Return Resultado
            End If

            Resultado = 1

        Catch ex As Exception
            Resultado = 1
        End Try

        Return Resultado
    End Function
End Class
