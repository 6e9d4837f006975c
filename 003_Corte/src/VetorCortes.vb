' Holds the working state and results of one cutting-optimization run: the caller's lists of
' pieces, cuts, edge bands and leftovers, plus a Colagem, are kept as references, while the output
' lists start empty and are filled elsewhere in the partial class. The constructor creates, but
' does not start, a worker thread whose entry point is Otimizar; Trd exposes it. The many private
' scalars are shared working state for the methods of the partial class, not locals, so their
' values carry over between calls. The settings properties store values without checks, except
' Name.
Imports System.Math
Imports System.Threading

Partial Public Class VetorCortes

    Private _Codigo As String
    ''' <summary>
    ''' Single working items, all Nothing until assigned; no code shown here creates them.
    ''' </summary>
    Private iLista As Lista
    Private iChapa As Chapa
    Private iPedaco As Pedaco
    Private iCorte As Corte
    Private iFita As Borda
    Private iSobra As Sobra
    ''' <summary>
    ''' These t-prefixed lists are the same list objects the caller passed in, because List is a
    ''' reference type; changes made through either side are seen by both.
    ''' </summary>
    Private tListaPecas As List(Of Lista)
    Private tListaCortes As List(Of Corte)
    Private tListaFitas As List(Of Borda)
    Private tListaSobras As List(Of Sobra)
    Private tColagem As Colagem

    ''' <summary>
    ''' Captures the inputs, creates empty output lists, builds the thread object and derives
    ''' aligns; nothing is optimized during construction.
    ''' </summary>
    Public Sub New(ByVal pecaTmp As List(Of Lista), ByVal cortTmp As List(Of Corte), ByVal fitaTmp As List(Of Borda), ByVal sobrTmp As List(Of Sobra), ByVal colTemp As Colagem)
        tListaPecas = pecaTmp
        tListaCortes = cortTmp
        tListaFitas = fitaTmp
        tListaSobras = sobrTmp
        tColagem = colTemp
        ' Output lists start empty and are separate from the input lists above, so filling them
        ' leaves the caller's lists untouched.
        ListaPecas = New List(Of Lista)
        ListaChapas = New List(Of Chapa)
        ListaPedacos = New List(Of Pedaco)
        ListaCortes = New List(Of Corte)
        ListaFitas = New List(Of Borda)
        ListaSobras = New List(Of Sobra)
        ' Only creates the thread; it does not run Otimizar until Start is called on it, for
        ' example through Trd.
        _trd = New Thread(AddressOf Otimizar)
        ' colTemp is kept in tColagem, while vColagem starts as a new, separate Colagem; the two
        ' refer to different objects after construction.
        MyColagem = New Colagem
        ' Set once here to half of saw; for example, a saw of 4 gives an aligns of 2. Later
        ' changes to saw do not update it.
        aligns = saw / 2
    End Sub

    ''' <summary>
    ''' Only forwards to the base Finalize; none of the lists or the thread held by this instance is
    ''' cleared or stopped here.
    ''' </summary>
    Public Sub Dispose()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Public read and write access goes through Irr, so outside code can reset this counter.
    ''' </summary>
    Private i As Integer = 0
    Private area As Double = 0
    Private id As Integer = 0
    Private idanterior As Integer = 0
    Private ir As Integer = 0
    Private chAtual As Integer = 0                      'CONTADOR DAS CHAPAS QUE VAO SENDO UTILIZADAS
    Private iserra As Integer = 0                      '-1=NAO UTILIZADO 0=LARGURA 1=PROFUNDIDADE 
    Private wpeca As Single = 0                        'DIMENSOES DAS PEÇAS AJUSTADAS COM A SERRA
    Private hpeca As Single = 0
    Private wpecas As Single = 0                        'DIMENSOES DAS SOBRAS ACUMULADAS
    Private hpecas As Single = 0
    Private wpecasProx As Single = 0                        'DIMENSOES DAS SOBRAS ACUMULADAS
    Private hpecasProx As Single = 0
    Private wpecaOrig As Single = 0                        'DIMENSOES DAS SOBRAS ACUMULADAS
    Private hpecaOrig As Single = 0
    Private wpecaAnt As Single = 0                        'DIMENSOES DAS SOBRAS ACUMULADAS
    Private hpecaAnt As Single = 0
    Private indpedacoAnt As Integer = 0 'VARIAVEL PARA MANTER O NUMERO DA SOBRA ANTERIOR 
    Private wChapa As Single = 0                        'DIMENSOES DAS CHAPAS
    Private hChapa As Single = 0
    Private descpeca As String = Nothing
    Private rota As Integer = 0                         'PARA VERIFICAR SE TEM ROTAÇÃO 
    Private borda1 As String = Nothing                  ' VERIFICA QUAIS SAO AS BORDAS EM UTILIZACAO
    Private borda2 As String = Nothing
    Private borda3 As String = Nothing
    Private borda4 As String = Nothing
    Private pecabar As String = Nothing                 'USADO PARA PASSAR INFORMACOES DE BARCODE
    Private pecabar2 As String = Nothing                'USADO PARA PASSAR INFORMACOES DE BARCODE OPCIONAL
    Private pecaimg As String = Nothing                 'CAMINHO DA IMAGEM PARA A PECA
    Private pecacli As String = Nothing                  'ADICIONO DADOS DO CLIENTE PARA CASO TENHO
    Private pecaobs As String = Nothing                  'COLOCAR OBSERVACOES NAS ETIQUETAS.
    Private pecaped As String = Nothing                  'ADICIONO O PEDIDO
    Private QtdePeca As Integer = 0                   'QUANTIDADE NECESSARIA DE PEÇAS
    Private QtdChapa As Integer = 0                    'CONTA QUANTAS CHAPAS FORAM NECESSARIAS
    Private QtdSobra As Integer = 0                     'QUANTIDADE DE SOBRAS GERADAS
    Private ccur As String = Nothing                   'IDENTIFICA O NUMERO DO CORTE ATUAL
    Private flagc As Boolean = False                'FLAG PARA IDENTIFICAR
    Private psX As Double = 0                           'EIXO X PRO SURFACE
    Private psY As Double = 0                           'EIXO Y PRO SURFACE 
    Private wpedaco As Single = 0                        'DIMENSOES DO PEDACO ANALIZADO
    Private hpedaco As Single = 0
    Private aligns As Single = 0                        'VARIAVEL PARA CORRIGIR O ALINHAMENTO NA JANELA DA CHAPA
    Private flagRota As Boolean = False 'PARA VERIFICAR SE TEM ROTAÇÃO
    Private Maxqtde1 As Integer = 0                        'USADA PARA SALVAR OS VALORES MAIS COMBINAVEIS
    Private Maxqtde2 As Integer = 0                        'USADA PARA SALVAR OS VALORES MAIS COMBINAVEIS
    Private SobraMenor As Integer = 0
    Private PrimeiroCorte As Integer = 0
    Private TentarNovamente As Integer = 0                     'aqui se nao couber a peça ele tenta novamente cortar para ver se encontra o ideal
    Private IdPecaTentar As Integer = -1
    Private AreaChapa As Single = 0
    Private AreaSobrante As Single = 0
    Private AreaFaltante As Single = 0
    Private SobrasC As Integer = 0
    Private Desperdicio As Single = 0
    Private PecasFalt As Boolean = False
    Private AreaUtilizada As Single = 0
    Private PecasTotal As Integer = 0
    Private CortesTotal As Integer = 0
    Private ChapasTotal As Integer = 0
    Private QtdCortes As Integer = 0
    Private _Duplicatas As Integer = 0
    Private _TipoCorte As Integer = 0 ' 'CORTE TIPO 0=Comprimento, 1=Maxima area retangular, 2=Real, 3=Extrator de faixas, 4=Ortagonal 
    Private _FasesCorte As Integer = 0
    Private _ordenpecas As Integer = 0
    Private indicepedaco As Integer = -1 ' Variavel indentificadora do ponte de corte usada para cortar pecas maiores
    ''' <summary>
    ''' TiraAtual and TiraAtual2 start at -1 rather than 0, so an index of 0 can be told apart from
    ''' the starting state.
    ''' </summary>
    Private TiraAtual As Integer = -1
    Private TiraAtual2 As Integer = -1
    Private PecaAtual As Integer = 0
    Private flagTira As Boolean = False
    Private Fase As Integer = 0
    Private TipoTira As Integer = 0
    Private flagInitChapa As Boolean = False
    ''' <summary>
    ''' Public fields, unlike the properties, have no accessor, so outside code reads and writes
    ''' them directly.
    ''' </summary>
    Public Prss As Integer = 0
    Public Percent As Integer = 0
    Public descteste As String = Nothing

    '---------------------Medidas para usar calculos---------------------------
    Private wSobra2Horiz As Single = 0
    Private hSobra2Horiz As Single = 0
    Private wSobra2Verti As Single = 0
    Private hSobra2Verti As Single = 0
    Private MaxSobraHoriz As Single = 0
    Private MaxSobraVert As Single = 0
    ''' <summary>
    ''' Starts at -1, like the other index-style fields in this class.
    ''' </summary>
    Private vlcur As Integer = -1
    ''' <summary>
    ''' These counts and multipliers start at 1, not 0, unlike most numeric fields here.
    ''' </summary>
    Private QtdW As Integer = 1
    Private QtdH As Integer = 1
    Private QtdMultH As Integer = 1
    Private QtdMultV As Integer = 1
    Private encx As Boolean = False
    Private CsobraUtil As Integer = 0
    Private flagTemSobras As Boolean = False
    ''' <summary>
    ''' Defaults to True, while flagTemSobras defaults to False.
    ''' </summary>
    Private flagUtilizandoSobra As Boolean = True
    Private idPecaBlock As Integer = -1
    Private VstringSobras As String = Nothing
    Private flagRx As Boolean = False
    Private flagRy As Boolean = False
    Private flagCorte As Boolean = False
    Private inverter As Integer = 0
    Private Prox As Integer = -1
    Private Local As Integer = 0
    Private Idatual As String
    Private TipoSobra As String
    Private flagMsg As Boolean = False
    Private p As Integer = 0
    Private _Otimizado As Boolean = False
    ''' <summary>
    ''' Two-dimensional array left as Nothing until assigned; reading it earlier throws
    ''' NullReferenceException.
    ''' </summary>
    Private _CodeFitas(,) As String
    Private _MaiorPeca As Single = 0
    Private _MaiorSobra As Single = 0
    Private _MaiorComprimento As Single = 0
    ''' <summary>
    ''' Stored as Integer but exposed through FaseMax as Single, by widening conversion.
    ''' </summary>
    Private _FaseMax As Integer = 0
    Private _PecasFaltantes As Integer = 0
    Private flagMultiW As Integer = 1
    Private flagMultiH As Integer = 1
    Private baseCh As Single = 0
    Private alturaCh As Single = 0
    Private espeCh As Single = 0
    ''' <summary>
    ''' Created empty in the constructor; three of them can be replaced through their v-prefixed
    ''' setters, while vListaChapas and vListaPedacos can only be read.
    ''' </summary>
    Private ListaPecas As List(Of Lista)
    Private ListaChapas As List(Of Chapa)
    Private ListaPedacos As List(Of Pedaco)
    Private ListaCortes As List(Of Corte)
    Private ListaFitas As List(Of Borda)
    Private ListaSobras As List(Of Sobra)
    ''' <summary>
    ''' Assigned in the constructor and replaceable through Trd; replacing it drops the reference to
    ''' the thread built for Otimizar.
    ''' </summary>
    Private _trd As Thread
    Private _Index As Integer
    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property
    ''' <summary>
    ''' Getter returns String.Empty until a valid name is set, because _Name is initialized that
    ''' way.
    ''' </summary>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            ' A value of only spaces trims to empty and is rejected; a Nothing value throws
            ' NullReferenceException at Trim before the check runs.
            If value.Trim = String.Empty Then
                Throw New ArgumentException("Name cannot be empty.")
            End If
            _Name = value
        End Set
    End Property
    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property
    Public Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(ByVal value As String)
            _Descricao = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the shared counter i directly, so setting it changes the state used by the rest of
    ''' the class.
    ''' </summary>
    Public Property Irr() As Integer
        Get
            Return i
        End Get
        Set(ByVal value As Integer)
            i = value
        End Set
    End Property
    Public Property BaseChapa() As Single
        Get
            Return baseCh
        End Get
        Set(ByVal value As Single)
            baseCh = value
        End Set
    End Property
    Public Property AlturaChapa() As Single
        Get
            Return alturaCh
        End Get
        Set(ByVal value As Single)
            alturaCh = value
        End Set
    End Property
    Public Property EspChapa() As Single
        Get
            Return espeCh
        End Get
        Set(ByVal value As Single)
            espeCh = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live list, not a copy; setting it replaces the empty list made in the
    ''' constructor.
    ''' </summary>
    Public Property vListaPecas() As List(Of Lista)
        Get
            Return ListaPecas
        End Get
        Set(ByVal value As List(Of Lista))
            ListaPecas = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only only as to the reference: callers can still add to or clear the returned list.
    ''' </summary>
    Public ReadOnly Property vListaChapas() As List(Of Chapa)
        Get
            Return ListaChapas
        End Get
    End Property
    Public ReadOnly Property vListaPedacos() As List(Of Pedaco)
        Get
            Return ListaPedacos
        End Get
    End Property
    Public Property vListaCortes() As List(Of Corte)
        Get
            Return ListaCortes
        End Get
        Set(ByVal value As List(Of Corte))
            ListaCortes = value
        End Set
    End Property
    Public Property vListaFitas() As List(Of Borda)
        Get
            Return ListaFitas
        End Get
        Set(ByVal value As List(Of Borda))
            ListaFitas = value
        End Set
    End Property
    Public Property vListaSobras() As List(Of Sobra)
        Get
            Return ListaSobras
        End Get
        Set(ByVal value As List(Of Sobra))
            ListaSobras = value
        End Set
    End Property
    ''' <summary>
    ''' These result properties only report fields that other methods of the class fill; before that
    ''' they return their initial zero or False.
    ''' </summary>
    Public ReadOnly Property AreaUtil() As Single
        Get
            Return AreaUtilizada
        End Get
    End Property
    Public ReadOnly Property AreaSobr() As Single
        Get
            Return AreaSobrante
        End Get
    End Property
    Public ReadOnly Property AreaFalt() As Single
        Get
            Return AreaFaltante
        End Get
    End Property
    Public ReadOnly Property Desp() As Single
        Get
            Return Desperdicio
        End Get
    End Property
    Public ReadOnly Property Otimizado() As Boolean
        Get
            Return _Otimizado
        End Get
    End Property
    Public ReadOnly Property DescriPeca() As String
        Get
            Return descpeca
        End Get
    End Property
    Public ReadOnly Property QuantSobras() As Integer
        Get
            Return SobrasC
        End Get
    End Property
    Public ReadOnly Property QuantCortes() As Integer
        Get
            Return QtdCortes
        End Get
    End Property
    Public ReadOnly Property QuantPecas() As Integer
        Get
            Return PecasTotal
        End Get
    End Property
    Public ReadOnly Property MaiorSobra() As Single
        Get
            Return _MaiorSobra
        End Get
    End Property
    Public ReadOnly Property MaiorPeca() As Single
        Get
            Return _MaiorPeca
        End Get
    End Property
    Public ReadOnly Property MaiorComprimento() As Single
        Get
            Return _MaiorComprimento
        End Get
    End Property
    Public ReadOnly Property FaseMax() As Single
        Get
            Return _FaseMax
        End Get
    End Property
    ''' <summary>
    ''' Gives outside code access to the worker thread so it can be started, joined or replaced.
    ''' </summary>
    Public Property Trd() As Thread
        Get
            Return _trd
        End Get
        Set(ByVal value As Thread)
            _trd = value
        End Set
    End Property
    Public Property flgMsg() As Boolean
        Get
            Return flagMsg
        End Get
        Set(ByVal value As Boolean)
            flagMsg = value
        End Set
    End Property
    Public Property TipoCorte() As Integer
        Get
            Return _TipoCorte
        End Get
        Set(ByVal value As Integer)
            _TipoCorte = value
        End Set
    End Property
    Public Property FasesCorte() As Integer
        Get
            Return _FasesCorte
        End Get
        Set(ByVal value As Integer)
            _FasesCorte = value
        End Set
    End Property
    Public ReadOnly Property PecasFaltantes() As Integer
        Get
            Return _PecasFaltantes
        End Get
    End Property
    Public Property Duplicatas() As Integer
        Get
            Return _Duplicatas
        End Get
        Set(ByVal value As Integer)
            _Duplicatas = value
        End Set
    End Property
    Public Property OrdenPecas() As Integer
        Get
            Return _ordenpecas
        End Get
        Set(ByVal value As Integer)
            _ordenpecas = value
        End Set
    End Property
    Private _unificar As Integer
    Public Property Unificar() As Integer
        Get
            Return _unificar
        End Get
        Set(ByVal value As Integer)
            _unificar = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True until set, because _Refilar is initialized to True.
    ''' </summary>
    Public Property Refilar() As Boolean
        Get
            Return _Refilar
        End Get
        Set(ByVal value As Boolean)
            _Refilar = value
        End Set
    End Property
    ''' <summary>
    ''' Set in the constructor to a new Colagem; vColagem can swap it for another instance.
    ''' </summary>
    Private MyColagem As Colagem
    Public Property vColagem() As Colagem
        Get
            Return MyColagem
        End Get
        Set(ByVal value As Colagem)
            MyColagem = value
        End Set
    End Property
    ''' <summary>
    ''' Both start at -1, like the other index-style fields.
    ''' </summary>
    Private proxPeca As Integer = -1
    Private qtPecaTemp As Integer = -1
    Public Issobra As Integer = 0                      'IDENTIFICA SE A CHAPA VAI SER UTILIZADA É (0=PADRAO ou 1=SOBRA)
    Public Idsobra As String = Nothing                 'UTILIZA O NOME DA SOBRA PARA CORTAR A CHAPA
    Private _Name As String = String.Empty
    Private _Descricao As String = String.Empty
    Private _Refilar As Boolean = True
    Private qp As Integer = 0
    Private flgBase As Boolean = False
    Private flgAltura As Boolean = False
    Private flgrever As Integer = 0
    ''' <summary>
    ''' At class level, Dim declares a private field, just as Private does.
    ''' </summary>
    Dim Lista As Integer = 0
    Private flagEncx As Integer = 0
    Dim countV As Integer = 0
    Dim mmm As Integer = 0
    Dim wChRx As Single = 0
    Dim hChRy As Single = 0
    ''' <summary>
    ''' This candidate's own trims, taken from the global RX and RY when it is built; Otimizar
    ''' zeroes them for a material without Refilar, so the global settings stay as they are.
    ''' </summary>
    Dim RX As Single = Globals.RX
    ''' <summary>
    ''' Field initializers run when each instance is created, so every instance takes the current
    ''' Globals.RX and Globals.RY values at that moment.
    ''' </summary>
    Dim RY As Single = Globals.RY
    ''' <summary>
    ''' Initializers in one file run in textual order, so RxTemp and RyTemp receive the values RX
    ''' and RY have just taken from Globals; if Globals.RX is 10, RX and RxTemp both start at 10.
    ''' </summary>
    Dim RxTemp As Single = RX
    Dim RyTemp As Single = RY

    ''' <summary>
    ''' These paired width and height fields start at zero and are not set anywhere in this class
    ''' body.
    ''' </summary>
    Dim wp1 As Single = 0
    Dim hp1 As Single = 0
    Dim wp2 As Single = 0
    Dim hp2 As Single = 0

    Dim wpeca1 As Single = 0
    Dim hpeca1 As Single = 0
    Dim wpeca2 As Single = 0
    Dim hpeca2 As Single = 0

    Dim Max1 As Single = 0
    Dim Max2 As Single = 0

    Dim indexSob As Integer = -1
    ''' <summary>
    ''' Unlike the output lists, Sequencia and Ciclo are not created in the constructor; they stay
    ''' Nothing until assigned, and using them earlier throws NullReferenceException.
    ''' </summary>
    Private Sequencia As List(Of Integer)
    Private Ciclo As List(Of Lista)
    ''' <summary>
    ''' Horizontal and vertical maximum base and height values, all starting at zero.
    ''' </summary>
    Private mxBaseH As Single = 0
    Private mxAltuH As Single = 0
    Private mxBaseV As Single = 0
    Private mxAltuV As Single = 0
End Class 'Vetor Cortes
