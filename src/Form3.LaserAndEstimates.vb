' Drives the laser controller from this form: manual laser and jog buttons become G-code lines
' passed to SendLine, a timer polls the serial port for status, and abort, progress and buffer
' display follow a running send. Benbox and Marlin connections are not polled, so the benbox jog
' branch keeps currX and currY itself. ModifySData rebuilds SendLines and PreviewLines from
' Form1.FileLines with optional power and feed overrides; CalcDistance sums path lengths over
' SendLines; and PrintEstimateTime turns those sums into a time and distance report. Manual
' commands set mode to 1 before sending, progress and buffer display read mode, and EnableControls
' and DisableControls switch the UI between idle and sending.
Imports System.Threading

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any edit sets GCodeChanged, so the next simulator click reprocesses the text. The simulator
    ''' button is shown only while mode is 0 or 9.
    ''' </summary>
    Private Sub GCodeTB_TextChanged(sender As Object, e As EventArgs) Handles GCodeTB.TextChanged
        If mode = 0 Or mode = 9 Then
            GcodeSim.Visible = True
        Else
            GcodeSim.Visible = False
        End If
        GCodeChanged = True
    End Sub

    ''' <summary>
    ''' Before Form4 opens as a modal dialog, pending edits are applied through GCodeEditedUpdate.
    ''' For a benbox connection whose data is not yet converted, StripData runs first.
    ''' </summary>
    Private Sub GcodeSim_Click(sender As Object, e As EventArgs) Handles GcodeSim.Click
        If GCodeChanged = True Then
            GCodeEditedUpdate()
        End If
        If benbox = True And bbconverted = False Then
            StripData()
        End If
        Cursor.Current = Cursors.WaitCursor
        My.Forms.Form4.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Writes one raw byte with no line ending, bypassing SendLine. Does nothing when the port is
    ''' closed.
    ''' </summary>
    Private Sub GetStatus()
        Dim outbuffer() As Byte

        If SerialPort.IsOpen = True Then
            outbuffer = {63}
            SerialPort.Write(outbuffer, 0, 1)
        End If

    End Sub

    ''' <summary>
    ''' Each tick first stops the run-time status timer and clears rtStatus, leaving only this idle
    ''' poll. Marlin and benbox connections are not polled: both timers are switched off, X and Y
    ''' are reset to 0 and shown, Z is shown unchanged, and the handler returns.
    ''' </summary>
    Private Sub StatusTimer_Tick(sender As Object, e As EventArgs) Handles StatusTimer.Tick

        If RunStatusTimer.Enabled Then
            RunStatusTimer.Enabled = False
        End If

        If rtStatus = True Then
            rtStatus = False
        End If

        If marlin = True Then
            StatusTimer.Enabled = False
            RunStatusTimer.Enabled = False
            MessageTB.AppendText("Marlin Ready" & vbCrLf)
            currX = 0
            currY = 0
            XPos.Text = "X: " & Format(currX, "0.0").PadLeft(6)
            YPos.Text = "Y: " & Format(currY, "0.0").PadLeft(6)
            ZPos.Text = "Z: " & Format(currZ, "0.0").PadLeft(6)
            Exit Sub
        End If

        If benbox = True Then
            StatusTimer.Enabled = False
            RunStatusTimer.Enabled = False
            MessageTB.AppendText("Benbox Ready" & vbCrLf)
            currX = 0
            currY = 0
            XPos.Text = "X: " & Format(currX, "0.0").PadLeft(6)
            YPos.Text = "Y: " & Format(currY, "0.0").PadLeft(6)
            ZPos.Text = "Z: " & Format(currZ, "0.0").PadLeft(6)
            Exit Sub
        End If

        ' bgStatus is set before the query is written, so it is already true when a reply can
        ' arrive.
        bgStatus = True
        GetStatus()
    End Sub

    ''' <summary>
    ''' Ignored while mode is 9. For grbl, power is first dropped with M03 S0 and the laser then
    ''' stopped with M05. Benbox gets M05 alone.
    ''' </summary>
    Private Sub LaserOffButton_Click(sender As Object, e As EventArgs) Handles LaserOffButton.Click

        If mode = 9 Then
            Exit Sub
        End If

        manuallaseron = False
        MessageTB.AppendText("Laser OFF" & vbCrLf)

        If benbox = True Then
            SendLine("M05")
        Else
            mode = 1
            SendLine("M03 S0")
            SendLine("M05")
        End If
    End Sub

    ''' <summary>
    ''' Ignored while mode is 9. Form1.LaserPower is the S value, and when grblver is 1 a G01
    ''' carrying Form1.FeedRate is sent first. Benbox gets a bare M03 with no power value.
    ''' </summary>
    Private Sub LaserOnButton_Click(sender As Object, e As EventArgs) Handles LaserOnButton.Click

        If mode = 9 Then
            Exit Sub
        End If

        manuallaseron = True
        MessageTB.AppendText("Laser ON (" & My.Forms.Form1.LaserPower.ToString & ")" & vbCrLf)

        If benbox = True Then
            SendLine("M03")
        Else
            mode = 1
            If grblver = 1 Then
                SendLine("G01 F" & My.Forms.Form1.FeedRate.ToString)
            End If
            SendLine("M03 S" & My.Forms.Form1.LaserPower.ToString)
        End If
    End Sub

    ''' <summary>
    ''' For benbox the pulse is timed on this thread: M03, a Thread.Sleep of PulseTime milliseconds
    ''' that blocks the UI, then M05. Otherwise the controller times it with a G04 dwell whose P is
    ''' PulseTime in seconds, so 250 ms gives G04 P0.25, followed by zero power and M05.
    ''' </summary>
    Private Sub LaserPulseButton_Click(sender As Object, e As EventArgs) Handles LaserPulseButton.Click

        If mode = 9 Then
            Exit Sub
        End If

        manuallaseron = False
        MessageTB.AppendText("Laser Pulse " & My.Forms.Form1.PulseTime.ToString & "ms" & vbCrLf)

        If benbox = True Then
            SendLine("M03")
            Thread.Sleep(CInt(My.Forms.Form1.PulseTime))
            SendLine("M05")
        Else
            mode = 1
            If grblver = 1 Then
                SendLine("G01 F" & My.Forms.Form1.FeedRate.ToString)
            End If
            SendLine("M03 S" & My.Forms.Form1.LaserPower.ToString)
            SendLine("G04 P" & (My.Forms.Form1.PulseTime / 1000).ToString)
            SendLine("M03 S0")
            SendLine("M05")

        End If
    End Sub

    ''' <summary>
    ''' Moves one StepSize step diagonally in relative mode. Benbox gets G91 as its own line, then a
    ''' move whose X and Y signs are opposite to the grbl branch; grbl gets G91 and the move on one
    ''' line. With the rapid-feed menu item checked the move is G01, otherwise G00, and both carry F
    ''' FeedRate2.
    ''' </summary>
    Private Sub LeftUpJogButton_Click(sender As Object, e As EventArgs) Handles LeftUpJogButton.Click
        If benbox = True Then
            SendLine("G91")
            If JogRapidFeedToolStripMenuItem.Checked = True Then
                SendLine("G01X" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            Else
                SendLine("G00X" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            End If
            ' Position is tracked here because benbox is never polled. With StepSize 10 from
            ' (0,0), this gives (-10, 10) before benboxStatusMsg reports it.
            currX = currX - My.Forms.Form1.StepSize
            currY = currY + My.Forms.Form1.StepSize
            benboxStatusMsg()
        Else
            mode = 1
            If JogRapidFeedToolStripMenuItem.Checked = True Then
                SendLine("G91G01X-" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            Else
                SendLine("G91G00X-" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            End If
        End If
    End Sub

    Private Sub RightUpJogButton_Click(sender As Object, e As EventArgs) Handles RightUpJogButton.Click

        ' Ctrl-click writes Grbl setting $3, the direction-invert mask, after confirmation. A
        ' value of 0 clears all axis inversions, and AxisDir records the value. A plain click jogs
        ' like the other jog buttons.
        If Control.ModifierKeys = Keys.Control Then
            Dim answer3 As DialogResult = MessageBox.Show("Set X-Axis & Y-Axis Normal?" & vbCrLf & vbCrLf & "Your current settings will be overwritten.", "Grbl Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer3 = DialogResult.Yes Then
                SendLine("$3=0")
                MessageTB.AppendText("Grbl Parameters Normal" & vbCrLf)
                AxisDir = 0
            End If
        Else
            If benbox = True Then
                SendLine("G91")
                If JogRapidFeedToolStripMenuItem.Checked = True Then
                    SendLine("G01X-" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                Else
                    SendLine("G00X-" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                End If
                currX = currX + My.Forms.Form1.StepSize
                currY = currY + My.Forms.Form1.StepSize
                benboxStatusMsg()
            Else
                mode = 1
                If JogRapidFeedToolStripMenuItem.Checked = True Then
                    SendLine("G91G01X" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                Else
                    SendLine("G91G00X" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the other jog buttons. Grbl moves X+ Y-, while benbox is sent the opposite
    ''' signs and tracks currX up and currY down.
    ''' </summary>
    Private Sub RightDownJogButton_Click(sender As Object, e As EventArgs) Handles RightDownJogButton.Click
        If benbox = True Then
            SendLine("G91")
            If JogRapidFeedToolStripMenuItem.Checked = True Then
                SendLine("G01X-" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            Else
                SendLine("G00X-" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            End If
            currX = currX + My.Forms.Form1.StepSize
            currY = currY - My.Forms.Form1.StepSize
            benboxStatusMsg()
        Else
            mode = 1
            If JogRapidFeedToolStripMenuItem.Checked = True Then
                SendLine("G91G01X" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            Else
                SendLine("G91G00X" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl-click writes $3=3, setting the X and Y bits of the direction-invert mask. A plain click
    ''' jogs grbl X- Y-, or sends benbox X+ Y+ while reducing both currX and currY by StepSize.
    ''' </summary>
    Private Sub LeftDownJogButton_Click(sender As Object, e As EventArgs) Handles LeftDownJogButton.Click
        If Control.ModifierKeys = Keys.Control Then
            Dim answer2 As DialogResult = MessageBox.Show("Set X-Axis & Y-Axis Reversed?" & vbCrLf & vbCrLf & "Your current settings will be overwritten.", "Grbl Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer2 = DialogResult.Yes Then
                SendLine("$3=3")
                MessageTB.AppendText("Grbl Parameters Reversed X & Y Axis" & vbCrLf)
                AxisDir = 3
            End If
        Else
            If benbox = True Then
                SendLine("G91")
                If JogRapidFeedToolStripMenuItem.Checked = True Then
                    SendLine("G01X" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                Else
                    SendLine("G00X" & My.Forms.Form1.StepSize & "Y" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                End If
                currX = currX - My.Forms.Form1.StepSize
                currY = currY - My.Forms.Form1.StepSize
                benboxStatusMsg()
            Else
                mode = 1
                If JogRapidFeedToolStripMenuItem.Checked = True Then
                    SendLine("G91G01X-" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                Else
                    SendLine("G91G00X-" & My.Forms.Form1.StepSize & "Y-" & My.Forms.Form1.StepSize & "F" & My.Forms.Form1.FeedRate2.ToString)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' SendGrbl is cleared first, and because UpdateBuffer returns at once when it is false, the
    ''' later UpdateBuffer call leaves the bar alone. The mode on entry picks the report: mode 9
    ''' resets the bar to 0, while any other mode leaves it at its value in the error state.
    ''' </summary>
    Private Sub AbortSend()
        SendGrbl = False
        If mode = 9 Then
            MessageTB.AppendText("Sending Aborted" & vbCrLf)
            aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Normal
            aProgressBarSent.ProgressText = ""
            aProgressBarSent.Value = 0
        Else
            MessageTB.AppendText("Sending Paused" & vbCrLf)
            aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Error
        End If
        XPos.ForeColor = SystemColors.ControlText
        YPos.ForeColor = SystemColors.ControlText
        ZPos.ForeColor = SystemColors.ControlText
        EnableControls()
        mode = 9
        UpdateBuffer()

        ' As with the manual laser commands, mode is set to 1 before the shutdown lines. The laser
        ' then gets zero power and M05.
        mode = 1
        SendLine("M03 S0")
        SendLine("M05")

        ' Timing stops, and polling switches from the run-status timer back to the idle status
        ' timer.
        If StopWatch.IsRunning Then
            StopWatch.Stop()
        End If
        RunStatusTimer.Enabled = False
        StatusTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Refreshes the progress bar text and value and the buffer colour. Returns at once unless
    ''' SendGrbl is set.
    ''' </summary>
    Private Sub UpdateBuffer()

        If Not SendGrbl Then
            Exit Sub
        End If

        Dim seconds As Integer
        Dim minutes As Integer
        Dim Ending As String

        If dpiX = 120 Then
            Ending = " r"
        Else
            Ending = ""
        End If

        If Not aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Normal Then
            aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.Normal
        End If

        ' Once LinesSent passes LinesTotal, the bar is pinned at 100 with no text.
        If LinesSent > LinesTotal Then
            aProgressBarSent.Value = 100
            aProgressBarSent.ProgressText = ""

        Else
            If EstimatedTimeRemainingToolStripMenuItem.Checked Then
                ' Remaining time is EstimatedTime scaled by the unsent fraction. EstimatedTime
                ' 150, LinesSent 50 and LinesTotal 200 give 112.5, which CInt rounds to 112, so
                ' minutes is 1, seconds is 52 and the text is 1m 52s.
                Dim secondsLeft As Integer = CInt(EstimatedTime - (EstimatedTime * (LinesSent / LinesTotal)))
                minutes = CInt(Math.Floor(secondsLeft / 60))
                seconds = secondsLeft - (minutes * 60)
                If secondsLeft >= 60 Then
                    If minutes > 1 And seconds > 1 Then
                        TimeRemaining = minutes.ToString & "m " & seconds.ToString & "s"
                    ElseIf minutes > 1 Then
                        TimeRemaining = minutes.ToString & "m"
                    ElseIf seconds > 1 Then
                        TimeRemaining = minutes.ToString & "m " & seconds.ToString & "s"
                    Else
                        TimeRemaining = minutes.ToString & "m"
                    End If
                Else
                    seconds = secondsLeft
                    If seconds > 1 Then
                        TimeRemaining = seconds.ToString & "s"
                    Else
                        TimeRemaining = seconds.ToString & "s"
                    End If
                End If
                ' Value is set after this text, so the percentage shown is the one from the
                ' previous call. In the example, 25 first appears on the next refresh.
                aProgressBarSent.ProgressText = aProgressBarSent.Value.ToString("0") & "% / " & TimeRemaining & Ending
            Else
                aProgressBarSent.ProgressText = aProgressBarSent.Value.ToString("0") & "%" & Ending
            End If
            aProgressBarSent.Value = CInt(LinesSent / LinesTotal * 100)
        End If

        ' Only in mode 2 is the panel coloured by GrblFree: over 100 green, over 60 yellow, over 8
        ' orange, over 4 orange-red, otherwise red.
        If mode = 2 Then
            If GrblFree > 100 Then
                BufferPanel.BackColor = Color.LimeGreen
            ElseIf GrblFree > 60 Then
                BufferPanel.BackColor = Color.Yellow
            ElseIf GrblFree > 8 Then
                BufferPanel.BackColor = Color.Orange
            ElseIf GrblFree > 4 Then
                BufferPanel.BackColor = Color.OrangeRed
            Else
                BufferPanel.BackColor = Color.Red
            End If
        Else
            BufferPanel.BackColor = SystemColors.Control

        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its idle layout: resizable, with menus, jog and laser buttons enabled,
    ''' FROPanel hidden and rtStatus cleared.
    ''' </summary>
    Private Sub EnableControls()

        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        MaximizeBox = True
        ControlBox = True
        ConnectPanel.Visible = False
        XYPanel.Enabled = True
        JogPanel.Enabled = True
        LaserOnButton.Enabled = True
        LaserOffButton.Enabled = True
        LaserPulseButton.Enabled = True
        LCMenuStrip.Enabled = True
        FROPanel.Visible = False
        rtStatus = False

        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button5.Enabled = True

        ' GCodeTB is re-enabled only when Form1.userValid is 15; otherwise it stays disabled from
        ' DisableControls.
        If My.Forms.Form1.userValid = 15 Then
            GCodeTB.Enabled = True
        End If
        MessageTB.Enabled = True
        GcodeSim.Enabled = True
        UserSendTB.Enabled = True
        NumericUpDown1.Enabled = True
        NumericUpDown2.Enabled = True
        BufferPanel.BackColor = SystemColors.Control

        ' In mode 2 the progress bar keeps its value and text; any other mode clears them.
        If Not mode = 2 Then
            aProgressBarSent.Value = 0
            aProgressBarSent.ProgressText = ""
        End If
    End Sub

    ''' <summary>
    ''' Locks the form for a send: a fixed border with no control box, and inputs that issue
    ''' commands or edit G-code disabled. FROPanel is shown only when grblver is 1, and ConnectPanel
    ''' stays hidden.
    ''' </summary>
    Private Sub DisableControls()
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        MaximizeBox = False
        ControlBox = False
        ConnectPanel.Visible = False
        XYPanel.Enabled = False
        JogPanel.Enabled = False
        LaserOnButton.Enabled = False
        LaserOffButton.Enabled = False
        LaserPulseButton.Enabled = False
        LCMenuStrip.Enabled = False

        If grblver = 1 Then
            FROPanel.Visible = True
        End If
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False

        GCodeTB.Enabled = False
        MessageTB.Enabled = False
        GcodeSim.Enabled = False
        UserSendTB.Enabled = False
        NumericUpDown1.Enabled = False
        NumericUpDown2.Enabled = False

    End Sub

    ''' <summary>
    ''' Rebuilds SendLines and PreviewLines from Form1.FileLines and counts kept lines in
    ''' LinesTotal. Returns with nothing changed when xlgcode is set, and returns with LinesTotal at
    ''' 0 if clearing either list throws.
    ''' </summary>
    Private Sub ModifySData()
        Dim oldValue As Integer
        Dim newValue As Integer
        Dim sLine As String
        Dim sTemp As String
        If xlgcode Then Exit Sub
        LinesTotal = 0
        Try
            SendLines.Clear()
            PreviewLines.Clear()
        Catch ex As Exception
            Exit Sub
        End Try
        If My.Forms.Form1.FileLines.Count > 0 Then
            sTemp = ""
            For Each sLine In My.Forms.Form1.FileLines

                ' Each line is normalised, so " g01 x10 s128 " becomes "G01X10S128". A line
                ' reading exactly M18 is emptied and later dropped.
                sTemp = sLine
                sTemp = sTemp.Replace(" ", "") 'remove all spaces
                sTemp = sTemp.Replace(vbCr, " ") 'remove all other junk
                sTemp = sTemp.Replace(vbLf, " ")
                sTemp = sTemp.ToUpper
                sTemp = sTemp.Trim()
                If sTemp = "M18" Then
                    sTemp = ""
                End If

                ' The power override treats 255 as full scale and rescales onto NumericUpDown1. At
                ' 1000, S128 becomes 128/255*1000 = 501.96, rounded to S502; S0 stays 0, and S255
                ' maps exactly to the set value. Only the first S is parsed, but Replace rewrites
                ' every matching text on the line.
                If LaserOverride = True Then
                    ' sloc is a class field, not a local, and the feed block below reuses it.
                    sloc = sTemp.IndexOf("S")
                    If sloc > -1 Then
                        oldValue = CInt(getvalue(sTemp, CInt(sloc + 1)))
                        newValue = CInt(oldValue / 255 * Convert.ToDouble(NumericUpDown1.Value))
                        If oldValue = 0 Then
                            newValue = 0
                        End If
                        If oldValue = 255 Then
                            newValue = Convert.ToInt32(NumericUpDown1.Value)
                        End If
                        sTemp = sTemp.Replace("S" & oldValue.ToString, "S" & newValue.ToString)
                    End If
                End If

                ' The feed override touches only F words equal to Form1.FeedRate. With FeedRate
                ' 1000 and mFeedRate 1500, G01X5F1000 becomes G01X5F1500, while F800 is left as it
                ' is.
                If FeedOverride = True Then
                    sloc = sTemp.IndexOf("F")
                    If sloc > -1 Then
                        oldValue = My.Forms.Form1.FeedRate
                        newValue = mFeedRate
                        If getvalue(sTemp, CInt(sloc + 1)) = oldValue Then sTemp = sTemp.Replace("F" & oldValue.ToString, "F" & newValue.ToString)
                    End If
                End If
                ' Empty lines and lines starting with "(" are skipped, so they never count toward
                ' LinesTotal.
                If String.IsNullOrEmpty(sTemp) Then
                Else
                    If Not sTemp(0) = "("c Then
                        SendLines.Add(sTemp)
                        PreviewLines.Add(sTemp)
                        LinesTotal = LinesTotal + 1
                    End If
                End If
            Next
        End If
        ' A time estimate is printed only when the feed was overridden. With no override at all,
        ' the message box text is replaced rather than appended to.
        If LaserOverride And FeedOverride Then
            MessageTB.AppendText("Warning - Laser Power and Feed Rate Adjusted" & vbCrLf)
            PrintEstimateTime()
        ElseIf LaserOverride Then
            MessageTB.AppendText("Warning - Laser Power Adjusted" & vbCrLf)
        ElseIf FeedOverride Then
            MessageTB.AppendText("Warning - Feed Rate Adjusted" & vbCrLf)
            PrintEstimateTime()
        Else
            MessageTB.Text = "Check G-Code!" & vbCrLf
        End If

    End Sub


    ''' <summary>
    ''' Returns 0 when no sign, digit or point follows startpos, including when startpos is at or
    ''' past the end of the string.
    ''' </summary>
    Private Function getvalue(stmp As String, startpos As Integer) As Single
        Dim count As Integer
        Dim i As Integer

        count = 0
        getvalue = 0
        For i = startpos To Len(stmp) - 1
            ' GetChar is 1-based, so GetChar(stmp, i + 1) is the character at index i. A leading
            ' minus sign, digits and decimal points are counted until any other character. For
            ' "G01X12.5Y3" with startpos 4, the run is "12.5" and the result is 12.5.
            If Char.IsDigit(stmp, i) Or GetChar(stmp, i + 1) = "." Or (i = startpos And GetChar(stmp, i + 1) = "-") Then
                count = count + 1
            Else
                getvalue = CSng(Val(Mid(stmp, startpos + 1, count)))
                Exit Function
            End If
        Next
        ' Reached when the run lasts to the end of the string. With no run at all, the 0 set
        ' before the loop is returned.
        If count > 0 Then
            getvalue = CSng(Val(Mid(stmp, startpos + 1, count)))
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Walks SendLines as absolute X/Y moves from (0,0), adding each segment's straight-line length
    ''' to TotalDistance and to either RapidDistance or CutDistance. A missing X or Y keeps the
    ''' previous value, so X3 after X0Y4 moves (0,4) to (3,4), a length of 3. G and F values carry
    ''' across lines until restated.
    ''' </summary>
    Private Sub CalcDistance()
        If SendLines Is Nothing Then Exit Sub

        Dim dist As Single
        Dim floc As Integer
        Dim feed As Single
        Dim gpos As Integer
        Dim gcode As Single
        Dim px As Single = 0S
        Dim py As Single
        Dim dx As Single
        Dim dy As Single
        Dim px2 As Single = 0S
        Dim py2 As Single
        Dim xloc As Integer
        Dim yloc As Integer

        py = 0S
        py2 = 0S
        feed = My.Forms.Form1.FeedRate
        ' A FeedRate below 1 falls back to 100 as the starting feed for classification.
        If feed < 1 Then feed = 100
        TotalDistance = 0S
        RapidDistance = 0S
        CutDistance = 0S
        For Each sTemp As String In SendLines
            xloc = sTemp.IndexOf("X")
            yloc = sTemp.IndexOf("Y")
            floc = sTemp.IndexOf("F")
            gpos = sTemp.IndexOf("G")
            If xloc > -1 Then px = getvalue(sTemp, xloc + 1) Else px = px2
            If yloc > -1 Then py = getvalue(sTemp, yloc + 1) Else py = py2
            If floc > -1 Then feed = getvalue(sTemp, floc + 1)
            If gpos > -1 Then gcode = getvalue(sTemp, gpos + 1)
            dx = Math.Abs(px - px2)
            dy = Math.Abs(py - py2)
            ' From (0,0) to X3Y4, dx 3 and dy 4 give a length of 5.
            dist = CSng(Math.Sqrt((dx ^ 2) + (dy ^ 2)))
            ' G92 lines are left out of every total, yet their coordinates still become the
            ' previous position below. A segment is rapid when the G code is 0, or when the feed
            ' equals FeedRate2 and the G code is not 1. gcode starts at 0, so moves before the
            ' first G count as rapid.
            If gcode <> 92 Then
                TotalDistance = TotalDistance + dist
                If (feed = My.Forms.Form1.FeedRate2 And gcode <> 1) Or gcode = 0 Then
                    RapidDistance = RapidDistance + dist
                Else
                    CutDistance = CutDistance + dist
                End If
            End If
            px2 = px
            py2 = py
        Next

    End Sub

    ''' <summary>
    ''' Reads TotalDistance, CutDistance and RapidDistance, so CalcDistance must have run over the
    ''' current SendLines first. Distance is divided by a per-minute feed: mFeedRate under feed
    ''' override, else loadedfrate, or Form1.FeedRate when loadedfrate is 0. EstimatedTime is stored
    ''' in seconds for UpdateBuffer.
    ''' </summary>
    Private Sub PrintEstimateTime()

        If SendLines Is Nothing Then Exit Sub

        Dim seconds As Integer
        Dim minutes As Integer
        Dim estimatedMinutes As Single

        If FeedOverride Then
            estimatedMinutes = TotalDistance / mFeedRate
        ElseIf loadedfrate = 0 Then
            estimatedMinutes = TotalDistance / My.Forms.Form1.FeedRate
        Else
            estimatedMinutes = TotalDistance / loadedfrate
        End If

        EstimatedTime = estimatedMinutes * 60

        ' With 2500 mm at 1000 per minute: 2.5 minutes, EstimatedTime 150, minutes 2 and seconds
        ' 30, printed as 2 minutes and 30 seconds.
        minutes = CInt(Math.Floor(estimatedMinutes))
        seconds = CInt(EstimatedTime - (minutes * 60))

        If EstimatedTime >= 60 Then
            If minutes > 1 And seconds > 1 Then
                MessageTB.AppendText("Estimated Time: " & minutes.ToString & " minutes and " & seconds.ToString & " seconds" & vbCrLf)
            ElseIf minutes > 1 Then
                MessageTB.AppendText("Estimated Time: " & minutes.ToString & " minutes" & vbCrLf)
            ElseIf seconds > 1 Then
                MessageTB.AppendText("Estimated Time: " & minutes.ToString & " minute and " & seconds.ToString & " seconds" & vbCrLf)
            Else
                MessageTB.AppendText("Estimated Time: " & minutes.ToString & " minute" & vbCrLf)
            End If
        Else
            seconds = CInt(EstimatedTime)
            If seconds > 1 Then
                MessageTB.AppendText("Estimated Time: " & seconds.ToString & " seconds" & vbCrLf)
            Else
                MessageTB.AppendText("Estimated Time: " & seconds.ToString & " second" & vbCrLf)
            End If
        End If

        ' Totals under 1000 print as whole millimetres, otherwise as metres to one decimal, so
        ' 2500 prints as 2.5m. The c and r figures are CutDistance and RapidDistance in the same
        ' unit.
        If TotalDistance < 1000 Then
            MessageTB.AppendText("Total Distance: " & TotalDistance.ToString("0") & "mm (c" & CutDistance.ToString("0") & "/r" & RapidDistance.ToString("0") & ")" & vbCrLf)
        Else
            MessageTB.AppendText("Total Distance: " & (TotalDistance / 1000).ToString("0.0") & "m (c" & (CutDistance / 1000).ToString("0.0") & "/r" & (RapidDistance / 1000).ToString("0.0") & ")" & vbCrLf)
        End If

    End Sub

End Class
