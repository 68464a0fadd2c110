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

    ' The lines the device received since the last call (each "line<TAB>bytes not yet acknowledged"), once
    ' the log has stopped growing.
    Private Function Received() As List(Of String)
        Dim all As New List(Of String), count = -1
        Do Until all.Count = count
            count = all.Count
            Thread.Sleep(200)
            Using r As New StreamReader(New FileStream(device.Log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                all = r.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).ToList
            End Using
        Loop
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
        Run(Sub()
                ValleRio.My.Settings.port = "/dev/ttyUSB0"
                ValleRio.My.Settings.baud = "115200"
                ValleRio.My.Settings.lcautoconnect = True
                item.PerformClick()
            End Sub)
        WaitFor("connected", Function() F3.SendGCode.Enabled AndAlso F3.MessageTB.Text.Contains("Ready") AndAlso Not CBool(GetField(F3, "ReadingSettings")) AndAlso F3.XPos.Text <> "X: -0.00")
        Assert.Contains("$$", Sent)
    End Sub

    ' Closes the controller as its close box does; no exception was reported on the way.
    Private Shared Sub Close()
        Run(Sub() F3.Close())
        Thread.Sleep(300)
        Assert.DoesNotContain(Boxes, Function(b) b.StartsWith("Please report"))
    End Sub

    Private Shared Sub Press(ByVal handler As String, ByVal control As Object, Optional ByVal button As MouseButtons = MouseButtons.Left)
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
        Finally
            Close()
        End Try
        Assert.True(Run(Function() F1.Visible AndAlso F1.Enabled))
    End Sub

    ' J24: jog, set origin, home, laser on/off/pulse and unlock send their commands, and the positions
    ' follow the device's status reports.
    <Fact>
    Public Sub JogHomeOriginLaserAndUnlock()
        Open()
        Try
            Dim fr2 = Run(Function() F1.FeedRate2), fr = Run(Function() F1.FeedRate)
            Dim pw = Run(Function() F1.LaserPower), pulse = Run(Function() (F1.PulseTime / 1000).ToString)
            Run(Sub()
                    F3.JogRapidFeedToolStripMenuItem.Checked = False
                    F3.Button3.PerformClick() ' 5 mm steps
                    F3.RightJogButton.PerformClick()
                End Sub)
            WaitFor("X 5", Function() F3.XPos.Text = "X:    5.0")
            Run(Sub() F3.UpJogButton.PerformClick())
            WaitFor("Y 5", Function() F3.YPos.Text = "Y:    5.0")
            Press("HomeButton_MouseDown", F3.HomeButton, MouseButtons.Right)
            WaitFor("origin", Function() F3.XPos.Text = "X:    0.0" AndAlso F3.YPos.Text = "Y:    0.0")
            Run(Sub() F3.LeftDownJogButton.PerformClick())
            WaitFor("-5,-5", Function() F3.XPos.Text = "X:   -5.0" AndAlso F3.YPos.Text = "Y:   -5.0")
            Press("HomeButton_MouseDown", F3.HomeButton)
            WaitFor("home", Function() F3.XPos.Text = "X:    0.0" AndAlso F3.YPos.Text = "Y:    0.0")
            Run(Sub() F3.LaserOnButton.PerformClick())
            Run(Sub() F3.LaserOffButton.PerformClick())
            Run(Sub() F3.LaserPulseButton.PerformClick())
            WaitFor("pulse", Function() CInt(GetField(F3, "mode")) = 0 AndAlso F3.MessageTB.Text.Contains("Laser Pulse"))
            Assert.Equal({"G91G00X5F" & fr2, "G91G00Y5F" & fr2, "G92X0Y0", "G91G00X-5Y-5F" & fr2, "G90G00X0Y0 F" & fr2,
                          "G01 F" & fr, "M03 S" & pw, "M03 S0", "M05", "G01 F" & fr, "M03 S" & pw, "G04 P" & pulse, "M03 S0", "M05"}, Sent)
            ' A move stopped by the e-stop leaves the device in alarm: Unlock shows, the laser buttons do
            ' nothing until it sends $X, and then jogs move again.
            Run(Sub()
                    F3.RightJogButton.PerformClick()
                    CallPrivate(F3, "EMOButton_MouseDown", F3.EMOButton, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                End Sub)
            WaitFor("alarm", Function() F3.Button1.Visible)
            Run(Sub() F3.LaserOnButton.PerformClick())
            Run(Sub() F3.Button1.PerformClick())
            WaitFor("unlocked", Function() CInt(GetField(F3, "mode")) = 0)
            Run(Sub() F3.RightJogButton.PerformClick())
            WaitFor("X 5 after unlock", Function() F3.XPos.Text = "X:    5.0")
            Assert.Equal({"G91G00X5F" & fr2, "0x18", "$$", "$X", "G91G00X5F" & fr2}, Sent)
            Assert.False(Run(Function() F3.Button1.Visible))
        Finally
            Close()
        End Try
    End Sub

    ' A DXF of LINE entities: a zigzag of the given number of 2 mm steps.
    Private Shared Function ZigzagDxf(ByVal count As Integer) As String
        Dim f = Path.Combine(TempDir(), "zigzag.dxf"), d As New List(Of String) From {"0", "SECTION", "2", "ENTITIES"}
        For i = 0 To count - 1
            d.AddRange({"0", "LINE", "8", "0", "10", (2 * i).ToString, "20", (10 * (i Mod 2)).ToString, "11", (2 * i + 2).ToString, "21", (10 * ((i + 1) Mod 2)).ToString})
        Next
        d.AddRange({"0", "ENDSEC", "0", "EOF"})
        File.WriteAllLines(f, d)
        Return f
    End Function

    ' J25: the lines generated from a DXF are sent to "Complete"; the send pauses and resumes, stops, and
    ' is aborted by the e-stop; an override button changes the rate the device reports.
    <Fact>
    Public Sub SendDxfPauseResumeStopAndEStop()
        Run(Sub()
                SetField(F1, "VectorFileName", ZigzagDxf(30)) ' as picked in Open (right-click), so no file dialog
                F1.ImportDXFToolStripMenuItem.PerformClick()
            End Sub)
        Received()
        OpenVia(F1.ControlLaserToolStripMenuItem)
        Try
            Dim total = CInt(Run(Function() GetField(F3, "LinesTotal")))
            Assert.True(total > 30, "lines: " & total)
            Run(Sub() F3.SendGCode.PerformClick())
            WaitFor("some sent", Function() CInt(GetField(F3, "LinesOK")) > 3)
            Run(Sub() F3.SendGCode.PerformClick())
            Assert.Contains("Sending Paused", Run(Function() F3.MessageTB.Text))
            WaitFor("idle", Function() CInt(GetField(F3, "mode")) = 0)
            Answer("Yes")
            Run(Sub() F3.SendGCode.PerformClick())
            Run(Sub() F3.Button11.PerformClick()) ' feed +10%
            WaitFor("complete", Function() F3.MessageTB.Text.Contains("Complete (" & total & " lines"))
            Assert.Contains(Boxes, Function(b) b.StartsWith("G-Code Resume"))
            WaitFor("feed 110%", Function() F3.FROLabel.Text = "Feed Rate: 110%")
            Dim lines = Sent()
            Assert.Contains("0x91", lines)
            ' every line, the pause's laser-off pair, the resume's "M03 S0","G90" and the line before the pause again
            Assert.Equal(total + 5, lines.Count - 1)
            Assert.Contains("M03 S0|M05|M03 S0|G90|", String.Join("|", lines))
            Assert.Equal(Run(Function() CType(GetField(F3, "SendLines"), List(Of String)).Last), lines.Last)

            Run(Sub() F3.SendGCode.PerformClick())
            WaitFor("some sent", Function() CInt(GetField(F3, "LinesOK")) > 3)
            Run(Sub() F3.StopSendButton.PerformClick())
            Assert.Contains("Sending Stopped", Run(Function() F3.MessageTB.Text))
            WaitFor("idle", Function() CInt(GetField(F3, "mode")) = 0)
            lines = Sent()
            Assert.Equal({"M03 S0", "M05", "G90G00X" & Run(Function() F3.framecenterx.ToString) & "Y" & Run(Function() F3.framecentery.ToString), "G92X0Y0"}, lines.Skip(lines.Count - 4))

            Run(Sub() F3.SendGCode.PerformClick())
            WaitFor("some sent", Function() CInt(GetField(F3, "LinesOK")) > 3)
            Press("EMOButton_MouseDown", F3.EMOButton)
            Assert.Contains("Sending Aborted", Run(Function() F3.MessageTB.Text))
            Assert.Contains("0x18", Sent)
            WaitFor("alarm", Function() F3.Button1.Visible)
        Finally
            Close()
        End Try
    End Sub

    ' J26: the settings the device reports for $$ after a reset tick the menus; Display Grbl Parameters
    ' lists them annotated; the rotary axis (Form6) sends its steps line, and unticking it the original.
    <Fact>
    Public Sub MachineSettingsAndRotaryAxis()
        Open()
        Try
            Dim settings = {"$1=255", "$3=5", "$22=1", "$32=0", "$120=500.000"}
            For Each l In settings
                Run(Sub()
                        F3.UserSendTB.Text = l
                        CallPrivate(F3, "UserSendTB_KeyDown", F3.UserSendTB, New KeyEventArgs(Keys.Return))
                    End Sub)
            Next
            Assert.Equal(settings, Sent)
            Press("EMOButton_MouseDown", F3.EMOButton) ' a reset: the banner asks for $$ again
            WaitFor("parsed", Function() F3.HomeSwitchesToolStripMenuItem.Checked AndAlso Not CBool(GetField(F3, "ReadingSettings")))
            Assert.Equal({True, True, False, True, False, True, True}, Run(Function() New Boolean() {F3.HoldPositionToolStripMenuItem.Checked, F3.SwapXAxisDirectionToolStripMenuItem.Checked,
                F3.SwapYAxisDirectionToolStripMenuItem.Checked, F3.SwapZAxisDirectionToolStripMenuItem.Checked, F3.LaserModeToolStripMenuItem.Checked,
                F3.ReducedAccelerationToolStripMenuItem.Checked, F3.SleepToolStripMenuItem.Enabled}))
            Run(Sub() F3.DisplayGrblParametersToolStripMenuItem.PerformClick())
            WaitFor("listed", Function() F3.MessageTB.Text.Contains("$132=200.000 Z Max travel, mm (200)"))
            Assert.Contains("$3=5 Direction port invert, mask (0)", Run(Function() F3.MessageTB.Text))

            Run(Sub()
                    ValleRio.My.Settings.rotarysteps = 3200
                    ValleRio.My.Settings.rotarydia = "20.0"
                    ValleRio.My.Settings.rotaryxy = 0
                    ValleRio.My.Settings.rotaryrev = False
                    ValleRio.My.Settings.rotaryorigsteps = "X"
                    F3.RotaryAxisToolStripMenuItem.Checked = False
                End Sub)
            Sent()
            Dim shown As String = ""
            Answer(New Action(Of Form)(Sub(f)
                                           shown = CType(f, ValleRio.Form6).ChangesLabel.Text
                                           CType(f, ValleRio.Form6).OKButton.PerformClick()
                                       End Sub))
            Press("RotaryAxisToolStripMenuItem_MouseDown", F3.RotaryAxisToolStripMenuItem)
            Assert.Equal("$100=51", shown) ' 3200 steps per turn of a 20 mm roller: 3200 / 62.83
            Assert.True(Run(Function() F3.RotaryAxisToolStripMenuItem.Checked))
            Press("RotaryAxisToolStripMenuItem_MouseDown", F3.RotaryAxisToolStripMenuItem)
            Assert.Equal({"$100=51", "$100=80"}, Sent)

            ' Reduced Acceleration waits for the ok to $120=800 (queued behind a dwell); when the link
            ' goes meanwhile (the right-click e-stop closes the port), it stops waiting and leaves the tick.
            Run(Sub()
                    F3.UserSendTB.Text = "G04 P2"
                    CallPrivate(F3, "UserSendTB_KeyDown", F3.UserSendTB, New KeyEventArgs(Keys.Return))
                End Sub)
            Dim click = F1.BeginInvoke(New Action(Sub() F3.ReducedAccelerationToolStripMenuItem.PerformClick()))
            Thread.Sleep(500)
            Press("EMOButton_MouseDown", F3.EMOButton, MouseButtons.Right)
            Assert.True(click.AsyncWaitHandle.WaitOne(5000), "Reduced Acceleration still waits")
            Assert.True(Run(Function() F3.ReducedAccelerationToolStripMenuItem.Checked))
            Assert.Equal({"G04 P2", "$120=800", "0x18"}, Sent)
        Finally
            Close()
        End Try
    End Sub

    ' J27: View opens the viewer (Form4) on the lines to send. Viewed again after an edit, the extents are
    ' the new lines' own; S pressed again during step playback ends it with the whole path drawn; a line
    ' without an S word keeps the last S word's shade.
    <Fact>
    Public Sub ViewOpensTheViewerOnTheLines()
        Open(New List(Of String) From {"G21", "G90", "G00X0Y0", "M03S255", "G01X20Y0F1000", "G01X20Y10", "G01X0Y10", "M03S0"})
        Try
            Dim seen As String = ""
            Answer(New Action(Of Form)(Sub(f)
                                           seen = f.GetType.Name & " " & CStr(GetField(f, "xmax")) & " " & CStr(GetField(f, "ymax"))
                                           CallPrivate(f, "GCodeDisplay_DoubleClick", f, EventArgs.Empty)
                                           f.Close()
                                       End Sub))
            Run(Sub() F3.GcodeSim.PerformClick())
            Assert.Equal("Form4 20 10", seen)
            ' The shades drawn (the origin dot left out), in order of their red part.
            Dim shadesOf = Function(f As Form)
                               Dim bm = CType(CType(f, ValleRio.Form4).GCodeDisplay.BackgroundImage, Bitmap), found As New List(Of Color)
                               For x = 0 To bm.Width - 1
                                   For y = 0 To bm.Height - 1
                                       Dim c = bm.GetPixel(x, y)
                                       If c.A = 255 AndAlso c.ToArgb <> Color.OrangeRed.ToArgb AndAlso Not found.Contains(c) Then found.Add(c)
                                   Next
                               Next
                               Return found.OrderBy(Function(c) c.R).ToList
                           End Function
            Dim hung = False, shades As New List(Of Color)
            Answer(New Action(Of Form)(Sub(f)
                                           Dim ticks = 0, t As New Windows.Forms.Timer With {.Interval = 300}
                                           seen = CStr(GetField(f, "xmax")) & " " & CStr(GetField(f, "ymax"))
                                           CType(f, ValleRio.Form4).StepTimer.Interval = 1000
                                           AddHandler t.Tick, Sub()
                                                                  ticks += 1
                                                                  If ticks = 1 Then CallPrivate(f, "Form4_KeyDown", f, New KeyEventArgs(Keys.S))
                                                                  If ticks = 3 Then hung = True : SetField(f, "stepreleased", True)
                                                              End Sub
                                           t.Start()
                                           CallPrivate(f, "Form4_KeyDown", f, New KeyEventArgs(Keys.S))
                                           t.Stop()
                                           shades = shadesOf(f)
                                           f.Close()
                                       End Sub))
            Run(Sub()
                    F3.GCodeTB.Text = String.Join(vbCrLf, {"G21", "G00X0Y0S1000", "G01X5Y0S500M03", "G01Y4", "G01X0", "M05"})
                    F3.GcodeSim.PerformClick()
                End Sub)
            Assert.False(hung)
            Assert.Equal({Color.FromArgb(127, 127, 128)}, shades)
            Assert.Equal("5 4", seen)
            ' Four feed rates shade by feed, lighter when faster, whatever the power words.
            Answer(New Action(Of Form)(Sub(f)
                                           CallPrivate(f, "GCodeDisplay_DoubleClick", f, EventArgs.Empty)
                                           shades = shadesOf(f)
                                           f.Close()
                                       End Sub))
            Run(Sub()
                    F3.GCodeTB.Text = String.Join(vbCrLf, {"G21", "G00X0Y0S1000", "G01X5Y0F1000M03", "G01Y4F2000", "G01X0F3000", "G01Y0F4000"})
                    F3.GcodeSim.PerformClick()
                End Sub)
            Assert.Equal({Color.FromArgb(0, 0, 255), Color.FromArgb(85, 85, 170), Color.FromArgb(170, 170, 85)}, shades)
        Finally
            Close()
        End Try
    End Sub


    ' J28: Load G-Code reads a file: its lines are shown, counted and ready to send.
    <Fact>
    Public Sub LoadGCodeReadsAFile()
        Dim f = Path.Combine(TempDir(), "job.nc")
        File.WriteAllLines(f, {"( job )", "G21", "", "G90", "F1500", "G01 X10 Y5 S200", "M05"})
        Open()
        Try
            Answer(f)
            Run(Sub() F3.LoadGCodeToolStripMenuItem.PerformClick())
            Dim msg = Run(Function() F3.MessageTB.Text)
            Assert.Contains("Total Lines: 6", msg)
            Assert.Contains("GCode Lines: 5", msg)
            Assert.Contains("G01 X10 Y5 S200", Run(Function() F3.GCodeTB.Text))
            Assert.Equal({"G21", "G90", "F1500", "G01X10Y5S200", "M05"}, Run(Function() F3.PreviewLines.ToArray))
            ' Override Feed Rate replaces only a feed equal to the job's feed rate, not one that starts with it.
            Dim fr = Run(Function() F1.FeedRate)
            Try
                Run(Sub() F1.FeedRate = 150)
                Answer("300")
                Run(Sub() F3.OverrideFeedRateToolStripMenuItem.PerformClick())
                Assert.Equal("F1500", Run(Function() F3.PreviewLines(2)))
                Answer("Cancel")
                Run(Sub() F3.OverrideFeedRateToolStripMenuItem.PerformClick())
            Finally
                Run(Sub() F1.FeedRate = fr)
            End Try
        Finally
            Close()
        End Try
    End Sub

    ' Streaming: the bytes sent and not yet acknowledged (line and CR) never pass GrblBuffer (117), while
    ' the device's moves keep the buffer near full; the send completes.
    <Fact>
    Public Sub UnacknowledgedBytesNeverPassGrblBuffer()
        Dim lines As New List(Of String) From {"G21", "G90"}
        For i = 1 To 150
            lines.Add("G01X" & (i Mod 7) & "." & i & "Y" & (i Mod 3) & "F1000" & If(i Mod 4 = 0, "", "S" & (i * 37 Mod 256)))
        Next
        Open(lines)
        Try
            Run(Sub() F3.SendGCode.PerformClick())
            WaitFor("complete", Function() F3.MessageTB.Text.Contains("Complete (152 lines"), 30)
            Dim counts = Received.Select(Function(l) CInt(l.Split(vbTab(0))(1))).ToList
            Assert.Equal(152, counts.Count)
            Assert.InRange(counts.Max, 100, 117)

            ' LaserBot puts a long line's power command on a line of its own within the same entry, which
            ' the device answers twice: the job completes only when every line is acknowledged.
            Run(Sub()
                    F1.FileLines = Enumerable.Range(1, 40).Select(Function(i) "G01X" & (i Mod 7) & "Y5M03S200").ToList
                    F3.LaserBotExperimentalToolStripMenuItem.PerformClick()
                End Sub)
            Assert.True(Run(Function() F3.LaserBotExperimentalToolStripMenuItem.Checked))
            Run(Sub() F3.SendGCode.PerformClick())
            WaitFor("complete", Function() F3.MessageTB.Text.Contains("Complete (40 lines"), 30)
            counts = Received.Select(Function(l) CInt(l.Split(vbTab(0))(1))).ToList
            Assert.Equal(80, counts.Count)
            Assert.InRange(counts.Max, 1, 117)
        Finally
            Run(Sub() F3.GrbldefaultToolStripMenuItem.PerformClick())
            Close()
        End Try
    End Sub

    ' Fail-Safe: an error reply during a send resets the device, says "Error Detected!" and aborts.
    <Fact>
    Public Sub FailSafeAbortsOnAnError()
        Open(New List(Of String) From {"G21", "G90", "G01X5Y5F1000", "G05X1", "G01X0Y0", "G01X5Y0", "G01X0Y5"})
        Try
            ' With Fail-Safe off the error reply acknowledges its line, and the send goes on to the end.
            Run(Sub()
                    F3.FailSafeModeToolStripMenuItem.Checked = False
                    F3.SendGCode.PerformClick()
                End Sub)
            WaitFor("complete", Function() F3.MessageTB.Text.Contains("Complete (7 lines"))
            Assert.Equal(7, Sent.Count)
            Run(Sub()
                    F3.FailSafeModeToolStripMenuItem.Checked = True
                    F3.SendGCode.PerformClick()
                End Sub)
            WaitFor("aborted", Function() F3.MessageTB.Text.Contains("Sending Aborted"))
            Assert.Contains("Error Detected!", Run(Function() F3.MessageTB.Text))
            Assert.Contains("0x18", Sent)
            Assert.False(Run(Function() CBool(GetField(F3, "SendGrbl"))))
        Finally
            Close()
        End Try
    End Sub

    ' A trial sends at most 1000 lines: a longer job is refused and nothing goes out.
    <Fact>
    Public Sub TrialRefusesToSendMoreThan1000Lines()
        Open(Enumerable.Range(0, 1001).Select(Function(i) "G01X" & (i Mod 10)).ToList)
        Try
            Run(Sub() F3.SendGCode.PerformClick())
            Assert.Equal("Trial Limit: Warning: G-Code exceeds 1000 lines.", Boxes.Last)
            Assert.Empty(Sent)
        Finally
            Close()
        End Try
    End Sub

    ' Home with switches: ticking Home Switches sends $22=1; Home then asks "Home Machine?", runs $H, and on
    ' the device's Home report says "Homing Complete" and resets the workpiece origin.
    <Fact>
    Public Sub HomeWithSwitchesRunsTheHomingCycle()
        Open()
        Try
            Run(Sub()
                    F3.JogRapidFeedToolStripMenuItem.Checked = False
                    F3.Button3.PerformClick()
                    F3.RightJogButton.PerformClick()
                End Sub)
            WaitFor("X 5", Function() F3.XPos.Text = "X:    5.0")
            Answer("Yes")
            Run(Sub() F3.HomeSwitchesToolStripMenuItem.PerformClick())
            Answer("Yes")
            Press("HomeButton_MouseDown", F3.HomeButton)
            WaitFor("homed", Function() F3.MessageTB.Text.Contains("Homing Complete") AndAlso F3.XPos.Text = "X:    0.0")
            Assert.Equal({"$22=1", "$H", "G92.1", "G10P1L20X0Y0Z0"}, Sent.Skip(1))
            Assert.Contains("Homing: Home Machine?", Boxes)
        Finally
            Close()
        End Try
    End Sub

    ' Trace Frame: the head goes round the job's extents with the laser at S0, each group of lines after
    ' the device acknowledged the one before, and the origin is set back.
    <Fact>
    Public Sub TraceFrameGoesRoundTheJob()
        Run(Sub()
                SetField(F1, "VectorFileName", ZigzagDxf(5))
                F1.ImportDXFToolStripMenuItem.PerformClick()
            End Sub)
        OpenVia(F1.ControlLaserToolStripMenuItem)
        Try
            Answer("Yes")
            Run(Sub() F3.TraceFrameToolStripMenuItem.PerformClick())
            Dim fr2 = Run(Function() F1.FeedRate2), fr3 = Run(Function() F1.FeedRate3)
            Assert.Equal({"G21", "M05", "G90", "G00 X0Y0 F" & fr2, "G92 X0Y0", "G90", "G01 X0Y0 F" & fr3, "M03 S0", "G01 X0Y10M03 S0",
                          "G01 X10Y10M03 S0", "G01 X10Y0M03 S0", "G01 X0Y0M03 S0", "M03 S0", "M05", "G00 X0Y0", "G92 X0Y0"}, Sent)
        Finally
            Close()
        End Try
    End Sub

    ' Presets (the shipped ValleRioDefaults.txt beside the program): a right click saves the current position
    ' under a name, a click goes back to it.
    <Fact>
    Public Sub PresetsSaveAndGoToPositions()
        Dim file = Path.Combine(Folder, "ValleRioDefaults.txt")
        Dim shipped = IO.File.ReadAllLines(file)
        Try
            Open()
            Run(Sub()
                    F3.JogRapidFeedToolStripMenuItem.Checked = False
                    F3.ZAxisToolStripMenuItem.Checked = False
                    F3.UseMachinePositionsToolStripMenuItem.Checked = False
                    F3.Button3.PerformClick()
                    F3.RightJogButton.PerformClick()
                End Sub)
            WaitFor("X 5", Function() F3.XPos.Text = "X:    5.0")
            Answer("Corner")
            Press("Default2ToolStripMenuItem_MouseDown", F3.Default2ToolStripMenuItem, MouseButtons.Right)
            Assert.Equal("Corner\5\0\0\5\0\0", IO.File.ReadAllLines(file)(1))
            Assert.Equal("Corner", Run(Function() F3.Default2ToolStripMenuItem.Text))
            Run(Sub() F3.LeftJogButton.PerformClick())
            WaitFor("X 0", Function() F3.XPos.Text = "X:    0.0")
            Run(Sub() F3.Default2ToolStripMenuItem.PerformClick())
            WaitFor("X 5 again", Function() F3.XPos.Text = "X:    5.0")
            Assert.Equal("G90G00X5Y0F" & Run(Function() F1.FeedRate2), Sent.Last)
        Finally
            Close()
            IO.File.WriteAllLines(file, shipped)
        End Try
    End Sub

End Class
