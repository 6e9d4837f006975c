' Stand-in for AutoCAD's Autodesk.AutoCAD.Runtime namespace (acdbmgd): the exception type that
' AutoCAD raises, the CommandMethod attribute, RXObject/RXClass and DisposableWrapper.
Namespace Autodesk.AutoCAD.Runtime

    Public Enum ErrorStatus
        OK = 0
        NotImplementedYet = 1
        InvalidInput = 5
        KeyNotFound = 52
        NullObjectId = 61
        WasErased = 81
        NotOpenForWrite = 82
        NoActiveTransactions = 88
        NotTopTransaction = 89
        InvalidKey = 92
        DuplicateKey = 93
        DuplicateRecordName = 94
        AlreadyInDb = 113
        NoDatabase = 120
        NotInDatabase = 123
        NullExtents = 158
        RegappIdNotFound = 167
        InvalidIndex = 10
        FileNotFound = 290
        FilerError = 152
        BadDxfSequence = 165
        NotApplicable = 3
        UserBreak = 450
    End Enum

    ''' <summary>AutoCAD's exception: Message is the ErrorStatus name, as AutoCAD gives it ("eKeyNotFound").</summary>
    <Serializable>
    Public Class Exception
        Inherits System.Exception
        Private ReadOnly _status As ErrorStatus
        Public Sub New()
            MyBase.New("eOk")
        End Sub
        Public Sub New(status As ErrorStatus)
            MyBase.New("e" & status.ToString())
            _status = status
        End Sub
        Public Sub New(status As ErrorStatus, message As String)
            MyBase.New(message)
            _status = status
        End Sub
        Public Sub New(message As String)
            MyBase.New(message)
            _status = ErrorStatus.InvalidInput
        End Sub
        Public ReadOnly Property ErrorStatus As ErrorStatus
            Get
                Return _status
            End Get
        End Property
    End Class

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public NotInheritable Class CommandMethodAttribute
        Inherits Attribute
        Public Sub New(globalName As String)
            Me.GlobalName = globalName
        End Sub
        Public Sub New(globalName As String, flags As CommandFlags)
            Me.GlobalName = globalName
            Me.Flags = flags
        End Sub
        Public Sub New(groupName As String, globalName As String, flags As CommandFlags)
            Me.GroupName = groupName
            Me.GlobalName = globalName
            Me.Flags = flags
        End Sub
        Public Property GlobalName As String
        Public Property GroupName As String
        Public Property Flags As CommandFlags
    End Class

    ''' <summary>
    ''' Only a few of AutoCAD's command flags are defined here.
    ''' </summary>
    <Flags>
    Public Enum CommandFlags
        Modal = 0
        Transparent = 1
        UsePickSet = 2
        Redraw = 4
        Session = &H200000
    End Enum

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public NotInheritable Class LispFunctionAttribute
        Inherits Attribute
        Public Sub New(globalName As String)
            Me.GlobalName = globalName
        End Sub
        Public Property GlobalName As String
    End Class

    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface

    Public MustInherit Class DisposableWrapper
        Implements IDisposable
        Private _disposed As Boolean
        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return _disposed
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            If _disposed Then Return
            _disposed = True
            DeleteUnmanagedObject()
        End Sub
        Protected Overridable Sub DeleteUnmanagedObject()
        End Sub
    End Class

    Public MustInherit Class RXObject
        Inherits DisposableWrapper
        ''' <summary>The run-time class (AcRx) of this object: DxfName "INSERT" for a block reference.</summary>
        Public Overridable Function GetRXClass() As RXClass
            Return RXClass.GetClass(Me.GetType())
        End Function
    End Class

    Public NotInheritable Class RXClass
        Private Shared ReadOnly _classes As New Dictionary(Of Type, RXClass)
        Private Shared ReadOnly _dxf As New Dictionary(Of String, String()) From {
            {"BlockReference", {"AcDbBlockReference", "INSERT"}},
            {"Solid3d", {"AcDb3dSolid", "3DSOLID"}},
            {"Face", {"AcDbFace", "3DFACE"}},
            {"DBText", {"AcDbText", "TEXT"}},
            {"AttributeReference", {"AcDbAttribute", "ATTRIB"}},
            {"AttributeDefinition", {"AcDbAttributeDefinition", "ATTDEF"}},
            {"Polyline", {"AcDbPolyline", "LWPOLYLINE"}},
            {"Polyline3d", {"AcDb3dPolyline", "POLYLINE"}},
            {"Line", {"AcDbLine", "LINE"}},
            {"Group", {"AcDbGroup", "GROUP"}},
            {"Material", {"AcDbMaterial", "MATERIAL"}},
            {"DBDictionary", {"AcDbDictionary", "DICTIONARY"}},
            {"BlockTable", {"AcDbBlockTable", "TABLE"}},
            {"LayerTable", {"AcDbLayerTable", "TABLE"}},
            {"RegAppTable", {"AcDbRegAppTable", "TABLE"}},
            {"UcsTable", {"AcDbUCSTable", "TABLE"}},
            {"ViewportTable", {"AcDbViewportTable", "TABLE"}},
            {"ViewTable", {"AcDbViewTable", "TABLE"}},
            {"BlockTableRecord", {"AcDbBlockTableRecord", "BLOCK_RECORD"}},
            {"LayerTableRecord", {"AcDbLayerTableRecord", "LAYER"}},
            {"RegAppTableRecord", {"AcDbRegAppTableRecord", "APPID"}},
            {"UcsTableRecord", {"AcDbUCSTableRecord", "UCS"}},
            {"ViewportTableRecord", {"AcDbViewportTableRecord", "VPORT"}},
            {"ViewTableRecord", {"AcDbViewTableRecord", "VIEW"}}}
        Private Sub New(name As String, dxfName As String)
            Me.Name = name
            Me.DxfName = dxfName
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property DxfName As String
        ''' <summary>
        ''' Names come from the fixed table, keyed by the type's short name. Any other type gets
        ''' "AcDb" plus that name, and that name upper-cased as DxfName, so a type named Polyline2d
        ''' gives AcDbPolyline2d and POLYLINE2D. AutoCAD reads both from its runtime class registry
        ''' instead, and names that class AcDb2dPolyline with DxfName POLYLINE.
        ''' </summary>
        Public Shared Function GetClass(t As Type) As RXClass
            SyncLock _classes
                Dim c As RXClass = Nothing
                If Not _classes.TryGetValue(t, c) Then
                    Dim names As String() = Nothing
                    If _dxf.TryGetValue(t.Name, names) Then
                        c = New RXClass(names(0), names(1))
                    Else
                        c = New RXClass("AcDb" & t.Name, t.Name.ToUpperInvariant())
                    End If
                    _classes(t) = c
                End If
                Return c
            End SyncLock
        End Function
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace
