' Drives the Grbl-related menu items of the form. Homing, axis direction inversion, motor idle
' hold, sleep, status polling rate and machine travel size are changed by sending `$` setting
' lines through SendLine, and several checkbox states are copied into My.Settings. It also loads a
' G-code file into Form1.FileLines and scans it for the highest F feed value. It manages six named
' position presets, stored one per line in ValleRioDefaults.txt as backslash-separated fields:
' name, machine X/Y/Z, then work X/Y/Z. LoadDefaultsFile fills defaultlist and UseDefaults copies
' it onto the six preset items; a right-click on an item saves the current positions through
' SetDefault, and a left-click moves to the saved point through GetDefault.
Imports System.IO.Ports
Imports System.Text
Imports System.IO

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Treats Checked as the requested state. When it is set, the user must confirm the homing
    ''' parameters $23 to $26 first, and only a Yes sends $22=1 (Grbl's homing enable). A No
    ''' unchecks the item again so the menu does not show homing as on when it was never sent.
    ''' Unchecking sends $22=0. The homer/home images on HomeButton show which mode is active.
    ''' </summary>
    Private Sub HomeSwitchesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomeSwitchesToolStripMenuItem.Click
        If HomeSwitchesToolStripMenuItem.Checked = True Then
            Dim response As DialogResult = MessageBox.Show("Please confirm Grbl parameters $23 through $26 have been configured for your system?", "Home Switch Configuration", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If response = Windows.Forms.DialogResult.Yes Then
                SendLine("$22=1")
                HomeButton.BackgroundImage = My.Resources.Resources.homer
            Else
                HomeSwitchesToolStripMenuItem.Checked = False
                HomeButton.BackgroundImage = My.Resources.Resources.home
            End If
        Else
            SendLine("$22=0")
            HomeButton.BackgroundImage = My.Resources.Resources.home
        End If
    End Sub

    ''' <summary>
    ''' All three swap items call the same routine, which rebuilds the whole mask from every
    ''' checkbox, so which item was clicked does not matter.
    ''' </summary>
    Private Sub SwapXAxisDirectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapXAxisDirectionToolStripMenuItem.Click
        ChangeAxisDir()
    End Sub

    Private Sub SwapYAxisDirectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapYAxisDirectionToolStripMenuItem.Click
        ChangeAxisDir()
    End Sub

    Private Sub SwapZAxisDirectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapZAxisDirectionToolStripMenuItem.Click
        ChangeAxisDir()
    End Sub

    ''' <summary>
    ''' Builds Grbl's $3 direction-invert bitmask from the checkboxes: X adds 1, Y adds 2, Z adds 4.
    ''' Example: X and Z checked gives 1+4=5, sent as "$3=5"; none checked sends "$3=0". The same
    ''' value is kept in AxisDir.
    ''' </summary>
    Private Sub ChangeAxisDir()
        Dim mask As Integer = 0
        If SwapXAxisDirectionToolStripMenuItem.Checked = True Then mask += 1
        If SwapYAxisDirectionToolStripMenuItem.Checked = True Then mask = mask + 2
        If SwapZAxisDirectionToolStripMenuItem.Checked = True Then mask = mask + 4

        SendLine("$3=" + mask.ToString)

        AxisDir = mask

    End Sub

    ''' <summary>
    ''' Only persists the choice in My.Settings.lcspdtr; nothing is sent to the serial port here.
    ''' </summary>
    Private Sub DTRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DTRToolStripMenuItem.Click
        If DTRToolStripMenuItem.Checked Then

            My.Settings.lcspdtr = True
        Else
            My.Settings.lcspdtr = False

        End If

    End Sub

    ''' <summary>
    ''' Without home switches, the current point becomes the origin: G10 P1 L20 X0 Y0 Z0 rewrites
    ''' the first work offset so the present position reads zero. With switches, the $H homing cycle
    ''' is started instead. Homing and machinehomed are set as soon as the command is sent, not when
    ''' the controller replies.
    ''' </summary>
    Private Sub HomeMachineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomeMachineToolStripMenuItem.Click
        If HomeSwitchesToolStripMenuItem.Checked <> True Then
            SendLine("G10P1L20X0Y0Z0")
            MessageTB.AppendText("Machine Home Set" + vbCrLf)
        Else
            Homing = True
            MessageTB.AppendText("Homing... please wait." + vbCrLf)
            SendLine("$H")
            machinehomed = True

        End If

    End Sub
    ''' <summary>
    ''' Enables every machine-related item once a connection exists and disables Connect;
    ''' disablemenus below sets each of the same items to the opposite state.
    ''' </summary>
    Private Sub enablemenus()
        EngraveFrameToolStripMenuItem.Enabled = True
        TraceFrameToolStripMenuItem.Enabled = True
        SendGCodeToolStripMenuItem.Enabled = True
        SetOriginToolStripMenuItem.Enabled = True
        HomeMachineToolStripMenuItem.Enabled = True
        DisplayGrblParametersToolStripMenuItem.Enabled = True
        SendDefaultParametersToolStripMenuItem.Enabled = True
        ClearGrblPositionsToolStripMenuItem.Enabled = True
        ResetGrblParametersToolStripMenuItem.Enabled = True
        HomeSwitchesToolStripMenuItem.Enabled = True
        SwapXAxisDirectionToolStripMenuItem.Enabled = True
        SwapYAxisDirectionToolStripMenuItem.Enabled = True
        SwapZAxisDirectionToolStripMenuItem.Enabled = True
        RotaryAxisToolStripMenuItem.Enabled = True
        ConnectToolStripMenuItem.Enabled = False

    End Sub
    Private Sub disablemenus()
        EngraveFrameToolStripMenuItem.Enabled = False
        TraceFrameToolStripMenuItem.Enabled = False
        SendGCodeToolStripMenuItem.Enabled = False
        SetOriginToolStripMenuItem.Enabled = False
        HomeMachineToolStripMenuItem.Enabled = False
        DisplayGrblParametersToolStripMenuItem.Enabled = False
        SendDefaultParametersToolStripMenuItem.Enabled = False
        ClearGrblPositionsToolStripMenuItem.Enabled = False
        ResetGrblParametersToolStripMenuItem.Enabled = False
        HomeSwitchesToolStripMenuItem.Enabled = False
        SwapXAxisDirectionToolStripMenuItem.Enabled = False
        SwapYAxisDirectionToolStripMenuItem.Enabled = False
        SwapZAxisDirectionToolStripMenuItem.Enabled = False
        RotaryAxisToolStripMenuItem.Enabled = False
        ConnectToolStripMenuItem.Enabled = True

    End Sub


    ''' <summary>
    ''' Only persists the choice in My.Settings.lcresetwco.
    ''' </summary>
    Private Sub ResetWorkpieceOriginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetWorkpieceOriginToolStripMenuItem.Click
        If ResetWorkpieceOriginToolStripMenuItem.Checked = True Then
            My.Settings.lcresetwco = True
        Else
            My.Settings.lcresetwco = False
        End If

    End Sub


    ''' <summary>
    ''' Sets the check state by hand on mouse down. A right button toggles between Indeterminate and
    ''' Unchecked; any other button toggles between Checked and Unchecked. Example: from Checked, a
    ''' right click gives Indeterminate; from Indeterminate, a left click gives Checked.
    ''' </summary>
    Private Sub DebugCB_MouseDown(sender As Object, e As MouseEventArgs) Handles DebugCB.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If DebugCB.CheckState <> CheckState.Indeterminate Then
                DebugCB.CheckState = CheckState.Indeterminate
            Else
                DebugCB.CheckState = CheckState.Unchecked
            End If
        ElseIf DebugCB.CheckState <> CheckState.Checked Then
            DebugCB.CheckState = CheckState.Checked
        Else
            DebugCB.CheckState = CheckState.Unchecked
        End If

    End Sub


    ''' <summary>
    ''' Creates Form1.FileLines, SendLines and PreviewLines the first time through, while
    ''' Form1.LinesGenerated is False. The error path resets that flag, so the lists are created
    ''' again on the next load.
    ''' </summary>
    Private Sub LoadGCode()
        Dim FILE_NAME As String
        Dim TextLine As String

        If Form1.LinesGenerated = False Then
            Form1.FileLines = New List(Of String)
            SendLines = New List(Of String)
            PreviewLines = New List(Of String)
            Form1.LinesGenerated = True

        End If


        ' Cancel or a blank file name returns without touching the lists, so any previously loaded
        ' program stays in place.
        Dim result As DialogResult = OpenGCodeDialog.ShowDialog()
        If result = DialogResult.OK Then

            FILE_NAME = OpenGCodeDialog.FileName
            If FILE_NAME <> "" Then
                Try

                    ' The lists are emptied before the file is read. A read that throws therefore
                    ' leaves them empty, and the catch block clears LinesGenerated.
                    Form1.FileLines.Clear()
                    SendLines.Clear()
                    PreviewLines.Clear()
                    Dim read = File.ReadAllLines(OpenGCodeDialog.FileName)

                    ' Files of more than 1000 lines are refused unless Form1.userValid is 15. The
                    ' lists were already cleared, and GCodeOpened is not set on this path.
                    If Form1.userValid <> 15 AndAlso read.Count > 1000 Then
                        MessageBox.Show("Please register to load G-code with more than 1000 lines.", "Trial Limit", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Exit Sub
                    End If

                    ' Only truly empty lines are dropped; lines holding just spaces are kept.
                    For Each TextLine In read
                        If Not String.IsNullOrEmpty(TextLine) Then
                            Form1.FileLines.Add(TextLine)
                        End If

                    Next
                    ' loadedfrate ends as the largest F value found on lines whose first character
                    ' is F; an F later in a line such as "G1X5F300" is not counted. Val reads the
                    ' leading number, so "F250 ;cut" yields 250. Example: lines "F300" and "F1200"
                    ' give 1200; a file with no such lines leaves 0.
                    Form1.GCodeOpened = True
                    loadedfrate = 0.0F
                    If Form1.FileLines.Count > 0 Then
                        Dim templine As String
                        For Each templine In Form1.FileLines
                            If Microsoft.VisualBasic.Left(templine, 1) = "F" Then
                                sval = Val(Microsoft.VisualBasic.Right(templine, Len(templine) - 1))

                                If sval > loadedfrate Then
                                    loadedfrate = CType(sval, Single)

                                End If

                            End If

                        Next

                    End If

                    ' Runs only after FileLines and loadedfrate are complete. The dialog is
                    ' disposed on both the success and the error path.
                    DisplayGCode()
                    OpenGCodeDialog.Dispose()
                Catch ex As Exception
                    Form1.LinesGenerated = False
                    MessageBox.Show("Invalid File.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    OpenGCodeDialog.Dispose()
                End Try

            End If
        End If

    End Sub

    Private Sub LoadGCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadGCodeToolStripMenuItem.Click

        LoadGCode()

    End Sub



    ''' <summary>
    ''' Reads ValleRioDefaults.txt from the executable's folder. Non-blank lines are appended to
    ''' whatever defaultlist already holds, and read errors are ignored. UseDefaults runs even when
    ''' the file is missing.
    ''' </summary>
    Private Sub LoadDefaultsFile()
        Dim defaultsPath As String
        defaultsPath = Application.StartupPath + "\ValleRioDefaults.txt"

        If IO.File.Exists(defaultsPath) Then
            Dim fileEncoding As System.Text.Encoding

            Try

                ' Code page 1252 is used here and in SetDefault, so saved names read back with the
                ' same characters.
                fileEncoding = Encoding.GetEncoding(1252)
                Dim data As String() = IO.File.ReadAllLines(defaultsPath, fileEncoding)

                For Each line In data
                    If Not String.IsNullOrEmpty(line) Then
                        defaultlist.Add(line)
                    End If
                Next

            Catch ex As Exception
            End Try

        End If
        UseDefaults()

    End Sub

    Private Sub SetDefault(p As Integer)
        Dim positionName As String
        Dim defaultsPath As String
        Try
            ' The prompt is prefilled with the slot's current name, field 0. InputBox returns ""
            ' on Cancel, so Cancel and an empty entry both leave the slot unchanged. A slot index
            ' past the end of defaultlist throws, and the catch exits without saving.
            positionName = InputBox("Enter name to save current axis positions.", "Save Default", defaultlist(p).Split("\")(0))
            If positionName = "" Then
                Exit Sub

            Else
                ' Backslash is the field separator, so any backslash in the name becomes a space.
                ' Example: name "Corner", machine 10,20,-1 and work 0,0,0 gives
                ' "Corner\10\20\-1\0\0\0".
                positionName = Replace(positionName, "\", " ")
                defaultlist(p) = positionName + "\" + CStr(mposx) + "\" + CStr(mposy) + "\" + CStr(mposz) + "\" + CStr(wposx) + "\" + CStr(wposy) + "\" + CStr(wposz)

            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' Save Defaults to Output File
        defaultsPath = Application.StartupPath + "\ValleRioDefaults.txt"


        ' The whole list is rewritten, then UseDefaults refreshes the menu labels. On a write
        ' error the message is shown, but the in-memory entry keeps the new values.
        Try
            Dim fileEncoding As Encoding = Encoding.GetEncoding(1252)
            File.WriteAllLines(defaultsPath, defaultlist, fileEncoding)
            UseDefaults()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save Default", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Does nothing while the port is closed. Fields 1 to 3 are used when UseMachinePositions is
    ''' checked, otherwise fields 4 to 6. A missing slot or a short entry throws and is silently
    ''' ignored, so nothing is sent.
    ''' </summary>
    Private Sub GetDefault(p As Integer)
        If SerialPort.IsOpen = False Then Exit Sub
        Dim sposx, sposy, sposz As Single
        Try


            If UseMachinePositionsToolStripMenuItem.Checked Then
                sposx = Val(defaultlist(p).Split("\")(1))
                sposy = Val(defaultlist(p).Split("\")(2))
                sposz = Val(defaultlist(p).Split("\")(3))
            Else
                sposx = Val(defaultlist(p).Split("\")(4))
                sposy = Val(defaultlist(p).Split("\")(5))
                sposz = Val(defaultlist(p).Split("\")(6))

            End If

            ' Z is included only when the Z axis item is checked. G53 moves in machine
            ' coordinates; G90 moves in absolute work coordinates. Example:
            ' "Corner\10\20\-1\0\0\0" with machine positions and Z off sends "G53G00X10Y20F" plus
            ' Form1.FeedRate2.
            If ZAxisToolStripMenuItem.Checked = True Then
                If UseMachinePositionsToolStripMenuItem.Checked Then

                    SendLine("G53G00X" + sposx.ToString + "Y" + sposy.ToString + "Z" + sposz.ToString + "F" + Form1.FeedRate2.ToString)

                Else
                    SendLine("G90G00X" + sposx.ToString + "Y" + sposy.ToString + "Z" + sposz.ToString + "F" + Form1.FeedRate2.ToString)

                End If
            Else
                If UseMachinePositionsToolStripMenuItem.Checked Then
                    SendLine("G53G00X" + sposx.ToString + "Y" + sposy.ToString + "F" + Form1.FeedRate2.ToString)

                Else
                    SendLine("G90G00X" + sposx.ToString + "Y" + sposy.ToString + "F" + Form1.FeedRate2.ToString)

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Slots map to indices 0 to 5. A left click (Click) moves to the stored point; a right button
    ''' press (the MouseDown handlers below) stores the current point.
    ''' </summary>
    Private Sub Default1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default1ToolStripMenuItem.Click
        GetDefault(0)

    End Sub

    Private Sub Default2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default2ToolStripMenuItem.Click
        GetDefault(1)
    End Sub
    Private Sub Default3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default3ToolStripMenuItem.Click
        GetDefault(2)
    End Sub
    Private Sub Default4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default4ToolStripMenuItem.Click
        GetDefault(3)
    End Sub
    Private Sub Default5ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default5ToolStripMenuItem.Click
        GetDefault(4)
    End Sub
    Private Sub Default6ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Default6ToolStripMenuItem.Click
        GetDefault(5)
    End Sub

    ''' <summary>
    ''' Reacts to the right button only, so the same item can both recall a slot (Click) and save it
    ''' (right press).
    ''' </summary>
    Private Sub Default1ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default1ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(0)

        End If

    End Sub

    Private Sub Default2ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default2ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(1)

        End If

    End Sub

    Private Sub Default3ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default3ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(2)

        End If

    End Sub
    Private Sub Default4ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default4ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(3)

        End If

    End Sub
    Private Sub Default5ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default5ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(4)
        End If

    End Sub
    Private Sub Default6ToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles Default6ToolStripMenuItem.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetDefault(5)

        End If

    End Sub

    ''' <summary>
    ''' Acts only when defaultlist holds at least six entries; otherwise the items keep their
    ''' current text. Each of the first six entries must have seven backslash fields. The label is
    ''' field 0, and the tooltip shows machine and work coordinates. Example:
    ''' "Corner\10\20\-1\0\0\0" gives the tooltip "M10,20,-1 W0,0,0".
    ''' </summary>
    Private Sub UseDefaults()
        If defaultlist.Count > 5 Then
            Default1ToolStripMenuItem.Text = defaultlist(0).Split("\")(0)
            Default2ToolStripMenuItem.Text = defaultlist(1).Split("\")(0)
            Default3ToolStripMenuItem.Text = defaultlist(2).Split("\")(0)
            Default4ToolStripMenuItem.Text = defaultlist(3).Split("\")(0)
            Default5ToolStripMenuItem.Text = defaultlist(4).Split("\")(0)
            Default6ToolStripMenuItem.Text = defaultlist(5).Split("\")(0)
            Default1ToolStripMenuItem.ToolTipText = "M" + defaultlist(0).Split("\")(1) + "," + defaultlist(0).Split("\")(2) + "," + defaultlist(0).Split("\")(3) + " W" + defaultlist(0).Split("\")(4) + "," + defaultlist(0).Split("\")(5) + "," + defaultlist(0).Split("\")(6)
            Default2ToolStripMenuItem.ToolTipText = "M" + defaultlist(1).Split("\")(1) + "," + defaultlist(1).Split("\")(2) + "," + defaultlist(1).Split("\")(3) + " W" + defaultlist(1).Split("\")(4) + "," + defaultlist(1).Split("\")(5) + "," + defaultlist(1).Split("\")(6)
            Default3ToolStripMenuItem.ToolTipText = "M" + defaultlist(2).Split("\")(1) + "," + defaultlist(2).Split("\")(2) + "," + defaultlist(2).Split("\")(3) + " W" + defaultlist(2).Split("\")(4) + "," + defaultlist(2).Split("\")(5) + "," + defaultlist(2).Split("\")(6)
            Default4ToolStripMenuItem.ToolTipText = "M" + defaultlist(3).Split("\")(1) + "," + defaultlist(3).Split("\")(2) + "," + defaultlist(3).Split("\")(3) + " W" + defaultlist(3).Split("\")(4) + "," + defaultlist(3).Split("\")(5) + "," + defaultlist(3).Split("\")(6)
            Default5ToolStripMenuItem.ToolTipText = "M" + defaultlist(4).Split("\")(1) + "," + defaultlist(4).Split("\")(2) + "," + defaultlist(4).Split("\")(3) + " W" + defaultlist(4).Split("\")(4) + "," + defaultlist(4).Split("\")(5) + "," + defaultlist(4).Split("\")(6)
            Default6ToolStripMenuItem.ToolTipText = "M" + defaultlist(5).Split("\")(1) + "," + defaultlist(5).Split("\")(2) + "," + defaultlist(5).Split("\")(3) + " W" + defaultlist(5).Split("\")(4) + "," + defaultlist(5).Split("\")(5) + "," + defaultlist(5).Split("\")(6)

        End If
    End Sub


    Private Sub FastStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FastStatusToolStripMenuItem.Click
        If FastStatusToolStripMenuItem.Checked = True Then
            My.Settings.lcfaststatus = True
        Else
            My.Settings.lcfaststatus = False
        End If

        ' Besides persisting the flag, sets the StatusTimer interval: 50 ms when fast status is
        ' checked, 250 ms otherwise.
        If FastStatusToolStripMenuItem.Checked = True Then
            StatusTimer.Interval = 50
        Else
            StatusTimer.Interval = 250
        End If

    End Sub

    Private Sub HoldPositionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HoldPositionToolStripMenuItem.Click
        If HoldPositionToolStripMenuItem.Checked = True Then
            MessageBox.Show("Warning! Motors will remain energized and drivers may overheat.", "Disable Motor Time-Out", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Grbl's $1 is the step idle delay. A value of 255 keeps the motors energized; 25 lets
            ' them release after the delay.
            SendLine("$1=255")
        Else
            SendLine("$1=25")
        End If

        ' Byte 0x18 is Grbl's soft-reset character. It is written straight to the port rather than
        ' through SendLine, after the $1 line. mode becomes 9 and Sleep is unchecked after the
        ' reset.
        If SerialPort.IsOpen Then
            Dim bytes() As Byte = {&H18}
            SerialPort.Write(bytes, 0, 1)
            mode = 9
            SleepToolStripMenuItem.Checked = False

        End If

        ' Sleep is offered only when grblver is 1 and hold is on; in every other case it is
        ' disabled.
        If grblver = 1 AndAlso HoldPositionToolStripMenuItem.Checked = True Then
            SleepToolStripMenuItem.Enabled = True
        Else
            SleepToolStripMenuItem.Enabled = False

        End If

    End Sub


    Private Sub SleepToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SleepToolStripMenuItem.Click
        If SerialPort.IsOpen = False Then Exit Sub
        ' Checking sends $SLP. Unchecking writes the raw 0x18 soft-reset byte and then $X, Grbl's
        ' unlock command, so the controller accepts motion again. Both paths set mode to 9.
        If SleepToolStripMenuItem.Checked = True Then
            SendLine("$SLP")
            MessageTB.AppendText("Sleep Mode" + vbCrLf)
            mode = 9
        Else
            Dim bytes() As Byte = {&H18}
            SerialPort.Write(bytes, 0, 1)
            mode = 9
            SendLine("$X")
        End If
    End Sub


    ''' <summary>
    ''' Only persists the choice in My.Settings.lcjograpid.
    ''' </summary>
    Private Sub JogRapidFeedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JogRapidFeedToolStripMenuItem.Click
        If JogRapidFeedToolStripMenuItem.Checked Then

            My.Settings.lcjograpid = True
        Else
            My.Settings.lcjograpid = False

        End If

    End Sub


    Private Sub MachineSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MachineSizeToolStripMenuItem.Click
        Dim response As DialogResult
        ' My.Settings.sketchs picks the travel size: 1 gives 150x150, 2 gives 170x220, 3 gives
        ' 400x300, 4 gives 1200x850, and 5 uses the stored sketchx/sketchy. Any other value keeps
        ' the 400x300 start values. Example: sketchs=2 sends $130=170 then $131=220, Grbl's X and
        ' Y max travel.
        Dim sizeX As Integer = 400
        Dim sizeY As Integer = 300
        If My.Settings.sketchs = 1 Then
            sizeX = 150
            sizeY = 150
        End If
        If My.Settings.sketchs = 2 Then
            sizeX = 170
            sizeY = 220
        End If
        If My.Settings.sketchs = 3 Then
            sizeX = 400
            sizeY = 300
        End If
        If My.Settings.sketchs = 4 Then
            sizeX = 1200
            sizeY = 850
        End If
        If My.Settings.sketchs = 5 Then
            sizeX = My.Settings.sketchx
            sizeY = My.Settings.sketchy
        End If

        response = MessageBox.Show("This will change your Grbl machine size to match the settings used in Sketch (" + sizeX.ToString + "x" + sizeY.ToString + "), do you want to continue upload?", "Set Grbl Machine Size Parameters", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' A No answer, or a closed port, sends nothing and shows no further message.
        If response = Windows.Forms.DialogResult.Yes Then
            If SerialPort.IsOpen Then
                OKCount = 0
                SendLine("$130=" + sizeX.ToString)
                ' Blocks here, pumping UI messages through Application.DoEvents, until OKCount
                ' reaches 1, so $131 is sent only after that change. OKCount is zeroed just above so
                ' the wait needs a fresh change. If the port is closed nothing is sent and no
                ' message is shown; the wait also ends when it closes meanwhile.
                Do While OKCount < 1 AndAlso SerialPort.IsOpen
                    Application.DoEvents()
                Loop
                SendLine("$131=" + sizeY.ToString)
            End If

        End If
    End Sub


End Class
