' Helper routines for the loading form that look up parts, slides, furniture types and discounts
' in SQL Server tables, read a module list from a text file, and write registered application
' names and textured materials into the active AutoCAD drawing. The database helpers share the
' form's connection field conexão: each opens it only if it is closed, scans a whole table with a
' reader or adapter, and closes it again on success and, in most of them, in the catch block too.
' GetCorredica also reads and sets the form's OpCorr flag, so its warning dialog can be turned off
' for the rest of the run. The AutoCAD helpers each work inside their own transaction on the
' active document's database.
Imports System.Data.SqlClient
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Runtime
Imports ACadException = Autodesk.AutoCAD.Runtime.Exception

Namespace Quarovia
Partial Public Class FrmLoading
    Inherits System.Windows.Forms.Form

#Region "FUNÇÕES"


    ''' <summary>
    ''' Builds a list of accessory rows for one piece: every row of OutrosEscolhidosTabelas that
    ''' matches the table, the normalised piece name and the furniture type becomes one
    ''' ";"-separated entry. Entries are joined with "|". An empty string comes back when nothing
    ''' matches or the query fails.
    ''' </summary>
    Private Function UpdateOutrosPecas(ByVal peca As String, ByVal tabela As String, ByVal tipomovel As String, ByVal Base As Single, ByVal Altura As Single) As String

        Dim desc As String = ""

        Dim strTemp As String = peca
        ' Only the text before the first ";" is the piece name. Line feeds are removed because
        ' names can arrive with a trailing vbLf.
        Dim arrItens() As String = strTemp.Split(";")

        Dim nomepeça As String = Nothing
        If arrItens.Count > 1 Then
            nomepeça = Trim(arrItens(0)).Replace(vbLf, "")
        Else
            nomepeça = Trim(peca).Replace(vbLf, "")
        End If

        Dim comprimento, largura As Single
        ' Base and Altura are scaled by 10, so a 60 passed as Altura becomes a comprimento of 600.
        ' They are made absolute so that negative extents still count.
        largura = Math.Abs(Base) * 10
        comprimento = Math.Abs(Altura) * 10

        ' Suffixed variants such as "ptabrir_sd" or "topoc" collapse to their base name, so a
        ' single database row per base piece serves all of them.
        Select Case nomepeça
            Case "topo", "topoa", "topob", "topoc", "topod", "topoe"
                nomepeça = "topo"
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te"
                nomepeça = "ptabrir"
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_td", "ptbasc_te"
                nomepeça = "ptbasc"
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                nomepeça = "ptintinf"
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                nomepeça = "ptextinf"
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                nomepeça = "ptintsup"
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                nomepeça = "ptextsup"
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                nomepeça = "ptinttot"
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                nomepeça = "ptexttot"
        End Select

        If conexão.State = ConnectionState.Closed Then conexão.Open()

        Dim Comando As String = "select * from OutrosEscolhidosTabelas"
        Dim ComandoSql As SqlCommand = conexão.CreateCommand()
        ComandoSql.CommandText = Comando

        Dim adItens As Integer = 0

        Dim qtdpça As Single
        qtdpça = 0

        Try
            Dim RecordSet As SqlDataReader = ComandoSql.ExecuteReader

            While RecordSet.Read()

                ' Columns 0, 4 and 2 are compared case-insensitively with tabela, the piece name
                ' and tipomovel. Every matching row is used, not just the first.
                If LCase(Trim(RecordSet.Item(0).ToString)) = LCase(tabela) And LCase(Trim(RecordSet.Item(4).ToString)) = LCase(nomepeça) And LCase(Trim(RecordSet.Item(2).ToString)) = LCase(Trim(tipomovel)) Then

                    Dim qtddb As Single = RecordSet.Item(8)
                    qtdpça = 0

                    ' For opening doors whose column 8 exceeds 30, that value is a spacing. One
                    ' item is counted, plus one more each time the counter y reaches the spacing
                    ' while walking from 0 up to comprimento. With comprimento 600 and spacing
                    ' 200, hits at 200, 400 and 600 give 4.
                    If nomepeça = "ptabrir" And qtddb > 30 Then
                        qtdpça += 1
                        Dim y As Integer = 0
                        For a As Integer = 0 To comprimento
                            If y = CInt(qtddb) Then
                                qtdpça += 1
                                y = 0
                            End If
                            y += 1
                        Next

                    ElseIf nomepeça = "ptbasc" And qtddb > 30 Then
                        qtdpça += 1
                        Dim y As Integer = 0
                        For a As Integer = 0 To largura
                            If y = CInt(qtddb) Then
                                qtdpça += 1
                                y = 0
                            End If
                            y += 1
                        Next

                    Else
                        ' Every other case takes column 8 as the quantity. qtdpça is reset for
                        ' each matching row, so the spacing branches start from zero.
                        qtdpça = qtddb
                    End If

                    ' The "|" separator goes only before the second and later entries, so the
                    ' string never starts with one.
                    If adItens > 0 Then
                        desc = desc & "|" & Trim(RecordSet.Item(1).ToString) & ";" & Trim(RecordSet.Item(3).ToString) _
                            & ";" & Trim(RecordSet.Item(7).ToString) & ";" & qtdpça & ";" & Trim(RecordSet.Item(9).ToString) _
                            & ";" & Trim(RecordSet.Item(10).ToString) & ";" & Trim(RecordSet.Item(11).ToString) & ";" & Trim(RecordSet.Item(12).ToString)
                    Else
                        desc = desc & Trim(RecordSet.Item(1).ToString) & ";" & Trim(RecordSet.Item(3).ToString) _
                            & ";" & Trim(RecordSet.Item(7).ToString) & ";" & qtdpça _
                            & ";" & Trim(RecordSet.Item(9).ToString) & ";" & Trim(RecordSet.Item(10).ToString) & ";" & Trim(RecordSet.Item(11).ToString) & ";" & Trim(RecordSet.Item(12).ToString)
                    End If
                    adItens += 1

                End If
            End While

            conexão.Close()

        Catch ex As System.Exception
            ' Any failure while reading is swallowed; whatever desc held so far is returned.
            conexão.Close()
        End Try

        Return desc

    End Function


    ''' <summary>
    ''' Looks up a slide code in the Outros table and returns its description, unit value, quantity
    ''' 1 and total through the ByRef parameters. When the code is not found, the parameters keep
    ''' whatever the caller passed in.
    ''' </summary>
    Private Sub GetCorredica(cod As String, ByRef descrCorr As String, ByRef valCorr As String, ByRef qtdCorr As Single, ByRef valTotal As Single)
        Try
            If conexão.State = ConnectionState.Closed Then conexão.Open()

            Dim Comando As String = "select * from Outros"
            Dim ComandoSql As New SqlCommand(Comando, conexão)

            Dim RecordSet As SqlDataReader = ComandoSql.ExecuteReader
            Dim achou As Boolean = False

            While RecordSet.Read()
                ' No Exit While follows a match, so if a code appears more than once, the last
                ' matching row wins.
                If Trim(LCase(cod)) = Trim(LCase(RecordSet.Item(0))) Then
                    achou = True
                    descrCorr = Trim(RecordSet.Item(1))
                    valCorr = Trim(RecordSet.Item(2))
                    qtdCorr = 1
                    ' valCorr is a string here, so the product relies on VB's implicit numeric
                    ' conversion. A non-numeric value throws and ends up in the catch below.
                    valTotal = valCorr * qtdCorr
                End If
            End While

            conexão.Close()
            ' Throwing here sends the not-found case into the same catch that handles database
            ' errors, so both show the same warning.
            If Not achou Then Throw New System.InvalidOperationException(cod)

        Catch ex As System.Exception
            conexão.Close()
            Dim result As DialogResult
            ' The warning appears on each call until the user answers Yes. That sets OpCorr and
            ' suppresses it for later calls.
            If OpCorr = False Then
                result = MsgBox("A corrediça utilizada = '" & cod & "' não está cadastrada! Portanto não será contabilizada. ", vbYesNo, "Item não cadastrado!")
                If result = DialogResult.Yes Then
                    OpCorr = True
                End If
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Registers an application name in the active drawing's RegAppTable if it is not already
    ''' there. AutoCAD requires this before extended data can be tagged with that name.
    ''' </summary>
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)
        Dim acDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim acEd As Editor = acDoc.Editor
        Dim acCurDb As Database = acDoc.Database
        Dim acTrans As Transaction = acDoc.TransactionManager.StartTransaction()
        Using acTrans
            Dim regAppTbl As RegAppTable = acTrans.GetObject( _
                                                acCurDb.RegAppTableId, _
                                                OpenMode.ForRead, False)

            ' The table is opened for read and upgraded to write only when a record must be added,
            ' so the common already-registered case does not lock it for writing.
            If Not regAppTbl.Has(regAppName) Then
                regAppTbl.UpgradeOpen()
                Dim regAppTblRec As New RegAppTableRecord
                regAppTblRec.Name = regAppName
                regAppTbl.Add(regAppTblRec)
                acTrans.AddNewlyCreatedDBObject(regAppTblRec, True)
            End If

            acTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Maps a furniture code to its type via the CodigoTipo table. "INF" is returned for an empty
    ''' code, when no row matches, or when an AutoCAD exception is raised.
    ''' </summary>
    Public Function GetTipoMovel(codigo As String) As String
        Dim mobtipo As String = ""
        ' Comparing a String with Nothing in VB is also true for "", so an empty code takes this
        ' early exit too.
        If codigo = Nothing Then
            mobtipo = "INF"
            Return mobtipo
        End If
        Try
            If conexão.State = ConnectionState.Closed Then conexão.Open()

            Dim Comando As String = "select * from CodigoTipo"
            Dim ComandoSql As New SqlCommand(Comando, conexão)

            Dim recordset As SqlDataReader = ComandoSql.ExecuteReader

            While recordset.Read()

                ' A row matches if column 0 equals the code or is contained in it, and the first
                ' such row in read order wins. For example, a key "ab" read before "abc" decides
                ' the result for code "abc".
                If Trim(codigo).ToLower = Trim(recordset.Item(0)).ToLower Then

                    mobtipo = Trim(recordset.Item(1).ToString)
                    Exit While
                ElseIf codigo.ToLower.Contains(Trim(recordset.Item(0)).ToLower) Then
                    mobtipo = Trim(recordset.Item(1).ToString)
                    Exit While
                End If
            End While

            conexão.Close()

        Catch ex As ACadException
            mobtipo = "INF"
            conexão.Close()

        End Try

        If mobtipo = "" Then
            mobtipo = "INF"
        End If

        Return mobtipo
    End Function

    ''' <summary>
    ''' Adds a textured material named nomat to the drawing's material dictionary, using texmat as
    ''' its image file. Nothing is done if a material with that key already exists.
    ''' </summary>
    Private Sub CriaMat(nomat As String, texmat As String, Optional rota As Boolean = False)
        Try

            Dim oEd As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim oDb As Database = Core.Application.DocumentManager.MdiActiveDocument.Database

            Using oTr As Transaction = oDb.TransactionManager.StartTransaction()
                Dim mtDict As DBDictionary = oTr.GetObject(oDb.MaterialDictionaryId, OpenMode.ForRead)
                ' Exiting the Sub inside the Using block disposes the transaction without
                ' committing, which is harmless because nothing was changed yet.
                For Each item As DBDictionaryEntry In mtDict
                    If item.Key = Trim(nomat.Replace(vbLf, "")) Then
                        Exit Sub
                    End If
                Next


                Dim nmat As String

                nmat = Trim(nomat.Replace(vbLf, ""))

                Dim larg, comp As Double
                ' The default rota=False scales both texture axes by 0.012 on the diagonal. With
                ' rota=True the 0.012 terms move off the diagonal, which swaps the X and Y mapping
                ' and turns the texture a quarter turn.
                If rota = False Then
                    larg = 0.012
                    comp = 0
                Else
                    larg = 0
                    comp = 0.012
                End If


                Dim colorMap As Mapper = New Mapper(Projection.Box,
                                           Tiling.Tile,
                                           Tiling.Tile,
                                           AutoTransform.None,
                                           New Matrix3d(New Double() {larg, comp, 0, 0,
                                                                          comp, larg, 0, 0,
                                                                            0, 0, 10, 0,
                                                                            0, 0, 0, 1 / 10}))
                Dim fTex As New ImageFileTexture() With {
                    .SourceFileName = texmat
                }
                Dim colorTex As New MaterialColor(Method.Override, 1.0, New Autodesk.AutoCAD.Colors.EntityColor())
                ' The diffuse, refraction and specular components all share this single map, so
                ' each samples the same image with the same transform.
                Dim colorMapTexture As New MaterialMap(Source.File, fTex, 1.0, colorMap)

                Dim mDiffuse As New MaterialDiffuseComponent(colorTex, colorMapTexture)
                Dim mRefraction As New MaterialRefractionComponent(1.5, colorMapTexture)

                Dim mSpecular As New MaterialSpecularComponent(colorTex, colorMapTexture, 0.1)
                Dim acClrDbObj As DBDictionary = oTr.GetObject(oDb.MaterialDictionaryId, OpenMode.ForWrite)
                Dim acClrTableRecord As New Material()
                acClrTableRecord.Name = nmat
                acClrTableRecord.Diffuse = mDiffuse
                acClrTableRecord.Refraction = mRefraction
                acClrTableRecord.Specular = mSpecular
                acClrTableRecord.Mode = Mode.Realistic
                acClrTableRecord.IlluminationModel = IlluminationModel.BlinnShader

                ' The material is put in the dictionary under its name and then registered with
                ' the transaction. Both steps are needed before the commit makes it part of the
                ' drawing.
                acClrDbObj.SetAt(nmat, acClrTableRecord)
                oTr.AddNewlyCreatedDBObject(acClrTableRecord, True)
                oTr.Commit()

            End Using

        Catch ex As ACadException
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the price table for a module name from column 4 of mpath's listamodulos.txt. It
    ''' falls back to "domus" for an empty name, a missing file or no matching line.
    ''' </summary>
    Private Function GetTabelaMovel(movel As String) As String


        Dim tab As String = "domus"


        If movel = "" Or movel = Nothing Then

            Return tab

        Else

            If File.Exists(mpath & "listamodulos.txt") Then
                ' open file
                Dim reader As StreamReader = New StreamReader(mpath & "listamodulos.txt")

                ' read all
                Dim str As String = reader.ReadToEnd()
                reader.Close()

                ' Splitting on CR leaves the LF of each CRLF at the start of the next line. That
                ' is why the fields below strip vbLf before comparing.
                Dim arrMods() As String = str.Split(vbCr)

                For Each itm As String In arrMods
                    If itm <> Nothing Then
                        Dim arrItms() As String = itm.Split(",")
                        If arrItms.Count > 1 Then
                            ' The first comma-separated field is the module name, compared trimmed
                            ' and case-insensitively. The first matching line ends the search.
                            If Trim(arrItms(0).Replace(vbLf, "").Replace(vbCrLf, "")).ToLower = Trim(movel).ToLower Then
                                tab = Trim(arrItms(4).Replace(vbLf, "").Replace(vbCrLf, ""))
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If


            Return tab

        End If

    End Function

    ''' <summary>
    ''' Returns the integer in column 2 of the first Parametros row whose trimmed column 0 equals
    ''' codigo. The comparison is exact and case-sensitive. A missing code gives 0; so does an
    ''' error, after a message box.
    ''' </summary>
    Private Function ConfigDescontos(codigo As String) As Integer

        Dim desct As Integer = 0
        Dim SelectCommand As String = "SELECT * FROM dbo.Parametros"

        Try

            Dim cmdSelect As SqlCommand = New SqlCommand(SelectCommand, conexão)
            Dim daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

            Dim myDataSet As DataSet = New DataSet()

            ' SqlDataAdapter.Fill opens a closed connection itself and closes it afterwards, so
            ' conexão needs no explicit open or close here.
            daAdapter.Fill(myDataSet, "Parametros")

            For Each drRow As DataRow In myDataSet.Tables("Parametros").Rows

                If (LTrim(RTrim(drRow.Item(0).ToString)) = codigo) Then
                    desct = drRow.Item(2).ToString()
                    Return desct
                End If
            Next drRow

        Catch Ex As System.Exception
            MsgBox(Ex.Message)

        End Try

        desct = 0

        Return desct

    End Function

    ''' <summary>
    ''' Returns the smallest of the absolute values of A, B and C. For example, EncEsp(-18, 600,
    ''' 400) gives 18.
    ''' </summary>
    Private Function EncEsp(A As Double, B As Double, C As Double) As Double

        A = System.Math.Abs(A)
        B = System.Math.Abs(B)
        C = System.Math.Abs(C)
        Dim res As Double

        ' These seven strict-order tests cover the six orderings of three distinct values, each
        ' returning the minimum. The test at 395 can never be true, since it needs B both below A
        ' and above C while A is below C.
        If A > B And A > C And B > C Then
            res = C
        End If
        If A > B And A > C And B < C Then
            res = B
        End If
        If A > B And A < C And B < C Then
            res = B
        End If
        If A < B And A > C And B > C Then
            res = C
        End If
        If A < B And A < C And B > C Then
            res = A
        End If
        If A > B And A < C And B > C Then
            res = A
        End If
        If A < B And A < C And B < C Then
            res = A
        End If

        ' Ties are handled only when the single odd value is the smaller one, as in 5, 5, 3 giving
        ' 3. When the two smallest are equal, or all three are, no branch sets res and 0 is
        ' returned.
        If A = B And C < A And C < B Then
            res = C
        ElseIf A = C And B < A And B < C Then
            res = B
        ElseIf C = B And A < C And A < B Then
            res = A
        End If


        Return res
    End Function

#End Region

End Class
End Namespace
