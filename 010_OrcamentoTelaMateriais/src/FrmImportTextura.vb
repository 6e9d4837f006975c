' Imports texture and drawing files from a chosen folder tree as catalog records in the Materiais
' table, with the kind of item chosen in CbTipo for the whole run. Button1_Click drives a run:
' Contabilizar walks the tree first to fill Total and rename accented file names, then Cadastrar
' walks it again, derives codes, descriptions, sizes and prices from each file name and its
' folder, and calls SetRegistro once per record. SetRegistro builds the insert through CmdMaterial
' from form-level fields, so every field must hold the current record's values before each call,
' and writes a tab-separated result line to the log held in sw. Progress, error count and the stop
' flag are form fields that Button1_Click resets before or after each run.
Imports System.Data.SqlClient
Imports System.IO
Public Class FrmImportTextura
    ''' <summary>
    ''' Selected index of CbTipo, copied at the start of each run; it picks the Case in Cadastrar
    ''' and decides whether Contabilizar counts every file or only .dwg files.
    ''' </summary>
    Dim tipoItem As Integer = Nothing
    ''' <summary>
    ''' Brand code from the "cod=nome" item chosen in CbMarcas; it is written to the Marca column of
    ''' every record.
    ''' </summary>
    Dim codmarca$ = Nothing
    ''' <summary>
    ''' Brand name from the same item; its first two characters open most generated codes, and it
    ''' also names the log file.
    ''' </summary>
    Dim nomemarca$ = Nothing

    ''' <summary>
    ''' Log writer that Button1_Click opens before Cadastrar; SetRegistro writes one line per record
    ''' to it, ending in "Sucess - Ok" or "Failed - " plus the error message.
    ''' </summary>
    Dim sw As StreamWriter
    ''' <summary>
    ''' Prss is the percent shown in the progress bar: Cfile files handled so far, out of the Total
    ''' counted by Contabilizar.
    ''' </summary>
    Private Prss As Single = 0
    Dim Cfile As Integer = 0
    Dim Total As Integer = 0
    ''' <summary>
    ''' Failed inserts in the current run, shown in the closing message and reset afterwards.
    ''' </summary>
    Dim countErros As Integer = 0
    Dim linha As String = Nothing
    Dim registro As String = Nothing
    Dim CodFita As String = Nothing
    Dim CodFundo As String = Nothing
    ''' <summary>
    ''' Set once the user answers No to the error prompt, so the remaining failures of this run are
    ''' only logged and no longer asked about; cleared at the start of each run.
    ''' </summary>
    Dim flagSair As Boolean = False

    ' Dados para campos do tabela materiais
    Dim Codigo As String = Nothing
    ''' <summary>
    ''' These fields hold the record being built; CmdMaterial reads them directly, so Cadastrar must
    ''' set each one before every SetRegistro call.
    ''' </summary>
    Dim Descricao As String = Nothing
    ''' <summary>
    ''' A String that starts as "0" through the implicit conversion of 0; each Case assigns a number
    ''' that is written to the Tipo column.
    ''' </summary>
    Dim Categoria As String = 0
    Dim Marca As String = Nothing
    Dim Fornecedor As String = 0
    Dim Valor As Double = 0
    Dim Markup As Double = 0
    Dim Desp As Double = 0
    ''' <summary>
    ''' Kept as a String because CmdMaterial replaces a decimal comma in it with a dot before the
    ''' insert.
    ''' </summary>
    Dim ValorFinal As String = 0
    Dim Base As Single = 0
    Dim Altura As Single = 0
    Dim Espess As Single = 0
    Dim BaseMin As Single = 0
    Dim AlturaMin As Single = 0
    Dim Veio As Integer = 0
    ''' <summary>
    ''' Supplier-side code built from the item kind, folder and file name; written to CodigoExt.
    ''' </summary>
    Dim CodFornecedor As String = 0
    Dim ModCalc As Integer = 0
    Dim Aumento As Single = 0
    ''' <summary>
    ''' Custom and CodBar are only read in this file, so AddParam sends them as empty strings.
    ''' </summary>
    Dim Custom As String = Nothing
    Dim CodBar As String = Nothing
    Dim Prev As String = Nothing
    Dim Dwg As String = Nothing
    Dim userColor As Integer = 0
    ''' <summary>
    ''' Also a String set from a number; Cadastrar resets it to "0" for each file and some Cases
    ''' assign a colour value.
    ''' </summary>
    Dim cColor As String = 0
    Dim MatWidht As Single = 0
    Dim MatHeight As Single = 0
    Dim MatRot As Single = 0
    Dim MatBritness As Single = 0
    Dim MatGlossness As Single = 0
    Dim MatReflection As Single = 0
    Dim MatTransparency As Single = 0
    ''' <summary>
    ''' These two go to MatMap and MatBumpImg and are never assigned here, so each insert sends
    ''' their initial 0.
    ''' </summary>
    Dim MatUseBump As Single = 0
    Dim QuaroViaBump As Single = 0
    Dim MatValueBump As Single = 0
    ''' <summary>
    ''' Values for columns A to Z of Materiais; they keep their initial "0" for every record
    ''' inserted by this form.
    ''' </summary>
    Dim aa$ = "0", bb$ = "0", cc$ = "0", dd$ = "0", ee$ = "0", ff$ = "0", gg$ = "0", hh$ = "0", ii$ = "0", jj$ = "0", kk$ = "0", ll$ = "0", mm$ = "0", nn$ = "0", oo$ = "0", pp$ = "0", qq$ = "0", rr$ = "0", ss$ = "0", tt$ = "0", uu$ = "0", vv$ = "0", ww$ = "0", xx$ = "0", yy$ = "0", zz$ = "0"
    ''' <summary>
    ''' Linked material codes for the mat1 to mat3 columns; they are not cleared per file in
    ''' Cadastrar, so they keep the last value a Case gave them until another assignment.
    ''' </summary>
    Dim mat1 As String = ""
    Dim mat2 As String = ""
    Dim mat3 As String = ""

    ''' <summary>
    ''' Selects the first item kind, checks the texture root and loads the brand list; the form
    ''' closes at once when the configured folder does not exist.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CbTipo.SelectedIndex = 0

        ' dirTex is the texture root; Cadastrar later cuts it off the front of each file path so
        ' Img and Dwg are stored relative to it.
        dirTex = GetConfig("dirtex")
        If Not Directory.Exists(dirTex) Then
            MsgBox("O diretório das texturas não foi encontrado! Defina o diretório das texturas nas configurações do programa.")
            Close()
            Exit Sub
        End If

        ' Runs only after the folder check passed, so the brand list is never filled for a form
        ' that is closing.
        PreencherMarcas()
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs a full import of the folder in TextBox1 for the item kind in CbTipo and the brand in
    ''' CbMarcas.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Index 0 is the blank entry added by PreencherMarcas, meaning no brand; any other item is
        ' split at "=" into code and name.
        If CbMarcas.SelectedIndex > 0 Then
            Dim Marca = CbMarcas.SelectedItem.ToString.Split("=")
            codmarca = Marca(0)
            nomemarca = Trim(Marca(1))
        Else
            ' With no brand the code becomes "0" and the name Nothing, which makes the code
            ' builders in Cadastrar skip the brand prefix.
            codmarca = 0
            nomemarca = Nothing
        End If

        ' The log is named after the brand, for example "ABC.txt", or "import.txt" when no brand
        ' is chosen, and lives in the application folder.
        Dim importFileName$ = If(nomemarca <> Nothing, Trim(nomemarca) & ".txt", "import.txt")

        Try
            tipoItem = CbTipo.SelectedIndex

            lbProg.Visible = True
            ProgressBar1.Visible = True

            flagSair = False
            ' The counting pass must run before Cadastrar because Total is the divisor of the
            ' progress percent; it also renames accented files, so the second pass sees the new
            ' names.
            Call Contabilizar(TextBox1.Text, False)
            ' A new StreamWriter on this path replaces any earlier log of the same name, and it
            ' must be open before Cadastrar since SetRegistro writes to it.
            sw = New StreamWriter(My.Application.Info.DirectoryPath & "\" & importFileName)
            Call Cadastrar(TextBox1.Text, False)
            sw.Close()
            ' The error count is only appended when at least one record failed.
            MsgBox("Processo concluído!" & If(countErros > 0, vbCrLf &
                   countErros & " - Itens não puderam ser inseridos.", Nothing), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
        ' Counters are reset after the run so the next run counts and divides from zero; without
        ' this Total would keep growing across runs.
        Prss = 0
        Cfile = 0
        Total = 0
        countErros = 0
    End Sub
    ''' <summary>
    ''' Fills CbMarcas with a blank first item followed by "code=name" items from the first two
    ''' columns of the Marcas table; Button1_Click depends on this format when it splits at "=".
    ''' </summary>
    Private Sub PreencherMarcas()
        CbMarcas.Items.Clear()
        CbMarcas.Items.Add("")
        For Each r As DataRow In MarcasDS().Tables("Marcas").Rows
            Dim cod = r.Item(0).ToString
            Dim nome = r.Item(1).ToString
            CbMarcas.Items.Add(cod & "=" & nome)
        Next
    End Sub

    ''' <summary>
    ''' Counts the files the import will handle, going into every subfolder, and adds them to Total.
    ''' flagLinha is passed along but does not change the count.
    ''' </summary>
    Private Sub Contabilizar(dir As String, flagLinha As Boolean)
        If Directory.Exists(dir) Then
            Try
                'import files from dir
                Dim dirF As New DirectoryInfo(dir)
                For Each file As FileInfo In dirF.GetFiles()
                    ' Renames a file whose name has accents to its accent-free name before counting
                    ' it. Any exception in this Try ends the count for the rest of this folder
                    ' without a message.
                    If RemoveCaractEsp(file.Name) <> file.Name Then Rename(file.FullName, file.FullName.Substring(0, file.FullName.LastIndexOf(IO.Path.DirectorySeparatorChar)) & IO.Path.DirectorySeparatorChar & RemoveCaractEsp(file.Name))
                    ' Indexes 3 to 11 count only .dwg files, matching the files Cadastrar turns
                    ' into records for them.
                    If (tipoItem >= 3) And (tipoItem < 12) Then
                        If LCase(file.Extension) = ".dwg" Then
                            Total += 1
                        End If
                    Else
                        Total += 1
                    End If
                    Application.DoEvents()
                Next
                ' Subfolders are counted after the files of this folder, mirroring the order
                ' Cadastrar uses.
                For Each subf As DirectoryInfo In dirF.GetDirectories()
                    Contabilizar(subf.FullName, True)
                    Application.DoEvents()
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Second pass over the tree: for each file it clears the record fields, derives a short item
    ''' code from the file name, fills the fields for the selected kind and inserts one or more
    ''' records through SetRegistro. flagLinha is True for subfolders, whose name then becomes the
    ''' line prefix.
    ''' </summary>
    Private Sub Cadastrar(dir As String, flagLinha As Boolean)
        ' IsDisposed becomes True when the user chooses to leave after an error in SetRegistro,
        ' which stops the walk from entering further folders.
        If Directory.Exists(dir) And Not IsDisposed Then
            Try
                'import files from dir
                Dim dirF As New DirectoryInfo(dir)
                For Each arq As FileInfo In dirF.GetFiles()
                    Application.DoEvents()
                    ' Every per-record field is cleared here so values from the previous file do
                    ' not leak into the next; fields missing from this list keep whatever they
                    ' last held.
                    Codigo = Nothing
                    CodFornecedor = Nothing
                    Descricao = Nothing
                    Base = 0
                    Altura = 0
                    Espess = 0
                    BaseMin = 0
                    AlturaMin = 0
                    Veio = 0
                    Valor = 0
                    Categoria = 0
                    Prev = Nothing
                    Dwg = Nothing
                    Marca = Nothing
                    linha = Nothing
                    Desp = 0
                    Markup = 0
                    ModCalc = 0
                    MatWidht = 0
                    MatHeight = 0
                    MatRot = 0
                    MatBritness = 0
                    MatGlossness = 0
                    MatReflection = 0
                    MatTransparency = 0
                    userColor = 0
                    cColor = 0
                    CodFita = Nothing
                    CodFundo = Nothing
                    registro = Nothing

                    ' Only files inside a subfolder get a line name; files in the chosen root
                    ' folder get no line part in their codes or descriptions.
                    If flagLinha Then linha = dirF.Name
                    ' The name without extension is cut at the last dot, so a file name without
                    ' any dot makes Substring throw and the Catch below ends this folder with a
                    ' message.
                    Dim desc As String = arq.Name.Substring(0, arq.Name.LastIndexOf("."))
                    Dim descArray As String() = Nothing
                    ' The first separator found decides the split: a space wins over "-", which
                    ' wins over "_"; "Carvalho-Hanover_2" splits only at "-".
                    If desc.Contains(" ") Then
                        descArray = desc.Split(" ")
                    ElseIf desc.Contains("-") Then
                        descArray = desc.Split("-")
                    ElseIf desc.Contains("_") Then
                        descArray = desc.Split("_")
                    Else
                        ' With no separator the array gets two slots and the second stays Nothing,
                        ' so the two-part test below still sees Count > 1.
                        ReDim descArray(1)
                        descArray(0) = desc
                    End If

                    Dim codItem As String = Nothing
                    ' Only sheets (index 0) get a short code. Two parts with a non-numeric second
                    ' part give three letters plus two: "Carvalho Hanover" gives "CarHa". A
                    ' numeric or missing second part gives the first five letters of the first:
                    ' "Branco 2" gives "Branc". Other kinds keep the whole name.
                    If (descArray.Count > 1) And tipoItem = 0 Then
                        If descArray(1) <> Nothing And Not IsNumeric(Trim(descArray(1))) Then
                            codItem = If(descArray(0).Length > 3, descArray(0).Substring(0, 3), descArray(0)) & If(descArray(1).Length > 2, descArray(1).Substring(0, 2), descArray(1))
                        Else
                            codItem = If(descArray(0).Length > 5, descArray(0).Substring(0, 5), descArray(0))
                        End If
                    ElseIf (desc.Length > 5) And tipoItem = 0 Then
                        codItem = desc.Substring(0, 5)
                    Else
                        codItem = desc

                    End If
                    ' The code is uppercased and stripped of accents, so "CarHa" becomes "CARHA".
                    codItem = RemoveCaractEsp(codItem.ToUpper)
                    ' Full file name without extension, accents removed, used in CodFornecedor and
                    ' Descricao for every kind.
                    Dim descTex As String = RemoveCaractEsp(arq.Name.Substring(0, arq.Name.LastIndexOf(".")))
                    ' Indexes with no Case here, such as 2 or 12 and above, insert nothing, yet
                    ' the file still advances Cfile below, just as Contabilizar counted it.
                    Select Case tipoItem
                        Case 0  'chapas e fitas
                            ' Code layout: two brand letters, two line letters, item code,
                            ' thickness. Brand "ABC", folder "madeiras" and file "Carvalho
                            ' Hanover.jpg" give "AB" & "MA" & "CARHA" & "15" = "ABMACARHA15". A
                            ' brand or folder name shorter than two characters makes Substring
                            ' throw.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "15"
                            CodFornecedor = "MDF15-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "MDF 15MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 2750
                            Altura = 1840
                            Espess = 15
                            BaseMin = 300
                            AlturaMin = 300
                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 10
                            MatReflection = 0
                            MatTransparency = 0
                            userColor = 0
                            cColor = 15787720
                            ' The test is on the lowercased file name: a name containing any
                            ' listed word gets Veio 0 and price 140, any other gets Veio 1 and
                            ' price 250.
                            If LCase(arq.Name).Contains("branco") Or LCase(arq.Name).Contains("preto") Or LCase(arq.Name).Contains("cinza") Or LCase(arq.Name).Contains("bege") Or LCase(arq.Name).Contains("creme") Or LCase(arq.Name).Contains("azul") Or LCase(arq.Name).Contains("acqua") Or LCase(arq.Name).Contains("citrino") Or LCase(arq.Name).Contains("mirtilo") Or LCase(arq.Name).Contains("gianduia") Or LCase(arq.Name).Contains("trufa") Or LCase(arq.Name).Contains("ovo") Then
                                Veio = 0
                                Valor = 140
                            Else
                                Veio = 1
                                Valor = 250
                            End If
                            ValorFinal = Valor
                            Categoria = 0
                            ' Relative path of the image under dirTex, for example dirTex "C:\Tex"
                            ' and file "C:\Tex\madeiras\x.jpg" give "\madeiras\x.jpg"; files
                            ' outside dirTex do not yield a relative path here.
                            Prev = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0

                            ' Edge band and back both point at the "P22" code, which this same
                            ' Case inserts further down as the 22 mm PVC band.
                            CodFita = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            CodFundo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            mat1 = CodFita : mat2 = CodFundo
                            SetRegistro()

                            ' The 18 mm sheet changes only code, texts, thickness and links; size,
                            ' grain, price, colour and image carry over from the 15 mm record just
                            ' inserted.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "18"
                            CodFornecedor = "MDF18-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "MDF 18MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Espess = 18
                            CodFita = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            CodFundo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            mat1 = CodFita : mat2 = CodFundo
                            SetRegistro()


                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "25"
                            CodFornecedor = "MDF25-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "MDF 25MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Espess = 25
                            CodFita = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            CodFundo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            mat1 = CodFita : mat2 = CodFundo
                            SetRegistro()


                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "09"
                            CodFornecedor = "MDF09-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "MDF 09MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Espess = 9
                            ' The 9 mm and 6 mm sheets carry no linked materials, so mat1 and mat2
                            ' are cleared and go to the database as empty strings.
                            mat1 = Nothing : mat2 = Nothing
                            SetRegistro()

                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "06"
                            CodFornecedor = "MDF06-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "MDF 06MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Espess = 6
                            mat1 = Nothing : mat2 = Nothing
                            SetRegistro()


                            ' Edge bands reuse the texture fields of the sheets but switch to
                            ' category 3, a 100 m roll (Base 100000) and the band width as Altura.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P22"
                            CodFornecedor = "PVC22-" & descTex.ToUpper
                            Descricao = "PVC 22MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 100000
                            Altura = 22
                            Espess = 0
                            BaseMin = 0
                            AlturaMin = 0
                            Valor = 70
                            Categoria = 3
                            Desp = 15
                            Markup = 0
                            ModCalc = 1
                            ' Price per metre of the roll: 70 / (100000 / 1000) = 70 / 100 = 0.7,
                            ' kept as text and passed through the comma-to-dot replacement in
                            ' CmdMaterial.
                            ValorFinal = Valor / (Base / 1000)
                            SetRegistro()

                            ' Desp 15, Markup 0 and ModCalc 1 are not set again here, so this band
                            ' and the ABS band keep the values given to the 22 mm PVC band.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "P35"
                            CodFornecedor = "PVC35-" & descTex.ToUpper
                            Descricao = "PVC 35MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 100000
                            Altura = 35
                            Espess = 0
                            BaseMin = 0
                            AlturaMin = 0
                            Valor = 70
                            Categoria = 3
                            ValorFinal = Valor / (Base / 1000)
                            SetRegistro()


                            ' Same roll and price as the PVC bands, with "A22" in the code and
                            ' Espess 1.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & "A22"
                            CodFornecedor = "ABS22-" & descTex.ToUpper
                            Descricao = "ABS 22MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 100000
                            Altura = 22
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Valor = 70
                            Categoria = 3
                            ValorFinal = Valor / (Base / 1000)
                            SetRegistro()
                        Case 1  'vidros
                            ' Glass uses "VID" when no brand is chosen, unlike the other kinds,
                            ' which then start the code with the line or the item code. Valor is
                            ' not set, so it stays 0 from the reset and so does ValorFinal.
                            Codigo = (If(nomemarca <> Nothing, nomemarca.Substring(0, 2), "VID")) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "VID4MM-" & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Descricao = "VIDRO 4MM " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 2800
                            Altura = 1300
                            Espess = 4
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 50
                            MatTransparency = 50
                            userColor = 0
                            cColor = 13158600

                            Categoria = 1
                            Prev = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            ValorFinal = Valor

                            SetRegistro()

                        Case 3  'perfis
                            ' Only drawings create records here; images next to them serve as
                            ' previews. Contabilizar counts only .dwg files for indexes 3 to 11 to
                            ' match this.
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If

                            ' For the drawing-based kinds the code is brand letters, line letters
                            ' and the whole accent-free file name, with no size suffix.
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "PERF-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "PERFIL " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 6000
                            Altura = 20
                            Espess = 70
                            BaseMin = 300
                            AlturaMin = 0
                            Veio = 0
                            Valor = 100


                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0
                            userColor = 1
                            cColor = 13158600

                            ' Price per metre of a 6 m profile: 100 / (6000 / 1000) = 100 / 6,
                            ' about 16.67.
                            ValorFinal = Valor / (Base / 1000)
                            Categoria = 5
                            ' The preview is the first image beside the drawing with the same base
                            ' name, tried in the order jpg, jpeg, png, bmp; with none found Img
                            ' stays empty. Replace removes every occurrence of dirTex from the
                            ' path, not only the leading one.
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Replace(dirTex, "")
                            End If

                            ' Stored relative to dirTex in the same way as the image path.
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()
                        ' Same values as profiles except the description text and category 7.
                        Case 4  'TRILHO
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If

                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "PERF-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "PERFIL TRILHO " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 6000
                            Altura = 20
                            Espess = 70
                            BaseMin = 300
                            AlturaMin = 0
                            Veio = 0
                            Valor = 100


                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0
                            userColor = 1
                            cColor = 13158600

                            ValorFinal = Valor / (Base / 1000)
                            Categoria = 7
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Replace(dirTex, "")
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()

                        ' Same values as profiles except the description, thickness 49 and
                        ' category 8.
                        Case 5  'puxadores em perfis
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If

                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "PERF-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "PUXADOR PERFIL " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 6000
                            Altura = 20
                            Espess = 49
                            BaseMin = 300
                            AlturaMin = 0
                            Veio = 0
                            Valor = 100


                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0
                            userColor = 1
                            cColor = 13158600

                            ValorFinal = Valor / (Base / 1000)
                            Categoria = 8
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Replace(dirTex, "")
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()

                        ' Handles are priced per unit (ValorFinal equals Valor, 5) with unit
                        ' sizes; userColor and cColor are not set, so they stay 0 from the reset.
                        Case 6  'puxadores 
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If

                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "PUX-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "PUXADOR " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 1
                            Altura = 1
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0
                            Valor = 5

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0

                            ValorFinal = Valor
                            Categoria = 9
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Replace(dirTex, "")
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Replace(dirTex, "")
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()


                        ' From here on preview paths are cut with Substring(dirTex.Length) rather
                        ' than Replace; both give the same result when the file sits under dirTex.
                        Case 7  'dobradiças 
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = "DOB-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                            Descricao = "DOBRADIÇA " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 1
                            Altura = 1
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0
                            Valor = 5

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 0
                            MatReflection = 0
                            MatTransparency = 0

                            ValorFinal = Valor
                            Categoria = 16
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Substring(dirTex.Length)
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()


                        ' One drawing yields eight slide records, one per length from 250 to 600
                        ' mm in steps of 50, all at price 30.
                        Case 8  'corredicas
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If
                            For i As Integer = 250 To 600 Step 50
                                ' The length suffix is i / 10, so a 350 mm slide of item "CORRX"
                                ' with no brand or line gets code "CORRX35", and 600 mm gives
                                ' "CORRX60".
                                Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem & i / 10
                                CodFornecedor = "CORR-" & If(linha <> Nothing, linha.ToUpper & "-", Nothing) & descTex.ToUpper
                                Descricao = "CORREDIÇA " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper & " " & i & "MM"
                                Base = i
                                Altura = 1
                                Espess = 1
                                BaseMin = 0
                                AlturaMin = 0
                                Veio = 0
                                Valor = 30

                                MatWidht = 1000
                                MatHeight = 1000
                                MatRot = 0
                                MatBritness = 0
                                MatGlossness = 0
                                MatReflection = 0
                                MatTransparency = 0

                                ValorFinal = Valor
                                ' mat1 holds the accent-free file name for each slide record and
                                ' keeps that value for later records, since Cadastrar does not
                                ' clear it.
                                mat1 = descTex.ToUpper
                                Categoria = 17
                                If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                    Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Substring(dirTex.Length)
                                ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                    Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Substring(dirTex.Length)
                                ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                    Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Substring(dirTex.Length)
                                ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                    Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Substring(dirTex.Length)
                                End If
                                Dwg = arq.FullName.Substring(dirTex.Length) & ""
                                Marca = codmarca
                                Desp = 0
                                Markup = 0
                                ModCalc = 0
                                SetRegistro()
                            Next
                        ' Devices reuse the generated code as supplier code and are priced per
                        ' unit at 1.
                        Case 9  'dispositivos
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = Codigo
                            Descricao = "DISP. " & If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 1
                            Altura = 1
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0
                            Valor = 1

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0

                            ValorFinal = Valor
                            Categoria = 19
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Substring(dirTex.Length)
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()

                        ' Screws reuse the code as supplier code, have no kind prefix in the
                        ' description and cost 0.1 per unit.
                        Case 10  'parafusos
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = Codigo
                            Descricao = If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 1
                            Altura = 1
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0
                            Valor = 0.1

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0

                            ValorFinal = Valor
                            Categoria = 18
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Substring(dirTex.Length)
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()
                        ' Same values as screws except category 15.
                        Case 11 'par. fita dupla.
                            If LCase(arq.Extension) <> ".dwg" Then
                                Continue For
                            End If
                            Codigo = If(nomemarca <> Nothing, nomemarca.Substring(0, 2), Nothing) & If(linha <> Nothing, linha.ToUpper.Substring(0, 2), Nothing) & codItem
                            CodFornecedor = Codigo
                            Descricao = If(linha <> Nothing, linha.ToUpper & " - ", Nothing) & descTex.ToUpper
                            Base = 1
                            Altura = 1
                            Espess = 1
                            BaseMin = 0
                            AlturaMin = 0
                            Veio = 0
                            Valor = 0.1

                            MatWidht = 1000
                            MatHeight = 1000
                            MatRot = 0
                            MatBritness = 0
                            MatGlossness = 70
                            MatReflection = 5
                            MatTransparency = 0

                            ValorFinal = Valor
                            Categoria = 15
                            If File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".jpeg").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".png").Substring(dirTex.Length)
                            ElseIf File.Exists(arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp") Then
                                Prev = (arq.FullName.Substring(0, arq.FullName.LastIndexOf(".")) & ".bmp").Substring(dirTex.Length)
                            End If
                            Dwg = arq.FullName.Substring(dirTex.Length)
                            Marca = codmarca
                            Desp = 0
                            Markup = 0
                            ModCalc = 0
                            SetRegistro()
                    End Select
                    ' Only files that reach this point advance progress; drawing-based kinds skip
                    ' non-.dwg files above with Continue For, matching how Contabilizar counted
                    ' them. Example: Total 40, tenth file gives CInt(10 * 100 / 40) = 25.
                    Cfile += 1
                    Prss = CInt(Cfile * 100 / Total)
                    ' Prss passes 100 only when more files are handled than were counted; raising
                    ' Maximum first keeps the ProgressBar from throwing when Value goes above it,
                    ' for example Maximum 100 and Prss 105 give Maximum 205.
                    If Prss > ProgressBar1.Maximum Then
                        ProgressBar1.Maximum += Prss
                        ProgressBar1.Value = Prss
                    Else
                        ProgressBar1.Value = Prss
                    End If
                    lbProg.Text = Prss & "%"
                Next
                ' Subfolders are handled after all files of this folder, each with flagLinha True
                ' so its own name becomes the line.
                For Each subf As DirectoryInfo In dirF.GetDirectories()
                    Cadastrar(subf.FullName, True)
                Next
            Catch ex As Exception
                ' Any exception in this folder, including one from a subfolder's recursion that
                ' reached here, ends the rest of this folder after showing its message.
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds every value as a string parameter; a Nothing value is sent as an empty string rather
    ''' than as a missing parameter.
    ''' </summary>
    Private Sub AddParam(cmd As SqlCommand, nome As String, valor As String)
        cmd.Parameters.AddWithValue(nome, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Builds the Materiais insert for the given code from the current form fields. FiltroTabela,
    ''' MatBumpWidth, MatBumpHeight, Enable and Selected get fixed literals; all other columns are
    ''' parameters.
    ''' </summary>
    Private Function CmdMaterial(cod As String) As SqlCommand
        Dim SetItem As String = ("INSERT INTO Materiais " & _
                               "([Codigo]," & _
                                 "[Descricao]," & _
                                 "[Fornecedor]," & _
                                 "[Marca]," & _
                                 "[Tipo]," & _
                                 "[Preco]," & _
                                 "[Desp]," & _
                                 "[Markup]," & _
                                 "[Valorfinal]," & _
                                 "[ModCalc]," & _
                                 "[Base]," & _
                                 "[Altura]," & _
                                 "[Espessura]," & _
                                 "[Aumento]," & _
                                 "[Img]," & _
                                 "[Veio]," & _
                                 "[CodigoExt]," & _
                                 "[FiltroTabela]," & _
                                 "[BaseMin]," & _
                                 "[AlturaMin]," & _
                                 "[UseColor]," & _
                                 "[MatColor]," & _
                                 "[MatWidth]," & _
                                 "[MatHeight]," & _
                                 "[MatRot]," & _
                                 "[MatBrilho]," & _
                                 "[MatReflection]," & _
                                 "[MatTransp]," & _
                                 "[MatMap]," & _
                                 "[MatBumpImg]," & _
                                 "[MatBumpWidth]," & _
                                 "[MatBumpHeight]," & _
                                 "[Dwg],[Custom],[BarCode],[Enable]," & _
                                 "[A],[B],[C],[D],[E],[F]," & _
                                 "[G],[H],[I],[J],[K],[L]," & _
                                 "[M],[N],[O],[P],[Q]," & _
                                 "[R],[S],[T],[U],[V]," & _
                                 "[W],[X],[Y],[Z],[Selected]," & _
                                 "[mat1],[mat2],[mat3])" & _
                                 "VALUES (@Codigo,@Descricao,@Fornecedor,@Marca,@Tipo,@Preco,@Desp,@Markup,@Valorfinal,@ModCalc,@Base,@Altura,@Espessura,@Aumento,@Img,@Veio,@CodigoExt,''," & _
                                 "@BaseMin,@AlturaMin,@UseColor,@MatColor,@MatWidth,@MatHeight,@MatRot,@MatBrilho,@MatReflection,@MatTransp,@MatMap,@MatBumpImg,'0','0',@Dwg,@Custom,@BarCode,'" & (0) & "'," & _
                                 "@A,@B,@C,@D,@E,@F,@G,@H,@I,@J,@K,@L,@M,@N,@O,@P,@Q,@R,@S,@T,@U,@V,@W,@X,@Y,@Z,'" & (0) & "',@mat1,@mat2,@mat3)")
        ' Uses the shared conexão; the caller opens it before executing and closes it afterwards.
        Dim Cmd As New SqlCommand(SetItem, conexão)
        AddParam(Cmd, "@Codigo", cod)
        AddParam(Cmd, "@Descricao", Descricao)
        AddParam(Cmd, "@Fornecedor", Fornecedor)
        AddParam(Cmd, "@Marca", Marca)
        AddParam(Cmd, "@Tipo", Categoria)
        AddParam(Cmd, "@Preco", Valor)
        AddParam(Cmd, "@Desp", Desp)
        AddParam(Cmd, "@Markup", Markup)
        ' Only Valorfinal has its decimal comma changed to a dot; the other numeric fields go in
        ' as converted by the current culture.
        AddParam(Cmd, "@Valorfinal", Replace(ValorFinal, ",", "."))
        AddParam(Cmd, "@ModCalc", ModCalc)
        AddParam(Cmd, "@Base", Base)
        AddParam(Cmd, "@Altura", Altura)
        AddParam(Cmd, "@Espessura", Espess)
        AddParam(Cmd, "@Aumento", Aumento)
        AddParam(Cmd, "@Img", Prev)
        AddParam(Cmd, "@Veio", Veio)
        AddParam(Cmd, "@CodigoExt", CodFornecedor)
        AddParam(Cmd, "@BaseMin", BaseMin)
        AddParam(Cmd, "@AlturaMin", AlturaMin)
        AddParam(Cmd, "@UseColor", userColor)
        AddParam(Cmd, "@MatColor", cColor)
        AddParam(Cmd, "@MatWidth", MatWidht)
        AddParam(Cmd, "@MatHeight", MatHeight)
        AddParam(Cmd, "@MatRot", MatRot)
        AddParam(Cmd, "@MatBrilho", MatGlossness)
        AddParam(Cmd, "@MatReflection", MatReflection)
        AddParam(Cmd, "@MatTransp", MatTransparency)
        AddParam(Cmd, "@MatMap", MatUseBump)
        AddParam(Cmd, "@MatBumpImg", QuaroViaBump)
        AddParam(Cmd, "@Dwg", Dwg)
        AddParam(Cmd, "@Custom", Custom)
        AddParam(Cmd, "@BarCode", CodBar)
        AddParam(Cmd, "@A", aa)
        AddParam(Cmd, "@B", bb)
        AddParam(Cmd, "@C", cc)
        AddParam(Cmd, "@D", dd)
        AddParam(Cmd, "@E", ee)
        AddParam(Cmd, "@F", ff)
        AddParam(Cmd, "@G", gg)
        AddParam(Cmd, "@H", hh)
        AddParam(Cmd, "@I", ii)
        AddParam(Cmd, "@J", jj)
        AddParam(Cmd, "@K", kk)
        AddParam(Cmd, "@L", ll)
        AddParam(Cmd, "@M", mm)
        AddParam(Cmd, "@N", nn)
        AddParam(Cmd, "@O", oo)
        AddParam(Cmd, "@P", pp)
        AddParam(Cmd, "@Q", qq)
        AddParam(Cmd, "@R", rr)
        AddParam(Cmd, "@S", ss)
        AddParam(Cmd, "@T", tt)
        AddParam(Cmd, "@U", uu)
        AddParam(Cmd, "@V", vv)
        AddParam(Cmd, "@W", ww)
        AddParam(Cmd, "@X", xx)
        AddParam(Cmd, "@Y", yy)
        AddParam(Cmd, "@Z", zz)
        AddParam(Cmd, "@mat1", mat1)
        AddParam(Cmd, "@mat2", mat2)
        AddParam(Cmd, "@mat3", mat3)
        Return Cmd
    End Function

    ''' <summary>
    ''' Inserts the current record, logs the outcome and, for one kind of failure, retries with
    ''' shorter codes. After the user chooses to leave, the form is disposed and every later call
    ''' returns at once.
    ''' </summary>
    Private Sub SetRegistro()
        If IsDisposed Then Exit Sub
        Try
            'cadastrar o material
            conexão.Close()

            ' The connection is closed and reopened around each insert, so no earlier state of
            ' conexão is carried into this command.
            conexão.Open()
            Dim Cmd As SqlCommand = CmdMaterial(Codigo)
            Cmd.ExecuteNonQuery()
            conexão.Close()
            ' Log line: tab-separated fields in a fixed order ending in a status text; Veio and
            ' ModCalc are forced to integers.
            registro = Codigo & vbTab & CodFornecedor & vbTab & Descricao & vbTab & Base & vbTab & Altura & vbTab & Espess & vbTab & BaseMin & vbTab & AlturaMin & vbTab & CInt(Veio) & vbTab & Valor & vbTab & Categoria & vbTab & Prev & vbTab & Dwg & vbTab & Marca & vbTab & Desp & vbTab & Markup & vbTab & CInt(ModCalc) & vbTab & "Sucess - Ok"
            sw.WriteLine(registro)
        Catch ex As Exception
            ' When the failure has HResult -2146232060 the insert is retried with shortened codes;
            ' any other failure is logged and reported at once.
            Dim iscode As Integer = 3
            If ex.HResult = -2146232060 Then
                While True
                    Try
                        ' Each attempt cuts iscode characters from the end of the original code
                        ' and adds back its last two: "ABMACARHA15" with iscode 3 gives
                        ' "ABMACARH15", with 4 "ABMACAR15"; "ABMACARHAP22" with 3 gives
                        ' "ABMACARHA22".
                        Dim updatecod As String = Codigo.Substring(0, Codigo.Length - iscode) & Codigo.Substring(Codigo.Length - 2)
                        conexão.Close()
                        conexão.Open()
                        Dim Cmd As SqlCommand = CmdMaterial(updatecod)
                        Cmd.ExecuteNonQuery()
                        conexão.Close()
                        Codigo = updatecod
                        registro = Codigo & vbTab & CodFornecedor & vbTab & Descricao & vbTab & Base & vbTab & Altura & vbTab & Espess & vbTab & BaseMin & vbTab & AlturaMin & vbTab & CInt(Veio) & vbTab & Valor & vbTab & Categoria & vbTab & Prev & vbTab & Dwg & vbTab & Marca & vbTab & Desp & vbTab & Markup & vbTab & CInt(ModCalc) & vbTab & "Sucess - Ok"
                        sw.WriteLine(registro)
                        GoTo tryend
                    Catch exe As Exception
                        ' Attempts run with iscode 3, 4, 5, 6 and 7; the failure of the fifth is
                        ' logged with the original exception's message and counted as one error. A
                        ' code too short to cut also lands here through the Substring exception.
                        If iscode >= 7 Then
                            registro = Codigo & vbTab & CodFornecedor & vbTab & Descricao & vbTab & Base & vbTab & Altura & vbTab & Espess & vbTab & BaseMin & vbTab & AlturaMin & vbTab & CInt(Veio) & vbTab & Valor & vbTab & Categoria & vbTab & Prev & vbTab & Dwg & vbTab & Marca & vbTab & Desp & vbTab & Markup & vbTab & CInt(ModCalc) & vbTab & "Failed - " & ex.Message
                            countErros += 1
                            sw.WriteLine(registro)
                            ' The prompt shows the retry exception, and only until the user has
                            ' once answered No.
                            If Not flagSair Then
                                If MsgBox(exe.HResult & " - Erro na operação" & vbCrLf & exe.Message & vbCrLf &
                                          "Deseja sair da aplicação?", MsgBoxStyle.YesNo) = vbYes Then
                                    sw.Close()
                                    ' Disposing the form makes later SetRegistro calls and folder
                                    ' entries in Cadastrar stop through their IsDisposed checks.
                                    Dispose()
                                Else
                                    flagSair = True
                                End If
                            End If
                            Exit While
                        End If
                        iscode += 1
                    End Try
                End While
            Else
                ' Any other failure is logged with its message, counted, and reported with every
                ' field value laid out in column order.
                registro = Codigo & vbTab & CodFornecedor & vbTab & Descricao & vbTab & Base & vbTab & Altura & vbTab & Espess & vbTab & BaseMin & vbTab & AlturaMin & vbTab & CInt(Veio) & vbTab & Valor & vbTab & Categoria & vbTab & Prev & vbTab & Dwg & vbTab & Marca & vbTab & Desp & vbTab & Markup & vbTab & CInt(ModCalc) & vbTab & "Failed - " & ex.Message
                countErros += 1
                sw.WriteLine(registro)
                If Not flagSair Then
                    If MsgBox(ex.HResult & " - Erro na operação" & vbCrLf & ex.Message & vbCrLf &
                              "Descrição dos itens: INSERT INTO Materiais " & _
                                                   "('" & (Codigo) & "','" & (Descricao) & "','" & (Marca) & "','" & (Categoria) & "','" & (Valor) & "','" & (Desp) & "','" & (Markup) & "','" & ValorFinal & "','" & (ModCalc) & "','" & (Base) & "','" & (Altura) & "','" & (Espess) & "','" & (Aumento) & "','" & (Prev) & "','" & (Veio) & "','" & (CodFornecedor) & "','" & _
                                                     "','" & (BaseMin) & "','" & (AlturaMin) & "','" & (userColor) & "','" & (cColor) & "','" & (MatWidht) & "','" & (MatHeight) & "','" & (MatRot) & "','" & (MatGlossness) & "','" & (MatReflection) & "','" & (MatTransparency) & "','" & (MatUseBump) & "','" & (QuaroViaBump) & "','0','0','" & (Dwg) & "','" & (Custom) & "','" & (CodBar) & "','" & (0) & "','" & aa & "','" & bb & "','" & cc & "','" & dd & "','" & ee & "','" & ff & "','" & gg & "','" & hh & "','" & ii & "','" & jj & "','" & kk & "','" & ll & "','" & mm & "','" & nn & "','" & oo & "','" & pp & "','" & qq & "','" & rr & "','" & ss & "','" & tt & "','" & uu & "','" & vv & "','" & ww & "','" & xx & "','" & yy & "','" & zz & "','" & (0) & "','" & (mat1) & "','" & (mat2) & "','" & (mat3) & "')" _
                         & vbCrLf & "Deseja sair da aplicação?", MsgBoxStyle.YesNo) = vbYes Then
                        sw.Close()
                        Dispose()
                    Else
                        flagSair = True
                    End If
                End If
            End If

        End Try
' Reached from the retry loop after a successful insert, jumping past the remaining failure
' handling.
tryend:
    End Sub

    ''' <summary>
    ''' Inserts four filtro_mat rows linking a material to other codes: with tipo 9, 12 and 13 the
    ''' parent is fita, with tipo 10 it is fundo, all sharing xcodigo. Any exception stops the
    ''' remaining inserts with no message.
    ''' </summary>
    Private Sub SetMatxDefault(mat As String, fita As String, fundo As String, xcodigo As String)
        Try
            conexão.Close()

            conexão.Open()
            ' The tipo value is placed straight into the SQL text; the codes go in as parameters.
            Dim SetItem As String = "INSERT INTO filtro_mat (cod_mat,cod_padre,tipo,xcodigo)" &
                                   "VALUES(@mat,@padre," & 9 & ",@xcodigo) "
            Dim Cmd As New SqlCommand(SetItem, conexão)
            AddParam(Cmd, "@mat", mat)
            AddParam(Cmd, "@padre", fita)
            AddParam(Cmd, "@xcodigo", xcodigo)
            Cmd.ExecuteNonQuery()
            conexão.Close()

            conexão.Close()
            conexão.Open()
            SetItem = "INSERT INTO filtro_mat (cod_mat,cod_padre,tipo,xcodigo)" &
                       "VALUES(@mat,@padre," & 12 & ",@xcodigo) "
            Cmd = New SqlCommand(SetItem, conexão)
            AddParam(Cmd, "@mat", mat)
            AddParam(Cmd, "@padre", fita)
            AddParam(Cmd, "@xcodigo", xcodigo)
            Cmd.ExecuteNonQuery()
            conexão.Close()

            conexão.Close()
            conexão.Open()
            SetItem = "INSERT INTO filtro_mat (cod_mat,cod_padre,tipo,xcodigo)" &
                       "VALUES(@mat,@padre," & 13 & ",@xcodigo) "
            Cmd = New SqlCommand(SetItem, conexão)
            AddParam(Cmd, "@mat", mat)
            AddParam(Cmd, "@padre", fita)
            AddParam(Cmd, "@xcodigo", xcodigo)
            Cmd.ExecuteNonQuery()
            conexão.Close()

            conexão.Close()
            conexão.Open()
            SetItem = "INSERT INTO filtro_mat (cod_mat,cod_padre,tipo,xcodigo)" &
                       "VALUES(@mat,@padre," & 10 & ",@xcodigo) "
            Cmd = New SqlCommand(SetItem, conexão)
            AddParam(Cmd, "@mat", mat)
            AddParam(Cmd, "@padre", fundo)
            AddParam(Cmd, "@xcodigo", xcodigo)
            Cmd.ExecuteNonQuery()
            conexão.Close()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only shows "Finalizing..." in the progress label and closes the shared connection.
    ''' </summary>
    Private Sub UpdatexCodigos()

        lbProg.Text = "Finalizing..."
        conexão.Close()
    End Sub

    ''' <summary>
    ''' Opens the folder picker at the texture root and puts the chosen folder into TextBox1, which
    ''' Button1_Click walks.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        FolderBrowserDialog1.SelectedPath = dirTex
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Replaces accented Latin letters with their plain forms and returns the result; characters
    ''' outside the table pass through unchanged, and any exception returns the text as changed so
    ''' far.
    ''' </summary>
    Private Function RemoveCaractEsp(texto As String) As String
        Dim res As String = texto
        Try
            Dim Pos As Byte
            For p As Integer = 1 To Len(texto)
                ' Each character is looked up by exact match in the accented list and replaced by
                ' the letter at the same position in the plain list. In "Maçã", "ç" is at 31 and
                ' "ã" at 28, and those positions hold "c" and "a", giving "Maca".
                Pos = InStr(1, "ÀÁÂÃÄÅÇÈÉÊËÌÍÎÏÒÓÔÕÖÙÚÛÜàáâãäåçèéêêëìíîïòóôõöùúûü", Mid(texto, p, 1), CompareMethod.Binary)
                If Pos > 0 Then Mid(texto, p, 1) = Mid("AAAAAACEEEEIIIIOOOOOUUUUaaaaaaceeeeeiiiiooooouuuu", Pos, 1)
            Next p
            'Espaço para remoção dos demais caracteres especiais  
            texto.Replace(" ", "")
        Catch ex As Exception
        End Try
        ' The changes were made on the local copy of the parameter, so the result is returned from
        ' it.
        res = texto
        Return res
    End Function

End Class
