' Holds the shared state of the report code: the SQL Server connection, cached catalog lists,
' handles to the active AutoCAD drawing, pricing and cutting settings, order file paths and
' scratch values used while reading blocks and their extended data. Every member is Public in a
' module, so any code in the project reads and writes it without qualification, and values persist
' between calls until something overwrites them. The DataSet functions each run a SELECT * over
' the shared connection and return a fresh DataSet, and GetValorCateg copies per-category values
' from the database into the mat_ fields. The connection in conexão must be assigned before any of
' these SQL routines is called.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Corte
Imports Autodesk.AutoCAD.Runtime

Namespace Relatorios
Partial Module Globals
#Region "Variável Global"
    'Conexão com o Banco de Dados
    Public conexão As SqlConnection
    Public mEsc As Boolean = False
    ''' <summary>
    ''' The catalog lists start as Nothing, so code that iterates them must run only after they have
    ''' been assigned.
    ''' </summary>
    Public ListaRelacoes As List(Of MateriaisRelacoes)
    Public ListaCodigoTipo As List(Of CodigoTipo)
    Public ListaModulos As List(Of Modulos)
    Public ListaEstrutura As List(Of Estruturas)
    Public ListaFrentes As List(Of Frentes)
    Public ListaMateriais As List(Of Materiais)
    Public ListaFitas As List(Of Fitas)
    Public ListaPecas As List(Of Componentes)
    Public ListaTrilhos As List(Of Trilhos)
    Public ListaServicos As List(Of Servicos)
    Public ListaTiposPortas As List(Of TiposPortas)
    Public ListaGroups As List(Of Group)
    Public confTampos As Integer
#End Region

#Region "AutoCad"
    ''' <summary>
    ''' These three handles are meant to describe one drawing; mixing an editor or database from one
    ''' document with another document would make later lookups inconsistent.
    ''' </summary>
    Public doc As Document
    Public ed As Editor
    Public db As Database
#End Region

    Public nProjeto As String
    Public nCliente As String
    Public nData As String
    Public nUsuario As String
    Public obs As String
    Public frmCalc As Carregando
    Public frmOrc As FrmOrcamento
    Public frmUsi As FrmUsinagens
    Public frmRel As FrmRelatorios
    Public Opt As OtimizadorCtrl
    'conta o número de acessórios iguais para posterior totalização
    Public contlista() As String
    Public contlista2() As String
    Public contlista3() As String
    Public contlayer() As String

#Region "Criação das Variáveis para XDATA"
    ' variáveis criadas com código XDOMUS_ORCA_NOME para Orçamento 3.0
    Public Const XDOMUS As String = "(1001,DOMUS)(1000,"
    ''' <summary>
    ''' Each prefix is written in DXF group-code notation: 1001 names the registered application,
    ''' 1000 carries a string, 1002 with "{" opens a control list and 1070 carries a 16-bit integer
    ''' (here 4). Every prefix ends with an open "(1000," pair, so the caller must append the value
    ''' and the closing parenthesis.
    ''' </summary>
    Public Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"
    Public Const XDOMUSF2 As String = "(1001,DOMUS)(1002,{)(1070,4)(1000,"
    Public Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"
    Public Const XTIPOAJU As String = "(1001,tipoaju)(1000,"
    Public Const XFERRAGENS As String = "(1001,FERRAGENS)(1000,"
    Public Const XCORR As String = "(1001,CORR)(1000,"
    Public Const XDOBR As String = "(1001,DOBR)(1000,"
    Public Const XLOCK As String = "(1001,LOCK)(1000,"


    Public XdataAju As String
    Public XdataString As String
    Public XdataCorr As String
    Public XdataFerr As String
    Public XdataDobr As String
    Public XdataLock As String
    Public rb As ResultBuffer
    Public rb0 As ResultBuffer
    Public rb1 As ResultBuffer
    Public rb2 As ResultBuffer
    Public rb3 As ResultBuffer
    Public blkref As BlockReference
    Public blkrefnovo As BlockReference
    Public attCol As AttributeCollection
    Public attid As ObjectId
    Public Solido As Solid3d
    ''' <summary>
    ''' In VB.NET one As clause types every name before it, so all ten of these are String, and in
    ''' the next two lines all listed names share the final type.
    ''' </summary>
    Public Ch, Ch2, Borda, F1, F2, F3, F4, Fin, Fex, Tabela As String
    Public DescriPeca, travessa, pux As String
    Public Borda2, RevBordas As Integer
    Public flagMat As Integer
    Public rota As Integer
    Public pospux As Integer
    Public qtdtravess As Integer
    Public outros As Integer
    Public bName As String = ""
    Public idHand As String
    Public idlayer As String
    Public PecaOriginal() As String
    Public gr As String
    Public grDescri As String
    Public modDescri As String
    'Variaveis para o Box para la, alt e prf
    Public contFerragens() As String
    Public Largura, Profundidade, Espessura As Double
    Public maxPt As Point3d
    Public maxX, maxY, maxZ As Double
    Public minPt As Point3d
    Public minX, minY, minZ As Double
    Public NewPt As Point3d
    Public grp As Group
    Public pGroup As Group
    Public GrEcs As Matrix3d
    Public ModuloAtual As Modulos
    Public GRDICTIONARY As DBDictionary
    Public MATDICTIONARY As DBDictionary
    Public LAYERTABLE As LayerTable
    Public MODEL_SPACE As BlockTableRecord
    Public MAIN_BT As BlockTable
    ''' <summary>
    ''' AutoCAD objects opened through a transaction stay valid only while it is active, so any
    ''' field here holding such an object must not be used after MAIN_TRANS is committed or
    ''' disposed.
    ''' </summary>
    Public MAIN_TRANS As Transaction
    Public ENTIDADE As Entity
    Public insercao As BlockReference
#End Region

#Region "Variaveis do Arquivo de Configuração"
    ''' <summary>
    ''' Uses Windows integrated security, so the account running the host process needs rights on
    ''' the database.
    ''' </summary>
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    Public none As String = "Nenhum"
    ''' <summary>
    ''' The path ends with a backslash, so the image, xres and pedidos paths below can be built by
    ''' plain concatenation. These initializers run once, when the module is first touched.
    ''' </summary>
    Public mpath As String = My.Application.Info.DirectoryPath & "\"
    Public mdfcru As String = mpath & "mdf_cru.jpg"
    Public OpCorr As Boolean = False
    Public xres As String = mpath & "xres\"
    ''' <summary>
    ''' Unlike xres and pedidos, this folder path has no trailing backslash, so callers must add a
    ''' separator before a file name.
    ''' </summary>
    Public filetex As String = "C:\DomusCADTexturas"
    Public pedidos As String = mpath & "pedidos\"
    Public Local As String = "", logo As String = "", nomeemp As String = "", endemp As String = "", numero As String = "", municipio As String = "", uf As String = "", cepemp As String = "", telemp As String = "", emailemp As String = "", cabecalho As String = ""
    Public MdlCodigoCliente As String = "", MdlNomeCliente As String = "", MdlFantasia As String = "", MdlSocio As String = "", MdlCnpj As String = "", MdlIe As String = "", MdlTipoEnd As String = "", MdlEndereco As String = ""
    Public MdlBairro As String = "", MdlCidade As String = "", MdlEstado As String = "", MdlCep As String = ""
    Public Usuario As String = "", Privilegios As String = "", NomeVendedor As String = ""
    Public printpages As Integer = 0
    Public ltpCusto As Single = 0.0
    Public ltpValor As Single = 0.0
    Public Totalcomissao, Totalmontagem, Totalmaodeobra, Totalimposto, Totalrt, Totaladicional, TotalDescontoMax, TotalDescontoProjeto, Totalfrete, CustoTotal, ValorTotal As Single
    Public ValorLiquido, ValorFinal As Single
    Public inicortes As Integer = 0
    Public fases As Integer = 0
    ''' <summary>
    ''' serra, rx, ry, sobramin and cortemin are Strings initialized with the number 0, which
    ''' implicit conversion stores as the text "0".
    ''' </summary>
    Public serra As String = 0
    Public rx As String = 0
    Public ry As String = 0
    Public refsobras As Integer = 0
    Public sobramin As String = 0
    Public cortemin As String = 0
    ''' <summary>
    ''' Only etiqadicqtd and codebardig get explicit starting values in this list; every other
    ''' Integer here starts at 0.
    ''' </summary>
    Public uniareas, maqhoriz, impcolor, incluilista As Integer, etiqadicqtd As Integer = 1, codebardig As Integer = 8, preenchersob, estiloborda, printlocal, printsobras, etiqadic, sombrearplano As Integer
    Public Markup, imposto, montagem, maodeobra, comissao, rt, adicional, desconto As Single
    Public numseq As Integer
    Public iniciais As String = ""
    Public frete As Single
    Public qtdfretes, precochapas, ocultarpreco, codigo2 As Integer
    Public markPlaca, markVidro, markborda As Single
    Public markAcc, markRevest As Single
    Public embalagem, custom2, custohora As Single
    Public tipocalc, cobrarscorte, tiposcorte, cobrarrefilo, cobrarscolagem, somardespcol, tiposcolagem As Integer
    Public valorscolagem, valorscorte As Single
    Public cobrarsusinagem As Integer
    Public tiposusinagem, valorsusinagem As Single
    Public ganhom2, ganhohora As Single
    Public tmodulo, tm2, tporta, tgaveta As Single
    ''' <summary>
    ''' Each mat_ value starts at 1 and keeps that value unless GetValorCateg reads a categorias row
    ''' whose index column matches its number.
    ''' </summary>
    Public mat_0 As Single = 1, mat_1 As Single = 1, mat_2 As Single = 1, mat_3 As Single = 1, mat_4 As Single = 1, mat_5 As Single = 1, mat_6 As Single = 1, mat_7 As Single = 1, mat_8 As Single = 1, mat_9 As Single = 1, mat_10 As Single = 1, mat_11 As Single = 1, mat_12 As Single = 1, mat_13 As Single = 1, mat_14 As Single = 1
    Public mat_15 As Single = 1, mat_16 As Single = 1, mat_17 As Single = 1, mat_18 As Single = 1, mat_19 As Single = 1, mat_20 As Single = 1, mat_21 As Single = 1, mat_22 As Single = 1, mat_23 As Single = 1, mat_24 As Single = 1, mat_25 As Single = 1, mat_26 As Single = 1, mat_27 As Single = 1, mat_28 As Single = 1
#End Region

#Region "Variaveis dos Pedidos"
    ''' <summary>
    ''' These paths stay Nothing until assigned; LimpaTudo deletes the files behind most of them.
    ''' </summary>
    Public arqped, arquivo, arqclient, arqendereco, arqendereco2, arqendereco3, arqcontato, arqobs, arqempresa, arqsecoes, arqfrete As String
    Public PercDesconto, Distancia, NumFretes As Single
    Public tipoexp As String
#End Region

#Region "Variaveis Gerais"
    Public Indice As Integer
    Public flagAju As Boolean = False
    Public flagPorta As Boolean = False
    Public flagCorr As Boolean = False
    Public flagFerr As Boolean = False
    Public FlagMsgErro As Boolean = False
    Public flagGroup As Boolean = False
    Public flagMsg As Boolean = False
    ''' <summary>
    ''' nnn starts as Nothing rather than String.Empty, so calling a String member on it before
    ''' assignment throws, although VB's = operator still treats it as equal to "".
    ''' </summary>
    Public nnn As String = Nothing
    Public tipoPta As Integer = 0
    Public count As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to a value type gives its default, so tipopeca here and valCorr, qtdCorr
    ''' and valTotalCorr below all start at 0.
    ''' </summary>
    Public tipopeca As Integer = Nothing
    Public ValM2Modulo As Single = 0.0
    Public pWidth As Double = 0.0
    Public pHeight As Double = 0.0
    Public Esp As Double = 0.0
    Public CodPeca As String = String.Empty
    Public Modulo As String = String.Empty
    Public CPorta As String = String.Empty
    Public Peca As String = String.Empty
    Public Parte As String = String.Empty
    Public Movel As String = String.Empty
    Public handid As String = String.Empty
    Public id As String = String.Empty
    Public VPorta As Single = 0.0
    Public blknome As String = String.Empty
    Public blklayer As String = String.Empty
    Public blkespe As String = String.Empty
    Public StrFerragens As String = String.Empty
    Public limRecPtasEmb As Single = 0.5
    Public pGroupAtual As String = Nothing
    Public tipomovel As String = Nothing
    Public La As String = String.Empty
    Public Al As String = String.Empty
    Public Pr As String = String.Empty
    Public Rotation As String = String.Empty
    Public CodCorr As String = Nothing
    Public descCorr As String = Nothing
    Public valCorr As Single = Nothing
    Public qtdCorr As Single = Nothing
    Public valTotalCorr As Single = Nothing
    Public flagUsi As Boolean = False
    Public ScX As Double = 0.0
    Public ScY As Double = 0.0
    Public ScZ As Double = 0.0
    Public flagAttribNome As Boolean = False
    Public flagAttribCodigo As Boolean = False
    Public flagAttribLarg As Boolean = False
    Public flagAttribProf As Boolean = False
    Public flagAttribAltu As Boolean = False
#End Region

#Region "SQL"


    ''' <summary>
    ''' Each call builds its own command, adapter and DataSet. Fill opens conexão if it is closed
    ''' and closes it again afterward, but leaves an already open connection open. The result is a
    ''' disconnected copy; no update commands are set, so edits to it are not written back.
    ''' </summary>
    Function PedidosDS() As DataSet
        Dim comando As String = "SELECT * FROM Pedidos"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "pedidos")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as PedidosDS, returning the Temp table under the name "Temp".
    ''' </summary>
    Function TempDS() As DataSet
        Dim comando As String = "SELECT * FROM Temp"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "Temp")
        Return ds
    End Function

    ''' <summary>
    ''' The query reads ClientesN, but the DataSet table is named "Clientes", so callers must index
    ''' Tables("Clientes").
    ''' </summary>
    Function ClientesDS() As DataSet
        Dim comando As String = "SELECT * FROM ClientesN"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "Clientes")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as PedidosDS; the result includes every column of Usuarios.
    ''' </summary>
    Function UsuariosDS() As DataSet
        Dim comando As String = "SELECT * FROM Usuarios"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "Usuarios")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as PedidosDS, with the DataSet table named "CodigoTipo".
    ''' </summary>
    Function CodigoTipoDS() As DataSet
        Dim comando As String = "SELECT * FROM CodigoTipo"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "CodigoTipo")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as PedidosDS, with the DataSet table named "MateriaisRelacoes".
    ''' </summary>
    Function MateriaisRelacoesDS() As DataSet
        Dim comando As String = "SELECT * FROM MateriaisRelacoes"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "MateriaisRelacoes")
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as PedidosDS, with the DataSet table named "Portas".
    ''' </summary>
    Function PortasDS() As DataSet
        Dim comando As String = "SELECT * FROM Portas"
        Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
        Dim ds As DataSet = New DataSet
        dataAdapter.Fill(ds, "Portas")
        Return ds
    End Function

    ''' <summary>
    ''' Removes the order output files named by the arq fields. File.Exists returns False for a
    ''' Nothing or empty path, so unassigned fields are skipped without error. arqempresa and
    ''' arqfrete are not part of this list and are left in place.
    ''' </summary>
    Sub LimpaTudo()
        If System.IO.File.Exists(arquivo) Then System.IO.File.Delete(arquivo)
        If System.IO.File.Exists(arqclient) Then System.IO.File.Delete(arqclient)
        If System.IO.File.Exists(arqcontato) Then System.IO.File.Delete(arqcontato)
        If System.IO.File.Exists(arqendereco) Then System.IO.File.Delete(arqendereco)
        If System.IO.File.Exists(arqendereco2) Then System.IO.File.Delete(arqendereco2)
        If System.IO.File.Exists(arqendereco3) Then System.IO.File.Delete(arqendereco3)
        If System.IO.File.Exists(arqobs) Then System.IO.File.Delete(arqobs)
        If System.IO.File.Exists(arqped) Then System.IO.File.Delete(arqped)
        If System.IO.File.Exists(arqsecoes) Then System.IO.File.Delete(arqsecoes)
    End Sub
#End Region

#Region "Rotinas em SQL"
    ''' <summary>
    ''' Loads the category values into mat_0 through mat_28 from the categorias table, replacing
    ''' their default of 1 for each index the table supplies.
    ''' </summary>
    Sub GetValorCateg()
        Try
            Dim comando As String = "SELECT * FROM categorias"
            Dim cmd As SqlCommand = New SqlCommand(comando, conexão)
            Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter(cmd)
            Dim ds As DataSet = New DataSet
            dataAdapter.Fill(ds, "categorias")
            ' Columns are read by position, so this depends on the column order that SELECT *
            ' returns: column 3 selects the target field and column 2 supplies its value.
            For Each row As DataRow In ds.Tables("categorias").Rows
                ' Rows with no index are skipped, and the matching mat_ field keeps its earlier
                ' value.
                If Not IsDBNull(row(3)) Then
                    ' The index and value are converted implicitly. For example, a row with column
                    ' 3 = 5 and column 2 = 1.2 sets mat_5 to 1.2. A row with index 29 or -1
                    ' matches no Case and changes nothing. If two rows share an index, the later
                    ' row read wins.
                    Select Case row(3)
                        Case 0 : mat_0 = row(2)
                        Case 1 : mat_1 = row(2)
                        Case 2 : mat_2 = row(2)
                        Case 3 : mat_3 = row(2)
                        Case 4 : mat_4 = row(2)
                        Case 5 : mat_5 = row(2)
                        Case 6 : mat_6 = row(2)
                        Case 7 : mat_7 = row(2)
                        Case 8 : mat_8 = row(2)
                        Case 9 : mat_9 = row(2)
                        Case 10 : mat_10 = row(2)
                        Case 11 : mat_11 = row(2)
                        Case 12 : mat_12 = row(2)
                        Case 13 : mat_13 = row(2)
                        Case 14 : mat_14 = row(2)
                        Case 15 : mat_15 = row(2)
                        Case 16 : mat_16 = row(2)
                        Case 17 : mat_17 = row(2)
                        Case 18 : mat_18 = row(2)
                        Case 19 : mat_19 = row(2)
                        Case 20 : mat_20 = row(2)
                        Case 21 : mat_21 = row(2)
                        Case 22 : mat_22 = row(2)
                        Case 23 : mat_23 = row(2)
                        Case 24 : mat_24 = row(2)
                        Case 25 : mat_25 = row(2)
                        Case 26 : mat_26 = row(2)
                        Case 27 : mat_27 = row(2)
                        Case 28 : mat_28 = row(2)
                    End Select
                End If
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' An AutoCAD runtime exception ends the loading early, and any mat_ fields already
            ' assigned in this call keep their new values.
            Return
        End Try
    End Sub
#End Region

End Module
End Namespace
