' Reads the active AutoCAD drawing and writes a comma-separated parts list to listaelementos.txt.
' Each qualifying 3D solid or attributed block reference gets one line, with codes and colours
' taken from its XData or attributes and sizes taken from its bounding box or attributes.
' Entidades drives the listing. It fills listaelementos.txt and projetoatual.txt, then calls
' TabelasModulos, which rewrites listamodulado.txt with one line per module block and that block's
' group name. NomearMovel works the other way: it puts selected entities into a new named group
' and stamps the module name into their XData, attributes or a text label. ConfigDescontos and
' ExisteMovel query SQL Server through the one shared connection field.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.IO
Imports System.Data.Common
Imports System.Data.SqlClient


''' <summary>
''' Commands here are instance methods, so AutoCAD creates one instance of this class per document.
''' The public fields below therefore keep their values between commands run in the same drawing.
''' </summary>
Public Class ListarEntidades


    ''' <summary>
    ''' Set by Entidades to the drawing's file name, and cleared again by both Entidades and
    ''' TabelasModulos once their files are written.
    ''' </summary>
    Public nomeproj As String = Nothing
    Public nome As String = Nothing
    ''' <summary>
    ''' Largura, Profundidade and Altura are scratch text shared by Entidades and TabelasModulos.
    ''' Each entity clears them before use, so no size carries over from the previous entity.
    ''' </summary>
    Public Largura As String = Nothing
    Public Profundidade As String = Nothing
    Public Altura As String = Nothing
    Public registro As String = Nothing

    ' caminho banco de dados
    Public ConnString As String = "Data Source=(local); Initial Catalog=c:\Orcamento\Orcamento.mdf;Integrated Security=True"
    ''' <summary>
    ''' ConfigDescontos and ExisteMovel share this single connection. SqlDataAdapter.Fill opens and
    ''' closes it by itself when it is closed, while ExisteMovel opens and closes it explicitly.
    ''' </summary>
    Public conexão As New SqlConnection(ConnString)
    ' nome do modulo atual
    Public movelatual As String


    ' Lista as entidades modulos e peças
    <CommandMethod("LTP")> _
    Private Sub Lista()

        ' lista os elementos do projeto
        Entidades()

        '  Lista do Projeto modulado
        If File.Exists(My.Application.Info.DirectoryPath & "\listaelementos.txt") Then

            ' Process.Start on a plain file path opens the text file in whatever program the shell
            ' associates with .txt files.
            Process.Start(My.Application.Info.DirectoryPath & "\listaelementos.txt")

        End If

    End Sub

    ''' <summary>
    ''' Entidades queues the ATL command and saves the module list. It then scans every entity of
    ''' the current space inside one transaction, writes one 16-column line per solid or block that
    ''' passes the filters, and finally calls TabelasModulos. Lista also calls it.
    ''' </summary>
    <CommandMethod("LNV")> _
    Public Sub Entidades()

        ' variaveis  para documento atual
        Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim db As Database = Core.Application.DocumentManager.MdiActiveDocument.Database

        ' Open the Block table record Model space
        Dim AcBlkTblRec As BlockTableRecord

        ' codigo holds the CODIGO attribute of a block reference, and only blocks where it is
        ' non-empty produce a line.
        Dim codigo As String
        Dim ConexãoDXF As String()
        Dim nomebloco As String

        Dim cor As String
        Dim xc As String
        Dim al As String
        Dim pr As String
        Dim codigo1 As String
        Dim nomes As String
        Dim correto As String

        Dim nomeitem As String
        Dim nomepeca As String
        Dim codigopeca As String
        Dim tamponumero As String

        Dim layer As String
        Dim acId As String

        ' verdadeiro para dados adicionais homologados
        Dim temDomus As Boolean
        ' Each of these flags is set when a 1001 application-name entry is met, so the 1000
        ' strings that follow are read as that application's record. Setting a flag never clears
        ' the others.
        Dim temXdata As Boolean
        Dim temOrcaNome As Boolean
        ' ativa a captura de dados adicionais
        Dim capturadados As Boolean
        Dim Tampo As String

        ' Holds the whole text of listamodulos.txt, or Nothing when that file does not exist.
        Dim Modulo2012 As String

        'varialveis nas dimenssões de cada peça
        Dim WextmaxM As Point3d
        ' x, y, s hold the max corner of the bounding box and x1, y1, s1 the min corner. Width,
        ' depth and height are the differences along X, Y and Z.
        Dim x As Double
        Dim y As Double
        Dim s As Double

        Dim Wextminm As Point3d
        Dim x1 As Double
        Dim y1 As Double
        Dim s1 As Double

        Dim linha As String = Nothing

        nomebloco = Nothing
        temDomus = False
        temXdata = False
        temOrcaNome = False
        ConexãoDXF = Nothing
        codigo = Nothing
        nomeitem = Nothing
        tamponumero = Nothing
        nomepeca = Nothing
        codigopeca = Nothing
        acId = Nothing
        layer = Nothing
        WextmaxM = Nothing
        x = 0.0
        y = 0.0
        s = 0.0
        Wextminm = Nothing
        x1 = 0.0
        y1 = 0.0
        s1 = 0.0
        capturadados = False
        Tampo = Nothing
        Modulo2012 = Nothing


        ' passagem da lista de modulos ao ActionData.txt
        doc.SendStringToExecute("ATL ", True, False, False)
        ' lista dos modulos do arquivo listamodulos.txt gravado anteriormente quando solicitado lista de modulos
        If File.Exists(My.Application.Info.DirectoryPath & "\Orcamento\listamodulos.txt") Then
            Dim LeituradeLista As New StreamReader(My.Application.Info.DirectoryPath & "\Orcamento\listamodulos.txt")
            ' The file is read in full and copied into listamodulado.txt. When it is missing,
            ' WriteLine(Nothing) leaves only a blank line.
            Modulo2012 = LeituradeLista.ReadToEnd
            LeituradeLista.Close()
        End If
        ' arquivo de saida da descrição dos elementos
        Dim escrita As New StreamWriter(My.Application.Info.DirectoryPath & "\listaelementos.txt")
        ' TabelasModulos later opens this same file with a new StreamWriter, which overwrites it,
        ' so the copied text lasts only until that call.
        Dim escrita3 As New StreamWriter(My.Application.Info.DirectoryPath & "\listamodulado.txt")
        escrita3.WriteLine(Modulo2012)
        escrita3.Close()
        ' GetFileName keeps the extension, for example "cozinha.dwg" from a full path, and this is
        ' what ends up in projetoatual.txt.
        nomeproj = System.IO.Path.GetFileName(db.Filename).ToString

        If File.Exists(My.Application.Info.DirectoryPath & "\projetoatual.txt") Then
            ' Deleting first means projetoatual.txt holds only the single name written after the
            ' scan.
            File.Delete(My.Application.Info.DirectoryPath & "\projetoatual.txt")
        End If
        Dim escrita2 As New StreamWriter(My.Application.Info.DirectoryPath & "\projetoatual.txt")
        ' listagem de entidades no model space  
        ' Start a transaction 
        Using AcTrans As Transaction = db.TransactionManager.StartTransaction()

            ' Open the Block table record Model space for write 
            AcBlkTblRec = AcTrans.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)

            ' CurrentSpaceId is whichever space is active, model or a paper layout, so only that
            ' space's entities are listed.
            For Each objId As ObjectId In AcBlkTblRec
                Dim ent As Entity = AcTrans.GetObject(objId, OpenMode.ForRead)

                ' lista informações dos itens do projeto
                If TypeOf ent Is Autodesk.AutoCAD.DatabaseServices.Solid3d Then

                    ' The handle in hexadecimal text fills column 7 and identifies the entity in
                    ' the list.
                    acId = ent.Handle().ToString()
                    layer = ent.Layer.ToString

                    ' AcBlkRef here is the solid itself; only its XData and Bounds are used.
                    Dim AcBlkRef As Autodesk.AutoCAD.DatabaseServices.Solid3d = DirectCast(ent, Autodesk.AutoCAD.DatabaseServices.Solid3d)

                    ' tipo
                    Dim ResultBuffer As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = AcBlkRef.XData
                    ' testa se item possui informação adicional
                    Dim tipodestino As String = ""
                    Dim stringSplit As String()
                    Dim cof As Integer

                    ' Per-solid values are cleared so a solid without a full record does not
                    ' inherit the previous entity's fields. tamponumero defaults to "1".
                    nomepeca = Nothing
                    codigopeca = Nothing

                    Largura = Nothing
                    Altura = Nothing
                    Profundidade = Nothing

                    cor = Nothing
                    xc = Nothing
                    al = Nothing
                    pr = Nothing
                    codigo1 = Nothing
                    correto = Nothing
                    nomes = Nothing
                    tamponumero = "1"

                    If Not IsNothing(ResultBuffer) Then
                        For Each tv As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer

                            ' ConfigDescontos queries the whole Parametros table on every call,
                            ' and here it is called once per typed value of each solid. When it
                            ' returns 1, a 1000 string after the DOMUS_ORCA_NOME or DOMUS marker
                            ' whose first ';' field is "tampo", in any case, sends the solid to zz, and
                            ' the solid is left out of the list.
                            If ConfigDescontos("Tampos") = 1 Then
                                Dim cofe As String = Nothing
                                Dim partes As String() = Nothing

                                If TypeOf tv.Value Is String Then
                                    ' The first pass only decides whether to skip the solid. The
                                    ' flags it sets stay on into the second pass, until zz clears
                                    ' them.
                                    If tv.TypeCode = 1001 And tv.Value = "DOMUS_ORCA_NOME" Then
                                        temXdata = True
                                    End If

                                    If tv.TypeCode = 1000 And temXdata Then

                                        cofe = Trim(CStr(tv.Value))

                                        partes = cofe.Split(CStr(";"))
                                        ' Split always returns at least one element, so partes(0)
                                        ' exists. For example, "Tampo;X" trims and lowercases to
                                        ' "tampo" and the solid is skipped.
                                        If LCase(partes(0)) = "tampo" Then
                                            temXdata = False
                                            GoTo zz
                                        End If
                                    End If


                                    If tv.TypeCode = 1001 And tv.Value = "DOMUS" Then
                                        temDomus = True
                                    End If

                                    If tv.TypeCode = 1000 And temDomus Then

                                        cofe = Trim(CStr(tv.Value))

                                        partes = cofe.Split(CStr(";"))
                                        If LCase(partes(0)) = "tampo" Then
                                            ' Leaving through zz clears both temXdata and temDomus
                                            ' for the next entity.
                                            temXdata = False
                                            GoTo zz
                                        End If

                                    End If

                                End If
                            End If
                        Next

                    End If

                    ' The second pass reads the DOMUS record, laid out as
                    ' code;name;cor;nomes;correto;xc;al;pr;codigo1;tamponumero. Field 1 is the
                    ' module name that NomearMovel writes into the record.
                    If Not IsNothing(ResultBuffer) Then
                        ' se possuir dados adicionais faça ……..
                        For Each tv0 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer

                            If TypeOf tv0.Value Is String Then


                                ' ElseIf means the DOMUS marker entry itself is never split; only
                                ' the 1000 strings after it are.
                                If tv0.TypeCode = 1001 And tv0.Value = "DOMUS" Then
                                    temDomus = True
                                ElseIf (tv0.TypeCode = 1000) And temDomus Then

                                    ' For example, "lateral;M01;BR;..." gives codigopeca "lateral"
                                    ' and nomepeca "M01", plus the colour and the later fields.
                                    stringSplit = Split(tv0.Value, ";")
                                    ' codigo da peça em tv0.value
                                    codigopeca = stringSplit(0)
                                    cof = stringSplit.Count
                                    If cof > 1 Then
                                        nomepeca = stringSplit(1)
                                        If cof > 2 Then
                                            'reatribuição de nomes
                                            cor = stringSplit(2)
                                            nomes = stringSplit(3)
                                            correto = stringSplit(4)

                                            xc = stringSplit(5)
                                            al = stringSplit(6)
                                            pr = stringSplit(7)
                                            codigo1 = stringSplit(8)
                                            tamponumero = stringSplit(9)

                                        End If
                                        ' A name of "tpi" becomes "IRREGtpi", which marks the part
                                        ' as irregular in the output.
                                        If Trim(nomepeca) = "tpi" Then
                                            nomepeca = "IRREG" & nomepeca
                                        End If
                                    Else
                                        ' sem descriminação de nome ou descrição
                                        ' não é peça funcional (não possui ';')
                                        codigopeca = CStr(tv0.Value)
                                        ' A string with no ';' gives a one-element split. The
                                        ' whole string then becomes the code and the name is the
                                        ' literal "IRREGULAR".
                                        nomepeca = "IRREGULAR"
                                    End If

                                    ' teste das peças
                                    Select Case codigopeca
                                        ' Every branch ends the loop, so only the first 1000
                                        ' string after the DOMUS marker is examined. A code not in
                                        ' this list leaves tipodestino empty and the solid gets no
                                        ' line. "PAINEL" and "painel" both appear in the list.
                                        Case "TAMPO"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "lateral"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "PORTA"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "GAVETA"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "prateleira"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "FUNDO"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "topo"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "BASE"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "BOLEADO"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "VIDRO"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "PAINEL"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "cc"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case "painel"
                                            tipodestino = codigopeca
                                            Exit For
                                        Case Else
                                            tipodestino = ""
                                            Exit For
                                    End Select

                                End If

                            End If
                        Next


                    End If
                    ' se item da entidade possui extenção
                    If tipodestino <> "" Then

                        ' tipodestino can only be non-empty after ResultBuffer was found non-null,
                        ' so the loop below always has a buffer to read.
                        temDomus = False
                        capturadados = False
                        Tampo = Nothing

                        For Each DTV2 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer

                            If TypeOf DTV2.Value Is String Then

                                ' capturar os dados das ferragens
                                If Trim(DTV2.TypeCode.ToString) = "1001" And Trim(CStr(DTV2.Value)) = "FERRAGENS" Then
                                    capturadados = True
                                End If

                                If Trim(DTV2.TypeCode.ToString) = "1000" And capturadados = True Then
                                    Tampo = Trim(CStr(DTV2.Value))

                                    ' Only the first 1000 string after FERRAGENS is kept; later
                                    ' hardware entries are ignored.
                                    Exit For
                                End If
                            End If

                        Next

                        ' determinação do limite da extenção
                        ' somente itens com extenção
                        If AcBlkRef.Bounds.HasValue Then
                            ' Solids without extents are left out. Bounds is an axis-aligned box
                            ' in world coordinates, so a panel 600 by 18 by 720 along X, Y and Z
                            ' gives Largura 600, Profundidade 18 and Altura 720.
                            WextmaxM = AcBlkRef.Bounds.Value.MaxPoint
                            x = WextmaxM.X
                            y = WextmaxM.Y
                            s = WextmaxM.Z
                            Wextminm = AcBlkRef.Bounds.Value.MinPoint
                            x1 = Wextminm.X
                            y1 = Wextminm.Y
                            s1 = Wextminm.Z

                            ' The sizes go through text and are parsed back with CDbl when the
                            ' line is built, then formatted with two decimals.
                            Largura = CStr(x - x1)
                            Profundidade = CStr(y - y1)
                            Altura = CStr(s - s1)

                            ' escrita da peça no arquivo de texto 
                            linha = nomepeca & "," & CDbl(Largura).ToString("0.00") & "," & CDbl(Altura).ToString("0.00") & "," & CDbl(Profundidade).ToString("0.00") & "," & codigopeca & "," & layer & "," & acId & "," & cor & "," & nomes & "," & correto & "," & xc & "," & al & "," & pr & "," & codigo1 & "," & tamponumero & "," & Tampo
                            escrita.WriteLine(linha)

                        End If


                    End If

                ElseIf LCase(ent.ToString) = LCase("Autodesk.AutoCAD.DatabaseServices.BlockReference") Then

                    ' blocos nos projetos há dois tipos principais blocos ( de criação da macro e blocos decorativos)
                    ' BlockReference é o padrao para blocos decorativos e para os criados pela macro são tratados de forma diferente

                    acId = ent.Handle().ToString()
                    ' Block references are chosen by comparing the entity's ToString text with the
                    ' full BlockReference type name, ignoring case.
                    layer = ent.Layer.ToString

                    Dim AcBlkRef As Autodesk.AutoCAD.DatabaseServices.BlockReference = DirectCast(ent, Autodesk.AutoCAD.DatabaseServices.BlockReference)

                    Dim ResultBuffer As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = AcBlkRef.XData

                    Dim AcBlkAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeCollection = AcBlkRef.AttributeCollection

                    Dim dic As DBDictionary = AcTrans.GetObject(db.GroupDictionaryId,
                                             OpenMode.ForRead)

                    ' Attribute-derived values are cleared per block. A block whose attributes
                    ' lack a tag keeps Nothing for that column.
                    nomeitem = Nothing
                    codigo = Nothing
                    codigopeca = Nothing

                    Largura = Nothing
                    Altura = Nothing
                    Profundidade = Nothing

                    cor = Nothing
                    xc = Nothing
                    al = Nothing
                    pr = Nothing
                    codigo1 = Nothing
                    correto = Nothing
                    nomes = Nothing
                    tamponumero = "1"
                    Tampo = Nothing
                    ' The block name is kept for reference but does not appear in the output line.
                    nomebloco = AcBlkRef.Name

                    ' codigo no interior do bloco
                    For Each attId As ObjectId In AcBlkAttRef

                        Dim acAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeReference = AcTrans.GetObject(attId, OpenMode.ForRead)
                        ' Blank attributes are ignored so they cannot overwrite a value. Tags
                        ' match only in all upper case or all lower case.
                        If LTrim(RTrim(acAttRef.TextString)) <> "" Then
                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then
                                nomeitem = acAttRef.TextString
                                ' A NOME of 2 to 5 characters that does not start with np or xx
                                ' marks a module block. It is skipped here and listed by
                                ' TabelasModulos instead. "M01" is skipped, while "np01" and
                                ' "ARMARIO1" stay in this list.
                                If nomeitem.Length > 1 And nomeitem.Length < 6 Then
                                    If Not (LCase(nomeitem.Substring(0, 2)) = "np") And Not (LCase(nomeitem.Substring(0, 2)) = "xx") Then
                                        GoTo zz
                                    End If
                                End If
                            ElseIf acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then
                                codigo = acAttRef.TextString

                            ElseIf acAttRef.Tag = "LARGURA" Or acAttRef.Tag = "largura" Then
                                Largura = acAttRef.TextString
                            ElseIf acAttRef.Tag = "ALTURA" Or acAttRef.Tag = "altura" Then
                                Altura = acAttRef.TextString
                            ElseIf acAttRef.Tag = "PROFUNDIDADE" Or acAttRef.Tag = "profundidade" Then
                                Profundidade = acAttRef.TextString
                            End If
                        End If

                    Next

                    '  teste define se o item possui tampo e se esta pedido nos parametros
                    If codigo <> "" AndAlso ConfigDescontos("Tampos") = 1 AndAlso Not IsNothing(ResultBuffer) Then
                        Dim cofe As String = Nothing
                        Dim partes As String() = Nothing
                        ' se possuir dados adicionais faça ……..
                        For Each tv0 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer

                            ' This repeats the Parametros query for every typed value of the block
                            ' as well.
                            If ConfigDescontos("Tampos") = 1 AndAlso TypeOf tv0.Value Is String Then

                                If tv0.TypeCode = 1001 And tv0.Value = "DOMUS_ORCA_NOME" Then
                                    temXdata = True
                                End If

                                If tv0.TypeCode = 1000 And temXdata Then

                                    cofe = Trim(CStr(tv0.Value))

                                    partes = cofe.Split(CStr(";"))
                                    If LCase(partes(0)) = "tampo" Then
                                        temXdata = False
                                        GoTo zz
                                    End If
                                End If

                                If tv0.TypeCode = 1001 And tv0.Value = "DOMUS" Then
                                    temDomus = True
                                End If

                                If tv0.TypeCode = 1000 And temDomus Then

                                    cofe = Trim(CStr(tv0.Value))

                                    partes = cofe.Split(CStr(";"))
                                    If LCase(partes(0)) = "tampo" Then
                                        temXdata = False
                                        GoTo zz
                                    End If
                                End If

                            End If
                        Next

                    End If

                    ' define se o modulo esta de acordo com os requisitos e gera a linha
                    If codigo <> "" Then
                        ' A block with a CODIGO but no XData still gets a line, with the
                        ' XData-derived columns left empty.
                        If Not IsNothing(ResultBuffer) Then

                            For Each DTV2 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer
                                ' entrar na tabela de dados grava os dados adicionais originários da macro
                                If TypeOf DTV2.Value Is String Then

                                    ' capturar o código da peça
                                    If DTV2.TypeCode = 1001 And DTV2.Value = "DOMUS_ORCA_NOME" Then
                                        ' Unlike the solids' DOMUS record, DOMUS_ORCA_NOME has no
                                        ' name field. For example, "P01;BR;..." gives code P01 and
                                        ' cor BR.
                                        temOrcaNome = True

                                    ElseIf (DTV2.TypeCode = 1000) And temOrcaNome Then

                                        ConexãoDXF = Split(DTV2.Value, ";")

                                        ' codigopeca is filled here but the line writes codigo
                                        ' from the attribute in column 5.
                                        codigopeca = ConexãoDXF(0)

                                        ' The loop stops only on a record with several fields. A
                                        ' single-field string leaves the scan running in case a
                                        ' fuller record follows.
                                        If ConexãoDXF.Count > 1 Then
                                            cor = ConexãoDXF(1)
                                            nomes = ConexãoDXF(2)
                                            correto = ConexãoDXF(3)
                                            xc = ConexãoDXF(4)
                                            al = ConexãoDXF(5)
                                            pr = ConexãoDXF(6)
                                            codigo1 = ConexãoDXF(7)
                                            tamponumero = ConexãoDXF(8)
                                            Exit For
                                        End If
                                    End If
                                End If

                            Next
                            ' temOrcaNome is only ever set inside this loop, and is cleared here
                            ' so the next block starts without it.
                            temOrcaNome = False
                            capturadados = False
                            Tampo = Nothing
                            For Each DTV2 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer

                                If TypeOf DTV2.Value Is String Then
                                    If DTV2.TypeCode = 1001 And Trim(CStr(DTV2.Value)) = "FERRAGENS" Then
                                        capturadados = True
                                    End If

                                    If DTV2.TypeCode = 1000 And capturadados Then
                                        Tampo = Trim(CStr(DTV2.Value))

                                        Exit For
                                    End If
                                End If
                            Next

                        End If

                        ' Sizes come from the LARGURA, ALTURA and PROFUNDIDADE attributes rather
                        ' than from geometry. Column 1 is the NOME attribute.
                        linha = nomeitem & "," & CDbl(Largura).ToString("0.00") & "," & CDbl(Altura).ToString("0.00") & "," & CDbl(Profundidade).ToString("0.00") & "," & codigo & "," & layer & "," & acId & "," & cor & "," & nomes & "," & correto & "," & xc & "," & al & "," & pr & "," & codigo1 & "," & tamponumero & "," & Tampo
                        escrita.WriteLine(linha)
                    End If

                End If

zz:
                ' Every entity passes here, whether it was listed or skipped through GoTo zz, so
                ' the tampo and DOMUS flags, handle and layer do not carry over.
                temXdata = False
                temDomus = False
                acId = Nothing
                layer = Nothing

            Next

            ' The project name is written once, after every entity has been handled.
            escrita2.WriteLine(nomeproj)
            escrita.Close()
            escrita2.Close()
            nomeproj = Nothing

            ' Commit just ends the transaction here; the scan only read entities.
            AcTrans.Commit()

        End Using

        escrita2.Dispose()
        escrita.Dispose()
        ' TabelasModulos runs after both writers are closed and opens its own transaction on the
        ' same database.
        TabelasModulos()
    End Sub

    ''' <summary>
    ''' NomearMovel asks for a selection and a module name, then creates a selectable group named
    ''' after the module. Each selected solid, block reference and single-line text is rewritten to
    ''' carry that name, and every selected object joins the group. If no text was selected, the
    ''' user places a new DBText label.
    ''' </summary>
    <CommandMethod("NMV")> _
    Public Sub NomearMovel()

        Dim frmNome As New FrmNomeMod
        Dim NomeModulo As String = Nothing
        Dim contamodulo As Integer = 0
        Dim DescriçãoModulo As String = Nothing
        Dim tipodoncomp As String = Nothing
        Dim CodTamp As String = Nothing
        Dim codigo As String = Nothing
        Dim nomeatributo As String = Nothing
        ' These record fields live for the whole method and are reset at the start of each solid
        ' or block, before its XData is read.
        Dim tamponumero As String = Nothing

        ' dados adicionais das peças do módulo
        Dim cor As String
        Dim nomes As String
        Dim correto As String
        Dim xc As String
        Dim al As String
        Dim pr As String
        Dim codigo1 As String
        Dim tempcomp As String
        Dim CodTampex As String
        Dim corex As String
        Dim versaocodigo As String

        ' For solids this flag is cleared by any entry that is neither the DOMUS marker nor the
        ' handled string. As a result, only a 1000 string directly after DOMUS is rewritten.
        Dim temXdata As Boolean = False
        Dim reescrtamp As Boolean = False
        ' Becomes True once a selected DBText has been renamed, which stops a second label from
        ' being created at the end.
        Dim modulopronto As Boolean = False

        Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim db As Database = Core.Application.DocumentManager.MdiActiveDocument.Database

        ' Only AutoCAD runtime exceptions are caught and shown; other exceptions leave the command
        ' unhandled.
        Try
            ' somente itens do model space  
            Using AcTrans As Transaction = db.TransactionManager.StartTransaction()

                MsgBox("Selecione os itens que compõem o módulo!", vbInformation)
                Dim objs As PromptSelectionResult = ed.GetSelection()

                If objs.Status = PromptStatus.OK Then

                    frmNome.ShowDialog()

                    If frmNome.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        ' CodTamp takes the three-letter code of whichever radio button is
                        ' checked, and stays Nothing if none is.
                        If frmNome.RdInf.Checked = True Then
                            CodTamp = "INF"
                        ElseIf frmNome.RdSup.Checked = True Then
                            CodTamp = "SUP"
                        ElseIf frmNome.RdTot.Checked = True Then
                            CodTamp = "TOT"
                        ElseIf frmNome.RdIrr.Checked = True Then
                            CodTamp = "IRR"
                        End If
                        NomeModulo = frmNome.TextBox1.Text
                        DescriçãoModulo = frmNome.TextBox2.Text
                        ' Line breaks are removed so the selected table name can sit as one field
                        ' inside a ';' record and a single XData string.
                        tipodoncomp = Trim(frmNome.CbTabelas.SelectedItem.ToString).Replace(vbCrLf, "").Replace(vbLf, "")

                        ' Leaving here disposes the transaction uncommitted, and no group has been
                        ' created yet.
                        If NomeModulo = "" Or NomeModulo = Nothing Then
                            Exit Sub
                        End If

                        ' captura da seleção de objetos
                        Dim selSet As SelectionSet = objs.Value

                        ' Open the Block table for read 
                        Dim AcBlkTbl As BlockTable
                        AcBlkTbl = AcTrans.GetObject(db.BlockTableId, OpenMode.ForRead)

                        ' Open the Block table record Model space for write 
                        Dim AcBlkTblRec As BlockTableRecord
                        ' Model space is opened for write only to append the module label text,
                        ' even when another space is current.
                        AcBlkTblRec = AcTrans.GetObject(AcBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                        Dim dic As DBDictionary = AcTrans.GetObject(db.GroupDictionaryId, OpenMode.ForRead)
                        Dim grp As Group
                        ' The second argument makes the group selectable, so picking one member
                        ' selects the whole module.
                        grp = New Group(NomeModulo, True)
                        grp.Description = DescriçãoModulo

                        ' The group dictionary was opened for read and must be upgraded before
                        ' SetAt can add the new group.
                        dic.UpgradeOpen()
                        Dim objids As ObjectId
                        objids = dic.SetAt(NomeModulo, grp)

                        'Adiciona o grupo à transação.
                        AcTrans.AddNewlyCreatedDBObject(grp, True)

                        For Each selObj As SelectedObject In selSet
                            If IsDBNull(selObj) = False Then
                                'Open the selected object for write 
                                Dim Acent As Entity = AcTrans.GetObject(selObj.ObjectId, OpenMode.ForWrite)

                                If IsDBNull(Acent) = False Then

                                    If TypeOf Acent Is Autodesk.AutoCAD.DatabaseServices.Solid3d Then

                                        Dim Solid As Autodesk.AutoCAD.DatabaseServices.Solid3d = DirectCast(Acent, Autodesk.AutoCAD.DatabaseServices.Solid3d)

                                        Dim ResultBuffer As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = Solid.XData
                                        Dim ResultBuffer2 As New Autodesk.AutoCAD.DatabaseServices.ResultBuffer

                                        Dim nomeitem As String = ""
                                        Dim ConexãoDXF As String() = Nothing
                                        Dim registrotemp As String = Nothing
                                        Dim registroxdata As String = Nothing
                                        Dim cof As Integer

                                        cor = Nothing
                                        xc = Nothing
                                        al = Nothing
                                        pr = Nothing
                                        codigo1 = Nothing
                                        correto = Nothing
                                        nomes = Nothing
                                        ' Missing trailing fields keep these defaults: tamponumero
                                        ' "1" and "0" for tempcomp, CodTampex and corex.
                                        tamponumero = "1"
                                        tempcomp = "0"
                                        CodTampex = "0"
                                        corex = "0"
                                        versaocodigo = Nothing

                                        ' testa se item possui informação adicional
                                        If Not IsNothing(ResultBuffer) Then
                                            For Each tv As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer
                                                If tv.TypeCode = 1001 And Trim(CStr(tv.Value)) = "DOMUS" Then
                                                    temXdata = True

                                                Else
                                                    If tv.TypeCode = 1000 And temXdata Then

                                                        ConexãoDXF = Split(tv.Value, ";")

                                                        ' Field 0 keeps the part code. Field 1, the old
                                                        ' module name, is replaced by NomeModulo, and field
                                                        ' 10 by tipodoncomp, in the rebuilt record.
                                                        nomeitem = ConexãoDXF(0)
                                                        cof = ConexãoDXF.Count
                                                        If cof > 1 Then

                                                            If cof > 2 Then
                                                                'reatribuição de nomes
                                                                cor = ConexãoDXF(2)
                                                                nomes = ConexãoDXF(3)
                                                                correto = ConexãoDXF(4)
                                                                xc = ConexãoDXF(5)
                                                                al = ConexãoDXF(6)
                                                                pr = ConexãoDXF(7)
                                                                codigo1 = ConexãoDXF(8)
                                                                tamponumero = ConexãoDXF(9)
                                                                ' The optional fields are copied only when the
                                                                ' record is long enough. For example, a 12-field
                                                                ' record keeps field 11, and CodTampex, corex and
                                                                ' versaocodigo keep their defaults.
                                                                If cof > 11 Then
                                                                    tempcomp = ConexãoDXF(11)
                                                                End If
                                                                If cof > 12 Then
                                                                    CodTampex = ConexãoDXF(12)
                                                                End If
                                                                If cof > 13 Then
                                                                    corex = ConexãoDXF(13)
                                                                End If
                                                                If cof > 14 Then
                                                                    versaocodigo = ConexãoDXF(14)
                                                                End If
                                                            End If
                                                        End If

                                                        registrotemp = NomeModulo

                                                        ' regravação dos dados adicionais com o nome do módulo
                                                        registroxdata = nomeitem & ";" & registrotemp & ";" & cor & ";" & nomes & ";" & correto & ";" & xc & ";" & al & ";" & pr & ";" & codigo1 & ";" & tamponumero & ";" & tipodoncomp & ";" & tempcomp & ";" & CodTampex & ";" & corex & ";" & versaocodigo

                                                        Dim valores As Autodesk.AutoCAD.DatabaseServices.TypedValue() = New Autodesk.AutoCAD.DatabaseServices.TypedValue(1) _
                                                        {
                                                            New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "DOMUS"),
                                                            New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, registroxdata)
                                                        }

                                                        ResultBuffer2 = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(valores)
                                                        ' Assigning XData replaces only the data of the
                                                        ' application names in the buffer. The DOMUS record
                                                        ' written here and the tipoaju record written below
                                                        ' therefore coexist.
                                                        Solid.XData = ResultBuffer2

                                                        Exit For

                                                    End If
                                                    temXdata = False
                                                End If

                                            Next

                                            ' verifica a presença de entes alterados pelo arrayedit
                                            Dim tipoaju As Boolean = False
                                            ' This scans the buffer read before the rewrite,
                                            ' looking for an existing tipoaju entry.
                                            For Each tv2 As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer
                                                If TypeOf tv2.Value Is String Then
                                                    If tv2.TypeCode = 1001 And Trim(CStr(tv2.Value)) = "tipoaju" Then
                                                        tipoaju = True
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            ' Both branches write the same tipoaju record, the
                                            ' table name chosen in the form. The else branch first
                                            ' registers the name, because XData can only use an
                                            ' application name present in the RegAppTable.
                                            If tipoaju = True Then
                                                ResultBuffer2 = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "tipoaju"),
                                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, tipodoncomp)
                                                )
                                                Solid.XData = ResultBuffer2

                                            Else
                                                'atribuição de dados adicionais
                                                AddRegAppTableRecord("tipoaju")
                                                ResultBuffer2 = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "tipoaju"),
                                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, tipodoncomp)
                                                )
                                                Solid.XData = ResultBuffer2

                                            End If
                                        End If

                                    ElseIf TypeOf Acent Is Autodesk.AutoCAD.DatabaseServices.BlockReference Then

                                        ' blocos nos projetos há dois tipos principais blocos ( de criação da macro e blocos decorativos)
                                        ' BlockReference é o padrao para blocos decorativos e para os criados pela macro são tratados de forma diferente
                                        Dim AcBlkRef As Autodesk.AutoCAD.DatabaseServices.BlockReference = DirectCast(Acent, Autodesk.AutoCAD.DatabaseServices.BlockReference)

                                        Dim AcBlkAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeCollection = AcBlkRef.AttributeCollection

                                        Dim ResultBuffer As Autodesk.AutoCAD.DatabaseServices.ResultBuffer = AcBlkRef.XData
                                        Dim ResultBuffer2 As New Autodesk.AutoCAD.DatabaseServices.ResultBuffer
                                        Dim cod() As String = Nothing

                                        reescrtamp = False

                                        cor = Nothing
                                        xc = Nothing
                                        al = Nothing
                                        pr = Nothing
                                        codigo1 = Nothing
                                        correto = Nothing
                                        nomes = Nothing
                                        tamponumero = "1"
                                        tempcomp = "0"
                                        CodTampex = "0"
                                        corex = "0"
                                        versaocodigo = Nothing

                                        ' procura o nome e o codigo nos atributos do bloco
                                        For Each atc As Autodesk.AutoCAD.DatabaseServices.ObjectId In AcBlkAttRef
                                            Dim acAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeReference
                                            ' Attributes are opened for write because NOME and
                                            ' CODIGO may be rewritten.
                                            acAttRef = AcTrans.GetObject(atc, OpenMode.ForWrite)
                                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then
                                                nomeatributo = acAttRef.TextString

                                                ' teste do nome dos módulos onde existam e definição se nome da agrupagem
                                                If Left(AcBlkRef.Name, 2) <> "np" And Left(AcBlkRef.Name, 2) <> "gv" Then
                                                    acAttRef.TextString = NomeModulo
                                                    reescrtamp = False
                                                Else
                                                    ' For np or gv blocks, NOME becomes "npb" unless it
                                                    ' already starts with np or gv. For example, "P1"
                                                    ' becomes "npb" and "np2" is kept.
                                                    If LCase(Left(nomeatributo, 2)) <> "np" And LCase(Left(nomeatributo, 2)) <> "gv" Then acAttRef.TextString = "npb"
                                                    reescrtamp = True
                                                End If
                                            End If
                                            If acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then

                                                ' When CODIGO contains ';', the part after the last
                                                ' ';' is replaced by the module name. For example,
                                                ' "C12;old" becomes "C12;M01" and "A;B;C" becomes
                                                ' "A;B;M01".
                                                cod = acAttRef.TextString.Split(CStr(";"))

                                                If cod.Count > 1 Then
                                                    codigo = cod(0)
                                                    ' inclui no codigo o nome do módulo
                                                    acAttRef.TextString = acAttRef.TextString.Substring(0, acAttRef.TextString.LastIndexOf(";")) & ";" & NomeModulo
                                                Else
                                                    codigo = cod(0)
                                                End If
                                            End If
                                        Next

                                        reescrtamp = False

                                        ' Only blocks that have XData receive the tipoaju record.
                                        ' Their DOMUS_ORCA_NOME record is left unchanged.
                                        If codigo <> "" Then

                                            ' se possuir dados adicionais faça ……..
                                            If Not IsNothing(ResultBuffer) Then
                                                temXdata = False
                                                Dim tipoaju As Boolean = False
                                                For Each tv As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultBuffer
                                                    If TypeOf tv.Value Is String Then
                                                        If tv.TypeCode = 1001 And Trim(CStr(tv.Value)) = "tipoaju" Then
                                                            tipoaju = True
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                                If tipoaju = True Then
                                                    ResultBuffer2 = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "tipoaju"),
                                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, tipodoncomp)
                                                    )
                                                    AcBlkRef.XData = ResultBuffer2

                                                Else
                                                    'atribuição de dados adicionais
                                                    AddRegAppTableRecord("tipoaju")
                                                    ResultBuffer2 = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "tipoaju"),
                                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1000, tipodoncomp)
                                                    )
                                                    AcBlkRef.XData = ResultBuffer2
                                                End If

                                            End If

                                        End If

                                    ElseIf TypeOf Acent Is Autodesk.AutoCAD.DatabaseServices.DBText Then

                                        ' texto singular
                                        Dim acDBText As Autodesk.AutoCAD.DatabaseServices.DBText = DirectCast(Acent, Autodesk.AutoCAD.DatabaseServices.DBText)
                                        ' Only single-line DBText is renamed. Any number of
                                        ' selected texts all take the module name.
                                        acDBText.TextString = NomeModulo
                                        modulopronto = True

                                    End If

                                End If

                                ' número do elemento
                                contamodulo = contamodulo + 1
                                ' salvamento da entidade ao grupo
                                Dim objIds2 As ObjectId = Acent.ObjectId
                                ' Each object is inserted at position 0, so the group lists
                                ' members in reverse order of selection: A, B, C become C, B, A.
                                grp.InsertAt(0, objIds2)
                            End If

                        Next

                        ' caso não tenha sido encontrado o texto do módulo
                        If modulopronto = False Then
                            ' The new label is created only if the user picks a point. Cancelling
                            ' leaves the group without a text.
                            Dim id As ObjectId

                            ' criando o objeto DBText 
                            Dim Txt1 As New DBText

                            Txt1.TextString = NomeModulo

                            'pedindo ao usuário um ponto 
                            MsgBox("Clique no local onde ficará o código do módulo!", vbInformation)
                            Dim objPtOpts As New PromptPointOptions("Clique onde irá o texto")
                            Dim objPtRes As PromptPointResult = ed.GetPoint(objPtOpts)
                            ' sem este teste o programa entra erro fatal 
                            If objPtRes.Status = PromptStatus.OK Then
                                Txt1.Position = objPtRes.Value

                                ' adiciona o objeto à transação
                                id = AcBlkTblRec.AppendEntity(Txt1)
                                AcTrans.AddNewlyCreatedDBObject(Txt1, True)

                                ' The label joins the group at the front as well, ahead of the
                                ' selected objects.
                                grp.InsertAt(0, id)
                            End If

                        End If
                    End If
                End If

                ' Commit the changes and dispose of the transaction 
                AcTrans.Commit()
            End Using


        Catch ex As Autodesk.AutoCAD.Runtime.Exception

            ' Both the message and the stack trace are shown in the message box.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' TabelasModulos writes listamodulado.txt with one line per module block in the current space:
    ''' group name, width, height, depth and code, with sizes taken from attributes. Solids are
    ''' passed over.
    ''' </summary>
    <CommandMethod("LNM")> _
    Public Sub TabelasModulos()
        Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim db As Database = Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim nomeitem As String = Nothing
        Dim codigo As String = Nothing
        Dim linha As String = Nothing

        ' arquivo de saida dos modulos
        Dim escrita As New StreamWriter(My.Application.Info.DirectoryPath & "\listamodulado.txt")

        ' Start a transaction
        Using AcTrans As Transaction = db.TransactionManager.StartTransaction()

            ' Open the Block table record Model space for write 
            Dim AcBlkTblRec As BlockTableRecord
            ' The current space is read as in Entidades, so both lists cover the same entities.
            AcBlkTblRec = AcTrans.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)

            For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In AcBlkTblRec

                Dim ent As Entity = AcTrans.GetObject(objId, OpenMode.ForRead)
                ' Solids fall into this empty branch on purpose; only block references are listed
                ' here.
                If TypeOf ent Is Autodesk.AutoCAD.DatabaseServices.Solid3d Then

                ElseIf TypeOf ent Is Autodesk.AutoCAD.DatabaseServices.BlockReference Then

                    Dim AcBlkRef As Autodesk.AutoCAD.DatabaseServices.BlockReference = DirectCast(ent, Autodesk.AutoCAD.DatabaseServices.BlockReference)
                    Dim AcBlkAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeCollection = AcBlkRef.AttributeCollection

                    nomeitem = Nothing
                    codigo = Nothing

                    Largura = Nothing
                    Altura = Nothing
                    Profundidade = Nothing

                    For Each attId As ObjectId In AcBlkAttRef

                        ' DoEvents lets Windows messages be processed during long attribute scans.
                        System.Windows.Forms.Application.DoEvents()

                        ' selecionar o Objeto 
                        Dim acAttRef As Autodesk.AutoCAD.DatabaseServices.AttributeReference = AcTrans.GetObject(attId, OpenMode.ForRead)

                        ' apresentação do conteúdo dos atributos 
                        If LTrim(RTrim(acAttRef.TextString)) <> "" Then
                            If acAttRef.Tag = "NOME" Or acAttRef.Tag = "nome" Then
                                nomeitem = acAttRef.TextString
                            ElseIf acAttRef.Tag = "CODIGO" Or acAttRef.Tag = "codigo" Then
                                codigo = acAttRef.TextString

                            ElseIf acAttRef.Tag = "LARGURA" Or acAttRef.Tag = "largura" Then
                                Largura = acAttRef.TextString
                            ElseIf acAttRef.Tag = "ALTURA" Or acAttRef.Tag = "altura" Then
                                Altura = acAttRef.TextString
                            ElseIf acAttRef.Tag = "PROFUNDIDADE" Or acAttRef.Tag = "profundidade" Then
                                Profundidade = acAttRef.TextString
                            End If
                        End If

                    Next

                    ' grava na tabela de modulados
                    If codigo <> "" Then

                        ' This is the inverse of the skip rule in Entidades: NOME of 2 to 5
                        ' characters not starting np or xx. Len of Nothing is 0, so a block
                        ' without NOME is excluded.
                        If Len(nomeitem) > 1 AndAlso Len(nomeitem) < 6 AndAlso LCase(nomeitem.Substring(0, 2)) <> "np" AndAlso LCase(nomeitem.Substring(0, 2)) <> "xx" Then

                            ' grava as informações de nome do grupo, dimenssões e módulos que pertencem ao grupo
                            linha = FindGroup(ent, db) & "," & CDbl(Largura).ToString("0.00") & "," & CDbl(Altura).ToString("0.00") & "," & CDbl(Profundidade).ToString("0.00") & "," & codigo
                            escrita.WriteLine(linha)

                        End If
                    End If

                End If
            Next


            escrita.Close()
            ' nomeproj is cleared again here because this command can also run on its own.
            nomeproj = Nothing

            AcTrans.Commit()
        End Using

        escrita.Dispose()
    End Sub

    ''' <summary>
    ''' ConfigDescontos loads the whole Parametros table. It returns column 2 of the first row whose
    ''' trimmed column 0 equals codigo exactly, and 0 in every other case. For example, a row
    ''' ("Tampos", x, "1") makes ConfigDescontos("Tampos") return 1.
    ''' </summary>
    Public Function ConfigDescontos(codigo As String) As Integer

        Dim custo As Integer = 0

        Dim pesquisar As String = "SELECT * FROM dbo.Parametros"

        Try
            ' conexão com a tabela de parâmetros do banco
            Dim registros As New SqlCommand(pesquisar, conexão)

            ' Fill opens the shared connection if it is closed and closes it again afterwards.
            Dim nleitura As New SqlDataAdapter(registros)
            Dim tabelas As New DataSet()
            nleitura.Fill(tabelas, "Parametros")

            Dim tabelaP As DataRow
            For Each tabelaP In tabelas.Tables("Parametros").Rows

                If LTrim(RTrim(tabelaP(0).ToString)) = codigo Then
                    custo = tabelaP(2).ToString
                    ' Jumping to encontrou1 skips the reset to 0 below, so only a found row keeps
                    ' its value.
                    GoTo encontrou1

                End If
            Next

        Catch ex As System.Exception
            ' On any error the message names the parameter, and the function falls through to
            ' return 0.
            MsgBox(ex.Message & ": Não existeo parâmetro " & codigo)

        End Try
' Reached when no row matched or an exception was caught, and it forces the result to 0.
encontrou0:
        custo = 0
        ' teste positivo da existencia do parâmetro
encontrou1:
        Return custo

    End Function

    ''' <summary>
    ''' FindGroup relies on groups registering as persistent reactors on their members. It returns
    ''' the name of the first Group among the entity's reactors, or "" when there is none or AutoCAD
    ''' throws.
    ''' </summary>
    Public Function FindGroup(ent As Entity, db As Database) As String
        Dim groupName As String = ""
        Dim DWGGroup As Group
        Try
            ' This is its own transaction, nested inside the caller's. It is disposed without
            ' commit because it only reads.
            Using tr As Transaction = db.TransactionManager.StartTransaction
                Dim entgrp As ObjectIdCollection = ent.GetPersistentReactorIds
                Dim inGroup As Boolean = False

                For Each idx As ObjectId In entgrp

                    Dim Obj As DBObject = tr.GetObject(idx, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    If TypeOf (Obj) Is Group Then

                        DWGGroup = TryCast(Obj, Group)
                        inGroup = True
                        groupName = DWGGroup.Name
                        ' An entity in several groups reports only the first group found among its
                        ' reactors.
                        Exit For
                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

        Return groupName
    End Function

    ''' <summary>
    ''' ExisteMovel returns True when any Codigo in CodigoTipo, trimmed and lowercased, equals nome
    ''' lowercased. Only the database side is trimmed, so nome must come without surrounding spaces.
    ''' </summary>
    Public Function ExisteMovel(nome As String) As Boolean
        Dim Exist As Boolean = False
        Dim comandoSQL As DbCommand

        Dim reader As DbDataReader

        ' Closing first lets Open succeed even when an earlier call left the shared connection
        ' open.
        conexão.Close()
        conexão.Open()

        comandoSQL = conexão.CreateCommand

        Dim pesquisar As String = "SELECT Codigo,Tipo FROM dbo.CodigoTipo"
        comandoSQL.CommandText = pesquisar

        reader = comandoSQL.ExecuteReader()

        If reader.HasRows Then

            Do While reader.Read

                If LCase(LTrim(RTrim(reader(0).ToString))) = LCase(nome) Then

                    Exist = True
                    Exit Do
                End If
            Loop

        End If
        ' The connection is closed again whether or not a match was found.
        conexão.Close()

        Return Exist

    End Function

    ''' <summary>
    ''' AddRegAppTableRecord adds regAppName to the drawing's RegAppTable when it is missing. This
    ''' must happen before XData can carry that name. When called from NomearMovel it runs as a
    ''' nested transaction inside the open one.
    ''' </summary>
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)
        Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim db As Database = doc.Database

        ' Get the RegAppTable and check if the
        ' application is already loaded

        Dim tr As Transaction = _
            doc.TransactionManager.StartTransaction()

        Using tr
            Dim rat As RegAppTable = tr.GetObject(db.RegAppTableId, _
                                                  OpenMode.ForRead, False)
            ' The table is upgraded to write only when the name is absent, so repeat calls change
            ' nothing.
            If Not rat.Has(regAppName) Then

                ' If not, let's add it to the table and 
                ' to the transaction

                rat.UpgradeOpen()
                Dim ratr As New RegAppTableRecord()
                ratr.Name = regAppName
                rat.Add(ratr)
                ' The new record must join the transaction to be saved on commit.
                tr.AddNewlyCreatedDBObject(ratr, True)
            End If

            ' Commit our changes and dispose of the
            ' transaction
            tr.Commit()
        End Using
    End Sub

End Class
