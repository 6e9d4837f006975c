' Stand-in for AutoCAD's Autodesk.AutoCAD.DatabaseServices core (acdbmgd): Database, DBObject,
' ObjectId, Handle, transactions (nested; Dispose without Commit rolls back), XData
' (ResultBuffer/TypedValue) and the small value types. Entities, tables and dictionaries are in
' Objects.vb; the drawing file format in DrawingFile.vb.
Imports System.Globalization
Imports System.Reflection
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    Public Enum DwgVersion
        AC1014 = 23
        AC1015 = 25
        AC1800 = 27
        AC1021 = 29
        AC1024 = 31
        AC1027 = 33
        AC1032 = 36
        Current = 36
        Newest = 36
    End Enum

    Public Enum DxfCode
        Invalid = -9999
        Start = 0
        Text = 1
        BlockName = 2
        AttributeTag = 2
        LayerName = 8
        XCoordinate = 10
        Real = 40
        Int16 = 70
        Handle = 5
        ExtendedDataAsciiString = 1000
        ExtendedDataRegAppName = 1001
        ExtendedDataControlString = 1002
        ExtendedDataLayerName = 1003
        ExtendedDataBinaryChunk = 1004
        ExtendedDataHandle = 1005
        ExtendedDataXCoordinate = 1010
        ExtendedDataReal = 1040
        ExtendedDataDist = 1041
        ExtendedDataScale = 1042
        ExtendedDataInteger16 = 1070
        ExtendedDataInteger32 = 1071
    End Enum

    Public Class SecurityParameters
    End Class

    ''' <summary>Hex text, as AutoCAD shows handles ("2A3").</summary>
    Public Structure Handle
        Private ReadOnly _value As Long
        Public Sub New(value As Long)
            _value = value
        End Sub
        Public ReadOnly Property Value As Long
            Get
                Return _value
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _value.ToString("X")
        End Function
        Public Shared Operator =(a As Handle, b As Handle) As Boolean
            Return a._value = b._value
        End Operator
        Public Shared Operator <>(a As Handle, b As Handle) As Boolean
            Return a._value <> b._value
        End Operator
        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Handle AndAlso CType(obj, Handle)._value = _value
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _value.GetHashCode()
        End Function
    End Structure

    Public Structure ObjectId
        Friend ReadOnly Obj As DBObject
        Friend Sub New(o As DBObject)
            Obj = o
        End Sub
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId()
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Obj Is Nothing
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Obj IsNot Nothing AndAlso Obj.DbInternal IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Obj IsNot Nothing AndAlso Obj.IsErased
            End Get
        End Property
        ''' <summary>
        ''' Same as IsErased here, whereas AutoCAD also counts an object whose owner is erased.
        ''' </summary>
        Public ReadOnly Property IsEffectivelyErased As Boolean
            Get
                Return IsErased
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                If Obj Is Nothing Then Return New Handle(0)
                Return Obj.Handle
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                If Obj Is Nothing Then Return Nothing
                Return Obj.DbInternal
            End Get
        End Property
        Public ReadOnly Property ObjectClass As RXClass
            Get
                If Obj Is Nothing Then Return Nothing
                Return RXClass.GetClass(Obj.GetType())
            End Get
        End Property
        ''' <summary>
        ''' Gives the object's session number rather than a native pointer as in AutoCAD.
        ''' </summary>
        Public ReadOnly Property OldIdPtr As IntPtr
            Get
                If Obj Is Nothing Then Return IntPtr.Zero
                Return New IntPtr(Obj.Serial)
            End Get
        End Property
        ''' <summary>Opens the object through the database's top transaction (AutoCAD's ObjectId.GetObject).</summary>
        Public Function GetObject(mode As OpenMode) As DBObject
            Return GetObject(mode, False)
        End Function
        Public Function GetObject(mode As OpenMode, openErased As Boolean) As DBObject
            If Obj Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NullObjectId)
            Dim db = Obj.DbInternal
            If db Is Nothing Then Throw New Runtime.Exception(ErrorStatus.WasErased)
            Dim tr = db.TransactionManager.TopTransaction
            If tr Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoActiveTransactions)
            Return tr.GetObject(Me, mode, openErased)
        End Function
        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.Obj Is b.Obj
        End Operator
        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return a.Obj IsNot b.Obj
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is ObjectId AndAlso CType(o, ObjectId).Obj Is Obj
        End Function
        Public Overrides Function GetHashCode() As Integer
            If Obj Is Nothing Then Return 0
            Return Obj.Serial.GetHashCode()
        End Function
        ''' <summary>"(n)" with a number that identifies the object in this session, as AutoCAD gives it.</summary>
        Public Overrides Function ToString() As String
            If Obj Is Nothing Then Return "(0)"
            Return "(" & Obj.Serial.ToString(CultureInfo.InvariantCulture) & ")"
        End Function
    End Structure

    Public Class ObjectIdCollection
        Implements IEnumerable
        Private ReadOnly _ids As New List(Of ObjectId)
        Public Sub New()
        End Sub
        Public Sub New(ids As ObjectId())
            If ids IsNot Nothing Then _ids.AddRange(ids)
        End Sub
        Public Function Add(id As ObjectId) As Integer
            _ids.Add(id)
            Return _ids.Count - 1
        End Function
        Public Sub Remove(id As ObjectId)
            _ids.Remove(id)
        End Sub
        Public Sub RemoveAt(index As Integer)
            _ids.RemoveAt(index)
        End Sub
        Public Sub Clear()
            _ids.Clear()
        End Sub
        Public Function Contains(id As ObjectId) As Boolean
            Return _ids.Contains(id)
        End Function
        Public Function IndexOf(id As ObjectId) As Integer
            Return _ids.IndexOf(id)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _ids.Count
            End Get
        End Property
        Default Public Property Item(index As Integer) As ObjectId
            Get
                Return _ids(index)
            End Get
            Set(value As ObjectId)
                _ids(index) = value
            End Set
        End Property
        Public Sub CopyTo(array As ObjectId(), index As Integer)
            _ids.CopyTo(array, index)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _ids.GetEnumerator()
        End Function
    End Class

    Public Structure TypedValue
        Private ReadOnly _code As Short
        Private ReadOnly _value As Object
        Public Sub New(typeCode As Integer, value As Object)
            _code = CShort(typeCode) : _value = value
        End Sub
        Public Sub New(typeCode As Integer)
            _code = CShort(typeCode)
        End Sub
        Public ReadOnly Property TypeCode As Short
            Get
                Return _code
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property
        ''' <summary>"(code,value)", as AutoCAD gives it.</summary>
        Public Overrides Function ToString() As String
            Return "(" & _code.ToString(CultureInfo.InvariantCulture) & "," & ValueText(_value) & ")"
        End Function
        Friend Shared Function ValueText(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return v.ToString()
        End Function
    End Structure

    ''' <summary>A list of TypedValue. ToString gives "((1001,DOMUS)(1000,...)(1001,tipoaju)(1000,...))":
    ''' every value as "(code,value)", with no separator, inside one outer pair of brackets.</summary>
    Public NotInheritable Class ResultBuffer
        Inherits DisposableWrapper
        Implements IEnumerable
        Private ReadOnly _values As New List(Of TypedValue)
        Public Sub New()
        End Sub
        Public Sub New(ParamArray values As TypedValue())
            If values IsNot Nothing Then _values.AddRange(values)
        End Sub
        Public Sub Add(value As TypedValue)
            _values.Add(value)
        End Sub
        Public Sub Add(value As Object)
            _values.Add(CType(value, TypedValue))
        End Sub
        Public Function AsArray() As TypedValue()
            Return _values.ToArray()
        End Function
        Public Function GetEnumerator() As ResultBufferEnumerator
            Return New ResultBufferEnumerator(_values.ToArray())
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Public Overrides Function ToString() As String
            Dim sb As New Text.StringBuilder("(")
            For Each v In _values
                sb.Append(v.ToString())
            Next
            Return sb.Append(")").ToString()
        End Function
    End Class

    ''' <summary>Walks an array, as AutoCAD's typed enumerators (ResultBuffer, dictionary, symbol table, block) do.</summary>
    Public Class ArrayEnumerator(Of T)
        Implements IEnumerator
        Private ReadOnly _items As T()
        Private _i As Integer = -1
        Friend Sub New(items As T())
            _items = items
        End Sub
        Public ReadOnly Property Current As T
            Get
                Return _items(_i)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _i += 1
            Return _i < _items.Length
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _i = -1
        End Sub
    End Class

    Public NotInheritable Class ResultBufferEnumerator
        Inherits ArrayEnumerator(Of TypedValue)
        Friend Sub New(values As TypedValue())
            MyBase.New(values)
        End Sub
    End Class

    Public Structure Extents3d
        Private _min As Point3d
        Private _max As Point3d
        Public Sub New(min As Point3d, max As Point3d)
            _min = min : _max = max
        End Sub
        Public ReadOnly Property MinPoint As Point3d
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return _max
            End Get
        End Property
        Public Sub AddPoint(p As Point3d)
            _min = New Point3d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y), Math.Min(_min.Z, p.Z))
            _max = New Point3d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y), Math.Max(_max.Z, p.Z))
        End Sub
        Public Sub AddExtents(e As Extents3d)
            AddPoint(e.MinPoint)
            AddPoint(e.MaxPoint)
        End Sub
        Public Sub TransformBy(m As Matrix3d)
            Dim t = Transformed(m)
            _min = t._min : _max = t._max
        End Sub
        Friend Function Transformed(m As Matrix3d) As Extents3d
            Return FromPoints(Corners().Select(Function(p) p.TransformBy(m)).ToArray())
        End Function
        Friend Function Corners() As Point3d()
            Return {New Point3d(_min.X, _min.Y, _min.Z), New Point3d(_max.X, _min.Y, _min.Z),
                    New Point3d(_min.X, _max.Y, _min.Z), New Point3d(_max.X, _max.Y, _min.Z),
                    New Point3d(_min.X, _min.Y, _max.Z), New Point3d(_max.X, _min.Y, _max.Z),
                    New Point3d(_min.X, _max.Y, _max.Z), New Point3d(_max.X, _max.Y, _max.Z)}
        End Function
        Friend Shared Function FromPoints(pts As IEnumerable(Of Point3d)) As Extents3d
            Dim first = pts.First()
            Dim e As New Extents3d(first, first)
            For Each p In pts
                e.AddPoint(p)
            Next
            Return e
        End Function
        Public Overrides Function ToString() As String
            Return "(" & _min.ToString() & "," & _max.ToString() & ")"
        End Function
    End Structure

    ''' <summary>The object base: identity (handle, database, owner), XData, persistent reactors,
    ''' erase state and open mode. Every change goes through WriteCheck, which refuses objects of a
    ''' database that are not open for write (eNotOpenForWrite) and records the object's state in the
    ''' top transaction so an Abort restores it.</summary>
    Public MustInherit Class DBObject
        Inherits RXObject

        Private Shared _serials As Long = 2128600000
        Friend ReadOnly Serial As Long = Threading.Interlocked.Increment(_serials)
        Friend DbInternal As Database          ' identity: not restored on roll-back
        Friend HandleValue As Long             ' identity
        Friend WriteOpen As Boolean            ' open state: not restored on roll-back
        Friend OwnerInternal As ObjectId
        Friend Erased As Boolean
        Friend XDataInternal As New List(Of TypedValue)
        Friend Reactors As New List(Of ObjectId)

        Public ReadOnly Property Database As Database
            Get
                Return DbInternal
            End Get
        End Property
        Public ReadOnly Property ObjectId As ObjectId
            Get
                If DbInternal Is Nothing Then Return ObjectId.Null
                Return New ObjectId(Me)
            End Get
        End Property
        Public ReadOnly Property Id As ObjectId
            Get
                Return ObjectId
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(If(DbInternal Is Nothing, 0, HandleValue))
            End Get
        End Property
        Public ReadOnly Property OwnerId As ObjectId
            Get
                Return OwnerInternal
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Erased
            End Get
        End Property
        Public ReadOnly Property IsWriteEnabled As Boolean
            Get
                Return DbInternal Is Nothing OrElse WriteOpen
            End Get
        End Property
        Public ReadOnly Property IsReadEnabled As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsNewObject As Boolean
            Get
                Return DbInternal Is Nothing
            End Get
        End Property

        ''' <summary>Refuses a change to a database object not open for write; records the state for roll-back.</summary>
        Protected Friend Sub WriteCheck()
            If DbInternal Is Nothing Then Return
            If Not WriteOpen Then Throw New Runtime.Exception(ErrorStatus.NotOpenForWrite)
            DbInternal.RecordChange(Me)
        End Sub
        ''' <summary>A change AutoCAD makes itself (reactors, ownership): recorded, not checked.</summary>
        Friend Sub NotifyChange()
            If DbInternal IsNot Nothing Then DbInternal.RecordChange(Me)
        End Sub

        ''' <summary>
        ''' An object already open for write is left as it is without complaint, where AutoCAD
        ''' throws eWasOpenForWrite.
        ''' </summary>
        Public Sub UpgradeOpen()
            If DbInternal IsNot Nothing Then WriteOpen = True
        End Sub
        ''' <summary>
        ''' Does nothing here, so the object stays open for write until the outermost transaction
        ''' ends, whereas AutoCAD makes it read-only again.
        ''' </summary>
        Public Sub DowngradeOpen()
        End Sub
        Public Sub UpgradeFromNotify()
            UpgradeOpen()
        End Sub
        ''' <summary>
        ''' Does nothing as well, so the object's open state is left unchanged.
        ''' </summary>
        Public Sub DowngradeToNotify(wasWritable As Boolean)
        End Sub

        Public Sub [Erase]()
            [Erase](True)
        End Sub
        Public Overridable Sub [Erase](eraseIt As Boolean)
            If DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoDatabase)
            WriteCheck()
            SetErased(eraseIt)
        End Sub
        Friend Overridable Sub SetErased(eraseIt As Boolean)
            NotifyChange()
            Erased = eraseIt
        End Sub

        ''' <summary>The XData of all applications, or Nothing. Setting it replaces the data of each
        ''' application named in the new buffer (an application with no values removes its data) and
        ''' keeps the others; every application must be in the RegApp table (eRegappIdNotFound).</summary>
        Public Property XData As ResultBuffer
            Get
                If XDataInternal.Count = 0 Then Return Nothing
                Return New ResultBuffer(XDataInternal.ToArray())
            End Get
            Set(value As ResultBuffer)
                If value Is Nothing Then Return
                WriteCheck()
                Dim groups = SplitXData(value.AsArray())
                Dim current = SplitXData(XDataInternal.ToArray())
                For Each g In groups
                    Dim app = CStr(g(0).Value)
                    If DbInternal IsNot Nothing Then
                        If Not DbInternal.RegAppTableInternal.Has(app) Then Throw New Runtime.Exception(ErrorStatus.RegappIdNotFound)
                    End If
                    Dim i = current.FindIndex(Function(c) String.Equals(CStr(c(0).Value), app, StringComparison.OrdinalIgnoreCase))
                    If g.Count = 1 Then
                        If i >= 0 Then current.RemoveAt(i)
                    ElseIf i >= 0 Then
                        current(i) = g
                    Else
                        current.Add(g)
                    End If
                Next
                XDataInternal = current.SelectMany(Function(c) c).ToList()
            End Set
        End Property
        ''' <summary>The values cut into one list per application, each starting with its 1001 group.</summary>
        Friend Shared Function SplitXData(values As TypedValue()) As List(Of List(Of TypedValue))
            Dim groups As New List(Of List(Of TypedValue))
            For Each v In values
                If v.TypeCode = DxfCode.ExtendedDataRegAppName Then
                    groups.Add(New List(Of TypedValue) From {v})
                ElseIf groups.Count = 0 Then
                    Throw New Runtime.Exception(ErrorStatus.BadDxfSequence)
                Else
                    groups(groups.Count - 1).Add(v)
                End If
            Next
            Return groups
        End Function

        Public Function GetPersistentReactorIds() As ObjectIdCollection
            Return New ObjectIdCollection(Reactors.ToArray())
        End Function
        Public Sub AddPersistentReactor(id As ObjectId)
            NotifyChange()
            If Not Reactors.Contains(id) Then Reactors.Add(id)
        End Sub
        Public Sub RemovePersistentReactor(id As ObjectId)
            NotifyChange()
            Reactors.Remove(id)
        End Sub

        ''' <summary>A copy that belongs to no database (no handle, no reactors).</summary>
        Public Overridable Function Clone() As Object
            Dim c = CType(StateCopy(), DBObject)
            c.DbInternal = Nothing
            c.HandleValue = 0
            c.WriteOpen = False
            c.OwnerInternal = ObjectId.Null
            c.Reactors = New List(Of ObjectId)
            c.Erased = False
            Return c
        End Function

        ' ---- roll-back support: a copy of every field, lists copied too ----
        Private Shared ReadOnly _fieldCache As New Dictionary(Of Type, FieldInfo())
        Private Shared Function StateFields(t As Type) As FieldInfo()
            SyncLock _fieldCache
                Dim f As FieldInfo() = Nothing
                If Not _fieldCache.TryGetValue(t, f) Then
                    Dim l As New List(Of FieldInfo)
                    Dim tt = t
                    While tt IsNot Nothing AndAlso tt IsNot GetType(DisposableWrapper)
                        For Each fi In tt.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                            If fi.Name <> "DbInternal" AndAlso fi.Name <> "HandleValue" AndAlso fi.Name <> "WriteOpen" AndAlso fi.Name <> "Serial" Then l.Add(fi)
                        Next
                        tt = tt.BaseType
                    End While
                    f = l.ToArray()
                    _fieldCache(t) = f
                End If
                Return f
            End SyncLock
        End Function
        Friend Function StateCopy() As Object
            Dim c = MemberwiseClone()
            For Each fi In StateFields(Me.GetType())
                Dim v = fi.GetValue(Me)
                If v IsNot Nothing AndAlso v.GetType().IsGenericType AndAlso v.GetType().GetGenericTypeDefinition() Is GetType(List(Of )) Then
                    fi.SetValue(c, Activator.CreateInstance(v.GetType(), v))
                End If
            Next
            Return c
        End Function
        Friend Sub RestoreState(state As Object)
            For Each fi In StateFields(Me.GetType())
                fi.SetValue(Me, fi.GetValue(state))
            Next
        End Sub
        ''' <summary>Objects this one owns (attributes of a block reference), copied along with it.</summary>
        Friend Overridable Function OwnedObjects() As IEnumerable(Of DBObject)
            Return Enumerable.Empty(Of DBObject)()
        End Function
    End Class

    Public Class TransactionManager
        Inherits RXObject
        Private ReadOnly _db As Database
        Friend ReadOnly Stack As New List(Of Transaction)
        Friend Sub New(db As Database)
            _db = db
        End Sub
        Public Overridable Function StartTransaction() As Transaction
            Dim t As New Transaction(Me, _db)
            Stack.Add(t)
            Return t
        End Function
        ''' <summary>
        ''' Gives an ordinary transaction that is pushed on the stack, so it becomes TopTransaction
        ''' and nests like one from StartTransaction. AutoCAD's OpenCloseTransaction stays off the
        ''' manager's stack.
        ''' </summary>
        Public Function StartOpenCloseTransaction() As Transaction
            Return StartTransaction()
        End Function
        Public ReadOnly Property TopTransaction As Transaction
            Get
                If Stack.Count = 0 Then Return Nothing
                Return Stack(Stack.Count - 1)
            End Get
        End Property
        Public ReadOnly Property NumberOfActiveTransactions As Integer
            Get
                Return Stack.Count
            End Get
        End Property
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return GetObject(id, mode, False)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            Dim t = TopTransaction
            If t Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoActiveTransactions)
            Return t.GetObject(id, mode, openErased)
        End Function
        Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
            Dim t = TopTransaction
            If t Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NoActiveTransactions)
            t.AddNewlyCreatedDBObject(obj, add)
        End Sub
        ''' <summary>
        ''' Both graphics calls do nothing here, whereas AutoCAD uses them to refresh the display.
        ''' </summary>
        Public Sub QueueForGraphicsFlush()
        End Sub
        Public Sub FlushGraphics()
        End Sub
    End Class

    ''' <summary>A transaction: records the state of each object it changes and the objects it adds,
    ''' so Abort (or Dispose without Commit) puts them back. An inner transaction's Commit hands its
    ''' records to the outer one, so the change becomes final only when the outermost commits.</summary>
    Public Class Transaction
        Inherits RXObject
        Private ReadOnly _tm As TransactionManager
        Private ReadOnly _db As Database
        Friend ReadOnly Saved As New Dictionary(Of DBObject, Object)
        Friend ReadOnly Created As New List(Of DBObject)
        Friend ReadOnly Opened As New HashSet(Of DBObject)
        Private _ended As Boolean

        Friend Sub New(tm As TransactionManager, db As Database)
            _tm = tm : _db = db
        End Sub
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return _tm
            End Get
        End Property

        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return GetObject(id, mode, False, False)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            Return GetObject(id, mode, openErased, False)
        End Function
        ''' <summary>
        ''' forceOpenOnLockedLayer is ignored and no layer lock is checked, so an entity on a locked
        ''' layer opens for write here where AutoCAD throws eOnLockedLayer. ForNotify opens the same
        ''' way as ForRead.
        ''' </summary>
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            If _ended Then Throw New Runtime.Exception(ErrorStatus.NoActiveTransactions)
            If id.IsNull Then Throw New Runtime.Exception(ErrorStatus.NullObjectId)
            Dim o = id.Obj
            If o.DbInternal Is Nothing Then Throw New Runtime.Exception(ErrorStatus.WasErased)
            If o.Erased AndAlso Not openErased Then Throw New Runtime.Exception(ErrorStatus.WasErased)
            If mode = OpenMode.ForWrite Then o.WriteOpen = True
            Opened.Add(o)
            Return o
        End Function

        ''' <summary>
        ''' The add argument is ignored: False still opens the object for write in this transaction,
        ''' where AutoCAD keeps it out of the transaction.
        ''' </summary>
        Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
            If obj Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NullObjectId)
            If obj.DbInternal IsNot Nothing Then
                obj.WriteOpen = True
                Opened.Add(obj)
                For Each o In obj.OwnedObjects()
                    If o.DbInternal IsNot Nothing Then o.WriteOpen = True : Opened.Add(o)
                Next
            End If
        End Sub

        Friend Sub RecordChange(o As DBObject)
            If Not Saved.ContainsKey(o) AndAlso Not Created.Contains(o) Then Saved(o) = o.StateCopy()
        End Sub

        Public Sub Commit()
            If _ended Then Throw New Runtime.Exception(ErrorStatus.NoActiveTransactions)
            CloseAbove()
            _ended = True
            _tm.Stack.Remove(Me)
            Dim outer = _tm.TopTransaction
            If outer IsNot Nothing Then
                For Each kv In Saved
                    If Not outer.Saved.ContainsKey(kv.Key) AndAlso Not outer.Created.Contains(kv.Key) Then outer.Saved(kv.Key) = kv.Value
                Next
                outer.Created.AddRange(Created)
                For Each o In Opened
                    outer.Opened.Add(o)
                Next
            Else
                For Each o In Opened
                    o.WriteOpen = False
                Next
                For Each o In Created
                    o.WriteOpen = False
                Next
            End If
        End Sub

        Public Sub Abort()
            If _ended Then Return
            CloseAbove()
            _ended = True
            _tm.Stack.Remove(Me)
            For Each kv In Saved
                kv.Key.RestoreState(kv.Value)
            Next
            For Each o In Created
                _db.Unregister(o)
            Next
            Dim outer = _tm.TopTransaction
            If outer IsNot Nothing Then
                For Each o In Opened
                    outer.Opened.Add(o)
                Next
            Else
                For Each o In Opened
                    o.WriteOpen = False
                Next
            End If
        End Sub

        Private Sub CloseAbove()
            While _tm.TopTransaction IsNot Nothing AndAlso _tm.TopTransaction IsNot Me
                _tm.TopTransaction.Abort()
            End While
        End Sub

        Protected Overrides Sub DeleteUnmanagedObject()
            Abort()
        End Sub
    End Class

End Namespace
