' Provides the printing helpers for the cutting preview form. They turn label field strings into
' fonts, compute scale factors that fit sheets, logos and images into fixed boxes, convert
' measurements, fill label templates from the piece list and total edge-band consumption per band
' code. GetOtimizedCorte fills the sheet combo box with the distinct material codes and selects
' the first one, and DrawViewerPrintCorte renders one sheet plan onto a Graphics through the
' GPRINT object. The helpers read form-level lists (xListaMateriais, xListaPedacos, xListaCortes,
' xListaChapas, xIDsViewers) and the fita settings, so those must be filled before any call.
' DrawViewerPrintCorte also writes back into xListaCortes, normalizing phases and assigning
' sequence numbers.
Option Explicit On
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class FrmPreview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a label field's property array: index 1 holds the font name, index 2 the size, and
    ''' indexes 3 to 5 the bold, italic and underline flags, where "1" means on. With one item or
    ''' none, the result is Arial 9 regular.
    ''' </summary>
    Private Function GetFont(ByVal props As String()) As Font

        Dim myfont As Font = Nothing

        Dim mstrFontName As String = "Arial"

        Dim mFontSize As Single = 9
        Dim mFontBold As Boolean = False
        Dim mFontItalic As Boolean = False
        Dim mFontUnder As Boolean = False

        ' An empty entry equals Nothing in these comparisons, so empty strings keep the defaults
        ' above just as missing values do.
        If props.Count > 1 Then

            If props(0) <> Nothing Then

            End If

            If props(1) <> Nothing Then
                mstrFontName = props(1)
            End If

            If props(2) <> Nothing Then
                ' CSng parses with the current culture, so whether "9.5" or "9,5" is read as nine
                ' and a half depends on the machine's locale.
                mFontSize = CSng(props(2))
            End If

            'bold
            If props(3) <> Nothing Then
                mFontBold = If(props(3) = "1", True, False)
            End If

            'italic
            If props(4) <> Nothing Then
                mFontItalic = If(props(4) = "1", True, False)
            End If

            'underline
            If props(5) <> Nothing Then
                mFontUnder = If(props(5) = "1", True, False)
            End If

        End If

        Dim My_FontSize As Single = mFontSize

        If mFontBold And mFontItalic And mFontUnder Then

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Regular)

        ElseIf mFontBold And mFontItalic And Not mFontUnder Then

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Regular)

        ElseIf mFontBold Then 'Bold

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Bold)

        ElseIf mFontBold And mFontUnder Then

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Regular)

        ElseIf mFontItalic And mFontUnder Then

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Regular)

        ElseIf mFontUnder Then 'Underline

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Underline)

        ElseIf mFontItalic Then 'Italic

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Italic)

        Else 'Regular

            myfont = New Font(mstrFontName, My_FontSize, FontStyle.Regular)

        End If

        Return myfont

    End Function
    ''' <summary>
    ''' Returns 780 / w when the sheet is wider than tall and 550 / h otherwise, so only one axis is
    ''' fitted. For example, w 2750 and h 1850 give 780 / 2750 ≈ 0.2836.
    ''' </summary>
    Private Function ScaleSetPrint(ByVal w As Single, ByVal h As Single) As Single
        Dim aw As Single
        aw = 1
        If w > h Then
            aw = ((78000 / w) / 100)
        Else
            aw = ((55000 / h) / 100)
        End If
        Return aw
    End Function

    ''' <summary>
    ''' Fits a logo into a 250 by 60 box while keeping its aspect. It scales by the longer side
    ''' first and falls back to the other side if that still overflows. For example, 300 x 200 first
    ''' gives 250 / 300 ≈ 0.833, which makes the height about 166 &gt; 60, so 60 / 200 = 0.3 is used
    ''' instead, giving 90 x 60.
    ''' </summary>
    Private Function ScaleSetLogo(ByVal w As Single, ByVal h As Single) As Single
        Dim aw As Single
        aw = 1
        If w > h Then
            aw = ((25000 / w) / 100)
            If (h * aw) > 60 Then
                aw = ((6000 / h) / 100)
            End If

        Else
            aw = ((6000 / h) / 100)
            If (w * aw) > 250 Then
                aw = ((25000 / w) / 100)
            End If
        End If
        Return aw
    End Function

    ''' <summary>
    ''' The * 100 and / 100 cancel, so the result is ww / w for landscape input and hh / h
    ''' otherwise, and the other target is ignored. For example, w 400, h 300 and ww 200 give 0.5
    ''' whatever hh is.
    ''' </summary>
    Private Function ScaleSetImg(ByVal w As Single, ByVal h As Single, ByVal ww As Single, ByVal hh As Single) As Single
        Dim aw As Single
        aw = 1
        If w > h Then
            aw = ((ww * 100) / w) / 100
        Else
            aw = ((hh * 100) / h) / 100
        End If
        Return aw
    End Function


    'convert milimetros para pixels
    Private Sub ConverterMedidas(ByRef pposx, ByRef pposy, ByRef wwidth, ByRef hheight)

        ' Each value is divided by 2.54 (10 × 0.254), so 254 becomes 100. The parameters are
        ' untyped ByRef, so the caller's four variables are overwritten in place.
        pposx = pposx / 10 / 0.254
        pposy = pposy / 10 / 0.254
        wwidth = wwidth / 10 / 0.254
        hheight = hheight / 10 / 0.254

    End Sub

    'converte para medidas milimetros
    Private Function ConverterMedidas2(ByRef med) As Single

        ' Multiplies by 1.041666666667 (100 / 96) and then by 10, so 96 becomes about 1000.
        ' Because med is ByRef, the caller's variable takes the new value as well as the return.
        med = med * 1.041666666667
        med = med * 10
        Return med

    End Function

    'retorna valor da etiqueta
    Private Function GetValorEtiq(ByVal valor As String, ByVal i As Integer) As String

        ' Tokens are replaced one after another in this fixed order. $nomecliente and $trabalho
        ' are removed rather than filled, and $material, $basemat and $alturamat come from the
        ' form's Eti fields. Every piece token reads entry i of xListaPedacos, so i only has to be
        ' a valid index when such a token is present.
        If valor.Contains("$nomecliente") Then
            valor = valor.Replace("$nomecliente", "")
        End If

        If valor.Contains("$trabalho") Then
            valor = valor.Replace("$trabalho", "")
        End If

        If valor.Contains("$material") Then
            valor = valor.Replace("$material", EtiMaterial)
        End If

        If valor.Contains("$basemat") Then
            valor = valor.Replace("$basemat", EtiBase)
        End If

        If valor.Contains("$alturamat") Then
            valor = valor.Replace("$alturamat", EtiAltura)
        End If

        If valor.Contains("$barcodemat") Then
            ' Replacing with Nothing removes the token, the same as replacing it with an empty
            ' string.
            valor = valor.Replace("$barcodemat", Nothing)
        End If

        If valor.Contains("$idpeca") Then
            valor = valor.Replace("$idpeca", xListaPedacos(i).Id)
        End If

        If valor.Contains("$qtdepeca") Then
            valor = valor.Replace("$qtdepeca", xListaPedacos(i).QuantiCh)
        End If

        If valor.Contains("$descrpeca") Then
            valor = valor.Replace("$descrpeca", xListaPedacos(i).Descricao)
        End If

        If valor.Contains("$basepeca") Then
            valor = valor.Replace("$basepeca", xListaPedacos(i).Base)
        End If

        If valor.Contains("$alturapeca") Then
            valor = valor.Replace("$alturapeca", xListaPedacos(i).Altura)
        End If

        ' $barcodepeca is a prefix of $barcodepeca2, so the longer tag must be tested first or the
        ' replacement would leave a stray "2" behind. A template holding both tags gets both
        ' filled in a single call.
        If valor.Contains("$barcodepeca2") Then
            valor = valor.Replace("$barcodepeca2", xListaPedacos(i).CodigoBarra2)
        End If
        If valor.Contains("$barcodepeca") Then
            valor = valor.Replace("$barcodepeca", xListaPedacos(i).CodigoBarra)
        End If

        If valor.Contains("$imgpeca") Then
            valor = valor.Replace("$imgpeca", xListaPedacos(i).Imagem)
        End If

        If valor.Contains("$pedido") Then
            valor = valor.Replace("$pedido", xListaPedacos(i).Pedido)
        End If

        If valor.Contains("$clientepedido") Then
            valor = valor.Replace("$clientepedido", xListaPedacos(i).Cliente)
        End If

        If valor.Contains("$obspedido") Then
            valor = valor.Replace("$obspedido", xListaPedacos(i).Obs)
        End If

        Return valor

    End Function

    ''' <summary>
    ''' Loads fonte + ".ttf" from CAMINHO_FONTES into a private collection and builds a font of size
    ''' tamanho from the file's first family. When the file is absent, the result is Arial Narrow 9,
    ''' whatever tamanho was.
    ''' </summary>
    Private Function carregaFonte(ByVal fonte As String, ByVal tamanho As Integer) As Font

        Dim objFonte As New Font("Arial Narrow", 9)
        Dim pColl As New Drawing.Text.PrivateFontCollection

        If File.Exists(CAMINHO_FONTES & fonte & ".ttf") Then

            pColl.AddFontFile(CAMINHO_FONTES & fonte & ".ttf")

            Dim fFamly As FontFamily = pColl.Families(0)

            objFonte = New Font(fFamly, tamanho)

        End If

        Return objFonte

    End Function

    ''' <summary>
    ''' Returns codigo unchanged, since the "{0}" format adds nothing. Nothing or an empty string
    ''' gives Nothing, because an empty string equals Nothing in this comparison.
    ''' </summary>
    Private Function formataCodigoBarras(ByVal codigo As String) As String

        Dim fmtCodigo As String = Nothing

        If codigo <> Nothing Then

            Dim str2 As String = String.Empty

            fmtCodigo = String.Format("{0}", codigo)

        End If

        Return fmtCodigo

    End Function
    ''' <summary>
    ''' Adds the edge-band consumption of every piece whose Codigo equals Ch into fitas, keeping one
    ''' entry per band code in the caller's list. BordaS and BordaI use the piece Base as the
    ''' length; BordaE and BordaD use Altura. Each edge adds (length + despfitamm + length ×
    ''' despfitapercent / 100) × Duplicatas, where a Duplicatas of 0 or less counts as 1.
    ''' </summary>
    Private Sub CountFitas(ByRef fitas As List(Of Borda), ByVal Ch As String)

        Dim pdc As List(Of Pedaco) = xListaPedacos.FindAll(Function(p As Pedaco) p.Codigo = Ch)

        If pdc.Count > 0 Then

            For i = 0 To pdc.Count - 1

                If pdc(i).Codigo = Ch Then

                    ' A non-empty band code is required. For example, Base 500, despfitamm 20,
                    ' despfitapercent 10 and Duplicatas 3 give (500 + 20 + 50) × 3 = 1710.
                    If pdc(i).BordaS <> Nothing Then
                        Dim fs = pdc(i).BordaS
                        Dim nFitaS As Borda
                        nFitaS = fitas.Find(Function(b As Borda) b.Codigo = fs)
                        If IsNothing(nFitaS) Then
                            ' New entries are built in the form field xFita, which is left
                            ' referring to the last band created. Index, Valor and Espessura start
                            ' at 0, and the current despfitamm, despfitapercent and tipocalcfita
                            ' are recorded.
                            xFita = New Borda
                            With xFita
                                .Index = 0
                                .Codigo = fs
                                .Quantidade = ((pdc(i).Base + despfitamm + (pdc(i).Base * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                                .Valor = 0
                                .Acresc = despfitamm
                                .Espessura = 0
                                .TipoCalculo = tipocalcfita
                                .Percent = despfitapercent
                            End With
                            fitas.Add(xFita)
                        Else
                            ' A band code already in fitas, whether added earlier in this call or
                            ' by the caller, receives this edge's consumption on the entry Find
                            ' returned instead of getting a second entry.
                            With nFitaS
                                .Quantidade += ((pdc(i).Base + despfitamm + (pdc(i).Base * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                            End With
                        End If
                    End If

                    If pdc(i).BordaI <> Nothing Then
                        Dim fi = pdc(i).BordaI
                        Dim nFitaI As Borda
                        nFitaI = fitas.Find(Function(b As Borda) b.Codigo = fi)
                        If IsNothing(nFitaI) Then
                            xFita = New Borda
                            With xFita
                                .Index = 0
                                .Codigo = fi
                                .Quantidade = ((pdc(i).Base + despfitamm + (pdc(i).Base * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                                .Valor = 0
                                .Acresc = despfitamm
                                .Espessura = 0
                                .TipoCalculo = tipocalcfita
                                .Percent = despfitapercent
                            End With
                            fitas.Add(xFita)
                        Else
                            With nFitaI
                                .Quantidade += ((pdc(i).Base + despfitamm + (pdc(i).Base * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                            End With
                        End If

                    End If

                    If pdc(i).BordaE <> Nothing Then
                        Dim fe = pdc(i).BordaE
                        Dim nFitaE As Borda
                        nFitaE = fitas.Find(Function(b As Borda) b.Codigo = fe)
                        If IsNothing(nFitaE) Then
                            xFita = New Borda
                            With xFita
                                .Index = 0
                                .Codigo = fe
                                .Quantidade = ((pdc(i).Altura + despfitamm + (pdc(i).Altura * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                                .Valor = 0
                                .Acresc = despfitamm
                                .Espessura = 0
                                .TipoCalculo = tipocalcfita
                                .Percent = despfitapercent
                            End With
                            fitas.Add(xFita)
                        Else
                            With nFitaE
                                .Quantidade += ((pdc(i).Altura + despfitamm + (pdc(i).Altura * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                            End With
                        End If

                    End If

                    If pdc(i).BordaD <> Nothing Then
                        Dim fd = pdc(i).BordaD
                        Dim nFitaD As Borda
                        nFitaD = fitas.Find(Function(b As Borda) b.Codigo = fd)
                        If IsNothing(nFitaD) Then
                            xFita = New Borda
                            With xFita
                                .Index = 0
                                .Codigo = fd
                                .Quantidade = ((pdc(i).Altura + despfitamm + (pdc(i).Altura * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                                .Valor = 0
                                .Acresc = despfitamm
                                .Espessura = 0
                                .TipoCalculo = tipocalcfita
                                .Percent = despfitapercent
                            End With
                            fitas.Add(xFita)
                        Else
                            With nFitaD
                                .Quantidade += ((pdc(i).Altura + despfitamm + (pdc(i).Altura * (despfitapercent * 0.01))) * If(pdc(i).Duplicatas > 0, pdc(i).Duplicatas, 1)) 'consumo
                            End With
                        End If

                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Resets the summary labels to "...", then adds each non-empty material code to ToolCbxChapas
    ''' once, in the order of xListaMateriais. Duplicates are found by comparing against the text of
    ''' the items already in the combo. Any exception is shown in a message box rather than
    ''' rethrown.
    ''' </summary>
    Public Sub GetOtimizedCorte()

        Try
            ToolCbxChapas.Items.Clear()

            lbQtdePlacas.Text = "..."
            lbSobrasUtil.Text = "..."
            lbAproveita.Text = "..."
            lbDesperdicio.Text = "..."
            lbSobrantes.Text = "..."

            Dim c As Integer = 0
            Dim l As Integer = 0

            While c <= xListaMateriais.Count - 1

                If xListaMateriais(c).Codigo <> Nothing Then

                    l = 0
                    Dim existe As Boolean = False

                    If ToolCbxChapas.Items.Count > 0 Then

                        While l <= ToolCbxChapas.Items.Count - 1

                            If ToolCbxChapas.Items.Item(l).ToString() = xListaMateriais(c).Codigo Then
                                existe = True
                                Exit While
                            End If

                            l += 1

                        End While

                    End If

                    If Not existe Then
                        ToolCbxChapas.Items.Add(xListaMateriais(c).Codigo)
                    End If

                End If

                c += 1

            End While

            c = 0

            ' flagOtimizar is set before the first item is selected, because assigning
            ' SelectedIndex raises the combo's SelectedIndexChanged event and any handler runs
            ' inside this call with the flag already True. If no material has a code, nothing is
            ' selected and no event fires.
            flagOtimizar = True

            If ToolCbxChapas.Items.Count > 0 Then

                ToolCbxChapas.SelectedIndex = 0

            End If

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Fits w by h inside MaxWidth by MaxHeight while keeping the aspect: it scales by the longer
    ''' side, then rescales by the other side if that still overflows. For example, with MaxWidth
    ''' 710 and MaxHeight 480, 3000 x 2200 first gives 0.2367, making the height about 520.7, so 480
    ''' / 2200 ≈ 0.2182 is used instead.
    ''' </summary>
    Private Function ScaleSet(ByVal w As Single, ByVal h As Single) As Single

        Dim aw As Single

        aw = 1

        If w > h Then

            aw = ((MaxWidth * 100) / w) / 100

            If (h * aw) > MaxHeight Then
                aw = ((MaxHeight * 100) / h) / 100
            End If
        Else

            aw = ((MaxHeight * 100) / h) / 100
            If (w * aw) > MaxWidth Then
                aw = ((MaxWidth * 100) / w) / 100
            End If
        End If

        Return aw

    End Function

    ''' <summary>
    ''' Draws sheet iv of material codigo onto _g through GPRINT. Sheet data comes from xListaChapas
    ''' when tipoPrint is 1 and from xIDsViewers otherwise, and only pieces and cuts whose Plano
    ''' matches that sheet are drawn. With comseq, cut sequence numbers are recomputed and drawn
    ''' over the pieces; with blackwhite, every piece is painted white.
    ''' </summary>
    Public Sub DrawViewerPrintCorte(ByRef _g As Graphics, ByRef pt As Point, ByVal iv As Integer, ByVal codigo As String, ByVal comseq As Boolean, Optional ByVal blackwhite As Boolean = False)

        Dim mat As Material = xListaMateriais.Find(Function(m As Material) m.Codigo = codigo)
        If Not IsNothing(mat) Then
            ' If codigo matches no material, GPRINT.Mat keeps whatever material it held before.
            GPRINT.Mat = mat
        End If

        Dim base As Single = 0
        Dim altura As Single = 0
        Dim Blushes As Brush = Nothing
        Dim clsbrush As Boolean = False
        Dim p As Integer

        If tipoPrint = 1 Then
            p = xListaChapas(iv).Plano
        Else
            p = xIDsViewers(iv).Plano
        End If

        ' The drawing origin sits 20 units right of and below pt, and 710 by 480 bounds the GPRINT
        ' drawing area.
        GPRINT.cX = pt.X + 20
        GPRINT.cY = pt.Y + 20
        GPRINT.MaxWidth = 710
        GPRINT.MaxHeight = 480

        GPRINT.Mypt = pt

        ' Trim margins are taken from the text of LbRx and LbRy only for materials marked Refilar;
        ' other materials use zero.
        If xListaMateriais(xListaMateriais.FindIndex(Function(m As Material) m.Codigo = codigo)).Refilar Then
            GPRINT.RefiloX = LbRx.Text
            GPRINT.RefiloY = LbRy.Text
        Else
            GPRINT.RefiloX = 0
            GPRINT.RefiloY = 0
        End If

        If tipoPrint = 1 Then
            base = xListaChapas(iv).Base
            altura = xListaChapas(iv).Altura
        Else
            base = xIDsViewers(iv).Base
            altura = xIDsViewers(iv).Altura
        End If

        GPRINT.Base = base
        GPRINT.Altura = altura

        Try

            Dim i As Integer = 0
            Dim e As Integer = 0

            If comseq = True Then

                i = 0
                e = 0

                If tipoPrint = 1 Then
                    ' The sheet is drawn first, so the pieces and sequence marks drawn afterwards
                    ' appear on top of it.
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, base, altura, Brushes.BurlyWood, _g, xListaChapas(iv).eSobra, base, altura, False, False)
                Else
                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, base, altura, Brushes.BurlyWood, _g, xIDsViewers(iv).eSobra, base, altura, False, False)
                End If

                For e = 0 To xListaPedacos.Count - 1
                    If xListaPedacos(e).Plano = p And xListaPedacos(e).Codigo = codigo Then

                        clsbrush = False

                        ' Brush choice: Id "0" uses sbrush(0) with clsbrush True, any other
                        ' numeric Id n uses sbrush(n + 1), Id "s" uses sbrush(0), and any other
                        ' text uses sbrush(1). For example, Id "3" picks sbrush(4), so sbrush must
                        ' hold index n + 1 for the highest numeric Id.
                        If IsNumeric(xListaPedacos(e).Id) Then
                            If xListaPedacos(e).Id = CStr(0) Then
                                clsbrush = True
                                Blushes = sbrush(0)
                            Else
                                clsbrush = False
                                Blushes = sbrush(CInt(xListaPedacos(e).Id) + 1)
                            End If
                        Else
                            Select Case xListaPedacos(e).Id
                                Case "s"
                                    clsbrush = False
                                    Blushes = sbrush(0)
                                Case Else
                                    clsbrush = False
                                    Blushes = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            GPRINT.CreatePeça(_g, xListaPedacos(e).Id, xListaPedacos(e).Descricao, xListaPedacos(e).Rotaciona, xListaPedacos(e).Base, xListaPedacos(e).Altura, xListaPedacos(e).X, xListaPedacos(e).Y, Brushes.White, codigo, base, altura, xListaPedacos(e).BordaS, xListaPedacos(e).BordaI, xListaPedacos(e).BordaE, xListaPedacos(e).BordaD, clsbrush, False, xListaPedacos(e))
                        Else
                            GPRINT.CreatePeça(_g, xListaPedacos(e).Id, xListaPedacos(e).Descricao, xListaPedacos(e).Rotaciona, xListaPedacos(e).Base, xListaPedacos(e).Altura, xListaPedacos(e).X, xListaPedacos(e).Y, Blushes, codigo, base, altura, xListaPedacos(e).BordaS, xListaPedacos(e).BordaI, xListaPedacos(e).BordaE, xListaPedacos(e).BordaD, clsbrush, False, xListaPedacos(e))
                        End If
                    End If
                    ' DoEvents lets the window keep processing messages and repainting during long
                    ' loops over the piece and cut lists.
                    Application.DoEvents()
                Next
                e = 0

                Dim c As Integer = 0
                Dim ec As Integer = 0
                Dim sq As Integer = 0

                'sequencia cortes
                For i = 0 To xListaCortes.Count - 1

                    If xListaCortes(i).Plano = p Then

                        '*** set Fase 1 para todos cortes default
                        '*** *****************************************
                        If xListaCortes(i).Fase = 0 Then
                            ' Cuts without a phase are moved to phase 1 permanently in
                            ' xListaCortes. After this loop, ec holds the highest phase on this
                            ' plan.
                            xListaCortes(i).Fase = 1
                        End If
                        '*** *****************************************

                        If xListaCortes(i).Fase > ec Then
                            ec = xListaCortes(i).Fase
                        End If
                    End If

                Next

                i = 0

                ' Numbers cuts phase by phase, and within a phase in list order, skipping cuts
                ' marked Ok. For example, phases 2, 1, 1 in list order receive sequence numbers 3,
                ' 1, 2. When flagDtvCortes is False, no numbers are assigned and each cut keeps
                ' its existing Sequencia.
                For c = 1 To ec

                    For i = 0 To xListaCortes.Count - 1

                        If xListaCortes(i).Plano = p And xListaCortes(i).Fase = c Then
                            '*** *****************************************
                            If flagDtvCortes = True And xListaCortes(i).Ok = False Then
                                '*** *****************************************
                                sq += 1
                                xListaCortes(i).Sequencia = sq
                            End If

                        End If

                    Next

                    i = 0
                    Application.DoEvents()

                Next

                i = 0
                ec = 0
                sq = 0

                For i = 0 To xListaCortes.Count - 1

                    ' Only cuts of this plan that are not marked Ok get a sequence mark drawn;
                    ' after the normalization above, no cut on this plan still has Fase 0.
                    If xListaCortes(i).Plano = p And xListaCortes(i).Fase <> 0 And xListaCortes(i).Ok = False Then
                        GPRINT.DrawSequencia(xListaCortes(i).Sequencia, _g, xListaCortes(i).X1, xListaCortes(i).Y1, xListaCortes(i).X2, xListaCortes(i).Y2, xListaCortes(i).Texto, xListaCortes(i).Plano, base, altura, False, False)
                    End If

                    Application.DoEvents()

                Next

                i = 0


            Else

                ' Without comseq, only the sheet and its pieces are drawn, and xListaCortes is
                ' neither read nor changed.
                i = 0
                e = 0

                If tipoPrint = 1 Then
                    GPRINT.CreateViewer(0, iv, xListaChapas(iv).Codigo, xListaChapas(iv).QuantiCh, base, altura, Brushes.BurlyWood, _g, xListaChapas(iv).eSobra, base, altura, False, False)
                Else
                    GPRINT.CreateViewer(0, iv, xIDsViewers(iv).Codigo, xIDsViewers(iv).QuantiCh, base, altura, Brushes.BurlyWood, _g, xIDsViewers(iv).eSobra, base, altura, False, False)
                End If

                For e = 0 To xListaPedacos.Count - 1
                    If xListaPedacos(e).Plano = p And xListaPedacos(e).Codigo = codigo Then

                        clsbrush = False

                        If IsNumeric(xListaPedacos(e).Id) Then
                            If xListaPedacos(e).Id = CStr(0) Then
                                clsbrush = True
                                Blushes = sbrush(0)
                            Else
                                clsbrush = False
                                Blushes = sbrush(CInt(xListaPedacos(e).Id) + 1)
                            End If
                        Else

                            Select Case xListaPedacos(e).Id
                                Case "s"
                                    clsbrush = False
                                    Blushes = sbrush(0)
                                Case Else
                                    clsbrush = False
                                    Blushes = sbrush(1)
                            End Select
                        End If

                        If blackwhite Then
                            GPRINT.CreatePeça(_g, xListaPedacos(e).Id, xListaPedacos(e).Descricao, xListaPedacos(e).Rotaciona, xListaPedacos(e).Base, xListaPedacos(e).Altura, xListaPedacos(e).X, xListaPedacos(e).Y, Brushes.White, codigo, base, altura, xListaPedacos(e).BordaS, xListaPedacos(e).BordaI, xListaPedacos(e).BordaE, xListaPedacos(e).BordaD, clsbrush, False, xListaPedacos(e))
                        Else
                            GPRINT.CreatePeça(_g, xListaPedacos(e).Id, xListaPedacos(e).Descricao, xListaPedacos(e).Rotaciona, xListaPedacos(e).Base, xListaPedacos(e).Altura, xListaPedacos(e).X, xListaPedacos(e).Y, Blushes, codigo, base, altura, xListaPedacos(e).BordaS, xListaPedacos(e).BordaI, xListaPedacos(e).BordaE, xListaPedacos(e).BordaD, clsbrush, False, xListaPedacos(e))
                        End If

                    End If

                    Application.DoEvents()

                Next

                e = 0

            End If

        Catch myerror As Exception

            ' Drawing errors are shown in a message box and swallowed, so the caller gets no
            ' exception and _g keeps whatever was drawn before the failure.
            MsgBox("DrawViewer: " & myerror.Message & vbCrLf & myerror.StackTrace)

        End Try


    End Sub

End Class
