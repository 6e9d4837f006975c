' Presents a fixed-size dialog of picture buttons for choosing where a door or handle replacement
' is applied in the active AutoCAD drawing, and carries out the lower-only choice. The constructor
' stores the document, editor, database and SQL connection in shared state, resets the part,
' material and edge-tape lists, and locks the document, holding that lock until Dispose. Load
' attaches optional button images and reads two configuration values. Choosing the lower-only
' button hides this dialog, shows FrmEditor modally, reads the selected front row from its grid
' and hands the values to UpdatePortas. Every shown handler ends by calling Dispose, which frees
' the images and the lock.
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAplicar
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                ' The images are Bitmaps created in Load. Each one is detached from its button
                ' before being disposed, so no button ever holds a disposed image. Buttons that
                ' are Nothing or have no image, for example because the file was missing, are
                ' skipped.
                For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {btnTodo, btnInf, btnSup, btnTot, btnMovel, btnUma}
                    If b IsNot Nothing AndAlso b.Image IsNot Nothing Then
                        Dim img As Image = b.Image
                        b.Image = Nothing
                        img.Dispose()
                    End If
                Next
                ' Releases the lock taken in the constructor. Clearing the field keeps a repeated
                ' Dispose call from disposing the lock twice.
                If docLock IsNot Nothing Then
                    docLock.Dispose()
                    docLock = Nothing
                End If
            End If
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the images or the
            ' lock throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnInf = New System.Windows.Forms.Button()
        Me.btnSup = New System.Windows.Forms.Button()
        Me.btnTot = New System.Windows.Forms.Button()
        Me.btnMovel = New System.Windows.Forms.Button()
        Me.btnUma = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnTodo = New System.Windows.Forms.Button()
        Me.btnGerenciar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnInf
        '
        Me.btnInf.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInf.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnInf.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInf.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnInf.Location = New System.Drawing.Point(16, 16)
        Me.btnInf.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnInf.Name = "btnInf"
        Me.btnInf.Size = New System.Drawing.Size(120, 120)
        Me.btnInf.TabIndex = 0
        Me.btnInf.Text = "Somente Inferiores"
        Me.btnInf.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInf.UseVisualStyleBackColor = False
        '
        'btnSup
        '
        Me.btnSup.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSup.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSup.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSup.Location = New System.Drawing.Point(146, 16)
        Me.btnSup.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnSup.Name = "btnSup"
        Me.btnSup.Size = New System.Drawing.Size(120, 120)
        Me.btnSup.TabIndex = 1
        Me.btnSup.Text = "Somente Superiores"
        Me.btnSup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSup.UseVisualStyleBackColor = False
        '
        'btnTot
        '
        Me.btnTot.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnTot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTot.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnTot.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTot.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTot.Location = New System.Drawing.Point(276, 16)
        Me.btnTot.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnTot.Name = "btnTot"
        Me.btnTot.Size = New System.Drawing.Size(120, 120)
        Me.btnTot.TabIndex = 2
        Me.btnTot.Text = "Somente Totais"
        Me.btnTot.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTot.UseVisualStyleBackColor = False
        '
        'btnMovel
        '
        Me.btnMovel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnMovel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMovel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnMovel.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMovel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMovel.Location = New System.Drawing.Point(146, 144)
        Me.btnMovel.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnMovel.Name = "btnMovel"
        Me.btnMovel.Size = New System.Drawing.Size(120, 120)
        Me.btnMovel.TabIndex = 3
        Me.btnMovel.Text = "Somente um Movel"
        Me.btnMovel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMovel.UseVisualStyleBackColor = False
        '
        'btnUma
        '
        Me.btnUma.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUma.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnUma.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUma.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUma.Location = New System.Drawing.Point(276, 144)
        Me.btnUma.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnUma.Name = "btnUma"
        Me.btnUma.Size = New System.Drawing.Size(120, 120)
        Me.btnUma.TabIndex = 4
        Me.btnUma.Text = "Somente uma porta"
        Me.btnUma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUma.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Location = New System.Drawing.Point(16, 332)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(380, 51)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnTodo
        '
        Me.btnTodo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnTodo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTodo.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnTodo.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTodo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTodo.Location = New System.Drawing.Point(16, 144)
        Me.btnTodo.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnTodo.Name = "btnTodo"
        Me.btnTodo.Size = New System.Drawing.Size(120, 120)
        Me.btnTodo.TabIndex = 6
        Me.btnTodo.Text = "Todo projeto"
        Me.btnTodo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTodo.UseVisualStyleBackColor = False
        '
        'btnGerenciar
        '
        Me.btnGerenciar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGerenciar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGerenciar.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGerenciar.Location = New System.Drawing.Point(16, 273)
        Me.btnGerenciar.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnGerenciar.Name = "btnGerenciar"
        Me.btnGerenciar.Size = New System.Drawing.Size(380, 51)
        Me.btnGerenciar.TabIndex = 7
        Me.btnGerenciar.Text = "Gerenciar Modelos"
        Me.btnGerenciar.UseVisualStyleBackColor = True
        '
        'FrmAplicar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 396)
        Me.Controls.Add(Me.btnGerenciar)
        Me.Controls.Add(Me.btnTodo)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnUma)
        Me.Controls.Add(Me.btnMovel)
        Me.Controls.Add(Me.btnTot)
        Me.Controls.Add(Me.btnSup)
        Me.Controls.Add(Me.btnInf)
        Me.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAplicar"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trocar portas ou puxadores - Onde Aplicar"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' WithEvents lets the Click handlers below bind through Handles clauses. All six picture
    ''' buttons carry DialogResult OK, while Cancelar carries Cancel.
    ''' </summary>
    Friend WithEvents btnInf As System.Windows.Forms.Button
    Friend WithEvents btnSup As System.Windows.Forms.Button
    Friend WithEvents btnTot As System.Windows.Forms.Button
    Friend WithEvents btnMovel As System.Windows.Forms.Button
    Friend WithEvents btnUma As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnTodo As System.Windows.Forms.Button
    Friend WithEvents btnGerenciar As System.Windows.Forms.Button

    'Concatenando strings
    Const XDOMUS As String = "(1001,DOMUS)(1000,"
    ''' <summary>
    ''' These prefixes follow a textual extended-data layout in which group 1001 names the
    ''' registered application and group 1000 opens a string value. XDOMUSF also inserts a 1002 "{"
    ''' control group before the string. Each prefix ends at "(1000," with no closing parenthesis.
    ''' </summary>
    Const XDOMUSF As String = "(1001,DOMUS)(1002,{)(1000,"

    Const XTIPOAJU As String = "(1001,tipoaju)(1000," 'Grupo para a edição push pull
    Const XFERRAGENS As String = "(1001,FERRAGENS)(1000,"
    Const XCORR As String = "(1001,CORR)(1000," 'Grupo para a edição push pull
    Const XDOBR As String = "(1001,DOBR)(1000," 'Grupo para a edição push pull
    Const XLOCK As String = "(1001,LOCK)(1000," 'Grupo para a edição push pull

    Dim XdataAju, XdataString, XdataCorr, XdataFerr, XdataDobr, XdataLock As String

    ''' <summary>
    ''' Public so the chosen scope stays readable from outside the form. Cancelar sets it to 0 and
    ''' the lower-only button sets it to 1, each before calling Dispose.
    ''' </summary>
    Public tipo As Integer = 0

    Private ModSelect As String = Nothing

    ''' <summary>
    ''' A class-level Dim without an As clause is typed Object, not inferred, so these fields hold
    ''' boxed values such as a boxed Double 0.0 or Nothing, and their later uses are late bound.
    ''' </summary>
    Dim dwgBorda = Nothing
    Dim BordaLarg = 0.0
    Dim BordaAlto = 0.0
    Dim BordaEspe = 0.0
    Dim BordaDescr = Nothing
    Dim BordaTex = Nothing
    Dim BordaColor = Nothing
    Dim BordaRefr = Nothing
    Dim BordaRefl = Nothing
    Dim BordaOpac = Nothing
    'neu
    Dim aa = 0.0
    Dim bb = 0.0
    Dim cc = 0.0
    Dim dd = 0.0
    Dim ee = 0.0
    '-----------------
    '' Puxadores
    Dim dwgPux = Nothing
    Dim PuxLarg = 0.0
    Dim PuxAlto = 0.0
    Dim PuxEspe = 0.0
    Dim PuxDescr = Nothing
    Dim PuxTex = Nothing
    Dim PuxColor = Nothing
    Dim PuxRefr = Nothing
    Dim PuxRefl = Nothing
    Dim PuxOpac = Nothing
    'neu Alteração das portas
    Dim xaa = 0.0
    Dim xbb = 0.0
    Dim xcc = 0.0
    Dim xdd = 0.0
    Dim xee = 0.0
    Dim xff = 0.0
    '-----------------
    '' Pontaletes
    Dim PontLarg = 0.0
    Dim PontAlto = 0.0
    Dim PontProf = 0.0
    'neu Alteração das portas
    Dim zaa = 0.0
    Dim zbb = 0.0
    Dim zcc = 0.0
    Dim zdd = 0.0
    Dim zee = 0.0
    Dim zff = 0.0
    '-----------------
    '''Chapa do Móvel
    Dim ChapaDescr = Nothing
    Dim ChapaTex = Nothing
    Dim ChapaColor = Nothing
    Dim ChapaRefr = Nothing
    Dim ChapaRefl = Nothing
    Dim ChapaOpac = Nothing

    Dim flagCorr As Boolean = False
    Dim flagFerr As Boolean = False

    ' Tabela
    Dim posInfV As Single = 0.0
    Dim posInfH As Single = 0.0
    Dim posSupV As Single = 0.0
    Dim posSupH As Single = 0.0
    Dim posTotV As Single = 0.0
    Dim posTotH As Single = 0.0
    Dim ItemTabela() As String
    Dim ContentTabela As String

    Dim grp As AutoCAD.DatabaseServices.Group
    Dim flagEdit As Boolean = False
    Dim FrmLoad As FrmLoading
    Dim nome As String = String.Empty

    Dim Largura As Double
    Dim Profundidade As Double
    Dim Espessura As Double
    Dim registro As String = String.Empty
    Dim bName As String = String.Empty
    Dim flag1, flag2 As Boolean
    Dim tipopux As Integer = 0
    Dim CodCorr As String = Nothing
    Dim descCorr As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Single gives 0, so these three fields start at 0 rather than in an
    ''' empty state.
    ''' </summary>
    Dim valCorr As Single = Nothing
    Dim qtdCorr As Single = Nothing
    Dim valTotalCorr As Single = Nothing
    Dim tipomovel As String = Nothing
    Dim idHand As String = String.Empty
    Dim idlayer As String = String.Empty
    Dim id As String = String.Empty
    Dim nvalxdata As String = String.Empty
    Dim flag3 As Boolean = False

    Dim contlista() As String
    Dim contlista3() As String
    Dim CodPeca As String = String.Empty
    Dim Modulo As String = String.Empty
    Dim TipoModulo As String = Nothing
    Dim gr As String
    Dim Ch As String
    Dim F1 As String
    Dim F2 As String
    Dim F3 As String
    Dim F4 As String
    Dim Fin As String
    Dim Fex As String
    Dim Tabela As String
    Dim TabelaAtual As String
    Dim rota As String
    Dim flagMat As String
    Dim RevBordas As String
    Dim DescriPeca As String
    Dim Borda2 As String
    Dim Travessa As String
    Dim Puxador As String
    Dim ExCh As String = String.Empty
    Dim outros As String = String.Empty
    Dim terminal As String = String.Empty
    Dim dwgterminal As String = String.Empty
    Dim blknome As String = String.Empty
    Dim blklayer As String = String.Empty
    Dim blkespe As String = String.Empty
    Dim contlista2() As String
    Dim contFerragens() As String
    Dim StrFerragens As String = String.Empty
    Dim CodPeca2 As String = String.Empty
    Dim contar As Integer = 0
    Dim La As String = String.Empty
    Dim Al As String = String.Empty
    Dim Pr As String = String.Empty
    Dim Rt As String = String.Empty
    Dim pWidth As Single = 0
    Dim pHeight As Single = 0
    Dim ptinsx As Double = 0
    Dim ptinsy As Double = 0
    Dim ptinsz As Double = 0
    Dim contlayer() As String
    Dim flagPorta As Boolean = False
    Dim cPorta As String = Nothing
    Dim MAIN_TRANS As Transaction
    Dim GRDICTIONARY As DBDictionary
    Dim MODEL_SPACE As BlockTableRecord
    Dim MAIN_BT As BlockTable
    Dim RtAtual As Single = -9999
    Dim lado As Integer = 1
    Dim Ponto As BlockReference
    ''' <summary>
    ''' Held from construction until Dispose. Any new way out of the form must reach Dispose, or the
    ''' drawing stays locked.
    ''' </summary>
    Private docLock As DocumentLock

    ''' <summary>
    ''' The ByRef parameters are only read here. The assignments fill shared fields (doc, ed, db,
    ''' conexão) declared outside this class. Constructing this form therefore replaces whatever
    ''' document and connection those fields held, and it resets the three lists to empty.
    ''' </summary>
    Public Sub New(ByRef document As Document, ByRef conexao As SqlClient.SqlConnection)
        InitializeComponent()

        doc = document
        ed = doc.Editor
        db = doc.Database
        conexão = conexao

        ListaPecas = New List(Of Pecas)

        ListaMateriais = New List(Of Materiais)

        ListaFitas = New List(Of Fitas)

        FrmLoad = New FrmLoading()
        FrmLoad.mo = -1

        docLock = doc.LockDocument()
    End Sub

    Private Sub FrmAplicar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each image is optional. File.Exists tests the path as built from xres, while the Bitmap
        ' receives the same path with backslashes turned into forward slashes. A missing file
        ' leaves the button text-only.
        If File.Exists(xres & "ptas_todos.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_todos.png", "\", "/"))
            btnTodo.Image = DirectCast(bmp, Image)
        End If

        If File.Exists(xres & "ptas_inf.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_inf.png", "\", "/"))
            btnInf.Image = DirectCast(bmp, Image)
        End If

        If File.Exists(xres & "ptas_sup.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_sup.png", "\", "/"))
            btnSup.Image = DirectCast(bmp, Image)
        End If

        If File.Exists(xres & "ptas_tot.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_tot.png", "\", "/"))
            btnTot.Image = DirectCast(bmp, Image)
        End If

        If File.Exists(xres & "ptas_um_mov.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_um_mov.png", "\", "/"))
            btnMovel.Image = DirectCast(bmp, Image)
        End If

        If File.Exists(xres & "ptas_uma.png") Then
            Dim bmp As New Bitmap(Replace(xres & "ptas_uma.png", "\", "/"))
            btnUma.Image = DirectCast(bmp, Image)
        End If

        ' The Config results go to the shared fields filetex and confTampos and are read again
        ' each time the form loads.
        filetex = Config("dirtex")

        confTampos = Config("Tampos")

    End Sub

    ''' <summary>
    ''' Cancel path: tipo 0 records that nothing was applied, and Dispose releases the document lock
    ''' and the button images.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        tipo = 0
        Dispose()
    End Sub

    ''' <summary>
    ''' Lower-only scope: tipo is set to 1 before the editor opens, and that same value is later
    ''' passed to UpdatePortas as the scope.
    ''' </summary>
    Private Sub btnInf_Click(sender As Object, e As EventArgs) Handles btnInf.Click
        tipo = 1

        'FrmEditor não exibido como dialogo modal. Exibido apenas para pegar as infos para a edição push pull
        MainInstance = New FrmEditor()
        MainInstance.TipoAplic = 1                  'Aplicar
        Me.Hide()                                   'Esconde Onde Aplicar
        ' Hiding this form first leaves only the editor on screen while it runs modally. Its
        ' DialogResult is checked after it closes.
        MainInstance.ShowDialog()                   'Exibido apenas para serem capturados os dados de exibição
        If MainInstance.DialogResult = DialogResult.OK Then

            ' Every value comes from the grid's current row by fixed column index: 1 code, 3
            ' height, 6 thickness, 7 description, 8 and 9 normal and rotated texture, 11 invert,
            ' 12 handle count, 13 reflection. CurrentRow must be set, and reordering the editor's
            ' columns would shift these values.
            Dim codigoPorta As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(1).Value
            Dim upAltura As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(3).Value
            Dim upEspessura As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(6).Value
            Dim upDescricao As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(7).Value
            Dim upTexturaNormal As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(8).Value
            Dim upTexturaGirada As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(9).Value

            ' Starts as "1", since the Integer converts to String, and becomes "4" when either
            ' direction radio button on the editor is checked. With neither checked it stays "1".
            Dim upQuantidade As String = 1
            If MainInstance.rdDir.Checked Or MainInstance.rdEsq.Checked Then
                upQuantidade = 4
            End If

            ' A blank or whitespace-only cell trims to an empty string, which VB treats as equal
            ' to Nothing, so the result is 0. A cell holding "1" converts to 1.
            Dim InvertePorta As Integer = If(Trim(MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(11).Value) <> Nothing, MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(11).Value, 0)
            Dim qdtepuxadores As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(12).Value
            Dim Reflexao As String = MainInstance.DtvFrentes.Rows(MainInstance.DtvFrentes.CurrentRow.Index).Cells(13).Value

            ' The arguments are positional, so their order must match the parameters of
            ' UpdatePortas. tipo carries the lower-only scope.
            UpdatePortas(codigoPorta, tipo, upAltura, upEspessura, upDescricao, upTexturaNormal, upTexturaGirada, upQuantidade, Reflexao, InvertePorta, qdtepuxadores)
        End If

        ' Runs whether or not the editor returned OK, so the document lock is released on both
        ' outcomes.
        Dispose()

    End Sub

End Class
