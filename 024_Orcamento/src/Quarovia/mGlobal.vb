' Shared state and database lookups for a budgeting add-in that runs inside AutoCAD. Every query
' helper uses the one shared SqlConnection conexão and closes it before returning on its normal
' path, so the helpers must not be nested or run while another helper's reader is still open.
' GetValor, GetNomePeca and GetModulo each return a value from one row. GetTextura and GetAcc scan
' every returned row and keep the last match. GetExtents does no database work: it merges the
' bounding boxes of entities inside a transaction the caller supplies.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Namespace Quarovia
Module mGlobal
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' Built once when the module is first used and shared by every helper below, so its open or
    ''' closed state carries over from one call to the next.
    ''' </summary>
    Public conexão As New SqlClient.SqlConnection(ConnString)
    Public ListaModulos As List(Of Modulos)
    Public ListaEstrutura As List(Of Estruturas)
    Public ListaFrentes As List(Of Frentes)
    Public ListaMateriais As List(Of Materiais)
    Public doc As Document
    Public ed As Editor
    Public db As Database
    Public confTampos As Integer
    Public none As String = "Nenhum"
    Public mEsc As Boolean = False
    ''' <summary>
    ''' mpath ends in a backslash so that mdfcru and xres can append a file or folder name directly.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    Public mdfcru As String = mpath & "mdf_cru.jpg"
    Public OpCorr As Boolean = False
    Public filetex As String = "C:\DomusCADTexturas"
    Public xres As String = mpath & "xres\"
    ''' <summary>
    ''' Starts from a default Extents3d and grows it with the geometric extents of each id that
    ''' opens as an Entity; ids that are not entities are skipped. If none qualify, the default
    ''' extents are returned. For example, boxes (0,0,0)-(1,1,1) and (2,-1,0)-(3,0,2) merge to
    ''' (0,-1,0)-(3,1,2).
    ''' </summary>
    Function GetExtents(ByVal tr As Transaction, ByVal ids() As ObjectId) As Extents3d
        Dim ext3d As Object = New Extents3d
        Dim ent As Object = Nothing
        Dim obj As Object
        For Each obj In ids
            ' Objects are opened ForRead through the caller's transaction, so that transaction
            ' must still be active.
            ent = TryCast(tr.GetObject(obj, OpenMode.ForRead), Entity)
            If ent IsNot Nothing Then
                ext3d.AddExtents(ent.GeometricExtents)
            End If
        Next
        Return ext3d
    End Function
    ''' <summary>
    ''' Returns the trimmed value in zero-based column Coluna of the first row in table Tabela whose
    ''' Codigo matches. It returns Nothing when no row matches or the cell is DBNull. Tabela is
    ''' pasted into the SQL text, so it must be an existing table name.
    ''' </summary>
    Function GetValor(ByVal Tabela As String, ByVal Codigo As String, ByVal Coluna As Integer) As String
        Dim valor As String = Nothing
        Dim sqlQuery As String
        Dim readerQuery As SqlClient.SqlDataReader
        Dim cmnd As SqlClient.SqlCommand
        ' Closing first lets Open succeed whatever state an earlier call left behind, because
        ' SqlConnection.Open throws on a connection that is already open.
        conexão.Close()
        conexão.Open()
        sqlQuery = "SELECT * FROM " & Tabela & " WHERE Codigo = @Codigo"
        cmnd = conexão.CreateCommand
        cmnd.CommandText = sqlQuery
        ' A Nothing code is sent as an empty string, so it matches only rows whose Codigo is
        ' empty.
        cmnd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Try
            readerQuery = cmnd.ExecuteReader()
            ' Only the first row is read. If several rows share a code, the result depends on the
            ' order the database returns them in.
            If readerQuery.Read Then
                If Not IsDBNull(readerQuery(Coluna)) Then
                    valor = Trim(readerQuery(Coluna))
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            valor = Nothing
        End Try
        conexão.Close()
        Return valor
    End Function
    ''' <summary>
    ''' Falls back to mdf_cru.jpg in the application folder. Otherwise it scans every row of table
    ''' tipoMat for a column-0 value equal to codigo after trimming and lowercasing. For example, "
    ''' AB1 " matches "ab1".
    ''' </summary>
    Public Function GetTextura(ByVal tipoMat As String, ByVal codigo As String) As String
        Dim CaminhoLocal As String = My.Application.Info.DirectoryPath
        Dim textura As String = CaminhoLocal & "\mdf_cru.jpg"
        Try
            'Abre a conexão 
            If conexão.State = ConnectionState.Closed Then conexão.Open()

            ' Define o texto a ser pesquisado.
            Dim sSql As String = "select * from " & tipoMat & "" ' procura
            Dim vCmd As New SqlClient.SqlCommand(sSql, conexão)
            Dim rDR As SqlClient.SqlDataReader

            ' Inicia a pesquisa.
            rDR = vCmd.ExecuteReader

            Do While rDR.Read


                If LCase(Trim(codigo)) = LCase(Trim(rDR(0))) Then
                    ' The texture path sits in column 10 for Revestimento, column 9 for Fitas and
                    ' column 11 for every other table. The default is replaced only when that file
                    ' exists on disk, and a later matching row overwrites an earlier one.
                    If IO.File.Exists(Trim(rDR(If(tipoMat = "Revestimento", 10, If(tipoMat = "Fitas", 9, 11))).ToString)) Then
                        textura = Trim(rDR(If(tipoMat = "Revestimento", 10, If(tipoMat = "Fitas", 9, 11))).ToString)
                    End If
                End If
            Loop
            'Fecha conexão com o SQL Server database
            conexão.Close()

        Catch err As Autodesk.AutoCAD.Runtime.Exception

            ' Fecha conexão com o SQL Server database 
            conexão.Close()

        End Try
        Return textura
    End Function
    ''' <summary>
    ''' Folds suffixed variants into a base code (for example "ptbasc_sd" becomes "ptbasc"). It then
    ''' looks up Pecas by trimmed Peça and tipo and returns column 3. If no row, a null cell or an
    ''' empty name is found, a fixed display-name table keyed on the original Codigo is used
    ''' instead. Codes in neither give Nothing.
    ''' </summary>
    Public Function GetNomePeca(ByVal Codigo As String, ByVal tipo As String) As String
        Dim peca As String = Nothing
        Dim sqlQuery As String
        Dim readerQuery As SqlClient.SqlDataReader
        Dim CodPeca As String
        Dim cmnd As SqlClient.SqlCommand
        conexão.Close()
        conexão.Open()
        CodPeca = Nothing
        Select Case Codigo
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                CodPeca = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                CodPeca = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se"
                CodPeca = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                CodPeca = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                CodPeca = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                CodPeca = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                CodPeca = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                CodPeca = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                CodPeca = "ptexttot"
            Case Else
                CodPeca = Codigo
        End Select

        ' Both sides are trimmed in SQL, so padding in the stored Peça or tipo values does not
        ' stop a match.
        sqlQuery = "SELECT * FROM Pecas WHERE LTRIM(RTRIM(Peça))=@Peca AND LTRIM(RTRIM(tipo))=@tipo"
        cmnd = conexão.CreateCommand
        cmnd.CommandText = sqlQuery
        cmnd.Parameters.AddWithValue("@Peca", If(CodPeca, ""))
        cmnd.Parameters.AddWithValue("@tipo", If(tipo, ""))
        Try
            readerQuery = cmnd.ExecuteReader()
            If readerQuery.Read Then
                If Not IsDBNull(readerQuery(3)) Then
                    peca = Trim(readerQuery(3))
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            peca = Nothing
        End Try
        ' In Visual Basic a Nothing string compares equal to "", so an empty trimmed name from
        ' column 3 also falls through to the fixed names. For example, "topoc" with no Pecas row
        ' becomes "Topo".
        If peca = Nothing Then
            Select Case Codigo
                Case Is = "TAMPO" : peca = "tampo"
                Case Is = "BOLEADO" : peca = "Boleado"
                Case Is = "VIDRO" : peca = "vidro"
                Case Is = "painel" : peca = "Painel"
                Case Is = "PAINEL" : peca = "Painel"
                Case Is = "lateral" : peca = "Lateral"
                Case Is = "LATERAL" : peca = "Lateral"
                Case Is = "laterali" : peca = "Lateral Interna"
                Case Is = "laterald" : peca = "Lateral"
                Case Is = "basei" : peca = "Base inferior"
                Case Is = "bases" : peca = "Base Superior"
                Case Is = "basesi" : peca = "Base inferior"
                Case Is = "basess" : peca = "Base Superior"
                Case Is = "prateleira" : peca = "Prateleiras"
                Case "topo", "topoa", "topob", "topoc", "topod", "topoe" : peca = "Topo"
                Case Is = "TOPO" : peca = "Topo"
                Case Is = "fundo" : peca = "Fundo"
                Case Is = "FUNDO" : peca = "Fundo"
                Case Is = "basepiso" : peca = "Rodape"
                Case Is = "PRATELEIRA" : peca = "Prateleiras"
                Case Is = "BASE" : peca = "Rodape"
                Case Is = "espelho" : peca = "Espelho"
                Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te" : peca = "Porta de abrir"
                Case Is = "PORTA" : peca = "Porta de abrir"
                Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se" : peca = "Porta Basculante"
                Case "ptintinf", "ptintinf_id", "ptintinf_ie" : peca = "Pta. correr int. inf."
                Case "ptextinf", "ptextinf_id", "ptextinf_ie" : peca = "Pta. correr ext. inf."
                Case "ptintsup", "ptintsup_sd", "ptintsup_se" : peca = "Pta. correr int. sup."
                Case "ptextsup", "ptextsup_sd", "ptextsup_se" : peca = "Pta. correr ext. sup."
                Case "ptinttot", "ptinttot_td", "ptinttot_te" : peca = "Pta. correr int. totais"
                Case "ptexttot", "ptexttot_td", "ptexttot_te" : peca = "Pta. correr ext. totais"
                Case Is = "gaveta" : peca = "Frente de Gaveta"
                Case Is = "GAVETA" : peca = "Frente de Gaveta"
                Case Is = "cont_fre" : peca = "Contra Frente de Gav."
                Case Is = "fundo_gv" : peca = "Fundo Gaveta"
                Case Is = "tras_gav" : peca = "Traseira da Gaveta"
                Case Is = "lat_gavi" : peca = "Laterais Gaveta"
                Case Is = "laterais" : peca = "Lateral Caixa Moldada"
                Case Is = "maleiro" : peca = "Prateleira do maleiro"
                Case Is = "roda" : peca = "Rodateto"
                Case Is = "arremate" : peca = "Arremate"
                Case Is = "sapateira" : peca = "Sapateira"
                Case Is = "tamburato" : peca = "Tamburato"
                Case Is = "sarrafo" : peca = "sarrafo"
            End Select
        End If

        conexão.Close()
        Return peca
    End Function
    ''' <summary>
    ''' Fills the ByRef outputs from rows of Outros whose trimmed Dwg contains dwg anywhere. It
    ''' returns True if at least one row was read. When no row matches, the outputs keep the values
    ''' the caller passed in.
    ''' </summary>
    Public Function GetAcc(ByVal dwg As String, ByRef codigo As String, ByRef descri As String, ByRef tipo As String, ByRef valor As Single) As Boolean
        Dim bexiste As Boolean = False

        Try
            'Abre a conexão 
            If conexão.State = ConnectionState.Closed Then conexão.Open()

            ' Define o texto a ser pesquisado.
            Dim sSql As String = "select * from Outros Where LTRIM(RTRIM(Dwg)) LIKE '%' + @dwg + '%'" ' procura
            Dim vCmd As New SqlClient.SqlCommand(sSql, conexão)
            vCmd.Parameters.AddWithValue("@dwg", If(dwg, ""))
            Dim rDR As SqlClient.SqlDataReader

            ' Inicia a pesquisa.
            rDR = vCmd.ExecuteReader

            ' Each row overwrites all four outputs, so with several matches the caller receives
            ' the last row returned.
            Do While rDR.Read
                codigo = Trim(rDR(0))
                descri = Trim(If(IsDBNull(rDR(1)), "", rDR(1)))
                tipo = Trim(If(IsDBNull(rDR(7)), "", rDR(7)))
                ' Column 2 is trimmed as text and then implicitly converted to Single on
                ' assignment to valor.
                valor = Trim(If(IsDBNull(rDR(2)), "", rDR(2)))
                bexiste = True
            Loop

            'Fecha conexão com o SQL Server database
            conexão.Close()

        Catch err As Autodesk.AutoCAD.Runtime.Exception

            ' Fecha conexão com o SQL Server database 
            conexão.Close()
            bexiste = False

        End Try
        Return bexiste
    End Function
    ''' <summary>
    ''' Lowercases and trims codeitem, then scans CodigoTipo. The first row whose trimmed,
    ''' lowercased column 0 appears anywhere inside the item decides the result: column 2, or
    ''' "ARMARIO" when that cell is null. If no row matches, it returns an empty string.
    ''' </summary>
    Public Function GetModulo(ByVal codeitem As String) As String
        conexão.Close()
        conexão.Open()
        Dim paratodos As Boolean = False
        Dim codigotipo As String = ""
        Dim param As String = LCase(LTrim(RTrim(codeitem)))
        Dim sqlquery As String
        Dim readcodigoestr As SqlClient.SqlDataReader
        Dim cmnd As SqlClient.SqlCommand
        Dim codicitem As String

        Try
            sqlquery = "SELECT * FROM CodigoTipo"
            cmnd = conexão.CreateCommand
            cmnd.CommandText = sqlquery
            readcodigoestr = cmnd.ExecuteReader()
            While readcodigoestr.Read
                codicitem = LCase(LTrim(RTrim(readcodigoestr(0))))
                ' This is a substring test, so row order matters. A short code such as "arm"
                ' matches "arm_alto01" before any longer code listed after it, and an empty
                ' column-0 value matches every item.
                If param.Contains(codicitem) Then
                    codigotipo = If(Not IsDBNull(readcodigoestr(2)), Trim(readcodigoestr(2)), "ARMARIO")
                    Exit While
                End If
            End While
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            codigotipo = "ARMARIO"
        End Try
        conexão.Close()
        Return codigotipo
    End Function
End Module
End Namespace
