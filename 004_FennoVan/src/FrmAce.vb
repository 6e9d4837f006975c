' Lets the user browse three folder trees, each in its own tab and grid: DWG files in a folder
' beside the executable, DWG files in a folder inside the user's cloud-sync directory, and SKP
' models under the application folder. Each grid row holds an icon or thumbnail, the name, a size
' in KB and the full path. Label1, Label3 and Label6 hold the directory each grid currently shows,
' and the breadcrumb labels grow and shrink as folders are entered and left. Double-click, Enter
' and Button6 go down into a folder, and Enter and Button6 on a file hand it on and close the
' form; Button1, Button3 and Button4 go up one level. Long listings call Application.DoEvents, and
' the flags _Click and _Click2 let a newer navigation, or closing the form, stop a listing that is
' still running.
Imports System.IO
Imports System.IO.File


Public Class FrmAce

    ''' <summary>
    ''' Root of the cloud tab: a fixed subfolder of the sync folder under HOMEDRIVE plus HOMEPATH,
    ''' so it follows the signed-in user's profile; DirectorioWeb and ImgsWeb are built beneath it.
    ''' </summary>
    Public Nuvem As String = Environ("HOMEDRIVE") & Environ("HOMEPATH") & IO.Path.DirectorySeparatorChar & "ownCloud" & IO.Path.DirectorySeparatorChar & "CyneVexacessorios"
    ''' <summary>
    ''' The sync folder itself, one level above Nuvem. Ocultar hides and tidies it, and Verifica
    ''' tests the same path to decide whether to offer the client's installation.
    ''' </summary>
    Public NuvemB As String = Environ("HOMEDRIVE") & Environ("HOMEPATH") & "\ownCloud"
    ''' <summary>
    ''' The user's Links folder, where Ocultar deletes the sync client's shortcut.
    ''' </summary>
    Public IcoNuvem As String = Environ("HOMEDRIVE") & Environ("HOMEPATH") & "\Links"
    Public Diretorio As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Root of the local tab. Button1 compares Label1 against this exact string to decide whether
    ''' it is already at the top and should reload through AddListaLocal instead of going up.
    ''' </summary>
    Public Directorio As String = Diretorio & IO.Path.DirectorySeparatorChar & "Acessórios"
    ''' <summary>
    ''' Local thumbnails are looked up directly in the application folder as the file's name without
    ''' extension plus .jpg, whatever subfolder the DWG itself is in.
    ''' </summary>
    Public Imgs As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Root of the cloud tab's listing; Button3 compares Label3 against it exactly to detect the
    ''' top level.
    ''' </summary>
    Public DirectorioWeb As String = Nuvem & IO.Path.DirectorySeparatorChar & "Modelos"
    ''' <summary>
    ''' Folder searched for cloud thumbnails, matched by base name just like Imgs.
    ''' </summary>
    Public ImgsWeb As String = Nuvem & "\Imagens"


    ''' <summary>
    ''' Root of the SKP tab; Button4 compares Label6 against it to detect the top level.
    ''' </summary>
    Public skp As String = Diretorio & IO.Path.DirectorySeparatorChar & "iskp" & IO.Path.DirectorySeparatorChar & "skp"
    ''' <summary>
    ''' First place searched for an SKP model's thumbnail; AddListaSkp also falls back to a .jpg
    ''' beside the model.
    ''' </summary>
    Public skptx As String = Diretorio & "\iskp\jpg"

    Public NLB1 As String
    Public NLB2 As String
    Public NLB3 As String
    Public NLB4 As String
    Public LLB1 As String
    Public LLB2 As String
    Public LLB3 As String
    Public LLB4 As String

    Public d1 As Integer
    Public d2 As Integer
    Public d3 As Integer
    Public filedwg As String
    Public filejpg As String
    Public tfiledwg As Integer
    Public tfilejpg As Integer
    Public tx As String

    ''' <summary>
    ''' Incremented each time Button6 or Enter opens a folder; num counts local folders, num2 cloud
    ''' and SKP folders alike.
    ''' </summary>
    Dim num As Integer = 0
    Dim num2 As Integer = 0
    ''' <summary>
    ''' Breadcrumb separator appended before each folder name entered. The back buttons cut the
    ''' breadcrumb at its last occurrence, so a folder name that itself contained this sequence
    ''' would be cut inside that name.
    ''' </summary>
    Dim seta As String = " >> "

    ''' <summary>
    ''' Cancellation flags for the listing loops. _Click belongs to the back buttons, _Click2 to
    ''' going down (double-click, Enter, Button6) and to Pesquisa. Each starter sets its own flag
    ''' True and the other False; the loops test their flag after DoEvents, so a handler that runs
    ''' in the meantime and clears it ends the older loop at its next check. Each handler clears its
    ''' own flag when it finishes normally.
    ''' </summary>
    Dim _Click As Boolean
    Dim _Click2 As Boolean

    ''' <summary>
    ''' Sets the header icon and breadcrumb visibility for whichever tab is selected when the form
    ''' opens (0 local, 1 cloud, 2 SKP) and clears that grid's selection; the grids themselves are
    ''' filled by the AddLista methods.
    ''' </summary>
    Private Sub FrmAce_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim tab = TabControl1.SelectedIndex

        ' Listing starts at a root, so there is no level to go back to yet.
        Button1.Enabled = False

        ' Hiding these labels only affects display: the Text of Label1, Label3 and Label6 still
        ' carries the current directory that navigation and search read.
        Label1.Visible = False
        Label2.Visible = False
        Label3.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label6.Visible = False
        Label7.Visible = False

        lbCategoria2.Visible = False
        lbCategoria1.Visible = False

        Pic2.Visible = False

        lbpesq.Visible = False

        ' Cloud tab: cloud icon, second breadcrumb shown, plus the check that the sync folder
        ' exists.
        If tab = 1 Then     '' Nuvem
            PictureBox3.Image = My.Resources.icone_cloud
            PictureBox3.Update()

            Verifica()

            lbCategoria2.Visible = True
            lbCategoria1.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView2.ClearSelection()

        ElseIf tab = 0 Then     '' Local
            PictureBox3.Image = My.Resources.HardDriveIconX
            PictureBox3.Update()

            lbCategoria1.Visible = True
            lbCategoria2.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView1.ClearSelection()

        ElseIf tab = 2 Then    '' Sketchup
            ' SKP tab: neither breadcrumb is shown, since SKP navigation keeps no breadcrumb.
            PictureBox3.Image = My.Resources.sketchup
            PictureBox3.Update()

            lbCategoria1.Visible = False
            lbCategoria2.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView3.ClearSelection()
        End If

        ' Both calls run whatever tab is selected, so the sync-folder check and the tidying of
        ' that folder happen even when the local tab is shown.
        Verifica()
        Ocultar()

    End Sub


    ''' <summary>
    ''' Fills the local grid with the root folder: every subfolder first with its recursive size,
    ''' then only .dwg files, each with its thumbnail from Imgs or an empty image cell when none
    ''' exists. Label1 is reset to the root, which is what makes the next Button1 press reload
    ''' instead of going up.
    ''' </summary>
    Public Sub AddListaLocal()
        Pic2.Visible = True
        Label1.Text = Directorio
        Label2.Text = Imgs

        Button1.Enabled = False

        ' When the root is missing, the grid keeps whatever rows it had and only the spinner is
        ' hidden.
        If Directory.Exists(Directorio) Then
            DataGridView1.Rows.Clear()
            Try
                Dim tam = ""
                Dim tamd = ""
                Dim dir As New DirectoryInfo(Directorio)
                Dim Subs As DirectoryInfo
                Dim Files As FileInfo
                Dim Iconfolder As Bitmap = My.Resources.folder
                Dim Iconfile As Bitmap = My.Resources.file_icon


                For Each Subs In dir.GetDirectories
                    ' PegaTamanhoPasta returns bytes; dividing by 1024 gives a Double that CInt
                    ' rounds to the nearest whole number with ties to even: 1536 bytes gives 1.5
                    ' and 2KB, 2560 bytes gives 2.5 and 2KB, 500 bytes gives 0KB.
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    DataGridView1.Rows.Add(Iconfolder, Subs.Name, tam, Subs.FullName)
                Next

                For Each Files In dir.GetFiles
                    If LCase(Files.Extension) = ".dwg" Then
                        Dim IconfiledwgX As Bitmap = Nothing
                        ' The thumbnail name drops everything from the last dot, so Mesa.v2.dwg is
                        ' matched with Mesa.v2.jpg in Imgs; backslashes are turned into forward
                        ' slashes before the image is loaded.
                        If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            IconfiledwgX = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        tamd = CInt(Files.Length / 1024) & "KB"
                        DataGridView1.Rows.Add(IconfiledwgX, Files.Name, tamd, Files.FullName)
                    End If
                Next

                ' Leaving here skips the trailing line, so the spinner is hidden exactly once on
                ' every path.
                Pic2.Visible = False
                Exit Sub

            Catch ex As Exception
                If IsNothing(ex) Then
                End If
            End Try
        End If
        Pic2.Visible = False
    End Sub

    ''' <summary>
    ''' Same listing as AddListaLocal, over DirectorioWeb with thumbnails from ImgsWeb. It differs
    ''' in reporting failures with a message box and in showing a centred no-access label when the
    ''' cloud folder is missing.
    ''' </summary>
    Public Sub AddListaNuvem()

        Pic2.Visible = True

        Label3.Text = DirectorioWeb
        Label4.Text = ImgsWeb

        If Directory.Exists(DirectorioWeb) Then
            DataGridView2.Rows.Clear()
            Try
                Dim tam = ""
                Dim tamd = ""
                Dim dirb As New DirectoryInfo(DirectorioWeb)
                Dim Subsb As DirectoryInfo
                Dim Filesb As FileInfo
                Dim Iconbfolder As Bitmap = My.Resources.folder
                Dim Iconbfile As Bitmap = My.Resources.file_icon
                ' Folder and DWG icons loaded here are not used in this listing; files without a
                ' thumbnail get an empty image cell.
                Dim Iconbfiledwg As Bitmap = My.Resources.icondwg

                For Each Subsb In dirb.GetDirectories
                    tam = CInt(PegaTamanhoPasta(Subsb.FullName) / 1024) & "KB"
                    DataGridView2.Rows.Add(Iconbfolder, Subsb.Name, tam, Subsb.FullName)
                Next

                For Each Filesb In dirb.GetFiles
                    If LCase(Filesb.Extension) = ".dwg" Then
                        Dim ImgICO As Bitmap = Nothing
                        If Exists(ImgsWeb & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg") Then
                            ImgICO = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        tamd = CInt(Filesb.Length / 1024) & "KB"
                        DataGridView2.Rows.Add(ImgICO, Filesb.Name, tamd, Filesb.FullName)
                    End If
                Next

                Pic2.Visible = False
                Exit Sub

            Catch ex As Exception
                ' Every failure while reading the cloud folder, whatever its cause, is reported as
                ' restricted access.
                MsgBox("O acesso aos modelos em nuvem está atualmente restrito. Entre em contato com a CyneVex.")
            End Try

        Else
            Label5.Visible = True
            Label5.Text = "Sem acesso a nuvem!"
            ' Centres the label over the grid: a 600-pixel grid and a 120-pixel label give Left =
            ' 300 - 60 = 240.
            Label5.Left = DataGridView2.Width / 2 - Label5.Width / 2

        End If

        Pic2.Visible = False
    End Sub

    ''' <summary>
    ''' Lists the SKP root: subfolders with their recursive sizes, then only .skp files. Each model
    ''' gets a thumbnail from skptx, or else a .jpg beside the model, or else the generic SKP icon.
    ''' </summary>
    Public Sub AddListaSkp()

        Pic2.Visible = True

        Label6.Text = skp
        If IO.Directory.Exists(skp) Then
            DataGridView3.Rows.Clear()
            Try
                Dim tam = ""
                Dim tamd = ""
                Dim dirb As New DirectoryInfo(skp)
                Dim Subsb As DirectoryInfo
                Dim Filesb As FileInfo
                Dim Iconbfolder As Bitmap = My.Resources.folder
                Dim Iconbfile As Bitmap = My.Resources.file_icon
                Dim Iconbfiledwg As Bitmap = My.Resources.icondwg

                For Each Subsb In dirb.GetDirectories
                    tam = CInt(PegaTamanhoPasta(Subsb.FullName) / 1024) & "KB"
                    DataGridView3.Rows.Add(Iconbfolder, Subsb.Name, tam, Subsb.FullName)
                Next

                For Each Filesb In dirb.GetFiles
                    If LCase(Filesb.Extension) = ".skp" Then
                        ' Starts from the generic icon so that a model with no thumbnail anywhere
                        ' still shows one.
                        Dim ImgICO As Bitmap = My.Resources.sketchup
                        If Exists(skptx & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg") Then
                            ImgICO = Image.FromFile(Strings.Replace(skptx & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        ElseIf Exists(Filesb.FullName.Substring(0, Filesb.FullName.LastIndexOf(".")) & ".jpg") Then
                            ImgICO = Image.FromFile(Strings.Replace(Filesb.FullName.Substring(0, Filesb.FullName.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        tamd = CInt(Filesb.Length / 1024) & "KB"
                        DataGridView3.Rows.Add(ImgICO, Filesb.Name, tamd, Filesb.FullName)
                    End If
                Next

                Pic2.Visible = False
                Exit Sub

            Catch ex As Exception
                ' Any failure while listing, not only a missing folder, produces this message.
                MsgBox("Não há pasta dos arquivos SKP. Entre em contato com a CyneVex.")
            End Try

        Else
            ' The folder is missing: a centred label replaces the listing, computed the same way
            ' as Label5 over the cloud grid.
            Label7.Visible = True
            Label7.Text = "Não há pasta dos arquivos SKP!"
            Label7.Left = DataGridView3.Width / 2 - Label7.Width / 2
        End If
        Pic2.Visible = False
    End Sub

    ''' <summary>
    ''' Close button for the form.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Clearing both flags makes any listing loop still running from an earlier handler stop at
        ' its next check.
        _Click = False
        _Click2 = False

        Try
            ' Errors raised while disposing or closing are ignored.
            Me.Dispose(True)
            Me.Close()
        Catch ex As Exception
            If IsNothing(ex) Then
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the total size in bytes of every file under Caminho, at any depth.
    ''' </summary>
    Public Function PegaTamanhoPasta(ByVal Caminho As String) As Long

        Dim dirSize As Long = 0

        ' Subfolders are summed first by recursion, then the folder's own files: a folder with
        ' 2,048 bytes of files and one subfolder holding 1,024 bytes gives 3,072. Exceptions from
        ' unreadable entries are not caught here and reach the caller's Try.
        For Each folder As String In Directory.GetDirectories(Caminho)

            dirSize = dirSize + PegaTamanhoPasta(folder)
        Next

        For Each arquivo As String In Directory.GetFiles(Caminho)
            Dim infoArq As New FileInfo(arquivo)
            dirSize = dirSize + infoArq.Length
        Next

        Return dirSize

    End Function

    ''' <summary>
    ''' Shows a preview in PictureBox1 for the row that became current in the local grid. Errors are
    ''' shown in a message box here, while the cloud and SKP versions ignore them.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged() Handles DataGridView1.SelectionChanged
        Try

            Dim y = DataGridView1.CurrentRow.Index
            Dim nomeArq As String = DataGridView1.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView1.Rows(y).Cells(3).Value

            '''' ICON IMAGE
            Dim dirimg As New DirectoryInfo(Imgs)
            Dim Icones As Bitmap = My.Resources.Pastadearquivos
            Dim Icones2 As Bitmap = My.Resources.AttentionSZ

            ' File.Exists is False for a directory, so folder rows take the Else branch. That
            ' branch also keeps the Substring below from running on folder names, which may have
            ' no dot.
            If Exists(dir) Then
                ' When a file has no thumbnail, the previous preview stays in place.
                If Exists(Imgs & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg") Then
                    PictureBox1.Image = Image.FromFile(Strings.Replace(Imgs & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg", "\", "/"))
                End If
            Else
                PictureBox1.Image = Icones
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Preview for the cloud grid, with thumbnails taken from ImgsWeb.
    ''' </summary>
    Private Sub DataGridView2_SelectionChanged() Handles DataGridView2.SelectionChanged
        Try

            Dim y = DataGridView2.CurrentRow.Index
            Dim nomeArq As String = DataGridView2.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView2.Rows(y).Cells(3).Value

            '''' ICON IMAGE WEB
            Dim dirimgb As New DirectoryInfo(ImgsWeb)
            Dim Icones As Bitmap = My.Resources.Pastadearquivos
            Dim Icones2 As Bitmap = My.Resources.AttentionSZ

            If Exists(dir) Then
                If Exists(ImgsWeb & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg") Then
                    PictureBox1.Image = Image.FromFile(Strings.Replace(ImgsWeb & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg", "\", "/"))
                End If
            Else
                PictureBox1.Image = Icones
            End If
        Catch ex As Exception
            If IsNothing(ex) Then
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Preview for the SKP grid.
    ''' </summary>
    Private Sub DataGridView3_SelectionChanged() Handles DataGridView3.SelectionChanged
        Try

            Dim y = DataGridView3.CurrentRow.Index
            Dim nomeArq As String = DataGridView3.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView3.Rows(y).Cells(3).Value

            '''' ICON IMAGE WEB
            Dim dirimgb As New DirectoryInfo(skp)
            Dim Icones As Bitmap = My.Resources.Pastadearquivos
            Dim Icones2 As Bitmap = My.Resources.AttentionSZ

            ' Only skptx is searched here, not the model's own folder, which AddListaSkp also
            ' checks.
            If Exists(dir) Then
                If Exists(skptx & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg") Then
                    PictureBox1.Image = Image.FromFile(Strings.Replace(skptx & "\" & nomeArq.Substring(0, nomeArq.LastIndexOf(".")) & ".jpg", "\", "/"))
                End If
            Else
                PictureBox1.Image = Icones
            End If
        Catch ex As Exception
            If IsNothing(ex) Then
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Goes down into the double-clicked folder in the local grid: appends its name to the
    ''' breadcrumb, stores its path in Label1 and lists it again. Double-clicking a file row lists
    ''' nothing; files are chosen through Button6 or Enter.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick() Handles DataGridView1.CellContentDoubleClick

        ' Net effect: this listing owns _Click2, and a back-button listing in progress is told to
        ' stop.
        _Click2 = False
        _Click2 = True
        _Click = False

        ' Repaints the form before the slow listing starts.
        Me.Update()

        Pic2.Visible = True
        ' Once inside a subfolder there is a level to go back to.
        Button1.Enabled = True

        Dim y = DataGridView1.CurrentRow.Index
        Dim nomeArq As String = DataGridView1.Rows(y).Cells(1).Value
        Dim dir As String = DataGridView1.Rows(y).Cells(3).Value

        ''' REMEMBER PATH

        Dim dirremember As String

        Dim Icones As Bitmap = My.Resources.folder
        Dim Iconfile As Bitmap = My.Resources.file_icon
        Dim Iconfiledwg As Bitmap = My.Resources.icondwg

        ' Only directories are opened; for a file row the method just hides the spinner.
        If Directory.Exists(dir) Then
            dirremember = dir
            lbCategoria1.Text = lbCategoria1.Text & seta & nomeArq
            lbCategoria1.Update()
            Label1.Text = dirremember
            Label1.Update()

            Dim tam = ""
            Dim tamd = ""
            ' The listing reads its path back from Label1, which holds the path just stored.
            Dim dir2 As New DirectoryInfo(Label1.Text)
            Dim Subs As DirectoryInfo
            Dim Files As FileInfo

            DataGridView1.Rows.Clear()

            Try
                For Each Subs In dir2.GetDirectories
                    ' DoEvents lets clicks and key presses run between rows. The flag test that
                    ' follows the size calculation stops this loop if one of them started another
                    ' listing or closed the form.
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    If _Click2 = False Then Exit Sub
                    DataGridView1.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                Next
                For Each Files In dir2.GetFiles
                    Application.DoEvents()
                    If LCase(Files.Extension) = ".dwg" Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        ' Iconfiledwg is reused across rows: it starts as the generic DWG icon and
                        ' is replaced whenever a thumbnail is found.
                        If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        If _Click2 = False Then Exit Sub
                        DataGridView1.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                    End If
                Next
            Catch ex As Exception
                If IsNothing(ex) Then
                End If
            End Try


        End If
        ' Reached when the loops finish or fail; an early Exit Sub leaves the flag and the spinner
        ' to the handler that cancelled it.
        Pic2.Visible = False
        _Click2 = False
    End Sub

    ''' <summary>
    ''' Cloud version of the double-click: updates lbCategoria2 and Label3, enables Button3 and
    ''' takes thumbnails from ImgsWeb.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick() Handles DataGridView2.CellContentDoubleClick

        _Click2 = False
        _Click2 = True
        _Click = False

        Me.Update()

        Pic2.Visible = True
        Button3.Enabled = True

        Dim y = DataGridView2.CurrentRow.Index
        Dim nomeArq As String = DataGridView2.Rows(y).Cells(1).Value
        Dim dir As String = DataGridView2.Rows(y).Cells(3).Value

        ''' REMEMBER PATH

        Dim dirremember As String

        Dim Icones As Bitmap = My.Resources.folder
        Dim Iconfile As Bitmap = My.Resources.file_icon
        Dim Iconfiledwg As Bitmap = My.Resources.icondwg

        If Directory.Exists(dir) Then
            dirremember = dir
            lbCategoria2.Text = lbCategoria2.Text & seta & nomeArq
            lbCategoria2.Update()
            Label3.Text = dirremember
            Label3.Update()

            Dim tam = ""
            Dim tamd = ""
            Dim dirb2 As New DirectoryInfo(Label3.Text)
            Dim Subsb As DirectoryInfo
            Dim Filesb As FileInfo

            DataGridView2.Rows.Clear()
            Try
                For Each Subsb In dirb2.GetDirectories
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subsb.FullName) / 1024) & "KB"
                    If _Click2 = False Then Exit Sub
                    DataGridView2.Rows.Add(Icones, Subsb.Name, tam, Subsb.FullName)
                Next
                For Each Filesb In dirb2.GetFiles
                    Application.DoEvents()
                    If LCase(Filesb.Extension) = ".dwg" Then
                        tamd = CInt(Filesb.Length / 1024) & "KB"

                        If Exists(ImgsWeb & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If

                        If _Click2 = False Then Exit Sub
                        DataGridView2.Rows.Add(Iconfiledwg, Filesb.Name, tamd, Filesb.FullName)

                    End If
                Next
            Catch ex As Exception
                If IsNothing(ex) Then
                End If
            End Try
        End If
        Pic2.Visible = False
        _Click2 = False
    End Sub

    ''' <summary>
    ''' SKP version of the double-click: it stores the path in Label6 and keeps no breadcrumb, lists
    ''' .skp files and takes thumbnails only from skptx.
    ''' </summary>
    Private Sub DataGridView3_CellDoubleClick() Handles DataGridView3.CellContentDoubleClick

        _Click2 = False
        _Click2 = True
        _Click = False

        Me.Update()

        Pic2.Visible = True
        Button4.Enabled = True

        Dim y = DataGridView3.CurrentRow.Index
        Dim nomeArq As String = DataGridView3.Rows(y).Cells(1).Value
        Dim dir As String = DataGridView3.Rows(y).Cells(3).Value

        ''' REMEMBER PATH

        Dim dirremember As String

        Dim Icones As Bitmap = My.Resources.folder
        Dim Iconfile As Bitmap = My.Resources.file_icon
        Dim Iconfiledwg As Bitmap = My.Resources.icondwg

        If Directory.Exists(dir) Then
            dirremember = dir
            Label6.Text = dirremember
            Label6.Update()
            Dim tam = ""
            Dim tamd = ""
            Dim dirb2 As New DirectoryInfo(Label6.Text)
            Dim Subsb As DirectoryInfo
            Dim Filesb As FileInfo

            DataGridView3.Rows.Clear()
            Try
                For Each Subsb In dirb2.GetDirectories
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subsb.FullName) / 1024) & "KB"
                    If _Click2 = False Then Exit Sub
                    DataGridView3.Rows.Add(Icones, Subsb.Name, tam, Subsb.FullName)
                Next
                For Each Filesb In dirb2.GetFiles
                    Application.DoEvents()
                    If LCase(Filesb.Extension) = ".skp" Then
                        tamd = CInt(Filesb.Length / 1024) & "KB"
                        If Exists(skptx & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(skptx & "\" & Filesb.Name.Substring(0, Filesb.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        If _Click2 = False Then Exit Sub
                        DataGridView3.Rows.Add(Iconfiledwg, Filesb.Name, tamd, Filesb.FullName)
                    End If
                Next
            Catch ex As Exception
                If IsNothing(ex) Then
                End If
            End Try
        End If
        Pic2.Visible = False
        _Click2 = False
    End Sub

    ''' <summary>
    ''' Goes up one level in the local tab, or reloads the root when already there.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Net effect: this listing owns _Click, and any downward listing still running is told to
        ' stop.
        _Click = False
        _Click = True
        _Click2 = False

        Pic2.Visible = True

        Me.Update()

        Dim dirremember = Label1.Text
        Dim part = lbCategoria1.Text

        ' Exact string comparison: at the root the grid is rebuilt by AddListaLocal and the button
        ' disabled; anywhere deeper the last path segment and the last breadcrumb segment are cut.
        If dirremember <> Directorio Then

            Pic2.Visible = True

            ' Example: Label1 set to the root plus \Mesas\Redondas becomes the root plus \Mesas,
            ' and a breadcrumb ending in ' >> Mesas >> Redondas' loses its last ' >> Redondas'.
            dirremember = dirremember.Substring(0, dirremember.LastIndexOf(IO.Path.DirectorySeparatorChar))
            part = part.Substring(0, part.LastIndexOf(seta))

            Label1.Text = dirremember
            lbCategoria1.Text = part
            Label1.Update()

            Dim tam = ""
            Dim tamd = ""
            Dim dir2 As New DirectoryInfo(dirremember)
            Dim Subs As DirectoryInfo
            Dim Files As FileInfo
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg
            Dim Iconfile As Bitmap = My.Resources.file_icon

            DataGridView1.Rows.Clear()
            DataGridView1.ClearSelection()

            Try

                For Each Subs In dir2.GetDirectories
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    ' A downward listing started during DoEvents clears _Click and ends this loop
                    ' here.
                    If _Click = False Then Exit Sub
                    DataGridView1.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                Next

                For Each Files In dir2.GetFiles
                    Application.DoEvents()
                    If LCase(Files.Extension) = ".dwg" Then
                        tamd = CInt(Files.Length / 1024) & "KB"

                        If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If

                        If _Click = False Then Exit Sub
                        DataGridView1.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                    End If
                Next

            Catch ex As Exception
                ' Unlike the downward listings, failures here are shown to the user.
                MsgBox(ex.Message)

            End Try

            ' Cleared again after filling, since adding rows can make a row current.
            DataGridView1.ClearSelection()
        Else
            AddListaLocal()
            Button1.Enabled = False
        End If

        Pic2.Visible = False
        _Click = False
    End Sub

    ''' <summary>
    ''' Cloud version of going up, comparing Label3 with DirectorioWeb and cutting lbCategoria2; at
    ''' the root it reloads through AddListaNuvem.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Click = False
        _Click = True
        _Click2 = False

        Pic2.Visible = True

        Me.Update()

        Dim dirremember = Label3.Text
        Dim part = lbCategoria2.Text
        If dirremember <> DirectorioWeb Then
            Pic2.Visible = True
            dirremember = dirremember.Substring(0, dirremember.LastIndexOf(IO.Path.DirectorySeparatorChar))
            part = part.Substring(0, part.LastIndexOf(seta))

            Label3.Text = dirremember
            lbCategoria2.Text = part
            Label3.Update()

            Dim tam = ""
            Dim tamd = ""
            Dim dir2 As New DirectoryInfo(dirremember)
            Dim Subs As DirectoryInfo
            Dim Files As FileInfo
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.icondwg
            Dim Iconfiledwg As Bitmap = My.Resources.file_icon

            DataGridView2.Rows.Clear()
            DataGridView2.ClearSelection()
            Try
                For Each Subs In dir2.GetDirectories
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    If _Click = False Then Exit Sub
                    DataGridView2.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                Next

                For Each Files In dir2.GetFiles
                    Application.DoEvents()
                    If LCase(Files.Extension) = ".dwg" Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        If Exists(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            ' The icon variable is reused across rows, starting from the generic
                            ' DWG icon assigned above.
                            Iconfile = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        If _Click = False Then Exit Sub
                        DataGridView2.Rows.Add(Iconfile, Files.Name, tamd, Files.FullName)
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            DataGridView2.ClearSelection()
        Else
            AddListaNuvem()
            Button3.Enabled = False
        End If
        Pic2.Visible = False
        _Click = False
    End Sub

    ''' <summary>
    ''' SKP version of going up: only Label6 is cut, since this tab keeps no breadcrumb; at the root
    ''' AddListaSkp reloads it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        _Click = False
        _Click = True
        _Click2 = False

        Pic2.Visible = True

        Me.Update()

        Dim dirremember = Label6.Text
        If dirremember <> skp Then
            Pic2.Visible = True
            dirremember = dirremember.Substring(0, dirremember.LastIndexOf(IO.Path.DirectorySeparatorChar))
            Label6.Text = dirremember
            Label6.Update()

            Dim tam = ""
            Dim tamd = ""
            Dim dir2 As New DirectoryInfo(dirremember)
            Dim Subs As DirectoryInfo
            Dim Files As FileInfo
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg
            Dim Iconfile As Bitmap = My.Resources.file_icon

            DataGridView3.Rows.Clear()
            DataGridView3.ClearSelection()
            Try
                For Each Subs In dir2.GetDirectories
                    Application.DoEvents()
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    If _Click = False Then Exit Sub
                    DataGridView3.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                Next

                For Each Files In dir2.GetFiles
                    Application.DoEvents()
                    If LCase(Files.Extension) = ".skp" Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        If Exists(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        If _Click = False Then Exit Sub
                        DataGridView3.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            DataGridView3.ClearSelection()
        Else
            AddListaSkp()
            Button4.Enabled = False
        End If

        Pic2.Visible = False
        _Click = False
    End Sub

    ''' <summary>
    ''' Runs as the user switches tabs. It first shows the warning labels for a missing cloud or SKP
    ''' folder, then sets the header icon, breadcrumb visibility and Button6 for the index read from
    ''' TabControl1.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As EventArgs) Handles TabControl1.Selecting
        Dim tab = TabControl1.SelectedIndex

        If Not Directory.Exists(DirectorioWeb) Then
            Label5.Visible = True
            Label5.Text = "Sem acesso a nuvem!"
            Label5.Left = DataGridView2.Width / 2 - Label5.Width / 2
        End If

        If Not IO.Directory.Exists(skp) Then
            Label7.Visible = True
            Label7.Text = "Não há pasta dos arquivos SKP!"
            Label7.Left = DataGridView3.Width / 2 - Label7.Width / 2
        End If

        If tab = 1 Then     '' Nuvem
            Button6.Visible = True
            PictureBox3.Image = My.Resources.icone_cloud
            PictureBox3.Update()

            Verifica()

            lbCategoria2.Visible = True
            lbCategoria1.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()
            DataGridView2.ClearSelection()

        ElseIf tab = 0 Then     '' Local
            Button6.Visible = True
            PictureBox3.Image = My.Resources.HardDriveIconX
            PictureBox3.Update()

            lbCategoria1.Visible = True
            lbCategoria2.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView1.ClearSelection()
        ElseIf tab = 2 Then
            Button6.Visible = True
            PictureBox3.Image = My.Resources.sketchup
            PictureBox3.Update()

            lbCategoria1.Visible = False
            lbCategoria2.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView3.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Acts on the current row of the selected tab's grid: a folder is opened and listed as a
    ''' double-click would, while an existing file is handed on and the form closed. For the local
    ''' and cloud tabs the file's full path and name go to Class1.EscreveVar under the keys
    ''' diracessorio and acessorio; for SKP the path goes to Class1.InsertSkp.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Pic2.Visible = True

        Me.Update()

        ' Net effect: this handler owns _Click2 and tells any back-button listing to stop.
        _Click2 = False
        _Click2 = True
        _Click = False
        Dim tab = TabControl1.SelectedIndex


        '''Acessórios
        If tab = 0 Then
            Dim y = DataGridView1.CurrentRow.Index
            Dim nomeArq As String = DataGridView1.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView1.Rows(y).Cells(3).Value
            Dim dirremember = Directorio
            Dim amp = Imgs
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg

            ' A folder row: list it in place and extend the breadcrumb, exactly as a double-click
            ' does.
            If Directory.Exists(dir) Then
                Pic2.Visible = True
                Button1.Enabled = True
                num = num + 1
                dirremember = dir
                lbCategoria1.Text = lbCategoria1.Text & seta & nomeArq
                lbCategoria1.Update()
                Label1.Text = dirremember
                Label1.Update()

                Dim dir2 As New DirectoryInfo(Label1.Text)
                Dim Subs As DirectoryInfo

                DataGridView1.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView1.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()
                        If LCase(Files.Extension) = ".dwg" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView1.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next
                Catch ex As Exception
                    If IsNothing(ex) Then

                    End If
                End Try

            ElseIf Exists(dir) Then
                ' A file row was chosen: the button gets DialogResult OK, the path and name are
                ' recorded, and the form closes. A row whose path no longer exists on disk leads
                ' to no action.
                Button6.DialogResult = DialogResult.OK
                Class1.EscreveVar("diracessorio", dir)
                Class1.EscreveVar("acessorio", nomeArq)
                Me.Close()
            End If
            Pic2.Visible = False
        End If

        '''' NUVEM
        If tab = 1 Then
            Dim y = DataGridView2.CurrentRow.Index
            Dim nomeArq As String = DataGridView2.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView2.Rows(y).Cells(3).Value
            Dim dirremember = DirectorioWeb
            Dim amp = ImgsWeb
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg

            If Directory.Exists(dir) Then
                ' Cloud tab: same folder-or-file choice, using Label3, lbCategoria2 and ImgsWeb
                ' thumbnails.
                Pic2.Visible = True
                Button3.Enabled = True
                num2 = num2 + 1
                dirremember = dir
                lbCategoria2.Text = lbCategoria2.Text & seta & nomeArq
                lbCategoria2.Update()
                Label3.Text = dirremember
                Label3.Update()

                Dim dir2 As New DirectoryInfo(Label3.Text)
                Dim Subs As DirectoryInfo

                DataGridView2.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView2.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()


                        If LCase(Files.Extension) = ".dwg" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView2.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next

                Catch ex As Exception
                    If IsNothing(ex) Then
                    End If
                End Try
            ElseIf Exists(dir) Then
                Button6.DialogResult = DialogResult.OK
                Class1.EscreveVar("diracessorio", dir)
                Class1.EscreveVar("acessorio", nomeArq)
                Me.Close()

            End If
            Pic2.Visible = False
        End If

        '''' SKP
        If tab = 2 Then
            Dim y = DataGridView3.CurrentRow.Index
            Dim nomeArq As String = DataGridView3.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView3.Rows(y).Cells(3).Value
            Dim dirremember = skp
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg
            ' SKP tab: folders are listed in place and Label6 is updated with no breadcrumb.
            If Directory.Exists(dir) Then
                Pic2.Visible = True
                Button4.Enabled = True
                num2 = num2 + 1
                dirremember = dir
                Label6.Text = dirremember
                Label6.Update()
                Dim dir2 As New DirectoryInfo(Label6.Text)
                Dim Subs As DirectoryInfo
                DataGridView3.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView3.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()
                        If LCase(Files.Extension) = ".skp" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView3.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next

                Catch ex As Exception
                    If IsNothing(ex) Then
                    End If
                End Try
            ElseIf Exists(dir) Then
                Button6.DialogResult = DialogResult.OK
                ' For a model file the full path goes to Class1.InsertSkp instead of being
                ' recorded as two values.
                Class1.InsertSkp(dir)
                Me.Close()
            End If
            Pic2.Visible = False
        End If
        ' Clears the flag for all three tab branches once the chosen branch has finished.
        _Click2 = False
        Pic2.Visible = False
    End Sub

    ''' <summary>
    ''' Runs whenever the form is shown or hidden: refreshes the missing-folder warnings and sets
    ''' the tab-dependent controls, as tab switching does.
    ''' </summary>
    Private Sub Form1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Not Directory.Exists(DirectorioWeb) Then
            Label5.Visible = True
            Label5.Text = "Sem acesso a nuvem!"
            Label5.Left = DataGridView2.Width / 2 - Label5.Width / 2
        End If

        If Not IO.Directory.Exists(skp) Then
            Label7.Visible = True
            Label7.Text = "Não há pasta dos arquivos SKP!"
            Label7.Left = DataGridView3.Width / 2 - Label7.Width / 2

        End If

        Dim tab = TabControl1.SelectedIndex

        If tab = 1 Then     '' Nuvem
            PictureBox3.Image = My.Resources.icone_cloud
            PictureBox3.Update()
            Verifica()
            lbCategoria2.Visible = True
            lbCategoria1.Visible = False
            btnImport.Visible = False
            lbCategoria1.Update()
            lbCategoria2.Update()

            DataGridView2.ClearSelection()

        ElseIf tab = 0 Then     '' Local
            PictureBox3.Image = My.Resources.HardDriveIconX
            PictureBox3.Update()
            lbCategoria1.Visible = True
            lbCategoria2.Visible = False
            btnImport.Visible = False

            lbCategoria1.Update()
            lbCategoria2.Update()
            DataGridView1.ClearSelection()

        ElseIf tab = 2 Then     '' SKP
            PictureBox3.Image = My.Resources.sketchup
            PictureBox3.Update()
            lbCategoria1.Visible = False
            lbCategoria2.Visible = False
            ' Only this handler shows btnImport, and only on the SKP tab; Load and tab switching
            ' hide it.
            btnImport.Visible = True

            lbCategoria1.Update()
            lbCategoria2.Update()
            DataGridView3.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Tidies the sync folder when it exists: marks it and the cloud root hidden, removes default
    ''' folders and files, and deletes the client's shortcut from Links.
    ''' </summary>
    Private Sub Ocultar()

        If Directory.Exists(NuvemB) Then

            ' SetAttributes replaces all existing attributes with Hidden alone.
            File.SetAttributes(NuvemB, FileAttributes.Hidden)

            If Directory.Exists(DirectorioWeb) Then
                File.SetAttributes(DirectorioWeb, FileAttributes.Hidden)
            End If

            ' Directory.Delete without the recursive flag removes these default folders only when
            ' they are empty.
            If Directory.Exists(NuvemB & "\photos") Then
                Directory.Delete(NuvemB & "\photos")
            End If

            If Directory.Exists(NuvemB & "\music") Then
                Directory.Delete(NuvemB & "\music")
            End If

            If Directory.Exists(NuvemB & "\documents") Then
                Directory.Delete(NuvemB & "\documents")
            End If

            If File.Exists(NuvemB & "\ownCloudUserManual.pdf") Then
                File.Delete(NuvemB & "\ownCloudUserManual.pdf")
            End If

            ' Removes the sync client's shortcut from the user's Links folder.
            If File.Exists(IcoNuvem & "\ownCloud.lnk") Then
                File.Delete(IcoNuvem & "\ownCloud.lnk")
            End If

        Else
            If Directory.Exists(ImgsWeb) Then
                File.SetAttributes(ImgsWeb, FileAttributes.Hidden)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks for the sync folder and, when it is missing, offers to install the sync client.
    ''' </summary>
    Private Sub Verifica()

        ' Same path as NuvemB, built again from the environment.
        If Not Directory.Exists(Environ("HOMEDRIVE") & Environ("HOMEPATH") & "\ownCloud") Then
            Dim msgresult = MsgBox("Para uso dos acessórios em nuvem é necessário ter o OwnCloud instalado em seu computador. Deseja instalar o OwnCloud agora?", vbYesNo)

            If msgresult = vbYes Then
                Try
                    Dim RunOC = 1
                    Me.Focus()
                    ' The batch file beside the executable is started with the argument 1, and the
                    ' form closes right after without waiting for it.
                    Process.Start(My.Application.Info.DirectoryPath & "\owncloud-install.bat", RunOC)
                    Me.Close()
                Catch ex As Exception
                    ' A failed start, such as a missing batch file, is reported and the form stays
                    ' open.
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
            End If

        End If

    End Sub

    'Para pesquisar pela tecla



    Private Function getDataGridViewIndex(ByVal id As String) As Integer

        ' Finds the first row in the current tab's grid whose name starts with the typed
        ' character, ignoring case. It returns that row's index, or 0 when nothing matches.
        Dim tab = TabControl1.SelectedIndex

        Dim ReturnValue As Integer = 0
        Try

            If tab = 0 Then
                For Each row As System.Windows.Forms.DataGridViewRow In DataGridView1.Rows
                    If Not row.IsNewRow Then
                        ' Length - (Length - 1) is 1 for any non-empty name, so this takes the
                        ' first character: 'Mesa.dwg' has 8 characters, 8 - 7 = 1, giving 'm'
                        ' after LCase.
                        If LCase(row.Cells(1).Value.ToString.Substring(0, row.Cells(1).Value.ToString.Length - (row.Cells(1).Value.ToString.Length - 1))) = LCase(id) Then
                            ReturnValue = row.Index
                            Exit For
                        End If
                    End If
                Next

            ElseIf tab = 1 Then
                For Each row As System.Windows.Forms.DataGridViewRow In DataGridView2.Rows
                    If Not row.IsNewRow Then
                        If LCase(row.Cells(1).Value.ToString.Substring(0, row.Cells(1).Value.ToString.Length - (row.Cells(1).Value.ToString.Length - 1))) = LCase(id) Then
                            ReturnValue = row.Index
                            Exit For
                        End If
                    End If
                Next

            ElseIf tab = 2 Then
                For Each row As System.Windows.Forms.DataGridViewRow In DataGridView3.Rows
                    If Not row.IsNewRow Then
                        If LCase(row.Cells(1).Value.ToString.Substring(0, row.Cells(1).Value.ToString.Length - (row.Cells(1).Value.ToString.Length - 1))) = LCase(id) Then
                            ReturnValue = row.Index
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors during the scan are shown, and the index found so far, or 0, is still
            ' returned.
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Enter (13) repeats Button6's local-tab logic on the current row: it opens a folder in place,
    ''' or hands on a file and closes the form. Tab (9) moves focus to Button6.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

        If e.KeyValue = 13 Then
            _Click2 = False
            _Click2 = True
            _Click = False

            Dim y = DataGridView1.CurrentRow.Index
            Dim nomeArq As String = DataGridView1.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView1.Rows(y).Cells(3).Value
            Dim dirremember = Directorio
            Dim amp = Imgs
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg

            If Directory.Exists(dir) Then
                Pic2.Visible = True
                Button1.Enabled = True
                num = num + 1
                dirremember = dir
                lbCategoria1.Text = lbCategoria1.Text & seta & nomeArq
                lbCategoria1.Update()
                Label1.Text = dirremember
                Label1.Update()

                Dim dir2 As New DirectoryInfo(Label1.Text)
                Dim Subs As DirectoryInfo

                DataGridView1.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView1.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()
                        If LCase(Files.Extension) = ".dwg" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView1.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next

                Catch ex As Exception
                    If IsNothing(ex) Then
                    End If
                End Try

            ElseIf Exists(dir) Then
                Button6.DialogResult = DialogResult.OK
                Class1.EscreveVar("diracessorio", dir)
                Class1.EscreveVar("acessorio", nomeArq)
                Me.Close()
            End If

            Pic2.Visible = False
            _Click2 = False

        ElseIf e.KeyValue = 9 Then

            Button6.Select()

        End If

    End Sub

    ''' <summary>
    ''' Cloud grid keyboard handler: Enter opens the folder or hands on the file, using Label3,
    ''' lbCategoria2 and ImgsWeb; Tab moves focus to Button6.
    ''' </summary>
    Private Sub DataGridView2_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView2.KeyDown

        If e.KeyValue = 13 Then
            _Click2 = False
            _Click2 = True
            _Click = False

            Dim y = DataGridView2.CurrentRow.Index
            Dim nomeArq As String = DataGridView2.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView2.Rows(y).Cells(3).Value
            Dim dirremember = DirectorioWeb
            Dim amp = ImgsWeb
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            Dim Iconfiledwg As Bitmap = My.Resources.icondwg

            If Directory.Exists(dir) Then
                Pic2.Visible = True
                Button3.Enabled = True
                num2 = num2 + 1
                dirremember = dir
                lbCategoria2.Text = lbCategoria2.Text & seta & nomeArq
                lbCategoria2.Update()
                Label3.Text = dirremember
                Label3.Update()

                Dim dir2 As New DirectoryInfo(Label3.Text)
                Dim Subs As DirectoryInfo

                DataGridView2.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView2.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()
                        If LCase(Files.Extension) = ".dwg" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView2.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next

                Catch ex As Exception
                    If IsNothing(ex) Then
                    End If
                End Try

            ElseIf Exists(dir) Then
                Button6.DialogResult = DialogResult.OK
                Class1.EscreveVar("diracessorio", dir)
                Class1.EscreveVar("acessorio", nomeArq)
                Me.Close()

            End If

            Pic2.Visible = False
            _Click2 = False

        ElseIf e.KeyValue = 9 Then

            Button6.Select()

        End If

    End Sub

    ''' <summary>
    ''' SKP grid keyboard handler: Enter opens the folder or passes the model to Class1.InsertSkp;
    ''' Tab moves focus to Button6.
    ''' </summary>
    Private Sub DataGridView3_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView3.KeyDown

        If e.KeyValue = 13 Then
            _Click2 = False
            _Click2 = True
            _Click = False

            Dim y = DataGridView3.CurrentRow.Index
            Dim nomeArq As String = DataGridView3.Rows(y).Cells(1).Value
            Dim dir As String = DataGridView3.Rows(y).Cells(3).Value
            Dim dirremember = skp
            Dim Files As FileInfo

            Dim tam = ""
            Dim tamd = ""
            '''' ICON IMAGE
            Dim Icones As Bitmap = My.Resources.folder
            Dim Iconfile As Bitmap = My.Resources.file_icon
            ' Starts from the SKP icon here, where Button6 starts from the DWG icon.
            Dim Iconfiledwg As Bitmap = My.Resources.sketchup
            If Directory.Exists(dir) Then
                Pic2.Visible = True
                Button4.Enabled = True
                num2 = num2 + 1
                dirremember = dir
                Label6.Text = dirremember
                Label6.Update()
                Dim dir2 As New DirectoryInfo(Label6.Text)
                Dim Subs As DirectoryInfo
                DataGridView3.Rows.Clear()
                Try
                    For Each Subs In dir2.GetDirectories
                        Application.DoEvents()
                        tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                        If _Click2 = False Then Exit Sub
                        DataGridView3.Rows.Add(Icones, Subs.Name, tam, Subs.FullName)
                    Next

                    For Each Files In dir2.GetFiles
                        Application.DoEvents()
                        If LCase(Files.Extension) = ".skp" Then
                            tamd = CInt(Files.Length / 1024) & "KB"
                            If Exists(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                                Iconfiledwg = Image.FromFile(Strings.Replace(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                            End If
                            If _Click2 = False Then Exit Sub
                            DataGridView3.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    Next

                Catch ex As Exception
                    If IsNothing(ex) Then
                    End If
                End Try
            ElseIf Exists(dir) Then
                Button6.DialogResult = DialogResult.OK
                Class1.InsertSkp(dir)
                Me.Close()
            End If
            Pic2.Visible = False
            _Click2 = False
        ElseIf e.KeyValue = 9 Then
            Button6.Select()
        End If

    End Sub

    ''' <summary>
    ''' Jumps to the first row starting with the typed character. An index of 0 means no move,
    ''' whether nothing matched or the match was the first row.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress

        Try

            Dim key As String = e.KeyChar.ToString()

            Dim index As Integer = getDataGridViewIndex(key)

            If (Not index = 0) Then
                With DataGridView1
                    ' Setting CurrentCell moves the selection, which fires SelectionChanged and
                    ' updates the preview; the scroll then puts that row at the top.
                    .CurrentCell = DataGridView1.Rows(index).Cells(0)
                    .FirstDisplayedScrollingRowIndex = index
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same typed-character jump for the cloud grid, using the index getDataGridViewIndex finds for
    ''' the selected tab.
    ''' </summary>
    Private Sub DataGridView2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView2.KeyPress

        Try

            Dim key As String = e.KeyChar.ToString()

            Dim index As Integer = getDataGridViewIndex(key)

            If (Not index = 0) Then
                With DataGridView2
                    .CurrentCell = DataGridView2.Rows(index).Cells(0)
                    .FirstDisplayedScrollingRowIndex = index
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same typed-character jump for the SKP grid.
    ''' </summary>
    Private Sub DataGridView3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView3.KeyPress

        Try

            Dim key As String = e.KeyChar.ToString()

            Dim index As Integer = getDataGridViewIndex(key)

            If (Not index = 0) Then
                With DataGridView3
                    .CurrentCell = DataGridView3.Rows(index).Cells(0)
                    .FirstDisplayedScrollingRowIndex = index
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " --> " & ex.ToString)
        End Try
    End Sub


    ''''''''''''''''''''''''''''  PESQUISA '''''''''''''''''''''''''''

    Private Sub Pesquisa(ByVal dirfiltro As String, ByVal filtro As String)
        ' Searches dirfiltro and every folder below it for files whose names contain filtro,
        ' ignoring case, and appends those with the tab's extension to that tab's grid. Callers
        ' clear the grid first, and an empty filter matches every name. Each recursive call sets
        ' _Click2 again and clears it at its end. The test between files therefore stops only the
        ' folder being scanned when a back button or close clears the flag.
        _Click2 = True
        _Click = False
        Me.Update()

        Dim tab = TabControl1.SelectedIndex

        Dim tamd = ""
        ' The search starts from the directory the caller passes, normally the one the grid was
        ' showing.
        Dim dir As New DirectoryInfo(dirfiltro)
        Dim Subs As DirectoryInfo

        Dim Files As FileInfo
        Dim Iconfolder As Bitmap = My.Resources.folder
        Dim Iconfile As Bitmap = My.Resources.file_icon
        Dim Iconfiledwg As Bitmap = My.Resources.icondwg
        Dim h = filtro.Length
        Try
            '''' LOCAL
            Pic2.Visible = True
            lbpesq.Visible = True
            If tab = 0 Then
                ' Back is enabled so the user can leave the results; Label1 still holds the
                ' searched folder, so Button1 reloads or goes up from there and replaces the
                ' result list.
                Button1.Enabled = True

                For Each Files In dir.GetFiles
                    If Not _Click2 Then Exit Sub
                    Application.DoEvents()



                    If LCase(Files.Name).Contains(LCase(filtro)) Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        ' The thumbnail is looked up before the extension check, so it happens for
                        ' any matching name; only DWG files are added.
                        If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If

                        If LCase(Files.Extension) = ".dwg" Then
                            DataGridView1.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If

                    End If

                Next


                '' PESQUISE NOS SUBDIRETÓRIOS
                For Each Subs In dir.GetDirectories
                    Application.DoEvents()
                    ' Recursing into each subfolder runs this same method, so deeper matches
                    ' follow the current folder's own matches in the grid.
                    Pesquisa(Subs.FullName, filtro)
                Next

            ElseIf tab = 1 Then
                Button3.Enabled = True

                For Each Files In dir.GetFiles
                    If Not _Click2 Then Exit Sub
                    Application.DoEvents()



                    If LCase(Files.Name).Contains(LCase(filtro)) Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        If Exists(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(ImgsWeb & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        If LCase(Files.Extension) = ".dwg" Then
                            DataGridView2.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    End If
                Next


                '' PESQUISE NOS SUBDIRETÓRIOS
                For Each Subs In dir.GetDirectories
                    Application.DoEvents()

                    Pesquisa(Subs.FullName, filtro)
                Next

            ElseIf tab = 2 Then
                Button4.Enabled = True

                For Each Files In dir.GetFiles
                    If Not _Click2 Then Exit Sub
                    Application.DoEvents()

                    If LCase(Files.Name).Contains(LCase(filtro)) Then
                        tamd = CInt(Files.Length / 1024) & "KB"
                        If Exists(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            Iconfiledwg = Image.FromFile(Strings.Replace(skptx & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If

                        If LCase(Files.Extension) = ".skp" Then
                            DataGridView3.Rows.Add(Iconfiledwg, Files.Name, tamd, Files.FullName)
                        End If
                    End If
                Next


                '' PESQUISE NOS SUBDIRETÓRIOS
                For Each Subs In dir.GetDirectories
                    Application.DoEvents()
                    Pesquisa(Subs.FullName, filtro)
                Next
            End If

        Catch ex As Exception
            If IsNothing(ex) Then
            End If
        End Try
        ' Each level clears the flag and hides the spinner and search label at its end, including
        ' nested calls.
        _Click2 = False

        Pic2.Visible = False
        lbpesq.Visible = False

    End Sub


    ''' <summary>
    ''' Searches from the folder the current tab is showing, taken from Label1, Label3 or Label6,
    ''' after emptying that grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim tab = TabControl1.SelectedIndex

        If tab = 0 Then
            DataGridView1.Rows.Clear()
            Pesquisa(Label1.Text, TextBox1.Text)
        ElseIf tab = 1 Then
            DataGridView2.Rows.Clear()
            Pesquisa(Label3.Text, TextBox1.Text)
        ElseIf tab = 2 Then
            DataGridView3.Rows.Clear()
            Pesquisa(Label6.Text, TextBox1.Text)


        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box starts the same search as Button2.
    ''' </summary>
    Private Sub TextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyUp

        If e.KeyValue = 13 Then
            Dim tab = TabControl1.SelectedIndex

            If tab = 0 Then
                DataGridView1.Rows.Clear()
                Pesquisa(Label1.Text, TextBox1.Text)
            ElseIf tab = 1 Then
                DataGridView2.Rows.Clear()
                Pesquisa(Label3.Text, TextBox1.Text)
            ElseIf tab = 2 Then
                DataGridView3.Rows.Clear()
                Pesquisa(Label6.Text, TextBox1.Text)

            End If
        End If

    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click

        ' Opens a model web page in the default browser, then relists the SKP root at once, so
        ' models saved afterwards appear only on a later listing.
        Process.Start("https://3dwarehouse.sketchup.com")
        AddListaSkp()

    End Sub

    ''' <summary>
    ''' Opens the local tab directly at a named subfolder of Directorio, hiding the cloud and SKP
    ''' grids and their back buttons so only the local listing remains.
    ''' </summary>
    Public Sub AddListaEscolhida(ByVal caminho As String)

        Button3.Visible = False
        DataGridView2.Visible = False
        Button4.Visible = False
        DataGridView3.Visible = False

        Pic2.Visible = True

        ' Example: caminho 'Portas' makes Label1 the local root plus \Portas and appends ' >>
        ' Portas' to the breadcrumb.
        Label1.Text = Directorio & "\" & caminho
        Label2.Text = Imgs
        lbCategoria1.Text = lbCategoria1.Text & seta & caminho
        lbCategoria1.Update()

        Button1.Enabled = False

        ' Only the root is checked. If the named subfolder is missing, GetDirectories throws and
        ' the catch leaves the cleared grid empty.
        If Directory.Exists(Directorio) Then
            DataGridView1.Rows.Clear()
            Try
                Dim tam = ""
                Dim tamd = ""
                Dim dir As New DirectoryInfo(Label1.Text)
                Dim Subs As DirectoryInfo
                Dim Files As FileInfo
                Dim Iconfolder As Bitmap = My.Resources.folder
                Dim Iconfile As Bitmap = My.Resources.file_icon


                For Each Subs In dir.GetDirectories
                    tam = CInt(PegaTamanhoPasta(Subs.FullName) / 1024) & "KB"
                    DataGridView1.Rows.Add(Iconfolder, Subs.Name, tam, Subs.FullName)
                Next

                For Each Files In dir.GetFiles
                    If LCase(Files.Extension) = ".dwg" Then
                        Dim IconfiledwgX As Bitmap = Nothing
                        If Exists(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg") Then
                            ' Thumbnails still come from Imgs by base name, the same as at the
                            ' root.
                            IconfiledwgX = Image.FromFile(Strings.Replace(Imgs & "\" & Files.Name.Substring(0, Files.Name.LastIndexOf(".")) & ".jpg", "\", "/"))
                        End If
                        tamd = CInt(Files.Length / 1024) & "KB"
                        DataGridView1.Rows.Add(IconfiledwgX, Files.Name, tamd, Files.FullName)
                    End If
                Next

                Pic2.Visible = False
                Exit Sub

            Catch ex As Exception
                If IsNothing(ex) Then
                End If
            End Try
        End If
        Pic2.Visible = False
    End Sub
End Class
