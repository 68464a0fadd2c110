' Controller tests (J23-J28): Form3 against the Grbl device stand-in (stubs/GrblDevice), which serve starts
' behind socat as /dev/ttyUSB0 for this class and which logs every line it receives.
Imports System.Threading

Public Class GrblStandIn
    Implements IDisposable

    Public ReadOnly Log As String = Path.Combine(TempDir(), "device.log")
    Private ReadOnly serve As Process

    Public Sub New()
        File.WriteAllText(Log, "")
        serve = Process.Start(New ProcessStartInfo(Path.Combine(Folder, "../../../../stubs/GrblDevice/serve"), Log & " 20") With {.UseShellExecute = False})
        Dim until = DateTime.Now.AddSeconds(120)
        Do Until File.Exists("/dev/ttyUSB0") OrElse DateTime.Now > until
            Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", serve.Id.ToString).WaitForExit()
        serve.WaitForExit(5000)
    End Sub

End Class

Public Class ControllerTests
    Implements IClassFixture(Of GrblStandIn)

    Private ReadOnly device As GrblStandIn
    Private mark As Integer

    Public Sub New(ByVal d As GrblStandIn)
        device = d
    End Sub

    Private Shared ReadOnly Property F3 As ValleRio.Form3
        Get
            Return ValleRio.My.MyProject.Forms.Form3
        End Get
    End Property

    ' The lines the device received since the last call (each "line<TAB>bytes not yet acknowledged").
    Private Function Received() As List(Of String)
        Dim all As New List(Of String)
        Using r As New StreamReader(New FileStream(device.Log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Do While r.Peek >= 0
                all.Add(r.ReadLine)
            Loop
        End Using
        Dim fresh = all.Skip(mark).ToList
        mark = all.Count
        Return fresh
    End Function

    Private Function Sent() As List(Of String)
        Return Received.Select(Function(l) l.Split(vbTab(0))(0)).ToList
    End Function

    Private Shared Sub WaitFor(ByVal what As String, ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do Until Run(cond)
            If DateTime.Now > until Then Throw New TimeoutException(what & "; messages: " & Run(Function() F3.MessageTB.Text))
            Thread.Sleep(50)
        Loop
    End Sub

    ' Opens the controller through Control Laser, as a user does, with the stand-in's port saved, and
    ' waits until it is connected and ready.
    Private Sub Open(Optional ByVal lines As List(Of String) = Nothing)
        Run(Sub()
                ValleRio.My.Settings.port = "/dev/ttyUSB0"
                ValleRio.My.Settings.baud = "115200"
                ValleRio.My.Settings.lcautoconnect = True
                F1.VectorMode = False
                F1.SketchMode = False
                SetField(F1, "AdjustedImage", Nothing)
                SetField(F1, "TraceMode", False)
                F1.FileLines = lines
                F1.LinesGenerated = lines IsNot Nothing
            End Sub)
        OpenVia(F1.ControlLaserToolStripMenuItem)
    End Sub

    Private Sub OpenVia(ByVal item As ToolStripMenuItem)
        Received()
        Run(Sub() item.PerformClick())
        WaitFor("connected", Function() F3.SendGCode.Enabled AndAlso F3.MessageTB.Text.Contains("Ready") AndAlso Not CBool(GetField(F3, "GetDir")) AndAlso F3.XPos.Text <> "X: -0.00")
    End Sub

    Private Shared Sub Close()
        Run(Sub() F3.Close())
    End Sub

    Private Shared Sub Press(ByVal handler As String, ByVal control As Control, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Run(Sub() CallPrivate(F3, handler, control, New MouseEventArgs(button, 1, 1, 1, 0)))
    End Sub

    ' J23: Control Laser opens Form3, hides Form1, connects to the saved port at 115200, shows the Grbl
    ' banner and the positions from the status reports; closing gives the main window back.
    <Fact>
    Public Sub ControlLaserOpensAndConnects()
        Open()
        Try
            Assert.True(Run(Function() F3.Visible AndAlso Not F1.Visible AndAlso Not F1.Enabled))
            Assert.Equal("/dev/ttyUSB0", Run(Function() F3.PortCB.Text))
            Assert.Equal(115200, Run(Function() F3.SerialPort.BaudRate))
            Dim msg = Run(Function() F3.MessageTB.Text)
            Assert.Contains("Connected /dev/ttyUSB0 115200", msg)
            Assert.Contains("Grbl 1.1f Ready", msg)
            Assert.Equal("X:    0.0", Run(Function() F3.XPos.Text))
            Assert.Contains("$$", Sent)
        Finally
            Close()
        End Try
        Assert.True(Run(Function() F1.Visible AndAlso F1.Enabled))
    End Sub

End Class
