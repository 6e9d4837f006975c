' Lets the user pick AutoCAD solids and block references and edit the part code and category
' stored on each through a dialog, writing the changes back into the drawing. AlterarAtributos
' opens one transaction and prompts for a selection. For each entity it parses a
' semicolon-separated list from its extended data (under DOMUS for solids, DOMUS_ORCA_NOME for
' blocks) and, for blocks, the NOME and CODIGO attributes. When a list was read, FrmAtributos is
' shown; on OK the list is rebuilt with the returned values and stored back, and a block's CODIGO
' attribute is updated too. The parsed list and the countertop flag live in class fields rather
' than locals.
#Region "Imports"
Imports System
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Windows
Imports System.Windows.Forms
Imports System.Drawing
Imports Acad = Autodesk.AutoCAD

#End Region

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text that comes before the DOMUS value in the string form of an entity's XData: the 1001
    ''' application-name entry followed by the start of its 1000 string entry. Finding the value
    ''' depends on this exact form.
    ''' </summary>
    Private Const XDOMUS As String = "(1001,DOMUS)(1000,"
    ''' <summary>
    ''' Same pattern for blocks, whose list is kept under the DOMUS_ORCA_NOME application name
    ''' instead of DOMUS.
    ''' </summary>
    Private Const XDOMUS_ORCA_NOME As String = "(1001,DOMUS_ORCA_NOME)(1000,"

    ''' <summary>
    ''' Runs the whole edit in one transaction. Each entity is opened for write as it is visited,
    ''' and nothing is saved until the single Commit after the loop.
    ''' </summary>
    Private Sub AlterarAtributos()
        Try

            Using myt As Transaction = db.TransactionManager.StartTransaction
                ' The message box is modal, so the selection prompt only appears after the user
                ' dismisses it.
                MsgBox("Selecione a(s) peça(s) para alterar o atributo!", MsgBoxStyle.Information)
                ' Any entity type may be picked. Only solids and block references are acted on
                ' below; other types never get a code, so they pass through unchanged.
                Dim rEnt As PromptSelectionResult = ed.GetSelection()

                ' Any status other than OK, such as a cancel, skips the loop.
                If rEnt.Status = PromptStatus.OK Then

                    Dim sSet As SelectionSet = rEnt.Value
                    ' The variables below are reset for each entity, but contlista is a class
                    ' field and is overwritten by each parse.
                    For Each myentid As SelectedObject In sSet

                        'atualização da tela
                        System.Windows.Forms.Application.DoEvents()

                        If Not IsDBNull(myentid) = True Then

                            ' Opened for write at once, even though the type checks and reads come
                            ' first, so its XData can be replaced later without reopening it.
                            Dim Ent As Entity = myt.GetObject(myentid.ObjectId, OpenMode.ForWrite)

                            If Not IsDBNull(Ent) = True Then


                                Dim noDomus As ResultBuffer

                                ' May be Nothing when the entity carries no extended data; both
                                ' branches test for that before parsing.
                                noDomus = Ent.XData
                                Dim arrSoliudlista() As String = Nothing


                                Dim gHandle As Handle = Ent.Handle
                                Dim contadorpeca As String = gHandle.ToString

                                Dim newPeca As String = Nothing
                                Dim itemCodigo As String = Nothing
                                Dim itemPeca As String = Nothing
                                Dim itemPartCodeB As String = Nothing

                                Dim xPython As Boolean = False
                                Dim xDomusLido As Boolean = False
                                Dim xNP As Boolean = False

                                Dim PartDescriptionB As String = String.Empty
                                Dim Codigo As String = String.Empty
                                Dim Descricao As String = String.Empty
                                Dim codCor As String = String.Empty
                                Dim Material As String = String.Empty
                                Dim Domus_Orca_Nome As String = String.Empty
                                Dim x_lado As String = String.Empty
                                ' Defaults for fields missing from a short list. These are Strings
                                ' assigned from numbers, so SaveAs becomes "1" and VGroove,
                                ' HGroove, Bolacha, Peso, Veio and tipo_furo become "0". The
                                ' defaults are written back when the list is rebuilt.
                                Dim SaveAs As String = 1
                                Dim Borda As String = String.Empty
                                Dim VGroove As String = 0
                                Dim HGroove As String = 0
                                Dim PartCategory As String = String.Empty
                                Dim Bolacha As String = 0
                                Dim Peso As String = 0
                                Dim Grupo_Corte As String = Nothing
                                Dim c_corte As String = Nothing
                                Dim Veio As String = 0
                                Dim tipo_furo As String = 0

                                ' Solid list positions: 0 code, 1 itemPeca, 2 PartDescriptionB, 3
                                ' x_lado, 4 Domus_Orca_Nome, 5 Codigo, 6 Descricao, 7 codCor, 8
                                ' Material, 9 SaveAs, then optional 10 Borda through 15 Peso.
                                If TypeOf (Ent) Is Solid3d Then


                                    If Not IsNothing(noDomus) = True Then

                                        ' A solid whose XData has only other applications fails
                                        ' this test and gets no dialog.
                                        If noDomus.ToString.Contains(XDOMUS) Then

                                            ' The test and the parse need the exact
                                            ' "(1001,DOMUS)(1000," prefix. For example,
                                            ' "(1001,DOMUS)(1000,A;B;C)" gives sDomus "A;B;C".
                                            Dim gDomus As String = noDomus.ToString.Substring(noDomus.ToString.IndexOf(XDOMUS) + XDOMUS.Length)
                                            ' Takes the text up to the first ")", so a value that
                                            ' contains ")" is cut short at that point.
                                            Dim sDomus As String = gDomus.Substring(0, gDomus.IndexOf(")"))

                                            ' Split always returns at least one element, so
                                            ' contlista(0) exists even for an empty value.
                                            contlista = Split(sDomus, ";")


                                            itemCodigo = contlista(0)

                                            Dim contr As Integer = contlista.Count

                                            If contr > 1 Then

                                                If LCase(itemCodigo) = "tampo" Or LCase(itemCodigo) = "espelho" Then
                                                    ' The part is skipped; the other parts of the
                                                    ' selection are still handled and committed.
                                                    Continue For
                                                End If

                                            Else

                                                ' For a single-field list contlista(0) equals
                                                ' sDomus, so this is the same case-insensitive test.
                                                ' The text is not trimmed, so " tampo" is not
                                                ' skipped.
                                                If LCase(sDomus) = "tampo" Or LCase(sDomus) = "espelho" Then
                                                    Continue For
                                                End If

                                            End If

                                            ' A single-field list supplies only the code and
                                            ' leaves xDomusLido False, so that solid never opens
                                            ' the dialog.
                                            If contr > 1 Then

                                                itemPeca = contlista(1)
                                                ' Indexes 2 to 9 require at least 10 fields. Index
                                                ' 10 is read only when the list holds it.
                                                If contr > 9 Then

                                                    PartDescriptionB = contlista(2)
                                                    x_lado = contlista(3)
                                                    Domus_Orca_Nome = contlista(4)

                                                    Codigo = contlista(5)

                                                    Descricao = contlista(6)
                                                    codCor = contlista(7)
                                                    Material = contlista(8)
                                                    SaveAs = contlista(9)
                                                    If contr > 10 Then
                                                        Borda = contlista(10)
                                                    End If
                                                    If contr > 11 Then
                                                        VGroove = contlista(11)
                                                    End If
                                                    If contr > 12 Then
                                                        HGroove = contlista(12)
                                                    End If
                                                    If contr > 13 Then
                                                        Bolacha = contlista(13)
                                                    End If
                                                    If contr > 14 Then
                                                        PartCategory = contlista(14)
                                                    End If
                                                    If contr > 15 Then
                                                        Peso = contlista(15)
                                                    End If
                                                End If

                                                ' Lists of exactly 2 fields, or of 10 or more, count
                                                ' as read. A 5-field list sets itemPeca but not the
                                                ' flag, so that solid is passed over before the
                                                ' dialog.
                                                If contr = 2 Or contr > 9 Then
                                                    xDomusLido = True
                                                End If

                                            End If

                                        End If

                                    End If


                                ElseIf TypeOf (Ent) Is BlockReference Then


                                    ' Blocks combine two sources: the NOME and CODIGO attributes
                                    ' give itemPeca and the code, and the DOMUS_ORCA_NOME XData
                                    ' gives the other fields.
                                    Dim bref As BlockReference = CType(Ent, BlockReference)
                                    Dim myattcol As AttributeCollection = bref.AttributeCollection

                                    For Each attId As ObjectId In myattcol
                                        ' Attributes are only read here; they are reopened for
                                        ' write later when the code changes.
                                        Dim Attre As AttributeReference = CType(myt.GetObject(attId, OpenMode.ForRead), AttributeReference)
                                        ' Blank or whitespace-only attributes are ignored, so an
                                        ' empty CODIGO leaves itemCodigo Nothing. Tags match only
                                        ' in all upper or all lower case.
                                        If Not LTrim(RTrim(Attre.TextString)) = "" Then
                                            If Attre.Tag = "NOME" Or Attre.Tag = "nome" Then
                                                itemPeca = Attre.TextString
                                                ' Length above 2 means a name of just "np" does not
                                                ' set xNP. "NP12" does set it, because the prefix
                                                ' test uses LCase.
                                                If itemPeca.Length > 2 Then
                                                    If LCase(itemPeca.Substring(0, 2)) = "np" Then
                                                        xNP = True
                                                        itemPartCodeB = Attre.TextString
                                                    End If
                                                End If
                                            ElseIf Attre.Tag = "CODIGO" Or Attre.Tag = "codigo" Then
                                                itemCodigo = Attre.TextString
                                            End If
                                        End If

                                    Next

                                    ' Parsed as (itemCodigo = "") = False, so it requires a
                                    ' non-empty code. Only NP blocks split their code: "C1;P7"
                                    ' gives itemCodigo "C1" and itemPeca "P7". A code with no
                                    ' semicolon is kept whole, and itemPeca stays as the NOME
                                    ' text.
                                    If itemCodigo = "" = False And xNP = True Then

                                        contlista3 = itemCodigo.Split(";"c)

                                        If contlista3.Count > 1 Then
                                            itemCodigo = contlista3(0)
                                            itemPeca = contlista3(1)
                                        End If

                                    End If


                                    If Not IsNothing(noDomus) = True Then

                                        If noDomus.ToString.Contains("DOMUS_ORCA_NOME") Then

                                            Dim gDomus As String = noDomus.ToString.Substring(noDomus.ToString.IndexOf(XDOMUS_ORCA_NOME) + XDOMUS_ORCA_NOME.Length)
                                            Dim sDomus As String = gDomus.Substring(0, gDomus.IndexOf(")"))

                                            contlista = Split(sDomus, ";")

                                            ' Countertop and backsplash blocks are skipped only
                                            ' while the class field confTampos is 1; otherwise
                                            ' they are edited like any other block. Unlike the
                                            ' solid branch, these tests trim the text first.
                                            If confTampos = 1 Then

                                                If LCase(Trim(contlista(0))) = "tampo" Or LCase(Trim(contlista(0))) = "espelho" Then
                                                    Continue For
                                                End If


                                                If LCase(Trim(sDomus)) = "tampo" Or LCase(Trim(sDomus)) = "espelho" Then
                                                    Continue For
                                                End If

                                            End If

                                            ' Block lists have no itemPeca field, so each position
                                            ' is one lower than on solids: 1 PartDescriptionB
                                            ' through 8 SaveAs, then optional 9 Borda through 18
                                            ' tipo_furo. A list of fewer than 9 fields leaves
                                            ' xDomusLido False, so the block gets no dialog.
                                            If contlista.Count > 8 Then

                                                PartDescriptionB = contlista(1)
                                                x_lado = contlista(2)
                                                Domus_Orca_Nome = contlista(3)

                                                Codigo = contlista(4)
                                                Descricao = contlista(5)
                                                codCor = contlista(6)
                                                Material = contlista(7)
                                                SaveAs = contlista(8)

                                                If contlista.Count > 9 Then
                                                    Borda = contlista(9)
                                                End If
                                                If contlista.Count > 10 Then
                                                    VGroove = contlista(10)
                                                End If
                                                If contlista.Count > 11 Then
                                                    HGroove = contlista(11)
                                                End If
                                                If contlista.Count > 12 Then
                                                    Bolacha = contlista(12)
                                                End If
                                                If contlista.Count > 13 Then
                                                    PartCategory = contlista(13)
                                                End If
                                                If contlista.Count > 14 Then
                                                    Peso = contlista(14)
                                                    ' An empty weight on a block is stored as "0". On a
                                                    ' solid an empty Peso stays empty.
                                                    If Peso = "" Then
                                                        Peso = 0
                                                    End If
                                                End If
                                                If contlista.Count > 15 Then
                                                    Grupo_Corte = contlista(15)
                                                End If
                                                If contlista.Count > 16 Then
                                                    c_corte = contlista(16)
                                                End If
                                                If contlista.Count > 17 Then
                                                    Veio = contlista(17)
                                                End If
                                                If contlista.Count > 18 Then
                                                    tipo_furo = contlista(18)
                                                End If



                                                xDomusLido = True

                                            End If


                                        End If
                                    End If

                                End If

                                ' A code that is Nothing or empty fails this test, because VB
                                ' compares a Nothing string as equal to "".
                                If Not itemCodigo = Nothing And xDomusLido = True Then
                                    Dim FrmAtributos As New FrmAtributos
                                    FrmAtributos.Peca = itemCodigo
                                    ' The dialog is seeded with the code and with PartCategory
                                    ' (field 14 on solids, 13 on blocks). The values it returns
                                    ' replace exactly those two fields.
                                    FrmAtributos.Descricao = PartCategory

                                    FrmAtributos.ShowDialog()

                                    ' On any result other than OK nothing is written, and the form
                                    ' is still disposed below.
                                    If FrmAtributos.DialogResult = Windows.Forms.DialogResult.OK Then

                                        If TypeOf (Ent) Is Solid3d Then

                                            Dim ln As Solid3d = Ent
                                            Dim resBuf As New ResultBuffer

                                            Dim strings As String = Nothing

                                            ' Rebuilds the 16-field solid layout in read order,
                                            ' which lengthens a short list. For example, a 2-field
                                            ' "C1;P1" with dialog values "C2" and "Cat" becomes
                                            ' "C2;P1;;;;;;;;1;;0;0;0;Cat;0" using the defaults
                                            ' above. Fields past index 15 in the original are not
                                            ' carried over.
                                            strings = FrmAtributos.Peca & ";" & itemPeca & ";" & PartDescriptionB & ";" & x_lado & ";" & Domus_Orca_Nome & ";" & Codigo & ";" & Descricao & ";" & codCor & ";" & Material & ";" & SaveAs & ";" & Borda & ";" & VGroove & ";" & HGroove & ";" & Bolacha & ";" & FrmAtributos.Descricao & ";" & Peso

                                            ' Two entries: the 1001 application name, then one
                                            ' 1000 string holding the whole list. This is the same
                                            ' shape the parser above reads back.
                                            Dim arrSoliudRb(1) As TypedValue
                                            Dim typvalue2 = New TypedValue(1001, "DOMUS")
                                            arrSoliudRb(0) = typvalue2

                                            Dim typval2 = New TypedValue(1000, strings)
                                            arrSoliudRb(1) = typval2

                                            resBuf = New ResultBuffer(arrSoliudRb)
                                            ' The solid is still open for write in the
                                            ' transaction, so the new buffer is saved only at
                                            ' Commit.
                                            ln.XData = resBuf

                                        ElseIf TypeOf (Ent) Is BlockReference Then

                                            Dim blkref As BlockReference = CType(Ent, BlockReference)
                                            Dim myAttcol As AttributeCollection = blkref.AttributeCollection


                                            For Each attId As ObjectId In myAttcol
                                                ' Only the first attribute tagged CODIGO or codigo
                                                ' is rewritten; Exit For stops the scan there. NP
                                                ' blocks keep their second part, so "C1;P7" edited
                                                ' to "C2" becomes "C2;P7".
                                                Dim Attre As AttributeReference = CType(myt.GetObject(attId, OpenMode.ForWrite), AttributeReference)
                                                If Attre.Tag = "CODIGO" Or Attre.Tag = "codigo" Then
                                                    If xNP = True Then
                                                        Attre.TextString = FrmAtributos.Peca & ";" & itemPeca
                                                    Else
                                                        Attre.TextString = FrmAtributos.Peca
                                                    End If
                                                    Exit For
                                                End If
                                            Next


                                            Dim resBuf As New ResultBuffer
                                            Dim strings As String = Nothing
                                            ' Uses the block read positions, with the dialog's
                                            ' code at 0 and its description at 13. Grupo_Corte,
                                            ' c_corte, Veio and tipo_furo are appended only when
                                            ' the original list had more than 15 fields. contlista
                                            ' still holds this block's parse, because xDomusLido
                                            ' is set only in that branch.
                                            strings = FrmAtributos.Peca & ";" & PartDescriptionB & ";" & x_lado & ";" & Domus_Orca_Nome & ";" & Codigo & ";" & Descricao & ";" & codCor & ";" & Material & ";" & SaveAs & ";" & Borda & ";" & VGroove & ";" & HGroove & ";" & Bolacha & ";" & FrmAtributos.Descricao & ";" & Peso & If(contlista.Count > 15, ";" & Grupo_Corte & ";" & c_corte & ";" & Veio & ";" & tipo_furo, "")
                                            Dim arrSoliudRb(1) As TypedValue
                                            Dim strings1 = New TypedValue(1001, "DOMUS_ORCA_NOME")
                                            arrSoliudRb(0) = strings1
                                            Dim typvalue1 = New TypedValue(1000, strings)
                                            arrSoliudRb(1) = typvalue1
                                            resBuf = New ResultBuffer(arrSoliudRb)
                                            blkref.XData = resBuf

                                        End If
                                    End If
                                    ' Disposed whether or not the user accepted, but only for
                                    ' entities that opened the dialog.
                                    FrmAtributos.Dispose()
                                End If
                            End If
                        End If

                    Next

                End If

                ' Countertop and backsplash parts were skipped above. It also runs when the
                ' selection is cancelled, with nothing changed.
                myt.Commit()

            End Using

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown here; other exception types reach the
            ' caller. In both cases the Using block disposes the transaction uncommitted, so edits
            ' already made to earlier entities in the loop are discarded.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
End Namespace
