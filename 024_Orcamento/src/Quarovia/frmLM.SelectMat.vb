' Registers an application name in the active drawing and switches the parts grid between material
' views. AddRegAppTableRecord opens the drawing's RegApp table in its own transaction and adds a
' record for the given name only when it is missing, so xdata can then be attached under that
' name. SelectMat reads a set of radio buttons and shows one adjacent pair of grid columns in the
' range 7 to 20, hiding the other twelve. Columns below 7 are never touched, so they stay as they
' were whatever material is chosen.
Imports System.IO.Ports
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Data.SqlClient
Imports Autodesk.AutoCAD.Colors
Imports System.Math

Imports Autodesk.AutoCAD
Imports System.Security.Permissions

Imports System.Windows.Forms.DataGridViewColumn

Namespace Quarovia
Partial Public Class frmLM
    Inherits System.Windows.Forms.Form

    '################################################################################ registro dentro do desenho o nome do app  ##############################################
    Private Sub AddRegAppTableRecord(ByVal regAppName As String)
        ' Always works on the document the user currently has active, so the name is registered in
        ' that drawing only and not in other open drawings.
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim db As Database = doc.Database
        ' The Using block disposes the transaction; in AutoCAD, disposing an uncommitted
        ' transaction rolls back its changes, which is why the Commit below is needed for the new
        ' record to persist.
        Dim trans As Transaction = doc.TransactionManager.StartTransaction()
        Using trans
            ' Get the RegApp table from the drawing
            Dim regAppTable As RegAppTable = DirectCast(trans.GetObject(db.RegAppTableId, OpenMode.ForRead, False), RegAppTable)
            If True Then
                ' Check to see whether it's already in the RegApp table, and

                ' add it if it's not
                If Not regAppTable.Has(regAppName) Then
                    ' The table is raised to write mode only on the branch that actually adds a
                    ' record, so the common case where the name already exists never opens it for
                    ' write.
                    regAppTable.UpgradeOpen()

                    ' Create our new RegApp table record...
                    Dim regAppTableRec As New RegAppTableRecord()
                    ' The record gets its name before it is added, because the table lookup and
                    ' Has work by name.
                    regAppTableRec.Name = regAppName

                    ' ... and add a new RegApp table record for our xdata-enabling application
                    regAppTable.Add(regAppTableRec)
                    ' Hands the new record to the transaction so it is committed or rolled back
                    ' with it; Add alone places it in the table but leaves it untracked by the
                    ' transaction.
                    trans.AddNewlyCreatedDBObject(regAppTableRec, True)
                End If
            End If
            ' Commits on both paths; when nothing was added the commit simply ends the read-only
            ' transaction.
            trans.Commit()
        End Using
    End Sub
    '###########################################################################################################################---------############################################################################################################################
    Private Sub SelectMat()
        '###################################################################
        If rdchapa.Checked = True Then
            ' Each branch sets every column from 7 through 20 explicitly, so switching materials
            ' hides the previous pair instead of stacking pairs. The branches are tested in order
            ' and the first checked button wins; with rdchapa checked, only columns 7 and 8 of
            ' that range stay visible.
            DtvPecas.Columns(7).Visible = True
            DtvPecas.Columns(8).Visible = True
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False

        ElseIf rdrevext.Checked = True Then
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            ' With rdrevext checked, the visible pair moves to columns 9 and 10.
            DtvPecas.Columns(9).Visible = True
            DtvPecas.Columns(10).Visible = True
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False

        ElseIf rdrevint.Checked = True Then
            '#############################################
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            ' With rdrevint checked, columns 11 and 12 form the visible pair.
            DtvPecas.Columns(11).Visible = True
            DtvPecas.Columns(12).Visible = True
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False

        ElseIf rdfitaci.Checked = True Then
            '#######################################
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            ' With rdfitaci checked, columns 13 and 14 are the visible pair.
            DtvPecas.Columns(13).Visible = True
            DtvPecas.Columns(14).Visible = True
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False
        ElseIf rdfitaba.Checked = True Then
            '#####################################
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            ' With rdfitaba checked, columns 15 and 16 are shown.
            DtvPecas.Columns(15).Visible = True
            DtvPecas.Columns(16).Visible = True
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False
        ElseIf rdfitesq.Checked = True Then
            '##########################################
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            ' With rdfitesq checked, columns 17 and 18 are shown.
            DtvPecas.Columns(17).Visible = True
            DtvPecas.Columns(18).Visible = True
            DtvPecas.Columns(19).Visible = False
            DtvPecas.Columns(20).Visible = False
        ElseIf rdfitdir.Checked = True Then

            '############
            DtvPecas.Columns(7).Visible = False
            DtvPecas.Columns(8).Visible = False
            DtvPecas.Columns(9).Visible = False
            DtvPecas.Columns(10).Visible = False
            DtvPecas.Columns(11).Visible = False
            DtvPecas.Columns(12).Visible = False
            DtvPecas.Columns(13).Visible = False
            DtvPecas.Columns(14).Visible = False
            DtvPecas.Columns(15).Visible = False
            DtvPecas.Columns(16).Visible = False
            DtvPecas.Columns(17).Visible = False
            DtvPecas.Columns(18).Visible = False
            ' With rdfitdir checked, columns 19 and 20 are shown. If none of the seven buttons is
            ' checked, no branch runs and every column keeps the visibility it already had.
            DtvPecas.Columns(19).Visible = True
            DtvPecas.Columns(20).Visible = True
        End If
        '###################################################################
    End Sub

End Class
End Namespace
