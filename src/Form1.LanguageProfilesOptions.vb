Partial Public Class Form1

    ' Applies the language file read into langlist: each line is ControlName=Text, and the named control or
    ' menu item of this window takes that caption. Unknown names and other lines are passed over. The controls
    ' are Friend, which CallByName cannot reach, so they are looked up by reflection.
    Sub UseLanguage()
        For Each line As String In langlist
            Dim eq As Integer = line.IndexOf("="c)
            If eq < 1 Then Continue For
            Dim p = Me.GetType.GetProperty(line.Substring(0, eq).Trim, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Try
                If p IsNot Nothing Then p.GetValue(Me).Text = line.Substring(eq + 1)
            Catch ex As MissingMemberException
            End Try
        Next
    End Sub

    ' Each language item ticks itself alone (Automatic too is unticked) and stores its code, in the order of the
    ' Change Language menu. Form1_Load reads T2L_<code>.txt with it at the next start.
    Private Sub Language_Click(sender As Object, e As EventArgs) Handles EnglishToolStripMenuItem.Click, GermanToolStripMenuItem.Click, ItalianToolStripMenuItem.Click, SpanishToolStripMenuItem.Click, FrenchToolStripMenuItem.Click, PortugueseToolStripMenuItem.Click, NorwegianToolStripMenuItem.Click, DutchToolStripMenuItem.Click, SwedishToolStripMenuItem.Click, PolishToolStripMenuItem.Click
        Dim items As ToolStripItemCollection = ChangeLanguageToolStripMenuItem.DropDownItems
        For i As Integer = 0 To items.Count - 1
            CType(items(i), ToolStripMenuItem).Checked = items(i) Is sender
        Next
        My.Settings.langoverride = Split("en de it es fr pt no nl sv pl")(items.IndexOf(sender) - 1)
    End Sub

    ' A line of ValleRioProfiles.txt is Name,FeedRate,FeedRate2,FeedRate3,LaserMin,LaserMax,Resolution; the
    ' Nth line belongs to Default N. A click applies that line's values, as the Settings menu would set them.
    ' A line without values (a name only) changes nothing.
    Private Sub Profile_Click(sender As Object, e As EventArgs) Handles Default1ToolStripMenuItem.Click, Default2ToolStripMenuItem.Click, Default3ToolStripMenuItem.Click, Default4ToolStripMenuItem.Click, Default5ToolStripMenuItem.Click, Default6ToolStripMenuItem.Click
        Dim i As Integer = ProfilesToolStripMenuItem.DropDownItems.IndexOf(sender)
        If i >= profileslist.Count Then Exit Sub
        Dim v() As String = profileslist(i).Split(",")
        If v.Length < 7 Then Exit Sub
        FeedRate = Val(v(1)) : FeedRate2 = Val(v(2)) : FeedRate3 = Val(v(3))
        LaserMin = Val(v(4)) : LaserMax = Val(v(5))
        My.Settings.setfeed = FeedRate
        My.Settings.setfeed2 = FeedRate2
        My.Settings.setfeed3 = FeedRate3
        My.Settings.setminpwr = LaserMin
        My.Settings.setmaxpwr = LaserMax
        FLabel.Text = FeedRate.ToString + vbCrLf + FeedRate3.ToString
        PLabel.Text = LaserMin.ToString + vbCrLf + LaserMax.ToString
        LinesGenerated = False
        ' A new resolution changes the pixel grid, as in enterres.
        If Resolution <> Val(v(6)) Then
            Resolution = Val(v(6))
            My.Settings.setres = Resolution
            OLabel.Text = Resolution.ToString
            imagesized()
        End If
    End Sub

    ' A right click stores the current values in that line under the name given, then rewrites the file with at
    ' least six lines (missing ones take the menu names) and renames the menu items. Cancel keeps everything.
    Private Sub Profile_MouseDown(sender As Object, e As MouseEventArgs) Handles Default1ToolStripMenuItem.MouseDown, Default2ToolStripMenuItem.MouseDown, Default3ToolStripMenuItem.MouseDown, Default4ToolStripMenuItem.MouseDown, Default5ToolStripMenuItem.MouseDown, Default6ToolStripMenuItem.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        Dim i As Integer = ProfilesToolStripMenuItem.DropDownItems.IndexOf(sender)
        Dim name As String = InputBox("Enter a name for this profile:", "Save Profile", sender.Text)
        If name = "" Then Exit Sub
        While profileslist.Count < 6
            profileslist.Add(ProfilesToolStripMenuItem.DropDownItems(profileslist.Count).Text)
        End While
        profileslist(i) = name & "," & FeedRate & "," & FeedRate2 & "," & FeedRate3 & "," & LaserMin & "," & LaserMax & "," & Resolution
        IO.File.WriteAllLines(Application.StartupPath + "\" + "ValleRioProfiles.txt", profileslist, System.Text.Encoding.GetEncoding(1252))
        UseProfiles()
    End Sub

    ' Shift+F1 opens the manual in the host's help viewer. Mono opens a file only through this overload; the
    ' HelpNavigator one that Form3 uses does nothing there.
    Private Sub ManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub CNCModeZToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CNCModeZToolStripMenuItem.Click
        CNCModeZToolStripMenuItem.Checked = Not CNCModeZToolStripMenuItem.Checked
        LinesGenerated = False
    End Sub

    ' Engrave Frame: DXF2GCode shifts the drawing and traces its frame while this is checked.
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ToolStripMenuItem1.Checked = Not ToolStripMenuItem1.Checked
        LinesGenerated = False
    End Sub

    ' The other side of CornerStartPointToolStripMenuItem_Click.
    Private Sub CenterOriginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CenterOriginToolStripMenuItem.Click
        CenterOriginToolStripMenuItem.Checked = True
        My.Settings.centerorigin = True
        CornerStartPointToolStripMenuItem.Checked = False
        LinesGenerated = False
    End Sub

    ' Multi-Pass: Off and 2 to 10 give their place in the menu as the number of passes.
    Private Sub MultiPass_Click(sender As Object, e As EventArgs) Handles OffToolStripMenuItem.Click, XToolStripMenuItem2.Click, XToolStripMenuItem3.Click, XToolStripMenuItem4.Click, XToolStripMenuItem5.Click, XToolStripMenuItem6.Click, XToolStripMenuItem7.Click, XToolStripMenuItem8.Click, XToolStripMenuItem9.Click, XToolStripMenuItem10.Click
        SetPasses(sender, MultiPassToolStripMenuItem.DropDownItems.IndexOf(sender) + 1)
    End Sub

    Private Sub CustomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomToolStripMenuItem.Click
        SetPasses(CustomToolStripMenuItem, CustomPasses())
    End Sub

    ' Mono leaves the keyboard with a menu's text box after its menu has closed, and the next Alt key then
    ' ends the program; the form takes the keyboard back.
    Private Sub MenuTextBox_DropDownClosed(sender As Object, e As EventArgs) Handles MultiPassToolStripMenuItem.DropDownClosed, CoolDownDelaysecsToolStripMenuItem.DropDownClosed, UseAbsoluteToolStripMenuItem.DropDownClosed, VectorFeedRateToolStripMenuItem.DropDownClosed, CustomSpacingToolStripMenuItem.DropDownClosed
        Me.Focus()
    End Sub

    Private Sub ToolStripTextBox1_LostFocus(sender As Object, e As EventArgs) Handles ToolStripTextBox1.LostFocus
        Dim n As Integer = CustomPasses()
        If CustomToolStripMenuItem.Checked Then SetPasses(CustomToolStripMenuItem, n)
        LinesGenerated = False
    End Sub

    ' The Custom box keeps a whole number of passes, at least 1.
    Private Function CustomPasses() As Integer
        Dim n As Integer = Int(Val(ToolStripTextBox1.Text))
        If n < 1 Then n = 1
        ToolStripTextBox1.Text = n.ToString
        Return n
    End Function

    ' One Multi-Pass item is checked at a time. DXF2GCode runs repeats + 1 passes, with the cool down delay
    ' between them, so the delay can only be set when there is more than one pass.
    Private Sub SetPasses(item As Object, passes As Integer)
        For Each i As ToolStripMenuItem In MultiPassToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
            i.Checked = i Is item
        Next
        repeats = passes - 1
        CoolDownDelaysecsToolStripMenuItem.Enabled = repeats > 0
        LinesGenerated = False
    End Sub

    ' Skip Solid Lines is read by GenerateGCode, so the next generation must run again.
    Private Sub SkipSolidLinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkipSolidLinesToolStripMenuItem.Click
        LinesGenerated = False
    End Sub

End Class
