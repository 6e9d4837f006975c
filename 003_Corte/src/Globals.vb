' Holds the cutting program's shared state and the routines that fill it. That state is a single
' SQL connection, session fields, section-tag constants, cached object lists, folder paths and
' cutting options. GetMaquina makes sure the maquinas table exists and is seeded (through
' VerificaTabelaMaquinas and InsertMaquinas), then loads the active machine's options into the
' module fields, either from Parametros rows or from a semicolon-packed string. SetMat loads a
' material through GetMaterial into the xListaMateriais cache with a derived price, and GetMat
' reads fields back from that cache. SetLanguage, SaveLanguage, TranslatorLanguage and GetItem
' harvest and apply per-form UI text through a pipe-and-semicolon file named after the Language
' number, and most database routines here close and reopen the shared connection themselves, so
' conexão must be assigned before any of them runs.
Imports System.Data.SqlClient
Imports System.Globalization

Module Globals

#Region "VARIAVEIS GLOBAIS VBCorte"

    ''' <summary>
    ''' Single connection shared by every database routine in this module. GetDesconto, GetMaquina,
    ''' VerificaTabelaMaquinas and InsertMaquinas close and reopen it before each use, and
    ''' GetMaterial closes it when done, so a reader held open on it elsewhere becomes unusable
    ''' after any of these calls.
    ''' </summary>
    Friend conexão As SqlConnection

    Friend Usuario As String
    Friend Privilegios As String
    Friend NomeVendedor As String

    ''' <summary>
    ''' Section tags come as [NAME] and [FIMNAME] pairs, with FIM marking the end. MdlNomePro and
    ''' MdlPlano share the same text, as do MdlFimNomePro and MdlFimPlano, so the two pairs cannot
    ''' be told apart by tag alone. MdlStatus through MdlValCola have no end tag.
    ''' </summary>
    Public Const MdlDados As String = "[DADOS]"
    Public Const MdlFimDados As String = "[FIMDADOS]"
    Public Const MdlNomePro As String = "[PLANO]"
    Public Const MdlFimNomePro As String = "[FIMPLANO]"
    Public Const MdlLista As String = "[LISTA]"
    Public Const MdlFimLista As String = "[FIMLISTA]"
    Public Const MdlFimArq As String = "[FIMARQUIVO]"
    Public Const MdlPasso As String = "[PASSO]"
    Public Const MdlFimPasso As String = "[FIMPASSO]"
    Public Const MdlCodigos As String = "[CODIGOS]"
    Public Const MdlFimCodigos As String = "[FIMCODIGOS]"
    Public Const MdlPlacas As String = "[PLACAS]"
    Public Const MdlFimPlacas As String = "[FIMPLACAS]"
    Public Const MdlPlano As String = "[PLANO]"
    Public Const MdlFimPlano As String = "[FIMPLANO]"
    Public Const MdlBordas As String = "[BORDAS]"
    Public Const MdlFimBordas As String = "[FIMBORDAS]"
    Public Const MdlSerra As String = "[SERRA]"
    Public Const MdlFimSerra As String = "[FIMSERRA]"
    Public Const MdlSobraPlano As String = "[SOBRASPLANO]"
    Public Const MdlFimSobraPlano As String = "[FIMSOBRASPLANO]"
    Public Const MdlSobrasUtil As String = "[SOBRAUTIL]"
    Public Const MdlFimSobrasUtil As String = "[FIMSOBRAUTIL]"
    Public Const MdlRelatorio As String = "[RELATORIO]"
    Public Const MdlFimRelatorio As String = "[FIMRELATORIO]"
    Public Const MdlStatus As String = "[STATUS]"
    Public Const MdlManual As String = "[MANUAL]"
    Public Const MdlQtdCola As String = "[QTDCOLAGEM]"
    Public Const MdlMedCola As String = "[MEDCOLAGEM]"
    Public Const MdlValCola As String = "[VALCOLAGEM]"

    ''' <summary>
    ''' GetMat, SetMat and GetPlanosCorte call Count or Find on xListaMateriais, xListaFitas and
    ''' xListaChapas without a Nothing check, so these lists must be created before those routines
    ''' run.
    ''' </summary>
    Public xListaMateriais As List(Of Material)
    Public xListaFitas As List(Of Borda)
    Public xListaSobras As List(Of Sobra)
    Public xListaChapas As List(Of Chapa)
    Public xListaPedacos As List(Of Pedaco)
    Public xListaCortes As List(Of Corte)
    Public xListaPecas As List(Of Lista)
    ''' <summary>
    ''' Replaced with a new list by every GetPlanosCorte call, holding copies of the sheets that
    ''' match one code.
    ''' </summary>
    Public xIDsViewers As List(Of Chapa)
    Public ListaPecasOrder As List(Of Lista)
    Public ListaPecasEtiq As List(Of Pedaco)

    Public xMaterial As Material
    Public xFita As Borda
    Public xSobra As Sobra
    Public xChapa As Chapa
    Public xPedaco As Pedaco
    Public xCorte As Corte
    Public xPeca As Lista
    Public xColagem As Colagem

    ''' <summary>
    ''' These paths are fixed once, when the module initializes, from the application folder. Dir,
    ''' xres, DirLang, Preview and PreviewPrint end in a backslash, while pedidos and dirtex do not,
    ''' so GetMaterial builds its texture path by joining dirtex directly to the stored file name.
    ''' </summary>
    Friend Dir As String = My.Application.Info.DirectoryPath & "\"
    Friend xres As String = My.Application.Info.DirectoryPath & "\xres\"
    Friend pedidos As String = My.Application.Info.DirectoryPath & "\planos"
    Friend dirtex As String = My.Application.Info.DirectoryPath & "\imgs"
    Friend DirLang As String = My.Application.Info.DirectoryPath & "\language\"
    Friend Preview As String = My.Application.Info.DirectoryPath & "\temp\preview\"
    Friend PreviewPrint As String = My.Application.Info.DirectoryPath & "\temp\previewprint\"
    ''' <summary>
    ''' mdfcru is built from Dir, so it must stay declared after Dir, because module fields are
    ''' initialized in declaration order.
    ''' </summary>
    Public mdfcru As String = Dir & "mdf_cru.jpg"
    Friend Version As String = "CyneVex Corte "
    Friend CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
    Friend nVersao As Integer = 20
    Friend temp As String = "temp"
    Friend Ext As String = ".dcc"
    Friend NomePro As String = "Plano1"

    ''' <summary>
    ''' Assigning Today() to a String converts the date once, at module initialization, with the
    ''' current culture's short date format. The value is not refreshed afterwards.
    ''' </summary>
    Friend Data As String = Today()

    Friend NomeCli As String = Nothing
    Friend ObsPlano As String = Nothing
    Friend Pedido As String = Nothing

    Friend Otimizado As Boolean = False
    Friend Manual As Boolean = False

    Friend DespFitas As Single = 0

    Friend DataExpire As String = Nothing
    Friend ContatoEmail As String = "comercial@cynevex.example"
    Friend ContatoTelefone As String = "(11) 5555-0100"

    ''' <summary>
    ''' RefilarSobras, printsobras and printpecas are also overwritten by GetMaquina from the active
    ''' machine's settings. The print flags change only when the packed string has enough fields.
    ''' </summary>
    Public RefilarSobras As Boolean = False
    Public printsobras As Boolean = False
    Public printpecas As Boolean = False
    Public Gravado As Boolean = False
    Public usefitas As Boolean = False
    Public descfitas As Boolean = False

#End Region

#Region "VARIAVEIS PUBLICAS"

    ''' <summary>
    ''' Both separators are captured from the culture at module start, and GetMaquina reads them
    ''' again. GetDesconto and GetMaquina rewrite '.' or ',' in stored text to SepDecimalNum before
    ''' converting it to Single, so stored numbers parse whichever separator they were saved with.
    ''' </summary>
    Public SepDecimalDin As String = CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    Public SepDecimalNum As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

    Public Language As Integer = 0
    ''' <summary>
    ''' New String(0, 0) {} creates a 1 by 1 array, not an empty one, so both upper bounds start at
    ''' 0.
    ''' </summary>
    Public IDsViewers(,) As String = New String(0, 0) {}
    Public ColorsFitas(,) As String = New String(0, 0) {}
    Public CountViewers As Integer = 0
    Public CountViewersPrint As Integer = 0
    Public usarCodFitas As Boolean = False

    Public Operacao0 As Integer = 0
    Public Operacao1 As Integer = 0
    Public Operacao2 As Integer = 0
    Public ValorOp0 As Single = 0
    Public ValorOp1 As Single = 0
    Public ValorOp2 As Single = 0

    Public MatAtual As Integer = 0

    Public flagMensagens1 As Boolean = False
    Public flagMensagens2 As Boolean = False

    ''' <summary>
    ''' TipoCorte, FasesCorte, unificar, Maqhoriz, lsobramin, lcortemin and refila2lados are all
    ''' loaded by GetMaquina. For machine 0 they come from Parametros rows; for any other machine
    ''' they come from the packed settings string.
    ''' </summary>
    Public TipoCorte As Integer = 0
    Public FasesCorte As Integer = 0
    Public ordenpecas As Integer = 0
    Public unificar As Integer = 0
    Public Maqhoriz As Integer = 0
    Public cobrarscorte As Integer = 0

    Public cobrarrefilo As Integer = 0
    Public lsobramin As Single = 0
    Public lcortemin As Single = 0
    Public tiposcorte As Integer = 0
    Public cobrarscolagem As Integer = 0
    Public tiposcolagem As Integer = 0
    ''' <summary>
    ''' valorscolagem, despchapa, despfitapercent and despfitamm are Strings initialized from the
    ''' number 0, which VB converts to the text "0".
    ''' </summary>
    Public valorscolagem As String = 0

    Public tipocalcmats As Integer = 0
    Public tipocalccha As Integer = 0
    Public despchapa As String = 0

    Public tipocalcfita As Integer = 0
    Public despfitapercent As String = 0
    Public despfitamm As String = 0

    Public somardespcol As Integer = 0
    Public sombrearplano As Integer = 0
    Public mostrartex As Integer = 0

    Public valorscorte As Single = 0

    Public dirpedidos As String = ""
    Public printpages As Integer
    Public ordemlista As Integer = 0

    Public selectmaq As Integer = 0

    ''' <summary>
    ''' saw, RX and RY have no initializer and stay 0 until GetMaquina sets them.
    ''' </summary>
    Public saw As Single
    Public RX As Single
    Public RY As Single
    Public imgprev As Bitmap
    Public impcolor As Integer = 0
    Public inverter As Integer = 0
    Public incluilista As Integer = 0

    Public etiqadic As Integer = 0
    Public etiqadicqtd As Integer = 1
    Public codebarauto As Integer = 0
    Public codebardig As Integer = 8
    Public preenchersob As Integer = 0
    Public estiloborda As Integer = 0
    Public printlocal As Integer = 0
    Public refila2lados As Integer = 0

#End Region

#Region "VARIAVEIS SIERRA.NET"

    Public sbrush() As Brush

    Public QtdeChapas As Integer
    Public CAMINHO_FONTES As String = My.Application.Info.DirectoryPath & "\fonts\"

    ''' <summary>
    ''' GetMaquina fills these from the active maquinas row. PosDisc comes from column b, EmpMax
    ''' from c, DirExpo from a, Acrescimo from d and RefiloInterno from e; EmpMax, Acrescimo and
    ''' RefiloInterno are rounded to one decimal.
    ''' </summary>
    Public PosDisc As Integer
    Public EmpMax As Single
    Public DirExpo As String
    Public Maqatual As Integer
    Public Acrescimo As Single
    Public RefiloInterno As Single

    Public Desconto As Single

    Public _Fonte As Font

    Public flagOtimizar As Boolean = False
    Public OtiPrss As Integer = 0
    Public OtiPercent As Integer = 0
    Public QtdTotalPecas As Integer = 0
    Public OtiProgress As Integer = 0
    Public aumento As Single = 0.1
    ''' <summary>
    ''' Set by GetMaquina to the Modelo column (index 2) of the active machine.
    ''' </summary>
    Public DescriMaquina As String = ""
    Public usedetalhe As Integer = 1
    Public vTrdCount As Integer = 0

#End Region

#Region "CONFIGURAÇÃO GLOBAL"

    ''' <summary>
    ''' Loads the whole Parametros table into a new DataSet under the name "config".
    ''' SqlDataAdapter.Fill opens conexão if it is closed and returns it to that state afterwards,
    ''' so callers need not open it. GetMaquina reads column 0 of each row as the parameter code and
    ''' column 2 as its value.
    ''' </summary>
    Public Function ConfigDS() As DataSet
        Dim SqlStr As String = "SELECT * FROM Parametros"

        Dim cmd As New SqlCommand(SqlStr, conexão)

        Dim da As New SqlDataAdapter(cmd)

        Dim ds As New DataSet

        da.Fill(ds, "config")

        Return ds

    End Function

    ''' <summary>
    ''' Returns a database file path. If the pointer file arquivo exists and its text (with line
    ''' breaks removed) names an existing file, that path is returned; otherwise the result is
    ''' cadastro.mdb in the application folder. A pointer to a file that does not exist shows an
    ''' error box before falling back, while a missing pointer file falls back silently.
    ''' </summary>
    Public Function dblocal(arquivo As String) As String
        Dim link As String = Nothing

        If IO.File.Exists(arquivo) Then
            Dim strm As New IO.StreamReader(arquivo)
            Dim tmp As String = strm.ReadToEnd
            strm.Close()
            ' Line breaks are removed anywhere in the text, not only at the end, so a path saved
            ' with a trailing newline still resolves.
            tmp = tmp.Replace(vbCrLf, "").Replace(vbLf, "")
            If IO.File.Exists(tmp) Then
                link = tmp
            Else
                ' Style 16 is the critical-stop icon.
                MsgBox("Não foi possivel acessar o banco de dados: " & tmp, 16)
                link = My.Application.Info.DirectoryPath & "\cadastro.mdb"
            End If
        Else
            link = My.Application.Info.DirectoryPath & "\cadastro.mdb"
        End If

        Return link
    End Function

    ''' <summary>
    ''' Returns column index 2 of the Parametros row whose trimmed Codigo equals the trimmed item.
    ''' The value comes back as text with both '.' and ',' replaced by the current separator, so
    ''' "0.5" becomes "0,5" under a comma culture. Any failure inserts a new row for item with Valor
    ''' '0' and returns the Integer 0. The return type is Object, so callers get either a String or
    ''' 0.
    ''' </summary>
    Public Function GetDesconto(item As String)
        Dim resultado As Object
        ' Close followed by Open yields a freshly opened connection whatever state the caller left
        ' it in. Close on an already closed connection does nothing.
        conexão.Close()
        conexão.Open()

        Dim SqlStr As String = "SELECT * FROM Parametros WHERE LTRIM(RTRIM([Codigo]))=@codigo"

        Dim cmd As SqlCommand = conexão.CreateCommand
        cmd.CommandText = SqlStr
        cmd.Parameters.AddWithValue("@codigo", Trim(item))

        Try
            Dim reader As SqlDataReader
            reader = cmd.ExecuteReader()

            ' When no row matches, Read returns False and the indexer below throws, so the Catch
            ' handles a missing code by seeding it.
            reader.Read()

            resultado = reader(2).ToString.Replace(".", SepDecimalNum).Replace(",", SepDecimalNum)

        Catch ex As Exception

            ' Reopening closes the reader left open by the failed read. Without that, the INSERT
            ' would fail on a connection that does not allow multiple active result sets.
            conexão.Close()
            conexão.Open()

            Dim sqlins As String = "INSERT INTO Parametros ([Codigo],[Valor]) VALUES (@codigo, '" & 0 & "')"

            Dim comm As New SqlCommand(sqlins, conexão)
            ' The code is stored untrimmed. Lookups trim both sides, so surrounding spaces do not
            ' prevent a later match.
            comm.Parameters.AddWithValue("@codigo", If(item, ""))
            comm.ExecuteNonQuery()
            conexão.Close()

            resultado = 0
        End Try

        conexão.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the id of the first maquinas row with ativado '1' and, as a side effect, loads that
    ''' machine's cutting options into the module fields. It returns 0 when the table check fails or
    ''' an error occurs. Because 0 is also the id of the manual row, the value alone does not tell
    ''' the manual machine from a failure. Non-SQL exceptions from VerificaTabelaMaquinas propagate
    ''' out, since that call sits outside the Try.
    ''' </summary>
    Public Function GetMaquina() As Object

        Dim maquina As Integer = 0

        If VerificaTabelaMaquinas() = True Then

            ' The separators are refreshed so the parsing below follows the culture in effect now,
            ' not the one at module start.
            SepDecimalDin = CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
            SepDecimalNum = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

            Try

                conexão.Close()
                conexão.Open()

                Dim SqlStr As String = "SELECT * FROM maquinas WHERE [ativado]='1'"

                Dim cmd As New SqlCommand(SqlStr, conexão)
                Dim da As New SqlDataAdapter(cmd)

                Dim ds As New DataSet

                Dim row As DataRow

                Dim str As Integer = cmd.ExecuteNonQuery()

                If str <> 0 Then

                    da.Fill(ds, "maquinas")
                    ' Only the first active row is used. With several rows marked ativado '1' and
                    ' no ORDER BY, which row wins depends on the order SQL Server returns them.
                    row = ds.Tables("maquinas").Rows(0)
                    ' Column positions follow the CREATE TABLE in VerificaTabelaMaquinas. Index 0
                    ' is id and 2 is Modelo; 4 (a) feeds DirExpo, 5 (b) PosDisc, 6 (c) EmpMax, 7
                    ' (d) Acrescimo, 8 (e) RefiloInterno, and 9 (f) the packed settings string.
                    maquina = row(0)
                    DescriMaquina = row(2)
                    ' Default packed settings, used when column f is NULL. The non-zero-machine
                    ' branch below splits this string on ';' and assigns fields by position.
                    Dim strpos As String = "0;4;4.3;10;10;1;0;1;0.0;1;0;0"
                    ' The two branches differ only in which character is rewritten. Under a comma
                    ' culture '.' becomes ','; otherwise ',' becomes SepDecimalNum. Either way
                    ' "4.3" and "4,3" both parse as 4.3 before rounding to one decimal. A NULL
                    ' column gives 0, or Nothing for DirExpo.
                    If SepDecimalNum = "," Then
                        PosDisc = If(IsDBNull(row(5)), 0, row(5))
                        EmpMax = If(IsDBNull(row(6)), 0, Math.Round(CSng(row(6).ToString.Replace(".", SepDecimalNum)), 1))
                        DirExpo = If(IsDBNull(row(4)), Nothing, row(4))
                        Acrescimo = If(IsDBNull(row(7)), 0, Math.Round(CSng(row(7).ToString.Replace(".", SepDecimalNum)), 1))
                        RefiloInterno = If(IsDBNull(row(8)), 0, Math.Round(CSng(row(8).ToString.Replace(".", SepDecimalNum)), 1))
                        strpos = If(IsDBNull(row(9)), "0;4;4.3;10;10;1;0;1;0.0;1;0;0", row(9).ToString)
                    Else
                        PosDisc = If(IsDBNull(row(5)), 0, row(5))
                        EmpMax = If(IsDBNull(row(6)), 0, Math.Round(CSng(row(6).ToString.Replace(",", SepDecimalNum)), 1))
                        DirExpo = If(IsDBNull(row(4)), Nothing, row(4))
                        Acrescimo = If(IsDBNull(row(7)), 0, Math.Round(CSng(row(7).ToString.Replace(",", SepDecimalNum)), 1))
                        RefiloInterno = If(IsDBNull(row(8)), 0, Math.Round(CSng(row(8).ToString.Replace(",", SepDecimalNum)), 1))
                        strpos = If(IsDBNull(row(9)), "0;4;4.3;10;10;1;0;1;0.0;1;0;0", row(9).ToString)
                    End If


                    ' Machine id 0 takes its options from individual Parametros rows, matched by
                    ' trimmed code with the value in column 2; any other machine takes them from
                    ' the packed string. Codes not tested here are ignored. An option whose code
                    ' is absent from Parametros keeps its previous value.
                    If maquina = 0 Then
                        For Each par As Object In ConfigDS.Tables("config").Rows
                            If Trim(par.Item(0).ToString) = "serra" Then
                                If SepDecimalNum = "," Then
                                    ' saw is assigned from text after the separator rewrite,
                                    ' relying on VB's implicit String-to-Single conversion with
                                    ' the current culture.
                                    saw = par.Item(2).ToString.Replace(".", SepDecimalNum)
                                Else
                                    saw = par.Item(2).ToString.Replace(",", SepDecimalNum)
                                End If
                            End If
                            If Trim(par.Item(0).ToString) = "RX" Then
                                If SepDecimalNum = "," Then
                                    ' RX and RY are read through GetDesconto rather than from the
                                    ' row in hand. GetDesconto re-queries Parametros and closes
                                    ' conexão afterwards. The loop is unaffected, because ConfigDS
                                    ' already copied the rows into a DataSet.
                                    RX = GetDesconto("RX").ToString.Replace(".", SepDecimalNum)
                                Else
                                    RX = GetDesconto("RX").ToString.Replace(",", SepDecimalNum)
                                End If
                            End If
                            If Trim(par.Item(0).ToString) = "RY" Then
                                If SepDecimalNum = "," Then
                                    RY = GetDesconto("RY").ToString.Replace(".", SepDecimalNum)
                                Else
                                    RY = GetDesconto("RY").ToString.Replace(",", SepDecimalNum)
                                End If
                            End If
                            If Trim(par.Item(0).ToString) = "inicortes" Then
                                TipoCorte = CInt(par.Item(2).ToString)
                            End If
                            If Trim(par.Item(0).ToString) = "fases" Then
                                FasesCorte = CInt(par.Item(2).ToString)
                            End If

                            If Trim(par.Item(0).ToString) = "refilarsobras" Then
                                If CInt(par.Item(2).ToString) = 1 Then
                                    RefilarSobras = True
                                Else
                                    RefilarSobras = False
                                End If
                            End If

                            If Trim(par.Item(0).ToString) = "uniareas" Then
                                unificar = CInt(par.Item(2).ToString)
                            End If
                            If Trim(par.Item(0).ToString) = "maqhoriz" Then
                                Maqhoriz = CInt(par.Item(2).ToString)
                            End If
                            If Trim(par.Item(0).ToString) = "lsobramin" Then
                                lsobramin = CSng(par.Item(2).ToString.Replace(".", SepDecimalNum))
                            End If
                            If Trim(par.Item(0).ToString) = "lcortemin" Then
                                lcortemin = CSng(par.Item(2).ToString.Replace(".", SepDecimalNum))
                            End If
                            If Trim(par.Item(0).ToString) = "refila2lados" Then
                                refila2lados = CInt(par.Item(2).ToString)
                            End If
                            ' Lets the window process pending messages between parameter rows.
                            Application.DoEvents()
                        Next
                    Else
                        If Not IsNothing(strpos) Then
                            ' Example with the default string "0;4;4.3;10;10;1;0;1;0.0;1;0;0",
                            ' which has 12 fields. It gives TipoCorte 0, FasesCorte 4, saw 4.3, RX
                            ' 10, RY 10, RefilarSobras True, unificar 0, Maqhoriz 1, lsobramin 0,
                            ' printpecas True, printsobras False and lcortemin 0. refila2lados is
                            ' left untouched because there is no thirteenth field.
                            Dim posit() As String = strpos.Split(";")
                            If posit.Count > 1 Then
                                TipoCorte = CInt(posit(0))
                                FasesCorte = CInt(posit(1))
                                saw = CSng(posit(2).Replace(".", SepDecimalNum))
                                RX = CSng(posit(3).Replace(".", SepDecimalNum))
                                RY = CSng(posit(4).Replace(".", SepDecimalNum))
                                If CInt(posit(5)) = 1 Then
                                    RefilarSobras = True
                                Else
                                    RefilarSobras = False
                                End If

                                unificar = CInt(posit(6))
                                Maqhoriz = CInt(posit(7))
                                lsobramin = CSng(posit(8).Replace(".", SepDecimalNum))
                                ' lcortemin is reset to 0 first, so a string with eleven or fewer
                                ' fields does not keep the value loaded for a previous machine.
                                lcortemin = 0

                                ' These Count checks let shorter strings load. Fields from index 9
                                ' onward are optional, and when they are absent printpecas,
                                ' printsobras and refila2lados keep their current values.
                                If posit.Count > 9 Then
                                    ' If(...,1,0) yields an Integer, which VB converts to Boolean,
                                    ' so "1" gives True and any other text gives False.
                                    printpecas = If(posit(9) = "1", 1, 0)
                                End If
                                If posit.Count > 10 Then
                                    printsobras = If(posit(10) = "1", 1, 0)
                                End If

                                If posit.Count > 11 Then lcortemin = CSng(posit(11))

                                If posit.Count > 12 Then refila2lados = CInt(posit(12))
                            End If
                        End If

                    End If

                End If

                conexão.Close()

                Return maquina

            Catch ex As Exception
                conexão.Close()

                ' On any failure the connection is closed, the message box is shown and 0 is
                ' returned. Fields assigned before the failure keep their new values.
                MsgBox("Erro ao obter Maquina!" & vbCrLf & ex.Message(), vbOKOnly + vbCritical)
                Return 0
            End Try

        End If

        Return 0

    End Function

    ''' <summary>
    ''' Makes sure the maquinas table exists and is seeded, returning True when GetMaquina may query
    ''' it. SQL Server error 208 (invalid object name) means the table is absent, so it is created
    ''' and then seeded. Any other SqlException falls back to InsertMaquinas, and the method returns
    ''' whatever that call returns. Exceptions that are not SqlException are not caught here.
    ''' </summary>
    Private Function VerificaTabelaMaquinas() As Boolean
        Try

            conexão.Close()
            conexão.Open()

            Dim SqlStr As String = "SELECT * FROM maquinas WHERE [id]='0'"

            Dim cmd As New SqlCommand(SqlStr, conexão)

            Dim str As Integer = cmd.ExecuteNonQuery()

            If str = 0 Then
                InsertMaquinas()
            End If
            conexão.Close()
            Return True

        Catch ex As SqlException

            conexão.Close()

            If ex.Number = 208 Then

                Try

                    conexão.Close()
                    conexão.Open()

                    ' Columns a to k are generic text slots. GetMaquina reads a through f by
                    ' position (indexes 4 to 9), so reordering these columns changes which setting
                    ' each one feeds.
                    Dim SqlCreateStr As String = "CREATE TABLE maquinas (id int PRIMARY KEY, Marca varchar(50), Modelo varchar(50), ativado int, a varchar(MAX), b varchar(30), c varchar(30), d varchar(30), e varchar(30), f varchar(MAX), g varchar(20), h varchar(20), i varchar(20), j varchar(20), k varchar(20))"

                    Dim cmdcreate As New SqlCommand(SqlCreateStr, conexão)
                    cmdcreate.ExecuteNonQuery()

                    ' The result of InsertMaquinas is not used on this path; once the CREATE
                    ' succeeds, the method returns True.
                    InsertMaquinas()


                    Return True

                Catch ex2 As SqlException
                    conexão.Close()
                    MsgBox("Erro ao criar a tabela Máquinas! " & vbCr & ex.Message & vbCr & vbCr & "Code: " & ex.Number, vbOKOnly + vbCritical)

                    Return False
                End Try

            Else

                If InsertMaquinas() Then

                    Return True
                Else
                    MsgBox("Erro ao verificar Máquinas! " & vbCr & ex.Message & vbCr & ex.StackTrace & vbCr & "Code: " & ex.Number, vbOKOnly + vbCritical)
                    Return False
                End If

            End If

        End Try

    End Function

    ''' <summary>
    ''' Seeds maquinas with ids 0 to 7, and only id 0 is marked ativado '1'. A freshly seeded table
    ''' therefore makes the manual configuration active, and GetMaquina then reads options from
    ''' Parametros. Each insert runs on a newly reopened connection and no transaction wraps them.
    ''' If one fails, such as a duplicate id when rows already exist, the rows inserted before it
    ''' remain and False is returned after the message.
    ''' </summary>
    Private Function InsertMaquinas() As Boolean
        Try
            conexão.Close()
            conexão.Open()
            ' Row 0 leaves column a empty and sets b, c and d to '0'. GetMaquina turns these into
            ' DirExpo "", PosDisc 0, EmpMax 0 and Acrescimo 0, and its NULL e and f become
            ' RefiloInterno 0 and the default packed string.
            Dim SqlInsert0 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo],[ativado],[a],[b],[c],[d]) VALUES ('0','MANUAL','CONFIGURAÇÃO MANUAL','1','','0','0','0')"
            Dim cmdinsert0 As New SqlCommand(SqlInsert0, conexão)
            cmdinsert0.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            ' Rows 1 to 7 each store a folder path in column a and numeric text in b, c and d.
            ' GetMaquina reads these into DirExpo, PosDisc, EmpMax and Acrescimo only when that
            ' row is the active one.
            Dim SqlInsert1 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('1','SCM','STAR 3.4 I-CUT OU TITANIUM','0','C:\Icut','1','60','0.1')"
            Dim cmdinsert1 As New SqlCommand(SqlInsert1, conexão)
            cmdinsert1.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert2 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('2','SCM','SIGMA WINCUT','0','C:\WinCut','1','60','0')"
            Dim cmdinsert2 As New SqlCommand(SqlInsert2, conexão)
            cmdinsert2.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert3 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('3','ROUTER','CNC DXF','0','C:\Router','1','0','0')"
            Dim cmdinsert3 As New SqlCommand(SqlInsert3, conexão)
            cmdinsert3.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert4 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('4','GIBEN','GVISION','0','C:\Giben','1','0','0')"
            Dim cmdinsert4 As New SqlCommand(SqlInsert4, conexão)
            cmdinsert4.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert5 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('5','SCM','ACCORD SOFTMATIC','0','C:\Tecmatic','1','0','0')"
            Dim cmdinsert5 As New SqlCommand(SqlInsert5, conexão)
            cmdinsert5.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert6 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('6','USIKRAFT','SPEED EVOLUTION WPS','0','C:\Wps','2','0','0')"
            Dim cmdinsert6 As New SqlCommand(SqlInsert6, conexão)
            cmdinsert6.ExecuteNonQuery()

            conexão.Close()
            conexão.Open()
            Dim SqlInsert7 As String = "INSERT INTO maquinas ([id],[Marca],[Modelo], [ativado],[a],[b],[c],[d]) VALUES ('7','INMES','IM-2900 V30 Electronic','0','C:\Inmes','2','0','0')"
            Dim cmdinsert7 As New SqlCommand(SqlInsert7, conexão)
            cmdinsert7.ExecuteNonQuery()

            conexão.Close()
            Return True
        Catch ex As SqlException
            conexão.Close()

            MsgBox("Erro ao inserir Máquinas! " & ex.Message & vbCr & vbCr & ex.StackTrace & vbCr & vbCr & "Code: " & ex.Number, vbOKOnly + vbCritical)

            Return False
        End Try

    End Function

#End Region

#Region "OBTER MATERIAIS COM PRECO ATUALIZADO"

    ''' <summary>
    ''' Returns one field of the cached material whose Codigo equals Codigo, chosen by the key in
    ''' Item. An unknown key, an empty cache or no match all yield Nothing. It reads only
    ''' xListaMateriais and never the database, so SetMat must have cached the code first. The
    ''' "preco" key returns the price SetMat derived, not the raw Valor, which has no key here. Item
    ''' is declared ByRef but is not changed.
    ''' </summary>
    Public Function GetMat(Codigo As String, ByRef Item As String)

        Dim resultado As Object = Nothing
        Dim oMaterial As Material = Nothing

        If xListaMateriais.Count > 0 Then
            oMaterial = xListaMateriais.Find(Function(f As Material) f.Codigo = Codigo)

            If IsNothing(oMaterial) = False Then

                Select Case Item

                    Case "descricao"
                        resultado = oMaterial.Descricao
                    Case "tipo"
                        resultado = oMaterial.Tipo
                    Case "base"
                        resultado = oMaterial.Base
                    Case "altura"
                        resultado = oMaterial.Altura
                    Case "espessura"
                        resultado = oMaterial.Espessura
                    Case "preco"
                        resultado = oMaterial.Preco
                    Case "desp"
                        resultado = oMaterial.Desp
                    Case "tipocalc"
                        resultado = oMaterial.TipoCalculo
                    Case "aa"
                        resultado = oMaterial.aa
                    Case "bb"
                        resultado = oMaterial.bb
                    Case "cc"
                        resultado = oMaterial.cc
                    Case "dd"
                        resultado = oMaterial.dd
                    Case "ee"
                        resultado = oMaterial.ee
                    Case "ff"
                        resultado = oMaterial.ff
                    Case Else
                        resultado = Nothing
                End Select

            Else
                resultado = Nothing
            End If
        Else
            resultado = Nothing
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Rebuilds xIDsViewers with a new Chapa for every xListaChapas entry whose trimmed Codigo
    ''' equals chapa, in list order, copying each listed property. Only the list side is trimmed, so
    ''' callers should pass the code already trimmed. With no match, xIDsViewers ends as an empty
    ''' list rather than Nothing.
    ''' </summary>
    Public Sub GetPlanosCorte(chapa As String)
        Dim i As Integer = 0
        xIDsViewers = New List(Of Chapa)

        For i = 0 To xListaChapas.Count - 1
            If Trim(xListaChapas(i).Codigo) = chapa Then

                Dim nc As New Chapa

                nc.Index = xListaChapas(i).Index
                nc.Codigo = xListaChapas(i).Codigo
                nc.Descricao = xListaChapas(i).Descricao
                nc.Base = xListaChapas(i).Base
                nc.Altura = xListaChapas(i).Altura
                nc.QuantiCh = xListaChapas(i).QuantiCh
                nc.Corte = xListaChapas(i).Corte
                nc.CodigoBarra = xListaChapas(i).CodigoBarra
                nc.Imagem = xListaChapas(i).Imagem
                nc.Duplicatas = xListaChapas(i).Duplicatas
                nc.Cliente = xListaChapas(i).Cliente
                nc.eSobra = xListaChapas(i).eSobra
                nc.IdSobra = xListaChapas(i).IdSobra
                nc.Obs = xListaChapas(i).Obs
                nc.Plano = xListaChapas(i).Plano
                nc.Pedido = xListaChapas(i).Pedido
                xIDsViewers.Add(nc)

            End If
            ' DoEvents runs for every entry, matched or not, so the UI keeps processing messages
            ' during a long scan, and event handlers can run in the middle of the loop.
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Both ends are excluded: IsBetween(5, 5, 10) and IsBetween(10, 5, 10) are False, while
    ''' IsBetween(6, 5, 10) is True. When valor1 &gt;= valor2, no value passes.
    ''' </summary>
    Public Function IsBetween(pt As Integer, valor1 As Integer, valor2 As Integer) As Boolean
        Dim entre As Boolean = False
        If pt > valor1 And pt < valor2 Then
            entre = True
        End If
        Return entre
    End Function

    ''' <summary>
    ''' Reads the Materiais row whose trimmed Codigo equals the trimmed codigo and returns its
    ''' columns through ByRef arguments. The result is True only when a row is found. Scalar outputs
    ''' are reset first, so a miss returns zeros and empty strings. aa to zz are assigned only for
    ''' non-NULL columns and otherwise keep what the caller passed in. Columns are read by position,
    ''' so the physical column order of Materiais matters. Any exception shows a message box, closes
    ''' the connection and returns False.
    ''' </summary>
    Public Function GetMaterial(codigo As String, ByRef descri As String, ByRef texmat As String, ByRef refr As Double, ByRef refl As Double, ByRef opac As Double, ByRef clr As Integer, ByRef Base As Double, ByRef altu As Double, ByRef esp As Integer, ByRef tipo As Integer, ByRef valor As Double, ByRef link1 As String, ByRef link2 As String, ByRef link3 As String, ByRef aa As String, ByRef bb As String, ByRef cc As String, ByRef dd As String, ByRef ee As String, ByRef ff As String, ByRef gg As String, ByRef hh As String, ByRef ii As String, ByRef jj As String, ByRef kk As String, ByRef ll As String, ByRef mm As String, ByRef nn As String, ByRef oo As String, ByRef pp As String, ByRef qq As String, ByRef rr As String, ByRef ss As String, ByRef tt As String, ByRef uu As String, ByRef vv As String, ByRef ww As String, ByRef xx As String, ByRef yy As String, ByRef zz As String, ByRef cod2 As String, ByRef tipocalc As Integer, ByRef desp As Double, ByRef mark As Double, ByRef basmin As Double, ByRef altmin As Double, ByRef aum As Double, ByRef veio As Integer) As Boolean

        Dim retorno As Boolean = False

        Try
            cod2 = Nothing
            descri = Nothing
            texmat = Nothing

            clr = 0
            refr = 0
            refl = 0
            opac = 0

            Base = 0
            altu = 0
            esp = 0

            tipo = 0
            valor = 0

            link1 = ""
            link2 = ""
            link3 = ""

            tipocalc = 0
            desp = 0
            mark = 0
            basmin = 0
            altmin = 0
            aum = 0
            veio = 0

            ' Unlike the other routines, this one opens the connection only when it is Closed. It
            ' always closes it at the end, so a caller that had it open finds it closed
            ' afterwards.
            If conexão.State = ConnectionState.Closed Then conexão.Open()

            Dim SqlStr As String = "SELECT * FROM Materiais WHERE LTRIM(RTRIM(Codigo))=@codigo"

            Dim cmd As SqlCommand = conexão.CreateCommand
            cmd.CommandText = SqlStr
            cmd.Parameters.AddWithValue("@codigo", LTrim(RTrim(codigo)))

            Dim reader As SqlDataReader
            reader = cmd.ExecuteReader()

            If reader.Read Then

                ' Each column is trimmed as text and then converted implicitly to the output's
                ' type. A value the current culture cannot parse as a number throws and ends in
                ' the Catch.
                cod2 = If(IsDBNull(reader(16)), "", Trim(reader(16)))

                descri = If(IsDBNull(reader(1)), "", Trim(reader(1)))
                ' The texture path is dirtex plus the stored name with no separator added. The
                ' stored name must therefore start with a backslash for the path to point inside
                ' that folder.
                texmat = If(IsDBNull(reader(14)), "", dirtex + Trim(reader(14)))
                clr = If(IsDBNull(reader(21)), 0, Trim(reader(21)))

                refr = If(IsDBNull(reader(26)), 0, Trim(reader(26)))
                refl = If(IsDBNull(reader(27)), 0, Trim(reader(27)))
                opac = If(IsDBNull(reader(28)), 0, Trim(reader(28)))

                tipo = If(IsDBNull(reader(4)), 0, Trim(reader(4)))
                valor = If(IsDBNull(reader(5)), 0, Trim(reader(5)))
                desp = If(IsDBNull(reader(6)), 0, Trim(reader(6)))
                mark = If(IsDBNull(reader(7)), 0, Trim(reader(7)))
                tipocalc = If(IsDBNull(reader(9)), 0, Trim(reader(9)))
                aum = If(IsDBNull(reader(13)), 0, Trim(reader(13)))
                veio = If(IsDBNull(reader(15)), 0, Trim(reader(15)))
                basmin = If(IsDBNull(reader(18)), 0, Trim(reader(18)))
                altmin = If(IsDBNull(reader(19)), 0, Trim(reader(19)))


                Base = If(IsDBNull(reader(10)), 0, Trim(reader(10)))
                altu = If(IsDBNull(reader(11)), 0, Trim(reader(11)))
                esp = If(IsDBNull(reader(12)), 0, Trim(reader(12)))

                link1 = If(IsDBNull(reader(64)), "", Trim(reader(64)))
                link2 = If(IsDBNull(reader(65)), "", Trim(reader(65)))
                link3 = If(IsDBNull(reader(66)), "", Trim(reader(66)))

                If Not IsDBNull(reader(37)) Then aa = Trim(reader(37))
                If Not IsDBNull(reader(38)) Then bb = Trim(reader(38))
                If Not IsDBNull(reader(39)) Then cc = Trim(reader(39))
                If Not IsDBNull(reader(40)) Then dd = Trim(reader(40))
                If Not IsDBNull(reader(41)) Then ee = Trim(reader(41))
                If Not IsDBNull(reader(42)) Then ff = Trim(reader(42))
                If Not IsDBNull(reader(43)) Then gg = Trim(reader(43))
                If Not IsDBNull(reader(44)) Then hh = Trim(reader(44))
                If Not IsDBNull(reader(45)) Then ii = Trim(reader(45))
                If Not IsDBNull(reader(46)) Then jj = Trim(reader(46))
                If Not IsDBNull(reader(47)) Then kk = Trim(reader(47))
                If Not IsDBNull(reader(48)) Then ll = Trim(reader(48))
                If Not IsDBNull(reader(49)) Then mm = Trim(reader(49))
                If Not IsDBNull(reader(50)) Then nn = Trim(reader(50))
                If Not IsDBNull(reader(51)) Then oo = Trim(reader(51))
                If Not IsDBNull(reader(52)) Then pp = Trim(reader(52))
                If Not IsDBNull(reader(53)) Then qq = Trim(reader(53))
                If Not IsDBNull(reader(54)) Then rr = Trim(reader(54))
                If Not IsDBNull(reader(55)) Then ss = Trim(reader(55))
                If Not IsDBNull(reader(56)) Then tt = Trim(reader(56))
                If Not IsDBNull(reader(57)) Then uu = Trim(reader(57))
                If Not IsDBNull(reader(58)) Then vv = Trim(reader(58))
                If Not IsDBNull(reader(59)) Then ww = Trim(reader(59))
                If Not IsDBNull(reader(60)) Then xx = Trim(reader(60))
                If Not IsDBNull(reader(61)) Then yy = Trim(reader(61))
                If Not IsDBNull(reader(62)) Then zz = Trim(reader(62))

                retorno = True

            End If

            ' Closing the connection also closes the reader opened above.
            conexão.Close()

        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace & vbCr & "Material = " & codigo, vbOKOnly + vbCritical)
            conexão.Close()
        End Try

        Return retorno

    End Function


    ''' <summary>
    ''' Returns valor percent of valorOrig; for example, CalcDesp(200, 1) = 2 and CalcDesp(50, 10) =
    ''' 5.
    ''' </summary>
    Private Function CalcDesp(valorOrig As Double, valor As Double) As Double
        Return valorOrig * (valor / 100)
    End Function

    ''' <summary>
    ''' Ensures the material with this code is in xListaMateriais. It returns True if the material
    ''' was already cached or has just been loaded, and False for an empty code or a code
    ''' GetMaterial cannot find, caching nothing in that case. A new entry gets its fields from
    ''' GetMaterial and a Preco derived from Valor by material type. With Aplicar set, the materials
    ''' named in Link1 and Link2 are cached too.
    ''' </summary>
    Public Function SetMat(Codigo As String, Optional Aplicar As Boolean = False) As Boolean

        If Codigo = "" Then Return False

        Dim oMaterial As Material = Nothing

        ' A cached code returns True at once without touching the database, so later edits to
        ' Materiais are not seen while the entry stays in the list.
        If xListaMateriais.Count > 0 Then
            oMaterial = xListaMateriais.Find(Function(f As Material) f.Codigo = Codigo)
        End If

        If IsNothing(oMaterial) Then

            Dim cod2 As String = Nothing
            Dim descri As String = Nothing
            Dim texmat As String = Nothing
            Dim refr As Single = 0
            Dim refl As Single = 0
            Dim opac As Single = 0
            Dim clr As Integer = 0
            Dim B As Single = 0
            Dim L As Single = 0
            Dim e As Single = 0
            Dim i As Integer = 0
            Dim v As Single = 0
            Dim link1 As String = ""
            Dim link2 As String = ""
            Dim link3 As String = ""
            Dim res As Boolean = False
            Dim itenscalc As Integer = 0
            Dim L2 As Single = 0
            Dim B2 As Single = 0
            Dim Bmin As Single = 0
            Dim Amin As Single = 0
            Dim aum As Single = 0
            Dim veio As Integer = 0

            ' aa to zz start as "0" because GetMaterial leaves them unchanged for NULL columns, so
            ' a NULL column becomes "0" on the material.
            Dim aa As String = "0"
            Dim bb As String = "0"
            Dim cc As String = "0"
            Dim dd As String = "0"
            Dim ee As String = "0"
            Dim ff As String = "0"
            Dim gg As String = "0"
            Dim hh As String = "0"
            Dim ii As String = "0"
            Dim jj As String = "0"
            Dim kk As String = "0"
            Dim ll As String = "0"
            Dim mm As String = "0"
            Dim nn As String = "0"
            Dim oo As String = "0"
            Dim pp As String = "0"
            Dim qq As String = "0"
            Dim rr As String = "0"
            Dim ss As String = "0"
            Dim tt As String = "0"
            Dim uu As String = "0"
            Dim vv As String = "0"
            Dim ww As String = "0"
            Dim xx As String = "0"
            Dim yy As String = "0"
            Dim zz As String = "0"
            ' The locals map to GetMaterial's parameters by position, not by name. B, L and e
            ' receive Base, altu and esp; i receives tipo; v receives valor; itenscalc, L2 and B2
            ' receive tipocalc, desp and mark. Where a local's type differs from the ByRef
            ' parameter (Single for Double or Integer), VB passes a temporary and copies it back
            ' after the call.
            res = GetMaterial(Codigo, descri, texmat, refr, refl, opac, clr, B, L, e, i, v, link1, link2, link3, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz, cod2, itenscalc, L2, B2, Bmin, Amin, aum, veio)

            If res Then
                Dim nm As New Material
                With nm
                    .Codigo = Codigo
                    .Codigo2 = cod2
                    .Descricao = descri
                    .Base = B
                    .Altura = L
                    .Espessura = e
                    .Tipo = i
                    .Textura = texmat
                    .Cor = clr
                    .Glossness = refr
                    .Reflectivity = refl
                    .Transparecy = opac

                    .Valor = v
                    .TipoCalculo = itenscalc
                    .Desp = L2
                    .Markup = B2
                    .BaseMin = Bmin
                    .AlturaMin = Amin
                    .Aumento = aum
                    .Veio = veio

                    ' Preco is chosen by type. Types 0 to 2 and 26 to 28 divide Valor by
                    ' B*L/1000000, and types 3 to 8 and 11 divide it by B/1000. Types 9, 10 and
                    ' every other type keep Valor unchanged.
                    Select Case i
                        Case 0, 1, 2, 26, 27, 28
                            ' Example: B 2750, L 1850 and v 200 give a = 5.0875 and v/a = 39.312.
                            ' Adding CalcDesp(200, 1) = 2 gives 41.312, which rounds to 41.31,
                            ' plus 0.1 = 41.41. A zero B or L makes a zero and the quotient
                            ' non-finite; when its text is "NaN" or "Infinity", the price is set
                            ' to 0.
                            Dim a As Double = Math.Round((B * L / 1000000), 6)
                            Dim tp As Double = Math.Round(((v / a) + CalcDesp(v, 1)) * (1), 2) + 0.1
                            If tp.ToString = "NaN" Or tp.ToString = "Infinity" Then
                                tp = 0
                            End If
                            .Preco = tp
                        Case 3, 4, 5, 6, 7, 8, 11
                            ' Example: v 30 and B 2000 give 30 / 2 + 0.1 = 15.1. With B at 0, the
                            ' divisor falls back to 1, giving 30.1. Here the 0.1 is added before
                            ' rounding, unlike the area case.
                            Dim tpn As Double = Math.Round(((v / (If(B <> 0 And B <> Nothing, B / 1000, 1)))) + 0.1, 2)
                            If tpn.ToString = "NaN" Or tpn.ToString = "Infinity" Then
                                tpn = 0
                            End If
                            .Preco = tpn
                        Case 9, 10
                            .Preco = v
                        Case Else
                            .Preco = v
                    End Select

                    .Link1 = link1
                    .Link2 = link2
                    .Link3 = link3
                    ' Only aa through nn are copied onto the material; the values read for oo to
                    ' zz are not stored.
                    .aa = aa
                    .bb = bb
                    .cc = cc
                    .dd = dd
                    .ee = ee
                    .ff = ff
                    .gg = gg

                    .hh = hh
                    .ii = ii
                    .jj = jj
                    .kk = kk
                    .ll = ll
                    .mm = mm
                    .nn = nn

                End With
                xListaMateriais.Add(nm)

                ' Type 3 codes also get a Borda in xListaFitas, added only when no entry with that
                ' code exists. It carries the raw v, not the per-length Preco computed above.
                If i = 3 Then
                    Dim f As Borda = xListaFitas.Find(Function(c As Borda) c.Codigo = Codigo)
                    If IsNothing(f) Then
                        Dim fita As New Borda
                        fita.Codigo = Codigo
                        fita.Valor = v
                        xListaFitas.Add(fita)
                    End If
                End If

                ' Link3 is not followed. The recursive calls use the default Aplicar False, so
                ' links of linked materials are not loaded, and their return values are ignored.
                If Aplicar Then
                    If Trim(link1) <> "" Then SetMat(link1)
                    If Trim(link2) <> "" Then SetMat(link2)
                End If

                Return True
            Else
                Return False
            End If


        End If
        Return True
    End Function

#End Region

#Region "SETLANGUAGE"

    ''' <summary>
    ''' Applies one form's texts from the file DirLang &amp; Language &amp; ".dat", in which each
    ''' CR-separated record is FormName|Title|index|Name=Text;Name=Text. The matching record sets
    ''' frm.Text to its title and feeds its entries to TranslatorLanguage. When the file is missing,
    ''' is blank, does not mention the form, or has no matching record, SaveLanguage harvests the
    ''' current texts into a new record. The method writes that record and calls itself to apply it;
    ''' the recursive call passes no index, so it looks for index 0.
    ''' </summary>
    Public Sub SetLanguage(frm As Control, Optional index As Integer = 0)

        Dim str As String = Nothing
        Dim itens() As String = Nothing

        Dim itfound As Boolean = False

        If IO.File.Exists(DirLang & Language & ".dat") Then

            Dim strm As New IO.StreamReader(DirLang & Language & ".dat", System.Text.Encoding.Default)
            str = strm.ReadToEnd
            strm.Close()

            If Trim(str) <> Nothing Then
                ' Records are split on CR only. The LF that starts each following record is
                ' stripped from the fields before they are compared below.
                itens = str.Split(vbCr)

                ' Contains is a plain substring test on the whole file, so a form name that
                ' appears inside another record still enters the scan. If the scan then finds no
                ' match, the fallback after this If writes the record.
                If str.Contains(frm.Name) Then

                    If itens.Count > 0 Then

                        For i As Integer = 0 To itens.Count - 1
                            If itens(i) <> Nothing Then
                                Dim tform() As String = itens(i).Split("|")

                                If tform.Count > 1 Then
                                    ' Both the name (case-insensitive) and the index must match,
                                    ' so one form can hold several records that differ only by
                                    ' index.
                                    If Trim(LCase(tform(0).Replace(vbLf, ""))) = Trim(LCase(frm.Name)) And CInt(Trim(LCase(tform(2).Replace(vbLf, "")))) = index Then

                                        ' The last field, split on ';', is the Name=Text list. The
                                        ' format has no escaping, so a text containing ';' or '|'
                                        ' shifts the fields when read back.
                                        Dim itens2 As String() = tform(tform.Count - 1).Replace(vbLf, "").Split(";")

                                        If itens2.Count > 0 Then
                                            frm.Text = tform(1)
                                            TranslatorLanguage(frm, itens2)
                                            itfound = True
                                            Exit For
                                        End If
                                    End If

                                End If

                            End If
                        Next

                    End If

                Else
                    ' The file already exists here, so the record is appended (second argument
                    ' True). The blank-file branch below overwrites the file instead.
                    Dim outFile As New IO.StreamWriter(DirLang & Language & ".dat", True)
                    Dim linguage As New List(Of String)

                    SaveLanguage(frm, linguage)
                    Dim strconc As String = Nothing

                    For i As Integer = 0 To linguage.Count - 1
                        strconc = strconc & If(i = 0, linguage(i), ";" & linguage(i))
                    Next

                    ' The stored title is the form text before its last '-', so "Materiais -
                    ' Plano1" becomes "Materiais " with its trailing space. Text without '-' is
                    ' stored whole.
                    outFile.WriteLine(frm.Name & "|" & If(frm.Text.Contains("-"), frm.Text.Substring(0, frm.Text.LastIndexOf("-")), frm.Text) & "|" & index & "|" & strconc)
                    outFile.Close()
                    SetLanguage(frm)
                    itfound = True

                End If

            Else
                ' A file holding only whitespace is overwritten (append False) with this single
                ' record.
                Dim outFile As New IO.StreamWriter(DirLang & Language & ".dat", False)
                Dim linguage As New List(Of String)

                SaveLanguage(frm, linguage)
                Dim strconc As String = Nothing

                For i As Integer = 0 To linguage.Count - 1
                    strconc = strconc & If(i = 0, linguage(i), ";" & linguage(i))
                Next

                outFile.WriteLine(frm.Name & "|" & If(frm.Text.Contains("-"), frm.Text.Substring(0, frm.Text.LastIndexOf("-")), frm.Text) & "|" & index & "|" & strconc)
                outFile.Close()
                SetLanguage(frm)
                itfound = True

            End If

        Else
            ' No file exists yet, so the StreamWriter creates it.
            Dim outFile As New IO.StreamWriter(DirLang & Language & ".dat")
            Dim linguage As New List(Of String)

            SaveLanguage(frm, linguage)
            Dim strconc As String = Nothing

            For i As Integer = 0 To linguage.Count - 1
                strconc = strconc & If(i = 0, linguage(i), ";" & linguage(i))
            Next

            outFile.WriteLine(frm.Name & "|" & If(frm.Text.Contains("-"), frm.Text.Substring(0, frm.Text.LastIndexOf("-")), frm.Text) & "|" & index & "|" & strconc)
            outFile.Close()
            SetLanguage(frm)
            itfound = True

        End If

        ' Reached when a file that mentions the form had no record for this name and index. The
        ' harvested record is appended and then applied by the recursive call.
        If itfound = False Then
            Dim outFile As New IO.StreamWriter(DirLang & Language & ".dat", True)
            Dim linguage As New List(Of String)

            SaveLanguage(frm, linguage)
            Dim strconc As String = Nothing

            For i As Integer = 0 To linguage.Count - 1
                strconc = strconc & If(i = 0, linguage(i), ";" & linguage(i))
            Next

            outFile.WriteLine(frm.Name & "|" & If(frm.Text.Contains("-"), frm.Text.Substring(0, frm.Text.LastIndexOf("-")), frm.Text) & "|" & index & "|" & strconc)
            outFile.Close()
            SetLanguage(frm)
            itfound = True

        End If

    End Sub

    ''' <summary>
    ''' Collects Name=Text pairs for a control tree into ControlList, in the format
    ''' TranslatorLanguage reads back. Text boxes, rich and masked text boxes, combo boxes, panels,
    ''' picture boxes and any control with a Tag set are skipped along with everything inside them,
    ''' so a label placed in a Panel is neither saved nor translated. Text containing ':' is saved
    ''' only up to the first colon, so "Total: 10" saves "Total". The form's own text is stored by
    ''' SetLanguage as the title.
    ''' </summary>
    Public Sub SaveLanguage(frm As Object, ByRef ControlList As List(Of String))


        If TypeOf (frm) Is Control Then

            Dim c As Control = frm

            If Not TypeOf c Is TextBox And Not TypeOf c Is RichTextBox And Not TypeOf c Is MaskedTextBox And Not TypeOf c Is ComboBox And Not TypeOf c Is Panel And Not TypeOf c Is PictureBox Then
                If c.Tag Is Nothing Then
                    If Not TypeOf c Is Form Then
                        If Trim(c.Text) <> Nothing Then
                            Dim vfm() As String = c.Text.ToString.Split(":")
                            If vfm.Count > 1 Then
                                ControlList.Add(c.Name & "=" & vfm(0))
                            Else
                                ControlList.Add(c.Name & "=" & c.Text)
                            End If
                        End If

                    End If

                    ' Only direct children are examined here, and nested containers are reached by
                    ' recursion. The recursion adds the container's own entry a second time, but
                    ' GetItem stops at the first match, so the repeat does not change lookups.
                    If c.Controls.Count > 0 Then
                        For Each wndr As Control In c.Controls
                            If Not TypeOf wndr Is TextBox And Not TypeOf wndr Is RichTextBox And Not TypeOf wndr Is MaskedTextBox And Not TypeOf wndr Is ComboBox And Not TypeOf wndr Is Panel And Not TypeOf wndr Is PictureBox And wndr.Tag Is Nothing Then
                                ' Menus are read two levels deep: each top item and its direct
                                ' drop-down items, with no colon trimming. Deeper submenu items
                                ' are not saved.
                                If TypeOf wndr Is MenuStrip Then

                                    Dim oWin As MenuStrip = wndr

                                    For Each window2 As ToolStripMenuItem In oWin.Items
                                        ControlList.Add(window2.Name & "=" & window2.Text)

                                        For Each item In window2.DropDownItems
                                            ControlList.Add(item.Name & "=" & item.Text)
                                        Next
                                    Next
                                ElseIf TypeOf wndr Is ToolStrip Then
                                    Dim oWin As ToolStrip = wndr

                                    For Each window2 In oWin.Items
                                        If Trim(window2.Text) <> Nothing Then
                                            Dim owind() As String = window2.Text.ToString.Split(":")
                                            If owind.Count > 1 Then
                                                ControlList.Add(window2.Name & "=" & owind(0))
                                            Else
                                                ControlList.Add(window2.Name & "=" & window2.Text)
                                            End If

                                        End If

                                    Next

                                ElseIf TypeOf wndr Is TabControl Then

                                    ' Tab pages and their direct children are saved even when
                                    ' their text is empty. Recursion goes only into children that
                                    ' have children of their own.
                                    Dim tbc As TabControl = wndr

                                    For Each tb As TabPage In tbc.TabPages
                                        ControlList.Add(tb.Name & "=" & tb.Text)
                                        For Each ct As Control In tb.Controls
                                            If Not TypeOf ct Is TextBox And Not TypeOf ct Is RichTextBox And Not TypeOf ct Is MaskedTextBox And Not TypeOf ct Is ComboBox And Not TypeOf ct Is Panel And Not TypeOf ct Is PictureBox And ct.Tag Is Nothing Then
                                                ControlList.Add(ct.Name & "=" & ct.Text)
                                                If ct.HasChildren Then
                                                    SaveLanguage(ct, ControlList)
                                                End If
                                            End If
                                        Next
                                    Next

                                ElseIf TypeOf wndr Is DataGridView Then

                                    ' Grid columns are saved by column Name with their header
                                    ' text, skipping blank headers.
                                    Dim dtg As DataGridView = wndr

                                    For Each Ct As DataGridViewColumn In dtg.Columns
                                        If Trim(Ct.HeaderText) <> Nothing Then
                                            ControlList.Add(Ct.Name & "=" & Ct.HeaderText)
                                        End If
                                    Next

                                Else

                                    If wndr.Controls.Count > 0 Then
                                        If Trim(wndr.Text) <> Nothing Then
                                            Dim owind() As String = wndr.Text.ToString.Split(":")
                                            If owind.Count > 1 Then
                                                ControlList.Add(wndr.Name & "=" & owind(0))
                                            Else
                                                ControlList.Add(wndr.Name & "=" & wndr.Text)
                                            End If
                                        End If
                                        SaveLanguage(wndr, ControlList)
                                    Else
                                        If Trim(wndr.Text) <> Nothing Then
                                            Dim owind() As String = wndr.Text.ToString.Split(":")
                                            If owind.Count > 1 Then
                                                ControlList.Add(wndr.Name & "=" & owind(0))
                                            Else
                                                ControlList.Add(wndr.Name & "=" & wndr.Text)
                                            End If
                                        End If
                                    End If

                                End If
                            End If

                        Next
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up c among Name=Text entries, comparing names case-insensitively. It returns the part
    ''' after the first '=' (up to any second '='), or d when no entry matches. Example: with Itens
    ''' {"lblTotal=Sum"}, c "LBLTOTAL" returns "Sum", while c "btnOk" returns d unchanged.
    ''' </summary>
    Private Function GetItem(c As String, d As String, Itens() As String) As String
        Dim txt As String = d
        For i As Integer = 0 To Itens.Count - 1
            If Itens(i) <> Nothing Then
                Dim itn() As String = Itens(i).Split("=")
                If LCase(itn(0)) = LCase(c) Then
                    txt = itn(1)
                    Exit For
                End If
            End If
        Next

        Return txt

    End Function

    ''' <summary>
    ''' Walks the same control tree as SaveLanguage, with the same skipped types and Tag rule. Each
    ''' text is replaced by GetItem's match for the control's Name, and the current text stays when
    ''' there is no entry. Text containing ':' keeps its part after the first colon, so "Total: 10"
    ''' with entry "lblTotal=Sum" becomes "Sum: 10". A Form's own text is left to SetLanguage.
    ''' </summary>
    Public Sub TranslatorLanguage(frm As Object, itens() As String)

        If TypeOf (frm) Is Control Then

            Dim c As Control = frm

            If Not TypeOf c Is TextBox And Not TypeOf c Is RichTextBox And Not TypeOf c Is MaskedTextBox And Not TypeOf c Is ComboBox And Not TypeOf c Is Panel And Not TypeOf c Is PictureBox Then
                If c.Tag Is Nothing Then
                    If Not TypeOf c Is Form Then

                        If Trim(c.Text) <> Nothing Then
                            Dim vfm() As String = c.Text.ToString.Split(":")
                            If vfm.Count > 1 Then
                                Dim itn As String = GetItem(c.Name, c.Text, itens)
                                c.Text = itn & ":" & vfm(1)
                            Else
                                Dim itn As String = GetItem(c.Name, c.Text, itens)
                                c.Text = itn
                            End If
                        End If

                        If TypeOf c Is ToolStrip Then
                            Dim win As ToolStrip = CType(c, ToolStrip)
                            For Each window As Object In win.Items

                                If Trim(window.Text) <> Nothing Then
                                    ' Drop-down items with a non-empty AccessibleDescription are
                                    ' skipped, so setting that property keeps an item's text as it
                                    ' is.
                                    If TypeOf window Is ToolStripDropDownItem Then
                                        If CType(window, ToolStripDropDownItem).AccessibleDescription <> Nothing Then
                                            Continue For
                                        End If
                                    End If


                                    ' Buttons also receive the translation as their tooltip,
                                    ' replacing any earlier tooltip, and their text is replaced
                                    ' whole with no colon handling.
                                    If TypeOf window Is ToolStripButton Then
                                        Dim binit As ToolStripButton = window
                                        If Trim(binit.Text) <> Nothing Then
                                            Dim itn As String = GetItem(binit.Name, binit.Text, itens)
                                            binit.Text = itn
                                            binit.ToolTipText = itn
                                        End If
                                    Else

                                        If Trim(window.Text) <> Nothing Then

                                            Dim vfm() As String = window.Text.ToString.Split(":")
                                            If vfm.Count > 1 Then
                                                Dim itn As String = GetItem(window.Name, window.Text, itens)
                                                window.Text = itn & ":" & vfm(1)
                                            Else
                                                Dim itn As String = GetItem(window.Name, window.Text, itens)
                                                window.Text = itn
                                            End If


                                        End If
                                    End If

                                End If

                            Next
                        End If
                    End If

                    If c.HasChildren Then

                        For Each wndr As Control In c.Controls

                            If Not TypeOf wndr Is TextBox And Not TypeOf wndr Is RichTextBox And Not TypeOf wndr Is MaskedTextBox And Not TypeOf wndr Is ComboBox And Not TypeOf wndr Is Panel And Not TypeOf wndr Is PictureBox And wndr.Tag Is Nothing Then

                                If TypeOf wndr Is MenuStrip Then

                                    Dim oWin As MenuStrip = wndr

                                    ' Menu items take the entry whole, with no colon handling,
                                    ' matching the way SaveLanguage stored them.
                                    For Each window2 As ToolStripMenuItem In oWin.Items
                                        Dim it As String = GetItem(window2.Name, window2.Text, itens)
                                        window2.Text = it
                                        For Each item In window2.DropDownItems
                                            Dim it2 As String = GetItem(item.Name, item.Text, itens)
                                            item.Text = it2
                                        Next


                                    Next

                                ElseIf TypeOf wndr Is ToolStrip Then
                                    Dim oWin As ToolStrip = wndr

                                    For Each window2 In oWin.Items
                                        If Trim(window2.Text) <> Nothing Then
                                            If TypeOf window2 Is ToolStripDropDownItem Then
                                                If CType(window2, ToolStripDropDownItem).AccessibleDescription <> Nothing Then
                                                    Continue For
                                                End If
                                            End If

                                            If TypeOf window2 Is ToolStripButton Then
                                                Dim binit As ToolStripButton = window2
                                                If Trim(binit.Text) <> Nothing Then
                                                    Dim itn As String = GetItem(binit.Name, binit.Text, itens)
                                                    binit.Text = itn
                                                    binit.ToolTipText = itn
                                                End If
                                            Else
                                                If Trim(window2.Text) <> Nothing Then

                                                    Dim owind() As String = window2.Text.ToString.Split(":")
                                                    If owind.Count > 1 Then
                                                        Dim itn As String = GetItem(window2.Name, window2.Text, itens)
                                                        window2.Text = itn & ":" & owind(1)
                                                    Else
                                                        Dim itn As String = GetItem(window2.Name, window2.Text, itens)
                                                        window2.Text = itn
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                ElseIf TypeOf wndr Is TabControl Then

                                    Dim tbc As TabControl = wndr

                                    For Each tb As TabPage In tbc.TabPages
                                        Dim it As String = GetItem(tb.Name, tb.Text, itens)
                                        tb.Text = it
                                        ' Each tab page is translated as a whole by this recursive
                                        ' call, and the loop below then translates the page's
                                        ' direct children again by name.
                                        TranslatorLanguage(tb, itens)
                                        For Each ct As Control In tb.Controls
                                            If Not TypeOf ct Is TextBox And Not TypeOf ct Is RichTextBox And Not TypeOf ct Is MaskedTextBox And Not TypeOf ct Is ComboBox And Not TypeOf ct Is Panel And Not TypeOf ct Is PictureBox And ct.Tag Is Nothing Then
                                                Dim it2 As String = GetItem(ct.Name, ct.Text, itens)
                                                ct.Text = it2

                                                If TypeOf ct Is ToolStrip Then
                                                    Dim toolstripC As ToolStrip = ct
                                                    For Each toolct In toolstripC.Items

                                                        If Trim(toolct.Text) <> Nothing Then

                                                            If TypeOf toolct Is ToolStripDropDownItem Then
                                                                If CType(toolct, ToolStripDropDownItem).AccessibleDescription <> Nothing Then
                                                                    Continue For
                                                                End If
                                                            End If


                                                            If TypeOf toolct Is ToolStripButton Then
                                                                Dim binit As ToolStripButton = toolct
                                                                If Trim(binit.Text) <> Nothing Then
                                                                    Dim itn As String = GetItem(binit.Name, binit.Text, itens)
                                                                    binit.Text = itn
                                                                    binit.ToolTipText = itn
                                                                End If
                                                            Else

                                                                If Trim(toolct.Text) <> Nothing Then
                                                                    Dim owind() As String = toolct.Text.ToString.Split(":")
                                                                    If owind.Count > 1 Then
                                                                        Dim itn As String = GetItem(toolct.Name, toolct.Text, itens)
                                                                        toolct.Text = itn & ":" & owind(1)
                                                                    Else
                                                                        Dim itn As String = GetItem(toolct.Name, toolct.Text, itens)
                                                                        toolct.Text = itn
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                    Next
                                                End If

                                                If ct.HasChildren Then
                                                    TranslatorLanguage(ct, itens)
                                                End If
                                            End If

                                        Next

                                    Next
                                ElseIf TypeOf wndr Is DataGridView Then

                                    Dim dtg As DataGridView = wndr

                                    ' Blank headers are skipped, matching SaveLanguage, so a
                                    ' column with an empty header keeps it.
                                    For Each Ct As DataGridViewColumn In dtg.Columns
                                        If Trim(Ct.HeaderText) <> Nothing Then
                                            Dim it As String = GetItem(Ct.Name, Ct.HeaderText, itens)
                                            Ct.HeaderText = it
                                        End If

                                    Next
                                Else
                                    ' A container gets its own text translated first, and the
                                    ' recursive call then handles its children.
                                    If wndr.HasChildren Then
                                        If Trim(wndr.Text) <> Nothing Then

                                            Dim vfm() As String = wndr.Text.ToString.Split(":")
                                            If vfm.Count > 1 Then
                                                Dim itn As String = GetItem(wndr.Name, wndr.Text, itens)
                                                wndr.Text = itn & ":" & vfm(1)
                                            Else
                                                Dim itn As String = GetItem(wndr.Name, wndr.Text, itens)
                                                wndr.Text = itn
                                            End If
                                        End If
                                        TranslatorLanguage(wndr, itens)
                                    Else
                                        If Trim(wndr.Text) <> Nothing Then

                                            Dim vfm() As String = wndr.Text.ToString.Split(":")
                                            If vfm.Count > 1 Then
                                                Dim itn As String = GetItem(wndr.Name, wndr.Text, itens)
                                                wndr.Text = itn & ":" & vfm(1)
                                            Else
                                                Dim itn As String = GetItem(wndr.Name, wndr.Text, itens)
                                                wndr.Text = itn
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                        Next

                    End If
                End If
            End If

        End If

    End Sub

#End Region

End Module
