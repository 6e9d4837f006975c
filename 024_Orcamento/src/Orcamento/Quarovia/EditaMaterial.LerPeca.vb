' Loads the current piece (PecaAtual) into the material editor form and optionally opens the form
' as a dialog. Its codes are copied into form fields. Its board and two facings are looked up in
' Globals.ListaMateriais and drawn on their buttons. Each of its four edge-band codes is added to
' Globals.ListaFitas when missing, and its hardware fills the DtvOutros grid. Both global lists
' are created first if absent, because every Find below depends on them. The band list is
' completed before PreencherFitas runs, and for door-type pieces the dbo.Portas table decides,
' before ShowDialog, whether three group boxes are shown.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports Orcamento
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry


Namespace Orcamento.Quarovia
Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the form from PecaAtual. With show = False the fields, buttons, band list and grid are
    ''' filled but no dialog opens, so the method can be run to load state alone.
    ''' </summary>
    Public Sub LerPeca(Optional show As Boolean = True)
        ' Rows are appended further down, so without this clear a second call would list the
        ' piece's hardware twice; CbFitas is also emptied before PreencherFitas runs.
        DtvOutros.Rows.Clear()
        CbFitas.Items.Clear()
        ' Opened from 005's list editor, before FrmAplicaMat has made the material lists: the
        ' piece's own materials are read in.
        If IsNothing(Globals.ListaMateriais) Then Globals.ListaMateriais = New List(Of Materiais)
        ' The band lookups and additions in the edge sections need this list to exist even when no
        ' band list was built earlier.
        If IsNothing(Globals.ListaFitas) Then Globals.ListaFitas = New List(Of Fitas)
        ' These calls run after both lists exist and before the material lookups below that read
        ' ListaMateriais.
        SetMat(PecaAtual.Ch) : SetMat(PecaAtual.Rex) : SetMat(PecaAtual.Rin)

        Tipo = PecaAtual.Tipo
        Peca = PecaAtual.Codigo
        NomePeca1 = PecaAtual.Descricao

        txtDescriPeca.Text = NomePeca1
        Chapa = PecaAtual.Ch
        RevestimentoExt = PecaAtual.Rex
        RevestimentoInt = PecaAtual.Rin
        ' The edge fields map as F1 to top, F2 to bottom, F3 to left and F4 to right; the band
        ' sections below read them in that top, bottom, left, right order.
        FitaEsq = PecaAtual.F3
        FitaSup = PecaAtual.F1
        FitaDir = PecaAtual.F4
        FitaInf = PecaAtual.F2
        Espessura = PecaAtual.Esp
        txtCodigoPeca.Text = PecaAtual.Codigo
        txtDescriPeca.Text = PecaAtual.Descricao
        txtTabela.Text = NomeTabela

        ' Variant codes are folded to their base name so the door check near the end can match
        ' them; for example "ptbasc_ss" becomes "ptbasc". txtCodigoPeca still shows the full code,
        ' and codes not listed here keep their value.
        Select Case Peca

            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"

                Peca = "topo"

            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"

                Peca = "ptabrir"

            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"

                Peca = "ptbasc"

            Case "ptintinf", "ptintinf_id", "ptintinf_ie", "ptintinf_im"

                Peca = "ptintinf"

            Case "ptextinf", "ptextinf_id", "ptextinf_ie", "ptextinf_im"

                Peca = "ptextinf"

            Case "ptintsup", "ptintsup_sd", "ptintsup_se", "ptintsup_sm"

                Peca = "ptintsup"

            Case "ptextsup", "ptextsup_sd", "ptextsup_se", "ptextsup_sm"

                Peca = "ptextsup"

            Case "ptinttot", "ptinttot_td", "ptinttot_te", "ptinttot_tm"

                Peca = "ptinttot"

            Case "ptexttot", "ptexttot_td", "ptexttot_te", "ptexttot_tm"

                Peca = "ptexttot"

        End Select

        btnPlaca.Invalidate()

        Dim Sem_rev As String

        ' Trim turns Nothing into an empty string. A blank code clears the Tag and hides the
        ' delete button.
        Sem_rev = Trim(Chapa)

        'chapa*************************************************

        Dim DetalhesFiguraExt1 As String = Nothing

        Dim DetalhesFiguraExt2 As String = Nothing

        Dim DetalhesFiguraExt3 As String = Nothing

        Dim DetalhesFiguraExt4 As String = Nothing

        Dim DetalhesFiguraExt5 As String = Nothing


        ' A code with no matching entry in ListaMateriais takes the same path as a blank one:
        ' empty Tag, redraw and hidden delete button.
        If Not (Sem_rev = Nothing) Then

            Dim m As Materiais = Globals.ListaMateriais.Find(Function(x) x.Codigo = Sem_rev)

            If Not IsNothing(m) Then

                ' The Tag holds three semicolon-separated fields in the order code, description
                ' and texture, and DrawMaterial is called after every Tag change so the button
                ' matches it.
                Me.btnPlaca.Tag = m.Codigo + ";" + m.Descricao + ";" + m.Textura

                DrawMaterial(Me.btnPlaca)

                btnDelChapa.Visible = True

            Else

                btnPlaca.Tag = Nothing

                DrawMaterial(Me.btnPlaca)

                btnDelChapa.Visible = False


            End If

        Else

            btnPlaca.Tag = Nothing

            DrawMaterial(Me.btnPlaca)

            btnDelChapa.Visible = False

        End If


        'rev ext*************************************************

        Me.btnRevExt.Invalidate()

        Dim Rev As String

        Rev = Trim(RevestimentoExt)

        ' The outer facing follows the same rule as the board, using its own button and delete
        ' button.
        If Not (Rev = Nothing) Then

            Dim m As Orcamento.Quarovia.Materiais = Globals.ListaMateriais.Find(Function(x) x.Codigo = Rev)

            If Not IsNothing(m) Then

                Me.btnRevExt.Tag = m.Codigo + ";" + m.Descricao + ";" + m.Textura

                DrawMaterial(Me.btnRevExt)

                btnDelRevex.Visible = True

            Else

                btnRevExt.Tag = Nothing

                DrawMaterial(Me.btnRevExt)

                btnDelRevex.Visible = False


            End If

        Else

            btnRevExt.Tag = Nothing

            DrawMaterial(Me.btnRevExt)

            btnDelRevex.Visible = False

        End If

        'rev int*************************************************

        Me.btnRevInt.Invalidate()

        Dim RevInt As String

        RevInt = Trim(RevestimentoInt)

        ' The inner facing follows the same rule, so each of the three material buttons ends
        ' either tagged with its delete button visible, or untagged with it hidden.
        If Not (RevInt = Nothing) Then


            Dim m As Orcamento.Quarovia.Materiais = Globals.ListaMateriais.Find(Function(x) x.Codigo = RevInt)

            If Not IsNothing(m) Then

                Me.btnRevInt.Tag = m.Codigo + ";" + m.Descricao + ";" + m.Textura

                DrawMaterial(Me.btnRevInt)

                btnDelRevin.Visible = True

            Else

                btnRevInt.Tag = Nothing

                DrawMaterial(Me.btnRevInt)

                btnDelRevin.Visible = False

            End If

        Else

            btnRevInt.Tag = Nothing

            DrawMaterial(Me.btnRevInt)

            btnDelRevin.Visible = False

        End If


        'sup*************************************************

        Dim CodFitaSup As String

        CodFitaSup = Trim(FitaSup)

        ' Both outputs are cleared before each side so that a description left from an earlier
        ' side cannot end up in this side's new band entry.
        DetalhesFiguraExt1 = Nothing
        DetalhesFiguraExt2 = Nothing

        If Not (CodFitaSup = Nothing) Then

            ' After this call, DetalhesFiguraExt1 supplies the description of any band entry
            ' created just below.
            Globals.GetMaterial(CodFitaSup, DetalhesFiguraExt1, DetalhesFiguraExt2, 0, 0, 0, 0, 0, 0, 0, 3, 0, DetalhesFiguraExt3, DetalhesFiguraExt4, DetalhesFiguraExt5, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)

            ' A band is added only when its code is absent. If top and bottom both use the same
            ' code, the top section adds it and the bottom section finds it and adds nothing.
            Dim FitaSuper As Fitas = Globals.ListaFitas.Find(Function(x) x.Codigo = CodFitaSup)

            If IsNothing(FitaSuper) Then

                Dim Fita As New Fitas

                Fita.Codigo = CodFitaSup
                Fita.Descicao = DetalhesFiguraExt1

                Globals.ListaFitas.Add(Fita)

            End If


        End If


        'inf *************************************************

        Dim CodFitaInf As String

        CodFitaInf = Trim(FitaInf)

        DetalhesFiguraExt1 = Nothing
        DetalhesFiguraExt2 = Nothing

        If Not (CodFitaInf = Nothing) Then

            ' The bottom edge repeats the top-edge steps with its own code.
            Globals.GetMaterial(CodFitaInf, DetalhesFiguraExt1, DetalhesFiguraExt2, 0, 0, 0, 0, 0, 0, 0, 3, 0, DetalhesFiguraExt3, DetalhesFiguraExt4, DetalhesFiguraExt5, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)

            Dim FitaInfer As Fitas = Globals.ListaFitas.Find(Function(x) x.Codigo = CodFitaInf)

            If IsNothing(FitaInfer) Then
                Dim Fita As New Fitas

                Fita.Codigo = CodFitaInf
                Fita.Descicao = DetalhesFiguraExt1

                Globals.ListaFitas.Add(Fita)

            End If

        End If


        'esq*************************************************

        Dim CodFitaEsq As String

        CodFitaEsq = Trim(FitaEsq)

        DetalhesFiguraExt1 = Nothing
        DetalhesFiguraExt2 = Nothing

        If Not (CodFitaEsq = Nothing) Then

            ' The left edge repeats the same steps.
            Globals.GetMaterial(CodFitaEsq, DetalhesFiguraExt1, DetalhesFiguraExt2, 0, 0, 0, 0, 0, 0, 0, 3, 0, DetalhesFiguraExt3, DetalhesFiguraExt4, DetalhesFiguraExt5, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)

            Dim FitaEsquerdo As Fitas = Globals.ListaFitas.Find(Function(x) x.Codigo = CodFitaEsq)

            If IsNothing(FitaEsquerdo) Then

                Dim Fita As New Fitas

                Fita.Codigo = CodFitaEsq
                Fita.Descicao = DetalhesFiguraExt1

                Globals.ListaFitas.Add(Fita)

            End If

        End If


        'dir*************************************************

        Dim CodFitaDir As String

        CodFitaDir = Trim(FitaDir)

        DetalhesFiguraExt1 = Nothing
        DetalhesFiguraExt2 = Nothing

        If Not (CodFitaDir = Nothing) Then

            ' The right edge repeats the same steps, and it is the last band handled before
            ' PreencherFitas.
            Globals.GetMaterial(CodFitaDir, DetalhesFiguraExt1, DetalhesFiguraExt2, 0, 0, 0, 0, 0, 0, 0, 3, 0, DetalhesFiguraExt3, DetalhesFiguraExt4, DetalhesFiguraExt5, aa, bb, cc, dd, ee, ff, gg, hh, ii, jj, kk, ll, mm, nn, oo, pp, qq, rr, ss, tt, uu, vv, ww, xx, yy, zz)

            Dim FitaDireit As Fitas = Globals.ListaFitas.Find(Function(x) x.Codigo = CodFitaDir)

            If IsNothing(FitaDireit) Then

                Dim Fita As New Fitas

                Fita.Codigo = CodFitaDir
                Fita.Descicao = DetalhesFiguraExt1

                Globals.ListaFitas.Add(Fita)

            End If

        End If

        'FIM*************************************************


        Call PreencherFitas()

        ' Each hardware item of the piece becomes one grid row, in list order.
        If PecaAtual.ListaFerragens.Count > 0 Then


            For r = 0 To PecaAtual.ListaFerragens.Count - 1

                Dim CodigoFerr As String = PecaAtual.ListaFerragens(r).Codigo

                Dim DescricaoFerr As String = PecaAtual.ListaFerragens(r).Descicao

                Dim QuantFerr As Double = PecaAtual.ListaFerragens(r).Quant

                Dim TipoFix As String = PecaAtual.ListaFerragens(r).TipoFix

                Dim Dist1 As Double = PecaAtual.ListaFerragens(r).Dist1
                Dim Dist2 As Double = PecaAtual.ListaFerragens(r).Dist2
                Dim Dist3 As Double = PecaAtual.ListaFerragens(r).Dist3

                Dim Invert As Integer = PecaAtual.ListaFerragens(r).Invert

                Dim DiamFerr As Double = PecaAtual.ListaFerragens(r).Diam

                Dim ProfFerr As Double = PecaAtual.ListaFerragens(r).Prof

                ' The columns are code, description, a fixed 0, quantity, fixing type, Dist1,
                ' Dist2, Dist3, Invert, diameter and depth, so column 4 is the fixing type and
                ' columns 7, 9 and 10 are Dist3, diameter and depth.
                DtvOutros.Rows.Add(CodigoFerr, DescricaoFerr, 0, QuantFerr, TipoFix, Dist1, Dist2, Dist3, Invert, DiamFerr, ProfFerr)

                Dim LI As Integer = Me.DtvOutros.Rows.Count - 1

                ' Only the four face fixing types, "FACE X", "FACE Y" and their "ESPELHADA" forms,
                ' leave Dist3, diameter and depth editable. Any other fixing type locks those
                ' three cells and greys them.
                If Me.DtvOutros.Item(4, LI).Value <> "FACE X" And Me.DtvOutros.Item(4, LI).Value <> "FACE Y" And Me.DtvOutros.Item(4, LI).Value <> "FACE X ESPELHADA" And Me.DtvOutros.Item(4, LI).Value <> "FACE Y ESPELHADA" Then

                    Me.DtvOutros.Item(7, LI).ReadOnly = True

                    Me.DtvOutros.Item(9, LI).ReadOnly = True

                    Me.DtvOutros.Item(10, LI).ReadOnly = True

                    Me.DtvOutros.Item(7, LI).Style.BackColor = Color.DarkGray

                    Me.DtvOutros.Item(9, LI).Style.BackColor = Color.DarkGray

                    Me.DtvOutros.Item(10, LI).Style.BackColor = Color.DarkGray


                    ' The selection colour is set to the same grey so that a selected locked cell
                    ' still looks locked.
                    Me.DtvOutros.Item(7, LI).Style.SelectionBackColor = Color.DarkGray

                    Me.DtvOutros.Item(9, LI).Style.SelectionBackColor = Color.DarkGray

                    Me.DtvOutros.Item(10, LI).Style.SelectionBackColor = Color.DarkGray

                Else

                    ' The face types get the three cells editable and light-coloured, so every new
                    ' row has its state set explicitly.
                    Me.DtvOutros.Item(7, LI).ReadOnly = False

                    Me.DtvOutros.Item(9, LI).ReadOnly = False

                    Me.DtvOutros.Item(10, LI).ReadOnly = False

                    Me.DtvOutros.Item(7, LI).Style.BackColor = Color.WhiteSmoke

                    Me.DtvOutros.Item(9, LI).Style.BackColor = Color.WhiteSmoke

                    Me.DtvOutros.Item(10, LI).Style.BackColor = Color.WhiteSmoke

                    Me.DtvOutros.Item(7, LI).Style.SelectionBackColor = Color.WhiteSmoke

                    Me.DtvOutros.Item(9, LI).Style.SelectionBackColor = Color.WhiteSmoke

                    Me.DtvOutros.Item(10, LI).Style.SelectionBackColor = Color.WhiteSmoke

                End If


            Next

        End If


        If show Then

            ' The folded base names are matched here, and "gaveta" arrives unchanged because the
            ' earlier fold does not touch it.
            Select Case Peca

                Case "ptabrir", "ptbasc", "gaveta", "ptintinf", "ptextinf", "ptintsup", "ptextsup", "ptinttot", "ptexttot"

                    Dim numero As Integer = 0

                    ' The whole Portas table is loaded and scanned in memory rather than filtered
                    ' in SQL.
                    Dim cmd As New SqlCommand("SELECT * FROM dbo.Portas", conexão)

                    Dim da As New SqlDataAdapter(cmd)

                    Dim ds As New DataSet

                    da.Fill(ds, "Portas")

                    For Each row As DataRow In ds.Tables("Portas").Rows

                        ' Both sides are trimmed before comparing, and the first matching row's
                        ' third column is used.
                        If LTrim(RTrim(row(0).ToString)) = LTrim(RTrim(porta)) Then

                            numero = LTrim(RTrim(row(2).ToString))
                            Exit For

                        End If

                    Next

                    ' A value of 1 hides the three group boxes. If no row matches, numero stays 0
                    ' and the boxes are shown.
                    If numero = 1 Then

                        GroupBox6.Visible = False
                        GroupBox7.Visible = False
                        GroupBox8.Visible = False

                    Else

                        GroupBox6.Visible = True
                        GroupBox7.Visible = True
                        GroupBox8.Visible = True

                    End If

                ' Every other piece type always shows the three group boxes.
                Case Else

                    GroupBox6.Visible = True
                    GroupBox7.Visible = True
                    GroupBox8.Visible = True

            End Select

            ' The form opens modally, so the call returns only after the user closes the editor.
            ShowDialog()

        End If

    End Sub

End Class
End Namespace
