' A progress window that runs one update pass in AutoCAD and then closes, with helpers for the
' drawing data that pass works on. Load clears mEsc and arms Timer1. The first tick turns the
' timer off, calls Atualizando with the model number mo, and closes the form; a negative mo leaves
' the form open and does no work. Releasing Escape sets mEsc, which Shown checks. The helpers
' collect model-space blocks and DOMUS-tagged solids into ObjList, set the UCS from a picked block
' reference, shift a piece's base point by its scale according to its name, and find a model
' drawing from a code and two dimensions.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports System.Runtime.InteropServices

Namespace Orcamento.Quarovia
Public Class FrmLoading

    '
    '-----VARIAVEIS-------
    '
    Public mo As Integer = 0 'Modelo

    Private loadd As Integer 'Carregando
    Private frmv2 As Integer
    Private log As StreamWriter
    Private posInfV As Single = 0
    Private posInfH As Single = 0
    Private posSupV As Single = 0
    Private posSupH As Single = 0
    Private posTotV As Single = 0
    Private posTotH As Single = 0
    Private ItemTabela As String()
    Private ContentTabela As String

    '----VARIÀVEIS DE DADOS-----
    'Dados BORDAS
    Private dwgBorda = Nothing
    Private BordaLarg = 0.0
    Private BordaAlto = 0.0
    Private BordaEspe = 0.0
    Private BordaDescr = Nothing
    Private BordaTex = Nothing
    Private BordaColor = Nothing
    Private BordaRefr = Nothing
    Private BordaRefl = Nothing
    Private BordaOpac = Nothing
    Private aa = 0.0
    Private bb = 0.0
    Private cc = 0.0
    Private dd = 0.0
    Private ee = 0.0

    'Dados PUXADEIRAS
    Private dwgPux = Nothing
    Private PuxLarg = 0.0
    Private PuxAlto = 0.0
    Private PuxEspe = 0.0
    Private PuxDescr = Nothing
    Private PuxTex = Nothing
    Private PuxColor = Nothing
    Private PuxRefr = Nothing
    Private PuxRefl = Nothing
    Private PuxOpac = Nothing
    Private xaa = 0.0
    Private xbb = 0.0
    Private xcc = 0.0
    Private xdd = 0.0
    Private xee = 0.0
    Private xff = 0.0

    'Dados CHAPA REF
    Private ChapaDescr = Nothing
    Private ChapaTex = Nothing
    Private ChapaColor = Nothing
    Private ChapaRefr = Nothing
    Private ChapaRefl = Nothing
    Private ChapaOpac = Nothing

    'Dados MOLDURAS
    Private tipopux As Integer = 9
    Private nfex As String
    Private nfin As String
    Private nf1 As String
    Private nf2 As String
    Private nf3 As String
    Private nf4 As String

    Private nome As String = String.Empty
    Private registro As String = String.Empty
    Private flag1 As Boolean = False
    Private flag2 As Boolean = False

    Private id As String = String.Empty
    Private m As Integer = 0

    Private flagUCS As Boolean = False

    Private flag3 As Boolean = False

    Private ExCh As String = String.Empty

    Private nomeproj As String = Nothing
    Private Prss As Integer = 0 'Possui 0 se estiver desligado,1 se for para incrementar e 2 para decrementar
    Private Percent As Integer = 0
    Private Total As Integer = 0

    '
    'Relatorios
    '
    Private flagCliente As Boolean = False
    Private sw1 As StreamWriter
    Private sw3 As StreamWriter
    Private sw4 As StreamWriter
    Private frmLista As FrmListaPecas
    ''' <summary>
    ''' Created fresh by GetParticularEntities and filled by FilterObj, so FilterObj needs it to
    ''' exist before it is called.
    ''' </summary>
    Private ObjList As List(Of ObjectId)

    ''' <summary>
    ''' Despite its name, this handles KeyUp, so mEsc is set when Escape is released, not when it is
    ''' pressed.
    ''' </summary>
    Private Sub FrmLoading_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If (e.KeyValue = Keys.Escape) Then
            mEsc = True
        End If
    End Sub

    Private Sub FrmLoading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load runs before the form is displayed, so Shown closes the form at once only if Escape
        ' was released between the two events.
        mEsc = False

        Timer1.Enabled = True
        Timer1.Interval = 100
        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Turning the timer off first makes this a one-shot tick, so Atualizando never runs twice
        ' even if it takes longer than the 100 ms interval.
        Timer1.Enabled = False
        ' mo -1: only the progress window of a caller that does its own work (007's FrmAplicar).
        If mo < 0 Then Exit Sub
        Atualizando(mo)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Makes a new ObjList and returns it, holding every model-space block reference plus each 3D
    ''' solid whose XData mentions DOMUS. The whole scan runs inside one read transaction.
    ''' </summary>
    Private Function GetParticularEntities() As List(Of ObjectId)

        ObjList = New List(Of ObjectId)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            ' The filter uses only the DXF class name, so no object is opened here; only entities
            ' whose name is INSERT or 3DSOLID reach FilterObj.
            Call (From id As ObjectId In CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord) Where _
                                                        id.ObjectClass.DxfName.ToUpper = "INSERT" Or _
                                                        id.ObjectClass.DxfName.ToUpper = "3DSOLID").ToList.ForEach(Sub(eId)
                                                                                                                       Call FilterObj(eId)
                                                                                                                   End Sub
                                                    )
            tr.Commit()
        End Using

        Return ObjList
    End Function

    ''' <summary>
    ''' Opens the entity in its own nested read transaction. A BlockReference is always added to
    ''' ObjList; any other entity is added only when its XData exists and its text contains DOMUS.
    ''' </summary>
    Public Sub FilterObj(ByVal o As Object)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim ename As Entity = tr.GetObject(o, OpenMode.ForRead)
            Dim xdataResultBuffer As ResultBuffer = ename.XData
            If (TypeOf (ename) Is BlockReference) Then
                Dim BlkEnt As BlockReference = CType(ename, BlockReference)
                ObjList.Add(o)
            Else
                If Not (IsNothing(xdataResultBuffer)) Then
                    ' The match is on the whole result buffer's string form, so DOMUS found in any
                    ' XData value qualifies.
                    If xdataResultBuffer.ToString.Contains("DOMUS") Then
                        ObjList.Add(o)
                    End If
                End If
            End If
            tr.Commit()
        End Using
    End Sub

    Private Sub FrmLoading_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If mEsc = True Then
            Me.Close()
        End If
    End Sub


    '
    '**********************************************
    '
    Public Shared Function setUcsToBlockRefMatrix() As Boolean
        ' Stays False unless every step succeeds: a pick was made, the pick is an INSERT, and the
        ' UCS was set.
        Dim statUcs As Boolean = False

        ' Get the current document and database, and start a transaction
        Dim doc As Document = Nothing
        Dim docLock As DocumentLock = Nothing
        Dim tr As Transaction = Nothing

        Try
            doc = Core.Application.DocumentManager.MdiActiveDocument

            docLock = doc.LockDocument()
            tr = doc.TransactionManager.StartTransaction()
            ' Request for object to be selected in the drawing area

            Dim entRes As PromptEntityResult = doc.Editor.GetEntity(vbCrLf & "Select BlockRef: ")
            If entRes.Status <> PromptStatus.OK Then
                doc.Editor.WriteMessage("Select BlockRef - input canceled")
                Return statUcs
            End If

            ' Ensure the selected entity is a block reference

            If entRes.ObjectId.ObjectClass.DxfName <> "INSERT" Then
                doc.Editor.WriteMessage("Select BlockRef - selected entity was no BlockRef.")
                Return statUcs
            End If

            ' The current UCS becomes the block's transform, so later point input follows the
            ' block's insertion point, rotation and scale.
            Dim br As BlockReference = CType(tr.GetObject(entRes.ObjectId, OpenMode.ForRead), BlockReference)
            ' Set the current UCS based on the BlockRef's matrix
            doc.Editor.CurrentUserCoordinateSystem = br.BlockTransform
            tr.Commit()
            statUcs = True

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown here; any other exception goes to the
            ' caller after Finally has run.
            MsgBox("Error occured!" & vbCrLf & ex.Message)
        Finally
            ' Finally also runs on the early returns above, so the transaction and the document
            ' lock are released on every path.
            If tr IsNot Nothing Then
                tr.Dispose()
                tr = Nothing
            End If
            If docLock IsNot Nothing Then
                docLock.Dispose()
                docLock = Nothing
            End If
        End Try

        Return statUcs

    End Function

    ''' <summary>
    ''' Shifts the base point (bx, by, bz) by the absolute scales of p, chosen by substrings of the
    ''' trimmed, lower-cased piece name. For example, "Topo" with scales (-10, 5, 2) turns (0, 0, 0)
    ''' into (-10, 5, -2).
    ''' </summary>
    Private Sub GetPontoPeca(ByVal ltaPeca As String, ByVal p As Geometria, ByRef bx As Single, ByRef by As Single, ByRef bz As Single)
        Dim PecaAtual = LTrim(RTrim(LCase(ltaPeca)))
        Dim Pc As Geometria = New Geometria
        Pc.ScaleX = Math.Abs(p.ScaleX)
        Pc.ScaleY = Math.Abs(p.ScaleY)
        Pc.ScaleZ = Math.Abs(p.ScaleZ)

        ' Names containing either of these two patterns leave the point unchanged. Below, the
        ' first matching branch wins.
        If PecaAtual.Contains("111111111111") = False And PecaAtual.Contains("11111111inte") = False Then
            If PecaAtual.Contains("333333333333") = True Or PecaAtual.Contains("33333333inte") = True Then
                bx = bx - Pc.ScaleX
            ElseIf PecaAtual.Contains("base") = True Or PecaAtual.Contains("baseprat") = True Then
                bx = bx - Pc.ScaleX
            ElseIf PecaAtual.Contains("topo") = True Then
                bx = bx - Pc.ScaleX
                by = by + Pc.ScaleY
                bz = bz - Pc.ScaleZ
            ElseIf PecaAtual.Contains("fundo") = True Then
                bx = bx - Pc.ScaleX
            ElseIf PecaAtual.Length > 2 Then
                If LCase(PecaAtual).Substring(0, 2) = "np" Then
                    ' This test uses the signed ScaleX: a ScaleX of 3 subtracts 3 from bx, while a
                    ' ScaleX of -3 leaves bx unchanged.
                    If p.ScaleX > -1 Then
                        bx = bx - Pc.ScaleX
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the full path of a matching .dwg, or Nothing. codigo needs at least 2 characters,
    ''' and base and altura must not be empty, or Substring throws.
    ''' </summary>
    Private Function FindModelosPorta(ByVal codigo As String, ByVal base As String, ByVal altura As String) As String
        FindModelosPorta = Nothing
        Dim modB As String = base.Substring(0, 1)
        Dim modA As String = altura.Substring(0, 1)
        ' Inserts the first characters of base and altura after the first two characters of
        ' codigo. For example, codigo "np1ab", base "600" and altura "2100" give "np621ab".
        Dim modCod As String = codigo.Substring(0, 2) + modB + modA + codigo.Substring(2)
        ' Searches the parent folder of the application's directory, with a trailing backslash
        ' added.
        Dim dirWrk = My.Application.Info.DirectoryPath.Substring(0, My.Application.Info.DirectoryPath.LastIndexOf("\")) + "\"
        Dim diWrk = New DirectoryInfo(dirWrk)
        Dim modeloFull As String = Nothing
        If (File.Exists(dirWrk + modCod + ".dwg")) Then
            modeloFull = dirWrk + modCod + ".dwg"
            Return modeloFull
        End If
        ' If no file has the exact name, returns the first "np" drawing, in GetFiles order, whose
        ' name with the two size characters removed equals codigo.
        For Each fi As FileInfo In diWrk.GetFiles("*.dwg")
            ' More than 4 chars guarantees that Substring(4) below is in range.
            If fi.Name.Substring(0, fi.Name.LastIndexOf(".")).Length > 4 Then
                Dim modCodSoft = fi.Name.Substring(0, fi.Name.LastIndexOf("."))
                If modCodSoft.Substring(0, 2) = "np" Then
                    ' Drops the two chars at positions 2 and 3, e.g. "np621ab" becomes "np1ab",
                    ' and compares the rest case-insensitively with codigo.
                    modCod = modCodSoft.Substring(0, 2) + modCodSoft.Substring(4)
                    modB = modCodSoft.Substring(2, 1)
                    modA = modCodSoft.Substring(3, 1)
                    If LCase(modCod) = LCase(codigo) Then
                        modeloFull = fi.FullName
                        Exit For
                    End If
                End If
            End If
        Next
        Return modeloFull
    End Function

End Class
End Namespace
