' Helper routines for a loading form that work against an open AutoCAD drawing and a shared SQL
' connection. InsertFile replaces an existing block reference with a new one whose definition is
' loaded from a DWG file on first use, fills its attributes and tags it with two extended-data
' entries. FindGroup finds a group owning an entity through its persistent reactors, ExisteMovel
' looks up a code in the CodigoTipo table, and setUcsToBlockRefMatrix aligns the user coordinate
' system with a picked block. The Shown handler closes the form at once when mEsc is already set.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.Win32

Imports System.Resources
Imports System.Data.Common
Imports System.Security.Cryptography
Imports System.Windows.Forms

Imports System.Data.SqlClient
Imports System.EventArgs

Namespace Quarovia
Partial Public Class FrmLoading
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the new reference, or Nothing when the DWG file does not exist or an AutoCAD
    ''' exception is caught. tr must be open and bt and mspace must belong to dwgdb, since the new
    ''' reference and its attributes are added through tr and persist only when the caller commits.
    ''' </summary>
    Private Function InsertFile(ByVal dwgdb As Database, ByVal tr As Transaction, ByVal bt As BlockTable, ByVal mspace As BlockTableRecord, ByVal ptX As Double, ByVal ptY As Double, ByVal ptZ As Double, ByVal Larg As Double, ByVal Prof As Double, ByVal Espe As Double, ByVal Rot As Double, ByVal dirfile As String, ByVal nome As String, ByVal lay As String, ByVal block As BlockReference, ByVal atnome As String, ByVal atlarg As String, ByVal atalt As String, ByVal atprof As String, ByVal atcod As String, ByVal Tabela As String, ByVal xdata As String) As BlockReference

        Dim bref As BlockReference
        Dim id As ObjectId

        Dim ptx1 As New Point3d(ptX, ptY, ptZ)
        Dim trans As Matrix3d
        ' The old reference's full transform is captured before erasing it so the replacement
        ' lands exactly where the old one was.
        trans = block.BlockTransform
        block.Erase()

        InsertFile = Nothing

        Try
            Using db As New Database(False, True)


                ' Definitions are keyed by name and layer, so nome Mesa with lay 0 gives Mesa$0;
                ' each pair is read from disk only once and later calls reuse bt(str).
                Dim str As String = nome & "$" & lay

                If Not bt.Has(str) Then
                    If IO.File.Exists(dirfile) Then
                        db.ReadDwgFile(dirfile, IO.FileShare.Read, True, str)
                        ' The whole file database is copied into dwgdb as a block definition named
                        ' str.
                        id = dwgdb.Insert(str, db, True)
                    Else
                        InsertFile = Nothing
                        Exit Function
                    End If
                Else
                    id = bt(str)
                End If

                bref = New BlockReference(ptx1, id)
                With bref
                    .ScaleFactors = New Autodesk.AutoCAD.Geometry.Scale3d(Larg, Prof, Espe)
                    .Rotation = Rot
                    .Layer = lay
                    ' Assigned last, this matrix sets the final position, rotation and scale,
                    ' overriding the values set just above.
                    .BlockTransform = trans
                End With

                ' The reference has to be in model space and known to the transaction before
                ' attribute references can be appended to it below.
                mspace.AppendEntity(bref)
                tr.AddNewlyCreatedDBObject(bref, True)

                Dim bt1 As BlockTableRecord
                bt1 = tr.GetObject(bref.BlockTableRecord, OpenMode.ForRead)

                ' Each attribute definition becomes an attribute reference placed by the
                ' reference's transform; tags match only in all-capital or all-lowercase form, and
                ' any other tag keeps the definition's default text.
                For Each id In bt1
                    Dim ent As Entity
                    ent = tr.GetObject(id, OpenMode.ForWrite)
                    If TypeOf ent Is AttributeDefinition Then
                        Dim att As New AttributeReference
                        Dim atdef As AttributeDefinition
                        atdef = ent
                        att.SetAttributeFromBlock(atdef, bref.BlockTransform)
                        If atdef.Tag = "NOME" Or atdef.Tag = "nome" Then
                            att.TextString = atnome
                        ElseIf att.Tag = "CODIGO" Or atdef.Tag = "codigo" Then
                            att.TextString = atcod
                        ElseIf atdef.Tag = "LARGURA" Or atdef.Tag = "largura" Then
                            att.TextString = atlarg
                        ElseIf atdef.Tag = "ALTURA" Or atdef.Tag = "altura" Then
                            att.TextString = atalt
                        ElseIf atdef.Tag = "PROFUNDIDADE" Or atdef.Tag = "profundidade" Then
                            att.TextString = atprof
                        End If
                        bref.AttributeCollection.AppendAttribute(att)
                        tr.AddNewlyCreatedDBObject(att, True)
                    End If
                Next


                ' The application name must be registered in the drawing before extended data can
                ' use it.
                AddRegAppTableRecord("tipoaju")

                Dim rb As ResultBuffer = New ResultBuffer( _
                                              New TypedValue(1001, "tipoaju"), _
                                              New TypedValue(1000, Tabela))

                bref.XData = rb

                AddRegAppTableRecord("DOMUS_ORCA_NOME")


                Dim rb1 As ResultBuffer = New ResultBuffer( _
                                              New TypedValue(1001, "DOMUS_ORCA_NOME"), _
                                              New TypedValue(1000, xdata))

                ' This buffer names a different application, so it is stored alongside the tipoaju
                ' entry rather than replacing it.
                bref.XData = rb1

                InsertFile = bref

            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Erro ao tentar inserir bloco: " & ex.Message & Chr(13) & Chr(10) & ex.ToString)
        End Try
        Exit Function
    End Function


    ''' <summary>
    ''' Walks the entity's persistent reactors and returns the name of a group owning it, also
    ''' filling grdescrip and grr; if several groups own it, the last one visited wins. With no
    ''' group it returns an empty string and leaves the ByRef arguments unchanged; AutoCAD
    ''' exceptions are swallowed.
    ''' </summary>
    Private Function FindGroup(ByVal ent As Entity, ByVal db As Database, ByRef grdescrip As String, ByRef grr As Group) As String
        FindGroup = ""

        Try
            Using trans As Transaction = db.TransactionManager.StartTransaction()
                Dim pIDs As ObjectIdCollection = ent.GetPersistentReactorIds()

                Dim bFound As Boolean = False
                For Each id As ObjectId In pIDs
                    Dim obj As DBObject = trans.GetObject(id, OpenMode.ForRead)
                    Dim group As Group = TryCast(obj, Group)
                    If group IsNot Nothing Then
                        bFound = True
                        FindGroup = group.Name
                        grdescrip = group.Description
                        grr = group

                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

    End Function

    ''' <summary>
    ''' Reopens the shared connection so each call starts from an open state, then scans CodigoTipo
    ''' rows until a code matches. Stored codes are trimmed and compared case-insensitively, but
    ''' nome is not trimmed, so " X1" never matches a stored "X1".
    ''' </summary>
    Private Function ExisteMovel(ByVal nome As String) As Boolean
        ExisteMovel = False

        conexão.Close()
        conexão.Open()

        ''verifica pecas
        Dim cmd As DbCommand
        cmd = conexão.CreateCommand()

        Dim sql As String = "SELECT Codigo,Tipo FROM dbo.CodigoTipo"
        cmd.CommandText = sql
        Dim dr As DbDataReader = cmd.ExecuteReader()

        If (dr.HasRows) Then
            Do While dr.Read()
                If LCase(LTrim(RTrim(dr(0).ToString))) = LCase(nome) Then
                    ExisteMovel = True
                    Exit Do
                End If
            Loop
        End If
        conexão.Close()

    End Function

    ''' <summary>
    ''' If mEsc was set before the form appeared, the form closes as soon as it is shown.
    ''' </summary>
    Private Sub FrmLoading_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If mEsc Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user picks a block reference; the UCS then takes that block's
    ''' origin, rotation and scale.
    ''' </summary>
    Public Shared Function setUcsToBlockRefMatrix() As Boolean

        setUcsToBlockRefMatrix = False

        Dim doc As Document = Nothing
        Dim docLock As DocumentLock = Nothing

        Dim tmst As Transaction = Nothing
        Try
            ' get the active document
            doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

            ' lock document and transaction for this document
            docLock = doc.LockDocument()

            ' The transaction is committed only after a successful pick; otherwise disposing it in
            ' Finally aborts it.
            tmst = doc.TransactionManager.StartTransaction()

            ' start UCS command line input
            Dim uiprEntity As PromptEntityResult = doc.Editor.GetEntity(ControlChars.CrLf & "Select BlockRef: ")

            If uiprEntity.Status = PromptStatus.OK Then
                ' you selected correctly something
                If uiprEntity.ObjectId.ObjectClass.DxfName = "INSERT" Then
                    ' if the selected entity is an Insert
                    Dim br As BlockReference = CType( _
           tmst.GetObject(uiprEntity.ObjectId, OpenMode.ForRead), BlockReference)

                    ' Copying the block transform makes later point input relative to the block's
                    ' own axes.
                    doc.Editor.CurrentUserCoordinateSystem = br.BlockTransform

                    tmst.Commit()
                    setUcsToBlockRefMatrix = True
                Else
                    doc.Editor.WriteMessage("Select BlockRef - selected entity was no BlockRef.")
                End If
            Else
                doc.Editor.WriteMessage("Select BlockRef - input canceled")
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' catch all known AutoCAD exceptions
            MsgBox("Error occured!" & ControlChars.CrLf & ex.Message)
        Finally
            ' close transaction for the current document

            If tmst IsNot Nothing Then
                tmst.Dispose()
                tmst = Nothing
            End If

            ' unlock the document
            If docLock IsNot Nothing Then
                docLock.Dispose()
                docLock = Nothing
            End If

        End Try

    End Function

End Class

End Namespace
