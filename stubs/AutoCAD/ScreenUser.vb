' Stand-in for the person at AutoCAD's screen (no AutoCAD counterpart; used by the host example and
' tests): answers the windows the code opens (message boxes and forms) from a queue, and notes what
' each message box said. Editor prompts are answered by Editor.Answers (EditorInput.vb).
' Answer lines:
'   msgbox: Yes                 presses that button of the next message box (any other message box
'                               is answered with its default button: OK, Yes, ...)
'   window: [FormName:] txtCodigo=M1; RdSup=True; CbTabelas=domus; click=BtnOk
'                               sets controls of the topmost form (found by name; TextBox/ComboBox
'                               text or item, CheckBox/RadioButton checked, NumericUpDown value,
'                               or a public field/property of the form), then clicks a button or,
'                               with close=OK|Cancel, closes it with that result.
' A modal form with no window answer queued is closed with Cancel after a short wait.
Imports System.Reflection
Imports System.Windows.Forms

Namespace AcadStandIn

    Public NotInheritable Class ScreenUser
        Private Sub New()
        End Sub
        ''' <summary>Answers for coming windows, in order ("msgbox: ..." or "window: ...").</summary>
        Public Shared ReadOnly Answers As New Queue(Of String)
        ''' <summary>What was seen: "msgbox: caption: text" and "window: FormName" lines.</summary>
        Public Shared ReadOnly Seen As New List(Of String)
        ''' <summary>Milliseconds a modal form waits for an answer before it is cancelled.</summary>
        Public Shared Property Patience As Integer = 1500
        Private Shared _timer As Timer
        Private Shared ReadOnly _since As New Dictionary(Of Form, DateTime)
        Private Shared _busy As Boolean

        ''' <summary>Starts answering on the calling (UI) thread's message loops, modal loops included.</summary>
        Public Shared Sub Start()
            If _timer IsNot Nothing Then Return
            _timer = New Timer With {.Interval = 50}
            AddHandler _timer.Tick, AddressOf Tick
            _timer.Start()
        End Sub
        Public Shared Sub [Stop]()
            If _timer Is Nothing Then Return
            _timer.Stop()
            _timer.Dispose()
            _timer = Nothing
        End Sub

        Private Shared Function MessageText(f As Form) As String
            Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi IsNot Nothing Then Return CStr(fi.GetValue(f))
            Return String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text))
        End Function

        Private Shared Sub Tick(sender As Object, e As EventArgs)
            If _busy Then Return
            _busy = True
            Try
                Dim forms = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso Not f.IsDisposed).ToList()
                If forms.Count = 0 Then Return
                Dim top = forms(forms.Count - 1)
                If top.GetType().Name = "MessageBoxForm" Then
                    Dim text = MessageText(top)
                    Seen.Add("msgbox: " & top.Text & ": " & text)
                    Console.WriteLine("[msgbox] " & top.Text & ": " & text)
                    Dim wanted As String = Nothing
                    If Answers.Count > 0 AndAlso Answers.Peek().TrimStart().StartsWith("msgbox:", StringComparison.OrdinalIgnoreCase) Then
                        wanted = Answers.Dequeue().Trim().Substring(7).Trim()
                    End If
                    Dim buttons = AllControls(top).OfType(Of Button)().ToList()
                    Dim b = buttons.FirstOrDefault(Function(x) wanted IsNot Nothing AndAlso String.Equals(x.Text.Replace("&", ""), wanted, StringComparison.OrdinalIgnoreCase))
                    If b Is Nothing Then b = TryCast(top.AcceptButton, Button)
                    If b Is Nothing Then b = buttons.FirstOrDefault()
                    Console.WriteLine("[msgbox] -> " & If(b Is Nothing, "close", b.Text))
                    If b IsNot Nothing Then b.PerformClick() Else top.Close()
                    Return
                End If
                If Answers.Count > 0 AndAlso Answers.Peek().TrimStart().StartsWith("window:", StringComparison.OrdinalIgnoreCase) Then
                    Dim line = Answers.Peek().Trim().Substring(7).Trim()
                    Dim m = Text.RegularExpressions.Regex.Match(line, "^(\w+):\s*")
                    If m.Success Then
                        If Not String.Equals(m.Groups(1).Value, top.Name, StringComparison.OrdinalIgnoreCase) Then Return
                        line = line.Substring(m.Length)
                    End If
                    Dim parts = line.Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()
                    Answers.Dequeue()
                    Seen.Add("window: " & top.Name)
                    Console.WriteLine("[window] " & top.Name & ": " & line)
                    _since.Remove(top)
                    For Each p In parts
                        Apply(top, p)
                    Next
                    Return
                End If
                If top.Modal Then
                    If Not _since.ContainsKey(top) Then _since(top) = DateTime.Now : Return
                    If (DateTime.Now - _since(top)).TotalMilliseconds >= Patience Then
                        _since.Remove(top)
                        Seen.Add("window: " & top.Name & " (no answer: cancelled)")
                        Console.WriteLine("[window] " & top.Name & ": no answer, cancelled")
                        top.DialogResult = DialogResult.Cancel
                    End If
                End If
            Catch ex As Exception
                Console.WriteLine("[screen] " & ex.Message)
            Finally
                _busy = False
            End Try
        End Sub

        Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
            Dim l As New List(Of Control)
            For Each x As Control In c.Controls
                l.Add(x)
                l.AddRange(AllControls(x))
            Next
            Return l
        End Function

        Private Shared Sub Apply(f As Form, item As String)
            Dim eq = item.IndexOf("="c)
            If eq < 0 Then Return
            Dim name = item.Substring(0, eq).Trim(), value = item.Substring(eq + 1).Trim()
            Select Case name.ToLowerInvariant()
                Case "click"
                    Dim b = TryCast(f.Controls.Find(value, True).FirstOrDefault(), Button)
                    If b Is Nothing Then Throw New ArgumentException("no button " & value & " in " & f.Name)
                    ' Clicked after this tick: a window the click opens is answered by the ticks of its
                    ' own modal loop (Mono fires no tick of a timer while its tick runs).
                    f.BeginInvoke(New MethodInvoker(Sub()
                                                        Try
                                                            b.PerformClick()
                                                        Catch ex As Exception
                                                            Console.WriteLine("[screen] " & ex.Message)
                                                        End Try
                                                    End Sub))
                    Return
                Case "close"
                    f.DialogResult = CType([Enum].Parse(GetType(DialogResult), value, True), DialogResult)
                    If Not f.Modal Then f.Close()
                    Return
            End Select
            Dim c = f.Controls.Find(name, True).FirstOrDefault()
            If c Is Nothing Then
                ' a field or property of the form: a control it holds, or a value to set
                Const all As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
                Dim fi = f.GetType().GetField(name, all)
                Dim pi = f.GetType().GetProperty(name, all)
                Dim member As Object = If(fi IsNot Nothing, fi.GetValue(f), If(pi IsNot Nothing, pi.GetValue(f), Nothing))
                c = TryCast(member, Control)
                If c Is Nothing Then
                    If fi IsNot Nothing Then fi.SetValue(f, Convert.ChangeType(value, fi.FieldType)) : Return
                    If pi IsNot Nothing AndAlso pi.CanWrite Then pi.SetValue(f, Convert.ChangeType(value, pi.PropertyType)) : Return
                    Throw New ArgumentException("no control " & name & " in " & f.Name)
                End If
            End If
            Select Case True
                Case TypeOf c Is ComboBox
                    Dim cb = CType(c, ComboBox)
                    Dim i = -1
                    For k = 0 To cb.Items.Count - 1
                        If String.Equals(cb.GetItemText(cb.Items(k)), value, StringComparison.OrdinalIgnoreCase) Then i = k : Exit For
                    Next
                    If i >= 0 Then
                        cb.SelectedIndex = i
                    ElseIf cb.DropDownStyle = ComboBoxStyle.DropDownList Then
                        Throw New ArgumentException("no item " & value & " in " & name)
                    Else
                        cb.Text = value
                    End If
                Case TypeOf c Is CheckBox
                    CType(c, CheckBox).Checked = CBool(value)
                Case TypeOf c Is RadioButton
                    CType(c, RadioButton).Checked = CBool(value)
                Case TypeOf c Is NumericUpDown
                    CType(c, NumericUpDown).Value = CDec(Val(value))
                Case Else
                    c.Text = value
            End Select
        End Sub
    End Class

End Namespace
