' The host example (stands in for AutoCAD running a plug-in): opens the drawing, loads the plug-in
' assemblies, runs the commands named on the command line as AutoCAD does (for an instance method,
' a new instance of the declaring class, then the method), then the commands
' those queued with SendStringToExecute, and saves the drawing.
' Answers file, one answer per line (blank lines and lines starting with # are skipped):
'   (setq name "value")   sets a LISP variable of the document before the commands run
'   msgbox: ... / window: ...   answers a message box / form (AcadStandIn.ScreenUser)
'   <enter>               an empty answer (Enter);  *CANCEL*  Esc
'   anything else         the next Editor prompt's answer (Editor.Answers): handles, x,y,z, text...
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

Public Module Program
    Private ReadOnly Commands As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)

    <STAThread>
    Public Function Main(args As String()) As Integer
        If args.Length < 3 Then
            Console.WriteLine("usage: mono Host.exe drawing.dwg Plugin.dll[;Other.dll] answers.txt CMD1 CMD2 ...")
            Return 2
        End If
        Dim doc = Core.Application.DocumentManager.Open(args(0))
        For Each dll In args(1).Split(";"c).Where(Function(x) x <> "")
            Register(Assembly.LoadFrom(Path.GetFullPath(dll)))
        Next
        ReadAnswers(doc, args(2))
        AcadStandIn.ScreenUser.Start()
        Dim failed = False
        For Each cmd In args.Skip(3)
            failed = failed Or Not Run(doc, cmd)
            While doc.PendingCommands.Count > 0
                For Each queued In doc.PendingCommands.Dequeue().Split({" "c, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
                    failed = failed Or Not Run(doc, queued)
                Next
            End While
        Next
        AcadStandIn.ScreenUser.Stop()
        doc.Database.SaveAs(doc.Name, True, DwgVersion.Current, doc.Database.SecurityParameters)
        Console.WriteLine(vbLf & "Saved " & doc.Name)
        Return If(failed, 1, 0)
    End Function

    Private Sub Register(asm As Assembly)
        Dim types As Type()
        Try
            types = asm.GetTypes()
        Catch ex As ReflectionTypeLoadException
            types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
        End Try
        For Each t In types
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                For Each a In m.GetCustomAttributes(GetType(CommandMethodAttribute), False).Cast(Of CommandMethodAttribute)()
                    If Commands.ContainsKey(a.GlobalName) Then
                        Console.WriteLine("Command " & a.GlobalName & " of " & t.FullName & " not registered: " & Commands(a.GlobalName).DeclaringType.FullName & " has it.")
                    Else
                        Commands(a.GlobalName) = m
                    End If
                Next
            Next
        Next
    End Sub

    Private Sub ReadAnswers(doc As Document, file As String)
        For Each raw In IO.File.ReadAllLines(file)
            Dim line = raw.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue For
            Dim m = Regex.Match(line, "^\(setq\s+(\S+)\s+""(.*)""\)$", RegexOptions.IgnoreCase)
            If m.Success Then
                doc.SetLispSymbol(m.Groups(1).Value, m.Groups(2).Value)
            ElseIf line.StartsWith("msgbox:", StringComparison.OrdinalIgnoreCase) OrElse line.StartsWith("window:", StringComparison.OrdinalIgnoreCase) Then
                AcadStandIn.ScreenUser.Answers.Enqueue(line)
            ElseIf line.Equals("<enter>", StringComparison.OrdinalIgnoreCase) Then
                doc.Editor.Answers.Enqueue("")
            Else
                doc.Editor.Answers.Enqueue(line)
            End If
        Next
    End Sub

    Private Function Run(doc As Document, name As String) As Boolean
        Console.WriteLine(vbLf & "Command: " & name)
        Dim m As MethodInfo = Nothing
        If Not Commands.TryGetValue(name.Trim(), m) Then
            Console.WriteLine("Unknown command """ & name & """.")
            Return True
        End If
        Try
            Dim target As Object = If(m.IsStatic, Nothing, Activator.CreateInstance(m.DeclaringType, True))
            m.Invoke(target, Nothing)
            CloseLeftWindows()
            Return True
        Catch ex As TargetInvocationException
            Console.WriteLine("Unhandled exception in " & name & ": " & ex.InnerException.ToString())
            Return False
        End Try
    End Function

    ''' <summary>Lets modeless windows a command left open take their answers, then closes them.</summary>
    Private Sub CloseLeftWindows()
        Dim until = DateTime.Now.AddSeconds(2)
        While System.Windows.Forms.Application.OpenForms.Count > 0 AndAlso (DateTime.Now < until OrElse AcadStandIn.ScreenUser.Answers.Count > 0 AndAlso DateTime.Now < until.AddSeconds(8))
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            Console.WriteLine("[window] " & f.Name & " left open: closed")
            f.Close()
        Next
    End Sub
End Module
