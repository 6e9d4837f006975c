' Prepares and shows the material-editing form for the piece on the current AutoCAD screen, and
' custom-paints the external and internal coating buttons. Prepara reads the screen identifier,
' looks up its type and piece code in TabelasAjusteTipoPeca, and selects in CbTabelas the table
' name read from a temp file. It then lets a helper dialog pick the exact piece variant, loads
' that piece with LerPeca, stores its name in PecaAtual and shows this form modally. The paint
' handlers depend on each button's Tag, a semicolon-separated text whose second field is the
' material name and whose third field is an image path.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Runtime

Partial Public Class EditaMaterial
    Inherits System.Windows.Forms.Form

#Region "EVENTOS IMAGENS"

    ''' <summary>
    ''' Draws the external coating button as an image square on the left with the material name
    ''' beside it. It also shows the matching delete button only while a Tag is set.
    ''' </summary>
    Private Sub btnRevExt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevExt.Paint
        Try
            If Not IsNothing(btnRevExt.Tag) Then
                ' The first field is read into tdrawing but not drawn. For a Tag like
                ' "x;Carvalho;img.png", "Carvalho" is drawn next to img.png, or next to the
                ' especial resource image when that file does not exist.
                Dim deta() As String = btnRevExt.Tag.ToString.Split(";")
                If deta.Count > 1 Then
                    Dim fonte As New Font("Arial", 10.0F)
                    Dim tdrawing As String = deta(0)
                    Dim rvext As String = deta(2)
                    Dim mterial As String = deta(1)
                    ' The image square sits 5 px in from the top-left and is the button height
                    ' minus 10. For a 200x40 button it is 30x30 at (5,5).
                    Dim retangulo As New Rectangle(5, 5, btnRevExt.Height - 10, btnRevExt.Height - 10)
                    Dim bmp As Bitmap = My.Resources.especial
                    If File.Exists(rvext) Then bmp = Bitmap.FromFile(rvext)
                    e.Graphics.DrawImage(bmp, retangulo)
                    ' The text box starts 10 px past the button height and is vertically centred.
                    ' For the 200x40 button it spans x=50, width 150, height 30.
                    retangulo = New Rectangle(btnRevExt.Height + 10, 5, btnRevExt.Width - (btnRevExt.Height + 10), btnRevExt.Height - 10)
                    Dim format As New StringFormat
                    format.LineAlignment = StringAlignment.Center
                    e.Graphics.DrawString(mterial, fonte, Brushes.Black, retangulo, format)
                End If
                ' Set whenever a Tag exists, even when it has too few fields to be drawn.
                btnDelRevex.Visible = True
            Else
                ' With no Tag, a placeholder with the default resource image and "Sem Material" is
                ' drawn in the same layout, and the delete button is hidden.
                Dim fonte As New Font("Arial", 10.0F)
                Dim rvext As String = ""
                Dim mterial As String = "Sem Material"
                Dim retangulo As New Rectangle(5, 5, btnRevExt.Height - 10, btnRevExt.Height - 10)
                Dim bmp As Bitmap = My.Resources.especial
                If File.Exists(rvext) Then bmp = Bitmap.FromFile(rvext)
                e.Graphics.DrawImage(bmp, retangulo)
                retangulo = New Rectangle(btnRevExt.Height + 10, 5, btnRevExt.Width - (btnRevExt.Height + 10), btnRevExt.Height - 10)
                Dim format As New StringFormat
                format.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString(mterial, fonte, Brushes.Black, retangulo, format)
                btnDelRevex.Visible = False
            End If
        Catch ex As Exception
            ' Any drawing failure is reported in a message box. Because Paint runs on every
            ' repaint, the message can appear again each time the button is redrawn.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Same drawing as btnRevExt_Paint, applied to the internal coating button and its delete
    ''' button btnDelRevin.
    ''' </summary>
    Private Sub btnRevInt_Paint(sender As Object, e As PaintEventArgs) Handles btnRevInt.Paint
        Try
            If Not IsNothing(btnRevInt.Tag) Then
                Dim deta() As String = btnRevInt.Tag.ToString.Split(";")
                If deta.Count > 1 Then
                    Dim fonte As New Font("Arial", 10.0F)
                    Dim tdrawing As String = deta(0)
                    Dim rvint As String = deta(2)
                    Dim mterial As String = deta(1)
                    Dim retangulo As New Rectangle(5, 5, btnRevInt.Height - 10, btnRevInt.Height - 10)
                    Dim bmp As Bitmap = My.Resources.especial
                    ' Without an existing file at the third Tag field, the especial resource image
                    ' is used instead.
                    If File.Exists(rvint) Then bmp = Bitmap.FromFile(rvint)
                    e.Graphics.DrawImage(bmp, retangulo)
                    retangulo = New Rectangle(btnRevInt.Height + 10, 5, btnRevInt.Width - (btnRevInt.Height + 10), btnRevInt.Height - 10)
                    Dim format As New StringFormat
                    format.LineAlignment = StringAlignment.Center
                    e.Graphics.DrawString(mterial, fonte, Brushes.Black, retangulo, format)
                End If
                btnDelRevin.Visible = True
            Else
                Dim fonte As New Font("Arial", 10.0F)
                Dim rvint As String = ""
                Dim mterial As String = "Sem Material"
                Dim retangulo As New Rectangle(5, 5, btnRevInt.Height - 10, btnRevInt.Height - 10)
                Dim bmp As Bitmap = My.Resources.especial
                If File.Exists(rvint) Then bmp = Bitmap.FromFile(rvint)
                e.Graphics.DrawImage(bmp, retangulo)
                retangulo = New Rectangle(btnRevInt.Height + 10, 5, btnRevInt.Width - (btnRevInt.Height + 10), btnRevInt.Height - 10)
                Dim format As New StringFormat
                format.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString(mterial, fonte, Brushes.Black, retangulo, format)
                btnDelRevin.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Must run before the form is displayed, because it ends by calling Me.ShowDialog itself once
    ''' a piece has been loaded. Every early exit leaves the form unshown.
    ''' </summary>
    Public Sub Prepara()
        ' Runs before the table name from the temp file is assigned to CbTabelas.SelectedItem
        ' further down.
        PreencherListaTabelas()
        Dim indd As String = Nothing
        ' The screen identifier comes from an AutoCAD variable read through AcadFunctions. It is
        ' compared below as text and later converted with CInt.
        indd = AcadFunctions.LerVar("ntela").ToString
        Dim espsup As String = AcadFunctions.LerVar("espessura").ToString
        ' Screens 52 to 56 take their materials from top A, so the user is told, the form is
        ' disposed and nothing more is done.
        If indd = "52" Then 'Tela exec_corte_copia
            MsgBox("Os materiais são definidos sobre o topo A.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        ElseIf indd = "53" Then 'Tela exec_corte_copia
            MsgBox("Os materiais são definidos sobre o topo A.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        ElseIf indd = "54" Then 'Tela exec_corte_copia
            MsgBox("Os materiais são definidos sobre o topo A.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        ElseIf indd = "55" Then 'Tela exec_corte_copia
            MsgBox("Os materiais são definidos sobre o topo A.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        ElseIf indd = "56" Then 'Tela exec_corte_copia
            MsgBox("Os materiais são definidos sobre o topo A.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        End If
        ' Closing first means Open does not fail when an earlier step left the shared connection
        ' open.
        EditaMaterial.conexão.Close()
        EditaMaterial.conexão.Open()

        Dim dtrdd As System.Data.Common.DbDataReader = Nothing
        Dim cmdd As System.Data.Common.DbCommand = EditaMaterial.conexão.CreateCommand()
        ' CInt runs while the command text is built, outside the Try below, so a non-numeric
        ' identifier raises an exception out of Prepara. The number is compared as a quoted
        ' literal against the TabelaAjuste column.
        Dim sqlcmdd As String = ("Select * from dbo.TabelasAjusteTipoPeca WHERE '" & CInt(indd) & "' = dbo.TabelasAjusteTipoPeca.TabelaAjuste")
        cmdd.CommandText = sqlcmdd
        Try
            dtrdd = cmdd.ExecuteReader()
            ' Only the first matching row is used. Column 1 becomes the displayed type and column
            ' 2 the piece code, both trimmed of surrounding spaces.
            If dtrdd.Read Then
                txtTipo.Text = LTrim(RTrim(dtrdd.Item(1)))
                CodigoPeca = LTrim(RTrim(dtrdd.Item(2)))
                txtCodigoPeca.Text = CodigoPeca
                ' The connection is closed on every path out of this block, including the
                ' not-found and error paths that end Prepara.
                EditaMaterial.conexão.Close()
            Else
                EditaMaterial.conexão.Close()
                MsgBox("*Identificador '" & CInt(indd) & "' não encontrado na lista", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As System.Exception
            EditaMaterial.conexão.Close()
            MsgBox("*Identificador '" & CInt(indd) & "' não encontrado na lista" & vbCr & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End Try
        ' The temp file under Rota holds the table name. Line breaks are removed, so "Tabela1"
        ' followed by a CR/LF becomes "Tabela1", which is then selected in the combo box.
        Dim fff As String = Rota & "\domuscadtemp.txt"
        Try
            Application.DoEvents()
            Dim sr As New StreamReader(fff)
            Dim txt As String = sr.ReadToEnd
            sr.Close()
            NomeTabela = txt.Replace(vbLf, "").Replace(vbCr, "")
            CbTabelas.SelectedItem = NomeTabela
        Catch ex As Exception
            ' An unreadable file stops preparation, so no piece is loaded and the form is not
            ' shown.
            MsgBox(ex.Message & ": Falha na leitura do arquivo: " & fff, MsgBoxStyle.OkOnly)
            Exit Sub
        End Try
        Try
            ' Each branch works out which concrete piece to edit, often through a helper dialog.
            ' LerPeca must return True before PecaAtual is set and the form is shown; on False,
            ' Exit Select skips the display.
            Select Case LTrim(RTrim(CodigoPeca))
                ' The door dialog is told when the type is SUP. Its ptt result maps 0 to ptabrir,
                ' 1 to ptbasc and 2 to gaveta; any other value shows nothing.
                Case "ptabrir"
                    Dim dlg As New FrmTipoPorta
                    If txtTipo.Text = "SUP" Then dlg.sup = True
                    dlg.ShowDialog()
                    porta = dlg.ptt
                    If porta = 0 Then
                        If LerPeca("ptabrir", True) = False Then Exit Select
                        PecaAtual = "ptabrir"
                        Me.ShowDialog()
                    ElseIf porta = 1 Then
                        If LerPeca("ptbasc", True) = False Then Exit Select
                        PecaAtual = "ptbasc"
                        Me.ShowDialog()
                    ElseIf porta = 2 Then
                        If LerPeca("gaveta", True) = False Then Exit Select
                        PecaAtual = "gaveta"
                        Me.ShowDialog()
                    End If
                ' The type is forced to CXM whatever the choice. A peca result of 0 picks lateral
                ' and 1 picks prateleira.
                Case "cxmoldura"
                    Dim dlg As New FrmCXM
                    dlg.ShowDialog()
                    txtTipo.Text = "CXM"
                    If dlg.peca = 0 Then
                        If LerPeca("lateral", True) = False Then Exit Select
                        PecaAtual = "lateral"
                        Me.ShowDialog()
                    ElseIf dlg.peca = 1 Then
                        If LerPeca("prateleira", True) = False Then Exit Select
                        PecaAtual = "prateleira"
                        Me.ShowDialog()
                    End If
                Case "totinternos"
                    Dim dlg As New FrmTipoInterno
                    dlg.ShowDialog()
                    ' Cancelling disposes this form, but the type assignment and the intpeca
                    ' checks still run afterwards.
                    If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Dispose(True)
                    End If
                    txtTipo.Text = "INT"
                    ' An intpeca of 1, 2 or 3 selects lateral, prateleira or fundo. Other values
                    ' show nothing.
                    If dlg.intpeca = 1 Then
                        If LerPeca("lateral", True) = False Then Exit Select
                        PecaAtual = "lateral"
                        Me.ShowDialog()
                    ElseIf dlg.intpeca = 2 Then
                        If LerPeca("prateleira", True) = False Then Exit Select
                        PecaAtual = "prateleira"
                        Me.ShowDialog()
                    ElseIf dlg.intpeca = 3 Then
                        If LerPeca("fundo", True) = False Then Exit Select
                        PecaAtual = "fundo"
                        Me.ShowDialog()
                    End If
                Case "infgavetas"
                    Dim dlg As New FrmGaveta
                    ' Here the drawer dialog is opened with its front button hidden.
                    dlg.btnFrenteGV.Visible = False
                    dlg.ShowDialog()
                    gaveta = dlg.gv
                    If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Dispose(True)
                    End If
                    txtTipo.Text = "INF"
                    ' The drawer choice maps 1 to gaveta, 2 to cont_fre, 3 to lat_gavi and 4 to
                    ' tras_gav.
                    If gaveta = 1 Then
                        If LerPeca("gaveta", True) = False Then Exit Select
                        PecaAtual = "gaveta"
                        Me.ShowDialog()
                    ElseIf gaveta = 2 Then
                        If LerPeca("cont_fre", True) = False Then Exit Select
                        PecaAtual = "cont_fre"
                        Me.ShowDialog()
                    ElseIf gaveta = 3 Then
                        If LerPeca("lat_gavi", True) = False Then Exit Select
                        PecaAtual = "lat_gavi"
                        Me.ShowDialog()
                    ElseIf gaveta = 4 Then
                        If LerPeca("tras_gav", True) = False Then Exit Select
                        PecaAtual = "tras_gav"
                        Me.ShowDialog()
                    ElseIf dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Dispose(True)
                    End If
                Case "totgavetas"
                    Dim dlg As New FrmTipoGv
                    dlg.ShowDialog()
                    GvTipo = dlg.tgv
                    ' VisibFrm1 is set True just before it is tested, so this block always runs
                    ' and VisibFrm1 always ends False. A tgv of 0 sets TOT and 1 sets INT.
                    VisibFrm1 = True
                    If VisibFrm1 = True Then
                        If GvTipo = 0 Then
                            txtTipo.Text = "TOT"
                        ElseIf GvTipo = 1 Then
                            txtTipo.Text = "INT"
                        End If
                        VisibFrm1 = False
                    End If
                    Dim dlg1 As New FrmGaveta
                    ' The drawer front option is hidden only for the TOT variant (GvTipo 0). The
                    ' piece mapping that follows matches the infgavetas case.
                    If GvTipo = 0 Then dlg1.btnFrenteGV.Visible = False
                    dlg1.ShowDialog()
                    gaveta = dlg1.gv
                    If dlg1.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Dispose(True)
                    End If
                    If gaveta = 1 Then
                        If LerPeca("gaveta", True) = False Then Exit Select
                        PecaAtual = "gaveta"
                        Me.ShowDialog()
                    ElseIf gaveta = 2 Then
                        If LerPeca("cont_fre", True) = False Then Exit Select
                        PecaAtual = "cont_fre"
                        Me.ShowDialog()
                    ElseIf gaveta = 3 Then
                        If LerPeca("lat_gavi", True) = False Then Exit Select
                        PecaAtual = "lat_gavi"
                        Me.ShowDialog()
                    ElseIf gaveta = 4 Then
                        If LerPeca("tras_gav", True) = False Then Exit Select
                        PecaAtual = "tras_gav"
                        Me.ShowDialog()
                    End If
                Case "bases"
                    ' Only INF bases ask for a variant: tp 0 selects tampo and 1 selects espelho.
                    ' Any other type loads the piece code as read from the database.
                    If RTrim(LTrim(txtTipo.Text)) = "INF" Then
                        Dim dlg As New FrmTampo
                        dlg.ShowDialog()
                        Tpp = dlg.tp
                        If Tpp = 0 Then
                            If LerPeca("tampo", True) = False Then Exit Select
                            PecaAtual = "tampo"
                            Me.ShowDialog()
                        ElseIf Tpp = 1 Then
                            If LerPeca("espelho", True) = False Then Exit Select
                            PecaAtual = "espelho"
                            Me.ShowDialog()
                        End If
                    Else
                        If LerPeca(CodigoPeca, True) = False Then Exit Select
                        PecaAtual = CodigoPeca
                        Me.ShowDialog()
                    End If
                Case "fundo_gv"
                    ' For TOT, the bottom dialog's tfgv sets both FGvTipo and the displayed type
                    ' (0 gives TOT, 1 gives INT). Both choices then load fundo_gv, and VisibFrm1
                    ' takes the dialog's shfrm flag.
                    If RTrim(LTrim(txtTipo.Text)) = "TOT" Then
                        Dim dlg As New FrmTipoFundo
                        dlg.ShowDialog()
                        VisibFrm1 = dlg.shfrm
                        If dlg.tfgv = 0 Then
                            FGvTipo = 0
                            txtTipo.Text = "TOT"
                            If LerPeca("fundo_gv", True) = False Then Exit Select
                            PecaAtual = "fundo_gv"
                            Me.ShowDialog()
                        ElseIf dlg.tfgv = 1 Then
                            FGvTipo = 1
                            txtTipo.Text = "INT"
                            If LerPeca("fundo_gv", True) = False Then Exit Select
                            PecaAtual = "fundo_gv"
                            Me.ShowDialog()
                        End If
                    Else
                        If LerPeca(CodigoPeca, True) = False Then Exit Select
                        PecaAtual = CodigoPeca
                        Me.ShowDialog()
                    End If
                Case Else
                    ' Codes with no special case load the piece directly by its database code.
                    If LerPeca(CodigoPeca, True) = True Then
                        PecaAtual = CodigoPeca
                        Me.ShowDialog()
                    End If
            End Select
            ' Reached after the modal display has closed, or right away when no piece was shown.
            ' Errors from any branch are shown as a critical message instead of leaving Prepara.
            EditaMaterial.conexão.Close()
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
