' Handles Form3 buttons and menu items that drive a Grbl controller over SerialPort. They send
' single raw bytes, $ settings through SendLine, firmware uploads, and job-wide edits of the
' queued G-code. Several handlers rewrite every entry of SendLines in place so a loaded job
' follows the current laser option. The four machine-mode items act as one exclusive group that
' also sets benbox and rxLineEnd. Two handlers block in Application.DoEvents loops on OKCount or
' GrblFree, which nothing in these handlers changes, so each wait depends on the events it pumps.
' Option toggles such as constant power, laser D12, estimated time and rotary mode are saved
' straight to My.Settings.
Imports System.Threading

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    'Notes:
    '   M04 is constant laser power, M03 is variable power to match G1 F rates

    'rotary r/rr data


    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Writes one raw byte straight to the port with no line ending, bypassing SendLine; when
        ' the port is closed nothing is sent and nothing is shown. The other small buttons below
        ' follow the same pattern with their own byte values.
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {144}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {145}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {146}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub RunStatusTimer_Tick(sender As Object, e As EventArgs) Handles RunStatusTimer.Tick
        'send ? to grbl every so often to display gcode position
        'IMPORTANT Note: not physicial position during acceleration phase.

        If grblver = 0 Then 'not set yet
            ' With grblver still 0 the timer turns itself off instead of polling, so it stays off
            ' until something enables it again.
            RunStatusTimer.Enabled = False
            Exit Sub
        End If

        ' rtStatus is set first so it is already True while GetStatus runs.
        rtStatus = True
        GetStatus()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {153}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {155}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If SerialPort.IsOpen = True Then
            Dim msg() As Byte = {154}
            SerialPort.Write(msg, 0, 1)
        End If
    End Sub

    Private Sub UserSendTB_LostFocus(sender As Object, e As EventArgs) Handles UserSendTB.LostFocus
        ' The flag is put back to True whenever the send text box loses focus.
        cursorkeys = True
    End Sub

    Private Sub ConstantPowerRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConstantPowerRateToolStripMenuItem.Click
        ' The preference is saved before the SendLines check, so it sticks even when no job is
        ' loaded.
        If ConstantPowerRateToolStripMenuItem.Checked = True Then
            My.Settings.constantppr = True
        Else
            My.Settings.constantppr = False
        End If

        If SendLines Is Nothing Then
            Exit Sub
        End If

        Dim it As String
        Dim idx As Integer
        ' Rewrites each queued line in place: checked turns every M03 into M04, e.g. G1X5M03S500
        ' becomes G1X5M04S500, and unchecking maps M04 back to M03. Replace is case-sensitive, so
        ' a lowercase m03 is left as it is.
        For idx = 0 To SendLines.Count - 1
            it = SendLines.Item(idx)
            If ConstantPowerRateToolStripMenuItem.Checked = True Then
                it = it.Replace("M03", "M04")
            Else
                it = it.Replace("M04", "M03")
            End If

            SendLines.Item(idx) = it
        Next

    End Sub

    Private Sub ExpandMessageBoxToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ResizeElements()
    End Sub

    Private Sub UploadFirmware09gToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles UploadFirmware09gToolStripMenuItem.Click
        ' Disconnects first through the Disconnect menu's own handler, so the connection is closed
        ' before UploadFirmware starts; the argument picks the image, and every upload handler
        ' except the one passing 5 also turns laser D12 mode off.
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(0)

        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
    End Sub


    Private Sub UploadFirmware11cToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles UploadFirmware11cToolStripMenuItem.Click
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(1)

        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
    End Sub

    Private Sub UploadFirmwareLAToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles UploadFirmwareLAToolStripMenuItem.Click
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(2)

        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
    End Sub

    Private Sub UploadFirmware11dBetaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadFirmware11dBetaToolStripMenuItem.Click
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(3)

        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
    End Sub

    Private Sub UploadFirmware11eNoPWMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadFirmware11eNoPWMToolStripMenuItem.Click
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(5)

        ' The no-PWM image is the only upload that switches laser D12 mode on, both in the menu
        ' and in settings.
        LaserD12ToolStripMenuItem.Checked = True
        My.Settings.laserd12 = True
    End Sub

    Private Sub LaserD12ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserD12ToolStripMenuItem.Click
        ' Each of the four mode handlers unchecks the other three items, clears the settings they
        ' own, and sets benbox and rxLineEnd for its own mode.
        GrbldefaultToolStripMenuItem.Checked = False
        BenboxToolStripMenuItem.Checked = False
        LaserBotExperimentalToolStripMenuItem.Checked = False
        My.Settings.laserbotmode = False
        benbox = False
        rxLineEnd = vbCrLf
        If LaserD12ToolStripMenuItem.Checked = True Then
            My.Settings.laserd12 = True
        Else
            My.Settings.laserd12 = False
        End If

        ' If the click left D12 unchecked, nothing in the group is checked, so Grbl default is
        ' checked as a fallback; every mode handler ends its group logic with this same test.
        If GrbldefaultToolStripMenuItem.Checked = False And BenboxToolStripMenuItem.Checked = False And LaserD12ToolStripMenuItem.Checked = False And LaserBotExperimentalToolStripMenuItem.Checked = False Then
            GrbldefaultToolStripMenuItem.Checked = True
        End If

        If SendLines Is Nothing Then
            Exit Sub
        End If

        Dim it As String
        Dim idx As Integer
        ' With D12 on, every M03S0 becomes M05, e.g. G0X1M03S0 becomes G0X1M05. Turning it off
        ' maps M05 back to M03S0, but only on lines of at least five characters, so a bare M05
        ' line is left alone.
        For idx = 0 To SendLines.Count - 1
            it = SendLines.Item(idx)
            If LaserD12ToolStripMenuItem.Checked = True Then
                it = it.Replace("M03S0", "M05")
            Else
                If Len(it) >= 5 Then
                    it = it.Replace("M05", "M03S0")
                End If
            End If

            SendLines.Item(idx) = it
        Next
    End Sub

    Private Sub ResetGrblParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetGrblParametersToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("Reset Grbl Parameters?" & vbCrLf & vbCrLf & "Your current $ values will be overwritten.", "Grbl Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            ' The reset is sent only on Yes; No sends nothing.
            SendLine("$RST=$")
        End If
    End Sub

    Private Sub ClearGrblPositionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearGrblPositionsToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("Clear Grbl Positions?" & vbCrLf & vbCrLf & "Your stored coordinates will be deleted.", "Grbl Clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            SendLine("$RST=#")
        End If
    End Sub

    Private Sub FailSafeModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FailSafeModeToolStripMenuItem.Click
        ' Only unchecking asks for confirmation, and any answer but Yes puts the check back.
        ' Re-enabling has no prompt, and nothing is written to My.Settings here.
        If FailSafeModeToolStripMenuItem.Checked = False Then
            Dim result As DialogResult = MessageBox.Show("Disable Fail-Safe Mode?" & vbCrLf & vbCrLf & "Not recommended as communication errors could leave the laser enabled." & vbCrLf & vbCrLf & "Note: This setting is not stored for safety reasons.", "Grbl Error Handling", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If result <> DialogResult.Yes Then
                FailSafeModeToolStripMenuItem.Checked = True
            End If
        End If
    End Sub

    Private Sub CheckModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckModeToolStripMenuItem.Click
        ' $C toggles Grbl's check mode, in which G-code is parsed but not run; sending it again
        ' switches the mode back off.
        SendLine("$C")
    End Sub

    Private Sub LaserBotExperimentalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserBotExperimentalToolStripMenuItem.Click
        GrbldefaultToolStripMenuItem.Checked = False
        BenboxToolStripMenuItem.Checked = False
        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
        benbox = False
        ' LaserBot sets rxLineEnd to a bare line feed, while the other three modes set CR LF.
        rxLineEnd = vbLf
        If LaserBotExperimentalToolStripMenuItem.Checked Then
            My.Settings.laserbotmode = True
        Else
            My.Settings.laserbotmode = False
        End If

        If GrbldefaultToolStripMenuItem.Checked = False And BenboxToolStripMenuItem.Checked = False And LaserD12ToolStripMenuItem.Checked = False And LaserBotExperimentalToolStripMenuItem.Checked = False Then
            GrbldefaultToolStripMenuItem.Checked = True
        End If

        ' StripData runs after the mode flags and line ending are set, so it sees the LaserBot
        ' state.
        StripData()
    End Sub

    Private Sub GCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GCodeToolStripMenuItem.Click

        ' Return if lines to send Is empty
        If IsNothing(SendLines) Then
            Exit Sub
        End If

        ' Rebuilds the whole text box. Checked shows the queued SendLines; unchecked shows
        ' FileLines from Form1's default instance. AppendLine puts a newline after every line. The
        ' Nothing check covers SendLines only.
        Dim sb = New System.Text.StringBuilder()

        If GCodeToolStripMenuItem.Checked Then
            Dim Line1 As String
            For Each Line1 In SendLines
                sb.AppendLine(Line1)
            Next
        Else
            Dim Line2 As String
            For Each Line2 In Form1.FileLines
                sb.AppendLine(Line2)
            Next
        End If
        GCodeTB.Text = sb.ToString()
    End Sub

    Private Sub GrbldefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrbldefaultToolStripMenuItem.Click
        BenboxToolStripMenuItem.Checked = False
        LaserD12ToolStripMenuItem.Checked = False
        LaserBotExperimentalToolStripMenuItem.Checked = False
        My.Settings.laserbotmode = False
        My.Settings.laserd12 = False
        benbox = False
        rxLineEnd = vbCrLf
        ' Unchecking Grbl default directly leaves the group empty, so this test re-checks it; the
        ' item cannot be turned off by itself.
        If GrbldefaultToolStripMenuItem.Checked = False And BenboxToolStripMenuItem.Checked = False And LaserD12ToolStripMenuItem.Checked = False And LaserBotExperimentalToolStripMenuItem.Checked = False Then
            GrbldefaultToolStripMenuItem.Checked = True
        End If

    End Sub

    Private Sub BenboxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BenboxToolStripMenuItem.Click
        GrbldefaultToolStripMenuItem.Checked = False
        LaserD12ToolStripMenuItem.Checked = False
        LaserBotExperimentalToolStripMenuItem.Checked = False
        My.Settings.laserbotmode = False
        My.Settings.laserd12 = False
        ' Benbox is the only mode that sets benbox to True; StopSendButton skips its GrblFree wait
        ' while it is set.
        benbox = True
        rxLineEnd = vbCrLf
        If GrbldefaultToolStripMenuItem.Checked = False And BenboxToolStripMenuItem.Checked = False And LaserD12ToolStripMenuItem.Checked = False And LaserBotExperimentalToolStripMenuItem.Checked = False Then
            GrbldefaultToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub EstimatedTimeRemainingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstimatedTimeRemainingToolStripMenuItem.Click
        If EstimatedTimeRemainingToolStripMenuItem.Checked = True Then
            My.Settings.etr = True
        Else
            My.Settings.etr = False
        End If
    End Sub

    Private Sub LaserModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaserModeToolStripMenuItem.Click
        If LaserModeToolStripMenuItem.Checked Then
            ' $32 is Grbl's laser mode setting; the value sent follows the item's check state
            ' after the click.
            SendLine("$32=1")
        Else
            SendLine("$32=0")
        End If
    End Sub

    Private Sub ReducedAccelerationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReducedAccelerationToolStripMenuItem.Click
        ' The handler sets Checked itself. When unchecked it sends the reduced pair $120=200 and
        ' $121=200 (Grbl's X and Y acceleration) and then checks the item. When checked it sends
        ' 800 for both and unchecks it. A closed port changes nothing.
        If ReducedAccelerationToolStripMenuItem.Checked = False Then
            If SerialPort.IsOpen Then
                ' OKCount is zeroed just before the send so the loop below counts only the reply
                ' to $120.
                OKCount = 0
                SendLine("$120=200")
                ' Pumps UI events until the ok for $120 is counted, so $121 is sent only after
                ' $120 is acknowledged. The wait ends when the port closes, and an error reply
                ' (OKCount 999) leaves $121 and the check mark as they were.
                Do While OKCount < 1 AndAlso SerialPort.IsOpen
                    Application.DoEvents()
                Loop
                If OKCount < 1 OrElse OKCount >= 999 Then Exit Sub
                SendLine("$121=200")
                ReducedAccelerationToolStripMenuItem.Checked = True
            End If
        Else
            If SerialPort.IsOpen Then
                OKCount = 0
                SendLine("$120=800")
                ' Same wait as in the other branch, for the restoring pair.
                Do While OKCount < 1 AndAlso SerialPort.IsOpen
                    Application.DoEvents()
                Loop
                If OKCount < 1 OrElse OKCount >= 999 Then Exit Sub
                SendLine("$121=800")
                ReducedAccelerationToolStripMenuItem.Checked = False
            End If
        End If
    End Sub

    Private Sub StopSendButton_Click(sender As Object, e As EventArgs) Handles StopSendButton.Click
        ' Acts only while mode is 2; any other value leaves everything as it is.
        If mode <> 2 Then Exit Sub 'just in case...

        LinesSent = LinesTotal 'trip end of file code at next rx ok
        If benbox = False Then
            ' Except in Benbox mode, pumps UI events until GrblFree is at least 110 or the port
            ' closes, before any sending state is reset.
            Do While GrblFree < 110 AndAlso SerialPort.IsOpen
                Application.DoEvents()
            Loop
        End If

        ' mode and SendGrbl are cleared before SendStopped runs, so it runs with sending already
        ' marked off.
        mode = 0
        SendGrbl = False
        SendStopped()

        MessageTB.AppendText("Sending Stopped" & vbCrLf)
        aProgressBarSent.Value = 0
        aProgressBarSent.ProgressText = ""
        aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Normal
        pausedGCode = False

        LinesSent = 0
        LinesOK = 0

        'return to center
        SendLine("G90G00X" + framecenterx.ToString + "Y" + framecentery.ToString)
        ' After the absolute rapid move to the frame centre, e.g. framecenterx 50 and framecentery
        ' 30 giving G90G00X50Y30, G92X0Y0 makes that point the new 0,0. Both lines are queued
        ' through SendLine in that order.
        SendLine("G92X0Y0") 'reset origin

    End Sub

    Private Sub UploadFirmware11fLaserAxeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadFirmware11fLaserAxeToolStripMenuItem.Click
        If Connected = True Then
            DisconnectToolStripMenuItem.PerformClick()
        End If
        UploadFirmware(4)

        LaserD12ToolStripMenuItem.Checked = False
        My.Settings.laserd12 = False
    End Sub

    Private Sub RotaryAxisToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs) Handles RotaryAxisToolStripMenuItem.MouseDown
        ' Right-clicking a checked item reopens Form6 and resends its lines without changing the
        ' mode; right-clicking an unchecked item does nothing, and mouse buttons other than left
        ' and right are ignored.
        If e.Button = MouseButtons.Right Then
            If RotaryAxisToolStripMenuItem.Checked = True Then
                Form6.ShowDialog(Me)
                If f6ok = True Then
                    SendLine(f6outputline1)
                    If My.Settings.rotaryrev Then
                        ' The second line goes out 100 ms after the first, with the UI thread
                        ' blocked for that time, and only when rotaryrev is set.
                        Thread.Sleep(100)
                        SendLine(f6outputline2)
                    End If

                    ' f6ok is cleared after use so a stale True is not acted on next time.
                    f6ok = False
                End If
            End If
            Exit Sub
        End If

        If e.Button <> MouseButtons.Left Then Exit Sub

        If RotaryAxisToolStripMenuItem.Checked = False Then
            'if current axis setting for U/V is X, then setting is set to steps for $100. Change to $101
            If My.Settings.rotaryorigsteps = "X" Then
                My.Settings.rotaryorigsteps = "80"
                My.Settings.rotaryorigaxis = CStr(AxisDir)
            End If
            ' Entering rotary mode: the check mark, the setting and the sends happen only if f6ok
            ' is True after the dialog closes.
            Form6.ShowDialog(Me)
            If f6ok = True Then
                RotaryAxisToolStripMenuItem.Checked = True
                My.Settings.rotarymode = True
                SendLine(f6outputline1)
                If My.Settings.rotaryrev Then
                    Thread.Sleep(100)
                    SendLine(f6outputline2)
                End If

                f6ok = False
            End If
        Else
            ' Leaving rotary mode writes the saved original steps back to $100 when rotaryxy is 0,
            ' and to $101 otherwise.
            RotaryAxisToolStripMenuItem.Checked = False
            My.Settings.rotarymode = False
            If My.Settings.rotaryxy = 0 Then
                SendLine("$100=" & My.Settings.rotaryorigsteps)
            Else
                SendLine("$101=" & My.Settings.rotaryorigsteps)
            End If

            If My.Settings.rotaryrev = True Then
                ' The saved $3 value is read as a bit mask: 1 for X, 2 for Y, 4 for Z. For
                ' example, 5 checks the X and Z swap items and unchecks Y.
                Dim tempaxis As String = My.Settings.rotaryorigaxis
                Thread.Sleep(100)
                SendLine("$3=" & tempaxis)

                If CLng(tempaxis) And 1 Then
                    SwapXAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapXAxisDirectionToolStripMenuItem.Checked = False
                End If

                If CLng(tempaxis) And 2 Then
                    SwapYAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapYAxisDirectionToolStripMenuItem.Checked = False
                End If

                If CLng(tempaxis) And 4 Then
                    SwapZAxisDirectionToolStripMenuItem.Checked = True
                Else
                    SwapZAxisDirectionToolStripMenuItem.Checked = False
                End If
            End If

        End If
    End Sub
End Class
