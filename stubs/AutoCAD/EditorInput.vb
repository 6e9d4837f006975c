' Stand-in for AutoCAD's Autodesk.AutoCAD.EditorInput namespace (acmgd): the Editor, its prompts and
' selection sets. There is no screen: every prompt takes the next line of Editor.Answers (a queue the
' host or a test fills; stand-in addition) and echoes prompt and answer to standard output, as the
' command line would. WriteMessage writes to standard output.
' Answer lines:  *CANCEL* = Esc for any prompt (an empty queue answers the same).
'   GetSelection: hex handles separated by spaces or commas ("2A 2B"), or ALL (every entity of the
'                 current space); an empty line selects nothing (status Error).
'   GetEntity: one hex handle.   GetPoint: x,y[,z] (an empty line gives status None).   GetString: the text.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    ''' <summary>
    ''' Each prompt here settles in one pass from the queued answer. Input that AutoCAD would refuse
    ''' with a message and a new prompt comes straight back to the caller instead: an unknown handle
    ''' or a rejected class returns status Error, and an unreadable point throws an exception.
    ''' </summary>
    Public Enum PromptStatus
        None = 5000
        Modeless = 5027
        Other = 5028
        OK = 5100
        Keyword = -5005
        Cancel = -5002
        [Error] = -5001
    End Enum

    Public Class PromptResult
        Friend Sub New(status As PromptStatus, text As String)
            Me.Status = status : Me.StringResult = text
        End Sub
        Public ReadOnly Property Status As PromptStatus
        Public ReadOnly Property StringResult As String
    End Class

    Public Class PromptSelectionResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, value As SelectionSet)
            MyBase.New(status, "")
            Me.Value = value
        End Sub
        Public ReadOnly Property Value As SelectionSet
    End Class

    Public Class PromptEntityResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, id As ObjectId, picked As Point3d)
            MyBase.New(status, "")
            ObjectId = id : PickedPoint = picked
        End Sub
        Public ReadOnly Property ObjectId As ObjectId
        Public ReadOnly Property PickedPoint As Point3d
    End Class

    Public Class PromptPointResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, value As Point3d, text As String)
            MyBase.New(status, text)
            Me.Value = value
        End Sub
        Public ReadOnly Property Value As Point3d
    End Class

    Public Class Keyword
        Friend Sub New(globalName As String)
            Me.GlobalName = globalName : Me.LocalName = globalName : Me.DisplayName = globalName
        End Sub
        Public ReadOnly Property GlobalName As String
        Public ReadOnly Property LocalName As String
        Public ReadOnly Property DisplayName As String
    End Class

    Public Class KeywordCollection
        Implements IEnumerable
        Private ReadOnly _keywords As New List(Of Keyword)
        Public Sub Add(globalName As String)
            _keywords.Add(New Keyword(globalName))
        End Sub
        Public Sub Add(globalName As String, localName As String)
            ' The local name is dropped, so LocalName always equals the global name here; AutoCAD
            ' keeps it as the Keyword's LocalName.
            _keywords.Add(New Keyword(globalName))
        End Sub
        Public Sub Add(globalName As String, localName As String, displayName As String)
            ' The local and display names are both dropped, so DisplayName here is the global name
            ' rather than the text AutoCAD shows in the prompt.
            _keywords.Add(New Keyword(globalName))
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _keywords.Count
            End Get
        End Property
        Public Sub Clear()
            _keywords.Clear()
        End Sub
        Friend Function Match(text As String) As String
            For Each k In _keywords
                If String.Equals(k.GlobalName, text, StringComparison.OrdinalIgnoreCase) Then Return k.GlobalName
            Next
            For Each k In _keywords
                If k.GlobalName.StartsWith(text, StringComparison.OrdinalIgnoreCase) Then Return k.GlobalName
            Next
            Return Nothing
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _keywords.GetEnumerator()
        End Function
    End Class

    Public MustInherit Class PromptOptions
        Protected Sub New(message As String)
            Me.Message = message
        End Sub
        Public Property Message As String
        Public ReadOnly Property Keywords As New KeywordCollection()
        Public Property AppendKeywordsToMessage As Boolean = True
    End Class

    Public Class PromptSelectionOptions
        Public Property MessageForAdding As String = "Select objects:"
        Public Property MessageForRemoval As String = "Remove objects:"
        Public Property AllowDuplicates As Boolean
        Public Property SingleOnly As Boolean
        Public Property SinglePickInSpace As Boolean
        Public Property AllowSubSelections As Boolean
        Public Property RejectObjectsOnLockedLayers As Boolean
        Public ReadOnly Property Keywords As New KeywordCollection()
    End Class

    Public Class PromptEntityOptions
        Inherits PromptOptions
        Private ReadOnly _allowed As New List(Of Type)
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowNone As Boolean
        Public Property AllowObjectOnLockedLayer As Boolean
        ''' <summary>
        ''' The message is thrown away and no order is checked; AutoCAD requires SetRejectMessage
        ''' before AddAllowedClass and throws if a class is added first.
        ''' </summary>
        Public Sub SetRejectMessage(message As String)
        End Sub
        ''' <summary>
        ''' exactMatch is ignored. Allows accepts an instance of the type or of any subclass,
        ''' whereas AutoCAD with exactMatch set to True accepts only that exact class.
        ''' </summary>
        Public Sub AddAllowedClass(type As Type, exactMatch As Boolean)
            _allowed.Add(type)
        End Sub
        Friend Function Allows(o As DBObject) As Boolean
            Return _allowed.Count = 0 OrElse _allowed.Any(Function(t) t.IsInstanceOfType(o))
        End Function
    End Class

    Public Class PromptPointOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowNone As Boolean
        Public Property UseBasePoint As Boolean
        Public Property BasePoint As Point3d
        Public Property UseDashedLine As Boolean
    End Class

    Public Class PromptStringOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowSpaces As Boolean
        Public Property DefaultValue As String = ""
        Public Property UseDefaultValue As Boolean
    End Class

    Public Class SelectedObject
        Friend Sub New(id As ObjectId)
            ObjectId = id
        End Sub
        Public ReadOnly Property ObjectId As ObjectId
        ''' <summary>
        ''' Always 1 here, however the object was selected, and typed as Integer rather than
        ''' AutoCAD's SelectionMethod enumeration.
        ''' </summary>
        Public ReadOnly Property SelectionMethod As Integer
            Get
                Return 1
            End Get
        End Property
    End Class

    Public Class SelectionSet
        Implements IEnumerable
        Private ReadOnly _items As List(Of SelectedObject)
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            _items = ids.Select(Function(i) New SelectedObject(i)).ToList()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As SelectedObject
            Get
                Return _items(index)
            End Get
        End Property
        Public Function GetObjectIds() As ObjectId()
            Return _items.Select(Function(s) s.ObjectId).ToArray()
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Keeps the entities whose DXF name (0), layer (8) and block name (2) fit; values may hold
    ''' wildcards (* ?) and comma-separated alternatives, compared ignoring case.</summary>
    Public Class SelectionFilter
        Private ReadOnly _values As TypedValue()
        Public Sub New(value As TypedValue())
            _values = If(value, New TypedValue() {})
        End Sub
        Public Function GetFilter() As TypedValue()
            Return _values
        End Function
        Friend Function Accepts(e As Entity) As Boolean
            For Each v In _values
                Dim text As String = Nothing
                Select Case v.TypeCode
                    Case DxfCode.Start : text = DxfNameOf(e)
                    Case DxfCode.LayerName : text = e.Layer
                    Case DxfCode.BlockName : text = If(TypeOf e Is BlockReference, CType(e, BlockReference).Name, Nothing)
                    ' Group codes other than 0, 8 and 2 are skipped and count as passing. Numeric
                    ' conditions and the -4 grouping operators, which AutoCAD's selection filters
                    ' honour, have no effect here.
                    Case Else : Continue For
                End Select
                If text Is Nothing OrElse Not Wild(CStr(v.Value), text) Then Return False
            Next
            Return True
        End Function
        Private Shared Function DxfNameOf(e As Entity) As String
            Return Runtime.RXClass.GetClass(e.GetType()).DxfName
        End Function
        Private Shared Function Wild(pattern As String, text As String) As Boolean
            For Each alt In pattern.Split(","c)
                Dim rx = "^" & Regex.Escape(alt).Replace("\*", ".*").Replace("\?", ".") & "$"
                If Regex.IsMatch(text, rx, RegexOptions.IgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    Public NotInheritable Class Editor
        Private ReadOnly _doc As Document
        ''' <summary>Stand-in addition: the answers to the coming prompts, one line each (see the file header).</summary>
        Public ReadOnly Answers As New Queue(Of String)
        Private _ucs As Matrix3d = Matrix3d.Identity
        Private _view As New ViewTableRecord()

        Friend Sub New(doc As Document)
            _doc = doc
        End Sub
        Public ReadOnly Property Document As Document
            Get
                Return _doc
            End Get
        End Property

        Public Sub WriteMessage(message As String, ParamArray parameter As Object())
            If parameter IsNot Nothing AndAlso parameter.Length > 0 Then message = String.Format(message, parameter)
            Console.Write(message)
        End Sub

        Private Function NextAnswer(prompt As String) As String
            Console.Write(vbLf & prompt & " ")
            If Answers.Count = 0 Then
                Console.WriteLine("*Cancel*")
                Return Nothing
            End If
            Dim a = Answers.Dequeue()
            If a Is Nothing OrElse a.Trim().Equals("*CANCEL*", StringComparison.OrdinalIgnoreCase) Then
                Console.WriteLine("*Cancel*")
                Return Nothing
            End If
            Console.WriteLine(a)
            Return a
        End Function

        Private Function ModelEntities() As IEnumerable(Of Entity)
            Return _doc.Database.ModelSpaceInternal.EntityIds.Where(Function(i) Not i.IsErased).Select(Function(i) CType(i.Obj, Entity))
        End Function
        Private Function ByHandle(text As String) As DBObject
            Dim h As Long
            If Not Long.TryParse(text.Trim(), NumberStyles.HexNumber, CultureInfo.InvariantCulture, h) Then Return Nothing
            Dim id As ObjectId
            If _doc.Database.TryGetObjectId(New Handle(h), id) AndAlso Not id.IsErased Then Return id.Obj
            Return Nothing
        End Function
        ''' <summary>Status Error when nothing is selected, else OK with the set.</summary>
        Private Shared Function SelectionResult(ids As IEnumerable(Of ObjectId)) As PromptSelectionResult
            If Not ids.Any() Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
            Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
        End Function

        Public Function GetSelection() As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), Nothing)
        End Function
        Public Function GetSelection(filter As SelectionFilter) As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), filter)
        End Function
        Public Function GetSelection(options As PromptSelectionOptions) As PromptSelectionResult
            Return GetSelection(options, Nothing)
        End Function
        Public Function GetSelection(options As PromptSelectionOptions, filter As SelectionFilter) As PromptSelectionResult
            Dim a = NextAnswer(If(options.MessageForAdding, "Select objects:"))
            If a Is Nothing Then Return New PromptSelectionResult(PromptStatus.Cancel, Nothing)
            Dim ents As New List(Of Entity)
            If a.Trim().Equals("ALL", StringComparison.OrdinalIgnoreCase) Then
                ents.AddRange(ModelEntities())
            Else
                For Each part In a.Split({" "c, ","c, ";"c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                    Dim e = TryCast(ByHandle(part), Entity)
                    If e Is Nothing Then
                        Console.WriteLine("*Invalid selection* " & part)
                    ElseIf Not ents.Contains(e) Then
                        ents.Add(e)
                    End If
                Next
            End If
            If filter IsNot Nothing Then ents = ents.Where(Function(e) filter.Accepts(e)).ToList()
            If options.SingleOnly AndAlso ents.Count > 1 Then ents = ents.Take(1).ToList()
            Return SelectionResult(ents.Select(Function(e) e.ObjectId))
        End Function
        ''' <summary>Every entity of the drawing's model space that the filter keeps (no prompt).</summary>
        Public Function SelectAll() As PromptSelectionResult
            Return SelectAll(Nothing)
        End Function
        Public Function SelectAll(filter As SelectionFilter) As PromptSelectionResult
            Dim ents = ModelEntities().Where(Function(e) filter Is Nothing OrElse filter.Accepts(e)).ToList()
            Return SelectionResult(ents.Select(Function(e) e.ObjectId))
        End Function

        Public Function GetEntity(message As String) As PromptEntityResult
            Return GetEntity(New PromptEntityOptions(message))
        End Function
        Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
            Dim a = NextAnswer(options.Message)
            If a Is Nothing Then Return New PromptEntityResult(PromptStatus.Cancel, ObjectId.Null, Point3d.Origin)
            If a.Trim() = "" Then Return New PromptEntityResult(If(options.AllowNone, PromptStatus.None, PromptStatus.Error), ObjectId.Null, Point3d.Origin)
            Dim e = TryCast(ByHandle(a), Entity)
            ' An entity of a class the options do not allow gives Error at once; AutoCAD instead
            ' prints the reject message and prompts again.
            If e Is Nothing OrElse Not options.Allows(e) Then Return New PromptEntityResult(PromptStatus.Error, ObjectId.Null, Point3d.Origin)
            Dim b = e.Bounds
            ' PickedPoint is the centre of the entity's bounds, or the origin when the entity has
            ' no bounds, not a point picked on the object.
            Dim p = If(b.HasValue, New Point3d((b.Value.MinPoint.X + b.Value.MaxPoint.X) / 2, (b.Value.MinPoint.Y + b.Value.MaxPoint.Y) / 2, (b.Value.MinPoint.Z + b.Value.MaxPoint.Z) / 2), Point3d.Origin)
            Return New PromptEntityResult(PromptStatus.OK, e.ObjectId, p)
        End Function

        Public Function GetPoint(message As String) As PromptPointResult
            Return GetPoint(New PromptPointOptions(message))
        End Function
        Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
            Dim a = NextAnswer(options.Message)
            If a Is Nothing Then Return New PromptPointResult(PromptStatus.Cancel, Point3d.Origin, "")
            If a.Trim() = "" Then Return New PromptPointResult(PromptStatus.None, Point3d.Origin, "")
            Dim kw = options.Keywords.Match(a.Trim())
            If kw IsNot Nothing Then Return New PromptPointResult(PromptStatus.Keyword, Point3d.Origin, kw)
            ' A malformed number throws FormatException from Double.Parse, and a single value such
            ' as "3" throws on p(1), where AutoCAD would report an invalid point and prompt again.
            Dim p = a.Split(","c).Select(Function(s) Double.Parse(s.Trim(), CultureInfo.InvariantCulture)).ToArray()
            Return New PromptPointResult(PromptStatus.OK, New Point3d(p(0), p(1), If(p.Length > 2, p(2), 0)), "")
        End Function

        Public Function GetString(message As String) As PromptResult
            Return GetString(New PromptStringOptions(message))
        End Function
        Public Function GetString(options As PromptStringOptions) As PromptResult
            Dim a = NextAnswer(options.Message)
            If a Is Nothing Then Return New PromptResult(PromptStatus.Cancel, "")
            If a = "" AndAlso options.UseDefaultValue Then a = options.DefaultValue
            If Not options.AllowSpaces AndAlso a.Contains(" ") Then a = a.Substring(0, a.IndexOf(" "c))
            Return New PromptResult(PromptStatus.OK, a)
        End Function

        Public Property CurrentUserCoordinateSystem As Matrix3d
            Get
                Return _ucs
            End Get
            Set(value As Matrix3d)
                _ucs = value
            End Set
        End Property
        Public ReadOnly Property ActiveViewportId As ObjectId
            Get
                Return _doc.Database.ActiveViewportInternal.ObjectId
            End Get
        End Property
        Public Sub SetCurrentView(value As ViewTableRecord)
            _view = value
        End Sub
        Public Function GetCurrentView() As ViewTableRecord
            Return _view
        End Function
        ''' <summary>
        ''' Regen and the three update methods below do nothing here, since there is no display to
        ''' refresh.
        ''' </summary>
        Public Sub Regen()
        End Sub
        Public Sub UpdateScreen()
        End Sub
        Public Sub UpdateTiledViewportsFromDatabase()
        End Sub
        Public Sub UpdateTiledViewportsInDatabase()
        End Sub
    End Class

End Namespace
