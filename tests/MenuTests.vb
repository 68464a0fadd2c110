Imports System.Text

' Help > Change Language, Profiles, Help and the Settings items (jobs J2-J5).
Public Class MenuTests

    ' Starts the main window again in this process, as the program's start builds it (Form1_Load reads the
    ' stored language and its T2L file), reads what the test needs from it and closes it.
    Private Function NextStart(Of T)(ByVal read As Func(Of ValleRio.Form1, T)) As T
        Return Run(Function()
                       Using f As New ValleRio.Form1
                           f.Show()
                           Dim r = read(f)
                           f.Close()
                           Return r
                       End Using
                   End Function)
    End Function

    ' Picks a language the way a user does and returns the captions and ticks of the next start; the stored
    ' choice and the ticks of this run are put back afterwards.
    Private Function ChooseLanguage(ByVal item As Func(Of ToolStripMenuItem)) As String()
        Dim items = Run(Function() F1.ChangeLanguageToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).ToList)
        Dim ticks = Run(Function() items.Select(Function(i) i.Checked).ToList)
        Dim stored = ValleRio.My.Settings.langoverride
        Try
            Run(Sub() item().PerformClick())
            Return NextStart(Function(f) {ValleRio.My.Settings.langoverride,
                                          String.Join("|", {f.FileToolStripMenuItem, f.ImageToolStripMenuItem, f.ModeToolStripMenuItem, f.SettingsToolStripMenuItem, f.ProfilesToolStripMenuItem, f.HelpToolStripMenuItem}.Select(Function(m) m.Text)),
                                          String.Join(" ", f.ChangeLanguageToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Name)),
                                          String.Join(" ", F1.ChangeLanguageToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Name))})
        Finally
            ValleRio.My.Settings.langoverride = stored
            Run(Sub()
                    For i = 0 To items.Count - 1
                        items(i).Checked = ticks(i)
                    Next
                End Sub)
        End Try
    End Function

    ' J2: Deutsch is ticked alone and stored; at the next start the menus are German and Deutsch is ticked.
    <Fact>
    Public Sub LanguageChoiceIsStoredAndUsedAtNextStart()
        Dim r = ChooseLanguage(Function() F1.GermanToolStripMenuItem)
        Assert.Equal("de", r(0))
        Assert.Equal("&Datei|&Bearbeiten|Modus|&Einstellungen|&Profile|&Hilfe", r(1))
        Assert.Equal("GermanToolStripMenuItem", r(2))
        Assert.Equal("GermanToolStripMenuItem", r(3))
    End Sub

    ' Polish has its own branch at start: its file is read and Polish, not English, is ticked.
    <Fact>
    Public Sub PolishIsTickedAtNextStart()
        Dim r = ChooseLanguage(Function() F1.PolishToolStripMenuItem)
        Assert.Equal("pl", r(0))
        Assert.Equal("&Plik|&Edycja|Tryb|&Ustawienia|P&rofile|Pomo&c", r(1))
        Assert.Equal("PolishToolStripMenuItem", r(2))
    End Sub

    ' J3: a right-click stores the current values under the name typed (file of six lines, menu renamed); a
    ' click later applies them to the settings and labels.
    <Fact>
    Public Sub ProfileIsSavedThenApplied()
        Dim file = Path.Combine(Folder, "ValleRioProfiles.txt")
        Dim before = If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
        Dim names = Run(Function() F1.ProfilesToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(m) m.Text).ToList)
        Dim list = Run(Function() F1.profileslist.ToList)
        Dim values = Run(Function() New Object() {F1.FeedRate, F1.FeedRate2, F1.FeedRate3, F1.LaserMin, F1.LaserMax, F1.Resolution})
        Dim s = ValleRio.My.Settings
        Dim stored = New Object() {s.setfeed, s.setfeed2, s.setfeed3, s.setminpwr, s.setmaxpwr, s.setres}
        Try
            Run(Sub()
                    F1.profileslist.Clear()
                    F1.FeedRate = 1234 : F1.FeedRate2 = 4321 : F1.FeedRate3 = 987 : F1.LaserMin = 5 : F1.LaserMax = 777 : F1.Resolution = 0.25
                End Sub)
            Answer("Wood")
            Run(Sub() CallPrivate(F1.Default3ToolStripMenuItem, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            Dim lines = IO.File.ReadAllLines(file, Encoding.GetEncoding(1252))
            Assert.Equal({"Default 1", "Default 2", "Wood,1234,4321,987,5,777,0.25", "Default 4", "Default 5", "Default 6"}, lines)
            Assert.Equal("Wood", Run(Function() F1.Default3ToolStripMenuItem.Text))

            Run(Sub()
                    F1.FeedRate = 100 : F1.FeedRate2 = 200 : F1.FeedRate3 = 300 : F1.LaserMin = 0 : F1.LaserMax = 1000 : F1.Resolution = 0.1
                    F1.LinesGenerated = True
                    F1.Default3ToolStripMenuItem.PerformClick()
                End Sub)
            Assert.Equal(New Object() {1234, 4321, 987, 5, 777, 0.25}, Run(Function() New Object() {F1.FeedRate, F1.FeedRate2, F1.FeedRate3, F1.LaserMin, F1.LaserMax, F1.Resolution}))
            Assert.Equal(New Object() {1234.0, 4321.0, 987.0, 5, 777, 0.25}, New Object() {s.setfeed, s.setfeed2, s.setfeed3, s.setminpwr, s.setmaxpwr, s.setres})
            Assert.Equal({"1234" & vbCrLf & "987", "5" & vbCrLf & "777", "0.25"}, Run(Function() {F1.FLabel.Text, F1.PLabel.Text, F1.OLabel.Text}))
            Assert.False(Run(Function() F1.LinesGenerated))
            ' Help > Restore Defaults shows the default values in the labels too.
            Answer("Yes")
            Run(Sub() F1.ResetDefaultsToolStripMenuItem.PerformClick())
            Assert.Equal(Run(Function() {F1.FeedRate & vbCrLf & F1.FeedRate3, F1.LaserMin & vbCrLf & F1.LaserMax, F1.Resolution.ToString}), Run(Function() {F1.FLabel.Text, F1.PLabel.Text, F1.OLabel.Text}))
            Assert.NotEqual("0.25", Run(Function() F1.OLabel.Text))
        Finally
            If before Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllBytes(file, before)
            s.setfeed = stored(0) : s.setfeed2 = stored(1) : s.setfeed3 = stored(2) : s.setminpwr = stored(3) : s.setmaxpwr = stored(4) : s.setres = stored(5)
            Run(Sub()
                    F1.FeedRate = values(0) : F1.FeedRate2 = values(1) : F1.FeedRate3 = values(2) : F1.LaserMin = values(3) : F1.LaserMax = values(4) : F1.Resolution = values(5)
                    F1.profileslist.Clear() : F1.profileslist.AddRange(list)
                    For i = 0 To 5
                        F1.ProfilesToolStripMenuItem.DropDownItems(i).Text = names(i)
                    Next
                End Sub)
        End Try
    End Sub

    ' A profile line holding only a name (as the padding writes) changes nothing; Cancel on the name box
    ' writes nothing.
    <Fact>
    Public Sub ProfileWithoutValuesOrCancelledNameChangesNothing()
        Dim file = Path.Combine(Folder, "ValleRioProfiles.txt")
        Dim before = IO.File.Exists(file)
        Dim list = Run(Function() F1.profileslist.ToList)
        Try
            Run(Sub()
                    F1.profileslist.Clear()
                    F1.profileslist.Add("Only a name")
                End Sub)
            Dim feed = Run(Function() F1.FeedRate)
            Run(Sub() F1.Default1ToolStripMenuItem.PerformClick())
            Assert.Equal(feed, Run(Function() F1.FeedRate))
            Answer("Cancel")
            Run(Sub() CallPrivate(F1.Default2ToolStripMenuItem, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            Assert.Equal(before, IO.File.Exists(file))
            Assert.Equal({"Only a name"}, Run(Function() F1.profileslist.ToArray))
        Finally
            Run(Sub()
                    F1.profileslist.Clear() : F1.profileslist.AddRange(list)
                End Sub)
        End Try
    End Sub

    ' J4: Help > About opens Form2's About panel, Register shows the hardware ID in groups of four, and Manual
    ' hands the help file to the host's help viewer.
    <Fact>
    Public Sub AboutRegisterAndManual()
        Dim seen As New List(Of String)
        Answer(New Action(Of Form)(Sub(f)
                                       seen.Add(f.Text & ":" & CType(f, ValleRio.Form2).Panel4.Visible)
                                       f.Close()
                                   End Sub))
        Run(Sub() F1.AboutToolStripMenuItem.PerformClick())
        Answer(New Action(Of Form)(Sub(f)
                                       seen.Add(f.Text & ":" & CType(f, ValleRio.Form2).UserTB.Text)
                                       f.Close()
                                   End Sub))
        Run(Sub() F1.RegisterToolStripMenuItem.PerformClick())
        Dim id = Run(Function() F1.hardwareIDH)
        Assert.Equal({"About (Trial):True", "Register:" & String.Join("-", Enumerable.Range(0, 8).Select(Function(i) id.Substring(i * 4, 4)))}, seen)

        Dim dir = TempDir()
        Dim viewer = Path.Combine(dir, "viewer")
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & viewer & ".txt""" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        Try
            Run(Sub() F1.ManualToolStripMenuItem.PerformClick())
            Dim until = DateTime.Now.AddSeconds(10)
            While Not IO.File.Exists(viewer & ".txt") AndAlso DateTime.Now < until
                Threading.Thread.Sleep(100)
            End While
            Assert.Equal(Path.Combine(Folder, "resources", "ValleRio.chm"), IO.File.ReadAllText(viewer & ".txt").Trim)

            ' The YouTube link and the Register panel's PayPal button hand their link to xdg-open, whole.
            IO.File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & viewer & ".url""" & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(dir, "xdg-open")).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", dir & ":" & searchPath)
            Answer(New Action(Of Form)(Sub(f) CType(f, ValleRio.Form2).Button9.PerformClick()))
            Run(Sub()
                    F1.YouTubeChannelToolStripMenuItem.PerformClick()
                    F1.RegisterToolStripMenuItem.PerformClick()
                End Sub)
            until = DateTime.Now.AddSeconds(10)
            While (Not IO.File.Exists(viewer & ".url") OrElse IO.File.ReadAllLines(viewer & ".url").Length < 2) AndAlso DateTime.Now < until
                Threading.Thread.Sleep(100)
            End While
            Dim urls = IO.File.ReadAllLines(viewer & ".url")
            Assert.Contains("https://video.example/channel", urls)
            Assert.Contains(urls, Function(u) u.StartsWith("http://www.paypal.com/cgi-bin/webscr?item_number=") AndAlso u.EndsWith("YOUR_BUTTON_ID"))
            Assert.True(Run(Function() F1.Enabled AndAlso F1.MenuStrip1.Enabled))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

    ' Imports a one-line DXF (0,0 to 10,0) through File > Import DXF after the given clicks, and returns the
    ' G-code that import generates; the clicks are undone afterwards.
    Private Function OneLineGCode(ByVal click As Func(Of ToolStripMenuItem), Optional ByVal undo As Func(Of ToolStripMenuItem) = Nothing) As List(Of String)
        Dim dxf = Path.Combine(TempDir(), "line.dxf")
        IO.File.WriteAllText(dxf, String.Join(vbCrLf, Split("0 SECTION 2 ENTITIES 0 LINE 8 0 10 0 20 0 11 10 21 0 0 ENDSEC 0 EOF")))
        Dim centre = ValleRio.My.Settings.centerorigin
        Try
            Answer(dxf)
            Return Run(Function()
                           If click IsNot Nothing Then click().PerformClick()
                           F1.ImportDXFToolStripMenuItem.PerformClick()
                           Return F1.FileLines.ToList
                       End Function)
        Finally
            Dim back = If(undo, click)
            Run(Sub() back().PerformClick())
            ValleRio.My.Settings.centerorigin = centre
        End Try
    End Function

    ' J5: each Settings item changes the G-code that the next generation writes.
    <Fact>
    Public Sub SettingsChangeTheNextGCode()
        Dim max = Run(Function() F1.LaserMax)
        Dim burns = Function(g As List(Of String)) g.Where(Function(l) l.StartsWith("X10 Y0 M03 S" & max)).Count
        Assert.Equal(1, burns(OneLineGCode(Function() F1.OffToolStripMenuItem)))
        Assert.Equal(3, burns(OneLineGCode(Function() F1.XToolStripMenuItem3, Function() F1.OffToolStripMenuItem)))
        Dim cnc = OneLineGCode(Function() F1.CNCModeZToolStripMenuItem)
        Assert.Contains("G01 Z1", cnc)
        Assert.DoesNotContain(cnc, Function(l) l.Contains(" S" & max))
        Dim frame = OneLineGCode(Function() F1.ToolStripMenuItem1)
        Assert.Contains(frame, Function(l) l.StartsWith("G01 X0 Y0 F"))
        Dim corner = Run(Function() F1.CornerStartPointToolStripMenuItem.Checked)
        Dim centre = OneLineGCode(Function() F1.CenterOriginToolStripMenuItem, Function() F1.CornerStartPointToolStripMenuItem)
        ' A click never unticks Center or Corner, so the start point goes back by hand.
        Run(Sub() F1.CornerStartPointToolStripMenuItem.Checked = corner)
        Assert.Contains("( Start Point: Center  )", centre)
        Assert.Contains("G92X5Y0", centre)
    End Sub

    ' Multi-Pass: one item checked at a time; Custom takes the box's whole number of passes (at least 1);
    ' Cool Down Delay is open only with more than one pass.
    <Fact>
    Public Sub MultiPassCustomAndCoolDown()
        Try
            Dim state = Function() Run(Function() String.Join(" ", F1.MultiPassToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Text)) &
                                            "|" & CInt(GetField(F1, "repeats")) & "|" & F1.CoolDownDelaysecsToolStripMenuItem.Enabled & "|" & F1.ToolStripTextBox1.Text)
            Run(Sub()
                    F1.ToolStripTextBox1.Text = "2.7"
                    F1.CustomToolStripMenuItem.PerformClick()
                End Sub)
            Assert.Equal("Custom|1|True|2", state())
            ' When the menu of a box closes, the form takes the keyboard back: Mono's menu keys fail elsewhere.
            For Each box In {F1.ToolStripTextBox1, F1.ToolStripTextBox2, F1.AbsCPA, F1.VFRPercentage, F1.hatchcustomspacingvalue}
                Run(Sub()
                        CType(box.OwnerItem, ToolStripMenuItem).ShowDropDown()
                        box.Focus()
                        CType(box.OwnerItem, ToolStripMenuItem).HideDropDown()
                    End Sub)
                Assert.True(Run(Function() F1.ContainsFocus), box.Name)
                ' The box goes without a handle again, as before: Mono's exit-time finalizer fails on one that has one.
                Run(Sub() CallPrivate(box.Control, "DestroyHandle"))
            Next
            Run(Sub()
                    F1.ToolStripTextBox1.Text = "0"
                    CallPrivate(F1.ToolStripTextBox1, "OnLostFocus", EventArgs.Empty)
                End Sub)
            Assert.Equal("Custom|0|False|1", state())
            Run(Sub() F1.XToolStripMenuItem10.PerformClick())
            Assert.Equal("10|9|True|1", state())
            Run(Sub() F1.OffToolStripMenuItem.PerformClick())
            Assert.Equal("Off|0|False|1", state())
        Finally
            Run(Sub()
                    F1.ToolStripTextBox1.Text = "20"
                    F1.OffToolStripMenuItem.PerformClick()
                End Sub)
        End Try
    End Sub

    ' Skip Solid Lines: the next raster generation runs again and leaves out the solid run that reaches the
    ' row's end.
    <Fact>
    Public Sub SkipSolidLinesChangesTheNextRasterGCode()
        Dim gcode = Function() Run(Function()
                                       CallPrivate(F1, "GenerateGCode")
                                       Return F1.FileLines.ToList
                                   End Function)
        Dim image = New Bitmap(20, 2)
        Using g = Graphics.FromImage(image)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 10, 0, 10, 2)
        End Using
        Dim saved = Run(Function() New Object() {GetField(F1, "AdjustedImage"), F1.VectorMode, F1.SkipSolidLinesToolStripMenuItem.Checked})
        Try
            Run(Sub()
                    SetField(F1, "AdjustedImage", image)
                    F1.VectorMode = False
                    F1.SkipSolidLinesToolStripMenuItem.Checked = False
                End Sub)
            Dim full = gcode()
            Run(Sub() F1.SkipSolidLinesToolStripMenuItem.PerformClick())
            Assert.False(Run(Function() F1.LinesGenerated))
            Dim skipped = gcode()
            Dim dropped = full.Except(skipped).ToList
            Assert.Single(dropped)
            Assert.EndsWith(" M03 S" & Run(Function() F1.LaserMax), dropped(0))
        Finally
            Run(Sub()
                    SetField(F1, "AdjustedImage", saved(0))
                    F1.VectorMode = saved(1)
                    F1.SkipSolidLinesToolStripMenuItem.Checked = saved(2)
                End Sub)
        End Try
    End Sub

End Class
