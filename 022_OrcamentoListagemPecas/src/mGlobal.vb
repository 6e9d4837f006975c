' Keeps the shared state for a furniture budgeting and part-listing add-in running inside AutoCAD,
' and wraps the SQL Server lookups that fill it. Material codes go through paired steps: a
' GetCodigo check asks whether a code is already cached in one of the sheet, edge or covering
' lists, a SetCodigo call reads the Materiais row and appends a new entry, and the GetValor
' functions then read single properties from the cache. Every database helper uses the one shared
' conexão, which must be created before any call, and most of them close and reopen it around each
' query. Codes are stored and matched trimmed and lowercased, so lookups ignore case and
' surrounding spaces.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Module mGlobal

    ''' <summary>
    ''' Shared connection used by every query in this module; it is never created here, so it must
    ''' be assigned before the first lookup runs.
    ''' </summary>
    Public conexão As SqlConnection
    Public ConnString As String = "Data Source=(local); Initial Catalog=Orcamento.mdf;Integrated Security=True"
    Public Usuario As String
    Public CopyRight As String = "Copyright (c) 2020 CyneVex Softwares"
    Public filetex As String = "C:\CyneVexTexturas"
    Public vPecas(,) As String
    Public doc As Document
    Public ed As Editor
    Public db As Database
    Public export As String
    ''' <summary>
    ''' Application folder with a trailing separator, so the paths below can append file or folder
    ''' names directly.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    ''' <summary>
    ''' Parent of the application folder: the text up to the last directory separator of the
    ''' application path, with no trailing separator.
    ''' </summary>
    Public dirdomus As String = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
    Public xres As String = mpath & "xres\"
    Public mdfcru As String = mpath & "mdf_cru.jpg"
    ''' <summary>
    ''' The cache lists below are only declared here; Find and Add on them throw until they are set
    ''' to new lists.
    ''' </summary>
    Public ListaPecas As List(Of Lista)
    Public ListaPecasCorte As List(Of ListaCorte)
    Public ListaChapas As List(Of Chapa)
    Public ListaRevestimentos As List(Of Revestimento)
    Public ListaBordas As List(Of Borda)
    ''' <summary>
    ''' Returns True when the trimmed, lowercased code is already in ListaChapas; SetCodigo1 appends
    ''' without checking, so testing here first keeps one entry per code.
    ''' </summary>
    Function GetCodigo1(codigo As String) As Boolean
        Dim retorno As Boolean = False
        Dim tmpx As Chapa = ListaChapas.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmpx) Then
            retorno = True
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Same existence test as GetCodigo1, run against ListaBordas.
    ''' </summary>
    Function GetCodigo2(codigo As String) As Boolean
        Dim retorno As Boolean = False
        Dim tmpx As Borda = ListaBordas.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmpx) Then
            retorno = True
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Same existence test as GetCodigo1, run against ListaRevestimentos.
    ''' </summary>
    Function GetCodigo3(codigo As String) As Boolean
        Dim retorno As Boolean = False
        Dim tmpx As Revestimento = ListaRevestimentos.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmpx) Then
            retorno = True
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Reads the first Materiais row whose trimmed, lowercased code matches and appends it to
    ''' ListaChapas as a sheet entry; when no row matches, nothing is added.
    ''' </summary>
    Sub SetCodigo1(codigo As String)
        Try
            ' Closing first resets the shared connection whatever state an earlier call left it
            ' in, so Open does not fail on an already open connection.
            conexão.Close()
            conexão.Open()
            Dim cSql As String = "SELECT * FROM Materiais WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
            Dim cmd As SqlCommand = conexão.CreateCommand
            Dim dr As SqlDataReader
            Dim tveio As Integer = 1
            cmd.CommandText = cSql
            cmd.Parameters.AddWithValue("@codigo", LCase(LTrim(RTrim(codigo))))
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Column 15 sets the grain flag: exactly 1 gives Veio 1, and any other value gives
                ' 0.
                If dr(15) = 1 Then
                    tveio = 1
                Else
                    tveio = 0
                End If
                Dim tchapa As New Chapa
                With tchapa
                    .Index = 0
                    .Codigo = LCase(LTrim(RTrim(codigo)))
                    .Descricao = Trim(dr(1))
                    .Veio = tveio
                    .Textura = Trim(dr(14))
                    ' A null type column, or one equal to Nothing such as zero, falls back to type
                    ' 0.
                    If Not IsDBNull(dr(4)) Then
                        If dr(4) <> Nothing Then
                            .Tipo = dr(4)
                        Else
                            .Tipo = 0
                        End If
                    Else
                        .Tipo = 0
                    End If
                End With
                ListaChapas.Add(tchapa)
            End If
            conexão.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds an edge entry for ListaBordas from the matching Materiais row, using column 12 as
    ''' thickness and column 9 as texture.
    ''' </summary>
    Sub SetCodigo2(codigo As String)
        Try
            conexão.Close()
            conexão.Open()
            Dim cSql As String = "SELECT * FROM Materiais WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
            Dim cmd As SqlCommand = conexão.CreateCommand
            Dim dr As SqlDataReader
            Dim tespessura As Single = 0
            cmd.CommandText = cSql
            cmd.Parameters.AddWithValue("@codigo", LCase(LTrim(RTrim(codigo))))
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Thickness is scaled when export is "cm": a stored 15 becomes 1.5, while any
                ' other export value keeps 15.
                tespessura = dr(12) * If(export = "cm", 0.1, 1.0)
                Dim tbord As New Borda
                With tbord
                    .Index = 0
                    .Codigo = LCase(LTrim(RTrim(codigo)))
                    .Espessura = tespessura
                    .Textura = Trim(dr(9))
                    ' Edges with no usable type default to 3, the one type for which GetValor2
                    ' reports a thickness.
                    If Not IsDBNull(dr(4)) Then
                        If dr(4) <> Nothing Then
                            .Tipo = dr(4)
                        Else
                            .Tipo = 3
                        End If
                    Else
                        .Tipo = 3
                    End If
                End With
                ListaBordas.Add(tbord)
            End If
            conexão.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a covering entry for ListaRevestimentos; column 12 becomes the extra amount Acresc,
    ''' with the same "cm" scaling as SetCodigo2.
    ''' </summary>
    Sub SetCodigo3(codigo As String)
        Try
            conexão.Close()
            conexão.Open()
            Dim cSql As String = "SELECT * FROM Materiais WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
            Dim cmd As SqlCommand = conexão.CreateCommand
            Dim dr As SqlDataReader
            Dim tacresc As Single = 0
            cmd.CommandText = cSql
            cmd.Parameters.AddWithValue("@codigo", LCase(LTrim(RTrim(codigo))))
            dr = cmd.ExecuteReader
            If dr.Read Then
                tacresc = dr(12) * If(export = "cm", 0.1, 1.0)
                Dim trev As New Revestimento
                With trev
                    .Index = 0
                    .Codigo = LCase(LTrim(RTrim(codigo)))
                    .Acresc = tacresc
                    .Textura = Trim(dr(14))
                    ' A missing type defaults to 0, which is also what GetTipoRevest returns for
                    ' an unknown code.
                    If Not IsDBNull(dr(4)) Then
                        If dr(4) <> Nothing Then
                            .Tipo = dr(4)
                        Else
                            .Tipo = 0
                        End If
                    Else
                        .Tipo = 0
                    End If
                End With
                ListaRevestimentos.Add(trev)
            End If
            conexão.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            conexão.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Maps the cached grain flag to an inverted result: Veio 1 returns 0, Veio 0 returns 1, and a
    ''' code not in ListaChapas also returns 1.
    ''' </summary>
    Function GetValor1(codigo As String) As Integer
        Dim retorno As Integer = 1
        Dim tmp As Chapa = ListaChapas.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmp) Then
            If tmp.Veio = 1 Then
                retorno = 0
            Else
                retorno = 1
            End If
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Returns the cached edge thickness only when the edge type is 3; other types and unknown
    ''' codes give 0.
    ''' </summary>
    Function GetValor2(codigo As String) As Single
        Dim retorno As Single = 0.0
        Dim tmp As Borda = ListaBordas.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmp) Then
            If tmp.Tipo = 3 Then
                retorno = tmp.Espessura
            End If
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Returns the covering's Acresc, already scaled at load time, or 0 when the code is not
    ''' cached.
    ''' </summary>
    Function GetValor3(codigo As String) As Single
        Dim retorno As Single = 0.0
        Dim tmp As Revestimento = ListaRevestimentos.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmp) Then
            retorno = tmp.Acresc
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' The texture getters return Nothing for codes not in their list, so callers must handle a
    ''' missing texture.
    ''' </summary>
    Function GetValorTex1(codigo As String) As String
        Dim retorno As String = Nothing
        Dim tmp As Chapa = ListaChapas.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmp) Then
            retorno = tmp.Textura
        End If
        Return retorno
    End Function
    Function GetValorTex2(codigo As String) As String
        Dim retorno As String = Nothing
        Dim tmp As Borda = ListaBordas.Find(Function(n) n.Codigo = LCase(LTrim(RTrim(codigo))))
        If Not IsNothing(tmp) Then
            retorno = tmp.Textura
        End If
        Return retorno
    End Function
    Function GetValorTex3(codigo As String) As String
        Dim retorno As String = Nothing
        Dim tmp As Revestimento = ListaRevestimentos.Find(Function(n) n.Codigo = LCase(LTrim(RTrim(codigo))))
        If Not IsNothing(tmp) Then
            retorno = tmp.Textura
        End If
        Return retorno
    End Function
    Function GetTipoRevest(codigo As String) As Integer
        Dim retorno As Integer = 0
        Dim tmp As Revestimento = ListaRevestimentos.Find(Function(n) n.Codigo = LCase(Trim(codigo)))
        If Not IsNothing(tmp) Then
            retorno = tmp.Tipo
        End If
        Return retorno
    End Function
    ''' <summary>
    ''' Reads column 2 of the Parametros row whose trimmed, lowercased code matches the lowercased
    ''' argument; the argument itself is not trimmed, so a key with spaces around it finds no row.
    ''' </summary>
    Function GetConfig(codeitem As String)
        conexão.Close()
        ' Open sits outside the Try, so a connection failure reaches the caller instead of falling
        ' back to 1.
        conexão.Open()
        Dim dr As SqlDataReader
        Dim sSql As String = "SELECT * FROM Parametros WHERE LOWER(LTRIM(RTRIM(Codigo)))=@codigo"
        Dim cmd As SqlCommand = conexão.CreateCommand
        cmd.CommandText = sSql
        cmd.Parameters.AddWithValue("@codigo", LCase(codeitem))
        Dim retorner As Object = 0
        Try
            dr = cmd.ExecuteReader
            ' When no row matches, Read returns False and reading column 2 throws, so a missing
            ' parameter lands in the Catch and yields 1.
            dr.Read()
            retorner = Trim(dr(2))
        Catch ex As Exception
            retorner = 1
        End Try
        conexão.Close()
        ' Trimming again turns the numeric fallback 1 into the string "1", so callers get text in
        ' both outcomes.
        retorner = Trim(retorner)
        Return retorner
    End Function
    ''' <summary>
    ''' Resolves a display name for a part code and type, first from the Pecas table and then from a
    ''' fixed table of names.
    ''' </summary>
    Function GetNomePeca(Codigo As String, tipo As String) As String
        Dim retorner As String = Nothing
        conexão.Close()
        conexão.Open()
        Dim codigotmp As String = Nothing
        ' Variant codes with side or position suffixes are reduced to their base code for the
        ' query; for example "ptabrir_sd" is looked up as "ptabrir".
        Select Case Codigo
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                codigotmp = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                codigotmp = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd"
                codigotmp = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                codigotmp = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                codigotmp = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                codigotmp = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                codigotmp = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                codigotmp = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                codigotmp = "ptexttot"
            Case Else
                codigotmp = Codigo
        End Select

        Dim sSql As String = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(Peça))=@peca AND LTRIM(RTRIM(tipo))=@tipo"
        Dim cmd As SqlCommand = conexão.CreateCommand
        cmd.CommandText = sSql
        cmd.Parameters.AddWithValue("@peca", If(codigotmp, String.Empty))
        cmd.Parameters.AddWithValue("@tipo", If(tipo, String.Empty))
        Dim dr As SqlDataReader
        Try
            dr = cmd.ExecuteReader
            ' Each matching row overwrites the result, so with several matches the last row's
            ' column 3 wins; line breaks are stripped before trimming.
            While dr.Read
                If Not IsDBNull(dr(3)) Then
                    retorner = Trim((dr(3).Replace(vbCrLf, "")).Replace(Chr(10), ""))
                End If
            End While
        Catch ex As Exception
            retorner = Nothing
        End Try
        ' Comparing a string to Nothing is also true for an empty string, so a blank stored name
        ' falls through to the fixed names as well.
        If retorner = Nothing Then
            ' The fallback matches the original, unreduced code and is case-sensitive, which is
            ' why upper- and lowercase spellings are listed separately; for example "GAVETA" and
            ' "gaveta" both give "Frente de Gaveta", and any unlisted code is returned unchanged.
            Select Case Codigo
                Case "TAMPO"
                    retorner = "tampo"
                Case "BOLEADO"
                    retorner = "Boleado"
                Case "VIDRO"
                    retorner = "vidro"
                Case "painel"
                    retorner = "Painel"
                Case "PAINEL"
                    retorner = "Painel"
                Case "lateral"
                    retorner = "Lateral"
                Case "LATERAL"
                    retorner = "Lateral"
                Case "laterali"
                    retorner = "Lateral Interna"
                Case "laterald"
                    retorner = "Lateral"
                Case "basei"
                    retorner = "Base inferior"
                Case "bases"
                    retorner = "Base Superior"
                Case "basesi"
                    retorner = "Base inferior"
                Case "basess"
                    retorner = "Base Superior"
                Case "prateleira"
                    retorner = "Prateleiras"
                Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                    retorner = "Topo"
                Case "TOPO"
                    retorner = "Topo"
                Case "fundo"
                    retorner = "Fundo"
                Case "FUNDO"
                    retorner = "Fundo"
                Case "basepiso"
                    retorner = "Rodape"
                Case "PRATELEIRA"
                    retorner = "Prateleiras"
                Case "BASE"
                    retorner = "Rodape"
                Case "espelho"
                    retorner = "Espelho"
                Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                    retorner = "Porta de abrir"
                Case "PORTA"
                    retorner = "Porta de abrir"
                Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd"
                    retorner = "Porta Basculante"
                Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                    retorner = "Pta. correr int. inf."
                Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                    retorner = "Pta. correr ext. inf."
                Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                    retorner = "Pta. correr int. sup."
                Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                    retorner = "Pta. correr ext. sup."
                Case "ptinttot", "ptinttot_td", "ptinttot_te"
                    retorner = "Pta. correr int. totais"
                Case "ptexttot", "ptexttot_td", "ptexttot_te"
                    retorner = "Pta. correr ext. totais"
                Case "gaveta"
                    retorner = "Frente de Gaveta"
                Case "GAVETA"
                    retorner = "Frente de Gaveta"
                Case "cont_fre"
                    retorner = "Contra Frente de Gav."
                Case "fundo_gv"
                    retorner = "Fundo Gaveta"
                Case "tras_gav"
                    retorner = "Traseira da Gaveta"
                Case "lat_gavi"
                    retorner = "Laterais Gaveta"
                Case "laterais"
                    retorner = "Lateral Caixa Moldada"
                Case "maleiro"
                    retorner = "Prateleira do maleiro"
                Case "roda"
                    retorner = "Rodateto"
                Case "arremate"
                    retorner = "Arremate"
                Case "sapateira"
                    retorner = "Sapateira"
                Case "tamburato"
                    retorner = "Tamburato"
                Case "sarrafo"
                    retorner = "sarrafo"
                Case Else
                    retorner = Codigo
            End Select
        End If
        conexão.Close()
        Return retorner
    End Function
    ''' <summary>
    ''' Finds the furniture type for a code by scanning every CodigoTipo row; the default "INF" is
    ''' returned for a Nothing or empty code and on any error.
    ''' </summary>
    Function GetTipoMovel(codigo As String) As String
        Dim retorno As String = "INF"
        If codigo = Nothing Then
            Return retorno
        End If
        Try
            ' Unlike the other helpers, this opens the connection only when it is closed, so it
            ' keeps working on a connection that is already open.
            If conexão.State = ConnectionState.Closed Then conexão.Open()
            Dim sSql As String = "select * from CodigoTipo"
            Dim cmd As New SqlCommand(sSql, conexão)
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader
            While dr.Read
                ' Matching is by substring, not equality: a row key "arm" matches the code
                ' "armario2". When several keys match, the last row read decides.
                If LCase(codigo).Contains(LCase(Trim(dr(0)))) Then
                    retorno = Trim(dr(1).ToString)
                End If
            End While
            conexão.Close()
        Catch ex As Exception
            retorno = "INF"
            conexão.Close()
        End Try
        Return retorno
    End Function
End Module
