' Derives a working coordinate system and overall dimensions from a selection of block references
' in an AutoCAD drawing. GetExtents resets the editor UCS to world, then walks the selection,
' moving a named UCS record "domuscad", the active viewport and the editor UCS onto a chosen
' block, and stores rounded sizes in ScX, ScY and ScZ before returning the final UCS matrix.
' getUcsPointFromBlock supplies, per block, a position in a given UCS plus an offset vector built
' from the block's name and scale factors, which GetExtents uses to shift each new UCS origin.
' FindInsertTransformationInfo_Method stands apart: it prints the insertion, Z rotation and scales
' decoded from one picked block's transform. GetExtents relies on the shared doc, db, ed and
' MAIN_TRANS objects being ready before it is called.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Relatorios
Partial Module Globals

    ''' <summary>
    ''' Must run inside the open MAIN_TRANS, since every object is opened through it and the UCS
    ''' table is opened for write; the matrix returned is also left as the editor's current UCS.
    ''' </summary>
    Function GetExtents(ByRef ids() As ObjectId, Optional ByVal gr As String = "") As Matrix3d
        GetExtents = New Matrix3d(Matrix3d.Identity.ToArray)
        Dim ext As New Extents3d
        Dim maxp, minp, PuxPoint As New Point3d
        Dim AcurateDistance As Double
        Dim matr As Matrix3d
        Dim ocs As CoordinateSystem3d
        Dim ent As Entity
        Dim isFirst As Boolean = False
        Dim isBlock As Boolean = False
        ' Assigning Nothing to a Single gives 0, so the override at the end stays off unless a
        ' "rede" block supplies a scale.
        Dim ScaleBlockPlus As Single = Nothing

        Try
            If ids.Length > 0 Then

                ' Single throws when no id, or more than one, is a block reference named "rede";
                ' the empty Catch then swallows that, leaving ScaleBlockPlus at 0. The entity type
                ' is tested through its type name string.
                Dim primeiraRede = ids.Single(Function(b) CType(MAIN_TRANS.GetObject(b, OpenMode.ForRead), Entity).ToString() = "Autodesk.AutoCAD.DatabaseServices.BlockReference" AndAlso DirectCast(MAIN_TRANS.GetObject(b, OpenMode.ForRead), BlockReference).Name = "rede")
                If Not IsDBNull(primeiraRede) Then
                    Dim blk As BlockReference = MAIN_TRANS.GetObject(primeiraRede, OpenMode.ForRead)
                    ScaleBlockPlus = blk.ScaleFactors.X
                End If
            End If

        Catch ex As System.Exception

        End Try

        ' Opened for write so the "domuscad" record can be added when it does not exist yet.
        Dim ut = DirectCast(MAIN_TRANS.GetObject(db.UcsTableId, OpenMode.ForWrite), UcsTable)

        Dim utr As UcsTableRecord
        If Not ut.Has("domuscad") Then
            utr = New UcsTableRecord()
            utr.Name = "domuscad" ' give it a name
            ut.Add(utr)
            MAIN_TRANS.AddNewlyCreatedDBObject(utr, True)
            utr.Dispose()
            ' The new record is reopened by id from the transaction after being added, so the
            ' later Origin and axis writes act on the transaction's copy.
            utr = MAIN_TRANS.GetObject(ut("domuscad"), OpenMode.ForWrite)
        Else
            utr = MAIN_TRANS.GetObject(ut("domuscad"), OpenMode.ForWrite)
        End If
        Dim vp As ViewportTableRecord = CType(MAIN_TRANS.GetObject(doc.Editor.ActiveViewportId, OpenMode.ForWrite), ViewportTableRecord)

        vp.IconAtOrigin = True
        vp.IconEnabled = False
        matr = Matrix3d.Identity
        ' Resetting to identity puts the editor in world coordinates, so the first block's
        ' position is measured in WCS and "domuscad" starts out as the world system.
        ed.CurrentUserCoordinateSystem = matr
        ocs = CType(ed.CurrentUserCoordinateSystem, Matrix3d).CoordinateSystem3d

        utr.Origin = ocs.Origin
        utr.XAxis = ocs.Xaxis
        utr.YAxis = ocs.Yaxis

        vp.SetUcs(utr.ObjectId)
        Dim minX As Single = 0, minY As Single = 0, minZ As Single = 0
        Dim found As Boolean = False
        Dim redeOrigin As Point3d
        Dim redeVector As Vector3d
        Dim blkOrigin As Point3d
        Dim blkVector As Vector3d

        ' Blocks are handled in array order, which matters: a "rede" block ends the walk, and the
        ' first other qualifying block fixes the reference point maxp that later blocks are tested
        ' against.
        For Each id As Object In ids
            found = False
            ' TryCast leaves ent as Nothing for ids that are not entities, and those are skipped.
            ent = TryCast(MAIN_TRANS.GetObject(id, OpenMode.ForWrite), Entity)
            If ent IsNot Nothing Then
                If TypeOf (ent) Is BlockReference Then
                    Dim blk As BlockReference = ent

                    If blk.Name = "rede" Then
                        ' Only the vector output matters here; it moves the new UCS origin away
                        ' from the insertion point by the offset getUcsPointFromBlock derives from
                        ' the block's name and scale.
                        PuxPoint = getUcsPointFromBlock(blk, ed.CurrentUserCoordinateSystem, redeOrigin, redeVector)
                        ScaleBlockPlus = blk.ScaleFactors.X

                        utr.Origin = blk.BlockTransform.CoordinateSystem3d.Origin.Add(redeVector)

                        utr.XAxis = blk.BlockTransform.CoordinateSystem3d.Xaxis
                        utr.YAxis = blk.BlockTransform.CoordinateSystem3d.Yaxis
                        vp.SetUcs(utr.ObjectId)
                        ed.CurrentUserCoordinateSystem = blk.BlockTransform

                        ' Pre-multiplying by a displacement moves the UCS in world terms: a point
                        ' p maps to BlockTransform(p) + redeVector, so the UCS origin lands on the
                        ' same point just given to utr.Origin.
                        ed.CurrentUserCoordinateSystem = Matrix3d.Displacement(redeVector) * ed.CurrentUserCoordinateSystem

                        ' Leaving here means no extents are added for "rede" or for any id after
                        ' it.
                        Exit For

                    Else
                        ' These blocks never move the UCS and never add to the extents.
                        If blk.Name = "modulado" Or blk.Name.Contains("referencia") Or blk.Name.Contains("pux") Or blk.Name.Contains("basepiso") Then
                            Continue For
                        End If


                        ' PuxPoint is measured in the UCS current at this moment, that is, the one
                        ' set by the last accepted block, or world before the first.
                        PuxPoint = getUcsPointFromBlock(blk, ed.CurrentUserCoordinateSystem, blkOrigin, blkVector)

                        If Not isFirst Then
                            isFirst = True
                            utr.Origin = blk.BlockTransform.CoordinateSystem3d.Origin.Add(blkVector)

                            utr.XAxis = blk.BlockTransform.CoordinateSystem3d.Xaxis
                            utr.YAxis = blk.BlockTransform.CoordinateSystem3d.Yaxis
                            vp.SetUcs(utr.ObjectId)
                            ed.CurrentUserCoordinateSystem = blk.BlockTransform

                            ed.CurrentUserCoordinateSystem = Matrix3d.Displacement(blkVector) * ed.CurrentUserCoordinateSystem
                            ocs = ed.CurrentUserCoordinateSystem.CoordinateSystem3d

                            ' maxp records this block's position in its own new UCS and becomes
                            ' the reference for the comparison below.
                            maxp = blk.Position.TransformBy(ed.CurrentUserCoordinateSystem.Inverse())

                            ext.AddExtents(ent.GeometricExtents)

                        Else
                            ' The length check guarantees that Substring(0, 3) has three
                            ' characters; LCase makes the "np" and "fre" prefix test
                            ' case-insensitive.
                            If blk.Name.Length > 2 Then
                                If LCase(blk.Name.Substring(0, 2)) <> "np" And LCase(blk.Name.Substring(0, 3)) <> "fre" Then
                                    ' Because the second alternative only drops the Y test, the
                                    ' condition passes whenever PuxPoint's X and Z are not above
                                    ' maxp's, whatever its Y. Example: maxp (0, 0, 0) and PuxPoint
                                    ' (-600, 50, -10) pass, so this block becomes the new
                                    ' reference.
                                    If (PuxPoint.X <= maxp.X And PuxPoint.Y >= maxp.Y And PuxPoint.Z <= maxp.Z) Or (PuxPoint.X <= maxp.X And PuxPoint.Z <= maxp.Z) Then
                                        utr.Origin = blk.BlockTransform.CoordinateSystem3d.Origin.Add(blkVector)

                                        utr.XAxis = blk.BlockTransform.CoordinateSystem3d.Xaxis
                                        utr.YAxis = blk.BlockTransform.CoordinateSystem3d.Yaxis
                                        vp.SetUcs(utr.ObjectId)
                                        ed.CurrentUserCoordinateSystem = blk.BlockTransform

                                        ed.CurrentUserCoordinateSystem = Matrix3d.Displacement(blkVector) * ed.CurrentUserCoordinateSystem
                                        ocs = ed.CurrentUserCoordinateSystem.CoordinateSystem3d

                                        maxp = blk.Position.TransformBy(ed.CurrentUserCoordinateSystem.Inverse())

                                        ' Extents grow only with blocks that became the reference,
                                        ' so ext spans the chain of accepted blocks.
                                        ext.AddExtents(ent.GeometricExtents)
                                    End If
                                End If
                            End If
                        End If


                    End If
                ElseIf TypeOf (ent) Is Solid3d Then
                End If

            End If
        Next

        ' The accumulated box corners are mapped through the final UCS matrix before measuring;
        ' ScX, ScY and ScZ are the absolute per-axis differences rounded to two decimals, so
        ' corners 0 and 1200.456 give 1200.46.
        maxp = ext.MaxPoint.TransformBy(ed.CurrentUserCoordinateSystem)
        minp = ext.MinPoint.TransformBy(ed.CurrentUserCoordinateSystem)

        ScX = Math.Round(Math.Abs(maxp.X - minp.X), 2)
        ScY = Math.Round(Math.Abs(maxp.Y - minp.Y), 2)
        ScZ = Math.Round(Math.Abs(maxp.Z - minp.Z), 2)

        ' A positive "rede" X scale takes precedence over the measured width.
        If ScaleBlockPlus > 0 AndAlso ScaleBlockPlus <> ScX Then
            ScX = ScaleBlockPlus
        End If

        Return ed.CurrentUserCoordinateSystem
    End Function
    ''' <summary>
    ''' Returns the block's position expressed in Ecs and shifted by a name-dependent offset; Origin
    ''' receives the block's WCS origin with the same shift, and Vector receives the shift alone.
    ''' Only the first matching branch applies, so branch order decides names that contain several
    ''' keys.
    ''' </summary>
    Public Function getUcsPointFromBlock(blk As BlockReference, Ecs As Matrix3d, ByRef Origin As Point3d, ByRef Vector As Vector3d, Optional CodPeca As String = "") As Point3d
        getUcsPointFromBlock = blk.Position.TransformBy(Ecs.Inverse)
        Origin = blk.BlockTransform.CoordinateSystem3d.Origin
        ' Working in Single drops the Double precision of the coordinates, so results carry
        ' single-precision rounding.
        Dim RB4X As Single = getUcsPointFromBlock.X
        Dim RB4Y As Single = getUcsPointFromBlock.Y
        Dim RB4Z As Single = getUcsPointFromBlock.Z

        Dim OriginX As Single = Origin.X
        Dim OriginY As Single = Origin.Y
        Dim OriginZ As Single = Origin.Z
        Dim vecX As Single = 0

        Dim vecY As Single = 0
        Dim vecZ As Single = 0

        ' Names containing "base" land here unless bName contains "basepis"; the X shift then
        ' applies only when the X scale is negative or the Z scale is positive.
        If blk.Name.Contains("base") And Not bName.Contains("basepis") Then

            If blk.ScaleFactors.X < 0 Or blk.ScaleFactors.Z > 0 Then


                RB4X -= Math.Abs(blk.ScaleFactors.X)
                OriginX -= Math.Abs(blk.ScaleFactors.X)
                vecX -= Math.Abs(blk.ScaleFactors.X)

            End If
        ElseIf blk.Name.Contains("latgarraf") Then

            ' Shifts by half the X scale, so an X scale of 400 moves X by -200.
            RB4X -= Math.Abs(blk.ScaleFactors.X) / 2
            OriginX -= Math.Abs(blk.ScaleFactors.X) / 2
            vecX -= Math.Abs(blk.ScaleFactors.X) / 2

        ElseIf blk.Name.Contains("lat_esque") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

        ElseIf blk.Name.Contains("topo") Then

            ' Example: "topo" with scale (600, 18, 500) and position (1000, 0, 0) in Ecs returns
            ' (400, 18, -500), and Vector becomes (-600, 18, -500).
            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

            RB4Y += Math.Abs(blk.ScaleFactors.Y)
            RB4Z -= Math.Abs(blk.ScaleFactors.Z)
            OriginY += Math.Abs(blk.ScaleFactors.Y)
            OriginZ -= Math.Abs(blk.ScaleFactors.Z)

            vecY += Math.Abs(blk.ScaleFactors.Y)
            vecZ -= Math.Abs(blk.ScaleFactors.Z)

        ElseIf blk.Name.Contains("cfgvi") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)

            vecX -= Math.Abs(blk.ScaleFactors.X)

            RB4Y += Math.Abs(blk.ScaleFactors.Y)
            OriginY += Math.Abs(blk.ScaleFactors.Y)

            vecY += Math.Abs(blk.ScaleFactors.Y)

        ElseIf blk.Name.Contains("trasgvi") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

        ElseIf blk.Name.Contains("latgvie") Then

            RB4Y += Math.Abs(blk.ScaleFactors.Y)
            OriginY += Math.Abs(blk.ScaleFactors.Y)

            vecY += Math.Abs(blk.ScaleFactors.Y)

        ElseIf blk.Name.Contains("latgvid") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

            RB4Y += Math.Abs(blk.ScaleFactors.Y)
            OriginY += Math.Abs(blk.ScaleFactors.Y)
            vecY += Math.Abs(blk.ScaleFactors.Y)

        ElseIf blk.Name.Contains("fdgvi") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

            RB4Y += Math.Abs(blk.ScaleFactors.Y)
            OriginY += Math.Abs(blk.ScaleFactors.Y)
            vecY += Math.Abs(blk.ScaleFactors.Y)

        ElseIf blk.Name.Contains("basepis") Then

            ' With any rotation, the Y scale is used for the X shift and Y stays unchanged.
            If blk.Rotation <> 0 Then
                RB4X -= Math.Abs(blk.ScaleFactors.Y)

                OriginX -= Math.Abs(blk.ScaleFactors.Y)

                vecX -= Math.Abs(blk.ScaleFactors.Y)
            Else
                RB4X -= Math.Abs(blk.ScaleFactors.X)
                RB4Y += Math.Abs(blk.ScaleFactors.Y)

                OriginX -= Math.Abs(blk.ScaleFactors.X)
                OriginY += Math.Abs(blk.ScaleFactors.Y)

                vecX -= Math.Abs(blk.ScaleFactors.X)
                vecY += Math.Abs(blk.ScaleFactors.Y)
            End If

        ElseIf blk.Name.Contains("roda-teto") Then
            ' With rotation, the X scale shifts Y instead and X is unchanged.
            If blk.Rotation <> 0 Then
                RB4Y += Math.Abs(blk.ScaleFactors.X)

                OriginY += Math.Abs(blk.ScaleFactors.X)

                vecY += Math.Abs(blk.ScaleFactors.X)
            Else
                RB4X -= Math.Abs(blk.ScaleFactors.X)
                RB4Y += Math.Abs(blk.ScaleFactors.Y)

                OriginX -= Math.Abs(blk.ScaleFactors.X)
                OriginY += Math.Abs(blk.ScaleFactors.Y)


                vecX -= Math.Abs(blk.ScaleFactors.X)
                vecY += Math.Abs(blk.ScaleFactors.Y)
            End If
        ElseIf blk.Name.Contains("np") Or blk.Name.Contains("frente") Then

            ' Only these piece codes shift, and only by a non-negative X scale; calls without
            ' CodPeca, like those in GetExtents, leave "np" and "frente" blocks unshifted.
            If CodPeca = "ptabrir_id" Or CodPeca = "ptabrir_sd" Or CodPeca = "ptabrir_td" Or CodPeca = "ptbasc_id" Or CodPeca = "ptbasc_sd" Or CodPeca = "ptbasc_td" Or CodPeca = "gaveta" Then
                RB4X -= If(blk.ScaleFactors.X < 0, 0, Math.Abs(blk.ScaleFactors.X))
                OriginX -= If(blk.ScaleFactors.X < 0, 0, Math.Abs(blk.ScaleFactors.X))
                vecX -= If(blk.ScaleFactors.X < 0, 0, Math.Abs(blk.ScaleFactors.X))
            End If

        ElseIf LCase(blk.Name).Contains("fundo") Then

            If blk.ScaleFactors.Z > 0 And blk.ScaleFactors.X > 0 Then

                RB4X -= Math.Abs(blk.ScaleFactors.X)
                OriginX -= Math.Abs(blk.ScaleFactors.X)

                vecX -= Math.Abs(blk.ScaleFactors.X)

            End If
        ElseIf Not blk.Name.Contains("111111111111") And Not blk.Name.Contains("latgvie") And Not blk.Name.Contains("latgarraf") Then

            RB4X -= Math.Abs(blk.ScaleFactors.X)
            OriginX -= Math.Abs(blk.ScaleFactors.X)
            vecX -= Math.Abs(blk.ScaleFactors.X)

        End If

        getUcsPointFromBlock = New Point3d(RB4X, RB4Y, RB4Z)
        Origin = New Point3d(OriginX, OriginY, OriginZ)
        Vector = New Vector3d(vecX, vecY, vecZ)
    End Function
    ''' <summary>
    ''' Prompts for one entity, opens it in its own transaction and writes the block transform plus
    ''' the values decoded from it; errors, including picking something that is not a block
    ''' reference, are caught and written to the command line.
    ''' </summary>
    Public Sub FindInsertTransformationInfo_Method()
        Try
            Dim per As PromptEntityResult =
          ed.GetEntity("Select the transformed INSERT: ")

            If CBool(per.Status = PromptStatus.OK) Then
                Using tr As Transaction = db.TransactionManager.StartTransaction
                    Dim br As BlockReference = tr.GetObject(per.ObjectId, OpenMode.ForRead)

                    Dim m As Matrix3d = br.BlockTransform

                    ed.WriteMessage("BlockTransform matrix: " + vbLf + m.ToString() + vbLf)

                    ' ToArray returns the 16 values row by row, so r0 to r3 below are the matrix
                    ' rows.
                    Dim data() As Double = m.ToArray
                    Dim r0() As Double = {data(0), data(1), data(2), data(3)}
                    Dim r1() As Double = {data(4), data(5), data(6), data(7)}
                    Dim r2() As Double = {data(8), data(9), data(10), data(11)}
                    Dim r3() As Double = {data(12), data(13), data(14), data(15)}

                    ' Get the translation component of the matrix

                    Dim vTrans As New Point3d(r0(3), r1(3), r2(3))

                    ' To get the rotation, let's start first with a rotation
                    ' around the z-axis...

                    Dim rZAngle As Double = Math.Atan2(r1(0), r0(0))

                    ' The scale factor for x needs to take rotation into
                    ' account in XY plane

                    Dim scaleX As Double = r0(0) * Math.Cos(rZAngle) + r1(0) * Math.Sin(rZAngle)

                    ' Scale y similarly

                    Dim scaleY As Double = r1(1) * Math.Cos(rZAngle) - r0(1) * Math.Sin(rZAngle)
                    ' The Z scale is read straight from the diagonal, which holds only when the
                    ' block is turned about Z alone. For a 90 degree turn with X scale 2, r0(0)=0
                    ' and r1(0)=2 give rZAngle = pi/2 and scaleX = 2.
                    Dim scaleZ As Double = r2(2)

                    ' Display all our derived transformation info
                    ed.WriteMessage(String.Format("Insertion: {0}" + vbLf, vTrans))

                    ' Converts the Atan2 result from radians to degrees, within -180 to 180.
                    ed.WriteMessage(String.Format("Rotation: {0}" + vbLf, rZAngle * 180.0 / Math.PI))
                    ed.WriteMessage(String.Format("Scale: ({0},{1},{2})" + vbLf, scaleX, scaleY, scaleZ))

                    ' Commit just ends the transaction; nothing was modified.
                    tr.Commit()
                End Using
            End If
        Catch ex As System.Exception
            ed.WriteMessage(ex.ToString)
        End Try
    End Sub


End Module
End Namespace
