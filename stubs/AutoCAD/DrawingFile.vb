' Stand-in for the DWG file format: the stand-in's own plain text drawing format, read by
' Database.ReadDwgFile / DocumentManager.Open and written by Database.SaveAs (file names keep .dwg).
' README.md describes it. In short, one object per line, blank lines and "#" comments ignored,
' words separated by spaces, "quoted" when they hold spaces ("" inside quotes is one quote),
' an optional #HEX handle on any object line, key=value options:
'   AcadStandIn drawing 1
'   regapp DOMUS
'   layer "MDF$BR15" color=7 material=BR15        (layers and materials an entity names are made if missing)
'   material BR15 description="..." texture="C:\Orcamento\img\br15.jpg"
'   ucs NAME origin=x,y,z xaxis=x,y,z yaxis=x,y,z
'   block NAME base=x,y,z  ... entity lines ...  end        (a block definition)
'   solid #1A0 min=x,y,z max=x,y,z layer=L color=N material=M     (entity lines outside a block: model space)
'   insert #1B0 NAME at=x,y,z scale=x,y,z rotation=radians
'   attrib #1B1 TAG "text" at=x,y,z height=h                      (an attribute of the insert above)
'   attdef TAG "default" at=x,y,z height=h prompt="..."           (inside a block)
'   text "TEXT" at=x,y,z height=h rotation=r
'   face p0=x,y,z p1=... p2=... p3=...
'   line from=x,y,z to=x,y,z
'   polyline closed elevation=z points=x,y;x,y;...      polyline3d closed points=x,y,z;...
'   xdata APP 1000="text" 1070=4 1040=2.5                (XData of the entity above, one line per app;
'                                                         indented deeper than an attrib line: the attribute's)
'   group NAME description="..." members=1A0,1B0,...
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>
    ''' Reads and writes a line-based text drawing in place of a binary DWG, and keeps only part of
    ''' what a DWG holds. Read walks the lines in order, tracking the current block and the last
    ''' entity, insert and attribute so that attrib and xdata lines attach to the object above them.
    ''' Group members are resolved only after every line is read, so a group may name handles
    ''' defined later. Write emits tables first, then blocks, then model space, then groups, so
    ''' every name and handle exists before a line refers to it.
    ''' </summary>
    Friend Module DrawingFile
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Public Const Header As String = "AcadStandIn drawing 1"

        Public Function LocalPath(fileName As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return fileName.Replace("\"c, "/"c)
            Return fileName
        End Function
        Public Function FindFile(fileName As String) As String
            If String.IsNullOrEmpty(fileName) Then Return Nothing
            If File.Exists(fileName) Then Return fileName
            Dim p = LocalPath(fileName)
            If File.Exists(p) Then Return p
            Return Nothing
        End Function

        ' ------------------------------------------------------------------ reading
        Private Class DLine
            Public Words As New List(Of String)
            Public Opts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Public Handle As Long
            Public Number As Integer
            Public Function Opt(key As String, Optional def As String = Nothing) As String
                Dim v As String = Nothing
                If Opts.TryGetValue(key, v) Then Return v
                Return def
            End Function
            Public Function Has(word As String) As Boolean
                Return Words.Skip(1).Any(Function(w) String.Equals(w, word, StringComparison.OrdinalIgnoreCase))
            End Function
        End Class

        Private Function Tokens(s As String) As List(Of String)
            Dim res As New List(Of String)
            Dim i = 0
            While i < s.Length
                If Char.IsWhiteSpace(s(i)) Then i += 1 : Continue While
                Dim sb As New StringBuilder()
                Dim quoted = False
                While i < s.Length AndAlso Not Char.IsWhiteSpace(s(i))
                    If s(i) = """"c Then
                        If sb.Length = 0 Then quoted = True
                        i += 1
                        While i < s.Length
                            If s(i) = """"c Then
                                If i + 1 < s.Length AndAlso s(i + 1) = """"c Then
                                    sb.Append(""""c) : i += 2
                                Else
                                    i += 1 : Exit While
                                End If
                            Else
                                sb.Append(s(i)) : i += 1
                            End If
                        End While
                    Else
                        sb.Append(s(i)) : i += 1
                    End If
                End While
                res.Add(If(quoted, ChrW(1), "") & sb.ToString())
            End While
            Return res
        End Function

        Private Function ParseLine(text As String, lineNo As Integer) As DLine
            Dim l As New DLine With {.Number = lineNo}
            For Each t In Tokens(text)
                Dim wasQuoted = t.StartsWith(ChrW(1))
                If wasQuoted Then t = t.Substring(1)
                Dim eq = t.IndexOf("="c)
                If Not wasQuoted AndAlso t.StartsWith("#") AndAlso t.Length > 1 AndAlso eq < 0 Then
                    l.Handle = Long.Parse(t.Substring(1), NumberStyles.HexNumber, Inv)
                ElseIf Not wasQuoted AndAlso eq > 0 Then
                    l.Opts(t.Substring(0, eq)) = t.Substring(eq + 1)
                Else
                    l.Words.Add(t)
                End If
            Next
            Return l
        End Function

        Private Function P3(s As String) As Point3d
            Dim p = s.Split(","c).Select(Function(x) Double.Parse(x, Inv)).ToArray()
            Return New Point3d(p(0), p(1), If(p.Length > 2, p(2), 0))
        End Function
        Private Function V3(s As String) As Vector3d
            Dim p = P3(s)
            Return New Vector3d(p.X, p.Y, p.Z)
        End Function

        Public Sub Read(db As Database, fileName As String)
            Dim lines = File.ReadAllLines(fileName, Encoding.UTF8)
            Dim space As BlockTableRecord = db.ModelSpaceInternal
            Dim lastEnt As Entity = Nothing
            Dim lastInsert As BlockReference = Nothing
            Dim lastAttrib As AttributeReference = Nothing
            Dim attribIndent As Integer = 0
            Dim groups As New List(Of Tuple(Of Group, String))
            ' handles given in the file are kept: new ones start above the highest
            For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(String.Join(vbLf, lines), "(?<=\s)#([0-9A-Fa-f]+)(?=\s|$)", RegularExpressions.RegexOptions.Multiline)
                db.NextHandle = Math.Max(db.NextHandle, Long.Parse(m.Groups(1).Value, NumberStyles.HexNumber, Inv) + 1)
            Next
            For ln = 0 To lines.Length - 1
                Dim raw = lines(ln).Trim()
                Dim indent = lines(ln).Length - lines(ln).TrimStart().Length
                If raw = "" OrElse raw.StartsWith("#") Then Continue For
                If ln = 0 AndAlso raw.StartsWith("AcadStandIn", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim l = ParseLine(raw, ln + 1)
                If l.Words.Count = 0 Then Fail(l, "no keyword")
                Try
                    Select Case l.Words(0).ToLowerInvariant()
                        Case "nexthandle"
                            db.NextHandle = Math.Max(db.NextHandle, Long.Parse(l.Words(1), NumberStyles.HexNumber, Inv))
                        Case "regapp"
                            db.EnsureRegApp(l.Words(1), l.Handle)
                        Case "layer"
                            Dim lr = db.EnsureLayer(l.Words(1), l.Handle)
                            If l.Opt("color") IsNot Nothing Then lr.ColorValue = Color.Parse(l.Opt("color"))
                            If l.Opt("material") IsNot Nothing Then lr.MaterialIdValue = db.EnsureMaterial(l.Opt("material"), 0).ObjectId
                            lr.IsOff = l.Has("off") : lr.IsFrozen = l.Has("frozen") : lr.IsLocked = l.Has("locked")
                        Case "material"
                            Dim m = db.EnsureMaterial(l.Words(1), l.Handle)
                            m.Description = l.Opt("description", "")
                            If l.Opt("texture") IsNot Nothing Then
                                m.Diffuse = New MaterialDiffuseComponent(New MaterialColor(),
                                    New MaterialMap(Source.File, New ImageFileTexture With {.SourceFileName = l.Opt("texture")}, 1, New Mapper()))
                            End If
                        Case "ucs"
                            Dim u As New UcsTableRecord With {.NameValue = l.Words(1), .HandleValue = l.Handle}
                            If l.Opt("origin") IsNot Nothing Then u.Origin = P3(l.Opt("origin"))
                            If l.Opt("xaxis") IsNot Nothing Then u.XAxis = V3(l.Opt("xaxis"))
                            If l.Opt("yaxis") IsNot Nothing Then u.YAxis = V3(l.Opt("yaxis"))
                            db.UcsTableInternal.Records.Add(db.Register(u, db.UcsTableId))
                        Case "block"
                            Dim name = l.Words(1)
                            Dim existing = db.BlockTableInternal.Find(name)
                            If Not existing.IsNull Then
                                space = CType(existing.Obj, BlockTableRecord)
                            Else
                                space = New BlockTableRecord With {.NameValue = name, .HandleValue = l.Handle}
                                db.BlockTableInternal.Records.Add(db.Register(space, db.BlockTableId))
                            End If
                            If l.Opt("base") IsNot Nothing Then space.OriginValue = P3(l.Opt("base"))
                            lastEnt = Nothing : lastAttrib = Nothing
                        Case "end"
                            space = db.ModelSpaceInternal
                            lastEnt = Nothing : lastAttrib = Nothing
                        Case "xdata"
                            ' an xdata line indented deeper than the attrib line above belongs to that attribute
                            Dim owner As Entity = If(lastAttrib IsNot Nothing AndAlso indent > attribIndent, lastAttrib, lastEnt)
                            If owner Is Nothing Then Fail(l, "xdata without an entity before it")
                            Dim app = l.Words(1)
                            db.EnsureRegApp(app, 0)
                            Dim vals As New List(Of TypedValue) From {New TypedValue(DxfCode.ExtendedDataRegAppName, app)}
                            ' values in the order written: re-tokenize to keep the order of repeated codes
                            For Each t In Tokens(raw).Skip(2)
                                If t.StartsWith(ChrW(1)) Then t = t.Substring(1)
                                Dim eq = t.IndexOf("="c)
                                If eq <= 0 Then Continue For
                                Dim code = Integer.Parse(t.Substring(0, eq), Inv)
                                vals.Add(New TypedValue(code, XValue(code, t.Substring(eq + 1))))
                            Next
                            owner.XDataInternal.AddRange(vals)
                        Case "attrib"
                            If lastInsert Is Nothing Then Fail(l, "attrib without an insert before it")
                            Dim a As New AttributeReference With {.HandleValue = l.Handle}
                            a.TagValue = l.Words(1).ToUpperInvariant()
                            a.TextValue = If(l.Words.Count > 2, l.Words(2), "")
                            a.PositionValue = If(l.Opt("at") Is Nothing, lastInsert.PositionValue, P3(l.Opt("at")))
                            If l.Opt("height") IsNot Nothing Then a.HeightValue = Double.Parse(l.Opt("height"), Inv)
                            a.Invisible = l.Has("invisible")
                            Common(db, a, l)
                            lastInsert.Attributes.Add(db.Register(a, lastInsert.ObjectId))
                            lastAttrib = a
                            attribIndent = indent
                        Case "group"
                            Dim g As New Group(l.Opt("description", ""), l.Opt("selectable", "1") <> "0") With {.HandleValue = l.Handle}
                            db.GroupDictInternal.Entries.Add(New DBDictionaryEntry(l.Words(1), db.Register(g, db.GroupDictionaryId)))
                            g.NameValue = l.Words(1)
                            groups.Add(Tuple.Create(g, l.Opt("members", "")))
                        Case Else
                            Dim e = ReadEntity(db, l)
                            Common(db, e, l)
                            space.EntityIds.Add(db.Register(e, space.ObjectId))
                            lastEnt = e
                            lastAttrib = Nothing
                            lastInsert = TryCast(e, BlockReference)
                    End Select
                Catch ex As Runtime.Exception
                    Throw
                Catch ex As System.Exception When Not TypeOf ex Is Runtime.Exception
                    Fail(l, ex.Message)
                End Try
            Next
            For Each g In groups
                For Each hx In g.Item2.Split({","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim id As ObjectId
                    If Not db.TryGetObjectId(New Handle(Long.Parse(hx, NumberStyles.HexNumber, Inv)), id) Then
                        Throw New Runtime.Exception(ErrorStatus.FilerError, "group " & g.Item1.NameValue & ": no object with handle " & hx)
                    End If
                    g.Item1.Members.Add(id)
                    id.Obj.Reactors.Add(g.Item1.ObjectId)
                Next
            Next
        End Sub

        Private Sub Fail(l As DLine, message As String)
            Throw New Runtime.Exception(ErrorStatus.FilerError, "eFilerError: line " & l.Number & ": " & message)
        End Sub

        Private Function XValue(code As Integer, text As String) As Object
            Select Case code
                Case DxfCode.ExtendedDataInteger16 : Return Short.Parse(text, Inv)
                Case DxfCode.ExtendedDataInteger32 : Return Integer.Parse(text, Inv)
                Case DxfCode.ExtendedDataReal, DxfCode.ExtendedDataDist, DxfCode.ExtendedDataScale : Return Double.Parse(text, Inv)
                Case 1010, 1011, 1012, 1013 : Return P3(text.Trim("("c, ")"c))
                Case Else : Return text
            End Select
        End Function

        Private Function ReadEntity(db As Database, l As DLine) As Entity
            Dim e As Entity
            Select Case l.Words(0).ToLowerInvariant()
                Case "solid"
                    Dim s As New Solid3d()
                    If l.Opt("min") IsNot Nothing Then s.SetBox(P3(l.Opt("min")), P3(l.Opt("max")))
                    e = s
                Case "insert"
                    Dim btr = db.BlockTableInternal.Find(l.Words(1))
                    If btr.IsNull Then Fail(l, "no block " & l.Words(1))
                    Dim br As New BlockReference(P3(l.Opt("at", "0,0,0")), btr)
                    If l.Opt("scale") IsNot Nothing Then
                        Dim p = P3(l.Opt("scale"))
                        br.ScaleValue = New Scale3d(p.X, p.Y, p.Z)
                    End If
                    br.RotationValue = Double.Parse(l.Opt("rotation", "0"), Inv)
                    e = br
                Case "text", "attdef"
                    Dim t As DBText
                    If l.Words(0).ToLowerInvariant() = "attdef" Then
                        Dim ad As New AttributeDefinition()
                        ad.TagValue = l.Words(1).ToUpperInvariant()
                        ad.TextValue = If(l.Words.Count > 2, l.Words(2), "")
                        ad.Prompt = l.Opt("prompt", "")
                        ad.Invisible = l.Has("invisible")
                        t = ad
                    Else
                        t = New DBText()
                        t.TextValue = If(l.Words.Count > 1, l.Words(1), "")
                    End If
                    t.PositionValue = P3(l.Opt("at", "0,0,0"))
                    ' The alignment point is always set to the insertion point, and no
                    ' justification is read or written. A real DBText keeps a separate alignment
                    ' point and justification, so justified text changes on a round trip.
                    t.AlignmentValue = t.PositionValue
                    If l.Opt("height") IsNot Nothing Then t.HeightValue = Double.Parse(l.Opt("height"), Inv)
                    t.RotationValue = Double.Parse(l.Opt("rotation", "0"), Inv)
                    e = t
                Case "face"
                    ' All four edges are always made visible, and edge visibility is never
                    ' written. A real 3D face stores per-edge visibility in the DWG.
                    e = New Face(P3(l.Opt("p0")), P3(l.Opt("p1")), P3(l.Opt("p2")), P3(l.Opt("p3", l.Opt("p2"))), True, True, True, True)
                Case "line"
                    e = New Line(P3(l.Opt("from")), P3(l.Opt("to")))
                Case "polyline"
                    Dim pl As New Polyline()
                    For Each pt In l.Opt("points", "").Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim p = P3(pt)
                        ' Every bulge is set to 0, and Write never saves bulges. Arc segments of a
                        ' real Polyline therefore come back as straight segments after a save and
                        ' reopen, whereas a DWG keeps them.
                        pl.Vertices.Add(New Point2d(p.X, p.Y)) : pl.Bulges.Add(0)
                    Next
                    pl.ClosedValue = l.Has("closed")
                    pl.ElevationValue = Double.Parse(l.Opt("elevation", "0"), Inv)
                    e = pl
                Case "polyline3d"
                    Dim pl As New Polyline3d()
                    For Each pt In l.Opt("points", "").Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                        pl.Points.Add(P3(pt))
                    Next
                    pl.ClosedValue = l.Has("closed")
                    e = pl
                Case Else
                    Fail(l, "unknown object kind " & l.Words(0))
                    Return Nothing
            End Select
            e.HandleValue = l.Handle
            Return e
        End Function

        Private Sub Common(db As Database, e As Entity, l As DLine)
            If l.Opt("layer") IsNot Nothing Then e.LayerName = db.EnsureLayer(l.Opt("layer"), 0).NameValue
            If l.Opt("color") IsNot Nothing Then e.ColorValue = Color.Parse(l.Opt("color"))
            If l.Opt("material") IsNot Nothing Then e.MaterialName = db.EnsureMaterial(l.Opt("material"), 0).NameValue
        End Sub

        ' ------------------------------------------------------------------ writing
        Private Function Q(s As String) As String
            If s Is Nothing Then s = ""
            If s = "" OrElse s.Any(Function(c) Char.IsWhiteSpace(c) OrElse c = """"c OrElse c = "="c OrElse c = "#"c) Then
                Return """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function
        Private Function P(pt As Point3d) As String
            Return N(pt.X) & "," & N(pt.Y) & "," & N(pt.Z)
        End Function
        Private Function H(o As DBObject) As String
            Return "#" & o.HandleValue.ToString("X")
        End Function

        Public Sub Write(db As Database, fileName As String)
            Dim w As New StringBuilder()
            w.AppendLine(Header)
            w.AppendLine("nexthandle " & db.NextHandle.ToString("X"))
            For Each id In db.RegAppTableInternal.Records
                If id.IsErased Then Continue For
                Dim r = CType(id.Obj, RegAppTableRecord)
                If r.NameValue <> "ACAD" Then w.AppendLine("regapp " & Q(r.NameValue) & " " & H(r))
            Next
            For Each e In db.MaterialDictInternal.Entries
                If e.Value.IsErased Then Continue For
                Dim m = CType(e.Value.Obj, Material)
                If {"ByBlock", "ByLayer", "Global"}.Contains(e.Key) Then Continue For
                Dim line = "material " & Q(e.Key) & " " & H(m)
                If m.Description <> "" Then line &= " description=" & Q(m.Description)
                ' Only the description and a diffuse image-file texture name are kept. Other
                ' material properties and map settings that a DWG would store are dropped on save.
                Dim tex = If(m.Diffuse IsNot Nothing AndAlso m.Diffuse.Map IsNot Nothing, TryCast(m.Diffuse.Map.Texture, ImageFileTexture), Nothing)
                If tex IsNot Nothing AndAlso Not String.IsNullOrEmpty(tex.SourceFileName) Then line &= " texture=" & Q(tex.SourceFileName)
                w.AppendLine(line)
            Next
            For Each id In db.LayerTableInternal.Records
                If id.IsErased Then Continue For
                Dim r = CType(id.Obj, LayerTableRecord)
                ' Only colour, material and the off, frozen and locked flags are saved. Linetype,
                ' lineweight, plot and other layer properties that a DWG keeps are not written.
                Dim line = "layer " & Q(r.NameValue) & " " & H(r) & " color=" & r.ColorValue.ToString()
                Dim m = TryCast(r.MaterialIdValue.Obj, Material)
                If m IsNot Nothing AndAlso m.NameValue <> "Global" Then line &= " material=" & Q(m.NameValue)
                If r.IsOff Then line &= " off"
                If r.IsFrozen Then line &= " frozen"
                If r.IsLocked Then line &= " locked"
                w.AppendLine(line)
            Next
            For Each id In db.UcsTableInternal.Records
                If id.IsErased Then Continue For
                Dim u = CType(id.Obj, UcsTableRecord)
                w.AppendLine("ucs " & Q(u.NameValue) & " " & H(u) & " origin=" & P(u.Origin) & " xaxis=" & P(New Point3d(u.XAxis.X, u.XAxis.Y, u.XAxis.Z)) & " yaxis=" & P(New Point3d(u.YAxis.X, u.YAxis.Y, u.YAxis.Z)))
            Next
            For Each id In db.BlockTableInternal.Records
                If id.IsErased Then Continue For
                Dim b = CType(id.Obj, BlockTableRecord)
                If b Is db.ModelSpaceInternal Then Continue For
                ' Paper space is written as an ordinary block, and only when it holds a live
                ' entity. Layouts, viewports and plot settings that a DWG stores are not saved.
                If b Is db.PaperSpaceInternal AndAlso Not b.EntityIds.Any(Function(x) Not x.IsErased) Then Continue For
                w.AppendLine("block " & Q(b.NameValue) & " " & H(b) & " base=" & P(b.OriginValue))
                WriteEntities(w, b, "  ")
                w.AppendLine("end")
            Next
            WriteEntities(w, db.ModelSpaceInternal, "")
            For Each e In db.GroupDictInternal.Entries
                If e.Value.IsErased Then Continue For
                Dim g = CType(e.Value.Obj, Group)
                Dim line = "group " & Q(e.Key) & " " & H(g)
                If g.DescriptionValue <> "" Then line &= " description=" & Q(g.DescriptionValue)
                If Not g.SelectableValue Then line &= " selectable=0"
                line &= " members=" & String.Join(",", g.Members.Where(Function(m) m.IsValid AndAlso Not m.IsErased).Select(Function(m) m.Obj.HandleValue.ToString("X")))
                w.AppendLine(line)
            Next
            Dim target = LocalPath(fileName)
            Dim dir = Path.GetDirectoryName(Path.GetFullPath(target))
            If Not Directory.Exists(dir) Then Throw New Runtime.Exception(ErrorStatus.FileNotFound, "eFileNotFound: " & fileName)
            File.WriteAllText(target, w.ToString(), New UTF8Encoding(False))
        End Sub

        Private Sub WriteEntities(w As StringBuilder, btr As BlockTableRecord, indent As String)
            For Each id In btr.EntityIds
                If id.IsErased OrElse Not id.IsValid Then Continue For
                Dim e = CType(id.Obj, Entity)
                w.AppendLine(indent & EntityLine(e))
                WriteXData(w, e, indent & "  ")
                Dim br = TryCast(e, BlockReference)
                If br IsNot Nothing Then
                    For Each a In br.Attributes
                        If a.IsErased OrElse Not a.IsValid Then Continue For
                        Dim ar = CType(a.Obj, AttributeReference)
                        ' Attribute rotation, alignment and layer-independent text style are
                        ' neither written nor read. A real attribute reference keeps them in the
                        ' DWG, so they come back at their defaults here.
                        w.AppendLine(indent & "  attrib " & Q(ar.TagValue) & " " & Q(ar.TextValue) & " " & H(ar) & " at=" & P(ar.PositionValue) &
                                     " height=" & N(ar.HeightValue) & If(ar.Invisible, " invisible", "") & CommonText(ar))
                        WriteXData(w, ar, indent & "    ")
                    Next
                End If
            Next
        End Sub

        Private Function CommonText(e As Entity) As String
            Dim s = ""
            If e.LayerName <> "0" Then s &= " layer=" & Q(e.LayerName)
            If Not e.ColorValue.IsByLayer Then s &= " color=" & e.ColorValue.ToString()
            If e.MaterialName <> "ByLayer" Then s &= " material=" & Q(e.MaterialName)
            Return s
        End Function

        Private Function EntityLine(e As Entity) As String
            Dim s As String
            Select Case True
                Case TypeOf e Is Solid3d
                    Dim so = CType(e, Solid3d)
                    ' Only the bounding box of the solid is saved, and Read rebuilds a box from
                    ' min and max. A real Solid3d keeps its full body in the DWG, so any non-box
                    ' shape becomes its extents box on a round trip.
                    s = "solid " & H(e) & If(so.HasBody, " min=" & P(so.MinPt) & " max=" & P(so.MaxPt), "")
                Case TypeOf e Is BlockReference
                    Dim br = CType(e, BlockReference)
                    s = "insert " & Q(br.Name) & " " & H(e) & " at=" & P(br.PositionValue)
                    If br.ScaleValue.X <> 1 OrElse br.ScaleValue.Y <> 1 OrElse br.ScaleValue.Z <> 1 Then s &= " scale=" & N(br.ScaleValue.X) & "," & N(br.ScaleValue.Y) & "," & N(br.ScaleValue.Z)
                    If br.RotationValue <> 0 Then s &= " rotation=" & N(br.RotationValue)
                Case TypeOf e Is AttributeDefinition
                    Dim ad = CType(e, AttributeDefinition)
                    s = "attdef " & Q(ad.TagValue) & " " & Q(ad.TextValue) & " " & H(e) & " at=" & P(ad.PositionValue) & " height=" & N(ad.HeightValue)
                    If Not String.IsNullOrEmpty(ad.Prompt) Then s &= " prompt=" & Q(ad.Prompt)
                    If ad.Invisible Then s &= " invisible"
                Case TypeOf e Is DBText
                    Dim t = CType(e, DBText)
                    s = "text " & Q(t.TextValue) & " " & H(e) & " at=" & P(t.PositionValue) & " height=" & N(t.HeightValue)
                    If t.RotationValue <> 0 Then s &= " rotation=" & N(t.RotationValue)
                Case TypeOf e Is Face
                    Dim f = CType(e, Face)
                    s = "face " & H(e) & " p0=" & P(f.V(0)) & " p1=" & P(f.V(1)) & " p2=" & P(f.V(2)) & " p3=" & P(f.V(3))
                Case TypeOf e Is Line
                    Dim li = CType(e, Line)
                    s = "line " & H(e) & " from=" & P(li.P1) & " to=" & P(li.P2)
                Case TypeOf e Is Polyline
                    Dim pl = CType(e, Polyline)
                    s = "polyline " & H(e) & If(pl.ClosedValue, " closed", "") & If(pl.ElevationValue <> 0, " elevation=" & N(pl.ElevationValue), "") &
                        " points=" & String.Join(";", pl.Vertices.Select(Function(v) N(v.X) & "," & N(v.Y)))
                Case TypeOf e Is Polyline3d
                    Dim pl = CType(e, Polyline3d)
                    s = "polyline3d " & H(e) & If(pl.ClosedValue, " closed", "") & " points=" & String.Join(";", pl.Points.Select(Function(v) P(v)))
                Case Else
                    ' Any entity kind not listed above makes the whole save fail, circles and arcs
                    ' included. AutoCAD's Database.SaveAs writes every entity type.
                    Throw New Runtime.Exception(ErrorStatus.NotImplementedYet, "cannot save " & e.GetType().Name)
            End Select
            Return s & CommonText(e)
        End Function

        Private Sub WriteXData(w As StringBuilder, o As DBObject, indent As String)
            For Each g In DBObject.SplitXData(o.XDataInternal.ToArray())
                Dim line As New StringBuilder(indent & "xdata " & Q(CStr(g(0).Value)))
                For Each v In g.Skip(1)
                    Dim text As String
                    If TypeOf v.Value Is Point3d Then
                        text = P(CType(v.Value, Point3d))
                    Else
                        text = TypedValue.ValueText(v.Value)
                    End If
                    line.Append(" " & v.TypeCode.ToString(Inv) & "=" & Q(text))
                Next
                w.AppendLine(line.ToString())
            Next
        End Sub
    End Module

End Namespace
