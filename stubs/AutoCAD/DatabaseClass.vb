' Stand-in for AutoCAD's Autodesk.AutoCAD.DatabaseServices.Database (acdbmgd): the in-memory
' drawing (symbol tables, model space, group and material dictionaries), handles, Insert of a
' block from another drawing, and ReadDwgFile/SaveAs in the stand-in's text format (DrawingFile.vb).
Imports System.IO
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum FileOpenMode
        OpenForReadAndReadShare = 1
        OpenForReadAndWriteNoShare = 2
        OpenForReadAndAllShare = 3
        OpenTryForReadShare = 4
    End Enum

    Public Class Database
        Inherits RXObject

        Friend Objects As New Dictionary(Of Long, DBObject)
        Friend NextHandle As Long = &H100
        Private ReadOnly _tm As TransactionManager
        Friend BlockTableInternal As BlockTable
        Friend LayerTableInternal As LayerTable
        Friend RegAppTableInternal As RegAppTable
        Friend UcsTableInternal As UcsTable
        Friend ViewportTableInternal As ViewportTable
        Friend ViewTableInternal As ViewTable
        Friend TextStyleTableInternal As TextStyleTable
        Friend LinetypeTableInternal As LinetypeTable
        Friend NodInternal As DBDictionary
        Friend GroupDictInternal As DBDictionary
        Friend MaterialDictInternal As DBDictionary
        Friend ModelSpaceInternal As BlockTableRecord
        Friend PaperSpaceInternal As BlockTableRecord
        Friend ActiveViewportInternal As ViewportTableRecord
        Friend CurrentLayerName As String = "0"
        Private _filename As String = ""

        Public Sub New()
            Me.New(True, False)
        End Sub
        ''' <summary>
        ''' Both arguments are ignored and the default objects are always built, unlike AutoCAD,
        ''' where buildDefaultDrawing False gives an empty database meant to be filled by
        ''' ReadDwgFile.
        ''' </summary>
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            _tm = New TransactionManager(Me)
            BuildDefaults()
        End Sub

        Private Function Fixed(Of T As DBObject)(o As T, handle As Long, owner As DBObject) As T
            o.HandleValue = handle
            o.DbInternal = Me
            o.OwnerInternal = If(owner Is Nothing, ObjectId.Null, owner.ObjectId)
            Objects(handle) = o
            Return o
        End Function
        Private Function Rec(Of T As SymbolTableRecord)(table As SymbolTable, o As T, name As String, handle As Long) As T
            o.NameValue = name
            Fixed(o, handle, table)
            table.Records.Add(o.ObjectId)
            Return o
        End Function
        Private Function Entry(Of T As DBObject)(dict As DBDictionary, o As T, key As String, handle As Long) As T
            Fixed(o, handle, dict)
            dict.Entries.Add(New DBDictionaryEntry(key, o.ObjectId))
            Return o
        End Function

        ''' <summary>The objects every drawing has, with AutoCAD's usual handles.</summary>
        Friend Sub BuildDefaults()
            Objects.Clear()
            NextHandle = &H100
            CurrentLayerName = "0"
            BlockTableInternal = Fixed(New BlockTable(), 1, Nothing)
            LayerTableInternal = Fixed(New LayerTable(), 2, Nothing)
            TextStyleTableInternal = Fixed(New TextStyleTable(), 3, Nothing)
            LinetypeTableInternal = Fixed(New LinetypeTable(), 5, Nothing)
            ViewTableInternal = Fixed(New ViewTable(), 6, Nothing)
            UcsTableInternal = Fixed(New UcsTable(), 7, Nothing)
            ViewportTableInternal = Fixed(New ViewportTable(), 8, Nothing)
            RegAppTableInternal = Fixed(New RegAppTable(), 9, Nothing)
            NodInternal = Fixed(New DBDictionary(), &HC, Nothing)
            GroupDictInternal = Entry(NodInternal, New DBDictionary(), "ACAD_GROUP", &HD)
            MaterialDictInternal = Entry(NodInternal, New DBDictionary(), "ACAD_MATERIAL", &H40)
            Rec(LayerTableInternal, New LayerTableRecord(), "0", &H10)
            Rec(TextStyleTableInternal, New TextStyleTableRecord(), "Standard", &H11)
            Rec(RegAppTableInternal, New RegAppTableRecord(), "ACAD", &H12)
            Rec(LinetypeTableInternal, New LinetypeTableRecord(), "ByBlock", &H14)
            Rec(LinetypeTableInternal, New LinetypeTableRecord(), "ByLayer", &H15)
            Rec(LinetypeTableInternal, New LinetypeTableRecord(), "Continuous", &H16)
            PaperSpaceInternal = Rec(BlockTableInternal, New BlockTableRecord(), BlockTableRecord.PaperSpace, &H1B)
            ModelSpaceInternal = Rec(BlockTableInternal, New BlockTableRecord(), BlockTableRecord.ModelSpace, &H1F)
            ActiveViewportInternal = Rec(ViewportTableInternal, New ViewportTableRecord(), "*Active", &H29)
            For Each m In {"ByBlock", "ByLayer", "Global"}
                Entry(MaterialDictInternal, New Material With {.NameValue = m}, m, &H41 + Array.IndexOf({"ByBlock", "ByLayer", "Global"}, m))
            Next
            CType(LayerTableInternal("0").Obj, LayerTableRecord).MaterialIdValue = MaterialDictInternal.GetAt("Global")
        End Sub

        ''' <summary>Makes the object part of this drawing: a handle, an owner, open for write in the top transaction.</summary>
        Friend Function Register(o As DBObject, owner As ObjectId) As ObjectId
            If o.DbInternal IsNot Nothing Then Throw New Runtime.Exception(ErrorStatus.AlreadyInDb)
            If o.HandleValue = 0 OrElse Objects.ContainsKey(o.HandleValue) Then
                o.HandleValue = NextHandle
                NextHandle += 1
            ElseIf o.HandleValue >= NextHandle Then
                NextHandle = o.HandleValue + 1
            End If
            Objects(o.HandleValue) = o
            o.DbInternal = Me
            o.OwnerInternal = owner
            o.WriteOpen = True
            Dim t = _tm.TopTransaction
            If t IsNot Nothing Then t.Created.Add(o)
            Dim br = TryCast(o, BlockReference)
            If br IsNot Nothing AndAlso br.PendingAttributes.Count > 0 Then
                For Each a In br.PendingAttributes
                    br.Attributes.Add(Register(a, br.ObjectId))
                Next
                br.PendingAttributes.Clear()
            End If
            Return o.ObjectId
        End Function
        Friend Sub Unregister(o As DBObject)
            If o.DbInternal IsNot Me Then Return
            Objects.Remove(o.HandleValue)
            o.DbInternal = Nothing
            o.WriteOpen = False
        End Sub
        Friend Sub RecordChange(o As DBObject)
            Dim t = _tm.TopTransaction
            If t IsNot Nothing Then t.RecordChange(o)
        End Sub

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return _tm
            End Get
        End Property
        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return BlockTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return LayerTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property RegAppTableId As ObjectId
            Get
                Return RegAppTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property UcsTableId As ObjectId
            Get
                Return UcsTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property ViewportTableId As ObjectId
            Get
                Return ViewportTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property ViewTableId As ObjectId
            Get
                Return ViewTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property TextStyleTableId As ObjectId
            Get
                Return TextStyleTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property LinetypeTableId As ObjectId
            Get
                Return LinetypeTableInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
            Get
                Return NodInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property GroupDictionaryId As ObjectId
            Get
                Return GroupDictInternal.ObjectId
            End Get
        End Property
        Public ReadOnly Property MaterialDictionaryId As ObjectId
            Get
                Return MaterialDictInternal.ObjectId
            End Get
        End Property
        ''' <summary>Model space (the stand-in has no layouts in use).</summary>
        Public ReadOnly Property CurrentSpaceId As ObjectId
            Get
                Return ModelSpaceInternal.ObjectId
            End Get
        End Property
        Public Property Clayer As ObjectId
            Get
                Return LayerTableInternal(CurrentLayerName)
            End Get
            Set(value As ObjectId)
                CurrentLayerName = CType(value.Obj, LayerTableRecord).Name
            End Set
        End Property
        Public ReadOnly Property TileMode As Boolean
            Get
                ' Always True and read-only here, unlike AutoCAD, where TileMode can be set and is
                ' False while a paper space layout is current.
                Return True
            End Get
        End Property
        Public ReadOnly Property Filename As String
            Get
                Return _filename
            End Get
        End Property
        Public ReadOnly Property OriginalFileName As String
            Get
                ' Gives the same value as Filename, so a SaveAs changes it too, unlike AutoCAD,
                ' where this keeps the name of the file the drawing was first opened from.
                Return _filename
            End Get
        End Property
        Public ReadOnly Property SecurityParameters As SecurityParameters
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The object with this handle; eUnknownHandle when there is none.</summary>
        Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, identifier As Integer) As ObjectId
            Dim o As DBObject = Nothing
            If Objects.TryGetValue(objHandle.Value, o) Then Return o.ObjectId
            Throw New Runtime.Exception(ErrorStatus.InvalidInput, "eUnknownHandle")
        End Function
        Public Function TryGetObjectId(objHandle As Handle, ByRef id As ObjectId) As Boolean
            Dim o As DBObject = Nothing
            If Objects.TryGetValue(objHandle.Value, o) Then id = o.ObjectId : Return True
            id = ObjectId.Null
            Return False
        End Function

        ''' <summary>Reads a drawing in the stand-in's text format (see DrawingFile.vb). The file share
        ''' mode, code-page flag and password are accepted and not used.</summary>
        Public Sub ReadDwgFile(fileName As String, fileSharing As FileShare, allowCPConversion As Boolean, password As String)
            ReadFile(fileName)
        End Sub
        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String)
            ReadFile(fileName)
        End Sub
        Private Sub ReadFile(fileName As String)
            Dim path = DrawingFile.FindFile(fileName)
            If path Is Nothing Then Throw New Runtime.Exception(ErrorStatus.FileNotFound, "eFileNotFound: " & fileName)
            If _tm.NumberOfActiveTransactions > 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            BuildDefaults()
            DrawingFile.Read(Me, path)
            For Each o In Objects.Values
                o.WriteOpen = False
            Next
            _filename = IO.Path.GetFullPath(path)
        End Sub
        ''' <summary>
        ''' Empty here, because ReadFile has already read the whole drawing into memory; in AutoCAD
        ''' this forces the rest of the drawing to be read in and, with closeFile True, releases the
        ''' file.
        ''' </summary>
        Public Sub CloseInput(closeFile As Boolean)
        End Sub

        Public Sub SaveAs(fileName As String, bBakAndRename As Boolean, version As DwgVersion, security As SecurityParameters)
            ' The backup flag, version and security parameters are ignored and no backup file is
            ' made, unlike AutoCAD, which writes DWG of the given version and, with bBakAndRename
            ' True, keeps the old file as a backup.
            DrawingFile.Write(Me, fileName)
            _filename = IO.Path.GetFullPath(DrawingFile.LocalPath(fileName))
        End Sub
        Public Sub SaveAs(fileName As String, version As DwgVersion)
            SaveAs(fileName, False, version, Nothing)
        End Sub

        ''' <summary>Copies the model space of another drawing into this one as the block definition
        ''' blockName (redefining a block of that name), with the blocks, layers, materials and
        ''' reg apps its entities use.</summary>
        Public Function Insert(blockName As String, dataBase As Database, preserveSourceDatabase As Boolean) As ObjectId
            ' preserveSourceDatabase is ignored: this copy only reads the source drawing, whereas
            ' AutoCAD may alter the source when the flag is False.
            Return CopyBlock(dataBase, dataBase.ModelSpaceInternal, blockName, True, New Dictionary(Of DBObject, ObjectId))
        End Function

        Private Function CopyBlock(src As Database, srcBtr As BlockTableRecord, name As String, redefine As Boolean, map As Dictionary(Of DBObject, ObjectId)) As ObjectId
            If map.ContainsKey(srcBtr) Then Return map(srcBtr)
            Dim btr As BlockTableRecord
            Dim existing = BlockTableInternal.Find(name)
            If Not existing.IsNull Then
                btr = CType(existing.Obj, BlockTableRecord)
                map(srcBtr) = existing
                If Not redefine Then Return existing
                btr.NotifyChange()
                btr.EntityIds.Clear()
            Else
                btr = New BlockTableRecord With {.NameValue = name}
                BlockTableInternal.NotifyChange()
                BlockTableInternal.Records.Add(Register(btr, BlockTableInternal.ObjectId))
                map(srcBtr) = btr.ObjectId
            End If
            btr.OriginValue = If(srcBtr Is src.ModelSpaceInternal, Point3d.Origin, srcBtr.OriginValue)
            For Each id In srcBtr.EntityIds
                If id.IsErased Then Continue For
                Dim e = CType(id.Obj, Entity)
                Dim c = CType(e.Clone(), Entity)
                CopySupport(src, e, map)
                Dim br = TryCast(c, BlockReference)
                If br IsNot Nothing Then
                    Dim srcBlock = CType(CType(e, BlockReference).BtrId.Obj, BlockTableRecord)
                    br.BtrId = CopyBlock(src, srcBlock, srcBlock.NameValue, False, map)
                    For Each a In br.PendingAttributes
                        CopySupport(src, a, map)
                    Next
                End If
                btr.EntityIds.Add(Register(c, btr.ObjectId))
            Next
            Return btr.ObjectId
        End Function

        Private Sub CopySupport(src As Database, e As Entity, map As Dictionary(Of DBObject, ObjectId))
            If Not LayerTableInternal.Has(e.LayerName) AndAlso src.LayerTableInternal.Has(e.LayerName) Then
                Dim srcLayer = CType(src.LayerTableInternal(e.LayerName).Obj, LayerTableRecord)
                Dim srcMaterial = CType(srcLayer.MaterialIdValue.Obj, Material)
                Dim matId = ObjectId.Null
                If srcMaterial IsNot Nothing Then
                    CopyMaterial(src, srcMaterial.NameValue)
                    matId = MaterialDictInternal.GetAt(srcMaterial.NameValue)
                End If
                EnsureLayer(srcLayer.NameValue, 0, matId).ColorValue = srcLayer.ColorValue
            End If
            CopyMaterial(src, e.MaterialName)
            For Each v In e.XDataInternal
                If v.TypeCode = DxfCode.ExtendedDataRegAppName Then EnsureRegApp(CStr(v.Value), 0)
            Next
        End Sub
        Private Sub CopyMaterial(src As Database, name As String)
            If String.IsNullOrEmpty(name) OrElse MaterialDictInternal.Contains(name) OrElse Not src.MaterialDictInternal.Contains(name) Then Return
            EnsureMaterial(name, 0, CType(src.MaterialDictInternal.GetAt(name).Obj, Material))
        End Sub

        ' ---- find-or-add, for drawing files and Insert ----
        Friend Function EnsureRegApp(name As String, handle As Long) As RegAppTableRecord
            Dim id = RegAppTableInternal.Find(name)
            If Not id.IsNull Then Return CType(id.Obj, RegAppTableRecord)
            Dim r As New RegAppTableRecord With {.NameValue = name, .HandleValue = handle}
            RegAppTableInternal.NotifyChange()
            RegAppTableInternal.Records.Add(Register(r, RegAppTableInternal.ObjectId))
            Return r
        End Function
        ''' <summary>A new layer gets material materialId (Global when not given).</summary>
        Friend Function EnsureLayer(name As String, handle As Long, Optional materialId As ObjectId? = Nothing) As LayerTableRecord
            Dim id = LayerTableInternal.Find(name)
            If Not id.IsNull Then Return CType(id.Obj, LayerTableRecord)
            Dim r As New LayerTableRecord With {.NameValue = name, .HandleValue = handle}
            r.MaterialIdValue = If(materialId, MaterialDictInternal.GetAt("Global"))
            LayerTableInternal.NotifyChange()
            LayerTableInternal.Records.Add(Register(r, LayerTableInternal.ObjectId))
            Return r
        End Function
        ''' <summary>A new material is a copy of template when one is given (and then gets a new handle).</summary>
        Friend Function EnsureMaterial(name As String, handle As Long, Optional template As Material = Nothing) As Material
            If MaterialDictInternal.Contains(name) Then Return CType(MaterialDictInternal.GetAt(name).Obj, Material)
            Dim m = If(template Is Nothing, New Material With {.NameValue = name, .HandleValue = handle}, CType(template.Clone(), Material))
            MaterialDictInternal.NotifyChange()
            MaterialDictInternal.Entries.Add(New DBDictionaryEntry(name, Register(m, MaterialDictInternal.ObjectId)))
            Return m
        End Function

        ''' <summary>
        ''' Empty because this stub holds no native drawing, whereas disposing an AutoCAD Database
        ''' frees its native database object.
        ''' </summary>
        Protected Overrides Sub DeleteUnmanagedObject()
        End Sub
    End Class

End Namespace
