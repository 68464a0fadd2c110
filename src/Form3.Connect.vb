' Sets up the connection form and runs the serial link to the controller. Load restores saved
' settings into controls and menu checks, then leaves the form disconnected with its panels greyed
' out. ConnectButton either opens the chosen port through SerialPorts or, with Ctrl held, flashes
' firmware by running an external programmer. Incoming data is read on the serial port's own
' thread one terminated line at a time and handed to the UI thread with BeginInvoke. The reader
' waits until RXworking is cleared, so lines are handled strictly in order. Line endings are set
' by rxLineEnd for receiving and by benbox for sending.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Management

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads and sets every control from My.Settings and Form1. Connection,
    ''' timers and the receiver are started later, by SerialPorts, not here.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs first so that DefaultBaud, when it is supplied, is already set by the time the baud
        ' box is filled below.
        LoadDefaultsFile() 'Load Form1 defaults

        ' DPI is read through a temporary Graphics object, and Using disposes it as soon as the
        ' two values are copied.
        Using graphics1 As Graphics = Me.CreateGraphics()
            dpiX = graphics1.DpiX
            dpiY = graphics1.DpiY
        End Using

        ' Starts in the disconnected state: mode busy, menus and the send box disabled, and
        ' GCodeTB editable. SerialPorts reverses each of these once a port opens.
        mode = 9 'busy
        grbl = False 'grbl default
        Connected = False
        disablemenus()
        UserSendTB.Enabled = False 'grey out
        GCodeTB.ReadOnly = False
        noports = True

        bgStatus = False

        OpenGCodeDialog.Title = "Open G-Code File"
        OpenGCodeDialog.Filter = "G-Code files (*.nc)|*.nc|Text Files (*.txt)|*.txt|All files (*.*)|*.*"
        OpenGCodeDialog.FileName = ""

        ' Form1 is disabled and hidden while this form is in use, and its closing flag is reset.
        Form1.formisclosing = False
        Form1.Enabled = False
        Form1.Visible = False


        '-------------------------------------------------------
        NumericUpDown1.Value = Form1.LaserPower
        NumericUpDown2.Value = Form1.PulseTime

        ' These six rates are the only choices. FindString below does a prefix match: a saved
        ' "115200" selects index 4, while a saved "1" would select "19200" at index 1, the first
        ' item starting with it. A value matching nothing gives -1, which leaves no rate selected.
        BaudCB.Items.Add("9600")
        BaudCB.Items.Add("19200")
        BaudCB.Items.Add("38400")
        BaudCB.Items.Add("57600")
        BaudCB.Items.Add("115200")
        BaudCB.Items.Add("250000")
        'Property Set for DeFault Port and Baud moved to LoadDefaults

        If DefaultBaud = vbNullString Then  'Not passed from Form1
            DefaultBaud = My.Settings.baud
        End If

        BaudCB.SelectedIndex = BaudCB.FindString(DefaultBaud)
        ' The port always comes from settings. SerialPorts uses it only when PortCB holds no text.
        DefaultPort = My.Settings.port
        '-------------------------------------------------------

        If Form1.StepSize = 1 Then
            Button2.BackColor = SystemColors.ControlDark
            Button3.BackColor = SystemColors.Control
            Button4.BackColor = SystemColors.Control
            Button5.BackColor = SystemColors.Control
        ElseIf Form1.StepSize = 5 Then
            Button2.BackColor = SystemColors.Control
            Button3.BackColor = SystemColors.ControlDark
            Button4.BackColor = SystemColors.Control
            Button5.BackColor = SystemColors.Control
        ElseIf Form1.StepSize = 20 Then
            Button2.BackColor = SystemColors.Control
            Button3.BackColor = SystemColors.Control
            Button4.BackColor = SystemColors.ControlDark
            Button5.BackColor = SystemColors.Control
        ElseIf Form1.StepSize = 50 Then
            Button2.BackColor = SystemColors.Control
            Button3.BackColor = SystemColors.Control
            Button4.BackColor = SystemColors.Control
            Button5.BackColor = SystemColors.ControlDark
        Else
            Form1.StepSize = 20 'Default
            My.Settings.stepsize = Form1.StepSize
            Button2.BackColor = SystemColors.Control
            Button3.BackColor = SystemColors.Control
            Button4.BackColor = SystemColors.ControlDark
            Button5.BackColor = SystemColors.Control
        End If

        ConnectToolStripMenuItem.Text = "Connect" 'Toolbar
        ConnectPanel.Visible = True
        XYPanel.Visible = False
        JogPanel.Enabled = False
        LaserOnButton.Enabled = False
        LaserOffButton.Enabled = False
        LaserPulseButton.Enabled = False
        SendGCode.Enabled = False

        AutoConnectToolStripMenuItem.Checked = My.Settings.lcautoconnect
        ZAxisToolStripMenuItem.Checked = My.Settings.cncmode

        ' A value of 1 selects Mega, and any other value selects Nano. UploadFirmware builds
        ' programmer arguments only in the Nano branch.
        If My.Settings.lcmicrocontroller = 1 Then
            NanoToolStripMenuItem.Checked = False
            MegaToolStripMenuItem.Checked = True
        Else
            NanoToolStripMenuItem.Checked = True
            MegaToolStripMenuItem.Checked = False
        End If

        If My.Settings.lcdebug = True Then
            DebugCB.Checked = True
            AdvancedModeToolStripMenuItem.Checked = True
        End If

        If My.Settings.lcspdtr = True Then
            SerialPort.DtrEnable = True
        Else
            SerialPort.DtrEnable = False
        End If

        If My.Settings.lcmachcoord = True Then
            MachineCoordinatesToolStripMenuItem.Checked = True
        Else
            MachineCoordinatesToolStripMenuItem.Checked = False
        End If
        ' The menu state is mirrored into a plain field so code running off the UI thread need not
        ' read a control.
        If MachineCoordinatesToolStripMenuItem.Checked Then 'access from thread
            machinepos = True
        Else
            machinepos = False
        End If

        If My.Settings.lcresetwco = True Then
            ResetWorkpieceOriginToolStripMenuItem.Checked = True
        Else
            ResetWorkpieceOriginToolStripMenuItem.Checked = False
        End If

        If My.Settings.lcfaststatus = True Then
            FastStatusToolStripMenuItem.Checked = True
        Else
            FastStatusToolStripMenuItem.Checked = False
        End If
        ' Sets how often status is polled: 50 ms with fast status, otherwise 250 ms. The timer
        ' itself is not started here.
        If FastStatusToolStripMenuItem.Checked Then 'Update the machine status
            StatusTimer.Interval = 50
        Else
            StatusTimer.Interval = 250
        End If

        If My.Settings.lcjograpid = True Then
            JogRapidFeedToolStripMenuItem.Checked = True
        Else
            JogRapidFeedToolStripMenuItem.Checked = False
        End If

        If My.Settings.constantppr = True Then
            ConstantPowerRateToolStripMenuItem.Checked = True
        Else
            ConstantPowerRateToolStripMenuItem.Checked = False
        End If

        If My.Settings.laserd12 = True Then
            LaserD12ToolStripMenuItem.Checked = True
        Else
            LaserD12ToolStripMenuItem.Checked = False
        End If

        If My.Settings.laserbotmode = True Then
            LaserBotExperimentalToolStripMenuItem.Checked = True
        Else
            LaserBotExperimentalToolStripMenuItem.Checked = False
        End If

        ' rxLineEnd is the exact terminator that ReadTo in SerialPort_DataReceived waits for: LF
        ' alone in LaserBot mode, CR followed by LF otherwise.
        If LaserBotExperimentalToolStripMenuItem.Checked Then
            rxLineEnd = vbLf
        Else
            rxLineEnd = vbCrLf
        End If


        ' Either laser option unchecks the grbl default item. Nothing here checks it again when
        ' both are off.
        If LaserD12ToolStripMenuItem.Checked Or LaserBotExperimentalToolStripMenuItem.Checked Then
            GrbldefaultToolStripMenuItem.Checked = False
        End If

        If My.Settings.etr = True Then
            EstimatedTimeRemainingToolStripMenuItem.Checked = True
        Else
            EstimatedTimeRemainingToolStripMenuItem.Checked = False
        End If

        If My.Settings.rotarymode = True Then
            RotaryAxisToolStripMenuItem.Checked = True
        Else
            RotaryAxisToolStripMenuItem.Checked = False
        End If

        GCodeToolStripMenuItem.Visible = False 'Hide G-Code menu
        If Form1.WookieMode Then
            GCodeToolStripMenuItem.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the port list, then tries to open the selected port at the selected baud rate. On
    ''' success it starts the receiver and switches the UI to connected. Any exception from setup or
    ''' opening sends it back to the disconnected UI instead.
    ''' </summary>
    Private Sub SerialPorts()

        benbox = False

        Dim ports As New List(Of String) 'Serial ports

        PortCB.Items.Clear()

        For Each port As String In SerialPort.GetPortNames
            ports.Add(port) 'Update ports
        Next

        ' With no ports, both status timers are stopped. PortCB is left empty, so the index check
        ' below exits.
        If ports.Count < 1 Then  'port list is empty

            noports = True
            StatusTimer.Enabled = False
            RunStatusTimer.Enabled = False

        Else
            noports = False
            ' The sort is by string, so "COM10" comes before "COM3".
            ports.Sort()
            PortCB.Items.AddRange(ports.ToArray)  'Add updated ports
            ' Text the user already picked takes priority over the saved default. FindStringExact
            ' returns -1 if that port has disappeared.
            If PortCB.Text <> "" Then 'User selection from Test Panel
                PortCB.SelectedIndex = PortCB.FindStringExact(PortCB.Text)
            Else
                PortCB.SelectedIndex = PortCB.FindStringExact(DefaultPort)
            End If
        End If

        ' Without a matching item nothing is opened and the UI is left as it was.
        If PortCB.SelectedIndex < 0 Then
            Exit Sub 'Don't try to open a non-existant port
        End If

        Try
            SerialPort.PortName = PortCB.Text
            ' Convert.ToInt32 throws on an empty or non-numeric baud text, which lands in the
            ' Catch block like a failed Open.
            SerialPort.BaudRate = Convert.ToInt32(BaudCB.Text)
            SerialPort.Open()
            ' The receiver is started straight after Open and before the UI switches over, so
            ' early replies from the controller are not missed.
            StartReceiver()
            Application.DoEvents()
            MessageTB.AppendText("Connected " + PortCB.Text + " " + BaudCB.Text + vbCrLf)
            ConnectToolStripMenuItem.Text = "Connected"
            enablemenus()
            Connected = True
            UserSendTB.Enabled = True 'enable
            GCodeTB.ReadOnly = True 'disabled
            mode = 0 'idle
            ConnectPanel.Visible = False
            XYPanel.Visible = True
            ' StartupTimer is enabled only after a successful open; the status timers are left to
            ' the code that follows.
            StartupTimer.Enabled = True 'Job/Jog starter
        Catch ex As Exception
            StatusTimer.Enabled = False
            RunStatusTimer.Enabled = False
            Connected = False 'connected = false
            disablemenus()
            UserSendTB.Enabled = False 'grey out
            GCodeTB.ReadOnly = False
            ConnectPanel.Visible = True
            XYPanel.Visible = False
            JogPanel.Enabled = False
            LaserOnButton.Enabled = False 'grey out
            LaserOffButton.Enabled = False
            LaserPulseButton.Enabled = False
            SendGCode.Enabled = False
            ConnectToolStripMenuItem.Text = "Connect"
        End Try

    End Sub

    ''' <summary>
    ''' The GotFocus and LostFocus pairs on both numeric boxes bracket editing: cursorkeys is false
    ''' only while one of the boxes has focus.
    ''' </summary>
    Private Sub NumericUpDown2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown2.GotFocus
        cursorkeys = False
    End Sub

    Private Sub NumericUpDown2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown2.LostFocus
        cursorkeys = True
    End Sub

    ''' <summary>
    ''' Right-click sets a feed-rate override. It is ignored when no G-code lines are loaded or when
    ''' xlgcode is set.
    ''' </summary>
    Private Sub NumericUpDown2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown2.MouseDown
        If LinesTotal = 0 Then 'Do nothing
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If xlgcode Then
                Exit Sub
            End If

            ' If storing the InputBox reply in mFeedRate throws, the Catch block turns the feed
            ' override off. It then rebuilds the data: through ModifySData when the laser override
            ' is still active, otherwise through StripData. Either way it reprints the time
            ' estimate.
            Try
                mFeedRate = InputBox("Enter Feed Rate (mm/minute):", "Feed Rate", Form1.FeedRate)
            Catch ex As Exception
                NumericUpDown2.BackColor = SystemColors.Window
                FeedOverride = False
                If LaserOverride Then
                    ModifySData()
                    PrintEstimateTime()
                Else
                    StripData()
                    PrintEstimateTime()
                End If
                Exit Sub
            End Try

            ' Tomato marks an active override. ModifySData applies it, and CalcDistance recomputes
            ' the cut-time estimate.
            NumericUpDown2.BackColor = Color.Tomato
            FeedOverride = True
            ModifySData()
            CalcDistance() 'compute and display estimate cut time
        End If
    End Sub

    ''' <summary>
    ''' Ignored while the form is not visible. Otherwise the value is stored on Form1 as a Single
    ''' and saved to settings.
    ''' </summary>
    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        If Not Visible Then
            Exit Sub
        End If
        Form1.PulseTime = Convert.ToSingle(NumericUpDown2.Value)
        My.Settings.pulsetime = Form1.PulseTime
    End Sub

    Private Sub NumericUpDown1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.GotFocus
        cursorkeys = False
    End Sub

    Private Sub NumericUpDown1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.LostFocus
        cursorkeys = True
    End Sub

    ''' <summary>
    ''' Right-click toggles a laser-power override. Same guards as the feed box: nothing happens
    ''' with no lines loaded or when xlgcode is set.
    ''' </summary>
    Private Sub NumericUpDown1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown1.MouseDown
        If LinesTotal = 0 Then 'Do nothing
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If xlgcode Then
                Exit Sub
            End If
            Dim overrideresult As DialogResult
            overrideresult = MessageBox.Show("Override G-Code Laser Power?", "Override Power", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Any answer other than Yes clears the power override. The data is rebuilt through
            ' ModifySData if the feed override still needs it, or through StripData if not, and
            ' the estimate is reprinted.
            If overrideresult <> Windows.Forms.DialogResult.Yes Then
                NumericUpDown1.BackColor = SystemColors.Window
                LaserOverride = False
                If FeedOverride Then
                    ModifySData()
                    CalcDistance() 'compute and display estimate cut time
                    PrintEstimateTime()
                Else
                    StripData()
                    PrintEstimateTime()
                End If
                Exit Sub
            End If
            ' Unlike the feed path, enabling the power override does not recompute the time
            ' estimate.
            NumericUpDown1.BackColor = Color.Tomato
            LaserOverride = True
            ModifySData()
        End If
    End Sub

    ''' <summary>
    ''' Saves the new power. If the laser was switched on by hand, clicking LaserOnButton again runs
    ''' the laser-on action with the new value straight away.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If Not Visible Then
            Exit Sub
        End If
        Form1.LaserPower = Convert.ToInt32(NumericUpDown1.Value)
        My.Settings.laserpower = Form1.LaserPower
        If manuallaseron Then
            LaserOnButton.PerformClick()
        End If
    End Sub

    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' The comparison is exact, so only Ctrl on its own triggers the upload, using firmware
        ' index 3; Ctrl+Shift connects normally.
        If Control.ModifierKeys = Keys.Control Then
            UploadFirmware(3)
        Else
            SerialPorts()
        End If

    End Sub

    ''' <summary>
    ''' Blocks the UI thread for up to two programmer runs of three minutes each. The port name must
    ''' be selected, start with "COM" and contain no space, quote or tab, because it is pasted
    ''' unquoted into a command line: "COM7" passes and "COM 7" is rejected.
    ''' </summary>
    Private Sub UploadFirmware(ByVal fver As Object) 'hex filename as string or use a list index
        If PortCB.SelectedIndex < 0 Then
            Exit Sub
        End If
        If Microsoft.VisualBasic.Left(PortCB.Text, 3) <> "COM" Then
            Exit Sub
        End If
        If PortCB.Text.IndexOfAny(New Char() {" "c, Chr(34), ChrW(9)}) >= 0 Then
            Exit Sub 'Port name must be a single argument
        End If

        Dim DefaultDir As String

        ' Both the programmer and the hex files are looked up under resources below the
        ' application's startup folder.
        DefaultDir = Application.StartupPath

        Dim uresult As DialogResult
        uresult = MessageBox.Show("Upload Grbl firmware?" + vbCrLf + vbCrLf + "Your current firmware will be overwritten.", "Grbl Upload", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If uresult = Windows.Forms.DialogResult.Yes Then
            Dim mprocess As System.Diagnostics.Process
            Dim pStartInfo As System.Diagnostics.ProcessStartInfo
            Dim mprocess2 As System.Diagnostics.Process
            Dim pStartInfo2 As System.Diagnostics.ProcessStartInfo

            Try

                mprocess = New System.Diagnostics.Process

                'avrdude.exe -v -p m328p -c stk500v1 -P COM7 -b 57600 -D -U flash:w:"stk.hex":i
                ' -v verify true  -p m328p(Arduino Nano) -c stk500v1 = serial programming -P COMn port -b baudrate -D do not erase chip -U flash = flash memory :write to chip " Greater than Sign = write operation :i Intel format
                'avrdude.exe -v -p m328p -c stk500v1 -P COM7 -b 57600 -D -U flash:r:levels.hex:i
                ' read to file levels.hex

                pStartInfo = New System.Diagnostics.ProcessStartInfo
                pStartInfo.FileName = DefaultDir + "\resources\avrdude"

                If NanoToolStripMenuItem.Checked Then
                    If fver = 0 Then
                        ' fver picks the hex file: 0 ralvivex_grbl, 1 grbl_11e_swapaxis, 2
                        ' grbl_9jc, 3 grbl_11d, 4 grbl_11f_laseraxe, any other value
                        ' grbl_11e_nopwm. For example, fver 3 on COM7 gives "-v -p m328p -c
                        ' stk500v1 -P COM7 -b 57600 -D -U flash:w:"<startup
                        ' dir>\resources\grbl_11d.hex":i".
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\ralvivex_grbl.hex" + Chr(34) + ":i"
                    ElseIf fver = 1 Then
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11e_swapaxis.hex" + Chr(34) + ":i"
                    ElseIf fver = 2 Then
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\grbl_9jc.hex" + Chr(34) + ":i"
                    ElseIf fver = 3 Then
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11d.hex" + Chr(34) + ":i"
                    ElseIf fver = 4 Then
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11f_laseraxe.hex" + Chr(34) + ":i"
                    Else
                        pStartInfo.Arguments = "-v -p m328p -c stk500v1 -P " + PortCB.Text + " -b 57600 -D -U flash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11e_nopwm.hex" + Chr(34) + ":i"
                    End If

                End If


                ' UseShellExecute False starts the program directly rather than through the shell,
                ' so FileName must point at the executable itself.
                pStartInfo.UseShellExecute = False
                mprocess.StartInfo = pStartInfo
                mprocess.Start()
                ' Waits at most 180000 ms (3 minutes), blocking this thread. If avrdude is still
                ' running then, reading ExitCode throws and the Catch below reports the failed
                ' upload.
                mprocess.WaitForExit(180000)
                Dim result As Integer = mprocess.ExitCode
                ' Exit code 0 means the first attempt worked and nothing more is done.
                If result = 0 Then

                Else

                    ' Otherwise it retries once with a different programmer type and without the
                    ' -v and -D flags, using the same port, baud rate and hex file chosen by fver.
                    mprocess2 = New System.Diagnostics.Process
                    pStartInfo2 = New System.Diagnostics.ProcessStartInfo
                    pStartInfo2.FileName = DefaultDir + "\resources\avrdude"

                    If NanoToolStripMenuItem.Checked Then
                        If fver = 0 Then
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\ralvivex_grbl.hex" + Chr(34) + ":i"
                        ElseIf fver = 1 Then
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11e_swapaxis.hex" + Chr(34) + ":i"
                        ElseIf fver = 2 Then
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\grbl_9jc.hex" + Chr(34) + ":i"
                        ElseIf fver = 3 Then
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11d.hex" + Chr(34) + ":i"
                        ElseIf fver = 4 Then
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11f_laseraxe.hex" + Chr(34) + ":i"
                        Else
                            pStartInfo2.Arguments = "-pm328p -carduino -P" + PortCB.Text + " -b57600 -Uflash:w:" + Chr(34) + DefaultDir + "\resources\grbl_11e_nopwm.hex" + Chr(34) + ":i"
                        End If
                    End If

                    pStartInfo2.UseShellExecute = False
                    mprocess2.StartInfo = pStartInfo2
                    mprocess2.Start()
                    mprocess2.WaitForExit(180000)
                    result = mprocess2.ExitCode
                    ' Only a failure of the second attempt is reported; a failure of the first
                    ' alone is silent.
                    If result <> 0 Then
                        MessageBox.Show("Firmware was not uploaded correctly.", "Upload Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If

            Catch ex As Exception
                MessageBox.Show("Firmware was not uploaded correctly." + vbCrLf + vbCrLf + ex.Message, "Upload Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Disposes whichever process objects were created, whether the upload worked or
                ' failed.
                If mprocess IsNot Nothing Then mprocess.Dispose()
                If mprocess2 IsNot Nothing Then mprocess2.Dispose()
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Saves a newly chosen port as the default, but only while the form is visible and an item is
    ''' actually selected.
    ''' </summary>
    Private Sub PortCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortCB.SelectedIndexChanged
        If Not Visible Then
            Exit Sub
        End If
        If PortCB.SelectedIndex < 0 Then
            Exit Sub
        End If

        My.Settings.port = PortCB.SelectedItem.ToString

    End Sub

    ''' <summary>
    ''' Writes one command line only when the port is open; otherwise the line is silently dropped.
    ''' It is terminated with CR, or CRLF when benbox is set. With the debug box checked, the line
    ''' is also echoed to MessageTB.
    ''' </summary>
    Private Sub SendLine(ByVal data As String)

        If SerialPort.IsOpen Then
            If benbox Then
                SerialPort.Write(data + vbCrLf)
            Else
                SerialPort.Write(data + vbCr)
            End If
            If DebugCB.Checked Then
                MessageTB.AppendText(data + vbCrLf) 'monitor (debug)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queued onto the UI thread by the receiver after a read failure. It restores the controls and
    ''' sets mode back to idle.
    ''' </summary>
    Public Sub rxError(ByVal sender As Object, ByVal e As System.EventArgs)
        EnableControls()
        mode = 0 'idle
    End Sub

    ''' <summary>
    ''' Runs on the serial port's event thread and drains all waiting input one line at a time. rx
    ''' is a shared field, so each line must be consumed before the next read overwrites it.
    ''' </summary>
    Private Sub SerialPort_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort.DataReceived

        While (SerialPort.IsOpen) AndAlso (SerialPort.BytesToRead > 0)

            rx = String.Empty 'clear string

            Try
                ' ReadTo blocks until the whole rxLineEnd sequence arrives and returns the text
                ' before it, without the terminator. With CRLF selected, a line ended by LF alone
                ' never completes.
                rx = SerialPort.ReadTo(rxLineEnd) 'read all characters into a string until the end of line
                ' RXworking is set before ProcessRX is queued. The empty loop then spins until the
                ' UI side clears the flag or the port closes, so reading stops for good if the
                ' flag is never cleared.
                RXworking = True
                BeginInvoke((New EventHandler(AddressOf ProcessRX)))
                'wait for RX processing to complete before processing anymore
                Do
                Loop Until (Not SerialPort.IsOpen) OrElse (Not RXworking)


            Catch ex As Exception
                ' Any read failure closes the port, which also ends the While loop. rxError and
                ' disablemenus are queued on the UI thread because controls cannot be touched from
                ' this thread.
                SerialPort.Close()
                BeginInvoke((New EventHandler(AddressOf rxError)))
                BeginInvoke(New MethodInvoker(AddressOf disablemenus))
            End Try


        End While
    End Sub

End Class
