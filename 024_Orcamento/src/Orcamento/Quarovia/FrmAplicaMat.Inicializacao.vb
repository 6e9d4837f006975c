' Sets up and drives a material-assignment form over an AutoCAD document, holding the document,
' its editor, its database and a SQL Server connection in fields shared with the rest of the
' partial class. The public entry points (load, refresh, restore, list, machining) each reset the
' shared material lists. They then show a modal FrmLoading with a mode value mo (0 to load, 1 to
' restore) before AddListas fills the form. Selecting a row in the structure grid turns its
' material codes into five slot buttons: each code is put in NewHandle and looked up in
' ListaMateriais through findMaterialHandle. Applying copies every grid row back into
' ListaEstrutura and ListaFrentes, with door types read from dbo.Portas, then runs FrmLoading with
' mode 2. Service checks the local SQL Server service and can launch a helper program to start it.
Imports System.IO
Imports System.ServiceProcess
Imports Autodesk.AutoCAD.Windows
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Data.SqlClient

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form

    Dim flagSelectMod As Boolean = False
    Dim flagChkRotar As Boolean = False
    ''' <summary>
    ''' The $ type character makes this a String. It holds the material code being searched for,
    ''' because findMaterialHandle, used as a List.Find predicate, can take no extra argument.
    ''' </summary>
    Dim NewHandle$ = Nothing
    Dim BordaLarg = 0.0
    Dim BordaAlto = 0.0
    Dim BordaEspe = 0.0
    Dim aa = 0.0
    Dim bb = 0.0
    Dim cc = 0.0
    Dim dd = 0.0
    Dim ee = 0.0
    Dim PuxLarg = 0.0
    Dim PuxAlto = 0.0
    Dim PuxEspe = 0.0
    Dim xaa = 0.0
    Dim xbb = 0.0
    Dim xcc = 0.0
    Dim xdd = 0.0
    Dim xee = 0.0
    Dim xff = 0.0
    Dim posInfV As Single = 0
    Dim posInfH As Single = 0
    Dim posSupV As Single = 0
    Dim posSupH As Single = 0
    Dim posTotV As Single = 0
    Dim posTotH As Single = 0


    ''' <summary>
    ''' Stores the document, its editor and database, and the connection in class-level fields, and
    ''' only then calls GetAllConfig, so those fields are already set when it runs.
    ''' </summary>
    Public Sub New(ByRef document As Document, ByRef conexao As SqlConnection)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        doc = document
        ed = doc.Editor
        db = doc.Database
        conexão = conexao
        GetAllConfig()

    End Sub

    ''' <summary>
    ''' Every loading entry point starts from five new empty lists, so nothing from an earlier run
    ''' survives, and resets filetex to dirtex and confTampos to 1. This one differs from atualizar
    ''' only in passing False to AddListas.
    ''' </summary>
    Public Sub meload()
        flagUsi = False
        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)
        ListaFitas = New List(Of Fitas)
        filetex = dirtex
        confTampos = 1
        frmAT = New FrmLoading
        frmAT.mo = 0
        ' ShowDialog blocks until the loading form closes, so AddListas only runs after the
        ' loading work has finished.
        frmAT.ShowDialog()
        AddListas(False)
    End Sub
    Public Sub atualizar()
        flagUsi = False
        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)
        ListaFitas = New List(Of Fitas)
        filetex = dirtex
        confTampos = 1
        frmAT = New FrmLoading
        frmAT.mo = 0
        frmAT.ShowDialog()
        AddListas(True)
    End Sub

    ''' <summary>
    ''' Runs only when the user answers Yes. It is the same sequence as atualizar except that the
    ''' loading form gets mode 1 instead of 0.
    ''' </summary>
    Public Sub restaurar()
        If MsgBox("Os materiais das peças serão restaurados conforme a Tabela de Ajustes. " & vbCr & "Deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            flagUsi = False
            ListaModulos = New List(Of Modulos)
            ListaEstrutura = New List(Of Estruturas)
            ListaFrentes = New List(Of Frentes)
            ListaMateriais = New List(Of Materiais)
            ListaFitas = New List(Of Fitas)
            filetex = dirtex
            confTampos = 1
            frmAT = New FrmLoading
            frmAT.mo = 1
            frmAT.ShowDialog()
            AddListas(True)
        End If
    End Sub
    ''' <summary>
    ''' Performs the same load as atualizar, then opens the listapecas.txt file from the application
    ''' folder.
    ''' </summary>
    Public Sub listar()
        flagUsi = False
        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)
        ListaFitas = New List(Of Fitas)
        filetex = dirtex
        confTampos = 1
        frmAT = New FrmLoading
        frmAT.mo = 0
        frmAT.ShowDialog()
        AddListas(True)
        ' The parts list is opened with its associated program only if the file exists. If it is
        ' missing, nothing is shown. Where no program opens it (Mono without a desktop), the user is
        ' told where it is.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\listapecas.txt") Then
            Try
                System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\listapecas.txt")
            Catch ex As System.ComponentModel.Win32Exception
                MsgBox("Lista de peças: " & My.Application.Info.DirectoryPath & "\listapecas.txt", MsgBoxStyle.Information)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears flagUsi but does not rebuild the lists, so the rotation runs against whatever the
    ''' last load left in them.
    ''' </summary>
    Public Sub RotacionarVeio()
        flagUsi = False
        RotacionarVeioPecas()
    End Sub

    ''' <summary>
    ''' The only entry point that sets flagUsi to True before loading. Once the lists are filled, it
    ''' opens FrmUsinagens as a second modal dialog.
    ''' </summary>
    Public Sub usinagem()
        flagUsi = True
        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)
        ListaFitas = New List(Of Fitas)
        filetex = dirtex
        confTampos = 1
        frmAT = New FrmLoading
        frmAT.mo = 0
        frmAT.ShowDialog()
        AddListas(True)
        frmUS = New FrmUsinagens
        frmUS.ShowDialog()
    End Sub

    ''' <summary>
    ''' Like RotacionarVeio, it clears flagUsi without reloading the lists before showing the part
    ''' properties.
    ''' </summary>
    Public Sub Props()
        flagUsi = False
        PropiedadesPecas()
    End Sub
    ''' <summary>
    ''' Each button image is set only if its PNG exists, so a missing file leaves that button
    ''' without an image rather than failing. Because xres is joined directly to the file name, it
    ''' must end with a path separator. Each delete button gets its own Bitmap instance.
    ''' </summary>
    Private Sub frmLM_Load(sender As Object, e As EventArgs) Handles Me.Load
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelChapa.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelRevex.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelRevin.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelBorda.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelBordaFront.Image = CType(w1, Image)
        End If

        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelPlacaPta.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelRevexPta.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelRevinPta.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelBordaPta.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelTravess.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "redcross_mini.png") Then
            Dim w1 As New Drawing.Bitmap(xres & "redcross_mini.png")
            Me.btnDelPux.Image = CType(w1, Image)
        End If
        If IO.File.Exists(xres & "checkmark.png") Then
            Dim sq As New Drawing.Bitmap(xres & "checkmark.png")
            Me.btnAplicarMat.Image = CType(sq, Image)
        End If

        If IO.File.Exists(xres & "exit.png") Then
            Dim z1 As New Drawing.Bitmap(xres & "exit.png")
            Me.btnSair.Image = CType(z1, Image)
        End If
        If IO.File.Exists(xres & "Refresh_icon.png") Then
            Dim z1 As New Drawing.Bitmap(xres & "Refresh_icon.png")
            Me.btnUpdate2.Image = CType(z1, Image)
        End If
        ' Fills the slot buttons from whichever rows are current when the form first appears.
        DtvEstruturaSelecionar()
        DtvFrentesSelecionar()
    End Sub

    ''' <summary>
    ''' Closing by the exit button disposes the form directly. Closing by the window frame goes
    ''' through FormClosing, which also disposes it.
    ''' </summary>
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Dispose()
    End Sub

    Private Sub frmLM_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub



    Private Sub btnAplicarMat_Click(sender As Object, e As EventArgs) Handles btnAplicarMat.Click
        Aplicar_Materiais()
    End Sub

    ''' <summary>
    ''' Wired to CellClick rather than CellContentClick, so a click anywhere in a cell refreshes the
    ''' slots, not only a click on its content.
    ''' </summary>
    Private Sub DtvEstrutura_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvEstrutura.CellClick
        DtvEstruturaSelecionar()
    End Sub
    ''' <summary>
    ''' Wired to KeyUp, so it runs after the arrow key has already moved the current row. Keys other
    ''' than Up and Down do not trigger a refresh.
    ''' </summary>
    Private Sub DtvEstrutura_KeyDown(sender As Object, e As KeyEventArgs) Handles DtvEstrutura.KeyUp
        If e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
            DtvEstruturaSelecionar()
        End If
    End Sub
    Private Sub DtvFrentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtvFrentes.CellClick
        DtvFrentesSelecionar()
    End Sub
    Private Sub DtvFrentes_KeyDown(sender As Object, e As KeyEventArgs) Handles DtvFrentes.KeyUp
        If e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
            DtvFrentesSelecionar()
        End If

    End Sub
    ''' <summary>
    ''' Works only on the default local SQL Server instance, whose service name is MSSQLSERVER.
    ''' </summary>
    Public Sub Service()
        Dim serviceName As String = "MSSQLSERVER"
        Dim sc As New ServiceController(serviceName)

        Try
            ' Reading Status is the existence probe: ServiceController throws here when no service
            ' with that name is installed, and the application is then closed.
            Dim status = sc.Status.ToString()

        Catch ex As System.Exception
            MsgBox("Serviço de banco de dados não encontrado. Provavelmente este recurso não está instalado. [exception=" & ex.Message & "]", MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End Try
        ' A service that is stopping counts as stopped, so the user is offered a start in both
        ' cases.
        If sc.Status.Equals(ServiceControllerStatus.Stopped) Or sc.Status.Equals(ServiceControllerStatus.StopPending) Then
            Try
                ' 6 is the value of MsgBoxResult.Yes. Any other answer closes the application.
                If MsgBox("O serviço de banco de dados está parado! Deseja iniciá-lo agora?" & vbCrLf & "Obs: O programa de orçamento não funcionará sem este recurso.", MsgBoxStyle.YesNo) = 6 Then

                    Dim proc2 As New System.Diagnostics.Process()
                    proc2.StartInfo.FileName = My.Application.Info.DirectoryPath & "\StartService.exe"

                    proc2.Start()
                    ' Blocks until the helper program exits, so the caller continues only after
                    ' the start attempt has finished.
                    proc2.WaitForExit()
                Else
                    System.Windows.Forms.Application.Exit()
                End If
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds both lists from the grids in row order. Every text cell is trimmed and then
    ''' stripped of line feeds, because Trim removes only spaces. For example, " A1" &amp; vbLf
    ''' trims to "A1" &amp; vbLf, and Replace then gives "A1".
    ''' </summary>
    Private Sub Aplicar_Materiais()
        ListaEstrutura.Clear()
        For Each i As DataGridViewRow In Me.DtvEstrutura.Rows
            Dim mat As New Estruturas
            mat.Esp = CType(i.Cells(0).Value, Single)
            mat.Layer = Trim(CStr(i.Cells(1).Value)).Replace(vbLf, "")
            mat.Ch = Trim(CStr(i.Cells(2).Value)).Replace(vbLf, "")
            mat.Rex = Trim(CStr(i.Cells(3).Value)).Replace(vbLf, "")
            mat.Rin = Trim(CStr(i.Cells(4).Value)).Replace(vbLf, "")
            mat.F1 = Trim(CStr(i.Cells(5).Value)).Replace(vbLf, "")
            mat.F2 = Trim(CStr(i.Cells(6).Value)).Replace(vbLf, "")
            ' Columns 7 and 8 of the structure grid are copied as integer flags.
            ' DtvEstruturaSelecionar treats 1 as checked.
            mat.RevBordas = CType(i.Cells(7).Value, Integer)
            mat.Borda2 = CType(i.Cells(8).Value, Integer)
            ListaEstrutura.Add(mat)
            ' The last structure column is zeroed for each row once that row has been copied into
            ' the list.
            i.Cells(9).Value = 0
        Next
        ListaFrentes.Clear()
        For Each i As DataGridViewRow In Me.DtvFrentes.Rows
            Dim mat As New Frentes
            mat.Esp = CType(i.Cells(0).Value, Single)
            mat.Layer = Trim(CStr(i.Cells(1).Value)).Replace(vbLf, "")
            mat.Ch = Trim(CStr(i.Cells(2).Value)).Replace(vbLf, "")
            mat.Rex = Trim(CStr(i.Cells(3).Value)).Replace(vbLf, "")
            mat.Rin = Trim(CStr(i.Cells(4).Value)).Replace(vbLf, "")
            mat.Borda = Trim(CStr(i.Cells(5).Value)).Replace(vbLf, "")
            mat.Travessa = Trim(CStr(i.Cells(6).Value)).Replace(vbLf, "")
            mat.Puxador = Trim(CStr(i.Cells(7).Value)).Replace(vbLf, "")
            mat.Porta = Trim(CStr(i.Cells(8).Value)).Replace(vbLf, "")
            mat.RevBordas = CType(i.Cells(9).Value, Integer)
            mat.QtTravessas = 0
            ' Runs one database query per front row. The raw cell text is passed in, since
            ' FindTipoPorta trims it itself.
            mat.Tipo = FindTipoPorta(CStr(i.Cells(8).Value))
            ListaFrentes.Add(mat)
            ' Column 10 of the fronts grid is zeroed the same way as column 9 of the structure
            ' grid.
            i.Cells(10).Value = 0
        Next

        ' A new loading form in mode 2 with its own label does the actual applying. ShowDialog
        ' keeps this method waiting until that form closes.
        frmAT = New FrmLoading
        frmAT.LbCarregando.Text = "Aplicando materiais..."
        frmAT.mo = 2
        frmAT.ShowDialog()

    End Sub
    ''' <summary>
    ''' Reads the whole dbo.Portas table into a DataSet, then scans it for the first row whose
    ''' column 0, trimmed, equals the trimmed code. That row's column 2 is returned as the Integer
    ''' result. Rows with a null column 2 are skipped and the scan continues, and 0 is returned when
    ''' nothing matches. For example, code " P1 " finds a row "P1" whose column 2 is "3" and returns
    ''' 3.
    ''' </summary>
    Private Function FindTipoPorta(ByVal codigo As String) As Integer
        Dim tipo = 0
        Dim strConsulta As String = "SELECT * FROM dbo.Portas"
        Dim cmdConsulta As SqlCommand = New SqlCommand(strConsulta, conexão)
        Dim adaptador As SqlDataAdapter = New SqlDataAdapter(cmdConsulta)

        Dim dt As DataSet = New DataSet
        adaptador.Fill(dt, "Portas")

        For Each linha As DataRow In dt.Tables("Portas").Rows

            ' LTrim plus RTrim removes spaces on both sides, so codes padded by the database or by
            ' the grid still compare equal.
            If LTrim(RTrim(linha.Item(0).ToString)) = LTrim(RTrim(codigo)) Then
                If IsDBNull(linha.Item(2)) = False Then
                    tipo = CStr(LTrim(RTrim(linha.Item(2).ToString)))
                    Exit For
                End If
            End If
        Next
        Return tipo

    End Function
    ''' <summary>
    ''' The ListaMateriais.Find predicate of the slots: the material whose Codigo is NewHandle.
    ''' </summary>
    Private Function findMaterialHandle(ByVal m As Materiais) As Boolean
        Return m.Codigo = NewHandle
    End Function
    ''' <summary>
    ''' Shows the materials of the current structure row in the two check boxes and the five slot
    ''' buttons.
    ''' </summary>
    Private Sub DtvEstruturaSelecionar()
        Try

            ' With an empty grid there is no current row, and the check boxes and slots are left
            ' as they were.
            If IsNothing(DtvEstrutura.CurrentRow) = False Then
                Dim Selecioner As Integer = DtvEstrutura.CurrentRow.Index
                Dim esp As Double = CType(Me.DtvEstrutura.Item(0, Selecioner).Value, Double)
                Dim ChkBords As Integer = CType(Me.DtvEstrutura.Item(7, Selecioner).Value, Integer)
                Dim ChkBords2 As Integer = CType(Me.DtvEstrutura.Item(8, Selecioner).Value, Integer)
                Dim Chapa As String = CType(Me.DtvEstrutura.Item(2, Selecioner).Value, String)
                Dim RevExt As String = CType(Me.DtvEstrutura.Item(3, Selecioner).Value, String)
                Dim RevInt As String = CType(Me.DtvEstrutura.Item(4, Selecioner).Value, String)
                Dim Bordas As String = CType(Me.DtvEstrutura.Item(5, Selecioner).Value, String)
                Dim BordasF As String = CType(Me.DtvEstrutura.Item(6, Selecioner).Value, String)

                ' Only the value 1 checks a box. Any other value, such as 0 or 2, unchecks it.
                If ChkBords = 1 Then
                    ChkBordas.Checked = True
                Else
                    ChkBordas.Checked = False
                End If
                If ChkBords2 = 1 Then
                    ChkBorda2.Checked = True
                Else
                    ChkBorda2.Checked = False
                End If

                Me.btnPlaca.Invalidate()
                ' NewHandle must be assigned before each Find, because findMaterialHandle compares
                ' against it. Each of the five slots reuses it in turn.
                NewHandle = Trim(Chapa)
                ' In Visual Basic a String compared with Nothing treats Nothing as "". A blank
                ' code therefore skips the lookup and clears the slot the same way as a code that
                ' is not found.
                If NewHandle <> Nothing Then
                    Dim nmat As Materiais = ListaMateriais.Find(AddressOf findMaterialHandle)
                    If IsNothing(nmat) = False Then
                        ' The Tag takes the form code;description;texture, for example
                        ' "A1;desc;tex". DrawMaterial is called in every branch, so the slot is
                        ' redrawn whether it was filled or cleared. Its delete button is shown
                        ' only when a material was found.
                        Me.btnPlaca.Tag = (nmat.Codigo & ";" & nmat.Descricao & ";" & nmat.Textura)
                        DrawMaterial(btnPlaca)
                        Me.btnDelChapa.Visible = True
                    Else
                        Me.btnPlaca.Tag = Nothing
                        DrawMaterial(btnPlaca)
                        Me.btnDelChapa.Visible = False
                    End If
                Else
                    Me.btnPlaca.Tag = Nothing
                    DrawMaterial(btnPlaca)
                    Me.btnDelChapa.Visible = False
                End If

                ' The external covering, internal covering, edge band and front edge band slots
                ' repeat the sheet slot's pattern, each with its own delete button.
                Me.btnRevExt.Invalidate()
                NewHandle = Trim(RevExt)
                If NewHandle <> Nothing Then
                    Dim nmat As Materiais = ListaMateriais.Find(AddressOf findMaterialHandle)
                    If IsNothing(nmat) = False Then
                        Me.btnRevExt.Tag = (nmat.Codigo & ";" & nmat.Descricao & ";" & nmat.Textura)
                        DrawMaterial(btnRevExt)
                        Me.btnDelRevex.Visible = True
                    Else
                        Me.btnRevExt.Tag = Nothing
                        DrawMaterial(btnRevExt)
                        Me.btnDelRevex.Visible = False
                    End If
                Else
                    Me.btnRevExt.Tag = Nothing
                    DrawMaterial(btnRevExt)
                    Me.btnDelRevex.Visible = False
                End If

                Me.btnRevInt.Invalidate()
                NewHandle = Trim(RevInt)
                If NewHandle <> Nothing Then
                    Dim nmat As Materiais = ListaMateriais.Find(AddressOf findMaterialHandle)
                    If IsNothing(nmat) = False Then
                        Me.btnRevInt.Tag = (nmat.Codigo & ";" & nmat.Descricao & ";" & nmat.Textura)
                        DrawMaterial(btnRevInt)
                        Me.btnDelRevin.Visible = True
                    Else
                        Me.btnRevInt.Tag = Nothing
                        DrawMaterial(btnRevInt)
                        Me.btnDelRevin.Visible = False
                    End If
                Else
                    Me.btnRevInt.Tag = Nothing
                    DrawMaterial(btnRevInt)
                    Me.btnDelRevin.Visible = False
                End If

                Me.btnBorda.Invalidate()
                NewHandle = Trim(Bordas)
                If NewHandle <> Nothing Then
                    Dim nmat As Materiais = ListaMateriais.Find(AddressOf findMaterialHandle)
                    If IsNothing(nmat) = False Then
                        Me.btnBorda.Tag = (nmat.Codigo & ";" & nmat.Descricao & ";" & nmat.Textura)
                        DrawMaterial(btnBorda)
                        Me.btnDelBorda.Visible = True
                    Else
                        Me.btnBorda.Tag = Nothing
                        DrawMaterial(btnBorda)
                        Me.btnDelBorda.Visible = False
                    End If
                Else
                    Me.btnBorda.Tag = Nothing
                    DrawMaterial(btnBorda)
                    Me.btnDelBorda.Visible = False
                End If

                Me.btnBordaFront.Invalidate()
                NewHandle = Trim(BordasF)
                If NewHandle <> Nothing Then
                    Dim nmat As Materiais = ListaMateriais.Find(AddressOf findMaterialHandle)
                    If IsNothing(nmat) = False Then
                        Me.btnBordaFront.Tag = (nmat.Codigo & ";" & nmat.Descricao & ";" & nmat.Textura)
                        DrawMaterial(btnBordaFront)
                        Me.btnDelBordaFront.Visible = True
                    Else
                        Me.btnBordaFront.Tag = Nothing
                        DrawMaterial(btnBordaFront)
                        Me.btnDelBordaFront.Visible = False
                    End If
                Else
                    Me.btnBordaFront.Tag = Nothing
                    DrawMaterial(btnBordaFront)
                    Me.btnDelBordaFront.Visible = False
                End If
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here and shown with their stack trace.
            ' Any other exception passes on to the event handler that called this method.
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
End Namespace
