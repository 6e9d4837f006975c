' Helpers on the partial form that read configuration and drawing data for it. They look up a
' parameter value and check a furniture code against SQL tables over the shared conexão
' connection, and map a module name to a table name through a comma-separated text file under
' mpath. They also find the group an entity belongs to, draw a small edge preview, and fill
' DtvOutros with hardware rows read from the extended data of the entity whose handle sits in the
' selected DtvPecas row. ExisteMovel leaves conexão closed on return, whatever its state before.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

#Region "Config"
    ''' <summary>
    ''' Loads all of dbo.Parametros into a DataSet and scans it in memory, comparing trimmed column
    ''' 0 with codigo exactly, so case matters. On the first match it returns column 2 as a string,
    ''' otherwise the string "0". The function declares no return type, so callers get an Object.
    ''' </summary>
    Function ConfigDescontos(ByVal codigo As String)

        Dim valor As Object = "0"
        Dim sSql As String = "SELECT * FROM dbo.Parametros"
        Try
            Dim cmd As New SqlClient.SqlCommand(sSql, conexão)
            Dim adapter As New SqlClient.SqlDataAdapter(cmd)
            Dim ds As New DataSet
            adapter.Fill(ds, "Parametros")
            Dim _r As DataRow

            For Each _r In ds.Tables("Parametros").Rows
                If LTrim(RTrim(_r.Item(0).ToString)) = codigo Then
                    valor = _r.Item(2).ToString()

                    ' Leaves the loop at the first match, so later rows with the same code are
                    ' ignored.
                    GoTo 1
                End If
            Next
1:
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here; errors raised by the SQL client
            ' pass to the caller.
            MsgBox(ex.Message & ": Não existeo parâmetro " & codigo)
        End Try

        Return valor
    End Function

    ''' <summary>
    ''' Walks the entity's persistent reactors and reports any Group among them. The loop does not
    ''' stop at a match, so with several groups the last one supplies both the returned name and
    ''' grdescrip. With no group, the function returns "" and grdescrip keeps the caller's value.
    ''' </summary>
    Private Function FindGroup(ByVal ent As Entity, ByVal db As Database, ByRef grdescrip As String) As String
        Dim retVal As String = ""
        Try
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim reactors As ObjectIdCollection = ent.GetPersistentReactorIds()
                Dim found As Boolean = False
                For Each id1 As ObjectId In reactors
                    Dim CurrObj As DBObject = tr.GetObject(id1, OpenMode.ForRead)
                    If TypeOf CurrObj Is Autodesk.AutoCAD.DatabaseServices.Group Then
                        Dim gr As Autodesk.AutoCAD.DatabaseServices.Group = TryCast(CurrObj, Autodesk.AutoCAD.DatabaseServices.Group)
                        found = True
                        retVal = gr.Name 'grupo
                        grdescrip = gr.Description
                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' The exception is discarded, and the function returns whatever name was found before
            ' the failure.
            IsNothing(ex)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Compares trimmed, lower-cased column 0 of dbo.CodigoTipo with lower-cased nome. nome itself
    ''' is not trimmed, so " abc" does not match a stored "abc".
    ''' </summary>
    Function ExisteMovel(ByVal nome As String) As Boolean

        Dim existe As Boolean = False

        ' Closing first lets Open succeed whether or not the connection was already open.
        conexão.Close()
        conexão.Open()

        Dim Cmd As DbCommand
        Dim Consulta As String
        Dim dr As DbDataReader

        Cmd = conexão.CreateCommand

        'Verificar se já existe
        Consulta = "SELECT Codigo,Tipo FROM dbo.CodigoTipo"
        Cmd.CommandText = Consulta
        dr = Cmd.ExecuteReader()

        If dr.HasRows Then
            Do While dr.Read
                If LCase(LTrim(RTrim(dr.Item(0).ToString))) = LCase(nome) Then
                    existe = True
                    Exit Do
                End If
            Loop
        End If

        conexão.Close()
        Return existe

    End Function

    ''' <summary>
    ''' Draws a 30x30 white tile with a black frame and adds a 3-pixel red edge for each non-empty
    ''' argument: f1 top, f2 bottom, f3 left, f4 right. VB compares a string with Nothing as if it
    ''' were "", so both Nothing and "" leave that edge off.
    ''' </summary>
    Private Function GetPreview(ByVal f1 As String, _
                ByVal f2 As String, _
                ByVal f3 As String, _
                ByVal f4 As String) As Bitmap

        Dim bm As New Bitmap(30, 30)
        Dim g As Graphics = Graphics.FromImage(bm)

        g.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        g.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))

        Dim pcor As New Pen(Brushes.Red, 3)

        If f1 <> Nothing Then g.DrawLine(pcor, New Point(3, 3), New Point(27, 3))
        If f2 <> Nothing Then g.DrawLine(pcor, New Point(3, 26), New Point(27, 26))
        If f3 <> Nothing Then g.DrawLine(pcor, New Point(3, 3), New Point(3, 27))
        If f4 <> Nothing Then g.DrawLine(pcor, New Point(26, 3), New Point(26, 27))

        pcor.Dispose()
        g.Dispose()
        Return bm
    End Function

    ''' <summary>
    ''' Returns "domus" when movel is empty or the list file is missing. Otherwise each line of
    ''' listamodulos.txt is split on commas, and a line whose field 0 matches movel, trimmed and
    ''' case-insensitive, supplies field 4. For example, movel "base60" and the line
    ''' "Base60,a,b,c,cozinha" give "cozinha".
    ''' </summary>
    Private Function GetTabelaMovel(ByVal movel As String) As String

        Dim tbmvl As String = "domus"

        If movel = "" Or movel = Nothing Then Return tbmvl

        If File.Exists(mpath & "listamodulos.txt") Then
            Dim reader As New System.IO.StreamReader(mpath & "listamodulos.txt")
            Dim s As String = reader.ReadToEnd()
            reader.Close()

            ' Splitting on CR alone leaves the LF of each CRLF at the start of the next line,
            ' which is why the fields below strip vbLf before comparing.
            Dim files() = s.Split(Microsoft.VisualBasic.vbCr)
            Dim fileFullPath As String
            For Each fileFullPath In files
                If fileFullPath <> Nothing Then
                    Dim _f() = fileFullPath.Split(",")
                    If _f.Count > 1 Then
                        If LCase(Trim(_f(0).Replace(vbLf, "").Replace(vbCrLf, ""))) = LCase(Trim(movel)) Then
                            tbmvl = Trim(_f(4).Replace(vbLf, "").Replace(vbCrLf, ""))
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        Return tbmvl
    End Function

#End Region

    Private Sub GetOutrosPeca()

        Try

            ' Runs only while flagSelectMod is set and a DtvPecas row is selected; column 5 of
            ' that row must hold the entity handle as text.
            If flagSelectMod AndAlso DtvPecas.CurrentRow IsNot Nothing AndAlso DtvPecas.CurrentRow.Index > -1 Then

                DtvOutros.Rows.Clear()

                Dim index As Integer = DtvPecas.CurrentRow.Index
                Dim continua As Boolean = False
                Dim db As Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

                Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(db.CurrentSpaceId, OpenMode.ForRead)
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(db.BlockTableId, OpenMode.ForRead, False)
                    Dim n As Integer = 0
                    ' Scans every entity of the current space and matches it by handle string
                    ' against the selected row.
                    For Each acObjId As ObjectId In acBlkTblRec
                        Dim _ent As Entity = acTrans.GetObject(acObjId, OpenMode.ForRead)
                        If _ent.Handle.ToString = DtvPecas.Item(5, index).Value Then

                            If TypeOf _ent Is Solid3d Then

                                Dim s As Solid3d = _ent
                                Dim rb As ResultBuffer = s.XData

                                If (IsNothing(rb)) Then
                                    GoTo 1
                                End If

                                For Each tv As TypedValue In rb

                                    If TypeOf (tv.Value) Is String Then
                                        ' A 1001 value "FERRAGENS" opens the hardware section, and
                                        ' the 1000 strings that follow are parsed while continua
                                        ' stays true. Any other string value, such as another
                                        ' application name, closes it. Non-string values leave the
                                        ' flag unchanged.
                                        If tv.TypeCode = 1001 And Trim(tv.Value) = "FERRAGENS" Then
                                            continua = True
                                        Else
                                            If tv.TypeCode = 1000 And continua Then
                                                ' Each 1000 string holds items separated by "|", and
                                                ' each item holds fields separated by ";". The first
                                                ' four fields become one DtvOutros row, so
                                                ' "A;B;C;D|E;F;G;H" adds two rows.
                                                Dim acen() As String = Split(tv.Value, "|")
                                                For Each accc As String In acen
                                                    Dim acces() As String = accc.Split(";")
                                                    If acces.Count > 1 Then
                                                        DtvOutros.Rows.Add(acces(0), acces(1), acces(2), acces(3))
                                                    End If
                                                Next
                                            Else
                                                continua = False
                                            End If
                                        End If
                                    End If

                                Next

                                ' Jumps past the rest of the scan once the matching solid has been
                                ' read, so the transaction is committed and the loop ends.
                                GoTo 1

                            ElseIf TypeOf _ent Is BlockReference Then

                                Dim s As BlockReference = _ent
                                Dim rb As ResultBuffer = s.XData

                                If Not IsNothing(rb) Then
                                    For Each tv As TypedValue In rb

                                        If TypeOf (tv.Value) Is String Then
                                            If tv.TypeCode = 1001 And Trim(tv.Value) = "FERRAGENS" Then
                                                continua = True
                                            Else
                                                If tv.TypeCode = 1000 And continua Then
                                                    Dim acen() As String = Split(tv.Value, "|")
                                                    For Each acce As String In acen
                                                        Dim acc() As String = acce.Split(";")
                                                        If acc.Count > 1 Then
                                                            DtvOutros.Rows.Add(acc(0), acc(1), acc(2), acc(3))
                                                        End If
                                                    Next
                                                Else
                                                    continua = False
                                                End If
                                            End If
                                        End If

                                    Next
                                End If
                                GoTo 1
                            Else
                                ' A matching handle on any other entity type ends the scan without
                                ' adding rows.
                                Exit For
                            End If
                        End If
                    Next
1:
                    ' The transaction only read objects, so committing it changes nothing in the
                    ' drawing.
                    acTrans.Commit()

                End Using
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are shown to the user; any other error leaves this
            ' method to the caller.
            MsgBox("Erro: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

End Class
End Namespace
