' Stand-in for AutoCAD's Autodesk.AutoCAD.ApplicationServices and .Core namespaces (accoremgd/acmgd):
' the application, its documents (one drawing database, one editor, LISP symbols, locks each) and
' system variables. Stand-in additions (no AutoCAD counterpart), used by the host example and tests:
' DocumentCollection.Open(path) also works as a plain method, Document.PendingCommands holds the
' strings SendStringToExecute queued, and Editor.Answers (EditorInput.vb) answers the prompts.
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    Public NotInheritable Class Application
        Private Sub New()
        End Sub
        Private Shared ReadOnly _docs As New DocumentCollection()
        ''' <summary>
        ''' Only these four names are known, along with DWGNAME, DWGPREFIX and CLAYER, which are
        ''' worked out in GetSystemVariable. Any other system variable that AutoCAD has throws
        ''' eInvalidInput here unless SetSystemVariable stored it first.
        ''' </summary>
        Private Shared ReadOnly _sysvars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"PICKSTYLE", CShort(1)}, {"CMDECHO", CShort(1)}, {"FILEDIA", CShort(1)}, {"OSMODE", CShort(0)}}

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return _docs
            End Get
        End Property
        ''' <summary>
        ''' Stores any name with any value and checks neither. AutoCAD refuses a name it does not
        ''' know and a value of the wrong type.
        ''' </summary>
        Public Shared Sub SetSystemVariable(name As String, value As Object)
            _sysvars(name) = value
        End Sub
        Public Shared Function GetSystemVariable(name As String) As Object
            Dim doc = _docs.MdiActiveDocument
            Select Case name.ToUpperInvariant()
                Case "DWGNAME" : Return If(doc Is Nothing, "", Path.GetFileName(doc.Name))
                Case "DWGPREFIX" : Return If(doc Is Nothing, "", Path.GetDirectoryName(doc.Name) & Path.DirectorySeparatorChar)
                Case "CLAYER" : Return If(doc Is Nothing, "0", doc.Database.CurrentLayerName)
            End Select
            Dim v As Object = Nothing
            If _sysvars.TryGetValue(name, v) Then Return v
            Throw New Runtime.Exception(ErrorStatus.InvalidInput)
        End Function
        ''' <summary>
        ''' Writes the message to the console instead of showing AutoCAD's alert box, so nothing
        ''' waits for a click.
        ''' </summary>
        Public Shared Sub ShowAlertDialog(message As String)
            Console.WriteLine(message)
        End Sub
        Friend Shared ReadOnly Property WorkingDatabaseInternal As Database
            Get
                Dim d = _docs.MdiActiveDocument
                Return If(d Is Nothing, Nothing, d.Database)
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class Application
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return Core.Application.DocumentManager
            End Get
        End Property
        Public Shared Sub SetSystemVariable(name As String, value As Object)
            Core.Application.SetSystemVariable(name, value)
        End Sub
        Public Shared Function GetSystemVariable(name As String) As Object
            Return Core.Application.GetSystemVariable(name)
        End Function
        Public Shared Sub ShowAlertDialog(message As String)
            Core.Application.ShowAlertDialog(message)
        End Sub
        Public Shared Function ShowModalDialog(formToShow As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
            Return formToShow.ShowDialog()
        End Function
        Public Shared Sub ShowModelessDialog(formToShow As System.Windows.Forms.Form)
            formToShow.Show()
        End Sub
    End Class

    Public Enum DocumentLockMode
        NotLocked = 0
        AutoWrite = 1
        ProtectedAutoWrite = 2
        Read = 4
        [Write] = 8
        ExclusiveWrite = 16
    End Enum

    ''' <summary>The lock LockDocument gives; Dispose releases it. Locks nest.</summary>
    Public NotInheritable Class DocumentLock
        Inherits DisposableWrapper
        Private ReadOnly _doc As Document
        Friend Sub New(doc As Document)
            _doc = doc
            _doc.LockCount += 1
        End Sub
        Protected Overrides Sub DeleteUnmanagedObject()
            _doc.LockCount -= 1
        End Sub
    End Class

    Public NotInheritable Class Document
        Private ReadOnly _db As Database
        Private ReadOnly _ed As Editor
        Private ReadOnly _lisp As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend LockCount As Integer
        ''' <summary>Stand-in addition: the command strings SendStringToExecute queued, for the host to run after the current command.</summary>
        Public ReadOnly PendingCommands As New Queue(Of String)
        Private ReadOnly _name As String

        Friend Sub New(db As Database, name As String)
            _db = db
            _name = name
            _ed = New Editor(Me)
        End Sub
        Public ReadOnly Property Database As Database
            Get
                Return _db
            End Get
        End Property
        Public ReadOnly Property Editor As Editor
            Get
                Return _ed
            End Get
        End Property
        ''' <summary>The drawing's full file name ("Drawing1.dwg" for a new one).</summary>
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property TransactionManager As DatabaseServices.TransactionManager
            Get
                Return _db.TransactionManager
            End Get
        End Property
        Public ReadOnly Property IsActive As Boolean
            Get
                Return Core.Application.DocumentManager.MdiActiveDocument Is Me
            End Get
        End Property
        ''' <summary>
        ''' False even for a drawing opened for read only, because Open ignores forReadOnly.
        ''' </summary>
        Public ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property LockMode As DocumentLockMode
            Get
                Return If(LockCount > 0, DocumentLockMode.Write, DocumentLockMode.NotLocked)
            End Get
        End Property
        Public ReadOnly Property UserData As New Hashtable()
        ''' <summary>
        ''' Always empty, even while a command runs, whereas AutoCAD gives the name of the active
        ''' command.
        ''' </summary>
        Public ReadOnly Property CommandInProgress As String
            Get
                Return ""
            End Get
        End Property
        Public Function LockDocument() As DocumentLock
            Return New DocumentLock(Me)
        End Function
        ''' <summary>
        ''' The mode and command names are ignored, so every lock counts the same and LockMode
        ''' reports Write for it, whereas AutoCAD grants the mode asked for.
        ''' </summary>
        Public Function LockDocument(lockMode As DocumentLockMode, globalCommandName As String, localCommandName As String, promptIfFails As Boolean) As DocumentLock
            Return New DocumentLock(Me)
        End Function
        ''' <summary>The value of an AutoLISP variable of this document, or Nothing (nil).</summary>
        Public Function GetLispSymbol(name As String) As Object
            Dim v As Object = Nothing
            _lisp.TryGetValue(name, v)
            Return v
        End Function
        Public Sub SetLispSymbol(name As String, value As Object)
            If value Is Nothing Then _lisp.Remove(name) Else _lisp(name) = value
        End Sub
        ''' <summary>Queues the string; AutoCAD runs it when the current command ends (the host example does the same).</summary>
        Public Sub SendStringToExecute(command As String, activate As Boolean, wrapUpInactiveDoc As Boolean, echoCommand As Boolean)
            PendingCommands.Enqueue(command)
        End Sub
        Public Sub CloseAndDiscard()
            Core.Application.DocumentManager.Remove(Me)
        End Sub
    End Class

    Public NotInheritable Class DocumentCollection
        Implements IEnumerable
        Private ReadOnly _docs As New List(Of Document)
        Private _active As Document
        Private _newDrawingCount As Integer
        Friend Sub New()
        End Sub
        Public Property MdiActiveDocument As Document
            Get
                Return _active
            End Get
            Set(value As Document)
                _active = value
            End Set
        End Property
        Public ReadOnly Property CurrentDocument As Document
            Get
                Return _active
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _docs.Count
            End Get
        End Property
        Public ReadOnly Property IsApplicationContext As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>Opens a drawing file (the stand-in's text format) and makes it the active document.</summary>
        Public Function Open(fileName As String) As Document
            Return Open(fileName, False, Nothing)
        End Function
        Public Function Open(fileName As String, forReadOnly As Boolean) As Document
            Return Open(fileName, forReadOnly, Nothing)
        End Function
        Public Function Open(fileName As String, forReadOnly As Boolean, password As String) As Document
            Dim db As New Database(False, False)
            db.ReadDwgFile(fileName, FileShare.ReadWrite, False, password)
            Dim doc As New Document(db, db.Filename)
            _docs.Add(doc)
            _active = doc
            Return doc
        End Function
        ''' <summary>A new empty drawing, made the active document.</summary>
        Public Function Add(templateFileName As String) As Document
            ' The template name is ignored, so each new drawing is an empty database rather than
            ' one built from the template as in AutoCAD.
            _newDrawingCount += 1
            Dim doc As New Document(New Database(True, False), Path.GetFullPath("Drawing" & _newDrawingCount & ".dwg"))
            _docs.Add(doc)
            _active = doc
            Return doc
        End Function
        Friend Sub Remove(doc As Document)
            _docs.Remove(doc)
            If _active Is doc Then _active = If(_docs.Count = 0, Nothing, _docs(_docs.Count - 1))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _docs.ToList().GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Autodesk.AutoCAD.DatabaseServices
    Public NotInheritable Class HostApplicationServices
        Private Sub New()
        End Sub
        ''' <summary>
        ''' The setter ignores its value, and reading always gives the active document's database,
        ''' or Nothing when there is no document. AutoCAD lets code switch the working database.
        ''' </summary>
        Public Shared Property WorkingDatabase As Database
            Get
                Return ApplicationServices.Core.Application.WorkingDatabaseInternal
            End Get
            Set(value As Database)
            End Set
        End Property
    End Class
End Namespace
