' Test harness. The program runs in the test process on one UI thread, started as its own start starts it
' (My.MyApplication), so the default instances (Form1, Form2, Form3 ...) are the ones its code reaches.
' Modal boxes are answered from a queue: a string presses the button of that caption, or is typed into the
' box's text field (an input box, the file name of a file dialog) before its default button is pressed; an
' Action(Of Form) is run on one of the program's own dialogs. A box with no answer queued gets its default
' button, as a user pressing Enter. Every box's caption and text is kept in Boxes.
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module App

    Private ui As Thread
    Private main As Form
    Private ReadOnly answers As New Queue(Of Object)
    Private ReadOnly handled As New List(Of Form)
    Private ReadOnly shownAt As New Dictionary(Of Form, Date)
    Public ReadOnly Boxes As New List(Of String)
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ' The main window, started once for the whole run.
    Public ReadOnly Property F1 As ValleRio.Form1
        Get
            If ui Is Nothing Then Start()
            Return CType(main, ValleRio.Form1)
        End Get
    End Property

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        ui = New Thread(Sub()
                            Dim answerer As New System.Windows.Forms.Timer With {.Interval = 100}
                            AddHandler answerer.Tick, Sub()
                                                          If main Is Nothing AndAlso ValleRio.My.MyProject.Forms.Form1.Visible Then
                                                              main = ValleRio.My.MyProject.Forms.Form1
                                                              AddHandler main.Shown, Sub() ready.Set()
                                                          End If
                                                          AnswerBoxes()
                                                      End Sub
                            answerer.Start()
                            ValleRio.My.MyApplication.Main(New String() {})
                        End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ready.WaitOne(60000) Then Throw New TimeoutException("the main window did not come up")
        ' At the end of the run the program closes as when its window is closed, so that its forms are disposed
        ' before Mono finalizes what is left (a control finalized after its font crashes the process). The
        ' settings the tests changed are not saved.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                            ValleRio.My.MyProject.Application.SaveMySettingsOnExit = False
                                                            main.BeginInvoke(New Action(AddressOf Application.Exit))
                                                            ui.Join(10000)
                                                        End Sub
    End Sub

    Private Sub AnswerBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal OrElse handled.Contains(f) Then Continue For
            ' A file dialog takes a moment to settle before it takes a typed name.
            If Not shownAt.ContainsKey(f) Then shownAt(f) = Date.Now
            If f.GetType.Name = "DialogForm" AndAlso Date.Now < shownAt(f).AddMilliseconds(600) Then Continue For
            Dim own As Boolean = f.GetType.Assembly Is GetType(ValleRio.Form1).Assembly
            Dim answer As Object = If(answers.Count > 0, answers.Peek, Nothing)
            If own AndAlso Not TypeOf answer Is Action(Of Form) Then Continue For
            If Not own AndAlso TypeOf answer Is Action(Of Form) Then answer = Nothing Else If answer IsNot Nothing Then answers.Dequeue()
            handled.Add(f)
            ' Mono shows every file dialog in one reused window: once hidden, it may be answered again.
            AddHandler f.VisibleChanged, Sub()
                                             If f.Visible Then Return
                                             handled.Remove(f)
                                             shownAt.Remove(f)
                                         End Sub
            If own Then
                CType(answer, Action(Of Form))(f)
                Continue For
            End If
            Dim msg = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Boxes.Add(f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text))))
            Dim button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) answer IsNot Nothing AndAlso b.Text.Replace("&", "") = CStr(answer))
            If button Is Nothing AndAlso answer IsNot Nothing Then
                Dim field As Control = AllControls(f).FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                If field IsNot Nothing Then field.Text = CStr(answer)
            End If
            If button Is Nothing Then button = CType(f.AcceptButton, Button)
            If button Is Nothing Then f.Close() Else button.PerformClick()
        Next
    End Sub

    Public Function AllControls(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function

    ' Queues answers for the next boxes, in order.
    Public Sub Answer(ByVal ParamArray replies As Object())
        SyncLock answers
            For Each r In replies
                answers.Enqueue(r)
            Next
        End SyncLock
    End Sub

    ' Runs code on the UI thread and waits for it (boxes it opens are answered meanwhile).
    Public Function Run(Of T)(ByVal f As Func(Of T), Optional ByVal seconds As Integer = 120) As T
        Dim w = F1
        Dim r = w.BeginInvoke(f)
        If Not r.AsyncWaitHandle.WaitOne(seconds * 1000) Then Throw New TimeoutException("UI call still running; boxes: " & String.Join(" | ", Boxes))
        Return CType(w.EndInvoke(r), T)
    End Function

    Public Sub Run(ByVal a As Action, Optional ByVal seconds As Integer = 120)
        Run(Function()
                a()
                Return True
            End Function, seconds)
    End Sub

    ' Private members of the program, through reflection.
    Public Function GetField(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).GetValue(o)
    End Function

    Public Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).SetValue(o, value)
    End Sub

    Public Function CallPrivate(ByVal o As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(o, args)
    End Function

    ' A fresh folder for a test's files.
    Public Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath, "vallerio-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Starts the program as a user does, as its own process with the given HOME, on this display.
    Public Function Launch(ByVal home As String, ByVal ParamArray args As String()) As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Folder, "ValleRio.exe") & """ " & String.Join(" ", args)) With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    ' The id of the first window whose title matches the pattern, waiting up to the given time; "" if none.
    Public Function FindWindow(ByVal pattern As String, Optional ByVal seconds As Integer = 60) As String
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            Dim id = Shell("xdotool", "search --name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault
            If id IsNot Nothing Then Return id
            Thread.Sleep(250)
        Loop While DateTime.Now < until
        Return ""
    End Function

    ' Presses Enter in a window of another process.
    Public Sub PressEnter(ByVal windowId As String)
        Shell("xdotool", "windowfocus --sync " & windowId & " key Return")
    End Sub

    Private Function Shell(ByVal exe As String, ByVal args As String) As String
        Using p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim o = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return o
        End Using
    End Function

End Module
