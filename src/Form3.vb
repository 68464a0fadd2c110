' Handles emergency stop, jog step-size selection, keyboard jogging and window shutdown for a form
' that drives a machine over a serial port. The emergency button and the Escape key both call
' AbortSend when mode is 2 and write a single byte 24 to the open port. A right-click on the
' emergency button also closes the port and returns the form to its disconnected layout. The
' step-size buttons store the chosen size in Form1.StepSize, and the arrow, Home and page keys
' turn it into G-code lines passed to SendLine. Closing the form stops the status timers, writes
' the same byte, closes the port and then either exits the application or hands control back to
' Form1.
Imports System.Threading
Imports Microsoft.Win32
Imports System.IO.Ports

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region " EMO button "

    ''' <summary>
    ''' Mode is tested for 2 before being set to 9, so AbortSend runs only during an active send.
    ''' Left and right presses both stop output; only the right button also disconnects.
    ''' </summary>
    Private Sub EMOButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EMOButton.MouseDown
        Dim quit(0) As Byte
        If mode = 2 Then
            mode = 9
            AbortSend()
        End If
        manuallaseron = False
        pausedGCode = False
        EMOButton.BackgroundImage = My.Resources.emo3p
        ' EnableControls runs when the buffer panel is off its default colour and again when the
        ' control box is hidden, so one press can call it twice.
        If BufferPanel.BackColor <> SystemColors.Control Then
            EnableControls()
        End If
        If Not ControlBox Then
            EnableControls()
        End If
        ' The byte is written only while the port is open; with the port closed, mode keeps its
        ' earlier value and the sleep menu item stays checked.
        If SerialPort.IsOpen Then
            quit(0) = 24
            SerialPort.Write(quit, 0, 1)
            mode = 9
            SleepToolStripMenuItem.Checked = False
        End If
        aProgressBarSent.ProgressState = hsProgressBar.hsProgressBar.State.None
        aProgressBarSent.ProgressText = ""
        aProgressBarSent.Value = 0
        ' After the stop byte, a right-click closes the port and resets flags, timers and controls
        ' to the disconnected state, showing the connect panel in place of the XY panel.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If
            Connected = False
            disablemenus()
            UserSendTB.Enabled = False
            GCodeTB.ReadOnly = False
            mode = 9
            StatusTimer.Enabled = False
            RunStatusTimer.Enabled = False
            MessageTB.Clear()
            Refresh()
            ConnectPanel.Visible = True
            XYPanel.Visible = False
            JogPanel.Enabled = False
            LaserOnButton.Enabled = False
            LaserOffButton.Enabled = False
            LaserPulseButton.Enabled = False
            SendGCode.Enabled = False
            grbl = False
            machinehomed = False
            ConnectToolStripMenuItem.Text = "Connect"
        End If
    End Sub

    Private Sub EMOButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EMOButton.MouseUp
        EMOButton.BackgroundImage = My.Resources.emo3
    End Sub

#End Region

#Region " Stepsize buttons "

    ''' <summary>
    ''' Each step-size button darkens itself, resets the other three, and saves its size (1, 5, 20
    ''' or 50) to Form1.StepSize and My.Settings.stepsize, which the cursor-key jogs read.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button2.BackColor = SystemColors.ControlDark
        Button3.BackColor = SystemColors.Control
        Button4.BackColor = SystemColors.Control
        Button5.BackColor = SystemColors.Control
        Form1.StepSize = 1
        My.Settings.stepsize = Form1.StepSize
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Button2.BackColor = SystemColors.Control
        Button3.BackColor = SystemColors.ControlDark
        Button4.BackColor = SystemColors.Control
        Button5.BackColor = SystemColors.Control
        Form1.StepSize = 5
        My.Settings.stepsize = Form1.StepSize
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Button2.BackColor = SystemColors.Control
        Button3.BackColor = SystemColors.Control
        Button4.BackColor = SystemColors.ControlDark
        Button5.BackColor = SystemColors.Control
        Form1.StepSize = 20
        My.Settings.stepsize = Form1.StepSize
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Button2.BackColor = SystemColors.Control
        Button3.BackColor = SystemColors.Control
        Button4.BackColor = SystemColors.Control
        Button5.BackColor = SystemColors.ControlDark
        Form1.StepSize = 50
        My.Settings.stepsize = Form1.StepSize
    End Sub

#End Region

#Region " Form controls "

    Private Sub Form3_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub Form3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' LinesGenerated is cleared only when Form1 has G-code open.
        If Form1.GCodeOpened Then Form1.LinesGenerated = False
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim quit(0) As Byte
        StatusTimer.Enabled = False
        RunStatusTimer.Enabled = False
        manuallaseron = False
        ' The stop byte is written, the input buffer is discarded, and the 250 ms pause falls
        ' between the write and Close.
        If SerialPort.IsOpen Then
            quit(0) = 24
            SerialPort.Write(quit, 0, 1)
            mode = 9
            SerialPort.DiscardInBuffer()
            Thread.Sleep(250)
            SerialPort.Close()
        End If
        ' In controller mode the whole process ends. Otherwise Form1 is flagged as closing, shown,
        ' re-enabled and focused on PBOriginal.
        If Form1.controllermode Then
            Application.Exit()
            End
        Else
            Form1.formisclosing = True
            Form1.Visible = True
            Form1.Enabled = True
            Form1.PBOriginal.Focus()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub Form3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift = True And e.KeyCode = Keys.F1 Then
            Help.ShowHelp(Me, Form1.HelpProvider1.HelpNamespace, HelpNavigator.TableOfContents)
        End If
        ' Shift+F1 help works while disconnected, but Escape and the jog keys are ignored until
        ' Connected is set.
        If Not Connected Then Exit Sub
        ' Escape is like a left-click on the emergency button, but it does not set mode to 9,
        ' clear the laser or pause flags, or reset the progress bar.
        If e.KeyCode = Keys.Escape Then
            Dim quit(0) As Byte
            If mode = 2 Then AbortSend()
            EMOButton.BackgroundImage = My.Resources.emo3p
            If SerialPort.IsOpen Then
                quit(0) = 24
                SerialPort.Write(quit, 0, 1)
            End If
        End If
        ' Example: with step size 5, Left sends G91G00X-5F followed by FeedRate2, a relative rapid
        ' move of 5 in negative X. Arrow keys set mode to 1 first, and Home sends an absolute move
        ' to X0 Y0. PageUp and PageDown jog Z using FeedRate rather than FeedRate2 and are skipped
        ' when benbox is set.
        If cursorkeys Then
            If e.KeyCode = Keys.Left Then
                mode = 1
                SendLine("G91G00X-" & CStr(Form1.StepSize) & "F" & Form1.FeedRate2.ToString)
            End If
            If e.KeyCode = Keys.Right Then
                mode = 1
                SendLine("G91G00X" & CStr(Form1.StepSize) & "F" & Form1.FeedRate2.ToString)
            End If
            If e.KeyCode = Keys.Up Then
                mode = 1
                SendLine("G91G00Y" & CStr(Form1.StepSize) & "F" & Form1.FeedRate2.ToString)
            End If
            If e.KeyCode = Keys.Down Then
                mode = 1
                SendLine("G91G00Y-" & CStr(Form1.StepSize) & "F" & Form1.FeedRate2.ToString)
            End If
            If e.KeyCode = Keys.Home Then
                SendLine("G90G00X0Y0 F" & Form1.FeedRate2.ToString)
            End If
            If e.KeyCode = Keys.PageUp Then
                If Not benbox Then SendLine("G91G00Z-" & CStr(Form1.StepSize) & "F" & Form1.FeedRate.ToString)
            End If
            If e.KeyCode = Keys.PageDown Then
                If Not benbox Then SendLine("G91G00Z" & CStr(Form1.StepSize) & "F" & Form1.FeedRate.ToString)
            End If
        End If
    End Sub

    Private Sub Form3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Releasing a key restores the unpressed emergency image that Escape swapped in.
        EMOButton.BackgroundImage = My.Resources.emo3
    End Sub

#End Region

End Class
