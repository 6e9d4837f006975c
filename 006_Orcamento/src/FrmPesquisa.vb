' Lets the user pick a material from the Materiais table through a paged grid of 18 image buttons.
' Load reads the whole table once into ds2 and fills the brand combo. CarregarMats then filters
' those cached rows into ListaMate by the caller-supplied TipoMat and EspMat, the chosen brand and
' the search text. SelectPage draws one page of ListaMate onto btn1 to btn18. Changing the brand
' reloads at once, while typing restarts a one-second timer whose tick reloads. Clicking a button
' copies its Tag, the material code, into the public MatSelect.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.EditorInput
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class FrmPesquisa
    ''' <summary>
    ''' Material type codes set by the caller before the form loads; CarregarMats compares them
    ''' against column 4 of each Materiais row.
    ''' </summary>
    Public TipoMat() As Integer
    ''' <summary>
    ''' Result of the search: the code of the last clicked material button, or Nothing if no button
    ''' was clicked.
    ''' </summary>
    Public MatSelect As String
    ''' <summary>
    ''' Thickness compared with column 12 for types 0 and 1; the value 0 accepts any thickness.
    ''' </summary>
    Public EspMat As Single = 0
    ''' <summary>
    ''' After CarregarMats, QtdPages is at least 1, and the navigation buttons keep PageAtual
    ''' between 1 and QtdPages.
    ''' </summary>
    Dim QtdPages As Integer
    Dim PageAtual As Integer
    Dim uIndice As Integer = 0
    Dim Prss As Integer = 0
    Dim Percent As Integer = 0
    Dim ProgBar As Integer = 0
    ''' <summary>
    ''' Stays False until ds2 is filled, so the SelectedIndexChanged raised while PreencherMarcas
    ''' selects "SEM FILTRO" does not run CarregarMats before ds2 exists.
    ''' </summary>
    Dim flagSelect As Boolean = False
    Dim ds2 As DataSet 'Carrega todos os materiais para a Caixa de List
    ''' <summary>
    ''' Materials that passed the current filters, in table order; SelectPage reads them 18 at a
    ''' time.
    ''' </summary>
    Dim ListaMate As List(Of MatSearch)

    Private Sub frmPesquisa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The timer is started here as well as by typing, so one extra reload runs about a second
        ' after the form opens.
        Timer1.Enabled = True
        Timer1.Interval = 1000
        ClearBtns()
        PreencherMarcas("Marcas", CbFornecedor)
        ListaMate = New List(Of MatSearch)

        Dim strSQL As String = "Select * from Materiais"
        Dim sqlQuery As New SqlCommand(strSQL, conexão)
        Dim da As New SqlDataAdapter(sqlQuery) 'Cria uma instância do DataAdapter
        ds2 = New DataSet 'Cria uma instância do dataset
        ' The whole table is cached here; later filter changes work only on this copy and do not
        ' query the database again.
        Da.Fill(Ds2, "Materiais") 'Preenche o conjunto de dados com os materiais do banco
        flagSelect = True 'Liga a seleção da Combo BOX
        CarregarMats()
    End Sub

    Private Sub CarregarMats()
        ListaMate.Clear()
        Dim row As DataRow
        Dim Cont As Integer = 0

        ' Combo items are built as code-name, so the part before the first hyphen is the brand
        ' code, e.g. "12-Name" gives auxF = "12". "SEM FILTRO" has no hyphen and yields one part,
        ' which selects the no-brand-filter branch.
        Dim aux2() As String = CbFornecedor.Text.Split("-")
        Dim auxF As String = If(aux2.Count > 1, aux2(0), "SEM FILTRO")

        ' Callers must fill TipoMat, since with no entries the form closes itself.
        If TipoMat.Count <= 0 Then
            Me.Close()
        End If

        For Each row In Ds2.Tables("Materiais").Rows
            Dim TemTipoMat As Boolean = True
            Dim TemMarca As Boolean = True
            Dim TemFiltro As Boolean = True
            Dim TemEspessura = True

            For xx = 0 To TipoMat.GetUpperBound(0) - 1
                TemTipoMat = False
                If row(4).ToString = TipoMat(xx) Then
                    TemTipoMat = True
                    ' Types 0 and 1 also require a thickness match, and the next line accepts the
                    ' row only when row(12) equals EspMat, or EspMat is unset (0, as 007's door
                    ' editor leaves it). Other types ignore thickness.
                    If TipoMat(xx) = 0 Or TipoMat(xx) = 1 Then TemEspessura = False
                    Exit For
                End If
            Next

            If TemEspessura = False AndAlso (EspMat = 0 OrElse EspMat = row(12)) Then TemEspessura = True

            ' Compares the brand code with the trimmed column 3; an empty code also turns the
            ' brand filter off.
            If auxF <> "SEM FILTRO" And auxF <> "" Then
                TemMarca = False
                If auxF = Trim(row(3).ToString) Then
                    TemMarca = True
                End If
            End If

            ' The text search trims each cell and ignores case. It tests only the column positions
            ' named in the condition below, stops at the first match, and the loop ends once Cont
            ' reaches 18.
            If TxtFiltro.Text <> "" Then
                TemFiltro = False
                Cont = 0

                'Filtro por texto
                Do
                    If Cont = 0 Or Cont = 1 Or Cont = 4 Or Cont = 5 Or Cont = 16 Or Cont = 18 Then
                        If LCase(Trim(row(Cont).ToString)).Contains(LCase(TxtFiltro.Text)) Then
                            TemFiltro = True
                            Exit Do
                        End If
                    End If
                    Cont = Cont + 1
                    If Cont >= 18 Then Exit Do
                Loop
            End If

            'Verifica se o registro em questao esta de acordo com a pesquisa
            If TemMarca = True And TemTipoMat = True And TemFiltro = True And TemEspessura = True Then
                Dim Mate As New MatSearch
                Mate.Codigo = row(0).ToString
                Mate.Descicao = row(1).ToString
                Mate.Marca = row(3).ToString
                ' The image path is the filetex prefix joined to the file name stored in column
                ' 14.
                Mate.Imagem = filetex & row(14).ToString

                ListaMate.Add(Mate)
            End If
            Cont = 0

        Next
        ' Pages hold 18 entries each: 40 matches give 40/18 = 2.22, rounded up to 3 pages, with 4
        ' entries on the last page.
        QtdPages = Math.Ceiling(ListaMate.Count / 18)
        If QtdPages > 0 Then
            PageAtual = 1
            LbPaginas.Text = PageAtual & " de " & QtdPages
            SelectPage(PageAtual)
        Else
            QtdPages = 1
            PageAtual = 1
            LbPaginas.Text = PageAtual & " de " & QtdPages
            SelectPage(PageAtual)
        End If

    End Sub

    ''' <summary>
    ''' Fills btn1 upward with entries starting at index 18 * (Page - 1). Cont numbers the buttons 1
    ''' to 18, and the loop exits when Cont reaches 19 or the list ends. Buttons past the last entry
    ''' keep what ClearBtns left, so callers clear the grid first.
    ''' </summary>
    Private Sub SelectPage(Page As Integer)
        ' The grid is hidden and Pic1 shown while thumbnails load; both are switched back after
        ' the Try block, even when drawing throws.
        TableLayoutPanel1.Visible = False
        Pic1.Visible = True
        Try

            Dim Cont As Integer = 1
            Dim Indice As Integer = 0
            Dim Coord As New Rectangle(0, 0, 120, 120)
            If Page > 1 Then
                ' Page 3, for example, starts at index 36.
                Indice = 18 * (Page - 1)
                For x = Indice To ListaMate.Count - 1
                    ' Each 70x70 thumbnail is stretched by the Coord rectangle to fill the whole
                    ' 120x120 button bitmap.
                    Dim BtnImage As New Bitmap(120, 120)
                    If File.Exists(ListaMate(x).Imagem) Then
                        Dim LerImagem As Bitmap = Bitmap.FromFile(ListaMate(x).Imagem)
                        Dim miniImagem As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                        Dim Thumbnail As Image = LerImagem.GetThumbnailImage(70, 70, miniImagem, IntPtr.Zero)
                        System.Drawing.Graphics.FromImage(BtnImage).DrawImage(Thumbnail, Coord)
                    Else
                        Dim miniImagem As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                        Dim Thumbnail As Image = My.Resources.especial.GetThumbnailImage(70, 70, miniImagem, IntPtr.Zero)
                        System.Drawing.Graphics.FromImage(BtnImage).DrawImage(Thumbnail, Coord)
                    End If
                    SetRegistroBtn(Cont, ListaMate(x).Codigo, ListaMate(x).Descicao, BtnImage)
                    Cont = Cont + 1
                    ' DoEvents lets the form repaint between buttons, so other handlers such as
                    ' the timer tick may run before the page is finished.
                    Application.DoEvents()
                    If Cont = 19 Then Exit For
                Next
            Else
                For x = 0 To ListaMate.Count - 1
                    Dim BtnImage As New Bitmap(120, 120)
                    If File.Exists(ListaMate(x).Imagem) Then
                        Dim LerImagem As Bitmap = Bitmap.FromFile(ListaMate(x).Imagem)
                        Dim miniImagem As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                        Dim Thumbnail As Image = LerImagem.GetThumbnailImage(70, 70, miniImagem, IntPtr.Zero)
                        System.Drawing.Graphics.FromImage(BtnImage).DrawImage(Thumbnail, Coord)
                    Else
                        Dim miniImagem As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
                        Dim Thumbnail As Image = My.Resources.especial.GetThumbnailImage(70, 70, miniImagem, IntPtr.Zero)
                        System.Drawing.Graphics.FromImage(BtnImage).DrawImage(Thumbnail, Coord)
                    End If
                    SetRegistroBtn(Cont, ListaMate(x).Codigo, ListaMate(x).Descicao, BtnImage)
                    Cont = Cont + 1
                    Application.DoEvents()
                    If Cont = 19 Then Exit For
                Next
            End If

        Catch ex As Exception

        End Try
        TableLayoutPanel1.Visible = True
        Pic1.Visible = False
    End Sub

    ''' <summary>
    ''' GetThumbnailImage requires this abort delegate; returning False never asks it to stop.
    ''' </summary>
    Public Function ThumbnailCallback() As Boolean  
        Return False
    End Function

    ''' <summary>
    ''' Finds the button named "btn" plus index among the controls of TableLayoutPanel1. The code
    ''' goes in Tag for the click handlers, and the description becomes the caption. An index with
    ''' no matching button changes nothing.
    ''' </summary>
    Private Sub SetRegistroBtn(index As Integer, cod As String, desc As String, img As Image)
        For Each ctl As Control In TableLayoutPanel1.Controls 
            If TypeOf ctl Is Button Then
                Dim btn As Button = ctl
                If btn.Name = "btn" & index Then
                    btn.Text = desc
                    btn.Tag = cod
                    btn.Image = img
                    btn.Visible = True
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets every grid button to hidden, with no Tag or image, so a page with fewer than 18
    ''' entries shows only the buttons it fills.
    ''' </summary>
    Private Sub ClearBtns()
        For Each ctl As Control In TableLayoutPanel1.Controls
            If TypeOf ctl Is Button Then
                Dim btn As Button = ctl
                btn.Text = "..."
                btn.Tag = Nothing
                btn.Image = Nothing
                btn.Visible = False
            End If
        Next
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Paging reuses the current ListaMate; only the filters rebuild it.
        If PageAtual < QtdPages Then
            PageAtual += 1
            LbPaginas.Text = PageAtual & " de " & QtdPages
            ClearBtns()
            SelectPage(PageAtual)
        End If
    End Sub

    Private Sub btnPrevius_Click(sender As Object, e As EventArgs) Handles btnPrevius.Click
        If PageAtual > 1 Then
            PageAtual -= 1
            LbPaginas.Text = PageAtual & " de " & QtdPages
            ClearBtns()
            SelectPage(PageAtual)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub TxtFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtFiltro.KeyUp
        ' Each key release restarts the one-second countdown, so the list reloads only once typing
        ' pauses for a second.
        If flagSelect = True Then
            Timer1.Stop()
            Timer1.Start()
        End If
    End Sub

    Private Sub CbFornecedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbFornecedor.SelectedIndexChanged
        If flagSelect = True Then
            ClearBtns()
            CarregarMats()
        End If
    End Sub

    Private Sub PreencherMarcas(nometabela As String, cb As ComboBox) 'Preenche as combo com o banco
        cb.Items.Clear()
        ' Each row becomes a code-name item from columns 0 and 1, which CarregarMats later splits
        ' on the hyphen; "SEM FILTRO" is added first.
        Dim strSQL As String = "SELECT * FROM " & nometabela & ""
        Dim sqlQuery As New SqlCommand(strSQL, conexão)
        Dim sqlDapter As New SqlDataAdapter(sqlQuery)
        Dim ds As New DataSet
        sqlDapter.Fill(ds, nometabela)
        cb.Items.Add("SEM FILTRO")
        Dim row As DataRow
        For Each row In ds.Tables(nometabela).Rows
            cb.Items.Add(Trim(row(0).ToString) & "-" & Trim(row(1).ToString))
            Application.DoEvents()
        Next
        ' Selecting this item raises SelectedIndexChanged, which flagSelect holds back while the
        ' form is loading.
        cb.SelectedItem = "SEM FILTRO"
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        ' Each handler copies its own button's Tag. Tags are set only on buttons made visible, so
        ' a cleared button is hidden and cannot be clicked.
        MatSelect = btn1.Tag.ToString
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        MatSelect = btn2.Tag.ToString
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        MatSelect = btn3.Tag.ToString
    End Sub

    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        MatSelect = btn4.Tag.ToString
    End Sub

    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        MatSelect = btn5.Tag.ToString
    End Sub

    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        MatSelect = btn6.Tag.ToString
    End Sub

    Private Sub btn7_Click(sender As Object, e As EventArgs) Handles btn7.Click
        MatSelect = btn7.Tag.ToString
    End Sub

    Private Sub btn8_Click(sender As Object, e As EventArgs) Handles btn8.Click
        MatSelect = btn8.Tag.ToString
    End Sub

    Private Sub btn9_Click(sender As Object, e As EventArgs) Handles btn9.Click
        MatSelect = btn9.Tag.ToString
    End Sub

    Private Sub btn10_Click(sender As Object, e As EventArgs) Handles btn10.Click
        MatSelect = btn10.Tag.ToString
    End Sub

    Private Sub btn11_Click(sender As Object, e As EventArgs) Handles btn11.Click
        MatSelect = btn11.Tag.ToString
    End Sub

    Private Sub btn12_Click(sender As Object, e As EventArgs) Handles btn12.Click
        MatSelect = btn12.Tag.ToString
    End Sub

    Private Sub btn13_Click(sender As Object, e As EventArgs) Handles btn13.Click
        MatSelect = btn13.Tag.ToString
    End Sub

    Private Sub btn14_Click(sender As Object, e As EventArgs) Handles btn14.Click
        MatSelect = btn14.Tag.ToString
    End Sub

    Private Sub btn15_Click(sender As Object, e As EventArgs) Handles btn15.Click
        MatSelect = btn15.Tag.ToString
    End Sub

    Private Sub btn16_Click(sender As Object, e As EventArgs) Handles btn16.Click
        MatSelect = btn16.Tag.ToString
    End Sub

    Private Sub btn17_Click(sender As Object, e As EventArgs) Handles btn17.Click
        MatSelect = btn17.Tag.ToString
    End Sub

    Private Sub btn18_Click(sender As Object, e As EventArgs) Handles btn18.Click
        MatSelect = btn18.Tag.ToString
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping first makes each tick a one-shot until the next key release starts the timer
        ' again.
        Timer1.Stop()
        ClearBtns()
        CarregarMats()
    End Sub
End Class
