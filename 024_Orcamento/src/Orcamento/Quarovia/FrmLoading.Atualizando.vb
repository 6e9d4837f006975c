Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Orcamento.Quarovia
Partial Public Class FrmLoading

    ''' <summary>
    ''' Walks the parts of the drawing (GetParticularEntities: block references, and solids with
    ''' DOMUS XData) in one transaction. mo 0 reads them into ListaModulos, ListaEstrutura,
    ''' ListaFrentes and ListaMateriais (a part without materials takes those of the adjustment
    ''' table, or of its layer); mo 1 restores every part's materials and hardware from the
    ''' adjustment tables (Pecas, OutrosEscolhidosTabelas); mo 2 applies ListaEstrutura and
    ''' ListaFrentes to the parts of their layers. Each mode rewrites the parts' XData and layer
    ''' materials and writes one row per part to listapecas.txt. Esc (mEsc) stops the walk and
    ''' discards its changes.
    ''' </summary>
    Private Sub Atualizando(ByVal mo As Integer)
        Dim ucs As Matrix3d = ed.CurrentUserCoordinateSystem
        Try
            flagMsg = False
            PopCodigoTipo()
            PopTiposPortas()
            Dim ids As List(Of ObjectId) = GetParticularEntities()
            Total = ids.Count
            Prss = 0
            sw1 = New StreamWriter(My.Application.Info.DirectoryPath & "\listapecas.txt")
            Using lk As DocumentLock = doc.LockDocument()
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    MAIN_TRANS = tr
                    GRDICTIONARY = MAIN_TRANS.GetObject(db.GroupDictionaryId, OpenMode.ForWrite, False)
                    MATDICTIONARY = MAIN_TRANS.GetObject(db.MaterialDictionaryId, OpenMode.ForWrite, False)
                    MODEL_SPACE = MAIN_TRANS.GetObject(db.CurrentSpaceId, OpenMode.ForWrite, False)
                    MAIN_BT = MAIN_TRANS.GetObject(db.BlockTableId, OpenMode.ForWrite, False)
                    For Each app As String In {"DOMUS", "DOMUS_ORCA_NOME", "FERRAGENS", "tipoaju"}
                        AddRegAppTableRecord(MAIN_TRANS, app)
                    Next
                    For Each oid As ObjectId In ids
                        If mEsc Then Exit For
                        ENTIDADE = MAIN_TRANS.GetObject(oid, OpenMode.ForWrite)
                        If TypeOf ENTIDADE Is Solid3d Then
                            LerSolido()
                        Else
                            LerBloco()
                        End If
                        If CodPeca <> "" Then AtualizaPeca(mo)
                        Prss += 1
                        Percent = Prss * 100 / Total
                        ProgressBar1.Value = Math.Min(Percent, ProgressBar1.Maximum)
                        LbPercent.Text = Percent & " %"
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    If mEsc Then
                        MAIN_TRANS.Abort()
                    Else
                        MAIN_TRANS.Commit()
                    End If
                End Using
            End Using
        Catch ex As System.Exception
            MsgBox("Erro ao ler o desenho: " & ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        Finally
            If sw1 IsNot Nothing Then sw1.Close()
            ed.CurrentUserCoordinateSystem = ucs
        End Try
    End Sub

    ''' <summary>
    ''' Clears the part fields that the helpers share, before each entity is read.
    ''' </summary>
    Private Sub LimpaPeca()
        Modulo = "" : CodPeca = "" : Parte = "" : Tabela = "" : DescriPeca = ""
        Ch = "" : Fex = "" : Fin = "" : F1 = "" : F2 = "" : F3 = "" : F4 = ""
        outros = 0 : rota = 0 : flagMat = 0 : RevBordas = 0 : Borda2 = 0 : tipopeca = 0 : tipopta = 0
        travessa = "" : pux = "" : pospux = 0 : qtdtravess = 0
        La = "" : Pr = "" : Al = "" : Largura = 0 : Profundidade = 0 : Espessura = 0
        flagPorta = False : CPorta = "" : flagGroup = False : grp = Nothing : grDescri = ""
        flagFerr = False : flagCorr = False : StrFerragens = "" : XdataFerr = "" : XdataString = "" : XdataCorr = ""
        bName = ""
    End Sub

    ''' <summary>
    ''' The text stored after an XData prefix such as XDOMUS, up to the next ")"; "" without it.
    ''' </summary>
    Private Function ValorXData(ByVal buf As ResultBuffer, ByVal prefixo As String) As String
        If IsNothing(buf) Then Return ""
        Dim s As String = buf.ToString
        If Not s.Contains(prefixo) Then Return ""
        s = s.Substring(s.IndexOf(prefixo) + prefixo.Length)
        Return s.Substring(0, s.IndexOf(")"))
    End Function

    Private Function Campo(ByVal lista As String(), ByVal i As Integer) As String
        Return If(lista.Count > i, Trim(lista(i)).Replace(vbLf, ""), "")
    End Function

    Private Function NumCampo(ByVal lista As String(), ByVal i As Integer) As Double
        Return If(lista.Count > i AndAlso IsNumeric(lista(i)), CDbl(lista(i)), 0)
    End Function

    ''' <summary>
    ''' Reads the materials of a part record. The solid record (DOMUS) holds the module in field 1,
    ''' so its fields sit one place (k = 1) right of the block record's (DOMUS_ORCA_NOME, k = 0).
    ''' </summary>
    Private Sub LerCampos(ByVal lista As String(), ByVal k As Integer)
        If lista.Count > 8 + k Then
            Ch = Campo(lista, 1 + k) : Fex = Campo(lista, 2 + k) : Fin = Campo(lista, 3 + k)
            F1 = Campo(lista, 4 + k) : F2 = Campo(lista, 5 + k) : F3 = Campo(lista, 6 + k) : F4 = Campo(lista, 7 + k)
            outros = NumCampo(lista, 8 + k)
            rota = NumCampo(lista, 10 + k)
            flagMat = NumCampo(lista, 11 + k)
            RevBordas = NumCampo(lista, 12 + k)
            DescriPeca = Campo(lista, 13 + k)
            Borda2 = NumCampo(lista, 14 + k)
        End If
    End Sub

    ''' <summary>
    ''' A solid is a part when its DOMUS record names a known part; countertops and backsplashes
    ''' are left out. Its sizes are those stored in the record or else those of its bounds.
    ''' </summary>
    Private Sub LerSolido()
        LimpaPeca()
        Solido = ENTIDADE
        blkref = Nothing
        idHand = Solido.Handle.ToString
        idlayer = Solido.Layer
        id = Solido.Id.ToString
        rb = Solido.XData
        PecaOriginal = Split(ValorXData(rb, XDOMUS), ";")
        Parte = Trim(PecaOriginal(0))
        Modulo = Campo(PecaOriginal, 1)
        LerCampos(PecaOriginal, 1)
        Largura = NumCampo(PecaOriginal, 16)
        Profundidade = NumCampo(PecaOriginal, 17)
        Espessura = NumCampo(PecaOriginal, 18)
        If ValorXData(rb, XTIPOAJU) <> "" Then Tabela = Trim(ValorXData(rb, XTIPOAJU))
        flagFerr = rb.ToString.Contains(XFERRAGENS)
        StrFerragens = ValorXData(rb, XFERRAGENS)
        XdataFerr = StrFerragens
        Select Case Parte
            Case "lateral", "laterali", "arremate", "PORTA", "ptabrir", "ptbasc", "GAVETA", "gaveta", "prateleira", "maleiro",
                 "FUNDO", "fundo", "topo", "BASE", "basei", "bases", "basesi", "basess", "BOLEADO", "VIDRO", "vidro", "PAINEL", "painel",
                 "rodateto", "rodape"
                CodPeca = Parte
            Case Else
                Exit Sub
        End Select
        If Trim(Modulo) = "" Then Modulo = "IRREGULAR"
        minPt = New Point3d(0, 0, 0)
        If Solido.Bounds.HasValue Then
            minPt = Solido.Bounds.Value.MinPoint
            maxPt = Solido.Bounds.Value.MaxPoint
            If Largura = 0 Then Largura = maxPt.X - minPt.X
            If Profundidade = 0 Then Profundidade = maxPt.Y - minPt.Y
            If Espessura = 0 Then Espessura = maxPt.Z - minPt.Z
        End If
        La = Math.Abs(Largura) : Pr = Math.Abs(Profundidade) : Al = Math.Abs(Espessura)
    End Sub

    ''' <summary>
    ''' A block is a part when it has NOME and CODIGO attributes (CODIGO may carry ";module");
    ''' rails, the "rede" block and countertops are left out. A module named "np..." is a door,
    ''' whose layer takes the door code (CPorta).
    ''' </summary>
    Private Sub LerBloco()
        LimpaPeca()
        blkref = ENTIDADE
        Solido = Nothing
        idHand = blkref.Handle.ToString
        idlayer = blkref.Layer
        id = blkref.Id.ToString
        bName = blkref.Name
        For Each attid As ObjectId In blkref.AttributeCollection
            Dim att As AttributeReference = MAIN_TRANS.GetObject(attid, OpenMode.ForRead)
            If att.Tag = "NOME" Or att.Tag = "nome" Then Modulo = Trim(att.TextString)
            If att.Tag = "CODIGO" Or att.Tag = "codigo" Then CodPeca = Trim(att.TextString)
            If att.Tag = "LARGURA" Or att.Tag = "largura" Then La = att.TextString
            If att.Tag = "ALTURA" Or att.Tag = "altura" Then Al = att.TextString
            If att.Tag = "PROFUNDIDADE" Or att.Tag = "profundidade" Then Pr = att.TextString
        Next
        If Modulo = "" Or bName = "rede" Or bName = "trilhoinf" Or bName = "trilhosup" Or LCase(bName) = "espelho" Or
           CodPeca = "triptcsup" Or CodPeca = "triptcinf" Or LCase(CodPeca) = "fer" Then
            CodPeca = ""
            Exit Sub
        End If
        If Modulo.Length > 2 AndAlso Modulo.Substring(0, 2) = "np" Then
            CPorta = Modulo
            flagPorta = True
        End If
        contlista3 = CodPeca.Split(";"c)
        If contlista3.Count > 1 Then
            CodPeca = contlista3(0)
            Modulo = contlista3(1)
        End If
        rb0 = blkref.XData
        If ValorXData(rb0, XTIPOAJU) <> "" Then Tabela = Trim(ValorXData(rb0, XTIPOAJU))
        XdataString = ValorXData(rb0, XDOMUS_ORCA_NOME)
        contlista = Split(XdataString, ";")
        If (LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho") And
           (LCase(CodPeca) = "tampo" Or LCase(CodPeca) = "espelho") Then
            CodPeca = ""
            Exit Sub
        End If
        LerCampos(contlista, 0)
        travessa = Campo(contlista, 15)
        pux = Campo(contlista, 16)
        pospux = NumCampo(contlista, 17)
        qtdtravess = NumCampo(contlista, 18)
        tipopta = If(contlista.Count > 19 AndAlso IsNumeric(contlista(19)), CInt(contlista(19)), CInt(GetTipoPorta(CPorta, DescriPeca)))
        If Not IsNothing(rb0) Then flagFerr = rb0.ToString.Contains(XFERRAGENS)
        StrFerragens = ValorXData(rb0, XFERRAGENS)
        XdataFerr = StrFerragens
        Largura = blkref.ScaleFactors.X
        Profundidade = blkref.ScaleFactors.Y
        Espessura = blkref.ScaleFactors.Z
        La = Math.Abs(If(IsNumeric(La), CDbl(La), Largura))
        Pr = Math.Abs(If(IsNumeric(Pr), CDbl(Pr), Profundidade))
        Al = Math.Abs(If(IsNumeric(Al), CDbl(Al), Espessura))
    End Sub

    ''' <summary>
    ''' Takes the part read into the shared fields through the mode's rules, into the lists, the
    ''' drawing (layer, materials, XData) and listapecas.txt.
    ''' </summary>
    Private Sub AtualizaPeca(ByVal mo As Integer)
        Lbdescri.Text = Modulo & " - " & CodPeca
        modDescri = ""
        tipomovel = GetTipoMovel(Modulo)
        If Not (Modulo.Length > 2 AndAlso LCase(Modulo.Substring(0, 2)) = "np") Then
            Try
                grp = MAIN_TRANS.GetObject(GRDICTIONARY(Modulo), OpenMode.ForWrite)
                flagGroup = True
                If grp.Description = "" And modDescri <> "" Then grp.Description = modDescri
                grDescri = grp.Description
            Catch ex As System.Exception
                grp = Nothing
                flagGroup = False
            End Try
        End If
        If grDescri = "" Then grDescri = modDescri

        ' Thickness is the smallest side; the other two are width and height (tipopeca: the axis
        ' of the thickness, 1 X, 2 Y, 0 Z).
        Dim l As Double = CDbl(La), p As Double = CDbl(Pr), a As Double = CDbl(Al)
        Esp = EncEsp(l, p, a)
        Select Case Esp
            Case l
                pWidth = p : pHeight = a : tipopeca = 1
            Case p
                pWidth = l : pHeight = a : tipopeca = 2
            Case Else
                pWidth = l : pHeight = p : tipopeca = 0
        End Select
        pWidth = Math.Round(pWidth, 2) : pHeight = Math.Round(pHeight, 2) : Esp = Math.Round(Esp, 2)

        Select Case mo
            Case 0
                UpdateEntityLayer(0)
                If Ch = "" Then
                    rota = 0
                    flagMat = 0
                    UpdateFromLayerGroup(0)
                End If
            Case 1
                rota = 0
                flagMat = 0
                UpdateFromLayerGroup(1)
                UpdateEntityLayer(1)
                If Not IsNothing(blkref) AndAlso Not flagPorta AndAlso LCase(Strings.Left(bName, 2)) <> "np" Then
                    If Not InsertBlk() Then Exit Sub
                End If
            Case 2
                If IsNothing(If(flagPorta, CObj(ListaFrentes.Find(Function(f) f.Layer = ENTIDADE.Layer)),
                                           CObj(ListaEstrutura.Find(Function(f) f.Layer = ENTIDADE.Layer)))) Then Exit Sub
                UpdateFromLayerGroup(2)
                flagMat = 0
        End Select
        idlayer = ENTIDADE.Layer

        If mo <> 2 Then
            ' The part's origin in its module's system (GrEcs: that of the first part of the
            ' module, from the extents of its group).
            Dim mdl As Modulos = ListaModulos.Find(Function(c) LCase(Trim(c.Codigo)) = LCase(Trim(Modulo)))
            If Not IsNothing(mdl) Then
                GrEcs = mdl.Ecs
            ElseIf flagGroup Then
                GrEcs = GetExtents(MAIN_TRANS, grp.GetAllEntityIds(), Modulo)
                pGroupAtual = Modulo
            Else
                GrEcs = Matrix3d.Identity
            End If
            If IsNothing(blkref) Then
                NewPt = minPt.TransformBy(GrEcs.Inverse)
            Else
                Dim pt As Point3d = blkref.Position.TransformBy(GrEcs.Inverse)
                Dim bx As Single = pt.X, by As Single = pt.Y, bz As Single = pt.Z
                Dim g As New Geometria With {.ScaleX = blkref.ScaleFactors.X, .ScaleY = blkref.ScaleFactors.Y, .ScaleZ = blkref.ScaleFactors.Z}
                GetPontoPeca(bName, g, bx, by, bz)
                NewPt = New Point3d(bx, by, bz)
            End If
            blknome = bName
            AddOrGetPartLayer()
            AddOrGetPartModulo()
        End If
        For Each cod As String In {Ch, Fex, Fin, F1, F2, F3, F4}
            SetMat(cod, False)
        Next
        AplicaMatUpdate(Modulo, CodPeca, Tabela, Ch, F1, F2, F3, F4, Fin, Fex, outros, rota, flagMat, RevBordas, DescriPeca, Borda2, travessa, pux, pospux, qtdtravess, pWidth, pHeight, Esp, db, MAIN_TRANS, ENTIDADE)

        registro = Modulo & "," & CSng(pWidth).ToString("0.00").Replace(",", ".") & "," & CSng(pHeight).ToString("0.00").Replace(",", ".") & "," & CSng(Esp).ToString("0.00").Replace(",", ".") & "," & CodPeca & "," & idlayer & "," & idHand & "," & id &
                   "," & Ch & "," & Fex & "," & Fin & "," & F1 & "," & F2 & "," & F3 & "," & F4 & "," & outros & "," & Tabela & "," & rota & "," & flagMat & "," & RevBordas & "," & DescriPeca
        sw1.WriteLine(registro)
    End Sub

End Class
End Namespace
