' Runs the controller window's startup, the frame preview, Z jogging and most menu commands for a
' Grbl machine on a serial port. A frame preview has two stages. FramePositions reads header lines
' from Form1.FileLines to pick an anchor corner and the frame extents, using either fixed maxima
' or GCodeExtents' scan of PreviewLines. PreviewFrame then traces that rectangle. PreviewFrame and
' grbldefaultsettings both stop the status timers, set mode to 2 and zero OKCount, then pump
' Application.DoEvents until serial replies raise OKCount past each threshold, and finally restore
' mode 1 and StatusTimer. Most menu handlers copy a check state into My.Settings or into the
' LaserOverride and FeedOverride flags, then rebuild the send data.
Partial Public Class Form3
    Inherits Form

    Private Sub Form3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The G-code editor, the debug checkbox and the advanced menu are enabled here only when
        ' Form1.userValid equals exactly 15; for any other value they keep their designer state.
        If Form1.userValid = 15 Then
            GCodeTB.Enabled = True
            DebugCB.Enabled = True
            AdvancedModeToolStripMenuItem.Enabled = True
        End If
        ' Layout is sized before DisplayGCode fills the editor. Auto-connect is attempted only
        ' when the saved lcautoconnect setting is on.
        ResizeElements()
        DisplayGCode()

        If My.Settings.lcautoconnect = True Then
            SerialPorts()
        End If

        ' Puts the cursor back to the default once setup and any auto-connect attempt have
        ' finished.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BaudCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BaudCB.SelectedIndexChanged
        ' Changes made while the form is hidden are ignored, so filling the combo box during load
        ' cannot overwrite the saved baud rate. An index of -1 means nothing is selected, and
        ' SelectedItem would be Nothing.
        If Me.Visible = False Then Exit Sub
        If BaudCB.SelectedIndex < 0 Then Exit Sub

        My.Settings.baud = BaudCB.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' Pushes a fixed list of settings one line at a time. Status timers are stopped and mode is 2
    ''' so that only replies to these lines advance OKCount. Each wait loop blocks until OKCount reaches
    ''' the number of lines sent so far, or the port closes, pumping messages so serial events can
    ''' run. Inserting or removing a line means renumbering every later threshold.
    ''' </summary>
    Private Sub grbldefaultsettings()
        ' Both timers are stopped before mode 2 so that status polls cannot send lines whose
        ' replies would also raise OKCount and throw off the thresholds below.
        RunStatusTimer.Enabled = False
        StatusTimer.Enabled = False
        mode = 2
        LinesOK = 0
        OKCount = 0

        MessageTB.AppendText("Upload in progress, please wait..." & vbCrLf)

        SendLine("$0=10")
        ' Each loop waits for exactly one more acknowledgement. For example, after the third line
        ' it needs OKCount >= 3. A closed port also ends the loop, so a dropped connection cannot
        ' hang the UI here.
        Do Until OKCount >= 1 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$1=25")
        Do Until OKCount >= 2 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$2=0")
        Do Until OKCount >= 3 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$3=0")
        Do Until OKCount >= 4 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$4=0")
        Do Until OKCount >= 5 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$5=0")
        Do Until OKCount >= 6 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$6=0")
        Do Until OKCount >= 7 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$10=3")
        Do Until OKCount >= 8 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$11=0.02")
        Do Until OKCount >= 9 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$12=0.02")
        Do Until OKCount >= 10 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$13=0")
        Do Until OKCount >= 11 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$20=0")
        Do Until OKCount >= 12 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$21=0")
        Do Until OKCount >= 13 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$22=0")
        Do Until OKCount >= 14 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$23=0")
        Do Until OKCount >= 15 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$24=100.000")
        Do Until OKCount >= 16 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$25=1000.000")
        Do Until OKCount >= 17 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$26=250")
        Do Until OKCount >= 18 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$27=1.000")
        Do Until OKCount >= 19 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$100=80.000")
        Do Until OKCount >= 20 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$101=80.000")
        Do Until OKCount >= 21 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$102=80.000")
        Do Until OKCount >= 22 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$110=5000.000")
        Do Until OKCount >= 23 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$111=5000.000")
        Do Until OKCount >= 24 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$112=5000.000")
        Do Until OKCount >= 25 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$120=800.000")
        Do Until OKCount >= 26 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$121=800.000")
        Do Until OKCount >= 27 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$122=5000.000")
        Do Until OKCount >= 28 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$130=400.000")
        Do Until OKCount >= 29 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$131=300.000")
        Do Until OKCount >= 30 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("$132=200.000")
        Do Until OKCount >= 31 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        ' Only when grblver is 1 are four more lines sent, which raises the expected count to 35.
        ' $23 is sent a second time here, so on this path the final stored value is 3 rather than
        ' the 0 sent earlier.
        If grblver = 1 Then
            SendLine("$30=255")
            Do Until OKCount >= 32 OrElse Not SerialPort.IsOpen
                Application.DoEvents()
            Loop

            SendLine("$31=0")
            Do Until OKCount >= 33 OrElse Not SerialPort.IsOpen
                Application.DoEvents()
            Loop

            SendLine("$32=1")
            Do Until OKCount >= 34 OrElse Not SerialPort.IsOpen
                Application.DoEvents()
            Loop

            SendLine("$23=3")
            Do Until OKCount >= 35 OrElse Not SerialPort.IsOpen
                Application.DoEvents()
            Loop

            ' After this branch's lines are sent, the home-switch and axis-swap menu items are
            ' unchecked so the menus no longer show those options as on.
            HomeSwitchesToolStripMenuItem.Checked = False
            SwapXAxisDirectionToolStripMenuItem.Checked = False
            SwapYAxisDirectionToolStripMenuItem.Checked = False
            SwapZAxisDirectionToolStripMenuItem.Checked = False

        End If

        ' Mode goes back to 1 before StatusTimer restarts, so status polling resumes under normal
        ' reply handling.
        mode = 1
        StatusTimer.Enabled = True

        ' An OKCount of 50 or more at this point is reported as a failed store, and the user is asked
        ' to repeat the upload.
        If OKCount < 50 Then
            MessageTB.AppendText("Grbl Parameters Changed" & vbCrLf)
        Else
            MessageTB.AppendText("Please repeat parameter upload - some values were not stored." & vbCrLf)
        End If
        ' OKCount is zeroed so the next counted sequence starts from zero.
        OKCount = 0

    End Sub

    ''' <summary>
    ''' Only a right-click starts a preview here, and nothing happens in CNC Z mode. Silent mode
    ''' skips the dialog and acts as Yes. PFPower 0 makes PreviewFrame trace the frame at S0.
    ''' </summary>
    Private Sub LaserOffButton_MouseDown(sender As Object, e As MouseEventArgs) Handles LaserOffButton.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Form1.CNCModeZToolStripMenuItem.Checked Then Exit Sub

            Dim result As DialogResult
            If Form1.SilentModeToolStripMenuItem.Checked Then
                result = DialogResult.Yes
            Else
                result = MessageBox.Show("Show preview frame?", "Preview Frame", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = DialogResult.No Then Exit Sub
            PFPower = 0
            PreviewFrame()
        End If

    End Sub

    ''' <summary>
    ''' Follows the same flow as the laser-off button, but PFPower 1 makes PreviewFrame trace at
    ''' NumericUpDown1's power.
    ''' </summary>
    Private Sub LaserOnButton_MouseDown(sender As Object, e As MouseEventArgs) Handles LaserOnButton.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Form1.CNCModeZToolStripMenuItem.Checked Then Exit Sub

            Dim result As DialogResult
            If Form1.SilentModeToolStripMenuItem.Checked Then
                result = DialogResult.Yes
            Else
                result = MessageBox.Show("Laser preview frame?", "Preview Frame", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = DialogResult.No Then Exit Sub
            PFPower = 1
            PreviewFrame()
        End If

    End Sub

    ''' <summary>
    ''' Only indices 0 to 20 of Form1.FileLines are read, and at least 21 lines must exist;
    ''' otherwise the frame and feed values stay as they were. Headers are matched at fixed places:
    ''' Mid is 1-based, so a keyword starts at the third character and its code sits at the
    ''' sixteenth.
    ''' </summary>
    Private Sub FramePositions()

        If IsNothing(Form1.FileLines) Then Exit Sub
        If Form1.FileLines.Count < 21 Then Exit Sub

        Dim frameabs As Boolean
        Dim GCodeLine As String
        Dim pos As Integer

        For i As Integer = 0 To 20

            GCodeLine = Form1.FileLines(i)

            ' The anchor code maps UL to 1, UR to 2, LR to 3 and C to 4; any other code gives 0,
            ' which is lower-left. If several Start lines appear, the last one wins. If there is
            ' none, pos stays 0.
            If Mid(GCodeLine, 3, 5) = "Start" Then
                If Mid(GCodeLine, 16, 2) = "UL" Then
                    pos = 1
                ElseIf Mid(GCodeLine, 16, 2) = "UR" Then
                    pos = 2
                ElseIf Mid(GCodeLine, 16, 2) = "LR" Then
                    pos = 3
                ElseIf Mid(GCodeLine, 16, 1) = "C" Then
                    pos = 4
                Else
                    pos = 0
                End If
            End If

            ' "A" turns on reading X Max and Y Max as the extents with a minimum of 0, but only
            ' for lines after this one, because frameabs starts False. "E" computes the extents
            ' from PreviewLines at once.
            If Mid(GCodeLine, 3, 5) = "Frame" Then
                If Mid(GCodeLine, 16, 1) = "A" Then
                    frameabs = True
                ElseIf Mid(GCodeLine, 16, 1) = "E" Then
                    GCodeExtents()
                End If
            End If

            ' PreviewFrame later uses Rapid (FeedRate2) for the move to X0Y0 and Vector
            ' (FeedRate3) for the traced edges.
            If Mid(GCodeLine, 3, 4) = "Feed" Then
                Form1.FeedRate = getvalue(GCodeLine, 15)
            End If

            If Mid(GCodeLine, 3, 6) = "Vector" Then
                Form1.FeedRate3 = getvalue(GCodeLine, 15)
            End If

            If Mid(GCodeLine, 3, 5) = "Rapid" Then
                Form1.FeedRate2 = getvalue(GCodeLine, 15)
            End If

            If frameabs = True Then
                If Mid(GCodeLine, 3, 5) = "X Max" Then
                    frameminx = 0
                    framemaxx = getvalue(GCodeLine, 15)
                End If
                If Mid(GCodeLine, 3, 5) = "Y Max" Then
                    frameminy = 0
                    framemaxy = getvalue(GCodeLine, 15)
                End If
            End If

        Next

        ' The anchor becomes the G92 position in PreviewFrame, so the machine's current spot is
        ' treated as that corner. For example, with min 0,0 and max 100,60, C gives 50,30 and UL
        ' gives 0,60.
        If pos = 1 Then
            framecenterx = frameminx
            framecentery = framemaxy
        ElseIf pos = 2 Then
            framecenterx = framemaxx
            framecentery = framemaxy
        ElseIf pos = 3 Then
            framecenterx = framemaxx
            framecentery = frameminy
        ElseIf pos = 4 Then
            framecenterx = frameminx + ((framemaxx - frameminx) / 2)
            framecentery = frameminy + ((framemaxy - frameminy) / 2)
        Else
            framecenterx = frameminx
            framecentery = frameminy
        End If

    End Sub

    ''' <summary>
    ''' Scans PreviewLines for the smallest and largest X and Y. The sentinels are replaced by the
    ''' first coordinate found. If no line has an X or Y, min stays 99999 and max stays -99999.
    ''' </summary>
    Private Sub GCodeExtents()

        Dim xloc
        Dim posX As Single = -1
        Dim yloc
        Dim posY As Single = -1

        ' These sentinels make the first X or Y found replace both the min and the max.
        framemaxx = -99999
        framemaxy = -99999
        frameminx = 99999
        frameminy = 99999

        Dim LineChars As String

        For Each LineChars In PreviewLines

            ' Lines starting with G92 or G00 are skipped, so offset lines and rapid moves do not
            ' widen the frame.
            If Strings.Left(LineChars, 3) <> "G92" And Strings.Left(LineChars, 3) <> "G00" Then

                ' IndexOf finds the first X or Y anywhere in the line, and the value is read from
                ' just after that letter. For "G01 X12.5Y3", xloc is 4 and getvalue starts at 5. A
                ' line without X keeps the old posX, but the old value is not compared again.
                xloc = LineChars.IndexOf("X")
                yloc = LineChars.IndexOf("Y")
                If xloc > -1 Then posX = getvalue(LineChars, xloc + 1)
                If yloc > -1 Then posY = getvalue(LineChars, yloc + 1)

                If xloc > -1 Then
                    If posX > framemaxx Then framemaxx = posX
                    If posX < frameminx Then frameminx = posX
                End If

                If yloc > -1 Then
                    If posY > framemaxy Then framemaxy = posY
                    If posY < frameminy Then frameminy = posY
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Uses the frame min, max and center values as they stand; this method does not recompute
    ''' them. The sequence sets millimetres, turns the laser off, selects absolute mode and rapids
    ''' to X0Y0. G92 then declares that spot to be the anchor, so the later absolute G01 moves trace
    ''' the min/max rectangle around it.
    ''' </summary>
    Private Sub PreviewFrame()

        Dim Power As Integer
        Dim Laser As String

        ' M03 is used normally; M04 is used when the constant power rate item is checked.
        If ConstantPowerRateToolStripMenuItem.Checked = False Then
            Laser = "M03"
        Else
            Laser = "M04"
        End If

        StatusTimer.Enabled = False
        RunStatusTimer.Enabled = False
        mode = 2
        LinesOK = 0
        OKCount = 0

        ' PFPower 1 takes NumericUpDown1's value, rounded to an Integer. Any other value traces at
        ' power 0.
        If PFPower = 1 Then
            Power = NumericUpDown1.Value
        Else
            Power = 0
        End If

        SendLine("G21")
        SendLine("M05")
        SendLine("G90")
        ' Lines go out in batches of three, and each batch waits for its replies: OKCount must
        ' reach 3, then 6, 9 and 12. The final four lines are sent without waiting.
        Do Until OKCount >= 3 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop
        SendLine("G00 X0Y0 F" & Form1.FeedRate2.ToString)

        ' For example, with a UL anchor on a 100 by 60 frame, this sends G92 X0Y60. The current
        ' spot then reads as (0,60), and the first G01 to X0Y0 moves down by 60.
        SendLine("G92 X" & framecenterx.ToString & "Y" & framecentery.ToString)
        SendLine("G90")
        Do Until OKCount >= 6 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("G01 X" & frameminx.ToString & "Y" & frameminy.ToString & " F" & Form1.FeedRate3.ToString)
        SendLine(Laser & " S" & Power.ToString)
        ' Every edge after the first carries the laser word and S power. With PFPower 0, all edges
        ' run at S0.
        SendLine("G01 X" & frameminx.ToString & "Y" & framemaxy.ToString & Laser & " S" & Power.ToString)

        Do Until OKCount >= 9 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        SendLine("G01 X" & framemaxx.ToString & "Y" & framemaxy.ToString & Laser & " S" & Power.ToString)
        SendLine("G01 X" & framemaxx.ToString & "Y" & frameminy.ToString & Laser & " S" & Power.ToString)
        SendLine("G01 X" & frameminx.ToString & "Y" & frameminy.ToString & Laser & " S" & Power.ToString)

        Do Until OKCount >= 12 OrElse Not SerialPort.IsOpen
            Application.DoEvents()
        Loop

        ' The laser is switched off and the head returns to the anchor coordinates, which is the
        ' physical spot where G92 was applied. G92 X0Y0 then makes that spot the origin again, so
        ' the coordinate frame matches the one before the preview.
        SendLine(Laser & " S0")
        SendLine("M05")
        SendLine("G00 X" & framecenterx.ToString & "Y" & framecentery.ToString)
        SendLine("G92 X0Y0")

        ' Mode 1 and zeroed counters are restored before status polling resumes.
        mode = 1
        LinesOK = 0
        OKCount = 0
        StatusTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Jogs Z down by StepSize at FeedRate in relative mode, and only when benbox is False. G91
    ''' stays in effect afterwards; the Z-home button and the frame preview send G90 before absolute
    ''' moves.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If benbox = False Then
            mode = 1
            SendLine("G91G00Z-" & Form1.StepSize & "F" & Form1.FeedRate.ToString)
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If benbox = False Then
            mode = 1
            SendLine("G91G00Z" & Form1.StepSize & "F" & Form1.FeedRate.ToString)
        End If
    End Sub

    ''' <summary>
    ''' A right-click zeroes Z at the current height with G92. Any other button moves to Z0 in
    ''' absolute mode at FeedRate.
    ''' </summary>
    Private Sub Button8_MouseDown(sender As Object, e As MouseEventArgs) Handles Button8.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mode = 1
            SendLine("G92Z0")
            MessageTB.AppendText("Z Origin Set (Home)" & vbCrLf)
        Else
            mode = 1
            SendLine("G90G00Z0 F" & Form1.FeedRate.ToString)
        End If
    End Sub

    Private Sub ZPos_DoubleClick(sender As Object, e As EventArgs) Handles ZPos.DoubleClick
        ' Toggles machinepos and copies it into the menu check and the saved setting. Setting
        ' Checked in code does not raise the menu item's Click, so its handler does not run here.
        machinepos = Not machinepos
        If machinepos = True Then
            MachineCoordinatesToolStripMenuItem.Checked = True
        Else
            MachineCoordinatesToolStripMenuItem.Checked = False
        End If
        If machinepos = True Then
            My.Settings.lcmachcoord = True
        Else
            My.Settings.lcmachcoord = False
        End If
    End Sub

    Private Sub GCodeEditedUpdate()

        ' Does nothing when xlgcode is True. Otherwise the editor's non-empty lines become the new
        ' Form1.FileLines.
        If xlgcode = True Then Exit Sub
        MessageTB.AppendText("G-Code Updates" & vbCrLf)
        Try
            ' The lists are cleared when LinesGenerated is True and newly allocated otherwise.
            ' This path relies on the lists already existing whenever LinesGenerated is True.
            If Form1.LinesGenerated = True Then
                Form1.FileLines.Clear()
                SendLines.Clear()
                PreviewLines.Clear()
            Else
                Form1.FileLines = New List(Of String)
                SendLines = New List(Of String)
                PreviewLines = New List(Of String)
            End If
            For Each line As String In GCodeTB.Lines
                If Not String.IsNullOrEmpty(line) Then
                    Form1.FileLines.Add(line)
                End If
            Next
            ' LinesGenerated stays true while DisplayGCode runs. Afterwards it is set again from
            ' whether PreviewLines ended up holding any lines.
            Form1.LinesGenerated = True
            Form1.GCodeOpened = True
            DisplayGCode()
            ' GCodeChanged is cleared only after DisplayGCode succeeds. If an exception occurs, it
            ' keeps its earlier value and LinesGenerated becomes False.
            GCodeChanged = False
            If PreviewLines.Count > 0 Then
                Form1.LinesGenerated = True
            Else
                Form1.LinesGenerated = False
            End If
        Catch ex As Exception
            Form1.LinesGenerated = False
            MessageBox.Show("Edited G-Code could not be processed", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub DebugCB_CheckedChanged(sender As Object, e As EventArgs) Handles DebugCB.CheckedChanged
        If DebugCB.Checked = True Then
            ' Heights scale with dpiY so the layout follows screen DPI. At 96 dpi, the expanded
            ' log is the form height minus about 134 px, and the collapsed log is about 90 px.
            MessageTB.Height = Me.Height - (1.3916666666666666 * dpiY)
            UserSendTB.Visible = True
            Label1.Visible = True
            ' Setting the menu check in code does not raise its Click, so the two handlers cannot
            ' call each other in a loop.
            AdvancedModeToolStripMenuItem.Checked = True
            My.Settings.lcdebug = True
        Else
            MessageTB.Height = 0.9416666666666667 * dpiY
            UserSendTB.Visible = False
            Label1.Visible = False
            AdvancedModeToolStripMenuItem.Checked = False
            My.Settings.lcdebug = False
        End If
        ResizeElements()
    End Sub

    Private Sub UserSendTB_GotFocus(sender As Object, e As EventArgs) Handles UserSendTB.GotFocus
        ' Clears cursorkeys whenever the command box gets focus.
        cursorkeys = False
    End Sub

    Private Sub UserSendTB_KeyDown(sender As Object, e As KeyEventArgs) Handles UserSendTB.KeyDown
        ' Enter sends the typed text exactly as it is, even when it is empty, and then clears the
        ' box.
        If e.KeyCode = Keys.Return Then
            SendLine(UserSendTB.Text)
            UserSendTB.Text = ""
        End If
    End Sub

    Private Sub StartupTimer_Tick(sender As Object, e As EventArgs) Handles StartupTimer.Tick
        ' This timer is one-shot: it turns itself off on the first tick, then enables the jog,
        ' laser and send controls and starts status polling.
        StartupTimer.Enabled = False
        JogPanel.Enabled = True
        LaserOnButton.Enabled = True
        LaserOffButton.Enabled = True
        LaserPulseButton.Enabled = True
        SendGCode.Enabled = True
        StatusTimer.Enabled = True
    End Sub

    Private Sub ConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectToolStripMenuItem.Click
        If SerialPort.IsOpen = False Then
            SerialPorts()
        End If
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisconnectToolStripMenuItem.Click
        ' A disconnect during a send (mode 2) aborts the send first, before the port closes.
        ' Controls are re-enabled if BufferPanel is not the default color or the ControlBox is
        ' hidden.
        If mode = 2 Then ' disconnect while sending gcode
            mode = 9
            AbortSend()
        End If

        pausedGCode = False
        If BufferPanel.BackColor <> SystemColors.Control Then
            EnableControls()
        End If

        If Me.ControlBox = False Then
            EnableControls()
        End If

        ' The port is closed before the UI resets. Mode 9 and the stopped timers mean no status
        ' polls are sent afterwards.
        If SerialPort.IsOpen = True Then SerialPort.Close()
        disablemenus()
        Connected = False
        UserSendTB.Enabled = False
        GCodeTB.ReadOnly = False
        mode = 9
        StatusTimer.Enabled = False
        RunStatusTimer.Enabled = False
        MessageTB.Clear()
        Me.Refresh()
        ConnectPanel.Visible = True
        XYPanel.Visible = False
        JogPanel.Enabled = False
        LaserOnButton.Enabled = False
        LaserOffButton.Enabled = False
        LaserPulseButton.Enabled = False
        SendGCode.Enabled = False
        grbl = False
        ConnectToolStripMenuItem.Text = "Connect"
    End Sub

    Private Sub SendDefaultParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendDefaultParametersToolStripMenuItem.Click
        Dim result As DialogResult
        result = MessageBox.Show("Upload default parameters?" & vbCrLf & vbCrLf & "Your current settings will be overwritten.", "Grbl Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Only Yes starts the upload, which blocks until each line is acknowledged or the port
        ' closes.
        If result = DialogResult.Yes Then grbldefaultsettings()
    End Sub

    Private Sub EngraveFrameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EngraveFrameToolStripMenuItem.Click
        If Form1.CNCModeZToolStripMenuItem.Checked Then
            Exit Sub
        End If

        ' A LinesTotal of 0 means nothing is loaded, so no frame is traced. This handler differs
        ' from TraceFrame only in its prompt and in PFPower 1.
        If LinesTotal = 0 Then
            Exit Sub
        End If

        Dim result As DialogResult
        If Form1.SilentModeToolStripMenuItem.Checked Then
            result = DialogResult.Yes
        Else
            result = MessageBox.Show("Laser preview frame?", "Preview Frame", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If result = DialogResult.No Then Exit Sub

        PFPower = 1
        PreviewFrame()
    End Sub

    Private Sub TraceFrameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TraceFrameToolStripMenuItem.Click
        If Form1.CNCModeZToolStripMenuItem.Checked Then
            Exit Sub
        End If
        If LinesTotal = 0 Then
            Exit Sub
        End If

        Dim result As DialogResult
        If Form1.SilentModeToolStripMenuItem.Checked Then
            result = DialogResult.Yes
        Else
            result = MessageBox.Show("Show preview frame?", "Preview Frame", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If result = DialogResult.No Then Exit Sub

        PFPower = 0
        PreviewFrame()
    End Sub

    Private Sub SendGCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendGCodeToolStripMenuItem.Click
        ' Sending is skipped when no lines are loaded.
        If LinesTotal = 0 Then
            Exit Sub
        End If

        SendGCodeNow()
    End Sub

    Private Sub AutoConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoConnectToolStripMenuItem.Click
        If AutoConnectToolStripMenuItem.Checked = True Then
            My.Settings.lcautoconnect = True
        Else
            My.Settings.lcautoconnect = False
        End If
    End Sub

    Private Sub AdvancedModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdvancedModeToolStripMenuItem.Click
        If AdvancedModeToolStripMenuItem.Checked = True Then
            ' Setting DebugCB.Checked raises its CheckedChanged only when the value actually
            ' changes; that handler does the resizing and also saves lcdebug.
            DebugCB.Checked = True
        Else
            DebugCB.Checked = False
        End If
        If AdvancedModeToolStripMenuItem.Checked = True Then
            My.Settings.lcdebug = True
        Else
            My.Settings.lcdebug = False
        End If
    End Sub

    Private Sub DisplayGrblParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayGrblParametersToolStripMenuItem.Click
        SendLine("$$")
    End Sub

    ''' <summary>
    ''' Both branches send G92X0Y0. The benbox branch also zeroes currX and currY locally and
    ''' refreshes its status message.
    ''' </summary>
    Private Sub SetOriginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetOriginToolStripMenuItem.Click
        If benbox = True Then
            SendLine("G92X0Y0")
            currX = 0
            currY = 0
            benboxStatusMsg()
        Else
            SendLine("G92X0Y0")
        End If

        MessageTB.AppendText("Origin Set (Home)" & vbCrLf)
    End Sub

    Private Sub MachineCoordinatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MachineCoordinatesToolStripMenuItem.Click
        If MachineCoordinatesToolStripMenuItem.Checked = True Then
            machinepos = True
        Else
            machinepos = False
        End If
        If MachineCoordinatesToolStripMenuItem.Checked = True Then
            My.Settings.lcmachcoord = True
        Else
            My.Settings.lcmachcoord = False
        End If
    End Sub

    Private Sub ZAxisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZAxisToolStripMenuItem.Click
        ' The check state is mirrored into Form1's Z-axis item and the cncmode setting, and the
        ' layout is redrawn.
        If ZAxisToolStripMenuItem.Checked = True Then
            Form1.LaserEnableZAxisToolStripMenuItem.Checked = True
        Else
            Form1.LaserEnableZAxisToolStripMenuItem.Checked = False
        End If
        If ZAxisToolStripMenuItem.Checked = True Then
            My.Settings.cncmode = True
        Else
            My.Settings.cncmode = False
        End If
        ResizeElements()
    End Sub

    Private Sub NanoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NanoToolStripMenuItem.Click
        ' Nano and Mega act as a pair: checking one unchecks the other. Unchecking Nano saves 1,
        ' as if Mega were chosen, even though Mega's check is not set.
        If NanoToolStripMenuItem.Checked = True Then
            MegaToolStripMenuItem.Checked = False
        End If
        If NanoToolStripMenuItem.Checked = True Then
            My.Settings.lcmicrocontroller = 0
        Else
            My.Settings.lcmicrocontroller = 1
        End If
    End Sub

    Private Sub MegaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MegaToolStripMenuItem.Click
        If MegaToolStripMenuItem.Checked = True Then
            NanoToolStripMenuItem.Checked = False
        End If
        If MegaToolStripMenuItem.Checked = True Then
            My.Settings.lcmicrocontroller = 1
        Else
            My.Settings.lcmicrocontroller = 0
        End If
    End Sub

    Private Sub OverrideLaserPowerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OverrideLaserPowerToolStripMenuItem.Click

        ' Nothing happens when no lines are loaded or when xlgcode is True.
        If LinesTotal = 0 Then Exit Sub
        If xlgcode = True Then Exit Sub

        Dim result As DialogResult = MessageBox.Show("Override G-Code Laser Power?", "Override Power", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Any answer other than Yes turns the laser override off. If the feed override is still
        ' on, ModifySData reapplies it and the distance and time are recalculated; otherwise
        ' StripData rebuilds plain data.
        If result <> DialogResult.Yes Then
            NumericUpDown1.BackColor = SystemColors.Window
            LaserOverride = False
            If FeedOverride = True Then
                ModifySData()
                CalcDistance()
                PrintEstimateTime()
            Else
                StripData()
                PrintEstimateTime()
            End If
            Exit Sub
        End If

        ' A tomato background marks the power box as overriding the file's values. This path calls
        ' ModifySData without refreshing the time estimate.
        NumericUpDown1.BackColor = Color.Tomato
        LaserOverride = True
        ModifySData()

    End Sub

    Private Sub OverrideFeedRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OverrideFeedRateToolStripMenuItem.Click

        If LinesTotal = 0 Then Exit Sub
        If xlgcode = True Then Exit Sub

        Try
            ' Any exception while reading or converting the reply counts as a cancel: the feed
            ' override is switched off and the send data is rebuilt, keeping the laser override if
            ' it is active.
            mFeedRate = InputBox("Enter Feed Rate (mm/minute):", "Feed Rate", Form1.FeedRate)
        Catch ex As Exception
            NumericUpDown2.BackColor = SystemColors.Window
            FeedOverride = False
            If LaserOverride = True Then
                ModifySData()
                PrintEstimateTime()
            Else
                StripData()
                PrintEstimateTime()
            End If
            Exit Sub
        End Try

        ' On success, the feed box is tinted and ModifySData and CalcDistance apply the new rate.
        NumericUpDown2.BackColor = Color.Tomato
        FeedOverride = True
        ModifySData()
        CalcDistance()
    End Sub

End Class
