' Builds a 30×30 thumbnail for a piece and reads hardware data attached to the drawing entity of
' the selected piece. GetPreview looks up the piece's material in ListaMateriais and paints its
' texture, or white when there is none. It then draws a black frame and up to four coloured edge
' lines, each colour picked from the code's position in ListaFitas via GetFitaCount. GetOutrosPeca
' runs only while flagSelectMod is set. It finds the entity in the active AutoCAD drawing whose
' handle matches the selected DtvPecas row, then walks that entity's XData under the "FERRAGENS"
' application name.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Drawing.Drawing2D

Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The four edge codes map to sides by where their lines are drawn: f1 top, f2 bottom, f3 left,
    ''' f4 right. The returned bitmap belongs to the caller, which must dispose it.
    ''' </summary>
    Private Function GetPreview(PecaAtual As Pecas, f1 As String, f2 As String, f3 As String, f4 As String) As Bitmap
        Dim PecaBMP As New Bitmap(30, 30)
        Dim G As Graphics
        G = Graphics.FromImage(PecaBMP)

        ' Trim makes the lookup match a Codigo stored without padding; Find returns Nothing when
        ' no material has that code, leaving texFile as vbNullString.
        Dim nomeMat As String = Trim(PecaAtual.Ch)

        Dim texFile As String
        texFile = vbNullString

        Dim objmat As Materiais
        objmat = ListaMateriais.Find(Function(i) i.Codigo = nomeMat)

        If Not IsNothing(objmat) Then

            texFile = objmat.Textura
            Dim descr As String

            descr = objmat.Descricao

        End If

        ' File.Exists returns False for a null or empty path, so an unknown material and a missing
        ' texture file both end up with the plain white fill.
        If IO.File.Exists(texFile) Then
            Dim textureImg As Image  'new image
            ' Image.FromFile keeps the file locked until the image is disposed, which is why it is
            ' released right after drawing.
            textureImg = Image.FromFile(Replace(texFile, "\", "/"))
            ' The listed horizontal piece codes are rotated when Rota is 0 and every other code
            ' when Rota is 1, so the same Rota value gives the two groups opposite grain
            ' directions.
            Select Case PecaAtual.Codigo
                Case "base", "prateleira", "tampo", "basei", "bases", "baseii", "baseis", "basesi", "basess", "topo", "topoa", "topob", "topoc", "topod", "topoe"
                    If PecaAtual.Rota = 0 Then
                        ' Rotate270FlipX swaps the image's width and height, turning the texture a
                        ' quarter turn with a mirror.
                        textureImg.RotateFlip(RotateFlipType.Rotate270FlipX)
                    End If

                Case Else
                    If PecaAtual.Rota = 1 Then
                        textureImg.RotateFlip(RotateFlipType.Rotate270FlipX)
                    End If

            End Select
            ' The texture is scaled to fill the whole 30×30 bitmap whatever its original size.
            G.DrawImage(textureImg, New Rectangle(0, 0, 30, 30))
            textureImg.Dispose()
        Else
            G.FillRectangle(Brushes.White, New Rectangle(0, 0, 30, 30))
        End If

        ' The frame spans pixels 1 to 28, leaving room inside for the edge lines drawn at 3 and
        ' 26.
        G.DrawRectangle(Pens.Black, New Rectangle(1, 1, 27, 27))
        ' Starts as red; each edge block below may swap in its own pen, so this is also the colour
        ' used when an index matches no Case.
        Dim penFita As Pen = New Pen(Brushes.Red, 2)

        ' In VB, comparing a String to Nothing treats Nothing as an empty string, so both a null
        ' and an empty code skip this edge.
        If Not f1 = Nothing Then
            ' Example: if f1's code is the fourth entry of ListaFitas, idx1 is 3 and the top edge
            ' is drawn yellow.
            Dim idx1 As Integer = GetFitaCount(f1)
            Dim penAnt As Pen = penFita

            Select Case idx1
                Case 0
                    penFita = New Pen(Brushes.Red, 2)
                Case 1
                    penFita = New Pen(Brushes.Blue, 2)
                Case 2
                    penFita = New Pen(Brushes.Green, 2)
                Case 3
                    penFita = New Pen(Brushes.Yellow, 2)
                Case 4
                    penFita = New Pen(Brushes.Orange, 2)
                Case 5
                    penFita = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    penFita = New Pen(Brushes.Magenta, 2)
                Case 7
                    penFita = New Pen(Brushes.Brown, 2)
                Case 8
                    penFita = New Pen(Brushes.Salmon, 2)
                Case 9
                    penFita = New Pen(Brushes.Olive, 2)
                Case 10
                    penFita = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    penFita = New Pen(Brushes.Lime, 2)
                Case 12
                    penFita = New Pen(Brushes.Gold, 2)
                Case 13
                    penFita = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    penFita = New Pen(Brushes.DarkRed, 2)
                Case 15
                    penFita = New Pen(Brushes.Maroon, 2)
            End Select
            ' The previous pen is disposed only when a new one was created. When the index is
            ' above 15, no Case runs and the pen carries over unchanged.
            If penAnt IsNot penFita Then penAnt.Dispose()

            ' Top edge, a horizontal line at y = 3 just inside the frame.
            Dim p1 As New Point(3, 3)
            Dim p2 As New Point(27, 3)


            G.DrawLine(penFita, p1, p2)
        End If

        If Not f2 = Nothing Then
            Dim idx2 As Integer = GetFitaCount(f2)
            Dim penAnt As Pen = penFita

            Select Case idx2
                Case 0
                    penFita = New Pen(Brushes.Red, 2)
                Case 1
                    penFita = New Pen(Brushes.Blue, 2)
                Case 2
                    penFita = New Pen(Brushes.Green, 2)
                Case 3
                    penFita = New Pen(Brushes.Yellow, 2)
                Case 4
                    penFita = New Pen(Brushes.Orange, 2)
                Case 5
                    penFita = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    penFita = New Pen(Brushes.Magenta, 2)
                Case 7
                    penFita = New Pen(Brushes.Brown, 2)
                Case 8
                    penFita = New Pen(Brushes.Salmon, 2)
                Case 9
                    penFita = New Pen(Brushes.Olive, 2)
                Case 10
                    penFita = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    penFita = New Pen(Brushes.Lime, 2)
                Case 12
                    penFita = New Pen(Brushes.Gold, 2)
                Case 13
                    penFita = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    penFita = New Pen(Brushes.DarkRed, 2)
                Case 15
                    penFita = New Pen(Brushes.Maroon, 2)
            End Select
            If penAnt IsNot penFita Then penAnt.Dispose()

            ' Bottom edge, a horizontal line at y = 26.
            Dim p1 As New Point(3, 26)
            Dim p2 As New Point(27, 26)
            G.DrawLine(penFita, p1, p2)
        End If

        If Not f3 = Nothing Then
            Dim idx3 As Integer = GetFitaCount(f3)
            Dim penAnt As Pen = penFita

            Select Case idx3
                Case 0
                    penFita = New Pen(Brushes.Red, 2)
                Case 1
                    penFita = New Pen(Brushes.Blue, 2)
                Case 2
                    penFita = New Pen(Brushes.Green, 2)
                Case 3
                    penFita = New Pen(Brushes.Yellow, 2)
                Case 4
                    penFita = New Pen(Brushes.Orange, 2)
                Case 5
                    penFita = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    penFita = New Pen(Brushes.Magenta, 2)
                Case 7
                    penFita = New Pen(Brushes.Brown, 2)
                Case 8
                    penFita = New Pen(Brushes.Salmon, 2)
                Case 9
                    penFita = New Pen(Brushes.Olive, 2)
                Case 10
                    penFita = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    penFita = New Pen(Brushes.Lime, 2)
                Case 12
                    penFita = New Pen(Brushes.Gold, 2)
                Case 13
                    penFita = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    penFita = New Pen(Brushes.DarkRed, 2)
                Case 15
                    penFita = New Pen(Brushes.Maroon, 2)
            End Select
            If penAnt IsNot penFita Then penAnt.Dispose()

            ' Left edge, a vertical line at x = 3.
            Dim p1 As New Point(3, 3)
            Dim p2 As New Point(3, 27)

            G.DrawLine(penFita, p1, p2)
        End If

        If Not f4 = Nothing Then
            Dim idx4 As Integer = GetFitaCount(f4)
            Dim penAnt As Pen = penFita

            Select Case idx4
                Case 0
                    penFita = New Pen(Brushes.Red, 2)
                Case 1
                    penFita = New Pen(Brushes.Blue, 2)
                Case 2
                    penFita = New Pen(Brushes.Green, 2)
                Case 3
                    penFita = New Pen(Brushes.Yellow, 2)
                Case 4
                    penFita = New Pen(Brushes.Orange, 2)
                Case 5
                    penFita = New Pen(Brushes.SkyBlue, 2)
                Case 6
                    penFita = New Pen(Brushes.Magenta, 2)
                Case 7
                    penFita = New Pen(Brushes.Brown, 2)
                Case 8
                    penFita = New Pen(Brushes.Salmon, 2)
                Case 9
                    penFita = New Pen(Brushes.Olive, 2)
                Case 10
                    penFita = New Pen(Brushes.MidnightBlue, 2)
                Case 11
                    penFita = New Pen(Brushes.Lime, 2)
                Case 12
                    penFita = New Pen(Brushes.Gold, 2)
                Case 13
                    penFita = New Pen(Brushes.CadetBlue, 2)
                Case 14
                    penFita = New Pen(Brushes.DarkRed, 2)
                Case 15
                    penFita = New Pen(Brushes.Maroon, 2)
            End Select
            If penAnt IsNot penFita Then penAnt.Dispose()

            ' Right edge, a vertical line at x = 26.
            Dim p1 As New Point(26, 3)
            Dim p2 As New Point(26, 27)

            G.DrawLine(penFita, p1, p2)
        End If


        ' Only the last pen still held is disposed here; the Graphics is released before the
        ' bitmap is handed back.
        penFita.Dispose()
        G.Dispose()
        Return PecaBMP
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first ListaFitas entry whose Codigo equals cod. A
    ''' code that is not found also yields 0, so it draws in the same colour as the first entry.
    ''' </summary>
    Private Function GetFitaCount(cod As String) As Integer
        Dim result As Integer = 0
        Dim idx As Integer = ListaFitas.FindIndex(Function(d) d.Codigo = cod)
        If idx >= 0 Then
            result = idx
        Else
            Return result
        End If

        Return result

    End Function

    Private Sub GetOutrosPeca()
        Try
            ' The selection guard ensures the row index is valid before the handle in column 5 of
            ' that row is read.
            If flagSelectMod AndAlso DtvPecas.CurrentRow IsNot Nothing AndAlso DtvPecas.CurrentRow.Index > -1 Then
                Dim idp As Integer = DtvPecas.CurrentRow.Index

                Dim flagOutros As Boolean = False
                ' Works on whichever drawing is active when called, not on a stored document.
                Dim dbMod As Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
                Using trMod As Transaction = dbMod.TransactionManager.StartTransaction()
                    ' CurrentSpaceId is model space or the current layout, so entities placed in
                    ' other spaces are never scanned.
                    Dim bltMod As BlockTableRecord = CType(trMod.GetObject(dbMod.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
                    Dim bltTableMod As BlockTable = CType(trMod.GetObject(dbMod.BlockTableId, OpenMode.ForRead, False), BlockTable)
                    ' This is a linear scan over every entity in the space, comparing the entity
                    ' handle's hex string with the value in the grid cell.
                    For Each ObjId As ObjectId In bltMod
                        Dim entMod As Entity = trMod.GetObject(ObjId, OpenMode.ForRead)
                        If entMod.Handle.ToString = DtvPecas.Item(5, idp).Value Then

                            If TypeOf entMod Is Solid3d Then
                                ' An entity with no XData stops the whole search, since Exit For
                                ' leaves the entity loop.
                                Dim xd As ResultBuffer = entMod.XData
                                If IsNothing(xd) Then
                                    Exit For
                                Else
                                    For Each TV As TypedValue In xd
                                        If TypeOf TV.Value Is String Then
                                            ' Group code 1001 marks an application name and 1000 a
                                            ' string value. Once "FERRAGENS" is seen, the strings
                                            ' after it are treated as its data until another
                                            ' string entry resets the flag.
                                            If TV.TypeCode = 1001 And Trim(TV.Value) = "FERRAGENS" Then
                                                flagOutros = True
                                            ElseIf TV.TypeCode = 1000 And flagOutros Then
                                                ' Each 1000 string holds records separated by "|",
                                                ' and each record holds fields separated by ";".
                                                Dim vararray() As String = Split(TV.Value, "|")
                                                For i As Integer = 0 To vararray.Length - 1
                                                    Dim vararray2() As String = vararray(i).Split(";")
                                                    Dim cnt As Integer = vararray2.Count
                                                Next
                                            Else
                                                flagOutros = False
                                            End If
                                        End If
                                    Next
                                End If

                            ElseIf TypeOf entMod Is BlockReference Then
                                ' Block references carry the same XData layout and are read in the
                                ' same way as solids.
                                Dim xd As ResultBuffer = entMod.XData
                                If IsNothing(xd) Then
                                    Exit For
                                Else
                                    For Each TV As TypedValue In xd
                                        If TypeOf TV.Value Is String Then
                                            If TV.TypeCode = 1001 And Trim(TV.Value) = "FERRAGENS" Then
                                                flagOutros = True
                                            ElseIf TV.TypeCode = 1000 And flagOutros Then
                                                Dim vararray() As String = Split(TV.Value, "|")
                                                For i As Integer = 0 To vararray.Length - 1
                                                    Dim vararray2() As String = vararray(i).Split(";")
                                                    Dim cnt As Integer = vararray2.Count
                                                Next
                                            Else
                                                flagOutros = False
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            ' After the first handle match the search ends, whatever the entity
                            ' type turned out to be.
                            Exit For
                        End If
                    Next
                    ' Committing ends the read-only transaction normally instead of letting Using
                    ' abort it.
                    trMod.Commit()
                End Using

            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught and shown with their stack trace; any
            ' other exception propagates to the caller.
            MsgBox("Erro: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub


End Class
End Namespace
