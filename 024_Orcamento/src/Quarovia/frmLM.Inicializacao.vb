' Provides the AutoCAD commands that load or refresh the catalogue data and open the parts form,
' along with that form's event handlers. The APM, ATL and LTS commands share one sequence. They
' replace the shared module, structure, front and material lists with empty ones and read two
' configuration values. They store the active document, editor and database in shared fields, show
' a modal loading dialog, and only on OK build a fresh frmLM and call AddListas. Inside the form,
' checkbox and radio handlers re-apply material choices. Grid clicks and arrow keys set flagSelect
' before calling the matching selection routine. Picking a module rebuilds the parts grid with
' material thumbnails, and a text box filters the rows that are shown.
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.IO

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

#Region " 1. Inicialização "

    ''' <summary>
    ''' Each run discards earlier data by giving the shared lists new empty instances before the
    ''' loading dialog appears. If the dialog ends with anything but OK, the lists stay empty and no
    ''' form is created. This command passes False to AddListas, while ATL and LTS pass True.
    ''' </summary>
    <CommandMethod("APM")> Public Sub meload()

        Service()

        frmAT = New FrmLoading
        frmAT.LbCarregando.Text = "Carregando informações..."
        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)

        filetex = ConfigDescontos("dirtex")
        confTampos = ConfigDescontos("Tampos")

        ' The document, editor and database are captured before the dialog opens, so every later
        ' step works against the drawing that was active when the command was typed.
        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        frmAT.mo = 0
        frmAT.ShowDialog()

        If frmAT.DialogResult = Windows.Forms.DialogResult.OK Then
            r = New frmLM
            Call r.AddListas(False)
        End If


    End Sub

    ''' <summary>
    ''' Runs the same sequence as APM with a different loading message, and calls AddListas with
    ''' True.
    ''' </summary>
    <CommandMethod("ATL")> Public Sub atualizar()

        Service()

        frmAT = New FrmLoading

        frmAT.LbCarregando.Text = "Atualizando informações..."

        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)

        filetex = ConfigDescontos("dirtex")
        confTampos = ConfigDescontos("Tampos")

        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

        frmAT.mo = 0
        frmAT.ShowDialog()
        If frmAT.DialogResult = Windows.Forms.DialogResult.OK Then
            r = New frmLM
            Call r.AddListas(True)
        End If

    End Sub

    ''' <summary>
    ''' Runs the same sequence as ATL, then opens the parts list text file.
    ''' </summary>
    <CommandMethod("LTS")> Public Sub listar()


        Service()

        frmAT = New FrmLoading
        frmAT.LbCarregando.Text = "Atualizando informações..."

        ListaModulos = New List(Of Modulos)
        ListaEstrutura = New List(Of Estruturas)
        ListaFrentes = New List(Of Frentes)
        ListaMateriais = New List(Of Materiais)

        filetex = ConfigDescontos("dirtex")
        confTampos = ConfigDescontos("Tampos")

        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

        frmAT.mo = 0
        frmAT.ShowDialog()
        If frmAT.DialogResult = Windows.Forms.DialogResult.OK Then
            r = New frmLM
            Call r.AddListas(True)
        End If

        ' The file is opened through the shell's default handler for .txt, and this happens
        ' whatever result the loading dialog returned.
        Process.Start(My.Application.Info.DirectoryPath & "\listapecas.txt")

    End Sub

    <CommandMethod("ATU")> Public Sub updatesite()

        ' The updater path is taken by cutting mpath at its last "Orcamento\" and appending the
        ' executable name. For example, "C:\Apps\Orcamento\bin\" becomes
        ' "C:\Apps\CheckUpdate.exe". If mpath does not contain "Orcamento\", LastIndexOf returns
        ' -1 and Substring throws.
        Dim DirUpdate As String = mpath.Substring(0, mpath.LastIndexOf("Orcamento\")) & "CheckUpdate.exe"
        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim resultado As DialogResult
        ' MsgBox returns a MsgBoxResult, and comparing it with DialogResult works because both
        ' enums use the same numbers for Yes (6), No (7) and Cancel (2).
        resultado = MsgBox("Se houver atualização disponível o programa será encerrado." & vbNewLine & "Deseja salvar este projeto?", MsgBoxStyle.YesNoCancel)
        If resultado = Windows.Forms.DialogResult.Yes Then
            ' Saving under doc.Name overwrites the open drawing in the current DWG format before
            ' the updater starts. Answering No starts the updater without saving.
            doc.Database.SaveAs(doc.Name, True, DwgVersion.Current, doc.Database.SecurityParameters)
            Process.Start(DirUpdate, "in")
        ElseIf resultado = Windows.Forms.DialogResult.No Then
            Process.Start(DirUpdate, "in")
        ElseIf resultado = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Captures the active document, editor and database into the shared fields, then hands off to
    ''' RotacionarVeioPecas, which reads them.
    ''' </summary>
    <CommandMethod("VEIO")> Public Sub RotacionarVeio()

        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        Call RotacionarVeioPecas()

    End Sub

    ''' <summary>
    ''' Carries no CommandMethod attribute, so AutoCAD does not register it as a command. It must be
    ''' called from code, and it refreshes doc, ed and db before AlterarAtributos runs.
    ''' </summary>
    Public Sub atributo()

        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        Call AlterarAtributos()

    End Sub

#End Region

#Region " 2. Manipulação "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Because the form is disposed while it closes, a closed instance cannot be shown again, and
    ''' each command therefore builds a new frmLM.
    ''' </summary>
    Private Sub frmLM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Checking rdchapa fires rdchapa_CheckedChanged, and so SelectMat, before Reloading runs, but
    ''' only when the box was not already checked in the designer.
    ''' </summary>
    Private Sub frmLM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rdchapa.Checked = True
        Reloading()
    End Sub

#Region " 2.1 Materias "

    ''' <summary>
    ''' Unchecking the external coating also unchecks and disables ChkBordas, so the border option
    ''' can never stay on without an external coating. Structure materials are recalculated on every
    ''' toggle.
    ''' </summary>
    Private Sub chkrevex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrevex.CheckedChanged

        Select Case chkrevex.Checked

            Case True
                cbrevex.Enabled = True
                ChkBordas.Enabled = True
            Case False
                cbrevex.Enabled = False
                ChkBordas.Enabled = False
                ChkBordas.Checked = False
        End Select
        SetMatEstruturas()

    End Sub

    ''' <summary>
    ''' Works like the structure version above, but for fronts: ChkBordasPt is cleared when the
    ''' coating goes off, and SetMatFrentes recalculates.
    ''' </summary>
    Private Sub chkptrevex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptrevex.CheckedChanged

        Select Case chkptrevex.Checked

            Case True
                cbptrevex.Enabled = True
                ChkBordasPt.Enabled = True
            Case False
                cbptrevex.Enabled = False
                ChkBordasPt.Enabled = False
                ChkBordasPt.Checked = False
        End Select
        SetMatFrentes()

    End Sub

    ''' <summary>
    ''' Only enables or disables the internal coating combo. It has no border option to clear before
    ''' the structures are recalculated.
    ''' </summary>
    Private Sub chkrevin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrevin.CheckedChanged

        Select Case chkrevin.Checked

            Case True
                cbrevin.Enabled = True
            Case False
                cbrevin.Enabled = False
        End Select
        SetMatEstruturas()

    End Sub

    Private Sub chkptrevin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptrevin.CheckedChanged

        Select Case chkptrevin.Checked

            Case True
                cbptrevin.Enabled = True
            Case False
                cbptrevin.Enabled = False
        End Select
        SetMatFrentes()

    End Sub

    ''' <summary>
    ''' Each of the four front tape checkboxes (chkptf1 to chkptf4) enables its own combo and then
    ''' recalculates the front materials.
    ''' </summary>
    Private Sub chkptf1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptf1.CheckedChanged
        Select Case chkptf1.Checked

            Case True
                cbptf1.Enabled = True
            Case False
                cbptf1.Enabled = False
        End Select
        SetMatFrentes()
    End Sub
    Private Sub chkptf2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptf2.CheckedChanged
        Select Case chkptf2.Checked

            Case True
                cbptf2.Enabled = True
            Case False
                cbptf2.Enabled = False
        End Select
        SetMatFrentes()
    End Sub
    Private Sub chkptf3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptf3.CheckedChanged
        Select Case chkptf3.Checked

            Case True
                cbptf3.Enabled = True
            Case False
                cbptf3.Enabled = False
        End Select
        SetMatFrentes()
    End Sub
    Private Sub chkptf4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkptf4.CheckedChanged
        Select Case chkptf4.Checked

            Case True
                cbptf4.Enabled = True
            Case False
                cbptf4.Enabled = False
        End Select
        SetMatFrentes()
    End Sub

#End Region

    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        Aplicar_Materiais()
    End Sub

    ''' <summary>
    ''' flagSelect is False for the structure and front grids and True for the two sheet grids,
    ''' which tells shared code which kind of list raised the selection. Clicking on cell content
    ''' raises both CellContentClick and CellClick, so Dtv2Selecionar can run twice for one click.
    ''' </summary>
    Private Sub dtv2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvEstrutura.CellContentClick, DtvEstrutura.CellClick
        flagSelect = False
        Call Dtv2Selecionar()

    End Sub

    ''' <summary>
    ''' 38 and 40 are the Up and Down arrow key codes. Handling KeyUp instead of KeyDown means
    ''' CurrentRow has already moved by the time the selection routine reads it.
    ''' </summary>
    Private Sub dtv2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtvEstrutura.KeyUp

        If e.KeyValue = 38 Or e.KeyValue = 40 Then
            flagSelect = False
            Call Dtv2Selecionar()
        End If
    End Sub

    Private Sub dtv4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvFrentes.CellContentClick, DtvFrentes.CellClick
        flagSelect = False
        Call Dtv4Selecionar()

    End Sub

    Private Sub dtv4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtvFrentes.KeyUp

        If e.KeyValue = 38 Or e.KeyValue = 40 Then
            flagSelect = False
            Call Dtv4Selecionar()
        End If
    End Sub

    ''' <summary>
    ''' The sheet grids set flagSelect to True before their selection routine runs.
    ''' </summary>
    Private Sub dtv1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvChapasEst.CellContentClick, DtvChapasEst.CellClick
        flagSelect = True
        Call Dtv1Selecionar()

    End Sub

    Private Sub dtv1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtvChapasEst.KeyUp

        If e.KeyValue = 38 Or e.KeyValue = 40 Then
            flagSelect = True
            Call Dtv1Selecionar()
        End If
    End Sub

    Private Sub dtv3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtvChapasFre.CellContentClick, DtvChapasFre.CellClick
        flagSelect = True
        Call Dtv3Selecionar()

    End Sub

    Private Sub dtv3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtvChapasFre.KeyUp

        If e.KeyValue = 38 Or e.KeyValue = 40 Then
            flagSelect = True
            Call Dtv3Selecionar()
        End If
    End Sub

    ''' <summary>
    ''' Clearing CurrentCell leaves DtvChapasEst with no active cell while the user types in the
    ''' text box.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click

        DtvChapasEst.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Adds an "other item" to the current part. It loads the whole Outros table, checks the
    ''' quantity, copies the first three columns of each row whose first column equals the combo's
    ''' SelectedValue into DtvOutros, and then pushes the grid to the part.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim valor As String
        Dim sqlComando As String
        Dim Cmd As SqlCommand
        Dim Dc As SqlDataAdapter
        Dim Ds As DataSet
        Dim row2 As DataRow
        Dim qtRegistros As Integer
        Dim qtdeInt As Integer

        valor = txtQtde.Text

        'Consulta SQL
        sqlComando = "Select * from Outros"

        'Consulta ao banco de dados
        Cmd = New SqlCommand(sqlComando, conexão)
        Dc = New SqlDataAdapter(Cmd)
        Ds = New DataSet
        Dc.Fill(Ds, "Outros")
        qtRegistros = Ds.Tables("Outros").Rows.Count

        ' Only text that reads as a whole number above zero is accepted here.
        If Integer.TryParse(valor, qtdeInt) AndAlso qtdeInt > 0 Then

            ' If several table rows share the selected ID, each one is added with the same
            ' quantity.
            For Each row2 In Ds.Tables("Outros").Rows
                'Caso o ID seja igual ao nome da desrição, ele adiciona a linha 
                If String.Compare(CbOutros.SelectedValue, row2(0).ToString) = 0 Then
                    DtvOutros.Rows.Add(row2(0).ToString, row2(1).ToString, row2(2).ToString, txtQtde.Text)
                    DtvOutros.ClearSelection()
                End If
            Next

            ' Column 5 of DtvPecas holds the part's Handle, as placed by
            ' DtvModulos_SelectionChanged. DtvPecas must have a current row, or CurrentRow is
            ' Nothing and this line throws.
            SetOutrosPeca(DtvPecas.Item(5, DtvPecas.CurrentRow.Index).Value)

        ElseIf valor = "" Then
            MsgBox("Valor VAZIO Não é um valor inteiro válido! Digite um valor inteiro e acima de 0.", MsgBoxStyle.OkOnly)
        Else
            MsgBox(valor & " Não é um valor inteiro válido! Digite um valor inteiro e acima de 0.", MsgBoxStyle.OkOnly)
        End If
        ' The quantity box is cleared on every path, whether the entry was accepted or not.
        txtQtde.Text = ""
    End Sub

    ''' <summary>
    ''' Removes the current row of DtvOutros and then writes the shortened list back to the selected
    ''' part. Both DtvOutros and DtvPecas need a current row here.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim Indice As Integer
        Indice = DtvOutros.CurrentRow.Index
        DtvOutros.Rows.RemoveAt(Indice)

        SetOutrosPeca(DtvPecas.Item(5, DtvPecas.CurrentRow.Index).Value)
    End Sub

    ''' <summary>
    ''' The grid is refilled only while flagSelectMod is set. The loading indicator is hidden at the
    ''' end whether or not the refill ran.
    ''' </summary>
    Private Sub DtvModulos_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtvModulos.SelectionChanged

        If flagSelectMod Then
            pctLoading3.Visible = True
            lbLoading3.Visible = True
            ' The old rows and their bitmaps are released first, so repeated selections do not
            ' pile up loaded images.
            LimparPecas()

            Dim Codmod As String = Nothing
            Dim codpeca As String = Nothing
            Dim codmodulo As String = Nothing
            Dim descricao As String = Nothing
            Dim qtde As Integer = Nothing
            Dim altura As Single = Nothing
            Dim base() As String = Nothing
            Dim esp As Double = Nothing
            Dim base1() As String = Nothing
            Dim basePeca As Single
            Dim Handle As String = Nothing
            Dim outros As Integer = Nothing
            Dim ch1 As String = Nothing
            Dim rex1 As String = Nothing
            Dim rin1 As String = Nothing
            Dim f11 As String = Nothing
            Dim f21 As String = Nothing
            Dim f31 As String = Nothing
            Dim f41 As String = Nothing
            Dim revbordas As Integer = Nothing
            Dim rota As Integer = Nothing
            Dim flagmat As Integer = Nothing


            Dim Mod1 As Modulos
            Dim Peca As Pecas

            ' List.Find returns the first module that ProcurarM accepts, or Nothing when none
            ' match.
            Mod1 = ListaModulos.Find(AddressOf ProcurarM)
            For Each peca In Mod1.Pecas

                codmodulo = Mod1.codigo
                codpeca = peca.codigo
                Handle = peca.handle
                ch1 = peca.ch
                rex1 = peca.rex
                rin1 = peca.rin
                f11 = peca.f1
                f21 = peca.f2
                f31 = peca.f3
                f41 = peca.f4
                outros = peca.Outros
                rota = peca.rota
                flagmat = peca.FlagMat
                revbordas = peca.RevBordas
                descricao = peca.Descricao
                basePeca = peca.base
                altura = peca.Altura
                esp = peca.esp

                Dim bmpprev As Bitmap = GetPreview(f11, f21, f31, f41)
                ' GetValor supplies a file path for each material code, one for the sheet, two for
                ' the coatings and four for the edge tapes.
                Dim dir2 As String = GetValor("Chapas", ch1, 11)
                Dim dir7 As String = GetValor("Revestimento", rex1, 10)
                Dim dir7r As String = GetValor("Revestimento", rin1, 10)
                Dim dir3 As String = GetValor("Fitas", f11, 9)
                Dim dir4 As String = GetValor("Fitas", f21, 9)
                Dim dir5 As String = GetValor("Fitas", f31, 9)
                Dim dir6 As String = GetValor("Fitas", f41, 9)

                ' Image.FromFile keeps the file open until the bitmap is disposed, and LimparPecas
                ' disposes these bitmaps. When a path does not exist, the resource image is used
                ' in its place.
                Dim bmp2 As Bitmap = If(IO.File.Exists(dir2), Image.FromFile(dir2), My.Resources.image)
                Dim bmp7 As Bitmap = If(IO.File.Exists(dir7), Image.FromFile(dir7), My.Resources.image)
                Dim bmp7r As Bitmap = If(IO.File.Exists(dir7r), Image.FromFile(dir7r), My.Resources.image)
                Dim bmp3 As Bitmap = If(IO.File.Exists(dir3), Image.FromFile(dir3), My.Resources.image)
                Dim bmp4 As Bitmap = If(IO.File.Exists(dir4), Image.FromFile(dir4), My.Resources.image)
                Dim bmp5 As Bitmap = If(IO.File.Exists(dir5), Image.FromFile(dir5), My.Resources.image)
                Dim bmp6 As Bitmap = If(IO.File.Exists(dir6), Image.FromFile(dir6), My.Resources.image)

                ' A part is added only when the module's code matches the first cell of the
                ' current DtvModulos row. The bitmaps above are loaded before this test is made.
                If codmodulo = DtvModulos.Item(0, DtvModulos.CurrentRow.Index).Value Then

                    ' The column layout runs: 0 code, 1 description, 2 base, 3 height, 4
                    ' thickness, 5 Handle, 6 tape preview. Columns 7 to 20 are image and code
                    ' pairs for sheet, external coating, internal coating and the four tapes. Then
                    ' come 21 outros, 22 and 23 empty, 24 rota and 25 revbordas. LimparPecas and
                    ' the Outros buttons depend on these positions.
                    DtvPecas.Rows.Add(codpeca, descricao, basePeca, altura, esp, Handle, bmpprev, bmp2, ch1, bmp7, rex1, bmp7r, rin1, bmp3, f11, bmp4, f21, bmp5, f31, bmp6, f41, outros, Nothing, Nothing, rota, revbordas)

                End If

            Next

        End If
        pctLoading3.Visible = False
        lbLoading3.Visible = False

    End Sub

    ''' <summary>
    ''' The images are collected from the image columns 7, 9, 11, 13, 15, 17 and 19 before the rows
    ''' are cleared. They are disposed only after the grid no longer refers to them, so it never
    ''' paints a disposed image.
    ''' </summary>
    Private Sub LimparPecas()
        Dim imagens As New List(Of Image)
        For Each linha As DataGridViewRow In DtvPecas.Rows
            For Each col As Integer In New Integer() {7, 9, 11, 13, 15, 17, 19}
                Dim img As Image = TryCast(linha.Cells(col).Value, Image)
                If img IsNot Nothing Then imagens.Add(img)
            Next
        Next
        DtvPecas.Rows.Clear()
        For Each img As Image In imagens
            img.Dispose()
        Next
    End Sub

#Region " 2.3 Busca "

    ''' <summary>
    ''' Filters DtvPecas as the user types. A row stays visible if any non-image cell contains the
    ''' typed text, with both sides trimmed and lowercased.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

        Dim row As Integer = DtvPecas.Rows.Count - 1
        Dim row2 As Integer = row
        Dim col As Integer = DtvPecas.Columns.Count - 1
        Dim columnIndex As Integer
        Dim data As String = Nothing
        Dim data2 As String = Nothing
        Dim image As New DataGridViewImageCell

        If TextBox3.Text <> "" Then

            'Alterei para Esconder todos os valores sempre antes de Inserir, caso comtrario após aparecer algumas linhas e digitar errado elas continuariam aparecendo
            While row2 >= 0
                DtvPecas.Rows.Item(row2).Visible = False
                row2 = row2 - 1
            End While

            row2 = 0

            ' For example, typing " LAT" shows a row whose description is "Lateral". A numeric
            ' cell such as 550 is turned into "550", so typing "55" matches it too.
            While row2 <> DtvPecas.Rows.Count 'Loop through all the rows starting from first to last

                For columnIndex = 0 To col Step 1
                    If Not IsDBNull(DtvPecas.Item(columnIndex, row2).Value) Then
                        ' Image columns are skipped by comparing each cell's EditType with the
                        ' EditType of a fresh DataGridViewImageCell.
                        If DtvPecas.Rows(row2).Cells(columnIndex).EditType IsNot image.EditType Then
                            data = LCase(LTrim(RTrim((DtvPecas.Item(columnIndex, row2).Value))))
                            data2 = LCase(LTrim(RTrim((TextBox3.Text))))
                            If data.ToString().Contains(data2) Then 'search Value found.
                                DtvPecas.Rows.Item(row2).Visible = True 'Show Value in Column found
                                ' After the first matching cell, the rest of that row's columns
                                ' are not checked.
                                Exit For 'Stop searching the columns of this row

                            End If
                        End If
                    End If

                Next
                columnIndex = 0
                row2 = row2 + 1

            End While
        Else
            ' An empty search box makes every row visible again.
            For Each row3 As DataGridViewRow In DtvPecas.Rows
                DtvPecas.Rows.Item(row3.Index).Visible = True
            Next
        End If

    End Sub

#End Region

#Region " 2.4 Materias "

    ''' <summary>
    ''' Switching between these radio buttons raises CheckedChanged on both the button being cleared
    ''' and the one being checked, so SelectMat runs twice for each switch.
    ''' </summary>
    Private Sub rdchapa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdchapa.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdrevext_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdrevext.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdrevint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdrevint.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdfitesq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdfitesq.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdfitaci_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdfitaci.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdfitdir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdfitdir.CheckedChanged
        SelectMat()
    End Sub

    Private Sub rdfitaba_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdfitaba.CheckedChanged
        SelectMat()
    End Sub

#End Region

#End Region

End Class
End Namespace
